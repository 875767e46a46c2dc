' Handles the mouse, drag-and-drop and display-option events of the form's CAD view and its
' drawing-options tree. When the command queue c_cmd_coda holds a command, mouse input goes to
' that command. Otherwise a click either starts a node move or finds the object under the cursor
' and highlights it. Drops of five kinds of list item onto a mesh point write assignments into
' g_db. Template buttons set fixed check states in c_od_alb and redraw. Every handler shares
' m_DisattivaEvento: each returns at once while it is set, and sets it around its own updates so
' that events raised by those updates are ignored.
Imports System.Windows.Forms
Imports System.Drawing
Imports OmniaIS
Imports OmniaIS.Genera
Imports OmniaIS.FunzioniBase
Imports OmniaIS03.FunzioniBanali
Imports OmniaIS.G2C
Imports OmniaIS.FunzioniDisegno

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ' ----------------------------------------------------------------

    ' ----------------------------------------------------------------
    Private Sub c_cad_ISCadMouseClick(ByVal sender As Object, ByVal e As OmniaIS.CtrMiniCad.ISCadMouseEventArgs) Handles c_cad.ISCadMouseClick
        ' The guard is set while another handler is updating controls, so clicks arriving then are
        ' dropped rather than processed against half-updated state.
        If m_DisattivaEvento Then Return
        ' While the queue holds at least one command, the click goes only to that command; picking
        ' objects works only when the queue is empty.
        If c_cmd_coda.Numero > 0 Then
            c_cmd_coda.DatiCadMouseClick(sender, e)
        Else
            If c_cad.CadTrappolaAttiva Then
                ' CadNodiBlocca is given the real-world click point and returns PuntoC;
                ' CadNodiBloccati is then read so that a move command starts only when at least
                ' one node was caught, using PuntoC's coordinates as the move origin.
                Dim PuntoC As G2dPunto = c_cad.CadNodiBlocca(e.PuntoReale)
                If c_cad.CadNodiBloccati > 0 Then
                    c_cmd_coda.Avvia(New AppComandiStandard.CadSpostaNodi(c_cad, PuntoC.x, PuntoC.y))
                End If
            Else
                Dim NomeOggetto As String
                Dim NomeProprieta As String
                Dim ValoreProprieta As String
                Dim StringaFiltro As String = String.Empty
                Dim StringaTrovato As String = String.Empty
                Dim StringaValore As String = String.Empty
                Dim StringaFinale As String = String.Empty
                ' All four strings start empty and are passed to CadRicercaInfo with the screen
                ' point, the trap distance and the sheet point; the Select below reads
                ' StringaFiltro and StringaValore afterwards, so when the filter holds none of the
                ' three captions the click does nothing.
                c_cad.CadRicercaInfo( _
                    e.PuntoMouse.X, e.PuntoMouse.Y, c_cad.CadTrappolaDistanza, _
                    StringaFiltro, StringaTrovato, StringaValore, e.PuntoFoglio)
                ' The captions are compared as exact literal strings, accents included, so any
                ' change to them must be matched wherever the filter text is produced or the
                ' branch silently stops firing.
                Select Case StringaFiltro
                    Case "Punto maglia"
                        ' Returns without any change if the key cannot be extracted or its text is
                        ' not an integer, so a malformed info string leaves the current highlight
                        ' as it was.
                        If Not EstraiStringaDaTesto(StringaValore, "ipma", StringaFinale, "=") Then Return
                        Dim NumeroPuntoMaglia As Integer
                        If Not Integer.TryParse(StringaFinale, NumeroPuntoMaglia) Then Return
                        '
                        m_DisattivaEvento = True
                        ' Only one kind of object is highlighted at a time: the chosen mesh point
                        ' is set and the other two kinds are cleared by passing -1, before the
                        ' tool and property panels and the detail drawing are refreshed.
                        CtrEvidenziaPuntoMaglia(NumeroPuntoMaglia, True)
                        CtrEvidenziaEntita(-1, -1, True)
                        CtrEvidenziaPuntoSoll(-1, True)
                        CtrAggiornaTool()
                        CtrAggiornaCar()
                        CtrDisegnaCadDet(True)
                        m_DisattivaEvento = False
                    ' An entity needs both a layer number and a progressive number; if either key
                    ' is missing or not an integer, nothing is highlighted.
                    Case "Entità oscura"
                        Dim NumeroLayer As Integer
                        Dim NumeroProgressivo As Integer
                        If Not EstraiStringaDaTesto(StringaValore, "ilat", StringaFinale, "=") Then Return
                        If Not Integer.TryParse(StringaFinale, NumeroLayer) Then Return
                        If Not EstraiStringaDaTesto(StringaValore, "iver", StringaFinale, "=") Then Return
                        If Not Integer.TryParse(StringaFinale, NumeroProgressivo) Then Return
                        '
                        m_DisattivaEvento = True
                        ' Highlights the entity by layer and progressive number and clears the
                        ' mesh-point and load-point highlights with -1, mirroring the other two
                        ' branches.
                        CtrEvidenziaEntita(NumeroLayer, NumeroProgressivo, True)
                        CtrEvidenziaPuntoMaglia(-1, True)
                        CtrEvidenziaPuntoSoll(-1, True)
                        CtrAggiornaTool()
                        CtrAggiornaCar()
                        CtrDisegnaCadDet(True)
                        m_DisattivaEvento = False
                    Case "Punto applicazione sollecitazioni"
                        Dim NumeroPuntoSoll As Integer
                        ' A load application point is identified by a single integer key, parsed
                        ' the same way as the mesh-point key above.
                        If Not EstraiStringaDaTesto(StringaValore, "ipas", StringaFinale, "=") Then Return
                        If Not Integer.TryParse(StringaFinale, NumeroPuntoSoll) Then Return
                        '
                        m_DisattivaEvento = True
                        ' Highlights the load point and clears the entity (-1, -1) and mesh-point
                        ' (-1) highlights before the same refresh sequence used by the other
                        ' branches.
                        CtrEvidenziaPuntoSoll(NumeroPuntoSoll, True)
                        CtrEvidenziaEntita(-1, -1, True)
                        CtrEvidenziaPuntoMaglia(-1, True)
                        CtrAggiornaTool()
                        CtrAggiornaCar()
                        CtrDisegnaCadDet(True)
                        m_DisattivaEvento = False
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double click is passed to the queue through the same DatiCadMouseClick entry as a single
    ''' click; with an empty queue it is ignored, and no picking is done.
    ''' </summary>
    Private Sub c_cad_ISCadMouseDoubleClick(ByVal sender As Object, ByVal e As OmniaIS.CtrMiniCad.ISCadMouseEventArgs) Handles c_cad.ISCadMouseDoubleClick
        If m_DisattivaEvento Then Return
        If c_cmd_coda.Numero > 0 Then
            c_cmd_coda.DatiCadMouseClick(sender, e)
        End If
    End Sub

    Private Sub c_cad_ISCadMouseMove(ByVal sender As Object, ByVal e As OmniaIS.CtrMiniCad.ISCadMouseEventArgs) Handles c_cad.ISCadMouseMove
        If m_DisattivaEvento Then Return
        ' The status bar shows the trap point formatted by WinCtr.info_mouse_pian_; unlike clicks,
        ' the move is passed to the queue without checking Numero first.
        c_status_xy.Text = WinCtr.info_mouse_pian_(e.TrappolaPuntoReale)
        c_cmd_coda.DatiCadMouseMove(sender, e)
    End Sub

    Private Sub c_cad_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cad.MouseLeave
        If m_DisattivaEvento Then Return
        ' Clears the coordinate readout so no stale position stays shown after the cursor leaves
        ' the view.
        c_status_xy.Text = String.Empty
    End Sub

    Private Sub c_cad_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles c_cad.DragEnter
        If m_DisattivaEvento Then Return
        ' Only the five proxy list types are accepted; any other data is refused at once. The same
        ' test is repeated in DragOver and DragDrop, so the three lists must be kept in step.
        If Not e.Data.GetDataPresent(GetType(PrxLstPalo)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstStratigrafia)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstProvaSpt)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstProvaCpt)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstSchedaCalcolo)) Then
            e.Effect = DragDropEffects.None
            Return
        End If
        ' Any running command is closed or cancelled as soon as accepted data enters, so a drop
        ' cannot interleave with it. The effect is left at None here because DragOver decides it
        ' for each position.
        If c_cmd_coda.Numero > 0 Then c_cmd_coda.ChiudiOAnnulla(True)
        e.Effect = DragDropEffects.None
    End Sub

    Private Sub c_cad_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles c_cad.DragOver
        If m_DisattivaEvento Then Return
        If Not e.Data.GetDataPresent(GetType(PrxLstPalo)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstStratigrafia)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstProvaSpt)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstProvaCpt)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstSchedaCalcolo)) Then
            e.Effect = DragDropEffects.None
            Return
        End If
        ' e.X and e.Y are screen coordinates, so they are converted to view client coordinates
        ' first and then to real-world coordinates before the mesh lookup.
        Dim PuntoForm As Point = c_cad.PointToClient(New Point(e.X, e.Y))
        Dim PuntoMondo As G2dPunto = c_cad.CadPuntoRealeDaForm(PuntoForm.X, PuntoForm.Y)
        ' A negative index means no mesh point was found, and the drop is refused.
        Dim NumeroPuntoMaglia = g_db.pm3_trova_puntomaglia_(PuntoMondo.x, PuntoMondo.y)
        If NumeroPuntoMaglia >= 0 Then
            Dim DistanzaPuntoMaglia = g_db.pm3_distanza_puntomaglia_(NumeroPuntoMaglia, PuntoMondo.x, PuntoMondo.y)
            ' The cursor must lie within half of g_dp.ParGlo(0).ParDouble(4) of the point; for
            ' example, if that value is 2.0, a distance of 0.8 gives Copy and 1.2 gives None.
            If DistanzaPuntoMaglia <= (0.5 * g_dp.ParGlo(0).ParDouble(4)) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub c_cad_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles c_cad.QueryContinueDrag
        If m_DisattivaEvento Then Return
        ' Pressing Escape during the drag cancels it.
        If e.EscapePressed Then e.Action = DragAction.Cancel
    End Sub

    Private Sub c_cad_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles c_cad.DragDrop
        If m_DisattivaEvento Then Return
        If Not e.Data.GetDataPresent(GetType(PrxLstPalo)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstStratigrafia)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstProvaSpt)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstProvaCpt)) AndAlso _
            Not e.Data.GetDataPresent(GetType(PrxLstSchedaCalcolo)) Then
            e.Effect = DragDropEffects.None
            Return
        End If
        ' The position test from DragOver is run again, because the drop is checked on its own
        ' final coordinates; both handlers must use the same tolerance.
        Dim PuntoForm As Point = c_cad.PointToClient(New Point(e.X, e.Y))
        Dim PuntoMondo As G2dPunto = c_cad.CadPuntoRealeDaForm(PuntoForm.X, PuntoForm.Y)
        Dim NumeroPuntoMaglia = g_db.pm3_trova_puntomaglia_(PuntoMondo.x, PuntoMondo.y)
        If NumeroPuntoMaglia >= 0 Then
            Dim DistanzaPuntoMaglia = g_db.pm3_distanza_puntomaglia_(NumeroPuntoMaglia, PuntoMondo.x, PuntoMondo.y)
            If DistanzaPuntoMaglia > (0.5 * g_dp.ParGlo(0).ParDouble(4)) Then
                e.Effect = DragDropEffects.None
                Return
            End If
        Else
            e.Effect = DragDropEffects.None
            Return
        End If
        ' The types are tested in a fixed order, so if the data carried more than one of them,
        ' only the first match (pile before soil profile, SPT, CPT and sheet) would be applied.
        If e.Data.GetDataPresent(GetType(PrxLstPalo)) Then
            ' palo
            Dim PrxPalo As PrxLstPalo = TryCast(e.Data.GetData(GetType(PrxLstPalo)), PrxLstPalo)
            If PrxPalo Is Nothing Then
                e.Effect = DragDropEffects.None
                Return
            End If
            ' Writes the dragged pile's type and index onto the mesh point found above.
            g_db.db3_assegna_tipopalo(PrxPalo.Tipo, PrxPalo.Indice, NumeroPuntoMaglia)
        ElseIf e.Data.GetDataPresent(GetType(PrxLstStratigrafia)) Then
            ' stratigrafia
            Dim PrxStra As PrxLstStratigrafia = TryCast(e.Data.GetData(GetType(PrxLstStratigrafia)), PrxLstStratigrafia)
            If PrxStra Is Nothing Then
                e.Effect = DragDropEffects.None
                Return
            End If
            ' Soil profiles are assigned by index alone, with no duplicate or count check.
            g_db.db3_assegna_stratigrafia(PrxStra.Indice, NumeroPuntoMaglia)
        ElseIf e.Data.GetDataPresent(GetType(PrxLstProvaSpt)) Then
            ' spt
            Dim PrxProva As PrxLstProvaSpt = TryCast(e.Data.GetData(GetType(PrxLstProvaSpt)), PrxLstProvaSpt)
            If PrxProva Is Nothing Then
                e.Effect = DragDropEffects.None
                Return
            End If
            ' A test already linked to this point is refused with a message, and so is any test
            ' once the point holds 100 or more SPT tests. For example, a point with 100 tests gets
            ' the limit message even for a new test.
            If g_db.pm3_provaspt_utilizzata_(NumeroPuntoMaglia, PrxProva.Indice) Then
                MessageBox.Show("Prova già utilizzata.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf g_db.pm2_nspt(NumeroPuntoMaglia) >= 100 Then
                MessageBox.Show("Raggiunto il numero massimo di prove.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                g_db.pm3_aggiungi_spt(NumeroPuntoMaglia, PrxProva.Indice)
                ' Each new test is added and the point's SPT list is then sorted, so the list
                ' stays ordered after every drop.
                g_db.pm3_ordina_spt(NumeroPuntoMaglia)
            End If
        ElseIf e.Data.GetDataPresent(GetType(PrxLstProvaCpt)) Then
            ' cpt
            Dim PrxProva As PrxLstProvaCpt = TryCast(e.Data.GetData(GetType(PrxLstProvaCpt)), PrxLstProvaCpt)
            If PrxProva Is Nothing Then
                e.Effect = DragDropEffects.None
                Return
            End If
            ' The CPT branch follows the same rules as SPT: duplicates are refused, a limit of 100
            ' tests applies, and the list is added to and then sorted.
            If g_db.pm3_provacpt_utilizzata_(NumeroPuntoMaglia, PrxProva.Indice) Then
                MessageBox.Show("Prova già utilizzata.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf g_db.pm2_ncpt(NumeroPuntoMaglia) >= 100 Then
                MessageBox.Show("Raggiunto il numero massimo di prove.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                g_db.pm3_aggiungi_cpt(NumeroPuntoMaglia, PrxProva.Indice)
                g_db.pm3_ordina_cpt(NumeroPuntoMaglia)
            End If
        ElseIf e.Data.GetDataPresent(GetType(PrxLstSchedaCalcolo)) Then
            ' scheda di calcolo
            Dim PrxScheda As PrxLstSchedaCalcolo = TryCast(e.Data.GetData(GetType(PrxLstSchedaCalcolo)), PrxLstSchedaCalcolo)
            If PrxScheda Is Nothing Then
                e.Effect = DragDropEffects.None
                Return
            End If
            ' A calculation sheet is not written here; the modal dialog is given the point, sheet
            ' type and sheet index, and any assignment is left to it.
            Dim Dialogo As New DlgAssegnaSchedaPunto
            Dialogo.DlgPuntoMaglia = NumeroPuntoMaglia
            Dialogo.DlgTipoScheda = PrxScheda.Tipo
            Dialogo.DlgIndiceScheda = PrxScheda.Indice
            Dialogo.ShowDialog(Me)
        End If
        ' This point is also reached after the duplicate or limit messages, so the effect is
        ' reported as Copy and the views are refreshed in those cases too.
        e.Effect = DragDropEffects.Copy
        m_DisattivaEvento = True
        ' A full control refresh and both drawings are redone under the guard, so events raised by
        ' the refresh do not re-enter these handlers.
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub

    ' ----------------------------------------------------------------
    Private Sub c_od_alb_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles c_od_alb.AfterCheck
        ' Setting Checked in code also raises AfterCheck; the template handlers hold the guard
        ' while they do so, which turns many check changes into a single redraw at their end.
        If m_DisattivaEvento Then Return
        '
        m_DisattivaEvento = True
        ' disegna cad
        CtrDisegnaCad(False)
        ' The detail drawing gets c_od_vdoa's state as its argument, while the main drawing always
        ' gets False.
        CtrDisegnaCadDet(c_od_vdoa.Checked)
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The colour-scale selection affects only the main drawing, so the detail view is not redrawn
    ''' here.
    ''' </summary>
    Private Sub c_od_scco_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_od_scco.SelectedIndexChanged
        If m_DisattivaEvento Then Return
        '
        m_DisattivaEvento = True
        ' disegna cad 
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Toggling this option redraws only the main drawing, the same as a change of scale selection.
    ''' </summary>
    Private Sub c_od_scco_dl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_od_scco_dl.CheckedChanged
        If m_DisattivaEvento Then Return
        '
        m_DisattivaEvento = True
        ' disegna cad
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub

    ' ----------------------------------------------------------------
    Private Sub c_od_alb_pal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_od_alb_pal.Click
        ' The pile template turns on the mesh-point group with its pile, soil, ppe, index, name,
        ' ie, iii and srl layers, and turns off the arm, geo, sol, mob, int and ver groups.
        If m_DisattivaEvento Then Return
        '
        m_DisattivaEvento = True
        ' template
        c_od_alb.Nodes.Find("c_od_nod_pm", True)(0).Checked = True
        ' Nodes.Find with True searches every level and [0] takes the first match, so each named
        ' node must exist in the tree; an empty result throws. Setting a parent's Checked does not
        ' cascade to its children in a TreeView, which is why sub-nodes are set one by one.
        c_od_alb.Nodes.Find("c_od_nod_pm_pal", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_ter", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_ppe", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_ind", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_nom", True)(0).Checked = True
        ' In every template the nndw layer is checked only when the data origin is
        ' MacroguscioDolmen or VincoliDolmen, and cleared for any other origin.
        If (g_db.gr2_orda = OrigineDati.MacroguscioDolmen) OrElse (g_db.gr2_orda = OrigineDati.VincoliDolmen) Then
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = True
        Else
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = False
        End If
        c_od_alb.Nodes.Find("c_od_nod_pm_ie", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_iii", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_srl", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_arm", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_geo", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_sol", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_mob", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_int", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_ver", True)(0).Checked = False
        ' Resetting the scale combo to index 0 would raise SelectedIndexChanged, but the guard
        ' blocks it, so the redraw is done explicitly below.
        c_od_scco.SelectedIndex = 0
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(c_od_vdoa.Checked)
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The arm template keeps the mesh points with index and name only and turns on the arm group
    ''' with its arm_esp sub-node; children of groups that are switched off keep their own check
    ''' states.
    ''' </summary>
    Private Sub c_od_alb_arm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_od_alb_arm.Click
        If m_DisattivaEvento Then Return
        '
        m_DisattivaEvento = True
        ' template
        c_od_alb.Nodes.Find("c_od_nod_pm", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_pal", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_ter", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_ppe", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_ind", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_nom", True)(0).Checked = True
        If (g_db.gr2_orda = OrigineDati.MacroguscioDolmen) OrElse (g_db.gr2_orda = OrigineDati.VincoliDolmen) Then
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = True
        Else
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = False
        End If
        c_od_alb.Nodes.Find("c_od_nod_pm_ie", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_iii", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_srl", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_arm", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_arm_esp", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_geo", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_sol", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_mob", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_int", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_ver", True)(0).Checked = False
        c_od_scco.SelectedIndex = 0
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(c_od_vdoa.Checked)
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The geo template shows piles and soil on the mesh and turns on the geo group with each of
    ''' its sub-layers, from sigvt through the two liq nodes.
    ''' </summary>
    Private Sub c_od_alb_geo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_od_alb_geo.Click
        If m_DisattivaEvento Then Return
        '
        m_DisattivaEvento = True
        ' template
        c_od_alb.Nodes.Find("c_od_nod_pm", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_pal", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_ter", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_ppe", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_ind", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_nom", True)(0).Checked = True
        If (g_db.gr2_orda = OrigineDati.MacroguscioDolmen) OrElse (g_db.gr2_orda = OrigineDati.VincoliDolmen) Then
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = True
        Else
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = False
        End If
        c_od_alb.Nodes.Find("c_od_nod_pm_ie", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_iii", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_srl", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_arm", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_geo", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_geo_sigvt", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_geo_pn", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_geo_sigv1", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_geo_qsc", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_geo_qst", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_geo_plo", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_geo_kso", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_geo_liq_rap", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_geo_liq_fs", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_sol", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_mob", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_int", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_ver", True)(0).Checked = False
        c_od_scco.SelectedIndex = 0
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(c_od_vdoa.Checked)
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The mob template turns on two groups together, mob and int, each with its pt sub-node, over
    ''' mesh points with index and name only.
    ''' </summary>
    Private Sub c_od_alb_mob_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_od_alb_mob.Click
        If m_DisattivaEvento Then Return
        '
        m_DisattivaEvento = True
        ' template
        c_od_alb.Nodes.Find("c_od_nod_pm", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_pal", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_ter", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_ppe", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_ind", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_nom", True)(0).Checked = True
        If (g_db.gr2_orda = OrigineDati.MacroguscioDolmen) OrElse (g_db.gr2_orda = OrigineDati.VincoliDolmen) Then
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = True
        Else
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = False
        End If
        c_od_alb.Nodes.Find("c_od_nod_pm_ie", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_iii", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_srl", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_arm", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_geo", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_sol", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_mob", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_mob_pt", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_int", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_int_pt", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_ver", True)(0).Checked = False
        c_od_scco.SelectedIndex = 0
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(c_od_vdoa.Checked)
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The sol template shows piles on the mesh and turns on all six sol sub-layers, the three nx
    ''' to nz and the three mx to my and mz, with every other result group off.
    ''' </summary>
    Private Sub c_od_alb_sol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_od_alb_sol.Click
        If m_DisattivaEvento Then Return
        '
        m_DisattivaEvento = True
        ' template
        c_od_alb.Nodes.Find("c_od_nod_pm", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_pal", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_ter", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_ppe", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_ind", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_nom", True)(0).Checked = True
        If (g_db.gr2_orda = OrigineDati.MacroguscioDolmen) OrElse (g_db.gr2_orda = OrigineDati.VincoliDolmen) Then
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = True
        Else
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = False
        End If
        c_od_alb.Nodes.Find("c_od_nod_pm_ie", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_iii", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_srl", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_arm", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_geo", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_sol", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_sol_nx", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_sol_ny", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_sol_nz", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_sol_mx", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_sol_my", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_sol_mz", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_mob", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_int", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_ver", True)(0).Checked = False
        c_od_scco.SelectedIndex = 0
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(c_od_vdoa.Checked)
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The ver template shows piles on the mesh and turns on the ver group with its geo and str
    ''' branches, and with the fs, sd and rd nodes under str.
    ''' </summary>
    Private Sub c_od_alb_ver_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_od_alb_ver.Click
        If m_DisattivaEvento Then Return
        '
        m_DisattivaEvento = True
        ' template
        c_od_alb.Nodes.Find("c_od_nod_pm", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_pal", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_ter", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_ppe", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_ind", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_pm_nom", True)(0).Checked = True
        If (g_db.gr2_orda = OrigineDati.MacroguscioDolmen) OrElse (g_db.gr2_orda = OrigineDati.VincoliDolmen) Then
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = True
        Else
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = False
        End If
        c_od_alb.Nodes.Find("c_od_nod_pm_ie", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_iii", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_pm_srl", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_arm", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_geo", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_sol", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_mob", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_int", True)(0).Checked = False
        c_od_alb.Nodes.Find("c_od_nod_ver", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_ver_geo", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_ver_str", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_ver_str_fs", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_ver_str_sd", True)(0).Checked = True
        c_od_alb.Nodes.Find("c_od_nod_ver_str_rd", True)(0).Checked = True
        c_od_scco.SelectedIndex = 0
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(c_od_vdoa.Checked)
        ' The guard is released only after both redraws, so nothing raised during redrawing
        ' re-enters the tree handlers.
        m_DisattivaEvento = False
    End Sub

End Class
