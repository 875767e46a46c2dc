' Event handlers for the main form's display tree, section-plane controls, editing grids, numeric
' fields, stress-origin buttons, load grid and structure menu. Most handlers follow one pattern:
' return at once if m_DisattivaEvento is set, set it, copy the edited value into g_db, refresh the
' form with CtrAggiorna (or CtrAggiornaOF/OFAggiorna), redraw with CtrDisegnaCad and
' CtrDisegnaCadDet, then clear the flag. The flag is the state all handlers share, and it keeps
' the refresh and redraw calls from re-entering the guarded handlers. Grid and number TextChanging
' handlers can veto an edit by setting ConsentiModifica to False before the matching TextChanged
' handler stores it. Mouse events on c_cad_det go to the command queue c_cmd_coda, so interactive
' commands receive the clicks.
Imports System.Math
Imports OmniaIS

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    '
    ' emissione vincoli disattiva evento
    '

    '
    ' albero dati vince il check del modello: prese il FS e tolse il terreno
    '
    Private Sub c_od_alb_ver_fs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_alb_ver_fs.Click

        ' The guard and flag make every handler that checks m_DisattivaEvento ignore the node
        ' Checked changes below, so the views are redrawn once at the end rather than once per
        ' node.
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True

        ' Nodes.Find with searchAllChildren True searches the whole tree, and (0) takes the first
        ' match, so each of these keys must exist in c_od_alb; an empty result makes the indexing
        ' throw. The nodes are set to a fixed preset: the pile layout and the safety-factor checks
        ' are shown, and soil, reinforcement, stresses and results are hidden.
        c_od_alb.Nodes.Find("c_od_nod_pm", True)(0).Checked = True             ' i punti maglia
        c_od_alb.Nodes.Find("c_od_nod_pm_pal", True)(0).Checked = True         ' i palificate
        c_od_alb.Nodes.Find("c_od_nod_pm_ter", True)(0).Checked = False        ' gli attacchi dei pali al terreno
        c_od_alb.Nodes.Find("c_od_nod_pm_ppe", True)(0).Checked = False        ' il perimetro del pile
        c_od_alb.Nodes.Find("c_od_nod_pm_ind", True)(0).Checked = True         ' gli indici dei pali
        c_od_alb.Nodes.Find("c_od_nod_pm_nom", True)(0).Checked = True         ' il nome dei pali
        ' The model node number node is checked only when the data origin is one of the two Dolmen
        ' origins; for every other origin it is explicitly unchecked, so the preset does not
        ' depend on its earlier state.
        If g_db.gr2_orda = OrigineDati.MacroguscioDolmen OrElse g_db.gr2_orda = OrigineDati.VincoliDolmen Then
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = True    ' + il numero nodo del modello del macroguscio
        Else
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = False
        End If
        c_od_alb.Nodes.Find("c_od_nod_pm_ie", True)(0).Checked = False         ' l'impronta del pile all'estradosso
        c_od_alb.Nodes.Find("c_od_nod_pm_iii", True)(0).Checked = False        ' l'impronta del pile all'intradosso
        c_od_alb.Nodes.Find("c_od_nod_pm_srl", True)(0).Checked = False        ' l'asse scarico dei vincoli lineari ai fili
        c_od_alb.Nodes.Find("c_od_nod_arm", True)(0).Checked = False          ' le armature
        c_od_alb.Nodes.Find("c_od_nod_geo", True)(0).Checked = False           ' la geometria
        c_od_alb.Nodes.Find("c_od_nod_sol", True)(0).Checked = False           ' le sollecitazioni
        c_od_alb.Nodes.Find("c_od_nod_mob", True)(0).Checked = False           ' e la mobilitazione
        c_od_alb.Nodes.Find("c_od_nod_int", True)(0).Checked = False           ' e i risultati terreno
        c_od_alb.Nodes.Find("c_od_nod_ver", True)(0).Checked = True            ' il verifiche strutturali
        c_od_alb.Nodes.Find("c_od_nod_ver_geo", True)(0).Checked = True        ' solo la geometria
        c_od_alb.Nodes.Find("c_od_nod_ver_str", True)(0).Checked = True        ' e lo stato tensionale
        c_od_alb.Nodes.Find("c_od_nod_ver_str_fs", True)(0).Checked = True     ' solo i fattori di sicurezza
        c_od_alb.Nodes.Find("c_od_nod_ver_str_sd", True)(0).Checked = False    ' solo le sollecitazioni
        c_od_alb.Nodes.Find("c_od_nod_ver_str_rd", True)(0).Checked = False    ' solo le resistenze

        ' The c_od_scco combo is reset to its first entry as part of the same preset.
        c_od_scco.SelectedIndex = 0

        '
        ' aggiorna view e riattiva evento
        '
        CtrDisegnaCad(False)
        ' The detail view takes its displacement visibility from c_od_vdoa, so the preset keeps
        ' the user's choice there.
        CtrDisegnaCadDet(c_od_vdoa.Checked)
        ' The flag is cleared only when the method finishes normally; if a redraw throws, it stays
        ' True and every guarded handler keeps returning early.
        m_DisattivaEvento = False

    End Sub

    '
    ' quote dei piani sezione
    '
    Private Sub c_od_cst_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_cst.ValueChanged

        ' Nothing is written to g_db here; a change of plane elevation only redraws both views.
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True

        CtrDisegnaCad(False)
        CtrDisegnaCadDet(c_od_vdoa.Checked)

        m_DisattivaEvento = False
    End Sub

    '
    ' numero dei piani sezione
    '
    Private Sub c_od_csld_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_csld.ValueChanged

        ' Same as the elevation handler: a change in the number of planes only triggers a redraw
        ' of both views.
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True

        CtrDisegnaCad(False)
        CtrDisegnaCadDet(c_od_vdoa.Checked)

        m_DisattivaEvento = False
    End Sub

    '
    ' visibilita' degli spostamenti
    '
    Private Sub c_od_vdoa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_vdoa.CheckedChanged

        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True

        ' Only the detail view is redrawn, because the displacement visibility does not affect the
        ' main CAD view.
        CtrDisegnaCadDet(c_od_vdoa.Checked)

        m_DisattivaEvento = False
    End Sub

    '
    ' opzioni punti informativi grafici
    '
    Private Sub c_od_pig_dsp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_pig_dsp.Click
        ' These four buttons call their routines directly, without checking or setting
        ' m_DisattivaEvento.
        ProgPuntiInfGrafDisponiSuPuntiMaglia()
    End Sub
    Private Sub c_od_pig_dic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_pig_dic.Click
        ProgPuntiInfGrafDisponiInCerchio()
    End Sub
    Private Sub c_od_pig_dim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_pig_dim.Click
        ProgPuntiInfGrafAvvicina()
    End Sub
    Private Sub c_od_pig_aum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_pig_aum.Click
        ProgPuntiInfGrafAllontana()
    End Sub

    '
    ' discretizzazione FS
    '
    Private Sub c_od_fslim_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_fslim.SelectedIndexChanged
        ' Only the guard is checked before VER_FS_MAX is assigned; the flag is set afterwards for
        ' the refresh. A SelectedIndex outside 0 to 4 (for example -1 with no selection) leaves
        ' VER_FS_MAX unchanged.
        If m_DisattivaEvento Then Exit Sub

        Select Case c_od_fslim.SelectedIndex
            Case 0
                ' Each entry fixes the top of the safety-factor scale: index 2 sets 10.0, and
                ' index 4 sets 100.0.
                VER_FS_MAX = 2.0
            Case 1
                VER_FS_MAX = 5.0
            Case 2
                VER_FS_MAX = 10.0
            Case 3
                VER_FS_MAX = 50.0
            Case 4
                VER_FS_MAX = 100.0
        End Select

        m_DisattivaEvento = True
        ' CtrAggiorna(Nothing) comes first, so the controls reflect the new limit before the views
        ' are redrawn; the detail view is drawn with False here, not with c_od_vdoa.Checked.
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub

    '
    ' gestione click mouse su cad
    '
    Private Sub c_cad_det_ISCadMouseClick(ByVal sender As System.Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs) Handles c_cad_det.ISCadMouseClick

        If m_DisattivaEvento Then Exit Sub

        ' Clicks on the detail CAD matter only while c_cmd_coda holds at least one command; with
        ' an empty queue they are ignored.
        If c_cmd_coda.Numero > 0 Then
            c_cmd_coda.DatiCadMouseClick(sender, e)
        End If

    End Sub
    Private Sub c_cad_det_ISCadMouseDoubleClick(ByVal sender As System.Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs) Handles c_cad_det.ISCadMouseDoubleClick

        If m_DisattivaEvento Then Exit Sub

        ' A double click is handed to the queue as a single click, and nothing else happens on a
        ' double click.
        If c_cmd_coda.Numero > 0 Then     '<COM00>
            c_cmd_coda.DatiCadMouseClick(sender, e)
            Exit Sub
        End If                          '</COM00>


    End Sub
    Private Sub c_cad_det_ISCadMouseMove(ByVal sender As System.Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs) Handles c_cad_det.ISCadMouseMove

        If m_DisattivaEvento Then Exit Sub

        ' The status bar shows the point under the cursor on every move, and the move is passed to
        ' the queue whether or not it holds commands.
        c_status_xy.Text = WinCtr.info_mouse_dett_(e.TrappolaPuntoReale)
        c_cmd_coda.DatiCadMouseMove(sender, e)

    End Sub
    Private Sub c_cad_det_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cad_det.MouseLeave

        If m_DisattivaEvento Then Exit Sub

        ' Leaving the control clears the coordinate readout, so a stale position is not shown.
        c_status_xy.Text = String.Empty

    End Sub

    '
    ' gestione web
    '
    Private Sub c_web_det_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles c_web_det.DocumentCompleted

        ' After each page load the browser can no longer navigate away or accept a dropped file;
        ' any exception while setting these properties is ignored.
        Try
            c_web_det.AllowNavigation = False
            c_web_det.AllowWebBrowserDrop = False
        Catch ex As Exception

        End Try

    End Sub

    '
    ' gestione punti maglia: tipo, sestetto, nome e nodo modello
    '
    Private Sub c_pma_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_pma.ISGriTextChanging

        If m_DisattivaEvento Then Exit Sub

        ' The mesh-point grid is checked by column index. Column 3 is a one-based index that must
        ' be an integer from 1 up to tp3_nro_ for the pile type stored for this row: if tp3_nro_
        ' returns 4, "4" is accepted, while "0", "5" and "abc" are rejected.
        Select Case e.ICol
            Case 3      ' sestetto
                Dim iSes As Integer = 0
                If Integer.TryParse(e.ValoreStringaNuovo, iSes) = False OrElse iSes < 1 Then
                    e.ConsentiModifica = False
                    Exit Select
                End If
                If iSes > g_db.tp3_nro_(g_db.pm2_tpa(e.IRig)) Then
                    e.ConsentiModifica = False
                    Exit Select
                End If
            Case 4
                ' Column 4 accepts angles from 0 to 360 inclusive, and column 5 from 0 to 30
                ' inclusive; values outside these ranges are vetoed.
                If e.ValoreNumeroNuovo < 0 OrElse e.ValoreNumeroNuovo > 360 Then e.ConsentiModifica = False
            Case 5
                If e.ValoreNumeroNuovo < 0 OrElse e.ValoreNumeroNuovo > 30 Then e.ConsentiModifica = False
            Case 7      ' tipologia sondaggio
                Dim iSon As Integer = 0
                ' Column 7 follows the same one-based rule as column 3, bounded by g_db.st2_nro;
                ' with st2_nro equal to 0 every value is rejected.
                If Integer.TryParse(e.ValoreStringaNuovo, iSon) = False OrElse iSon < 1 Then
                    e.ConsentiModifica = False
                    Exit Select
                End If
                If iSon > g_db.st2_nro Then
                    e.ConsentiModifica = False
                    Exit Select
                End If
            Case 9      ' nodo modello
                Dim iNod As Integer = 0
                ' Column 9 needs a positive integer and has no upper bound here.
                If Integer.TryParse(e.ValoreStringaNuovo, iNod) = False OrElse iNod < 1 Then e.ConsentiModifica = False
        End Select

    End Sub

    Private Sub c_pma_ISGriTextChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_pma.ISGriTextChanged

        If m_DisattivaEvento Then Exit Sub

        ' This handler runs after an edit is accepted and copies the cell into the matching
        ' per-row array of g_db, indexed by the grid row.
        Select Case e.ICol
            Case 0
                g_db.pm2_xpm(e.IRig) = c_pma.GriValoreNumero(e.IRig, e.ICol)
            Case 1
                g_db.pm2_ypm(e.IRig) = c_pma.GriValoreNumero(e.IRig, e.ICol)
            Case 2
                ' The combo index is mapped to TipoPalo in the order shown; an index outside 0 to
                ' 3 leaves the stored type as it was.
                Select Case c_pma.GriValoreIndice(e.IRig, e.ICol)
                    Case 0
                        g_db.pm2_tpa(e.IRig) = TipoPalo.PaloCircolareCA
                    Case 1
                        g_db.pm2_tpa(e.IRig) = TipoPalo.Micropalo
                    Case 2
                        g_db.pm2_tpa(e.IRig) = TipoPalo.PaloViteAcciaio
                    Case 3
                        g_db.pm2_tpa(e.IRig) = TipoPalo.PaloGenerico
                End Select
                ' After a type change the zero-based index pm2_ipa is clamped to the last valid
                ' entry for the new type. For example, ipa 5 with a new type whose tp3_nro_ is 3
                ' becomes 2; a stored value that is already in range is not changed.
                If g_db.pm2_ipa(e.IRig) > g_db.tp3_nro_(g_db.pm2_tpa(e.IRig)) - 1 Then g_db.pm2_ipa(e.IRig) = g_db.tp3_nro_(g_db.pm2_tpa(e.IRig)) - 1
            Case 3  ' sestetto
                Dim iSes As Integer = 0
                If Integer.TryParse(c_pma.GriValoreStringa(e.IRig, e.ICol), iSes) Then
                    ' The grid shows one-based numbers and g_db stores zero-based ones, so "3" is
                    ' stored as 2; if the text does not parse, the stored value is left as it was.
                    g_db.pm2_ipa(e.IRig) = iSes - 1
                End If
            Case 4      ' angolo beta
                g_db.pm2_beta(e.IRig) = c_pma.GriValoreNumero(e.IRig, e.ICol)
            Case 5      ' angolo teta
                g_db.pm2_teta(e.IRig) = c_pma.GriValoreNumero(e.IRig, e.ICol)
            Case 6      ' vincolo in testa
                Select Case c_pma.GriValoreIndice(e.IRig, e.ICol)
                    Case 0
                        g_db.pm2_vtpa(e.IRig) = VincoloTestaPalo.Incastro
                    Case 1
                        g_db.pm2_vtpa(e.IRig) = VincoloTestaPalo.Cerniera
                End Select
            Case 7      ' tipologia sondaggio
                Dim iSon As Integer = 0
                If Integer.TryParse(c_pma.GriValoreStringa(e.IRig, e.ICol), iSon) Then
                    ' Same one-based to zero-based shift as column 3: survey type "1" is stored as
                    ' 0.
                    g_db.pm2_ist(e.IRig) = iSon - 1
                End If
            Case 8      ' nome
                g_db.pm2_nome(e.IRig) = c_pma.GriValoreStringa(e.IRig, e.ICol)
            Case 9      ' numero nodo modello
                Dim iNod As Integer = 0
                If Integer.TryParse(c_pma.GriValoreStringa(e.IRig, e.ICol), iNod) Then
                    ' The model node number is stored exactly as typed, without the minus-one
                    ' shift used for columns 3 and 7.
                    g_db.pm2_nodo3d(e.IRig) = iNod
                End If
        End Select

        '
        ' aggiorna view e riattiva evento
        '
        m_DisattivaEvento = True
        ' The full refresh runs after every accepted edit, including columns that match no case
        ' above.
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False

    End Sub

    '
    ' selezione del punto maglia
    '
    Private Sub c_pma_ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles c_pma.ISGriSelectedIndexChanged

        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True

        ' The selected point is highlighted, and -1 is passed for the other two kinds of object,
        ' as the other selection handlers do for the kinds not selected; then the toolbar and load
        ' panel are refreshed.
        CtrEvidenziaPuntoMaglia(e.IRig, False)
        CtrDisegnaCadAggiungiPuntoSoll(-1, True)
        CtrDisegnaCadAggiungiEntita(-1, True)
        CtrAggiornaTool()
        CtrAggiornaCar()

        ' The detail view is drawn with True here, while the editing handlers pass False.
        CtrDisegnaCadDet(True)

        m_DisattivaEvento = False
    End Sub

    '
    ' aggiungi punto maglia
    '
    Private Sub c_pma_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pma_agg.Click

        Dim iRig As Integer
        Dim iErr As Integer

        ' With no row selected (GriSelRig below 0) a point is appended at (0, 0); otherwise it is
        ' inserted at the selected row.
        iRig = c_pma.GriSelRig
        iErr = 0
        If iRig < 0 Then
            iErr = g_db.db3_aggiungi_puntomaglia(0.0, 0.0)
        Else
            iErr = g_db.db3_inserisci_puntomaglia(iRig, 0.0, 0.0)
        End If

        ' Codes 1 and 2 only show a message and skip the refresh; any other code, 0 included,
        ' refreshes the form.
        Select Case iErr
            Case 1
                MessageBox.Show("Raggiunto il numero massimo di punti maglia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case 2
                MessageBox.Show("Raggiunto il numero massimo di sestetti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                m_DisattivaEvento = True

                CtrAggiorna(Nothing)
                If iRig < 0 Then
                    ' An appended point is the last one, index pm2_nro - 1 read after the append;
                    ' an inserted point takes the selected row index.
                    CtrEvidenziaPuntoMaglia(g_db.pm2_nro - 1, True)
                Else
                    CtrEvidenziaPuntoMaglia(iRig, True)
                End If
                ' Vertex and load-point highlights are cleared with -1, so only the new mesh point
                ' stays highlighted.
                CtrEvidenziaEntita(-1, -1, True)
                CtrEvidenziaPuntoSoll(-1, True)
                CtrAggiornaTool()
                CtrAggiornaCar()

                CtrDisegnaCad(False)
                CtrDisegnaCadDet(False)

                m_DisattivaEvento = False
        End Select


    End Sub

    '
    ' eliminazione del punto di maglia
    '
    Private Sub c_pma_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pma_eli.Click

        Dim iRig As Integer

        iRig = c_pma.GriSelRig
        ' The point to delete is the selected row, or the last point when nothing valid is
        ' selected. With 5 points and no selection, index 4 is deleted; with 0 points iRig becomes
        ' -1 and nothing is done.
        If iRig < 0 OrElse iRig >= g_db.pm2_nro Then iRig = g_db.pm2_nro - 1

        If iRig >= 0 Then
            g_db.db3_elimina_puntomaglia(iRig)

            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If

    End Sub

    '
    ' svuota punti maglia
    '
    Private Sub c_pma_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pma_svu.Click

        ' Only an explicit No cancels; the dialog offers just Yes and No.
        If MessageBox.Show("Eliminare tutti i punti maglia?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub

        g_db.db3_svuota_puntimaglia()

        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False

    End Sub

    '
    ' gestione vertici
    '
    Private Sub c_eosver_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_eosver.ISGriTextChanging

        ' No validation is done for vertex edits; any value the grid passes is accepted.
        If m_DisattivaEvento Then Exit Sub

    End Sub

    Private Sub c_eosver_ISGriTextChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_eosver.ISGriTextChanged

        If m_DisattivaEvento Then Exit Sub

        ' Column 0 is X and column 1 is Y of the vertex in row IRig; other columns are not stored,
        ' but the refresh still runs.
        Select Case e.ICol
            Case 0
                g_db.eo2_xver(e.IRig) = c_eosver.GriValoreNumero(e.IRig, e.ICol)
            Case 1
                g_db.eo2_yver(e.IRig) = c_eosver.GriValoreNumero(e.IRig, e.ICol)
        End Select

        '
        ' aggiorna view e riattiva evento
        '
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False

    End Sub

    Private Sub c_eosver_ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles c_eosver.ISGriSelectedIndexChanged

        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True

        Dim iVerDA As Integer
        Dim iVerA As Integer

        iVerA = e.IRig
        ' The selected row is highlighted as the edge from vertex iVerA to the next one, wrapping
        ' at the end: with 4 vertices, row 3 pairs with vertex 0. The Mod needs eo2_nver greater
        ' than zero.
        iVerDA = (iVerA + 1) Mod g_db.eo2_nver
        CtrEvidenziaEntita(iVerDA, iVerA, False)
        CtrDisegnaCadAggiungiPuntoMaglia(-1, True)
        CtrDisegnaCadAggiungiPuntoSoll(-1, True)

        m_DisattivaEvento = False
    End Sub

    '
    ' aggiungi vertice
    '
    Private Sub c_eosver_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_eosver_agg.Click

        '
        ' numero massimo di vertici
        '
        If g_db.eo2_nver >= 200 Then
            ' The limit of 200 vertices is checked here, before g_db is called, so the add calls
            ' return no error code.
            MessageBox.Show("Raggiunto il numero massimo di vertici.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim iRig As Integer
        Dim iErr As Integer

        iRig = c_eosver.GriSelRig
        iErr = 0
        If iRig < 0 Then
            g_db.eo3_aggiungi_vertice()
        Else
            g_db.eo3_inserisci_vertice(iRig)
        End If

        m_DisattivaEvento = True

        CtrAggiorna(Nothing)
        If iRig < 0 Then
            ' After an append the edge from the second-to-last to the last vertex is highlighted;
            ' after an insert the selected row index is passed as both ends.
            CtrEvidenziaEntita(g_db.eo2_nver - 2, g_db.eo2_nver - 1, True)
        Else
            CtrEvidenziaEntita(iRig, iRig, True)
        End If
        CtrEvidenziaPuntoMaglia(-1, True)
        CtrEvidenziaPuntoSoll(-1, True)
        CtrAggiornaTool()
        CtrAggiornaCar()

        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)

        m_DisattivaEvento = False

    End Sub

    '
    ' sottrai vertice
    '
    Private Sub c_eosver_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_eosver_eli.Click

        Dim iRig As Integer

        iRig = c_eosver.GriSelRig
        ' Same target rule as mesh-point deletion: the selected row, else the last vertex, and
        ' nothing is done when there are no vertices.
        If iRig < 0 OrElse iRig >= g_db.eo2_nver Then iRig = g_db.eo2_nver - 1

        If iRig >= 0 Then
            g_db.eo3_elimina_vertice(iRig)

            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If

    End Sub

    '
    ' svuota vertici
    '
    Private Sub c_eosver_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_eosver_svu.Click

        ' Only an explicit No cancels clearing all vertices.
        If MessageBox.Show("Eliminare tutti i vertici?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub

        g_db.eo3_svuota_vertici()

        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False

    End Sub

    '
    ' spessore oltre la testa del palo
    '
    Private Sub c_eos_zppo_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_eos_zppo.ISNumTextChanging

        If m_DisattivaEvento Then Exit Sub

    End Sub

    Private Sub c_eos_zppo_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_eos_zppo.ISNumTextChanged

        If m_DisattivaEvento Then Exit Sub

        ' The thickness beyond the pile head is stored without a range check, because its
        ' TextChanging handler applies none.
        g_db.eo2_zppo = c_eos_zppo.NumValore

        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False

    End Sub

    '
    ' altezza struttura
    '
    Private Sub c_eos_hstr_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_eos_hstr.ISNumTextChanging

        If m_DisattivaEvento Then Exit Sub

        ' Negative heights are vetoed; zero is allowed.
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False    ' altezze negative non ammesse

    End Sub

    Private Sub c_eos_hstr_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_eos_hstr.ISNumTextChanged

        If m_DisattivaEvento Then Exit Sub

        g_db.eo2_hstr = c_eos_hstr.NumValore

        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False

    End Sub

    '
    ' peso del magrone
    '
    Private Sub c_eos_hmag_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_eos_hmag.ISNumTextChanging

        If m_DisattivaEvento Then Exit Sub

        ' Negative values are vetoed; zero is allowed.
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False    ' peso non negativo

    End Sub

    Private Sub c_eos_hmag_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_eos_hmag.ISNumTextChanged

        If m_DisattivaEvento Then Exit Sub

        g_db.eo2_hmag = c_eos_hmag.NumValore

        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False

    End Sub

    '
    ' peso specifico del magrone
    '
    Private Sub c_eos_fmag_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_eos_fmag.ISNumTextChanging

        If m_DisattivaEvento Then Exit Sub

        ' Negative values are vetoed; zero is allowed.
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False    ' peso non negativo

    End Sub

    Private Sub c_eos_fmag_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_eos_fmag.ISNumTextChanged

        If m_DisattivaEvento Then Exit Sub

        g_db.eo2_fmag = c_eos_fmag.NumValore

        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False

    End Sub

    '
    ' gestione punti soll
    '
    Private Sub c_eospas_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_eospas.ISGriTextChanging

        If m_DisattivaEvento Then Exit Sub

        ' Column 3 is a one-based type index from 1 to g_db.se2_nro; column 4 is the local
        ' reference angle and must be from 0 to 360 inclusive.
        Select Case e.ICol
            Case 3      ' tipo punto soll
                Dim iSon As Integer = 0
                If Integer.TryParse(e.ValoreStringaNuovo, iSon) = False OrElse iSon < 1 Then
                    e.ConsentiModifica = False
                    Exit Select
                End If
                If iSon > g_db.se2_nro Then
                    e.ConsentiModifica = False
                    Exit Select
                End If
            Case 4      ' angolo del riferimento locale
                If e.ValoreNumeroNuovo < 0 OrElse e.ValoreNumeroNuovo > 360 Then e.ConsentiModifica = False
        End Select

    End Sub

    Private Sub c_eospas_ISGriTextChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_eospas.ISGriTextChanged

        If m_DisattivaEvento Then Exit Sub

        ' Columns 0 to 2 are the coordinates of the load point, column 3 is its type, column 4 is
        ' its rotation in x-y and column 5 is its name, all indexed by the grid row.
        Select Case e.ICol
            Case 0
                g_db.eo2_xpas(e.IRig) = c_eospas.GriValoreNumero(e.IRig, e.ICol)
            Case 1
                g_db.eo2_ypas(e.IRig) = c_eospas.GriValoreNumero(e.IRig, e.ICol)
            Case 2
                g_db.eo2_zpas(e.IRig) = c_eospas.GriValoreNumero(e.IRig, e.ICol)
            Case 3
                Dim iSon As Integer = 0
                If Integer.TryParse(c_eospas.GriValoreStringa(e.IRig, e.ICol), iSon) Then
                    ' Stored zero-based: a type shown as "2" is saved as 1; text that does not
                    ' parse leaves the value unchanged.
                    g_db.eo2_spas(e.IRig) = iSon - 1
                End If
            Case 4      ' rotazione del riferimento in x-y
                g_db.eo2_rpas(e.IRig) = c_eospas.GriValoreNumero(e.IRig, e.ICol)
            Case 5      ' denominazione
                g_db.eo2_dpas(e.IRig) = c_eospas.GriValoreStringa(e.IRig, e.ICol)
        End Select

        '
        ' aggiorna view e riattiva evento
        '
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False

    End Sub

    '
    ' selezione del punto soll
    '
    Private Sub c_eospas_ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles c_eospas.ISGriSelectedIndexChanged

        If m_DisattivaEvento Then Exit Sub

        m_DisattivaEvento = True
        ' Highlights the selected load point and passes -1 for mesh points and entities; unlike
        ' mesh-point selection, the toolbar, load panel and detail view are not refreshed here.
        CtrEvidenziaPuntoSoll(e.IRig, False)
        CtrDisegnaCadAggiungiPuntoMaglia(-1, True)
        CtrDisegnaCadAggiungiEntita(-1, True)
        m_DisattivaEvento = False

    End Sub

    '
    ' aggiungi punto soll
    '
    Private Sub c_eospas_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_eospas_agg.Click

        Dim iRig As Integer
        Dim iErr As Integer

        iRig = c_eospas.GriSelRig
        iErr = 0
        If iRig < 0 Then
            iErr = g_db.db3_aggiungi_puntosoll()
        Else
            iErr = g_db.db3_inserisci_puntosoll(iRig)
        End If

        ' Same error codes as for mesh points: 1 and 2 show a message and skip the refresh, and an
        ' appended point is highlighted at eo2_npas - 1.
        Select Case iErr
            Case 1
                MessageBox.Show("Raggiunto il numero massimo di punti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case 2
                MessageBox.Show("Raggiunto il numero massimo di sestetti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                m_DisattivaEvento = True

                CtrAggiorna(Nothing)
                If iRig < 0 Then
                    CtrEvidenziaPuntoSoll(g_db.eo2_npas - 1, True)
                Else
                    CtrEvidenziaPuntoSoll(iRig, True)
                End If
                CtrEvidenziaPuntoMaglia(-1, True)
                CtrEvidenziaEntita(-1, -1, True)
                CtrAggiornaTool()
                CtrAggiornaCar()

                CtrDisegnaCad(False)
                CtrDisegnaCadDet(False)

                m_DisattivaEvento = False
        End Select


    End Sub

    '
    ' eliminazione del punto soll
    '
    Private Sub c_eospas_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_eospas_eli.Click

        Dim iRig As Integer

        iRig = c_eospas.GriSelRig
        ' The selected load point, or the last one when nothing valid is selected, is deleted;
        ' with no points nothing happens.
        If iRig < 0 OrElse iRig >= g_db.eo2_npas Then iRig = g_db.eo2_npas - 1

        If iRig >= 0 Then
            g_db.db3_elimina_puntosoll(iRig)

            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If

    End Sub

    '
    ' svuota punti soll
    '
    Private Sub c_eospas_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_eospas_svu.Click

        ' Only an explicit No cancels clearing all points.
        If MessageBox.Show("Eliminare tutti i punti?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub

        g_db.db3_svuota_puntisoll()

        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False

    End Sub

    ' 
    ' origine sollecitazioni: al punto maglia
    '
    Private Sub c_orso_pm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_orso_pm.CheckedChanged

        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True

        ' CheckedChanged fires when the button is checked and also when it is unchecked; the test
        ' makes only the check change cc2_orso and refresh, with CtrAggiornaOF in place of
        ' CtrAggiorna.
        If c_orso_pm.Checked Then
            g_db.cc2_orso = OrigineSollecitazioni.PuntiMaglia
            CtrAggiornaCar()
            CtrAggiornaOF(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
        End If

        m_DisattivaEvento = False

    End Sub

    ' 
    ' origine sollecitazioni: alle entita oscure
    '
    Private Sub c_orso_eo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_orso_eo.CheckedChanged

        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True

        ' Same pattern as the mesh-point button: only the check selects the entity origin and
        ' refreshes.
        If c_orso_eo.Checked Then
            g_db.cc2_orso = OrigineSollecitazioni.EntitaOscura
            CtrAggiornaCar()
            CtrAggiornaOF(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
        End If

        m_DisattivaEvento = False

    End Sub

    '
    ' gestione condizioni di carico
    '
    Private Sub c_car_appl_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_car_appl.ISGriTextChanging

        If m_DisattivaEvento Then Exit Sub

        '
        ' chiedi punto maglia/entita oscura attivo
        '
        Dim iRig As Integer = -1
        Dim iTip As Integer = -1
        Dim iCdc As Integer = -1
        ' Each of the three selection values starts at -1 and is read back from CtrLeggiSelezione
        ' before any decision is made.
        CtrLeggiSelezione(iRig, iTip, iCdc)

        If iTip >= 0 AndAlso iCdc < 0 Then Exit Sub

    End Sub

    Private Sub c_car_appl_ISGriTextChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_car_appl.ISGriTextChanged

        If m_DisattivaEvento Then Exit Sub

        '
        ' chiedi punto maglia/entita oscura attivo
        '
        Dim iRig As Integer = -1
        Dim iTip As Integer = -1
        Dim iCdc As Integer = -1
        CtrLeggiSelezione(iRig, iTip, iCdc)

        ' A load edit is stored only when a type index and a load condition are both selected.
        ' cc2_orso chooses whether the same grid writes mesh-point or entity loads, and e.IRig
        ' picks the point or entity.
        If iTip >= 0 Then
            If iCdc < 0 Then Exit Sub
            Select Case g_db.cc2_orso
                Case OrigineSollecitazioni.PuntiMaglia
                    ' Columns 1 to 6 map to Nz, Mx, My, Nx, Ny and Mz; column 0 is never stored.
                    Select Case e.ICol
                        Case 1
                            g_db.cc3_soll_pm_Nz(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 1))
                        Case 2
                            g_db.cc3_soll_pm_Mx(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 2))
                        Case 3
                            g_db.cc3_soll_pm_My(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 3))
                        Case 4
                            g_db.cc3_soll_pm_Nx(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 4))
                        Case 5
                            g_db.cc3_soll_pm_Ny(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 5))
                        Case 6
                            g_db.cc3_soll_pm_Mz(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 6))
                    End Select
                Case OrigineSollecitazioni.EntitaOscura
                    Select Case e.ICol
                        Case 1
                            g_db.cc3_soll_eo_Nz(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 1))
                        Case 2
                            g_db.cc3_soll_eo_Mx(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 2))
                        Case 3
                            g_db.cc3_soll_eo_My(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 3))
                        Case 4
                            g_db.cc3_soll_eo_Nx(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 4))
                        Case 5
                            g_db.cc3_soll_eo_Ny(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 5))
                        Case 6
                            g_db.cc3_soll_eo_Mz(iTip, iCdc, e.IRig, c_car_appl.GriValoreNumero(e.IRig, 6))
                    End Select
            End Select

            '
            ' aggiorna view e riattiva evento
            '

            m_DisattivaEvento = True
            ' The refresh uses OFAggiorna and runs only inside this If, so an edit made without a
            ' selection is neither stored nor redrawn.
            OFAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If

    End Sub

    '
    ' gestione menu' struttura
    '
    Private Sub m_stru_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_stru.DropDownOpening
        ' The two items m_stru_cmdannult and m_stru_cmdanntut are enabled only while c_cmd_coda
        ' holds commands; this is checked again each time the menu opens.
        If c_cmd_coda.Numero > 0 Then
            m_stru_cmdannult.Enabled = True
            m_stru_cmdanntut.Enabled = True
        Else
            m_stru_cmdannult.Enabled = False
            m_stru_cmdanntut.Enabled = False
        End If

    End Sub

End Class
