' Handles the main form's menu commands, owned editor windows, grid-snap settings and window
' events. Most commands first close or cancel any pending command in c_cmd_coda with
' ChiudiOAnnulla(True). They then open a modal dialog or change g_db directly, and finally refresh
' through CtrAggiorna, CtrDisegnaCad and CtrDisegnaCadDet. That refresh always runs with
' m_DisattivaEvento set to True, so any handler here that tests the flag returns at once if the
' refresh re-enters it. Non-modal editors are held in the m_of_* fields: opening one closes the
' others first, and each FormClosed handler clears its field and refreshes the form.
Imports OmniaIS

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Progetto"
    ''' <summary>
    ''' Unlike the option commands, this does not test m_DisattivaEvento itself. Callers such as
    ''' ProgSalvaRelazione and OnKeyDown make that check before calling it. It is the only refresh
    ''' here that passes c_od_vdoa.Checked to CtrDisegnaCadDet; the others pass False.
    ''' </summary>
    Friend Sub ProgEseguiCalcolo(ByVal sologeo As Boolean)
        ' Clears any pending command before the calculation runs, so no command is left
        ' half-finished against the new results.
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        CtrEseguiCalcolo(sologeo)
        ' The flag stays True for the whole three-step refresh, so handlers such as
        ' c_tab1_SelectedIndexChanged return early if the refresh raises them.
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(c_od_vdoa.Checked)
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' With rical True the calculation and refresh run before saving, so the saved output reflects
    ''' the current data. With False, whatever was last calculated is saved.
    ''' </summary>
    Private Sub ProgSalvaRelazione(ByVal rical As Boolean)
        If (m_DisattivaEvento) Then Return
        If (rical) Then ProgEseguiCalcolo(False)
        ' Relazione.rel_crea is handed over as a delegate, so g_dp decides when to call it. The
        ' demo state comes from g_dp itself.
        g_dp.ProgSalvaRelazione(c_salvafile, AddressOf Relazione.rel_crea, False, g_dp.DemoAttiva, String.Empty)
    End Sub
    Private Sub ProgOpzioni()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Try
            ' Any exception from the parameter manager is shown in a message box rather than
            ' propagated. The refresh below runs whether or not it failed.
            g_dp.ApriGestioneParametriGlobali("ObteRo", Me, c_msg_box)
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        '
        m_DisattivaEvento = True
        ' No dialog result is checked here, so the refresh always runs, even after a cancel or an
        ' error.
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    Private Sub ProgOpzioniRelazione()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Try
            ' ParGlo(0).ParBoolean(5) picks the editor: when True, the shared global-parameter
            ' manager with key "ObteRo_Relazione"; otherwise the local DlgOpzioniRelazione.
            If (g_dp.ParGlo(0).ParBoolean(5)) Then
                g_dp.ApriGestioneParametriGlobali("ObteRo_Relazione", Me, c_msg_box)
            Else
                Dim dlgrelazione As New DlgOpzioniRelazione
                dlgrelazione.ShowDialog(Me)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        '
        m_DisattivaEvento = True
        ' The dialog result is ignored, so the refresh runs after OK and after cancel alike.
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    Private Sub ProgOpzioniCalcolo()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Try
            ' Same switch on ParGlo(0).ParBoolean(5) as ProgOpzioniRelazione, with key
            ' "ObteRo_Calcolo" or the local DlgOpzioniCalcolo.
            If (g_dp.ParGlo(0).ParBoolean(5)) Then
                g_dp.ApriGestioneParametriGlobali("ObteRo_Calcolo", Me, c_msg_box)
            Else
                Dim dlgrelazione As New DlgOpzioniCalcolo
                dlgrelazione.ShowDialog(Me)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        '
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    Private Sub ProgOpzioniNormativa()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlgMateriali As New DlgNormaNTC2008
        ' From here on, the dialog commands refresh only on DialogResult.OK. A cancelled dialog
        ' leaves the display as it was.
        If (dlgMateriali.ShowDialog(Me) = DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub ProgOpzioniMateriali()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlgMateriali As New DlgMaterialiNTC2008
        If (dlgMateriali.ShowDialog(Me) = DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub
    Private Sub ProgOpzioniLiquefazione()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlg As New DlgOpzioniLiquefazione
        If (dlg.ShowDialog(Me) = DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub
    Private Sub ProgOpzioniInterazioneCinematica()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlg As New DlgOpzioniInterazioneCinematica
        If (dlg.ShowDialog(Me) = DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub
    Private Sub ProgOpzioniCaricoCritico()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlg As New DlgOpzioniCaricoCritico
        If (dlg.ShowDialog(Me) = DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub
    Private Sub ProgOpzioniSchedePredefiniteVe()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlg As New DlgSchedePredefiniteVe
        If (dlg.ShowDialog(Me) = DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub
    Private Sub ProgOpzioniSchedePredefiniteOr()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlg As New DlgSchedePredefiniteOr
        If (dlg.ShowDialog(Me) = DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub
#End Region
#Region "Palificate"
    ''' <summary>
    ''' Same pattern as the option dialogs: cancel the pending command, show the modal dialog, and
    ''' refresh only on OK.
    ''' </summary>
    Private Sub ProgAssegnaPalStr()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlg As New DlgAssegnaPalStr
        If (dlg.ShowDialog(Me) = DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub
    ''' <summary>
    ''' ipm is the index used into the pm2_* arrays of g_db. A negative value returns before the
    ''' queue is touched, so a pending command survives.
    ''' </summary>
    Private Sub ProgAssegnaTipoPalo(ByVal ipm As Integer)
        If (m_DisattivaEvento) Then Return
        If (ipm < 0) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlg As New DlgScegliTipoPalo
        ' The dialog is seeded with the current pair for this index, so pressing OK without
        ' changes writes back the same values.
        dlg.DlgTipoPalo = g_db.pm2_tpa(ipm)
        dlg.DlgIndicePalo = g_db.pm2_ipa(ipm)
        If (dlg.ShowDialog(Me) = DialogResult.OK) Then
            ' The type and index chosen in the dialog are written to g_db before the refresh, so
            ' the redraw shows them.
            g_db.db3_assegna_tipopalo(dlg.DlgTipoPalo, dlg.DlgIndicePalo, ipm)
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub
    ''' <summary>
    ''' Same guard as ProgAssegnaTipoPalo: a negative ipm returns before the pending command is
    ''' cancelled.
    ''' </summary>
    Private Sub ProgAssegnaStratigrafia(ByVal ipm As Integer)
        If (m_DisattivaEvento) Then Return
        If (ipm < 0) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlg As New DlgScegliStratigrafia
        dlg.DlgIndiceStratigrafia = g_db.pm2_ist(ipm)
        If (dlg.ShowDialog(Me) = DialogResult.OK) Then
            ' Only the chosen index is stored here. Nothing is written if the dialog is cancelled.
            g_db.db3_assegna_stratigrafia(dlg.DlgIndiceStratigrafia, ipm)
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub
    ''' <summary>
    ''' A negative ipm is allowed here, unlike the two methods above. The dialog then opens without
    ''' DlgPuntoMaglia preset.
    ''' </summary>
    Private Sub ProgAssegnaSchede(ByVal ipm As Integer)
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlg As New DlgAssegnaSchede
        If (ipm >= 0) Then
            dlg.DlgPuntoMaglia = ipm
        End If
        If (dlg.ShowDialog(Me) = DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub
    Private Sub ProgAssegnaProve()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlg As New DlgAssegnaProve
        If (dlg.ShowDialog(Me) = DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            CtrDisegnaCadDet(False)
            m_DisattivaEvento = False
        End If
    End Sub
    Private Sub ProgCalcoloPortataSingoloPalo()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        ' Instead of a dialog, a CmdPortataPalo is started in the queue with g_db and c_cad. There
        ' is no refresh here, so any later update depends on that command.
        c_cmd_coda.Avvia(New CmdPortataPalo(g_db, c_cad))
    End Sub
    Private Sub ProgMacroPaliDaDxf()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlgMacro01m As New DlgImportaDxf()
        ' After an import, only CtrAggiorna and CtrDisegnaCad run; CtrDisegnaCadDet is not
        ' redrawn.
        If (dlgMacro01m.ShowDialog(Me) = DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            m_DisattivaEvento = False
        End If
    End Sub
    Private Sub ProgMacroOttimizzaMista()
        If (m_DisattivaEvento) Then Return
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
        Dim dlgMacro01m As New DlgMacro01()
        ' Like the DXF import, an accepted dialog refreshes the main view without
        ' CtrDisegnaCadDet.
        If (dlgMacro01m.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            m_DisattivaEvento = True
            CtrAggiorna(Nothing)
            CtrDisegnaCad(False)
            m_DisattivaEvento = False
        End If
    End Sub
    ''' <summary>
    ''' These four commands act directly on g_db, with no dialog and without cancelling the queue,
    ''' and then redraw only the main view.
    ''' </summary>
    Private Sub ProgPuntiInfGrafDisponiSuPuntiMaglia()
        If (m_DisattivaEvento) Then Return
        g_db.pm3_punti2d_ig_disponi_supm()
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub
    Private Sub ProgPuntiInfGrafDisponiInCerchio()
        If (m_DisattivaEvento) Then Return
        g_db.pm3_punti2d_ig_disponi_polari()
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub
    Private Sub ProgPuntiInfGrafAvvicina()
        If (m_DisattivaEvento) Then Return
        ' Avvicina and Allontana pass reciprocal factors, 1/1.1 ≈ 0.909 and 1.1, so one call of
        ' each multiplies by 1. A distance of 10 goes to about 9.09 and back to 10, up to
        ' rounding.
        g_db.pm3_punti2d_ig_scala_distanza(1 / 1.1)
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub
    Private Sub ProgPuntiInfGrafAllontana()
        If (m_DisattivaEvento) Then Return
        g_db.pm3_punti2d_ig_scala_distanza(1.1)
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub
#End Region
#Region "Controlli"
    ''' <summary>
    ''' Copies the CAD control's snap state into the menu items. The grid box is ticked only when
    ''' snapping is on and the grid type is active.
    ''' </summary>
    Friend Sub CtrAggiornaMenuCad(ByVal ccad As OmniaIS.CtrMiniCad)
        c_cmcad_gri.Checked = (ccad.CadTrappolaAttiva AndAlso ccad.CadTrappolaTipoAttivo(CadTipoTrappola.cdTrappola_Griglia))
        ' N2 formats with the current culture and group separators. For example 1234.5 shows as
        ' "1,234.50" under an English culture.
        c_cmcad_grix.Text = String.Format("{0:N2}", ccad.CadTrappolaGrigliaPassoX)
        c_cmcad_griy.Text = String.Format("{0:N2}", ccad.CadTrappolaGrigliaPassoY)
        c_cmcad_grix0.Text = String.Format("{0:N2}", ccad.CadTrappolaGrigliaOrigine.x)
        c_cmcad_griy0.Text = String.Format("{0:N2}", ccad.CadTrappolaGrigliaOrigine.y)
    End Sub
    ''' <summary>
    ''' Reads back what CtrAggiornaMenuCad wrote. Double.Parse with the current culture accepts
    ''' thousands separators, so "1,234.50" returns 1234.5.
    ''' </summary>
    Private Sub CtrAttivaTrappolaDaMenu(ByVal ccad As OmniaIS.CtrMiniCad)
        Dim att As Boolean
        Dim px, py As Double
        Dim ox, oy As Double
        Try
            att = c_cmcad_gri.Checked
            px = Double.Parse(c_cmcad_grix.Text)
            py = Double.Parse(c_cmcad_griy.Text)
            ox = Double.Parse(c_cmcad_grix0.Text)
            oy = Double.Parse(c_cmcad_griy0.Text)
        Catch ex As Exception
            ' Any text that does not parse makes the method return without changing the CAD
            ' control, including the on/off state.
            Return
        End Try
        CtrAttivaTrappola(att, px, py, ox, oy, ccad)
    End Sub
    ''' <summary>
    ''' Overload that keeps the CAD control's current grid origin and changes only the steps and the
    ''' on/off state.
    ''' </summary>
    Private Sub CtrAttivaTrappola(ByVal att As Boolean, ByVal px As Double, ByVal py As Double, ByVal ccad As OmniaIS.CtrMiniCad)
        CtrAttivaTrappola(att, px, py, ccad.CadTrappolaGrigliaOrigine.x, ccad.CadTrappolaGrigliaOrigine.y, ccad)
    End Sub
    Private Sub CtrAttivaTrappola(ByVal att As Boolean, ByVal px As Double, ByVal py As Double, ByVal ox As Double, ByVal oy As Double, ByVal ccad As OmniaIS.CtrMiniCad)
        ' A step of zero or less rejects the whole call. With px = 0 and att False, snapping stays
        ' as it was.
        If (px <= 0 OrElse py <= 0) Then Return
        ccad.CadTrappolaGrigliaPassoX = px
        ccad.CadTrappolaGrigliaPassoY = py
        ccad.CadTrappolaGrigliaOrigine = New G2dPunto(ox, oy)
        If (att) Then
            ' All snap types are turned off first, so afterwards only the grid and document-node
            ' types are on, whatever was set before.
            ccad.CadTrappolaAttivaTutti(False)
            ccad.CadTrappolaAttivaTipo(CadTipoTrappola.cdTrappola_Griglia, True)
            ccad.CadTrappolaAttivaTipo(CadTipoTrappola.cdTrappola_NodoDoc, True)
            ccad.CadTrappolaAttiva = True
            ccad.CadNodiAttivaTutti()
        Else
            ' Turning snapping off also deactivates all nodes, mirroring CadNodiAttivaTutti in the
            ' branch above.
            ccad.CadTrappolaAttiva = False
            ccad.CadNodiAttivaNessuno()
        End If
    End Sub
#End Region
#Region "OpenForm"
    ''' <summary>
    ''' Friend entry point for the owned editors. It passes the calling form to CtrAggiorna, where
    ''' the handlers below pass Nothing.
    ''' </summary>
    Friend Sub OFAggiorna(ByVal ownf As Form)
        m_DisattivaEvento = True
        CtrAggiorna(ownf)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Close raises FormClosed on each open editor. Its handler then sets the field to Nothing and
    ''' runs a full refresh, so each editor closed here causes one refresh.
    ''' </summary>
    Private Sub OFChiudiTutti()
        If (m_of_tpa IsNot Nothing) Then m_of_tpa.Close()
        If (m_of_sez IsNot Nothing) Then m_of_sez.Close()
        If (m_of_tte IsNot Nothing) Then m_of_tte.Close()
        If (m_of_str IsNot Nothing) Then m_of_str.Close()
        If (m_of_spt IsNot Nothing) Then m_of_spt.Close()
        If (m_of_cpt IsNot Nothing) Then m_of_cpt.Close()
        If (m_of_cas IsNot Nothing) Then m_of_cas.Close()
        If (m_of_sqb IsNot Nothing) Then m_of_sqb.Close()
        If (m_of_sqs IsNot Nothing) Then m_of_sqs.Close()
        If (m_of_sra IsNot Nothing) Then m_of_sra.Close()
        If (m_of_srt IsNot Nothing) Then m_of_srt.Close()
        If (m_of_sks IsNot Nothing) Then m_of_sks.Close()
    End Sub

    Private Sub OFApriTipoPalo()
        ' An existing editor is reused and brought to front. Only a new one closes the others, so
        ' at most one of the twelve editors is open after each open call.
        If (m_of_tpa Is Nothing) Then
            OFChiudiTutti()
            m_of_tpa = New FormTipoPalo
            ' FormPrincipale is set before Show, so the editor holds this form from its first
            ' display.
            m_of_tpa.FormPrincipale = Me
            ' Owning the editor keeps it above the main window and ties it to this form.
            Me.AddOwnedForm(m_of_tpa)
        End If
        m_of_tpa.Show()
        m_of_tpa.BringToFront()
    End Sub
    ''' <summary>
    ''' Clearing the field lets the next OFApriTipoPalo create a new instance, since a closed form
    ''' cannot be shown again. The refresh then shows any changes made in the editor.
    ''' </summary>
    Private Sub m_of_tpa_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_tpa.FormClosed
        Me.RemoveOwnedForm(m_of_tpa)
        m_of_tpa = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Same single-instance pattern as OFApriTipoPalo.
    ''' </summary>
    Private Sub OFApriTipoTerreno()
        If (m_of_tte Is Nothing) Then
            OFChiudiTutti()
            m_of_tte = New FormTipoTerreno
            m_of_tte.FormPrincipale = Me
            Me.AddOwnedForm(m_of_tte)
        End If
        m_of_tte.Show()
        m_of_tte.BringToFront()
    End Sub
    Private Sub m_of_tte_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_tte.FormClosed
        Me.RemoveOwnedForm(m_of_tte)
        m_of_tte = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Same single-instance pattern as OFApriTipoPalo.
    ''' </summary>
    Private Sub OFApriStratigrafie()
        If (m_of_str Is Nothing) Then
            OFChiudiTutti()
            m_of_str = New FormStratigrafie
            m_of_str.FormPrincipale = Me
            Me.AddOwnedForm(m_of_str)
        End If
        m_of_str.Show()
        m_of_str.BringToFront()
    End Sub
    Private Sub m_of_str_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_str.FormClosed
        Me.RemoveOwnedForm(m_of_str)
        m_of_str = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Same single-instance pattern as OFApriTipoPalo.
    ''' </summary>
    Private Sub OFApriProveSPT()
        If (m_of_spt Is Nothing) Then
            OFChiudiTutti()
            m_of_spt = New FormProveSpt
            m_of_spt.FormPrincipale = Me
            Me.AddOwnedForm(m_of_spt)
        End If
        m_of_spt.Show()
        m_of_spt.BringToFront()
    End Sub
    Private Sub m_of_spt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_spt.FormClosed
        Me.RemoveOwnedForm(m_of_spt)
        m_of_spt = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Same single-instance pattern as OFApriTipoPalo.
    ''' </summary>
    Private Sub OFApriProveCPT()
        If (m_of_cpt Is Nothing) Then
            OFChiudiTutti()
            m_of_cpt = New FormProveCpt
            m_of_cpt.FormPrincipale = Me
            Me.AddOwnedForm(m_of_cpt)
        End If
        m_of_cpt.Show()
        m_of_cpt.BringToFront()
    End Sub
    Private Sub m_of_cpt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_cpt.FormClosed
        Me.RemoveOwnedForm(m_of_cpt)
        m_of_cpt = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Same single-instance pattern as OFApriTipoPalo.
    ''' </summary>
    Private Sub OFApriSezioni()
        If (m_of_sez Is Nothing) Then
            OFChiudiTutti()
            m_of_sez = New FormSezioni
            m_of_sez.FormPrincipale = Me
            Me.AddOwnedForm(m_of_sez)
        End If
        m_of_sez.Show()
        m_of_sez.BringToFront()
    End Sub
    Private Sub m_of_sez_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_sez.FormClosed
        Me.RemoveOwnedForm(m_of_sez)
        m_of_sez = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Same single-instance pattern as OFApriTipoPalo.
    ''' </summary>
    Private Sub OFApriCasi()
        If (m_of_cas Is Nothing) Then
            OFChiudiTutti()
            m_of_cas = New FormCasi
            m_of_cas.FormPrincipale = Me
            Me.AddOwnedForm(m_of_cas)
        End If
        m_of_cas.Show()
        m_of_cas.BringToFront()
    End Sub
    Private Sub m_of_cas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_cas.FormClosed
        Me.RemoveOwnedForm(m_of_cas)
        m_of_cas = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    Private Sub OFApriSchedeQb()
        If (m_of_sqb Is Nothing) Then
            OFChiudiTutti()
            m_of_sqb = New FormSchedeQb
            m_of_sqb.FormPrincipale = Me
            ' Entry 0 of c_tool_dis_pma is skipped, and entry k maps to point k - 1, so
            ' SelectedIndex 3 presets point 2. The preset applies only when the form is created;
            ' an already open editor keeps its point.
            If (c_tool_dis_pma.SelectedIndex > 0) Then m_of_sqb.ImpostaPuntoMaglia(c_tool_dis_pma.SelectedIndex - 1)
            Me.AddOwnedForm(m_of_sqb)
        End If
        m_of_sqb.Show()
        m_of_sqb.BringToFront()
    End Sub
    Private Sub m_of_sqb_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_sqb.FormClosed
        Me.RemoveOwnedForm(m_of_sqb)
        m_of_sqb = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    Private Sub OFApriSchedeQs()
        If (m_of_sqs Is Nothing) Then
            OFChiudiTutti()
            m_of_sqs = New FormSchedeQs
            m_of_sqs.FormPrincipale = Me
            ' Same offset as OFApriSchedeQb: SelectedIndex k > 0 presets point k - 1 on creation
            ' only.
            If (c_tool_dis_pma.SelectedIndex > 0) Then m_of_sqs.ImpostaPuntoMaglia(c_tool_dis_pma.SelectedIndex - 1)
            Me.AddOwnedForm(m_of_sqs)
        End If
        m_of_sqs.Show()
        m_of_sqs.BringToFront()
    End Sub
    Private Sub m_of_sqs_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_sqs.FormClosed
        Me.RemoveOwnedForm(m_of_sqs)
        m_of_sqs = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    Private Sub OFApriSchedeRa()
        If (m_of_sra Is Nothing) Then
            OFChiudiTutti()
            m_of_sra = New FormSchedeRa
            m_of_sra.FormPrincipale = Me
            ' Same offset as OFApriSchedeQb: SelectedIndex k > 0 presets point k - 1 on creation
            ' only.
            If (c_tool_dis_pma.SelectedIndex > 0) Then m_of_sra.ImpostaPuntoMaglia(c_tool_dis_pma.SelectedIndex - 1)
            Me.AddOwnedForm(m_of_sra)
        End If
        m_of_sra.Show()
        m_of_sra.BringToFront()
    End Sub
    Private Sub m_of_sra_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_sra.FormClosed
        Me.RemoveOwnedForm(m_of_sra)
        m_of_sra = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    Private Sub OFApriSchedeTr()
        If (m_of_srt Is Nothing) Then
            OFChiudiTutti()
            m_of_srt = New FormSchedeTr
            m_of_srt.FormPrincipale = Me
            ' Same offset as OFApriSchedeQb: SelectedIndex k > 0 presets point k - 1 on creation
            ' only.
            If (c_tool_dis_pma.SelectedIndex > 0) Then m_of_srt.ImpostaPuntoMaglia(c_tool_dis_pma.SelectedIndex - 1)
            Me.AddOwnedForm(m_of_srt)
        End If
        m_of_srt.Show()
        m_of_srt.BringToFront()
    End Sub
    Private Sub m_of_srt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_srt.FormClosed
        Me.RemoveOwnedForm(m_of_srt)
        m_of_srt = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
    Private Sub OFApriSchedeKs()
        If (m_of_sks Is Nothing) Then
            OFChiudiTutti()
            m_of_sks = New FormSchedeKs
            m_of_sks.FormPrincipale = Me
            ' Same offset as OFApriSchedeQb: SelectedIndex k > 0 presets point k - 1 on creation
            ' only.
            If (c_tool_dis_pma.SelectedIndex > 0) Then m_of_sks.ImpostaPuntoMaglia(c_tool_dis_pma.SelectedIndex - 1)
            Me.AddOwnedForm(m_of_sks)
        End If
        m_of_sks.Show()
        m_of_sks.BringToFront()
    End Sub
    Private Sub m_of_sks_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_of_sks.FormClosed
        Me.RemoveOwnedForm(m_of_sks)
        m_of_sks = Nothing
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        m_DisattivaEvento = False
    End Sub
#End Region 'OpenForm
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' Re-fits the view only when WindowState changes, such as maximise or restore, because
        ' those do not raise ResizeEnd. m_wsold records the last state so that plain drag-resizing
        ' does not re-fit on every step.
        If (Me.WindowState <> m_wsold) Then
            c_cad.CadVistaOttimizza()
            m_wsold = Me.WindowState
        End If
    End Sub
    Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)
        MyBase.OnResizeEnd(e)
        ' Drag resizing is handled here once, when the user releases the border, rather than on
        ' every OnResize.
        c_cad.CadVistaOttimizza()
    End Sub
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        ' ProgEsciFile's result becomes Cancel, so returning True keeps the window open and the
        ' editors stay as they are.
        e.Cancel = ProgEsciFile()
        ' The editors still open close with it: Mono's Form.Dispose does not close its owned forms.
        If (Not e.Cancel) Then OFChiudiTutti()
    End Sub
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' No key handling while a refresh holds the flag.
        If (m_DisattivaEvento) Then Return
        If (e.KeyCode = Keys.Escape) Then
            ' Escape first cancels a pending command. Only when the queue is empty does it switch
            ' off grid snapping.
            If (c_cmd_coda.Numero > 0) Then
                c_cmd_coda.ChiudiOAnnulla(True)
            ElseIf (c_cmcad_gri.Checked) Then
                ' The flag is raised around unticking the menu item, so handlers that check it do
                ' not act on the change a second time.
                m_DisattivaEvento = True
                c_cmcad_gri.Checked = False
                ' Re-reads the menu texts with the box now unticked, which turns snapping off. If
                ' a text fails to parse, the box stays unticked but the CAD control keeps
                ' snapping.
                CtrAttivaTrappolaDaMenu(c_cad)
                m_DisattivaEvento = False
            End If
        ElseIf (e.KeyCode = Keys.Space AndAlso e.Modifiers = Keys.Control) Then
            ProgEseguiCalcolo(False)
        End If
    End Sub
    ''' <summary>
    ''' Switching tabs only redraws both views. CtrAggiorna is not called, so the data shown is not
    ''' refreshed.
    ''' </summary>
    Private Sub c_tab1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tab1.SelectedIndexChanged
        If (m_DisattivaEvento) Then Return
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
    End Sub
End Class
