' Builds the dialog of NTC 2018 settings and fills every control from the values held in g_db. The
' constructor raises m_DisattivaEvento, runs InitializeComponent, enables the two buttons only for
' two tabs, and then calls CoefLeggi. It lowers the flag only at the end. CoefLeggi loads the
' coefficient tables, fills each combo list with fixed labels and maps the stored enum to a list
' index. It sets unit, rounding and value on each numeric field. It ends by calling
' AggiornaDatiDerivati for the derived seismic values.
Imports System.Math
Imports OmniaIS
Imports OmniaIS.UMisConvenzioni
Imports OmniaIS.NorNTC17gen18

Partial Public Class DlgNormaNTC2018
    Inherits System.Windows.Forms.Form

#Region "Finestra - CoefLeggi"
    ''' <summary>
    ''' The flag is raised before InitializeComponent and lowered only after CoefLeggi. Any change
    ''' event fired while the designer builds the controls or while stored values are copied into
    ''' them therefore sees it set to True.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        m_DisattivaEvento = True
        InitializeComponent()
        ' The two buttons are enabled only when the tab selected at start is c_tab_coe or
        ' c_tab_anc. With any other tab, including none, both are disabled.
        If (c_tab.SelectedTab Is c_tab_coe OrElse c_tab.SelectedTab Is c_tab_anc) Then
            c_bt_def.Enabled = True
            c_bt_uni.Enabled = True
        Else
            c_bt_def.Enabled = False
            c_bt_uni.Enabled = False
        End If
        ' Aggiunge le inizializzazioni necessarie dopo la chiamata a InitializeComponent().
        CoefLeggi()
        ' The flag is lowered here, after every control holds its stored value, so events raised
        ' later see it as False.
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Copies the NTC 2018 settings from g_db into the controls, one group at a time, without
    ''' writing anything back to g_db. The order matters only at the end: AggiornaDatiDerivati is
    ''' called after the seismic inputs are set.
    ''' </summary>
    Private Sub CoefLeggi()
        ' The tab control is usable only when NTC18 is the standard in use. The c_nor_att box is
        ' checked in that case and left as the designer set it otherwise.
        If (g_db.no2_norma = NormativaUtilizzata.NTC18) Then
            c_nor_att.Checked = True
            c_tab.Enabled = True
        Else
            c_tab.Enabled = False
        End If

        ' Any value other than SLUeSLEaiSoliPali, including an unexpected one, selects c_meta_2,
        ' so one of the two radio buttons always ends up checked.
        Select Case (g_db.no2_n18_meta)
            Case TipoAnalisiNorma.SLUeSLEaiSoliPali
                c_meta_1.Checked = True
            Case Else ' TipoAnalisiNorma.SLUeSLEgeotecnico
                c_meta_2.Checked = True
        End Select

        ' Each table has its data written by g_db.no3_ntc18_scrivi_coef into its TabDati and is
        ' then redrawn with TabAggiorna. The write comes first so the refresh shows the new data.
        g_db.no3_ntc18_scrivi_coef(c_tab_c6p2pI.TabDati)
        c_tab_c6p2pI.TabAggiorna()
        g_db.no3_ntc18_scrivi_coef(c_tab_c6p2pII.TabDati)
        c_tab_c6p2pII.TabAggiorna()

        g_db.no3_ntc18_scrivi_coef(c_tab_c6p4pII.TabDati)
        c_tab_c6p4pII.TabAggiorna()
        g_db.no3_ntc18_scrivi_coef(c_tab_c6p4pIV.TabDati)
        c_tab_c6p4pIV.TabAggiorna()
        g_db.no3_ntc18_scrivi_coef(c_tab_c6p4pVI.TabDati)
        c_tab_c6p4pVI.TabAggiorna()

        g_db.no3_ntc18_scrivi_coef(c_tab_c6p6pI.TabDati)
        c_tab_c6p6pI.TabAggiorna()
        g_db.no3_ntc18_scrivi_coef(c_tab_c6p6pIII.TabDati)
        c_tab_c6p6pIII.TabAggiorna()

        ' Cls 4.1.I
        c_amb_con.BeginUpdate()
        ' The list is cleared before the labels are added, so calling CoefLeggi again does not
        ' duplicate them. The label order fixes the index used in the Select below.
        c_amb_con.Items.Clear()
        c_amb_con.Items.Add("Ordinarie")
        c_amb_con.Items.Add("Aggressive")
        c_amb_con.Items.Add("Molto Aggressive")
        c_amb_con.EndUpdate()
        ' The enum is mapped to a position by hand rather than by its numeric value. An unknown
        ' value gives index -1, which leaves the combo with no selection instead of raising an
        ' error.
        Select Case (g_db.no2_n18_amb_con)
            Case CondizioniAmbientali.Ordinarie
                c_amb_con.SelectedIndex = 0
            Case CondizioniAmbientali.Aggressive
                c_amb_con.SelectedIndex = 1
            Case CondizioniAmbientali.MoltoAggressive
                c_amb_con.SelectedIndex = 2
            Case Else
                c_amb_con.SelectedIndex = -1
        End Select

        ' 6.4.3.1.1 - Generalmente
        c_csi_mic.BeginUpdate()
        c_csi_mic.Items.Clear()
        c_csi_mic.Items.Add("Come pali Infissi")
        c_csi_mic.Items.Add("Come pali Trivellati")
        c_csi_mic.Items.Add("Come pali a Elica Continua")
        c_csi_mic.EndUpdate()
        ' Unlike the other combos, the stored value is used directly as the index. It must be
        ' between -1 and 2, because a ComboBox rejects any other index with
        ' ArgumentOutOfRangeException.
        c_csi_mic.SelectedIndex = g_db.no2_n18_csi_mic

        c_csi_avv.BeginUpdate()
        c_csi_avv.Items.Clear()
        c_csi_avv.Items.Add("Come pali Infissi")
        c_csi_avv.Items.Add("Come pali Trivellati")
        c_csi_avv.Items.Add("Come pali a Elica Continua")
        c_csi_avv.EndUpdate()
        ' Same direct use of the stored value as the index, with the same allowed range of -1 to
        ' 2.
        c_csi_avv.SelectedIndex = g_db.no2_n18_csi_avv

        ' Acciaio 4.2.III
        c_arm_pmals0a.Checked = (g_db.no2_n18_arm_pmals0a)
        ' Multiplying by 1 leaves the value unchanged, and Round keeps four decimals, so a stored
        ' 1.150049 is shown as 1.15.
        c_arm_pmals0.Value = Math.Round(g_db.no2_n18_arm_pmals0 * 1, 4) ' Coefficente parziale per la resistenza
        c_arm_dpmats0a.Checked = (g_db.no2_n18_arm_dpmats0a)
        ' The field is set up in this order: quantity, then unit index, then rounding method, then
        ' value. The value is assigned last, after the field knows how to interpret and format it.
        c_arm_dmats0.NumGrandezza = New OmniaIS.UMisGrandezza(GetType(OmniaIS.UMisLunghezza).Name, OmniaIS.UMis.Dimensione.Lunghezza)
        c_arm_dmats0.NumIndiceUnita = 2
        c_arm_dmats0.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_arm_dmats0.NumValore = g_db.no2_n18_arm_dmats0
        c_arm_pmats0.Value = Math.Round(g_db.no2_n18_arm_pmats0 * 1, 4) ' Coefficente parziale per la resistenza
        c_arm_pmals1a.Checked = (g_db.no2_n18_arm_pmals1a)
        c_arm_pmals1n.Value = Math.Round(g_db.no2_n18_arm_pmals1n * 1, 4) ' Coefficente parziale per la resistenza
        c_arm_pmals1.Value = Math.Round(g_db.no2_n18_arm_pmals1 * 1, 4) ' Coefficente parziale per la resistenza
        c_arm_pmats1a.Checked = (g_db.no2_n18_arm_pmats1a)
        c_arm_pmats1.Value = Math.Round(g_db.no2_n18_arm_pmats1 * 1, 4) ' Coefficente parziale per la resistenza
        c_tcl_lims0a.Checked = (g_db.no2_n18_tcl_lims0a)
        c_tcl_lims0.Value = Math.Round(g_db.no2_n18_tcl_lims0 * 1, 4) ' Coefficente parziale per la resistenza
        c_vsr_coesra.Checked = (g_db.no2_n18_vsr_coesra)
        c_vsr_coesr.Value = Math.Round(g_db.no2_n18_vsr_coesr * 1, 4) ' Coefficente parziale per la coesione non drenata
        c_msr_coesra.Checked = (g_db.no2_n18_msr_coesra)
        c_msr_coesr.Value = Math.Round(g_db.no2_n18_msr_coesr * 1, 4) ' Coefficente parziale per la coesione efficace
        c_mat_lelas.Checked = (g_db.no2_n18_mat_lelas)
        c_mat_lelaszp.Checked = (g_db.no2_n18_mat_lelaszp)
        ' Dimensionless quantity with an empty name, so the value is shown as a pure number
        ' without a unit.
        c_anc_ndmin.NumGrandezza = New UMisGrandezza(String.Empty, UMis.Dimensione.Nessuna)
        c_anc_ndmin.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_anc_ndmin.NumValore = g_db.no2_n18_anc_ndmin
        c_anc_lamin.NumGrandezza = New UMisGrandezza(GetType(OmniaIS.UMisLunghezza).Name, OmniaIS.UMis.Dimensione.Lunghezza)
        ' The unit index comes from the user's unit settings for Tipologia.LunghezzaRidotta, not
        ' from a fixed number as in c_arm_dmats0.
        c_anc_lamin.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(Tipologia.LunghezzaRidotta) 'm
        c_anc_lamin.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_anc_lamin.NumValore = g_db.no2_n18_anc_lamin
        c_anc_cmbd.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Nessuna)
        c_anc_cmbd.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_anc_cmbd.NumValore = g_db.no2_n18_anc_cmbd

        ' Fattori amplificativi dei carichi
        c_fs_kt.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Nessuna)
        c_fs_kt.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        ' The load factors kt and k1 to k4 are set up the same way: dimensionless, rounded by
        ' decimals, and copied straight from g_db.
        c_fs_kt.NumValore = g_db.no2_n18_fs_kt
        c_fs_k1.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Nessuna)
        c_fs_k1.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_fs_k1.NumValore = g_db.no2_n18_fs_k1
        c_fs_k2.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Nessuna)
        c_fs_k2.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_fs_k2.NumValore = g_db.no2_n18_fs_k2
        c_fs_k3.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Nessuna)
        c_fs_k3.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_fs_k3.NumValore = g_db.no2_n18_fs_k3
        c_fs_k4.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Nessuna)
        c_fs_k4.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_fs_k4.NumValore = g_db.no2_n18_fs_k4

        ' Azione Sismica - Dati Generali
        c_sism_loc.Text = g_db.no2_n18_sism_loc
        ' Longitude and latitude use the Angolo dimension, and no unit index is set here.
        c_sism_lon.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Angolo)
        c_sism_lon.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_sism_lon.NumValore = g_db.no2_n18_sism_lon
        c_sism_lat.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Angolo)
        c_sism_lat.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_sism_lat.NumValore = g_db.no2_n18_sism_lat
        c_sism_vn.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Tempo)
        ' The field shows the nominal life in years. The stored value goes through
        ' UMis.ConvertiTempo with Anni and the time system from the user's settings before it is
        ' displayed.
        c_sism_vn.NumIndiceUnita = UMis.UnitaTempo.Anni
        c_sism_vn.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_sism_vn.NumValore = UMis.ConvertiTempo(g_db.no2_n18_sism_vn, UMis.UnitaTempo.Anni, g_dp.UnitaMisura.IndiceSistemaTempo)

        c_sism_cu.BeginUpdate()
        c_sism_cu.Items.Clear()
        c_sism_cu.Items.Add("Classe I")
        c_sism_cu.Items.Add("Classe II")
        c_sism_cu.Items.Add("Classe III")
        c_sism_cu.Items.Add("Classe IV")
        ' Here the selection is set before EndUpdate, unlike the c_amb_con list, where it comes
        ' after. Either way an unknown class gives index -1.
        Select Case (g_db.no2_n18_sism_cu)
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
        c_sism_cu.EndUpdate()

        c_sism_slu_tsl.BeginUpdate()
        c_sism_slu_tsl.Items.Clear()
        c_sism_slu_tsl.Items.Add("SLV: Stato Limite di Salvaguardia della Vita")
        c_sism_slu_tsl.Items.Add("SLC: Stato Limite di Prevenzione del Collasso")
        Select Case (g_db.no2_n18_sism_slu_tsl)
            Case TipoSLUSismico.SLV : c_sism_slu_tsl.SelectedIndex = 0
            Case TipoSLUSismico.SLC : c_sism_slu_tsl.SelectedIndex = 1
            Case Else
                c_sism_slu_tsl.SelectedIndex = -1
        End Select
        c_sism_slu_tsl.EndUpdate()
        ' The combo shows the stored limit state but is disabled, so the user cannot change it
        ' here.
        c_sism_slu_tsl.Enabled = False

        c_sism_slu_ag.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.FatturaAccelerazione)
        c_sism_slu_ag.NumIndiceUnita = OmniaIS.UMis.UnitaAccelerazione.Multipli_g
        c_sism_slu_ag.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        ' The stored value is rounded to four decimals before conversion, so a stored 0.123456
        ' enters the conversion as 0.1235. The conversion uses Multipli_g and the user's
        ' acceleration system, and the field unit is Multipli_g.
        c_sism_slu_ag.NumValore = UMis.ConvertiAccelerazione(Round(g_db.no2_n18_sism_slu_ag, 4), UMis.UnitaAccelerazione.Multipli_g, g_dp.UnitaMisura.IndiceSistemaAccelerazione)

        c_sism_slu_f0.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Nessuna)
        c_sism_slu_f0.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_sism_slu_f0.NumValore = g_db.no2_n18_sism_slu_f0

        c_sism_sle_tsl.BeginUpdate()
        c_sism_sle_tsl.Items.Clear()
        c_sism_sle_tsl.Items.Add("SLO: Stato Limite di Operatività")
        c_sism_sle_tsl.Items.Add("SLD: Stato Limite di Danno")
        Select Case (g_db.no2_n18_sism_sle_tsl)
            Case TipoSLESismico.SLO : c_sism_sle_tsl.SelectedIndex = 0
            Case TipoSLESismico.SLD : c_sism_sle_tsl.SelectedIndex = 1
            Case Else
                c_sism_sle_tsl.SelectedIndex = -1
        End Select
        c_sism_sle_tsl.EndUpdate()
        ' Like the SLU combo, the SLE limit state is shown read-only.
        c_sism_sle_tsl.Enabled = False

        c_sism_sle_ag.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.FatturaAccelerazione)
        c_sism_sle_ag.NumIndiceUnita = OmniaIS.UMis.UnitaAccelerazione.Multipli_g
        c_sism_sle_ag.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        ' Same treatment as the SLU acceleration: rounded to four decimals first, then converted
        ' with Multipli_g against the user's acceleration system.
        c_sism_sle_ag.NumValore = UMis.ConvertiAccelerazione(Round(g_db.no2_n18_sism_sle_ag, 4), UMis.UnitaAccelerazione.Multipli_g, g_dp.UnitaMisura.IndiceSistemaAccelerazione)


        c_sism_sle_f0.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Nessuna)
        c_sism_sle_f0.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        c_sism_sle_f0.NumValore = g_db.no2_n18_sism_sle_f0

        c_sism_ct.BeginUpdate()
        c_sism_ct.Items.Clear()
        c_sism_ct.Items.Add("Categoria T1")
        c_sism_ct.Items.Add("Categoria T2")
        c_sism_ct.Items.Add("Categoria T3")
        c_sism_ct.Items.Add("Categoria T4")
        ' Four topographic categories map to indices 0 to 3. Any other value leaves no selection.
        Select Case (g_db.no2_n18_sism_ct)
            Case CategoriaTopografica.T1 : c_sism_ct.SelectedIndex = 0
            Case CategoriaTopografica.T2 : c_sism_ct.SelectedIndex = 1
            Case CategoriaTopografica.T3 : c_sism_ct.SelectedIndex = 2
            Case CategoriaTopografica.T4 : c_sism_ct.SelectedIndex = 3
            Case Else : c_sism_ct.SelectedIndex = -1
        End Select
        c_sism_ct.EndUpdate()

        c_sism_cs.BeginUpdate()
        c_sism_cs.Items.Clear()
        c_sism_cs.Items.Add("Categoria A")
        c_sism_cs.Items.Add("Categoria B")
        c_sism_cs.Items.Add("Categoria C")
        c_sism_cs.Items.Add("Categoria D")
        c_sism_cs.Items.Add("Categoria E")
        ' Five soil categories, A to E, map to indices 0 to 4. Any other value gives -1.
        Select Case (g_db.no2_n18_sism_cs)
            Case CategoriaSottosuolo.A : c_sism_cs.SelectedIndex = 0
            Case CategoriaSottosuolo.B : c_sism_cs.SelectedIndex = 1
            Case CategoriaSottosuolo.C : c_sism_cs.SelectedIndex = 2
            Case CategoriaSottosuolo.D : c_sism_cs.SelectedIndex = 3
            Case CategoriaSottosuolo.E : c_sism_cs.SelectedIndex = 4
            Case Else : c_sism_cs.SelectedIndex = -1
        End Select
        c_sism_cs.EndUpdate()

        ' determina i parametri dell'Azione Sismica calcolata assieme alla categoria del sottosuolo
        AggiornaDatiDerivati()

        ' Azione Sismica - Liquefazione
        c_sism_mv.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Nessuna)
        c_sism_mv.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        ' The magnitude stored as no2_n18_sism_mw is shown in the field named c_sism_mv, as a
        ' plain number.
        c_sism_mv.NumValore = g_db.no2_n18_sism_mw

        c_sism_fsl.NumGrandezza = New OmniaIS.UMisGrandezza(String.Empty, OmniaIS.UMis.Dimensione.Nessuna)
        c_sism_fsl.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ConDecimali
        ' The liquefaction safety factor closes the method and is loaded like the other
        ' dimensionless fields.
        c_sism_fsl.NumValore = g_db.no2_n18_sism_fsl

    End Sub

#End Region

End Class
