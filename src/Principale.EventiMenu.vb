' Event handlers of the main form: menu items forward to the Prog routines, the shared CAD context
' menu acts on whichever of c_cad and c_cad_det it was opened over, and three toolbar lists choose
' the mesh point, load case and stress used for display. Most handlers check m_DisattivaEvento and
' set it while they work, so events raised by their own updates return at once instead of
' re-entering. Opening the context menu over a mesh point stores its index in m_iuocd, which the
' assignment items then read, so that opening must come before those clicks. View commands such as
' zoom and pan are queued on c_cmd_coda, and the undo items close or cancel what it holds. The
' mesh point and case lists are drawn item by item: each gets a coloured circle from
' g_ri.pm3_ver_ok_tot_ and, when it fails, a 1-based list of the failing cases or mesh points.
Imports OmniaIS
Imports OmniaIS.AppComandiStandard
Imports OmniaIS.Cad
Imports OmniaIS.Deleg
Imports OmniaIS.Util
Imports OmniaIS03
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni private"

#End Region 'Dichiarazioni private

#Region "Manubrio"

#Region "Programmi da manubrio"

    ''' <summary>
    ''' The File handlers add no checks of their own and go straight to the matching Prog routine,
    ''' so any guard against losing unsaved work has to be in that routine.
    ''' </summary>
    Private Sub m_file_nuovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_file_nuovo.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_file_nuovo_Click
        'Descrizione  : Eventi relativi ai programmi da manubrio.
        '---------------------------------------------------------------

        ProgNuovoFile()

    End Sub

    Private Sub m_file_apri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_file_apri.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_file_apri_Click
        'Descrizione  : Eventi relativi ai programmi da manubrio.
        '---------------------------------------------------------------

        ProgApriFile()

    End Sub

    Private Sub m_file_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_file_salva.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_file_salva_Click
        'Descrizione  : Eventi relativi ai programmi da manubrio.
        '---------------------------------------------------------------

        ProgSalvaFile()

    End Sub

    Private Sub m_file_salvacn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_file_salvacn.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_file_salvacn_Click
        'Descrizione  : Eventi relativi ai programmi da manubrio.
        '---------------------------------------------------------------

        ProgSalvaFileConNome()

    End Sub


    Private Sub m_file_aggsol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_file_aggsol.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_file_aggsol_Click
        'Descrizione  : Eventi relativi ai programmi da manubrio.
        '---------------------------------------------------------------

        ProgAggiornaSollecitazioni()

    End Sub

    ''' <summary>
    ''' Closing goes through Me.Close, so the form's usual closing events run instead of the process
    ''' ending directly.
    ''' </summary>
    Private Sub m_file_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_file_esci.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_file_esci_Click
        'Descrizione  : Eventi relativi ai programmi da manubrio.
        '---------------------------------------------------------------

        Me.Close()

    End Sub

    Private Sub m_stru_opz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_opz.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_stru_opz_Click
        'Descrizione  : ProgOpzioni.
        '---------------------------------------------------------------

        ProgOpzioni()

    End Sub

    Private Sub m_stru_opzrel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_opzrel.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_stru_opzrel_Click
        'Descrizione  : ProgOpzioniRelazione.
        '---------------------------------------------------------------

        ProgOpzioniRelazione()

    End Sub

    Private Sub m_stru_opzcal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_opzcal.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_stru_opzcal_Click
        'Descrizione  : ProgOpzioniCalcolo.
        '---------------------------------------------------------------

        ProgOpzioniCalcolo()

    End Sub

    Private Sub m_info_manu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_info_manu.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_info_manu_Click
        'Descrizione  : ApriManuale.
        '---------------------------------------------------------------

        g_dp.ApriManualePDF()

    End Sub

    Private Sub m_info_tuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_info_tuto.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_info_tuto_Click
        'Descrizione  : ApriTutorial.
        '---------------------------------------------------------------

        Try
            ' The tutorial is opened through the shell with whatever program is associated with
            ' PDF files. The path is built by appending a backslash and the fixed file name to
            ' g_dp.DirManuali, so a trailing separator in DirManuali would give a doubled
            ' backslash.
            Process.Start(g_dp.DirManuali & "\Tut_Palificate.pdf")
        Catch ex As Exception
            ' Any failure, such as a missing file or no associated viewer, ends in this single
            ' message, and the exception's own detail is not shown.
            MessageBox.Show("Errore nell'apertura del file ""Tut_Palificate.pdf""", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub m_info_cont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_info_cont.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_info_cont_Click
        'Descrizione  : ApriInformazioni.
        '---------------------------------------------------------------

        Dim t As String = "Calcolo di palificate."
        ' The fixed description text is passed to the information window together with this form.
        g_dp.ApriInformazioni(t, Me)

    End Sub

    Private Sub m_info_ifas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_info_ifas.Click
        '---------------------------------------------------------------
        'Modulo       : P_Principale.m_info_ifas_Click
        'Descrizione  : Apre la fornestra di invio email per assistenza.
        '---------------------------------------------------------------

        g_dp.ApriInvioEMailPerAssistenza(Me, c_salvafile, AddressOf ApriSalva.file_salva)

    End Sub

#End Region 'Programmi da manubrio

#Region "Menu contestuali"

    ''' <summary>
    ''' Runs every time the shared CAD menu opens. It first hides the mesh point items and resets
    ''' m_iuocd, then hit-tests the cursor, but only for c_cad, and shows c_cmcad_mod when a mesh
    ''' point lies under it. The reset comes before any test, so an index left from an earlier
    ''' opening never reaches the assignment handlers.
    ''' </summary>
    Private Sub c_cmcad_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles c_cmcad.Opening
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_Opening
        'Descrizione  : Gestisce apertura menù contestuale per la CAD.
        '---------------------------------------------------------------

        Dim oo As Control
        Dim th As String
        Dim il As String
        Dim tx As String
        Dim ri As String
        Dim pg As G2dPunto

        ' Returning here also skips the reset below, so while the flag is set m_iuocd keeps
        ' whatever value it had before.
        If m_DisattivaEvento = True Then Exit Sub

        'Nasconde tutto
        m_iuocd = -1
        ' Hidden and disabled on every opening; only a successful hit on a mesh point below turns
        ' them back on.
        c_cmcad_mod.Visible = False
        c_cmcad_mod.Enabled = False
        ToolStripSeparator27.Visible = False
        ToolStripSeparator27.Enabled = False

        ' Set only after the reset so that the menu refresh below, including CtrAggiornaMenuCad,
        ' cannot set off the other guarded handlers, such as the grid ones, if it changes their
        ' items.
        m_DisattivaEvento = True

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        ' Only the main view offers the mesh point items; for c_cad_det the menu is refreshed but
        ' c_cmcad_mod stays hidden.
        If oo Is c_cad Then
            CtrAggiornaMenuCad(c_cad)
            'Menù contestuale dei punti maglia
            Dim p As Point
            ' Control.MousePosition is in screen coordinates. Converting it to c_cad's client
            ' coordinates gives the pixel that CadRicercaInfo searches around, within
            ' c_cad.CadTrappolaDistanza.
            p = Control.MousePosition
            p = c_cad.PointToClient(p)
            ' The outputs start empty and pg is a fresh point. If the search finds nothing, il
            ' matches no case below and the items stay hidden.
            il = String.Empty
            th = String.Empty
            tx = String.Empty
            ri = String.Empty
            pg = New G2dPunto

            ' After this call il is compared with "Punto maglia" and tx is searched for the ipma
            ' key, so both are expected to come back filled by the search.
            c_cad.CadRicercaInfo(p.X, p.Y, c_cad.CadTrappolaDistanza, il, th, tx, pg)
            Select Case il
                Case "Punto maglia"
                    ' The index is read from tx under the key "ipma" with "=" as separator.
                    ' TryParse writes 0 when it fails, and 0 is a valid index, so the explicit -1
                    ' is needed. For example, an extracted "12" gives m_iuocd = 12, while "12a"
                    ' fails and resets it to -1.
                    If FunzioniBanali.EstraiStringaDaTesto(tx, "ipma", ri, "=") = True Then
                        If Integer.TryParse(ri, m_iuocd) = False Then
                            m_iuocd = -1
                        End If
                    End If
                    ' Zero is a valid mesh point index, so the items appear for any non-negative
                    ' value.
                    If m_iuocd >= 0 Then
                        c_cmcad_mod.Visible = True
                        c_cmcad_mod.Enabled = True
                        ToolStripSeparator27.Visible = True
                        ToolStripSeparator27.Enabled = True
                    End If
            End Select

        ElseIf oo Is c_cad_det Then
            CtrAggiornaMenuCad(c_cad_det)

        End If

        ' Released here on the normal path so that later list and grid events are handled again.
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Relies on the m_iuocd stored by the last c_cmcad_Opening. A value of -1 means no mesh point
    ''' was under the cursor, and the click does nothing.
    ''' </summary>
    Private Sub c_cmcad_mod_tpa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_mod_tpa.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_mod_tpa_Click
        'Descrizione  : Assegna il tipo di palo al punto maglia.
        '---------------------------------------------------------------

        If m_iuocd < 0 Then Exit Sub

        ProgAssegnaTipoPalo(m_iuocd)

    End Sub
    Private Sub c_cmcad_mod_ist_Click(sender As Object, e As EventArgs) Handles c_cmcad_mod_ist.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_mod_ist_Click
        'Descrizione  : Assegna una stratigrafia al punto maglia.
        '---------------------------------------------------------------

        If m_iuocd < 0 Then Exit Sub

        ' Uses the same stored index as the other assignment items, so all three act on the mesh
        ' point found when the menu opened, not on where the click happens.
        ProgAssegnaStratigrafia(m_iuocd)

    End Sub

    Private Sub c_cmcad_mod_scc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_mod_scc.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_mod_scc_Click
        'Descrizione  : Assegna le schede al punto maglia.
        '---------------------------------------------------------------

        If m_iuocd < 0 Then Exit Sub

        ' Does nothing with a negative index, as the other two assignment items do.
        ProgAssegnaSchede(m_iuocd)

    End Sub

    ''' <summary>
    ''' Optimising the view is not done here but queued as a CadOttimizza command on c_cmd_coda for
    ''' the control the menu was opened on. The flag is checked but not set.
    ''' </summary>
    Private Sub c_cmcad_ott_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_ott.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_ott_Click
        'Descrizione  : Ottimizza la vista.
        '---------------------------------------------------------------

        Dim oo As Control

        If m_DisattivaEvento = True Then Exit Sub

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        ' Only c_cad and c_cad_det are handled; if the menu reports any other control, the click
        ' has no effect.
        If oo Is c_cad Then
            c_cmd_coda.Avvia(New CadOttimizza(c_cad))
        ElseIf oo Is c_cad_det Then
            c_cmd_coda.Avvia(New CadOttimizza(c_cad_det))
        End If

    End Sub

    ''' <summary>
    ''' Unlike the queued view commands, a redraw runs at once and holds the guard while it does.
    ''' False is passed to both drawing routines, whereas the list handlers pass c_od_vdoa.Checked
    ''' for the detail view. The status text is cleared afterwards.
    ''' </summary>
    Private Sub c_cmcad_rid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_rid.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_rid_Click
        'Descrizione  : Ridisegna la vista.
        '---------------------------------------------------------------

        Dim oo As Control

        If m_DisattivaEvento = True Then Exit Sub

        m_DisattivaEvento = True

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        If oo Is c_cad Then
            CtrDisegnaCad(False)
            c_status_txt.Text = String.Empty
        ElseIf oo Is c_cad_det Then
            CtrDisegnaCadDet(False)
            c_status_txt.Text = String.Empty
        End If

        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Zoom in is queued as a command on c_cmd_coda for the view under the menu, in the same way as
    ''' optimise.
    ''' </summary>
    Private Sub c_cmcad_zoomin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_zoomin.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_zoomin_Click
        'Descrizione  : Zoom in.
        '---------------------------------------------------------------

        Dim oo As Control

        If m_DisattivaEvento = True Then Exit Sub

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        If oo Is c_cad Then
            c_cmd_coda.Avvia(New CadZoomIn(c_cad))
        ElseIf oo Is c_cad_det Then
            c_cmd_coda.Avvia(New CadZoomIn(c_cad_det))
        End If

    End Sub

    ''' <summary>
    ''' Zoom out follows the same dispatch as zoom in, with a CadZoomOut command.
    ''' </summary>
    Private Sub c_cmcad_zoomout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_zoomout.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_zoomout_Click
        'Descrizione  : Zoom out.
        '---------------------------------------------------------------

        Dim oo As Control

        If m_DisattivaEvento = True Then Exit Sub

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        If oo Is c_cad Then
            c_cmd_coda.Avvia(New CadZoomOut(c_cad))
        ElseIf oo Is c_cad_det Then
            c_cmd_coda.Avvia(New CadZoomOut(c_cad_det))
        End If

    End Sub

    ''' <summary>
    ''' Pan is started as a CadPan command on c_cmd_coda. The undo items below can close or cancel
    ''' it through that same queue.
    ''' </summary>
    Private Sub c_cmcad_tra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_tra.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_tra_Click
        'Descrizione  : Attiva la funzione Pan.
        '---------------------------------------------------------------

        Dim oo As Control

        If m_DisattivaEvento = True Then Exit Sub

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        If oo Is c_cad Then
            c_cmd_coda.Avvia(New CadPan(c_cad))
        ElseIf oo Is c_cad_det Then
            c_cmd_coda.Avvia(New CadPan(c_cad_det))
        End If

    End Sub
    'Tastiere controllo
    Private Sub c_cmcad_gri_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmcad_gri.CheckedChanged
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_gri_CheckedChanged
        'Descrizione  : Attiva o disattiva la trappola per le coordinate.
        '---------------------------------------------------------------

        Dim oo As Control

        ' The checkbox and the four grid text boxes all end in CtrAttivaTrappolaDaMenu for the
        ' control under the menu. The routine receives only the control, not the changed value, so
        ' any value it applies must come from the menu items themselves.
        If m_DisattivaEvento = True Then Exit Sub

        ' Held while the routine runs so that changes it makes to these same menu items do not
        ' call the handlers again.
        m_DisattivaEvento = True

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        If oo Is c_cad Then
            CtrAttivaTrappolaDaMenu(c_cad)
        ElseIf oo Is c_cad_det Then
            CtrAttivaTrappolaDaMenu(c_cad_det)
        End If

        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' TextChanged fires on every edit, so the routine also runs for text that is only partly
    ''' typed, such as the first digit of a number.
    ''' </summary>
    Private Sub c_cmcad_grix_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmcad_grix.TextChanged
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_grix_TextChanged
        'Descrizione  : Cambia le coordinate della griglia.
        '---------------------------------------------------------------

        Dim oo As Control

        If m_DisattivaEvento = True Then Exit Sub

        m_DisattivaEvento = True

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        If oo Is c_cad Then
            CtrAttivaTrappolaDaMenu(c_cad)
        ElseIf oo Is c_cad_det Then
            CtrAttivaTrappolaDaMenu(c_cad_det)
        End If

        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Same path as c_cmcad_grix; editing either grid box reapplies the whole menu state.
    ''' </summary>
    Private Sub c_cmcad_griy_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmcad_griy.TextChanged
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_griy_TextChanged
        'Descrizione  : Cambia le coordinate della griglia.
        '---------------------------------------------------------------

        Dim oo As Control

        If m_DisattivaEvento = True Then Exit Sub

        m_DisattivaEvento = True

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        If oo Is c_cad Then
            CtrAttivaTrappolaDaMenu(c_cad)
        ElseIf oo Is c_cad_det Then
            CtrAttivaTrappolaDaMenu(c_cad_det)
        End If

        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Same path as the other grid boxes, guarded by the same flag.
    ''' </summary>
    Private Sub c_cmcad_grix0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmcad_grix0.TextChanged
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_grix0_TextChanged
        'Descrizione  : Cambia le coordinate della griglia.
        '---------------------------------------------------------------

        Dim oo As Control

        If m_DisattivaEvento = True Then Exit Sub

        m_DisattivaEvento = True

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        If oo Is c_cad Then
            CtrAttivaTrappolaDaMenu(c_cad)
        ElseIf oo Is c_cad_det Then
            CtrAttivaTrappolaDaMenu(c_cad_det)
        End If

        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Same path again; all four boxes and the checkbox share this one routine.
    ''' </summary>
    Private Sub c_cmcad_griy0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmcad_griy0.TextChanged
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_griy0_TextChanged
        'Descrizione  : Cambia le coordinate della griglia.
        '---------------------------------------------------------------

        Dim oo As Control

        If m_DisattivaEvento = True Then Exit Sub

        m_DisattivaEvento = True

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        If oo Is c_cad Then
            CtrAttivaTrappolaDaMenu(c_cad)
        ElseIf oo Is c_cad_det Then
            CtrAttivaTrappolaDaMenu(c_cad_det)
        End If

        m_DisattivaEvento = False

    End Sub

    Private Sub c_cmcad_espjpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_espjpg.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_espjpg_Click
        'Descrizione  : Esporta la CAD in formato jpg.
        '---------------------------------------------------------------

        Dim oo As Control

        If m_DisattivaEvento = True Then Exit Sub

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        If oo Is c_cad Then
            ' Both views are exported through g_dp.ProgSalvaJpg with c_salvafile as the dialog,
            ' and the same fixed third argument is passed whichever view it is.
            g_dp.ProgSalvaJpg(c_salvafile, c_cad, 1000)
        ElseIf oo Is c_cad_det Then
            g_dp.ProgSalvaJpg(c_salvafile, c_cad_det, 1000)
        End If

    End Sub

    Private Sub c_cmcad_espdxf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_espdxf.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.c_cmcad_espdxf_Click
        'Descrizione  : Esporta la CAD in formato dxf.
        '---------------------------------------------------------------

        Dim oo As Control

        If m_DisattivaEvento = True Then Exit Sub

        'Individua il controllo d'origine dell'evento
        oo = WGui.ControlloDaMenuContestuale(sender)

        If oo Is c_cad Then
            ' A fresh OpzEsportaDxf is built for each export with EsportaRetini turned off, so no
            ' option set by an earlier export carries over.
            Dim odxf As OpzEsportaDxf
            odxf = New OpzEsportaDxf
            odxf.EsportaRetini = False
            g_dp.ProgSalvaDXF(c_salvafile, c_cad, odxf)
        ElseIf oo Is c_cad_det Then
            Dim odxf As OpzEsportaDxf
            odxf = New OpzEsportaDxf
            odxf.EsportaRetini = False
            g_dp.ProgSalvaDXF(c_salvafile, c_cad_det, odxf)
        End If

    End Sub

    ''' <summary>
    ''' The click is ignored when c_cmd_coda.Numero is zero or less. Otherwise ChiudiOAnnulla(True)
    ''' acts on the queue, while the next handler uses AnnullaTutto to cancel every command in
    ''' progress.
    ''' </summary>
    Private Sub m_stru_cmdannult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdannult.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.m_stru_cmdannult_Click
        'Descrizione  : Annullla l'ultimo comando.
        '---------------------------------------------------------------

        If c_cmd_coda.Numero <= 0 Then Exit Sub
        c_cmd_coda.ChiudiOAnnulla(True)

    End Sub

    Private Sub m_stru_cmdanntut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdanntut.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.m_stru_cmdanntut_Click
        'Descrizione  : Annullla tutti i comandi in corso.
        '---------------------------------------------------------------

        If c_cmd_coda.Numero <= 0 Then Exit Sub
        ' Same guard as the single undo, with AnnullaTutto(True) for all the commands in the
        ' queue.
        c_cmd_coda.AnnullaTutto(True)

    End Sub
    ''' <summary>
    ''' Forwards directly to ProgPuntiInfGrafDisponiSuPuntiMaglia, with no guard flag or view
    ''' dispatch.
    ''' </summary>
    Private Sub m_stru_discalpm_Click(sender As Object, e As EventArgs) Handles m_stru_discalpm.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.m_stru_discalpm_Click
        'Descrizione  : Dispone i punti sui punti maglia.
        '---------------------------------------------------------------

        ProgPuntiInfGrafDisponiSuPuntiMaglia()

    End Sub

    ''' <summary>
    ''' Forwards directly to ProgPuntiInfGrafDisponiInCerchio, like the item above.
    ''' </summary>
    Private Sub m_stru_discalpol_Click(sender As Object, e As EventArgs) Handles m_stru_discalpol.Click
        '---------------------------------------------------------------
        'Modulo       : Principale.m_stru_discalpol_Click
        'Descrizione  : Disegna palificate circolari.
        '---------------------------------------------------------------

        ProgPuntiInfGrafDisponiInCerchio()

    End Sub
#End Region 'Menu contestuali

#End Region 'Manubrio

#Region "Eventi"

    ''' <summary>
    ''' Position 0 of the list is the "all mesh points" entry, so a position k &gt; 0 highlights
    ''' mesh point k - 1; for example, the third entry (position 2) highlights index 1. The position
    ''' is used here rather than the parsed item text, as the draw handler does, so entry k must
    ''' hold index k - 1.
    ''' </summary>
    Private Sub c_tool_dis_pma_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_tool_dis_pma.SelectedIndexChanged
        '---------------------------------------------------------------
        'Modulo       : Principale.c_tool_dis_pma_SelectedIndexChanged
        'Descrizione  : Seleziona un punto maglia.
        '---------------------------------------------------------------

        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True

        If c_tool_dis_pma.SelectedIndex > 0 Then
            CtrEvidenziaPuntoMaglia(c_tool_dis_pma.SelectedIndex - 1, True)

            Me.c_tool_dis_pma.Focus()

        Else
            ' -1 clears any single highlight. This covers both the "all" entry and no selection at
            ' all (position -1).
            CtrEvidenziaPuntoMaglia(-1, True)
        End If


        ' Refresh and redraw always follow, in this order: CtrAggiorna with Nothing, then the main
        ' view, then the detail view with c_od_vdoa.Checked. The case and stress handlers end with
        ' the same sequence.
        CtrAggiorna(Nothing)

        CtrDisegnaCad(False)

        CtrDisegnaCadDet(c_od_vdoa.Checked)

        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Draws one entry of c_tool_dis_pma. Entry 0 is the "all" line with the mesh point count;
    ''' later entries hold a mesh point index as text and get a coloured circle and a status text.
    ''' The current selections of c_tool_dis_cas and c_tool_dis_ses decide which case and stress
    ''' that status refers to.
    ''' </summary>
    Private Sub c_tool_dis_pma_DrawItem(sender As Object, e As DrawItemEventArgs)
        '---------------------------------------------------------------
        'Modulo       : Principale.c_tool_dis_pma_DrawItem
        'Descrizione  : Disegna la voce dell'elenco punti maglia.
        '---------------------------------------------------------------

        Dim ix As Integer
        Dim g As Graphics
        Dim r0 As Rectangle
        Dim r1 As RectangleF
        Dim i2 As String
        Dim f2 As StringFormat
        Dim ris As RisultatoVerificaPalo
        Dim lcs() As Integer
        Dim lcs0 As String
        Dim i As Integer
        Dim i1s As String
        Dim ics As Integer       'Indice di caso di sollecitazione
        Dim isl As Integer       'Indice di sollecitazione del caso
        Dim ipm As Integer       'Indice di punto maglia


        ix = e.Index
        g = e.Graphics
        r0 = e.Bounds

        ' A negative index means there is no item to draw, so nothing is painted.
        If e.Index < 0 Then Exit Sub

        ' -1 stands for "all" in each index. It is what the verification calls receive when the
        ' matching list is on its first entry.
        ics = -1
        isl = -1
        ipm = -1

        'Ricava indice di punto maglia
        If e.Index > 0 Then
            ' Entries after the first must hold the index as plain integer text. Anything else, or
            ' a negative value, skips the whole drawing, background included.
            If Integer.TryParse(c_tool_dis_pma.Items(e.Index).ToString, ipm) = False Then Exit Sub
            If ipm < 0 Then Exit Sub
        End If

        'Ricava indici di caso e sollecitazione
        If c_tool_dis_cas.SelectedIndex <> 0 Then
            ' A stress index is read only when a specific case is chosen; with the case list on
            ' "all", isl stays -1 whatever c_tool_dis_ses shows.
            If Integer.TryParse(c_tool_dis_cas.SelectedItem.ToString, ics) = False Then Exit Sub
            If ics < 0 Then Exit Sub
            If c_tool_dis_ses.SelectedIndex <> 0 Then
                If Integer.TryParse(c_tool_dis_ses.SelectedItem.ToString, isl) = False Then Exit Sub
                If isl < 0 Then Exit Sub
            End If
        End If

        ' The background is painted first, in the selection colour or the window colour, and
        ' covers whatever the item showed before.
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            'Riempie il rettangolo interno
            g.FillRectangle(SystemBrushes.Highlight, r0)
        Else
            g.FillRectangle(SystemBrushes.Window, r0)
        End If

        'Struttura il rettangolo esterno del testo
        r0.Y += 2
        ' Removes 2 px at the top and 2 px at the bottom: for bounds 20 px high, r0 becomes 16 px
        ' high and starts 2 px lower.
        r0.Height -= 4

        If ipm >= 0 Then
            'Caso di selezione di un punto maglia

            'Segno di verifica
            r1 = New RectangleF(r0.X + 1, r0.Y + 1, r0.Height - 2, r0.Height - 2)

            ' The circle sits in a square of side Height - 2 (14 px in the example). The total
            ' result for this mesh point under the chosen case and stress picks its fill: green
            ' when passed, red when failed, light gray for any other result.
            ris = g_ri.pm3_ver_ok_tot_(g_db, ics, isl, ipm, RisultatoVerificaPalo.Nessuno)

            If ris = RisultatoVerificaPalo.Superata Then
                g.FillEllipse(Brushes.LightGreen, r1)
            ElseIf ris = RisultatoVerificaPalo.NonSuperata Then
                g.FillEllipse(Brushes.Red, r1)
            Else
                g.FillEllipse(Brushes.LightGray, r1)
            End If
            g.DrawEllipse(Pens.Black, r1)

            'Testo 
            r1 = New RectangleF(r0.X + 1.2F * r0.Height, r0.Y, r0.Width - 1.2F * r0.Height, r0.Height)

            i2 = String.Empty

            If ris = RisultatoVerificaPalo.Superata Then
                'Verificato
                i2 = $"Punto maglia {ipm + 1}{Chr(9)}Tutto verificato"
            ElseIf ris = RisultatoVerificaPalo.NonSuperata Then
                'Non verificato
                If ics < 0 Then
                    ' With all cases selected (ics = -1), the failing cases are listed. The
                    ' 0-based indices returned are turned into 1-based numbers in place, then
                    ' joined by StringaDaElencoInteriOrdinato with "," and "÷" as separators; for
                    ' example, indices {0, 1, 4} become {1, 2, 5} before joining.
                    lcs = g_ri.pm3_ver_lista_cs_(g_db, RisultatoVerificaPalo.NonSuperata, ipm, RisultatoVerificaPalo.Nessuno)
                    For i = 0 To lcs.Length - 1
                        lcs(i) += 1
                    Next
                    lcs0 = Util.StringaDaElencoInteriOrdinato(lcs, ",", "÷", False)
                    i2 = $"Punto maglia {ipm + 1}{Chr(9)}No: {lcs0}"
                Else
                    ' With a single case chosen the text only says the point fails, because only
                    ' that case is involved.
                    i2 = $"Punto maglia {ipm + 1}{Chr(9)}Non verificato"
                End If
            Else
                'Non verificabile
                i2 = $"Punto maglia {ipm + 1}{Chr(9)}Nessuna verifica"
            End If

            ' The text stays on one line, is centred vertically and is cut with an ellipsis when
            ' too wide. A tab stop at 4 × Height (64 px for a 16 px row, measured from the text
            ' start at X + 19.2) lines up the status after the label.
            f2 = New StringFormat(StringFormatFlags.NoWrap)
            f2.Alignment = StringAlignment.Near
            f2.LineAlignment = StringAlignment.Center
            f2.Trimming = StringTrimming.EllipsisCharacter
            f2.SetTabStops(0, {4.0F * r0.Height})

            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                g.DrawString(i2, e.Font, SystemBrushes.HighlightText, r1, f2)
            Else
                g.DrawString(i2, e.Font, SystemBrushes.WindowText, r1, f2)
            End If
            ' Disposed here because a new StringFormat is made for every item drawn.
            f2.Dispose()
        Else
            'Caso di selezione di tutti i punti maglia

            'Testo 
            r1 = New RectangleF(r0.X, r0.Y, r0.Width, r0.Height)
            f2 = New StringFormat(StringFormatFlags.NoWrap)
            f2.Alignment = StringAlignment.Near
            f2.LineAlignment = StringAlignment.Center
            f2.Trimming = StringTrimming.EllipsisCharacter

            ' The "all" entry shows g_db.pm2_nro in parentheses, read again each time the item is
            ' drawn.
            i1s = $"Tutti i punti maglia ({g_db.pm2_nro})"

            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                g.DrawString(i1s, e.Font, SystemBrushes.HighlightText, r1, f2)
            Else
                g.DrawString(i1s, e.Font, SystemBrushes.WindowText, r1, f2)
            End If
            f2.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Same refresh sequence as the mesh point list, but with no highlight step; the chosen case is
    ''' read later by the refresh and by the drawing routines.
    ''' </summary>
    Private Sub c_tool_dis_cas_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_tool_dis_cas.SelectedIndexChanged
        '---------------------------------------------------------------
        'Modulo       : Principale.c_tool_dis_cas_SelectedIndexChanged
        'Descrizione  : Seleziona un caso di sollecitazione.
        '---------------------------------------------------------------

        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True

        CtrAggiorna(Nothing)

        CtrDisegnaCad(False)

        CtrDisegnaCadDet(c_od_vdoa.Checked)


        m_DisattivaEvento = False


    End Sub

    ''' <summary>
    ''' Counterpart of the mesh point drawing for c_tool_dis_cas. Entry 0 is "all cases" with
    ''' g_db.cc2_nro, and later entries hold a case index as text. The stress list is not read here,
    ''' so results are always requested with stress -1, and the selected mesh point, if any, narrows
    ''' them.
    ''' </summary>
    Private Sub c_tool_dis_cas_DrawItem(sender As Object, e As DrawItemEventArgs)
        '---------------------------------------------------------------
        'Modulo       : Principale.c_tool_dis_cas_DrawItem
        'Descrizione  : Disegna la voce dell'elenco dei casi.
        '---------------------------------------------------------------

        Dim ix As Integer
        Dim g As Graphics
        Dim r0 As Rectangle
        Dim r1 As RectangleF
        Dim i2 As String
        Dim f2 As StringFormat
        Dim ris As RisultatoVerificaPalo
        Dim iss As String
        Dim lcs() As Integer
        Dim lcs0 As String
        Dim i As Integer
        Dim i1s As String
        Dim ics As Integer       'Indice di caso di sollecitazione
        Dim ipm As Integer       'Indice di punto maglia

        ix = e.Index
        g = e.Graphics
        r0 = e.Bounds

        If e.Index < 0 Then Exit Sub

        ics = -1
        ipm = -1

        'Ricava indice di caso
        If e.Index > 0 Then
            ' As in the mesh point list, an entry whose text is not a non-negative integer is left
            ' undrawn.
            If Integer.TryParse(c_tool_dis_cas.Items(e.Index).ToString, ics) = False Then Exit Sub
            If ics < 0 Then Exit Sub
        End If

        'Ricava indice di punto maglia
        If c_tool_dis_pma.SelectedIndex > 0 Then
            ' A mesh point is read only when the position is above 0, so both the "all" entry and
            ' no selection (-1) leave ipm at -1.
            If Integer.TryParse(c_tool_dis_pma.SelectedItem.ToString, ipm) = False Then Exit Sub
            If ipm < 0 Then Exit Sub
        End If

        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            'Riempie il rettangolo interno
            g.FillRectangle(SystemBrushes.Highlight, r0)
        Else
            g.FillRectangle(SystemBrushes.Window, r0)
        End If

        'Struttura il rettangolo esterno del testo
        r0.Y += 2
        r0.Height -= 4

        If ics >= 0 Then
            'Caso di selezione di un caso

            'Segno di verifica
            r1 = New RectangleF(r0.X + 1, r0.Y + 1, r0.Height - 2, r0.Height - 2)
            ' isl is fixed at -1, so the circle summarises the case across all its stresses.
            ris = g_ri.pm3_ver_ok_tot_(g_db, ics, -1, ipm, RisultatoVerificaPalo.Nessuno)
            If ris = RisultatoVerificaPalo.Superata Then
                g.FillEllipse(Brushes.LightGreen, r1)
            ElseIf ris = RisultatoVerificaPalo.NonSuperata Then
                g.FillEllipse(Brushes.Red, r1)
            Else
                g.FillEllipse(Brushes.LightGray, r1)
            End If
            g.DrawEllipse(Pens.Black, r1)

            'Testo 
            r1 = New RectangleF(r0.X + 1.2F * r0.Height, r0.Y, r0.Width - 1.2F * r0.Height, r0.Height)

            i2 = String.Empty

            If ris = RisultatoVerificaPalo.Superata Then
                'Verificato
                iss = String.Empty
                ' When g_db.cc2_sism is True for the case, "(S)" fills its own tab column; the
                ' same test is repeated in each of the three branches.
                If g_db.cc2_sism(ics) = True Then
                    iss = "(S)"
                End If
                ' Columns are split by Chr(9), a tab: the 1-based case number, the short type text
                ' from cc3_testo_ristretto_tipo_, the (S) marker, then the status.
                i2 = $"Caso {ics + 1}{Chr(9)}{g_db.cc3_testo_ristretto_tipo_(g_db.cc2_tipo(ics))}{Chr(9)}{iss}{Chr(9)}Tutto verificato"
            ElseIf ris = RisultatoVerificaPalo.NonSuperata Then
                'Non verificato
                iss = String.Empty
                If g_db.cc2_sism(ics) = True Then
                    iss = "(S)"
                End If
                If ipm < 0 Then
                    ' When no single mesh point is chosen, the mesh points that fail this case are
                    ' listed 1-based, as the case list does in the mesh point drawing.
                    lcs = g_ri.pm3_ver_lista_pm_(g_db, RisultatoVerificaPalo.NonSuperata, ics, -1, RisultatoVerificaPalo.Nessuno)
                    For i = 0 To lcs.Length - 1
                        lcs(i) += 1
                    Next
                    lcs0 = Util.StringaDaElencoInteriOrdinato(lcs, ",", "÷", False)
                    i2 = $"Caso {ics + 1}{Chr(9)}{g_db.cc3_testo_ristretto_tipo_(g_db.cc2_tipo(ics))}{Chr(9)}{iss}{Chr(9)}No: {lcs0}"
                Else
                    i2 = $"Caso {ics + 1}{Chr(9)}{g_db.cc3_testo_ristretto_tipo_(g_db.cc2_tipo(ics))}{Chr(9)}{iss}{Chr(9)}Non verificato"
                End If
            Else
                iss = String.Empty
                If g_db.cc2_sism(ics) = True Then
                    iss = "(S)"
                End If
                'Non verificabile
                i2 = $"Caso {ics + 1}{Chr(9)}{g_db.cc3_testo_ristretto_tipo_(g_db.cc2_tipo(ics))}{Chr(9)}{iss}{Chr(9)}Nessuna verifica"
            End If

            f2 = New StringFormat(StringFormatFlags.NoWrap)
            f2.Alignment = StringAlignment.Near
            f2.LineAlignment = StringAlignment.Center
            f2.Trimming = StringTrimming.EllipsisCharacter
            ' Tab stop spacings of 4, 5 and 3 × Height give stops at 64, 144 and 192 px from the
            ' text start for a 16 px row, one for each column of the text above.
            f2.SetTabStops(0, {4.0F * r0.Height, 5.0F * r0.Height, 3.0F * r0.Height})

            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                g.DrawString(i2, e.Font, SystemBrushes.HighlightText, r1, f2)
            Else
                g.DrawString(i2, e.Font, SystemBrushes.WindowText, r1, f2)
            End If
            f2.Dispose()

        Else
            'Caso di selezione di tutti i casi

            'Testo 
            r1 = New RectangleF(r0.X, r0.Y, r0.Width, r0.Height)
            f2 = New StringFormat(StringFormatFlags.NoWrap)
            f2.Alignment = StringAlignment.Near
            f2.LineAlignment = StringAlignment.Center
            f2.Trimming = StringTrimming.EllipsisCharacter

            ' The "all" entry shows g_db.cc2_nro, read again on each draw, like the mesh point
            ' count.
            i1s = $"Tutti i casi ({g_db.cc2_nro})"

            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                g.DrawString(i1s, e.Font, SystemBrushes.HighlightText, r1, f2)
            Else
                g.DrawString(i1s, e.Font, SystemBrushes.WindowText, r1, f2)
            End If
            f2.Dispose()

        End If

    End Sub
    ''' <summary>
    ''' A change of stress only triggers the shared refresh; its selection is read by the mesh point
    ''' drawing, and only when a specific case is chosen.
    ''' </summary>
    Private Sub c_tool_dis_ses_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_tool_dis_ses.SelectedIndexChanged
        '---------------------------------------------------------------
        'Modulo       : Principale.c_tool_dis_ses_SelectedIndexChanged
        'Descrizione  : Seleziona una sollecitazione.
        '---------------------------------------------------------------

        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True

        CtrAggiorna(Nothing)

        CtrDisegnaCad(False)

        CtrDisegnaCadDet(c_od_vdoa.Checked)

        m_DisattivaEvento = False


    End Sub

#End Region 'Eventi

End Class
