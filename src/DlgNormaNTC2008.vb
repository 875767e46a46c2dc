' Edits the NTC 2008 geotechnical and seismic options kept in the global g_db object. The
' constructor calls CoefLeggi to copy stored values into grids, combos and numeric boxes, then
' AggiornaDatiDerivati fills the read-only site accelerations. OK runs CoefScrivi to copy the
' controls back before closing. Enum values and combo positions are paired by hand in several
' places, so the item order in CoefLeggi must match CoefScrivi, the Recupera functions and both
' import handlers. The shared flag m_DisattivaEvento suppresses recalculation during loading and
' while a recalculation is already running. Seismic fields can also be filled from a structure
' file or from an external spectral-parameter window.
Option Strict Off
Option Explicit On

Imports OmniaIS
Imports PBase = OmniaIS.OPConvenzioni
Imports UMis = OmniaIS.UMis
Imports NTC08 = OmniaIS.NorNTC14gen08
Imports MNor13 = OmniaIS.MNorme2007

Public Class DlgNormaNTC2008
    ''' <summary>
    ''' Starts True so that change events fired by InitializeComponent and CoefLeggi do not call
    ''' AggiornaDatiDerivati on half-filled controls. Each change handler also sets it True around
    ''' its own recalculation, so events raised during the refresh return at once instead of
    ''' re-entering.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True

#Region " Inizializzazione "

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' SelectedIndexChanged does not run for the tab shown at start-up, so the unit-value and
        ' default buttons get their initial state here. The rule is the same as in
        ' c_tab_SelectedIndexChanged: enabled only on the coefficient tab and the anchor tab, the
        ' only tabs those buttons act on.
        If c_tab.SelectedTab Is c_tab_coe OrElse c_tab.SelectedTab Is c_tab_anc Then
            c_bt_def.Enabled = True
            c_bt_uni.Enabled = True
        Else
            c_bt_def.Enabled = False
            c_bt_uni.Enabled = False
        End If

        'Inizializza opzioni coefficienti
        CoefLeggi()

        ' Cleared only after CoefLeggi has finished, so from here on user edits to the seismic
        ' fields refresh the derived accelerations.
        m_DisattivaEvento = False

    End Sub

#End Region

#Region " Coefficienti "

    ''' <summary>
    ''' Copies the stored options from g_db into the controls; CoefScrivi is its inverse, and the
    ''' two must stay field-for-field symmetric. Radio pairs and combos choose by value: any stored
    ''' enum not listed falls to the second radio button or to index -1 (no selection). The seismic
    ''' part calls AggiornaDatiDerivati explicitly, because m_DisattivaEvento is still True and the
    ''' change handlers will not do it.
    ''' </summary>
    Private Sub CoefLeggi()
        'Tipo di analisi
        Select Case g_db.no2_n08_meta
            ' Only SLUeSLEaiSoliPali checks the first radio button; every other stored value
            ' checks c_meta_2 and is saved back as SoloSLEaiSoliPali.
            Case TipoAnalisiNTC08.SLUeSLEaiSoliPali
                c_meta_1.Checked = True
            Case Else
                c_meta_2.Checked = True
        End Select

        'Tipo di approccio
        Select Case g_db.no2_n08_appr
            Case ApproccioNTC08.Approccio1
                c_appr_1.Checked = True
            Case Else
                c_appr_2.Checked = True
        End Select

        'Coefficienti parziali
        g_db.no3_ntc08_scrivi_coef(c_tab_c6p2pI.TabDati)
        ' Each grid is loaded by having g_db write its coefficients into the grid's TabDati;
        ' TabAggiorna then redraws it, so the refresh must follow the write.
        c_tab_c6p2pI.TabAggiorna()
        g_db.no3_ntc08_scrivi_coef(c_tab_c6p2pII.TabDati)
        c_tab_c6p2pII.TabAggiorna()
        g_db.no3_ntc08_scrivi_coef(c_tab_c6p4pII.TabDati)
        c_tab_c6p4pII.TabAggiorna()
        g_db.no3_ntc08_scrivi_coef(c_tab_c6p4pIV.TabDati)
        c_tab_c6p4pIV.TabAggiorna()
        g_db.no3_ntc08_scrivi_coef(c_tab_c6p4pVI.TabDati)
        c_tab_c6p4pVI.TabAggiorna()

        'Coefficienti ancoraggi (GEO)
        g_db.no3_ntc08_scrivi_coef(c_tab_c6p6pI.TabDati)
        ' The anchor (GEO) coefficients follow the same write-then-refresh pattern. They are read
        ' back by the matching no3_ntc08_leggi_coef calls in CoefScrivi.
        c_tab_c6p6pI.TabAggiorna()
        g_db.no3_ntc08_scrivi_coef(c_tab_c6p6pIII.TabDati)
        c_tab_c6p6pIII.TabAggiorna()

        'Condizioni ambientali
        c_amb_con.BeginUpdate()
        ' Items are rebuilt in a fixed order, and indices 0, 1 and 2 are the same positions
        ' CoefScrivi maps back to the three conditions. Reordering these Add calls requires
        ' changing both Select Case blocks.
        c_amb_con.Items.Clear()
        c_amb_con.Items.Add("Ordinarie")
        c_amb_con.Items.Add("Aggressive")
        c_amb_con.Items.Add("Molto Aggressive")
        c_amb_con.EndUpdate()
        Select Case g_db.no2_n08_amb_con
            Case NTC08.CondizioniAmbientali.CoAmOrdinarie
                c_amb_con.SelectedIndex = 0
            Case NTC08.CondizioniAmbientali.CoAmAggressive
                c_amb_con.SelectedIndex = 1
            Case NTC08.CondizioniAmbientali.CoAmMoltoAggressive
                c_amb_con.SelectedIndex = 2
            Case Else
                ' A stored value outside the three listed conditions leaves the combo empty;
                ' saving an empty combo writes NonDefinita.
                c_amb_con.SelectedIndex = -1
        End Select

        'Scelta coefficienti pali
        c_csi_mic.BeginUpdate()
        c_csi_mic.Items.Clear()
        c_csi_mic.Items.Add("Come pali Infissi")
        c_csi_mic.Items.Add("Come pali Trivellati")
        c_csi_mic.Items.Add("Come pali a Elica Continua")
        c_csi_mic.EndUpdate()
        ' The stored integer is used directly as the index, so it must be between -1 and 2, the
        ' three items added above. A value outside that range makes the ComboBox throw
        ' ArgumentOutOfRangeException. CoefScrivi stores the index back unchanged.
        c_csi_mic.SelectedIndex = g_db.no2_n08_csi_mic
        c_csi_avv.BeginUpdate()
        c_csi_avv.Items.Clear()
        c_csi_avv.Items.Add("Come pali Infissi")
        c_csi_avv.Items.Add("Come pali Trivellati")
        c_csi_avv.Items.Add("Come pali a Elica Continua")
        c_csi_avv.EndUpdate()
        ' Same direct index mapping as c_csi_mic, with its own three items and the same -1 to 2
        ' range.
        c_csi_avv.SelectedIndex = g_db.no2_n08_csi_avv

        'Perc. armat.
        c_arm_pmals0a.Checked = g_db.no2_n08_arm_pmals0a
        ' The reinforcement check boxes and up-down values map one-to-one to g_db fields with no
        ' conversion. Each Value must lie within the control's Minimum and Maximum, or
        ' NumericUpDown throws.
        c_arm_pmals0.Value = g_db.no2_n08_arm_pmals0
        c_arm_pmals1a.Checked = g_db.no2_n08_arm_pmals1a
        c_arm_pmals1n.Value = g_db.no2_n08_arm_pmals1n
        c_arm_pmals1.Value = g_db.no2_n08_arm_pmals1
        c_mat_lelas.Checked = g_db.no2_n08_mat_lelas

        'Parametri gometrici e ambientali per ancoraggio
        c_anc_ndmin.NumGrandezza = UMisGrandezza.Nessuna
        c_anc_ndmin.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        c_anc_ndmin.NumValore = g_db.no2_n08_anc_ndmin
        c_anc_lamin.NumGrandezza = UMisGrandezza.Lunghezza
        c_anc_lamin.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia( _
                    UMisConvenzioni.Tipologia.Estensione_Lunghezza_SpessoreSezione)
        c_anc_lamin.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        c_anc_lamin.NumValore = g_db.no2_n08_anc_lamin
        c_anc_cmbd.NumGrandezza = UMisGrandezza.Nessuna
        c_anc_cmbd.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        c_anc_cmbd.NumValore = g_db.no2_n08_anc_cmbd

        '-- Parametri spettrali --

        'Localita'
        c_sism_loc.Text = g_db.no2_n08_sism_loc

        'Longitudine
        c_sism_lon.NumGrandezza = New UMisGrandezza(String.Empty, _
                    UMis.Dimensione.Angolo, UMis.TipoDimensione.TipoGenerico, 1.0)
        ' Longitude and latitude use an angle quantity built here with factor 1.0 and no unit
        ' index. They are copied from and to g_db without conversion.
        c_sism_lon.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        c_sism_lon.NumValore = g_db.no2_n08_sism_lon

        'Latitudine
        c_sism_lat.NumGrandezza = New UMisGrandezza(String.Empty, _
                    UMis.Dimensione.Angolo, UMis.TipoDimensione.TipoGenerico, 1.0)
        c_sism_lat.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        c_sism_lat.NumValore = g_db.no2_n08_sism_lat

        'Vita nominale
        c_sism_vn.NumGrandezza = New UMisGrandezza(String.Empty, _
                    UMis.Dimensione.Tempo, UMis.TipoDimensione.TipoGenerico, 1.0)
        ' Nominal life is shown in years (anni). The stored value passes through
        ' UMis.ConvertiTempo with the pair anni and Giorni. CoefScrivi and c_sism_auto_Click apply
        ' the opposite pair, so the control and g_db keep the same conventions in both directions.
        c_sism_vn.NumIndiceUnita = UMis.UnitaTempo.anni
        c_sism_vn.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        c_sism_vn.NumValore = _
                UMis.ConvertiTempo(g_db.no2_n08_sism_vn, UMis.UnitaTempo.anni, _
                        UMis.UnitaTempo.Giorni)

        'Classe d'uso
        c_sism_cu.BeginUpdate()
        c_sism_cu.Items.Clear()
        c_sism_cu.Items.Add("Classe I")
        c_sism_cu.Items.Add("Classe II")
        c_sism_cu.Items.Add("Classe III")
        c_sism_cu.Items.Add("Classe IV")
        ' Unlike the other combos, EndUpdate here comes after the selection is set. Positions 0 to
        ' 3 map to ClI through ClIV and any other stored value to no selection, matching
        ' CoefScrivi and c_sism_auto_Click.
        Select Case g_db.no2_n08_sism_cu
            Case Is = NTC08.ClasseDUso.ClI
                c_sism_cu.SelectedIndex = 0
            Case Is = NTC08.ClasseDUso.ClII
                c_sism_cu.SelectedIndex = 1
            Case Is = NTC08.ClasseDUso.ClIII
                c_sism_cu.SelectedIndex = 2
            Case Is = NTC08.ClasseDUso.ClIV
                c_sism_cu.SelectedIndex = 3
            Case Else
                c_sism_cu.SelectedIndex = -1
        End Select
        c_sism_cu.EndUpdate()

        'SLU - tipo progetto sismico
        c_sism_slu_tsl.BeginUpdate()
        c_sism_slu_tsl.Items.Clear()
        c_sism_slu_tsl.Items.Add("SLV: Stato Limite di Salvaguardia della Vita")
        c_sism_slu_tsl.Items.Add("SLC: Stato Limite di Prevenzione del Collasso")
        ' The first item is SLV and the second SLC. RecuperaTipoSLU, the structure import and
        ' c_sism_auto_Click all rely on this order.
        Select Case g_db.no2_n08_sism_slu_tsl
            Case Is = NTC08.TipoSLUSismico.SLV
                c_sism_slu_tsl.SelectedIndex = 0
            Case Is = NTC08.TipoSLUSismico.SLC
                c_sism_slu_tsl.SelectedIndex = 1
            Case Else
                c_sism_slu_tsl.SelectedIndex = -1
        End Select
        c_sism_slu_tsl.EndUpdate()

        'SLU - accelerazione su suolo di tipo A
        c_sism_slu_ag.NumGrandezza = New UMisGrandezza(String.Empty, _
                    UMis.Dimensione.Accelerazione, UMis.TipoDimensione.TipoGenerico, 1.0)
        ' The stored acceleration is rounded to 4 decimals and then converted with
        ' UMis.ConvertiAccelerazione from RapportoAccelGravita to Gg; RecuperaAgSLU applies the
        ' reverse pair. Rounding happens before conversion on both sides: for example, a stored
        ' 0.123456 becomes 0.1235 before it is converted.
        c_sism_slu_ag.NumIndiceUnita = UMis.UnitaAccelerazione.RapportoAccelGravita
        c_sism_slu_ag.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        c_sism_slu_ag.NumValore = _
                UMis.ConvertiAccelerazione(Math.Round(g_db.no2_n08_sism_slu_ag, 4), UMis.UnitaAccelerazione.RapportoAccelGravita, _
                            UMis.UnitaAccelerazione.Gg)

        'SLU - massimo fattore di ampliamento
        c_sism_slu_f0.NumGrandezza = New UMisGrandezza(String.Empty, _
                            UMis.Dimensione.Adimensionale, UMis.TipoDimensione.TipoGenerico, 1.0)
        c_sism_slu_f0.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        ' F0 is dimensionless and is copied as stored. It is rounded to 4 decimals only when read
        ' back through RecuperaFoSLU.
        c_sism_slu_f0.NumValore = g_db.no2_n08_sism_slu_f0

        'SLE - tipo progetto sismico
        c_sism_sle_tsl.BeginUpdate()
        c_sism_sle_tsl.Items.Clear()
        c_sism_sle_tsl.Items.Add("SLO: Stato Limite di Operatività")
        c_sism_sle_tsl.Items.Add("SLD: Stato Limite di Danno")
        ' SLO is index 0 and SLD index 1, the order RecuperaTipoSLE and both import handlers
        ' depend on.
        Select Case g_db.no2_n08_sism_sle_tsl
            Case Is = NTC08.TipoSLESismico.SLO
                c_sism_sle_tsl.SelectedIndex = 0
            Case Is = NTC08.TipoSLESismico.SLD
                c_sism_sle_tsl.SelectedIndex = 1
            Case Else
                c_sism_sle_tsl.SelectedIndex = -1
        End Select
        c_sism_sle_tsl.EndUpdate()

        'SLE - accelerazione su suolo di tipo A
        c_sism_sle_ag.NumGrandezza = New UMisGrandezza(String.Empty, _
                    UMis.Dimensione.Accelerazione, UMis.TipoDimensione.TipoGenerico, 1.0)
        ' Same rounding and unit handling as the SLU acceleration above; the value is read back by
        ' RecuperaAgSLE.
        c_sism_sle_ag.NumIndiceUnita = UMis.UnitaAccelerazione.RapportoAccelGravita
        c_sism_sle_ag.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        c_sism_sle_ag.NumValore = _
                UMis.ConvertiAccelerazione(Math.Round(g_db.no2_n08_sism_sle_ag, 4), UMis.UnitaAccelerazione.RapportoAccelGravita, _
                        UMis.UnitaAccelerazione.Gg)

        'SLE - massimo fattore di ampliamento
        c_sism_sle_f0.NumGrandezza = New UMisGrandezza(String.Empty, _
                            UMis.Dimensione.Adimensionale, UMis.TipoDimensione.TipoGenerico, 1.0)
        c_sism_sle_f0.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        c_sism_sle_f0.NumValore = g_db.no2_n08_sism_sle_f0

        'Categoria topografica
        c_sism_ct.BeginUpdate()
        c_sism_ct.Items.Clear()
        c_sism_ct.Items.Add("Categoria T1")
        c_sism_ct.Items.Add("Categoria T2")
        c_sism_ct.Items.Add("Categoria T3")
        c_sism_ct.Items.Add("Categoria T4")
        ' Four topographic categories, T1 to T4, sit at indices 0 to 3. RecuperaCT inverts this
        ' mapping, and AggiornaDatiDerivati reads it for both site accelerations.
        Select Case g_db.no2_n08_sism_ct
            Case Is = NTC08.CategoriaTopografica.T1
                c_sism_ct.SelectedIndex = 0
            Case Is = NTC08.CategoriaTopografica.T2
                c_sism_ct.SelectedIndex = 1
            Case Is = NTC08.CategoriaTopografica.T3
                c_sism_ct.SelectedIndex = 2
            Case Is = NTC08.CategoriaTopografica.T4
                c_sism_ct.SelectedIndex = 3
            Case Else
                c_sism_ct.SelectedIndex = -1
        End Select
        c_sism_ct.EndUpdate()

        'Categoria sottosuolo
        c_sism_cs.BeginUpdate()
        c_sism_cs.Items.Clear()
        c_sism_cs.Items.Add("Categoria A")
        c_sism_cs.Items.Add("Categoria B")
        c_sism_cs.Items.Add("Categoria C")
        c_sism_cs.Items.Add("Categoria D")
        c_sism_cs.Items.Add("Categoria E")
        c_sism_cs.Items.Add("Categoria S1")
        c_sism_cs.Items.Add("Categoria S2")
        ' Seven subsoil categories sit at indices 0 to 6: A to E, then S1 and S2. RecuperaCS must
        ' use the same positions.
        Select Case g_db.no2_n08_sism_cs
            Case Is = NTC08.CategoriaSottosuolo.SA
                c_sism_cs.SelectedIndex = 0
            Case Is = NTC08.CategoriaSottosuolo.SB
                c_sism_cs.SelectedIndex = 1
            Case Is = NTC08.CategoriaSottosuolo.SC
                c_sism_cs.SelectedIndex = 2
            Case Is = NTC08.CategoriaSottosuolo.SD
                c_sism_cs.SelectedIndex = 3
            Case Is = NTC08.CategoriaSottosuolo.SE
                c_sism_cs.SelectedIndex = 4
            Case Is = NTC08.CategoriaSottosuolo.S1
                c_sism_cs.SelectedIndex = 5
            Case Is = NTC08.CategoriaSottosuolo.S2
                c_sism_cs.SelectedIndex = 6
            Case Else
                c_sism_cs.SelectedIndex = -1
        End Select
        ' After this combo, every input of AggiornaDatiDerivati is filled (both categories, plus
        ' F0 and ag for each limit state), so the derived accelerations can be computed next. The
        ' call cannot move above this point.
        c_sism_cs.EndUpdate()

        'Ampliaz. locale - categoria topgr sottosuolo
        AggiornaDatiDerivati()

        '-- Liquefazione --
        c_sism_mv.NumGrandezza = New UMisGrandezza(String.Empty, _
                    UMis.Dimensione.Adimensionale, UMis.TipoDimensione.TipoGenerico, 1.0)
        c_sism_mv.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        ' c_sism_mv holds the field no2_n08_sism_mw. It and the liquefaction safety factor are
        ' plain numbers with no conversion.
        c_sism_mv.NumValore = g_db.no2_n08_sism_mw
        c_sism_fsl.NumGrandezza = New UMisGrandezza(String.Empty, _
                    UMis.Dimensione.Adimensionale, UMis.TipoDimensione.TipoGenerico, 1.0)
        c_sism_fsl.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        c_sism_fsl.NumValore = g_db.no2_n08_sism_fsl

    End Sub

    ''' <summary>
    ''' Copies the controls back into g_db, reversing CoefLeggi's mapping. Radio pairs become one of
    ''' two enum values, and empty combos become NonDefinita or NonDefinito. The two pile-choice
    ''' combos store their raw index. Seismic values go through the Recupera functions, so rounding
    ''' and unit conversion match what AggiornaDatiDerivati used. Only the OK button calls it.
    ''' </summary>
    Private Sub CoefScrivi()
        '-- Opzioni generali --

        'Tipo di analisi
        If c_meta_1.Checked Then
            ' When c_meta_1 is unchecked the value stored is always SoloSLEaiSoliPali.
            g_db.no2_n08_meta = TipoAnalisiNTC08.SLUeSLEaiSoliPali
        Else
            g_db.no2_n08_meta = TipoAnalisiNTC08.SoloSLEaiSoliPali
        End If

        'Tipo di approccio
        If c_appr_1.Checked Then
            ' A stored approach other than Approccio1 loads as c_appr_2 and is saved as
            ' Approccio2.
            g_db.no2_n08_appr = ApproccioNTC08.Approccio1
        Else
            g_db.no2_n08_appr = ApproccioNTC08.Approccio2
        End If

        '-- Coefficienti --

        'Coefficienti parziali
        g_db.no3_ntc08_leggi_coef(c_tab_c6p2pI.TabDati)
        ' Each grid's TabDati is read back with no3_ntc08_leggi_coef, the counterpart of the
        ' no3_ntc08_scrivi_coef calls in CoefLeggi.
        g_db.no3_ntc08_leggi_coef(c_tab_c6p2pII.TabDati)
        g_db.no3_ntc08_leggi_coef(c_tab_c6p4pII.TabDati)
        g_db.no3_ntc08_leggi_coef(c_tab_c6p4pIV.TabDati)
        g_db.no3_ntc08_leggi_coef(c_tab_c6p4pVI.TabDati)

        'Coefficienti ancoraggi (GEO)
        g_db.no3_ntc08_leggi_coef(c_tab_c6p6pI.TabDati)
        g_db.no3_ntc08_leggi_coef(c_tab_c6p6pIII.TabDati)

        'Condizioni ambientali
        Select Case c_amb_con.SelectedIndex
            Case 0
                g_db.no2_n08_amb_con = NTC08.CondizioniAmbientali.CoAmOrdinarie
            Case 1
                g_db.no2_n08_amb_con = NTC08.CondizioniAmbientali.CoAmAggressive
            Case 2
                g_db.no2_n08_amb_con = NTC08.CondizioniAmbientali.CoAmMoltoAggressive
            Case Else
                ' No selection (index -1) stores NonDefinita, which CoefLeggi turns back into an
                ' empty combo.
                g_db.no2_n08_amb_con = NTC08.CondizioniAmbientali.NonDefinita
        End Select

        'Scelta coefficienti pali
        g_db.no2_n08_csi_mic = c_csi_mic.SelectedIndex
        ' Raw indices are stored, so -1 is saved when nothing is selected and reloads as no
        ' selection.
        g_db.no2_n08_csi_avv = c_csi_avv.SelectedIndex

        'Perc. armat.
        g_db.no2_n08_arm_pmals0a = c_arm_pmals0a.Checked
        g_db.no2_n08_arm_pmals0 = c_arm_pmals0.Value
        g_db.no2_n08_arm_pmals1a = c_arm_pmals1a.Checked
        g_db.no2_n08_arm_pmals1n = c_arm_pmals1n.Value
        g_db.no2_n08_arm_pmals1 = c_arm_pmals1.Value
        g_db.no2_n08_mat_lelas = c_mat_lelas.Checked

        'Parametri gometrici e ambientali per ancoraggio
        g_db.no2_n08_anc_ndmin = c_anc_ndmin.NumValore
        g_db.no2_n08_anc_lamin = c_anc_lamin.NumValore
        g_db.no2_n08_anc_cmbd = c_anc_cmbd.NumValore

        '-- Parametri spettrali --

        'Localita'
        g_db.no2_n08_sism_loc = c_sism_loc.Text

        'Longitudine
        g_db.no2_n08_sism_lon = c_sism_lon.NumValore

        'Latitudine
        g_db.no2_n08_sism_lat = c_sism_lat.NumValore

        'Vita nominale
        g_db.no2_n08_sism_vn = _
                UMis.ConvertiTempo(c_sism_vn.NumValore, UMis.UnitaTempo.Giorni, UMis.UnitaTempo.anni)

        'Classe d'uso
        Select Case c_sism_cu.SelectedIndex
            Case 0
                g_db.no2_n08_sism_cu = NTC08.ClasseDUso.ClI
            Case 1
                g_db.no2_n08_sism_cu = NTC08.ClasseDUso.ClII
            Case 2
                g_db.no2_n08_sism_cu = NTC08.ClasseDUso.ClIII
            Case 3
                g_db.no2_n08_sism_cu = NTC08.ClasseDUso.ClIV
            Case Else
                ' Index -1, or any position without a case, stores NonDefinita.
                g_db.no2_n08_sism_cu = NTC08.ClasseDUso.NonDefinita
        End Select

        'Categoria topografica
        g_db.no2_n08_sism_ct = RecuperaCT()

        'Categoria sottosuolo
        g_db.no2_n08_sism_cs = RecuperaCS()

        'SLU - tipo progetto sismico
        g_db.no2_n08_sism_slu_tsl = RecuperaTipoSLU()

        'SLU - accelerazione su suolo di tipo A
        g_db.no2_n08_sism_slu_ag = RecuperaAgSLU()

        'SLU - massimo fattore di ampliamento
        g_db.no2_n08_sism_slu_f0 = RecuperaFoSLU()

        'SLE - tipo progetto sismico
        g_db.no2_n08_sism_sle_tsl = RecuperaTipoSLE()

        'SLE - accelerazione su suolo di tipo A
        g_db.no2_n08_sism_sle_ag = RecuperaAgSLE()

        'SLE - massimo fattore di ampliamento
        g_db.no2_n08_sism_sle_f0 = RecuperaFoSLE()

        'Liquefazione
        g_db.no2_n08_sism_mw = c_sism_mv.NumValore
        g_db.no2_n08_sism_fsl = c_sism_fsl.NumValore

    End Sub

    ''' <summary>
    ''' Maps the subsoil combo position to its enum: 0 to 6 give SA, SB, SC, SD, SE, S1 and S2, in
    ''' the order CoefLeggi added the items. No selection gives NonDefinita. It reads the live
    ''' control, so AggiornaDatiDerivati sees unsaved edits.
    ''' </summary>
    Private Function RecuperaCS() As NTC08.CategoriaSottosuolo
        Select Case c_sism_cs.SelectedIndex
            Case 0
                Return NTC08.CategoriaSottosuolo.SA
            Case 1
                Return NTC08.CategoriaSottosuolo.SB
            Case 2
                Return NTC08.CategoriaSottosuolo.SC
            Case 3
                Return NTC08.CategoriaSottosuolo.SD
            Case 4
                Return NTC08.CategoriaSottosuolo.SE
            Case 5
                Return NTC08.CategoriaSottosuolo.S1
            Case 6
                Return NTC08.CategoriaSottosuolo.S2
            Case Else
                Return NTC08.CategoriaSottosuolo.NonDefinita
        End Select
    End Function

    ''' <summary>
    ''' Maps topographic positions 0 to 3 to T1 through T4 and no selection to NonDefinita,
    ''' mirroring the Select Case in CoefLeggi.
    ''' </summary>
    Private Function RecuperaCT() As NTC08.CategoriaTopografica
        Select Case c_sism_ct.SelectedIndex
            Case 0
                Return NTC08.CategoriaTopografica.T1
            Case 1
                Return NTC08.CategoriaTopografica.T2
            Case 2
                Return NTC08.CategoriaTopografica.T3
            Case 3
                Return NTC08.CategoriaTopografica.T4
            Case Else
                Return NTC08.CategoriaTopografica.NonDefinita
        End Select
    End Function

    ''' <summary>
    ''' Index 0 is SLV and 1 is SLC, as added in CoefLeggi. An empty combo returns NonDefinito,
    ''' which CoefScrivi then stores.
    ''' </summary>
    Private Function RecuperaTipoSLU() As NTC08.TipoSLUSismico
        Select Case c_sism_slu_tsl.SelectedIndex
            Case 0
                Return NTC08.TipoSLUSismico.SLV
            Case 1
                Return NTC08.TipoSLUSismico.SLC
            Case Else
                Return NTC08.TipoSLUSismico.NonDefinito
        End Select
    End Function

    ''' <summary>
    ''' Index 0 is SLO and 1 is SLD; any other index gives NonDefinito.
    ''' </summary>
    Private Function RecuperaTipoSLE() As NTC08.TipoSLESismico
        Select Case c_sism_sle_tsl.SelectedIndex
            Case 0
                Return NTC08.TipoSLESismico.SLO
            Case 1
                Return NTC08.TipoSLESismico.SLD
            Case Else
                Return NTC08.TipoSLESismico.NonDefinito
        End Select
    End Function

    ''' <summary>
    ''' Rounds the displayed SLU acceleration to 4 decimals, then converts it from Gg to
    ''' RapportoAccelGravita. This converted value is what g_db stores and what
    ''' NTC08.AccelerazioneAmaxCap7p11 receives. For example, a control value of 0.123456 is rounded
    ''' to 0.1235 before conversion.
    ''' </summary>
    Private Function RecuperaAgSLU() As Double
        Return UMis.ConvertiAccelerazione(Math.Round(c_sism_slu_ag.NumValore, 4), _
                        UMis.UnitaAccelerazione.Gg, UMis.UnitaAccelerazione.RapportoAccelGravita)
    End Function

    ''' <summary>
    ''' Returns the SLU F0 rounded to 4 decimals, with no unit conversion. It is used both for
    ''' saving and for the derived acceleration.
    ''' </summary>
    Private Function RecuperaFoSLU() As Double
        Return Math.Round(c_sism_slu_f0.NumValore, 4)
    End Function

    ''' <summary>
    ''' SLE counterpart of RecuperaAgSLU, with the same rounding before conversion.
    ''' </summary>
    Private Function RecuperaAgSLE() As Double
        Return UMis.ConvertiAccelerazione(Math.Round(c_sism_sle_ag.NumValore, 4), _
                        UMis.UnitaAccelerazione.Gg, UMis.UnitaAccelerazione.RapportoAccelGravita)
    End Function

    ''' <summary>
    ''' SLE counterpart of RecuperaFoSLU.
    ''' </summary>
    Private Function RecuperaFoSLE() As Double
        Return Math.Round(c_sism_sle_f0.NumValore, 4)
    End Function

    ''' <summary>
    ''' Recomputes the two read-only site accelerations from the current controls, not from g_db.
    ''' For each limit state it passes RecuperaCT, RecuperaCS and that state's F0 and ag to
    ''' NTC08.AccelerazioneAmaxCap7p11. The result is rounded to 4 decimals and converted from
    ''' RapportoAccelGravita to Gg for display. Quantity, unit and read-only state are set on every
    ''' call, so the method works whether or not CoefLeggi ran before.
    ''' </summary>
    Private Sub AggiornaDatiDerivati()
        'Amplific. max. acc. al sito - SLU
        c_sism_slu_agmax.NumGrandezza = New UMisGrandezza(String.Empty, _
                        UMis.Dimensione.Accelerazione, UMis.TipoDimensione.TipoGenerico, 1.0)
        c_sism_slu_agmax.NumIndiceUnita = UMis.UnitaAccelerazione.RapportoAccelGravita
        c_sism_slu_agmax.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        ' Marked read-only because its value is set only by this method.
        c_sism_slu_agmax.NumReadOnly = True
        c_sism_slu_agmax.NumValore = _
                UMis.ConvertiAccelerazione(Math.Round(NTC08.AccelerazioneAmaxCap7p11( _
                                    RecuperaCT, RecuperaCS, RecuperaFoSLU, RecuperaAgSLU), 4), _
                                    UMis.UnitaAccelerazione.RapportoAccelGravita, UMis.UnitaAccelerazione.Gg)

        'Amplific. max. acc. al sito - SLE
        c_sism_sle_agmax.NumGrandezza = New UMisGrandezza(String.Empty, _
                    UMis.Dimensione.Accelerazione, UMis.TipoDimensione.TipoGenerico, 1.0)
        c_sism_sle_agmax.NumIndiceUnita = UMis.UnitaAccelerazione.RapportoAccelGravita
        c_sism_sle_agmax.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
        c_sism_sle_agmax.NumReadOnly = True
        ' The SLE field uses the same two categories with the SLE F0 and ag, so the two results
        ' differ only through those inputs.
        c_sism_sle_agmax.NumValore = _
                UMis.ConvertiAccelerazione(Math.Round(NTC08.AccelerazioneAmaxCap7p11( _
                                RecuperaCT, RecuperaCS, RecuperaFoSLE, RecuperaAgSLE), 4), _
                            UMis.UnitaAccelerazione.RapportoAccelGravita, UMis.UnitaAccelerazione.Gg)

    End Sub

#End Region

    ''' <summary>
    ''' Runs on every tab switch to keep the two coefficient buttons enabled only where
    ''' c_bt_uni_Click and c_bt_def_Click have grids to act on. The constructor applies the same
    ''' test for the starting tab.
    ''' </summary>
    Private Sub c_tab_SelectedIndexChanged(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles c_tab.SelectedIndexChanged
        If c_tab.SelectedTab Is c_tab_coe OrElse c_tab.SelectedTab Is c_tab_anc Then
            c_bt_def.Enabled = True
            c_bt_uni.Enabled = True
        Else
            c_bt_def.Enabled = False
            c_bt_uni.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the seismic fields from struttur.str in g_dp.DirLavoro through p_leggi3D.LegStr, which
    ''' reports through nerr. When nerr is still 0 after the call, the message is shown and no field
    ''' changes; otherwise each field is overwritten. The final AggiornaDatiDerivati call makes the
    ''' derived values reflect the complete imported set.
    ''' </summary>
    Private Sub c_sism_imp_dolmen_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles c_sism_imp_dolmen.Click
        '--- Importa i dati dalla struttura di DolmenWin ---

        Dim nerr As Integer = 0
        Dim strutture3d As New p_leggi3D.LegStr

        'Leggi struttura di DolmenWin
        strutture3d.legstr(g_dp.DirLavoro, "struttur.str", nerr, 1, 0)
        If nerr = 0 Then
            MessageBox.Show("Impossibile leggere i dati sismici di DolmenWin.", _
                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return
        End If

        'Parametri spettrali
        c_sism_loc.Text = strutture3d.m3d_s8_localita
        c_sism_lon.NumValore = strutture3d.m3d_s8_longitudine
        c_sism_lat.NumValore = strutture3d.m3d_s8_latitudine
        c_sism_vn.NumValore = UMis.ConvertiTempo(strutture3d.m3d_s8_VN, UMis.UnitaTempo.anni, UMis.UnitaTempo.Giorni)
        ' The use class is not read from the file; it is always set to index 1, Classe II.
        c_sism_cu.SelectedIndex = 1
        ' The design value picks the SLU combo: 10 selects index 0 (SLV), 5 selects index 1 (SLC),
        ' and any other value clears the selection.
        If strutture3d.m3d_s8_PVRprogetto = 10 Then
            c_sism_slu_tsl.SelectedIndex = 0
        ElseIf strutture3d.m3d_s8_PVRprogetto = 5 Then
            c_sism_slu_tsl.SelectedIndex = 1
        Else
            c_sism_slu_tsl.SelectedIndex = -1
        End If
        ' The file's acceleration is converted from ms to Gg and rounded to 2 decimals. The other
        ' paths in this dialog round to 4 decimals before converting.
        c_sism_slu_ag.NumValore = Math.Round(UMis.ConvertiAccelerazione( _
                        strutture3d.m3d_s8_ag_progetto, UMis.UnitaAccelerazione.ms, _
                        UMis.UnitaAccelerazione.Gg), 2)
        c_sism_slu_f0.NumValore = strutture3d.m3d_s8_F0_progetto
        ' The service value picks the SLE combo: 81 selects index 0 (SLO), 63 selects index 1
        ' (SLD), and any other value clears it.
        If strutture3d.m3d_s8_PVResercizio = 81 Then
            c_sism_sle_tsl.SelectedIndex = 0
        ElseIf strutture3d.m3d_s8_PVResercizio = 63 Then
            c_sism_sle_tsl.SelectedIndex = 1
        Else
            c_sism_sle_tsl.SelectedIndex = -1
        End If
        c_sism_sle_ag.NumValore = Math.Round(UMis.ConvertiAccelerazione( _
                        strutture3d.m3d_s8_ag_esercizio, UMis.UnitaAccelerazione.ms, _
                        UMis.UnitaAccelerazione.Gg), 2)
        c_sism_sle_f0.NumValore = strutture3d.m3d_s8_F0_esercizio
        AggiornaDatiDerivati()

    End Sub

    ''' <summary>
    ''' Hands the current seismic inputs to the spectral-parameter window dlg3 and copies its
    ''' results back only if it returns OK. Enum-to-index mappings are the same as in CoefLeggi and
    ''' CoefScrivi. Nominal life crosses with the same ConvertiTempo unit pair used for g_db, and
    ''' accelerations with the same 4-decimal rounding and RapportoAccelGravita to Gg conversion.
    ''' </summary>
    Private Sub c_sism_auto_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles c_sism_auto.Click
        '--- Richiama finestra di Dolmen ---

        Dim dlg3 As New OmniaIS.EstFrmDolmenNTC08ParSpeRet

        ' An empty location turns off location use in the window and sends an empty name.
        ' Otherwise the text is sent and location use is enabled.
        If String.IsNullOrEmpty(c_sism_loc.Text) Then
            dlg3.SpeUsaLocalita = False
            dlg3.SpeLocalita = String.Empty
        Else
            dlg3.SpeUsaLocalita = True
            dlg3.SpeLocalita = c_sism_loc.Text
        End If
        dlg3.SpeLongitudine = c_sism_lon.NumValore
        dlg3.SpeLatitudine = c_sism_lat.NumValore
        dlg3.SpeVitaNominale = UMis.ConvertiTempo(c_sism_vn.NumValore, UMis.UnitaTempo.Giorni, UMis.UnitaTempo.anni)
        Select Case c_sism_cu.SelectedIndex
            Case 0
                dlg3.SpeClasseDUso = NTC08.ClasseDUso.ClI
            Case 1
                dlg3.SpeClasseDUso = NTC08.ClasseDUso.ClII
            Case 2
                dlg3.SpeClasseDUso = NTC08.ClasseDUso.ClIII
            Case 3
                dlg3.SpeClasseDUso = NTC08.ClasseDUso.ClIV
            Case Else
                dlg3.SpeClasseDUso = NTC08.ClasseDUso.NonDefinita
        End Select
        Select Case c_sism_slu_tsl.SelectedIndex
            Case 0
                dlg3.SpeSLUTipo = NTC08.TipoSLUSismico.SLV
            Case 1
                dlg3.SpeSLUTipo = NTC08.TipoSLUSismico.SLC
            Case Else
                dlg3.SpeSLUTipo = NTC08.TipoSLUSismico.NonDefinito
        End Select
        Select Case c_sism_sle_tsl.SelectedIndex
            Case 0
                dlg3.SpeSLETipo = NTC08.TipoSLESismico.SLO
            Case 1
                dlg3.SpeSLETipo = NTC08.TipoSLESismico.SLD
            Case Else
                dlg3.SpeSLETipo = NTC08.TipoSLESismico.NonDefinito
        End Select
        ' Cancel leaves every field as it was. On OK the location flag is honoured too, clearing
        ' c_sism_loc when the window reports no location in use.
        If dlg3.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If dlg3.SpeUsaLocalita Then
                c_sism_loc.Text = dlg3.SpeLocalita
            Else
                c_sism_loc.Text = String.Empty
            End If
            c_sism_lon.NumValore = dlg3.SpeLongitudine
            c_sism_lat.NumValore = dlg3.SpeLatitudine
            c_sism_vn.NumValore = UMis.ConvertiTempo(dlg3.SpeVitaNominale, UMis.UnitaTempo.anni, UMis.UnitaTempo.Giorni)
            Select Case dlg3.SpeClasseDUso
                Case Is = NTC08.ClasseDUso.ClI
                    c_sism_cu.SelectedIndex = 0
                Case Is = NTC08.ClasseDUso.ClII
                    c_sism_cu.SelectedIndex = 1
                Case Is = NTC08.ClasseDUso.ClIII
                    c_sism_cu.SelectedIndex = 2
                Case Is = NTC08.ClasseDUso.ClIV
                    c_sism_cu.SelectedIndex = 3
                Case Else
                    c_sism_cu.SelectedIndex = -1
            End Select
            Select Case dlg3.SpeSLUTipo
                Case Is = NTC08.TipoSLUSismico.SLV
                    c_sism_slu_tsl.SelectedIndex = 0
                Case Is = NTC08.TipoSLUSismico.SLC
                    c_sism_slu_tsl.SelectedIndex = 1
                Case Else
                    c_sism_slu_tsl.SelectedIndex = -1
            End Select
            ' ag and F0 come from SpeSLUDati, rounded to 4 decimals as in CoefLeggi.
            c_sism_slu_ag.NumValore = UMis.ConvertiAccelerazione( _
                    Math.Round(dlg3.SpeSLUDati.Ag, 4), UMis.UnitaAccelerazione.RapportoAccelGravita, UMis.UnitaAccelerazione.Gg)
            c_sism_slu_f0.NumValore = Math.Round(dlg3.SpeSLUDati.F0, 4)
            Select Case dlg3.SpeSLETipo
                Case Is = NTC08.TipoSLESismico.SLO
                    c_sism_sle_tsl.SelectedIndex = 0
                Case Is = NTC08.TipoSLESismico.SLD
                    c_sism_sle_tsl.SelectedIndex = 1
                Case Else
                    c_sism_sle_tsl.SelectedIndex = -1
            End Select
            c_sism_sle_ag.NumValore = UMis.ConvertiAccelerazione( _
                    Math.Round(dlg3.SpeSLEDati.Ag, 4), UMis.UnitaAccelerazione.RapportoAccelGravita, UMis.UnitaAccelerazione.Gg)
            c_sism_sle_f0.NumValore = Math.Round(dlg3.SpeSLEDati.F0, 4)
            ' Called explicitly so the derived fields match the new inputs, whichever change
            ' events the assignments above raised.
            AggiornaDatiDerivati()
        End If

    End Sub

    ''' <summary>
    ''' Every seismic change handler shares this pattern. It returns while m_DisattivaEvento is set
    ''' (form loading or a recalculation already running); otherwise it sets the flag, runs
    ''' AggiornaDatiDerivati and clears it, so events raised by the refresh do not recurse. If
    ''' AggiornaDatiDerivati throws, the flag stays True and later edits skip recalculation.
    ''' </summary>
    Private Sub c_sism_loc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_loc.TextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Longitude is not among AggiornaDatiDerivati's inputs, so this recalculation repeats the
    ''' previous result.
    ''' </summary>
    Private Sub c_sism_lon_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_lon.ISNumTextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Latitude, like longitude, is not read by AggiornaDatiDerivati.
    ''' </summary>
    Private Sub c_sism_lat_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_lat.ISNumTextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Nominal life is not read by AggiornaDatiDerivati either.
    ''' </summary>
    Private Sub c_sism_vn_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_vn.ISNumTextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The use class does not enter the derived accelerations.
    ''' </summary>
    Private Sub c_sism_cu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_cu.SelectedIndexChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The SLU limit-state choice is not an input of AggiornaDatiDerivati; only the categories, F0
    ''' and ag are.
    ''' </summary>
    Private Sub c_sism_slu_tsl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_slu_tsl.SelectedIndexChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The SLU ag reaches the calculation through RecuperaAgSLU and changes only c_sism_slu_agmax.
    ''' </summary>
    Private Sub c_sism_slu_ag_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_slu_ag.ISNumTextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The SLU F0 reaches the calculation through RecuperaFoSLU.
    ''' </summary>
    Private Sub c_sism_slu_f0_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_slu_f0.ISNumTextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' As with SLU, the SLE limit-state choice does not enter the calculation.
    ''' </summary>
    Private Sub c_sism_sle_tsl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_sle_tsl.SelectedIndexChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The SLE ag feeds only c_sism_sle_agmax.
    ''' </summary>
    Private Sub c_sism_sle_ag_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_sle_ag.ISNumTextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sism_sle_f0_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_sle_f0.ISNumTextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The topographic category is read for both limit states, so this refreshes both derived
    ''' fields.
    ''' </summary>
    Private Sub c_sism_ct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_ct.SelectedIndexChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The subsoil category likewise feeds both derived fields.
    ''' </summary>
    Private Sub c_sism_cs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sism_cs.SelectedIndexChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True
        AggiornaDatiDerivati()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Sets every coefficient on the visible tab to its unit value with
    ''' TabDati.ImpostaValoriUnitari, then redraws each grid. Grids on the other tab are untouched.
    ''' The grids are copied into g_db by CoefScrivi when OK is pressed.
    ''' </summary>
    Private Sub c_bt_uni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_uni.Click
        If c_tab.SelectedTab Is c_tab_coe Then

            'Coefficienti parziali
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

            'Coefficienti ancoraggi (GEO)
            c_tab_c6p6pI.TabDati.ImpostaValoriUnitari()
            c_tab_c6p6pI.TabAggiorna()
            c_tab_c6p6pIII.TabDati.ImpostaValoriUnitari()
            c_tab_c6p6pIII.TabAggiorna()

        End If
    End Sub

    ''' <summary>
    ''' Same structure as c_bt_uni_Click, but restores predefined values with
    ''' ImpostaValoriPredefiniti. On any tab other than the two coefficient tabs the click does
    ''' nothing.
    ''' </summary>
    Private Sub c_bt_def_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_def.Click
        If c_tab.SelectedTab Is c_tab_coe Then

            'Coefficienti parziali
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

            'Coefficienti ancoraggi (GEO)
            c_tab_c6p6pI.TabDati.ImpostaValoriPredefiniti()
            c_tab_c6p6pI.TabAggiorna()
            c_tab_c6p6pIII.TabDati.ImpostaValoriPredefiniti()
            c_tab_c6p6pIII.TabAggiorna()

        End If
    End Sub

    ''' <summary>
    ''' CoefScrivi runs before DialogResult is set, so the caller sees OK only after the controls
    ''' have been copied into g_db.
    ''' </summary>
    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        CoefScrivi()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes with Cancel without calling CoefScrivi, so edits in the controls are not copied back
    ''' by this dialog.
    ''' </summary>
    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
