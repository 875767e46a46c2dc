' Holds the write-back and event half of the dialog: on OK it copies every control into fields of
' g_db, turning combo indices into enum values and converting years and acceleration units. It
' also keeps two read-only maximum-acceleration fields, one per limit state, current while the
' seismic inputs change. Each change handler guards its recompute with the shared
' m_DisattivaEvento flag. The two import buttons fill the seismic controls from a structure file
' read by LegStr or from the spectrum dialog, and both end by recomputing the derived fields. Two
' buttons reset the coefficient tables of the current tab to unit or default values.
Option Strict On
Option Explicit On

Imports OmniaIS.UMis
Imports OmniaIS.NorNTC17gen18
Imports p_leggi3D
Imports OmniaIS

Partial Public Class DlgNormaNTC2018
    Inherits System.Windows.Forms.Form

#Region "Scrittura Dati"

    ''' <summary>
    ''' Called only from c_bt_ok_Click in this file. It first reconciles the active norm with the
    ''' c_nor_att checkbox, then writes every field whatever the checkbox state, so disabling the
    ''' tabs does not stop their values from being saved.
    ''' </summary>
    Private Sub CoefScrivi()
        If c_nor_att.Checked AndAlso g_db.no2_norma <> NormativaUtilizzata.NTC18 Then
            Dim stringa As String = "ATTENZIONE" & System.Environment.NewLine
            stringa = stringa & "avendo impostato una diversa normativa," & System.Environment.NewLine
            stringa = stringa & "si consiglia di controllare i dati del pannello dei materiali strutturali."
            MessageBox.Show(stringa, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The norm is switched after the warning is shown and before any coefficient below is
            ' written, so the dialog's values are the last ones assigned.
            g_db.db_assegna_norma_(NormativaUtilizzata.NTC18)
        ElseIf Not c_nor_att.Checked AndAlso g_db.no2_norma = NormativaUtilizzata.NTC18 Then
            Dim stringa As String = "ATTENZIONE" & System.Environment.NewLine
            stringa = stringa & "questa normativa sarà mantenuta attiva, per attivarne una differente," & System.Environment.NewLine
            stringa = stringa & "agire dal pannello appositamente dedicato alle sue opzioni."
            MessageBox.Show(stringa, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        'coefficienti
        If c_meta_1.Checked Then
            g_db.no2_n18_meta = TipoAnalisiNorma.SLUeSLEaiSoliPali
        Else
            g_db.no2_n18_meta = TipoAnalisiNorma.SoloSLEaiSoliPali
        End If
        ' The same seven tables that c_bt_uni and c_bt_def edit in place; their values reach g_db
        ' only through these calls, that is only on OK.
        g_db.no3_ntc18_leggi_coef(c_tab_c6p2pI.TabDati)
        g_db.no3_ntc18_leggi_coef(c_tab_c6p2pII.TabDati)
        g_db.no3_ntc18_leggi_coef(c_tab_c6p4pII.TabDati)
        g_db.no3_ntc18_leggi_coef(c_tab_c6p4pIV.TabDati)
        g_db.no3_ntc18_leggi_coef(c_tab_c6p4pVI.TabDati)
        g_db.no3_ntc18_leggi_coef(c_tab_c6p6pI.TabDati)
        g_db.no3_ntc18_leggi_coef(c_tab_c6p6pIII.TabDati)

        ' The combo item order must match this mapping; -1 (no selection) or any index past 2
        ' falls to NonDefinito.
        Select Case c_amb_con.SelectedIndex
            Case 0
                g_db.no2_n18_amb_con = CondizioniAmbientali.Ordinaria
            Case 1
                g_db.no2_n18_amb_con = CondizioniAmbientali.Aggressiva
            Case 2
                g_db.no2_n18_amb_con = CondizioniAmbientali.MoltoAggressiva
            Case Else
                g_db.no2_n18_amb_con = CondizioniAmbientali.NonDefinito
        End Select
        ' Raw indices are stored, so -1 is saved when nothing is selected.
        g_db.no2_n18_csi_mic = c_csi_mic.SelectedIndex
        g_db.no2_n18_csi_avv = c_csi_avv.SelectedIndex

        g_db.no2_n18_arm_pmals0a = c_arm_pmals0a.Checked
        g_db.no2_n18_arm_pmals0 = CDbl(c_arm_pmals0.Value)
        g_db.no2_n18_arm_pmals1a = c_arm_pmals1a.Checked
        g_db.no2_n18_arm_dpmats0a = c_arm_dpmats0a.Checked
        g_db.no2_n18_arm_dmats0 = c_arm_dmats0.NumValore
        g_db.no2_n18_arm_pmats0 = CDbl(c_arm_pmats0.Value)
        g_db.no2_n18_arm_pmals1n = CDbl(c_arm_pmals1n.Value)
        g_db.no2_n18_arm_pmals1 = CDbl(c_arm_pmals1.Value)
        g_db.no2_n18_arm_pmats1a = c_arm_pmats1a.Checked
        g_db.no2_n18_arm_pmats1 = CDbl(c_arm_pmats1.Value)

        g_db.no2_n18_tcl_lims0a = c_tcl_lims0a.Checked
        g_db.no2_n18_tcl_lims0 = CDbl(c_tcl_lims0.Value)
        g_db.no2_n18_vsr_coesra = c_vsr_coesra.Checked
        g_db.no2_n18_vsr_coesr = CDbl(c_vsr_coesr.Value)
        g_db.no2_n18_msr_coesra = c_msr_coesra.Checked
        g_db.no2_n18_msr_coesr = CDbl(c_msr_coesr.Value)

        g_db.no2_n18_mat_lelas = c_mat_lelas.Checked
        g_db.no2_n18_mat_lelaszp = c_mat_lelaszp.Checked

        g_db.no2_n18_anc_ndmin = c_anc_ndmin.NumValore
        g_db.no2_n18_anc_lamin = c_anc_lamin.NumValore
        g_db.no2_n18_anc_cmbd = c_anc_cmbd.NumValore

        g_db.no2_n18_fs_kt = c_fs_kt.NumValore
        g_db.no2_n18_fs_k1 = c_fs_k1.NumValore
        g_db.no2_n18_fs_k2 = c_fs_k2.NumValore
        g_db.no2_n18_fs_k3 = c_fs_k3.NumValore
        g_db.no2_n18_fs_k4 = c_fs_k4.NumValore

        'Sismica
        g_db.no2_n18_sism_loc = c_sism_loc.Text
        g_db.no2_n18_sism_lon = c_sism_lon.NumValore
        g_db.no2_n18_sism_lat = c_sism_lat.NumValore
        ' Entered in years and stored in seconds; both import handlers apply the reverse
        ' conversion when they fill c_sism_vn.
        g_db.no2_n18_sism_vn = ConvertiTempo(c_sism_vn.NumValore, UnitaTempo.anni, UnitaTempo.secondi)
        ' Same index-to-class mapping as in c_sism_auto_Click, where the reverse mapping also
        ' appears; all three must change together.
        Select Case c_sism_cu.SelectedIndex
            Case 0
                g_db.no2_n18_sism_cu = ClasseDUso.I
            Case 1
                g_db.no2_n18_sism_cu = ClasseDUso.II
            Case 2
                g_db.no2_n18_sism_cu = ClasseDUso.III
            Case 3
                g_db.no2_n18_sism_cu = ClasseDUso.IV
            Case Else
                g_db.no2_n18_sism_cu = ClasseDUso.NonDefinito
        End Select

        ' The same helpers feed AggiornaDatiDerivati, so the stored categories are the ones the
        ' displayed maximum accelerations were computed from.
        g_db.no2_n18_sism_ct = RecuperaCT()
        g_db.no2_n18_sism_cs = RecuperaCS()

        ' ag values are stored in ms2 after being rounded to 4 decimals in cdg by the helpers.
        g_db.no2_n18_sism_slu_tsl = RecuperaTipoSLU()
        g_db.no2_n18_sism_slu_ag = RecuperaAgSLU()
        g_db.no2_n18_sism_slu_f0 = RecuperaFoSLU()
        g_db.no2_n18_sism_sle_tsl = RecuperaTipoSLE()
        g_db.no2_n18_sism_sle_ag = RecuperaAgSLE()
        g_db.no2_n18_sism_sle_f0 = RecuperaFoSLE()
        g_db.no2_n18_sism_mw = c_sism_mv.NumValore
        g_db.no2_n18_sism_fsl = c_sism_fsl.NumValore
    End Sub

    ''' <summary>
    ''' Index 0 to 4 gives A to E; -1 or any later index gives NonDefinito.
    ''' </summary>
    Private Function RecuperaCS() As CategoriaSottosuolo
        Select Case c_sism_cs.SelectedIndex
            Case 0
                Return CategoriaSottosuolo.A
            Case 1
                Return CategoriaSottosuolo.B
            Case 2
                Return CategoriaSottosuolo.C
            Case 3
                Return CategoriaSottosuolo.D
            Case 4
                Return CategoriaSottosuolo.E
            Case Else
                Return CategoriaSottosuolo.NonDefinito
        End Select
    End Function

    ''' <summary>
    ''' Index 0 to 3 gives T1 to T4; anything else gives NonDefinito.
    ''' </summary>
    Private Function RecuperaCT() As CategoriaTopografica
        Select Case c_sism_ct.SelectedIndex
            Case 0
                Return CategoriaTopografica.T1
            Case 1
                Return CategoriaTopografica.T2
            Case 2
                Return CategoriaTopografica.T3
            Case 3
                Return CategoriaTopografica.T4
            Case Else
                Return CategoriaTopografica.NonDefinito
        End Select
    End Function

    ''' <summary>
    ''' The import handler sets the combo to -1 when the file value matches neither case, which
    ''' lands here as NonDefinito.
    ''' </summary>
    Private Function RecuperaTipoSLU() As TipoSLUSismico
        Select Case c_sism_slu_tsl.SelectedIndex
            Case 0
                Return TipoSLUSismico.SLV
            Case 1
                Return TipoSLUSismico.SLC
            Case Else
                Return TipoSLUSismico.NonDefinito
        End Select
    End Function

    Private Function RecuperaTipoSLE() As TipoSLESismico
        Select Case c_sism_sle_tsl.SelectedIndex
            Case 0
                Return TipoSLESismico.SLO
            Case 1
                Return TipoSLESismico.SLD
            Case Else
                Return TipoSLESismico.NonDefinito
        End Select
    End Function

    ''' <summary>
    ''' Rounding happens in the display unit before conversion, for example 0.123456 cdg becomes
    ''' 0.1235 cdg and only then ms2.
    ''' </summary>
    Private Function RecuperaAgSLU() As Double
        Return ConvertiAccelerazione(Math.Round(c_sism_slu_ag.NumValore, 4), UnitaAccelerazione.cdg, UnitaAccelerazione.ms2)
    End Function

    ''' <summary>
    ''' No unit conversion, only rounding: 2.41567 becomes 2.4157.
    ''' </summary>
    Private Function RecuperaFoSLU() As Double
        Return Math.Round(c_sism_slu_f0.NumValore, 4)
    End Function

    Private Function RecuperaAgSLE() As Double
        Return ConvertiAccelerazione(Math.Round(c_sism_sle_ag.NumValore, 4), UnitaAccelerazione.cdg, UnitaAccelerazione.ms2)
    End Function

    Private Function RecuperaFoSLE() As Double
        Return Math.Round(c_sism_sle_f0.NumValore, 4)
    End Function

    ''' <summary>
    ''' Recomputes both read-only fields from category T, category S, F0 and ag. It reconfigures
    ''' quantity, unit index, rounding and read-only state on every call, not only once. Location,
    ''' coordinates, nominal life and use class do not enter the computation, although their
    ''' handlers also call it.
    ''' </summary>
    Private Sub AggiornaDatiDerivati()
        c_sism_slu_agmax.NumGrandezza = New UMisGrandezza(String.Empty, UMis.Dimensione.Accelerazione, UMis.TipoDimensione.Standard, 1.0)
        c_sism_slu_agmax.NumIndiceUnita = 1
        c_sism_slu_agmax.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Semplificato
        c_sism_slu_agmax.NumReadOnly = True
        ' AccelerazioneAmaxCap7p11 takes F0 before ag and works in ms2; its result is rounded to 4
        ' decimals in ms2, which the inputs are not, and then converted back to cdg for display.
        c_sism_slu_agmax.NumValore = ConvertiAccelerazione(Math.Round(AccelerazioneAmaxCap7p11(RecuperaCT(), RecuperaCS(), RecuperaFoSLU(), RecuperaAgSLU()), 4), UnitaAccelerazione.ms2, UnitaAccelerazione.cdg)

        ' Same as the SLU block but with the SLE F0 and ag; categories T and S are shared between
        ' the two.
        c_sism_sle_agmax.NumGrandezza = New UMisGrandezza(String.Empty, UMis.Dimensione.Accelerazione, UMis.TipoDimensione.Standard, 1.0)
        c_sism_sle_agmax.NumIndiceUnita = 1
        c_sism_sle_agmax.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Semplificato
        c_sism_sle_agmax.NumReadOnly = True
        c_sism_sle_agmax.NumValore = ConvertiAccelerazione(Math.Round(AccelerazioneAmaxCap7p11(RecuperaCT(), RecuperaCS(), RecuperaFoSLE(), RecuperaAgSLE()), 4), UnitaAccelerazione.ms2, UnitaAccelerazione.cdg)
    End Sub

#End Region

#Region "Handles Eventi"

    ''' <summary>
    ''' Enables the reset buttons only on the two tabs their click handlers act on; on any other tab
    ''' those handlers would do nothing.
    ''' </summary>
    Private Sub c_tab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tab.SelectedIndexChanged
        If c_tab.SelectedTab Is c_tab_coe OrElse c_tab.SelectedTab Is c_tab_anc Then
            c_bt_def.Enabled = True
            c_bt_uni.Enabled = True
        Else
            c_bt_def.Enabled = False
            c_bt_uni.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the seismic controls from "struttur.str" in the working directory. vidretu starts at
    ''' 0, and the code treats it still being 0 after the call as a failed read, so nothing on the
    ''' form changes in that case. Combo and text assignments below raise their change handlers,
    ''' which recompute the derived fields from partly updated data. The final call brings them up
    ''' to date.
    ''' </summary>
    Private Sub c_sism_imp_dolmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_imp_dolmen.Click
        Dim vsrc As LegStr
        Dim vidretu As Integer

        vidretu = 0
        vsrc = New LegStr
        Call vsrc.legstr(g_dp.DirLavoro, "struttur.str", vidretu, 1, 0)

        If vidretu = 0 Then
            MessageBox.Show("Impossibile leggere i dati sismici di DolmenWin.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        c_sism_loc.Text = vsrc.m3d_s8_localita

        c_sism_lon.NumValore = vsrc.m3d_s8_longitudine
        c_sism_lat.NumValore = vsrc.m3d_s8_latitudine

        ' The file holds nominal life in seconds; the control shows years.
        c_sism_vn.NumValore = ConvertiTempo(vsrc.m3d_s8_VN, UnitaTempo.secondi, UnitaTempo.anni)
        ' Use class is always set to index 1 (ClasseDUso.II), whatever the file contains.
        c_sism_cu.SelectedIndex = 1

        'Calcolo spettri Dolmen
        If vsrc.m3d_s8_PVRprogetto = 10 Then
            c_sism_slu_tsl.SelectedIndex = 0
        ElseIf vsrc.m3d_s8_PVRprogetto = 5 Then
            c_sism_slu_tsl.SelectedIndex = 1
        Else
            c_sism_slu_tsl.SelectedIndex = -1
        End If

        ' Converted from ms2_10 to cdg and rounded to 2 decimals, unlike c_sism_auto_Click, which
        ' rounds to 4 in ms2 before converting.
        c_sism_slu_ag.NumValore = Math.Round(ConvertiAccelerazione(vsrc.m3d_srel_ag_ProgettoOri, UnitaAccelerazione.ms2_10, UnitaAccelerazione.cdg), 2)
        c_sism_slu_f0.NumValore = vsrc.m3d_srel_F_ProgettoOri

        ' 81 picks index 0 (SLO), 63 picks index 1 (SLD); other values clear the selection.
        If vsrc.m3d_s8_PVResercizio = 81 Then
            c_sism_sle_tsl.SelectedIndex = 0
        ElseIf vsrc.m3d_s8_PVResercizio = 63 Then
            c_sism_sle_tsl.SelectedIndex = 1
        Else
            c_sism_sle_tsl.SelectedIndex = -1
        End If

        c_sism_sle_ag.NumValore = Math.Round(ConvertiAccelerazione(vsrc.m3d_srel_ag_EsercizioOri, UnitaAccelerazione.ms2_10, UnitaAccelerazione.cdg), 2)
        c_sism_sle_f0.NumValore = vsrc.m3d_srel_F_EsercizioOri

        ' Needed because the per-control recomputes ran before all fields were filled.
        AggiornaDatiDerivati()
    End Sub

    ''' <summary>
    ''' Seeds the spectrum dialog from the current controls. An empty location turns location use
    ''' off. The limit-state types are always sent as SLV and SLD whatever the combos show. On OK
    ''' the results come back and the combos are forced to match, index 0 for SLV and index 1 for
    ''' SLD. Any other result leaves the form unchanged.
    ''' </summary>
    Private Sub c_sism_auto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_auto.Click
        Dim dlg As New EstFrmDolmenNTC18ParSpeRet
        If String.IsNullOrEmpty(c_sism_loc.Text) Then
            dlg.SpeUsaLocalita = False
            dlg.SpeLocalita = String.Empty
        Else
            dlg.SpeUsaLocalita = True
            dlg.SpeLocalita = c_sism_loc.Text
        End If

        dlg.SpeLongitudine = c_sism_lon.NumValore
        dlg.SpeLatitudine = c_sism_lat.NumValore
        ' The dialog works in seconds; the result is converted back to years below.
        dlg.SpeVitaNominale = ConvertiTempo(c_sism_vn.NumValore, UnitaTempo.anni, UnitaTempo.secondi)
        Select Case c_sism_cu.SelectedIndex
            Case 0
                dlg.SpeClasseDUso = ClasseDUso.I
            Case 1
                dlg.SpeClasseDUso = ClasseDUso.II
            Case 2
                dlg.SpeClasseDUso = ClasseDUso.III
            Case 3
                dlg.SpeClasseDUso = ClasseDUso.IV
            Case Else
                dlg.SpeClasseDUso = ClasseDUso.NonDefinito
        End Select
        dlg.SpeSLUTipo = TipoSLUSismico.SLV
        dlg.SpeSLUTipoAttivo = True
        dlg.SpeSLETipo = TipoSLESismico.SLD
        dlg.SpeSLETipoAttivo = True
        If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            If dlg.SpeUsaLocalita Then
                c_sism_loc.Text = dlg.SpeLocalita
            Else
                c_sism_loc.Text = String.Empty
            End If
            c_sism_lon.NumValore = dlg.SpeLongitudine
            c_sism_lat.NumValore = dlg.SpeLatitudine
            c_sism_vn.NumValore = ConvertiTempo(dlg.SpeVitaNominale, UnitaTempo.secondi, UnitaTempo.anni)
            ' Reverse of the index mapping; an unmapped class clears the selection.
            Select Case dlg.SpeClasseDUso
                Case ClasseDUso.I
                    c_sism_cu.SelectedIndex = 0
                Case ClasseDUso.II
                    c_sism_cu.SelectedIndex = 1
                Case ClasseDUso.III
                    c_sism_cu.SelectedIndex = 2
                Case ClasseDUso.IV
                    c_sism_cu.SelectedIndex = 3
                Case Else
                    c_sism_cu.SelectedIndex = -1
            End Select
            c_sism_slu_tsl.SelectedIndex = 0
            ' Rounded to 4 decimals in ms2, then converted to cdg without further rounding.
            c_sism_slu_ag.NumValore = ConvertiAccelerazione(Math.Round(dlg.SpeSLVDati.Ag, 4), UnitaAccelerazione.ms2, UnitaAccelerazione.cdg)
            c_sism_slu_f0.NumValore = Math.Round(dlg.SpeSLVDati.F0, 4)
            c_sism_sle_tsl.SelectedIndex = 1
            c_sism_sle_ag.NumValore = ConvertiAccelerazione(Math.Round(dlg.SpeSLDDati.Ag, 4), UnitaAccelerazione.ms2, UnitaAccelerazione.cdg)
            c_sism_sle_f0.NumValore = Math.Round(dlg.SpeSLDDati.F0, 4)
            AggiornaDatiDerivati()
        End If
    End Sub

    ''' <summary>
    ''' All handlers down to c_sism_cs follow this pattern. The flag stops re-entry while
    ''' AggiornaDatiDerivati assigns the agmax values. It also lets other code in the class change
    ''' controls without triggering a recompute.
    ''' </summary>
    Private Sub c_sism_loc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_loc.TextChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_lon_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_sism_lon.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_lat_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_sism_lat.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_vn_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_sism_vn.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_cu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_sism_cu.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_slu_tsl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_sism_slu_tsl.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_slu_ag_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_sism_slu_ag.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_slu_f0_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_sism_slu_f0.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_sle_tsl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_sism_sle_tsl.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_sle_ag_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_sism_sle_ag.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_sle_f0_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_sism_sle_f0.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_ct_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_sism_ct.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_cs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_sism_cs.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Acts only on the tables of the current tab, five on the coefficient tab and two on the
    ''' anchor tab. Each TabAggiorna follows its data change so the grid shows the new values; g_db
    ''' is not touched until CoefScrivi runs.
    ''' </summary>
    Private Sub c_bt_uni_Click(sender As Object, e As EventArgs) Handles c_bt_uni.Click
        If c_tab.SelectedTab Is c_tab_coe Then
            c_tab_c6p2pI.TabDati.ImpostaValoriUnitari()
            c_tab_c6p2pI.TabAggiorna()
            c_tab_c6p2pII.TabDati.ImpostaValoriUnitari()
            c_tab_c6p2pII.TabAggiorna()
            c_tab_c6p4pII.TabDati.ImpostaValoriUnitari()
            c_tab_c6p4pII.TabAggiorna()
            c_tab_c6p4pIV.TabDati.ImpostaValoriUnitari()
            c_tab_c6p4pIV.TabAggiorna()
            c_tab_c6p4pVI.TabDati.ImpostaValoriUnitari()
            c_tab_c6p4pVI.TabAggiorna()
        ElseIf c_tab.SelectedTab Is c_tab_anc Then
            c_tab_c6p6pI.TabDati.ImpostaValoriUnitari()
            c_tab_c6p6pI.TabAggiorna()
            c_tab_c6p6pIII.TabDati.ImpostaValoriUnitari()
            c_tab_c6p6pIII.TabAggiorna()
        End If
    End Sub

    ''' <summary>
    ''' Same tables and order as c_bt_uni_Click, but loads default values instead of unit values.
    ''' </summary>
    Private Sub c_bt_def_Click(sender As Object, e As EventArgs) Handles c_bt_def.Click
        If c_tab.SelectedTab Is c_tab_coe Then
            c_tab_c6p2pI.TabDati.ImpostaValoriPredefiniti()
            c_tab_c6p2pI.TabAggiorna()
            c_tab_c6p2pII.TabDati.ImpostaValoriPredefiniti()
            c_tab_c6p2pII.TabAggiorna()
            c_tab_c6p4pII.TabDati.ImpostaValoriPredefiniti()
            c_tab_c6p4pII.TabAggiorna()
            c_tab_c6p4pIV.TabDati.ImpostaValoriPredefiniti()
            c_tab_c6p4pIV.TabAggiorna()
            c_tab_c6p4pVI.TabDati.ImpostaValoriPredefiniti()
            c_tab_c6p4pVI.TabAggiorna()
        ElseIf c_tab.SelectedTab Is c_tab_anc Then
            c_tab_c6p6pI.TabDati.ImpostaValoriPredefiniti()
            c_tab_c6p6pI.TabAggiorna()
            c_tab_c6p6pIII.TabDati.ImpostaValoriPredefiniti()
            c_tab_c6p6pIII.TabAggiorna()
        End If
    End Sub

    ''' <summary>
    ''' A change made while m_DisattivaEvento is set leaves c_tab.Enabled as it was.
    ''' </summary>
    Private Sub c_nor_att_CheckedChanged(sender As Object, e As EventArgs) Handles c_nor_att.CheckedChanged
        If m_DisattivaEvento Then Exit Sub
        c_tab.Enabled = c_nor_att.Checked
    End Sub

    ''' <summary>
    ''' Writes to g_db before closing, so the norm warnings in CoefScrivi appear while the dialog is
    ''' still open.
    ''' </summary>
    Private Sub c_bt_ok_Click(sender As Object, e As EventArgs) Handles c_bt_ok.Click
        CoefScrivi()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Closes without calling CoefScrivi, so nothing in this file writes to g_db on cancel.
    ''' </summary>
    Private Sub c_bt_canc_Click(sender As Object, e As EventArgs) Handles c_bt_canc.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
#End Region

End Class
