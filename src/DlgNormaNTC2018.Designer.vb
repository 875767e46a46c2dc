Partial Class DlgNormaNTC2018
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgNormaNTC2018))
        Me.c_bt_canc = New System.Windows.Forms.Button()
        Me.c_bt_ok = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.c_tab_c6p2pI = New OmniaIS.CtrNorNTC17gen18TabCap6p2pI()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.c_tab_c6p2pII = New OmniaIS.CtrNorNTC17gen18TabCap6p2pII()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.c_tab_c6p4pIV = New OmniaIS.CtrNorNTC17gen18TabCap6p4pIV()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.c_tab_c6p4pVI = New OmniaIS.CtrNorNTC17gen18TabCap6p4pVI()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.c_tab_c6p4pII = New OmniaIS.CtrNorNTC17gen18TabCap6p4pII()
        Me.c_tab = New System.Windows.Forms.TabControl()
        Me.c_tab_pri = New System.Windows.Forms.TabPage()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.c_fs_k4 = New OmniaIS.CtrNumero()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.c_fs_k3 = New OmniaIS.CtrNumero()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.c_fs_k2 = New OmniaIS.CtrNumero()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.c_fs_k1 = New OmniaIS.CtrNumero()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.c_fs_kt = New OmniaIS.CtrNumero()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.c_meta_2 = New System.Windows.Forms.RadioButton()
        Me.c_meta_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.c_anc_cmbd = New OmniaIS.CtrNumero()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.c_anc_lamin = New OmniaIS.CtrNumero()
        Me.c_anc_ndmin = New OmniaIS.CtrNumero()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.c_amb_con = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.c_tab_coe = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.c_csi_avv = New System.Windows.Forms.ComboBox()
        Me.c_csi_mic = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.c_tab_anc = New System.Windows.Forms.TabPage()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.c_tab_c6p6pI = New OmniaIS.CtrNorNTC17gen18TabCap6p6pI()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.c_tab_c6p6pIII = New OmniaIS.CtrNorNTC17gen18TabCap6p6pIII()
        Me.c_tab_sis = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.c_sism_fsl = New OmniaIS.CtrNumero()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.c_sism_mv = New OmniaIS.CtrNumero()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.c_sism_auto = New System.Windows.Forms.Button()
        Me.c_sism_imp_dolmen = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.c_sism_slu_f0 = New OmniaIS.CtrNumero()
        Me.c_sism_slu_ag = New OmniaIS.CtrNumero()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.c_sism_sle_f0 = New OmniaIS.CtrNumero()
        Me.c_sism_sle_ag = New OmniaIS.CtrNumero()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.c_sism_slu_tsl = New System.Windows.Forms.ComboBox()
        Me.c_sism_sle_tsl = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.c_sism_cu = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.c_sism_vn = New OmniaIS.CtrNumero()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.c_sism_lat = New OmniaIS.CtrNumero()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.c_sism_lon = New OmniaIS.CtrNumero()
        Me.c_sism_loc = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.c_arm_platp = New System.Windows.Forms.Panel()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.c_msr_coesra = New System.Windows.Forms.CheckBox()
        Me.c_msr_coesr = New System.Windows.Forms.NumericUpDown()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.c_vsr_coesra = New System.Windows.Forms.CheckBox()
        Me.c_vsr_coesr = New System.Windows.Forms.NumericUpDown()
        Me.c_mat_lelaszp = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.c_tcl_lims0a = New System.Windows.Forms.CheckBox()
        Me.c_tcl_lims0 = New System.Windows.Forms.NumericUpDown()
        Me.c_arm_pmats1a = New System.Windows.Forms.CheckBox()
        Me.c_arm_pmats1 = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.c_arm_pmals1n = New System.Windows.Forms.NumericUpDown()
        Me.c_arm_pmals1a = New System.Windows.Forms.CheckBox()
        Me.c_arm_pmals1 = New System.Windows.Forms.NumericUpDown()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.c_arm_dmats0 = New OmniaIS.CtrNumero()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.c_arm_dpmats0a = New System.Windows.Forms.CheckBox()
        Me.c_arm_pmats0 = New System.Windows.Forms.NumericUpDown()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.c_arm_pmals0a = New System.Windows.Forms.CheckBox()
        Me.c_mat_lelas = New System.Windows.Forms.CheckBox()
        Me.c_arm_pmals0 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.c_sism_sle_agmax = New OmniaIS.CtrNumero()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.c_sism_slu_agmax = New OmniaIS.CtrNumero()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.c_sism_ct = New System.Windows.Forms.ComboBox()
        Me.c_sism_cs = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.c_il = New System.Windows.Forms.ImageList(Me.components)
        Me.c_bt_def = New System.Windows.Forms.Button()
        Me.c_bt_uni = New System.Windows.Forms.Button()
        Me.c_nor_att = New System.Windows.Forms.CheckBox()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.c_tab.SuspendLayout()
        Me.c_tab_pri.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.c_tab_coe.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.c_tab_anc.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.c_tab_sis.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.c_arm_platp.SuspendLayout()
        CType(Me.c_msr_coesr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_vsr_coesr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_tcl_lims0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_arm_pmats1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_arm_pmals1n, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_arm_pmals1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_arm_pmats0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_arm_pmals0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox11.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(750, 468)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_canc.TabIndex = 12
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(669, 468)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 11
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.c_tab_c6p2pI)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(250, 214)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Tabella 6.2.I"
        '
        'c_tab_c6p2pI
        '
        Me.c_tab_c6p2pI.Location = New System.Drawing.Point(6, 19)
        Me.c_tab_c6p2pI.Name = "c_tab_c6p2pI"
        Me.c_tab_c6p2pI.Size = New System.Drawing.Size(236, 187)
        Me.c_tab_c6p2pI.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.c_tab_c6p2pII)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 227)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(187, 189)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Tabella 6.2.II"
        '
        'c_tab_c6p2pII
        '
        Me.c_tab_c6p2pII.Location = New System.Drawing.Point(6, 19)
        Me.c_tab_c6p2pII.Name = "c_tab_c6p2pII"
        Me.c_tab_c6p2pII.Size = New System.Drawing.Size(174, 161)
        Me.c_tab_c6p2pII.TabIndex = 1
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.c_tab_c6p4pIV)
        Me.GroupBox8.Location = New System.Drawing.Point(510, 6)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(283, 215)
        Me.GroupBox8.TabIndex = 11
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Tabella 6.4.IV"
        '
        'c_tab_c6p4pIV
        '
        Me.c_tab_c6p4pIV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tab_c6p4pIV.Location = New System.Drawing.Point(6, 19)
        Me.c_tab_c6p4pIV.Name = "c_tab_c6p4pIV"
        Me.c_tab_c6p4pIV.Size = New System.Drawing.Size(269, 190)
        Me.c_tab_c6p4pIV.TabIndex = 3
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.c_tab_c6p4pVI)
        Me.GroupBox7.Location = New System.Drawing.Point(259, 140)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(245, 81)
        Me.GroupBox7.TabIndex = 10
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Tabella 6.4.VI"
        '
        'c_tab_c6p4pVI
        '
        Me.c_tab_c6p4pVI.Location = New System.Drawing.Point(6, 19)
        Me.c_tab_c6p4pVI.Name = "c_tab_c6p4pVI"
        Me.c_tab_c6p4pVI.Size = New System.Drawing.Size(231, 54)
        Me.c_tab_c6p4pVI.TabIndex = 4
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.c_tab_c6p4pII)
        Me.GroupBox6.Location = New System.Drawing.Point(196, 227)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(597, 188)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Tabella 6.4.II"
        '
        'c_tab_c6p4pII
        '
        Me.c_tab_c6p4pII.Location = New System.Drawing.Point(6, 19)
        Me.c_tab_c6p4pII.Name = "c_tab_c6p4pII"
        Me.c_tab_c6p4pII.Size = New System.Drawing.Size(583, 161)
        Me.c_tab_c6p4pII.TabIndex = 2
        '
        'c_tab
        '
        Me.c_tab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tab.Controls.Add(Me.c_tab_pri)
        Me.c_tab.Controls.Add(Me.c_tab_coe)
        Me.c_tab.Controls.Add(Me.c_tab_anc)
        Me.c_tab.Controls.Add(Me.c_tab_sis)
        Me.c_tab.ImageList = Me.c_il
        Me.c_tab.Location = New System.Drawing.Point(12, 12)
        Me.c_tab.Name = "c_tab"
        Me.c_tab.SelectedIndex = 0
        Me.c_tab.Size = New System.Drawing.Size(813, 450)
        Me.c_tab.TabIndex = 14
        '
        'c_tab_pri
        '
        Me.c_tab_pri.Controls.Add(Me.GroupBox17)
        Me.c_tab_pri.Controls.Add(Me.GroupBox16)
        Me.c_tab_pri.Controls.Add(Me.GroupBox15)
        Me.c_tab_pri.Controls.Add(Me.GroupBox2)
        Me.c_tab_pri.ImageIndex = 0
        Me.c_tab_pri.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_pri.Name = "c_tab_pri"
        Me.c_tab_pri.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_pri.Size = New System.Drawing.Size(805, 423)
        Me.c_tab_pri.TabIndex = 4
        Me.c_tab_pri.Text = "Opzioni generali"
        Me.c_tab_pri.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Label38)
        Me.GroupBox17.Controls.Add(Me.c_fs_k4)
        Me.GroupBox17.Controls.Add(Me.Label37)
        Me.GroupBox17.Controls.Add(Me.c_fs_k3)
        Me.GroupBox17.Controls.Add(Me.Label36)
        Me.GroupBox17.Controls.Add(Me.c_fs_k2)
        Me.GroupBox17.Controls.Add(Me.Label35)
        Me.GroupBox17.Controls.Add(Me.c_fs_k1)
        Me.GroupBox17.Controls.Add(Me.Label34)
        Me.GroupBox17.Controls.Add(Me.c_fs_kt)
        Me.GroupBox17.Location = New System.Drawing.Point(372, 188)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(356, 151)
        Me.GroupBox17.TabIndex = 15
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "C.A. - Fessurazione"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(6, 127)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(78, 13)
        Me.Label38.TabIndex = 47
        Me.Label38.Text = "Coefficiente k4"
        '
        'c_fs_k4
        '
        Me.c_fs_k4.Location = New System.Drawing.Point(280, 123)
        Me.c_fs_k4.Name = "c_fs_k4"
        Me.c_fs_k4.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_fs_k4.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_fs_k4.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_fs_k4.Size = New System.Drawing.Size(70, 20)
        Me.c_fs_k4.TabIndex = 46
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 101)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(78, 13)
        Me.Label37.TabIndex = 45
        Me.Label37.Text = "Coefficiente k3"
        '
        'c_fs_k3
        '
        Me.c_fs_k3.Location = New System.Drawing.Point(280, 97)
        Me.c_fs_k3.Name = "c_fs_k3"
        Me.c_fs_k3.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_fs_k3.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_fs_k3.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_fs_k3.Size = New System.Drawing.Size(70, 20)
        Me.c_fs_k3.TabIndex = 44
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(6, 75)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(228, 13)
        Me.Label36.TabIndex = 43
        Me.Label36.Text = "Fattore dipendente dal tipo di sollecitazione, k2"
        '
        'c_fs_k2
        '
        Me.c_fs_k2.Location = New System.Drawing.Point(280, 71)
        Me.c_fs_k2.Name = "c_fs_k2"
        Me.c_fs_k2.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_fs_k2.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_fs_k2.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_fs_k2.Size = New System.Drawing.Size(70, 20)
        Me.c_fs_k2.TabIndex = 42
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(6, 49)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(189, 13)
        Me.Label35.TabIndex = 41
        Me.Label35.Text = "Fattore dipendente dal tipo di barre, k1"
        '
        'c_fs_k1
        '
        Me.c_fs_k1.Location = New System.Drawing.Point(280, 45)
        Me.c_fs_k1.Name = "c_fs_k1"
        Me.c_fs_k1.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_fs_k1.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_fs_k1.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_fs_k1.Size = New System.Drawing.Size(70, 20)
        Me.c_fs_k1.TabIndex = 40
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(6, 23)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(218, 13)
        Me.Label34.TabIndex = 39
        Me.Label34.Text = "Fattore dipendente dalla durata del carico, kt"
        '
        'c_fs_kt
        '
        Me.c_fs_kt.Location = New System.Drawing.Point(280, 19)
        Me.c_fs_kt.Name = "c_fs_kt"
        Me.c_fs_kt.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_fs_kt.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_fs_kt.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_fs_kt.Size = New System.Drawing.Size(70, 20)
        Me.c_fs_kt.TabIndex = 38
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label33)
        Me.GroupBox16.Controls.Add(Me.Label32)
        Me.GroupBox16.Controls.Add(Me.c_meta_2)
        Me.GroupBox16.Controls.Add(Me.c_meta_1)
        Me.GroupBox16.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(356, 199)
        Me.GroupBox16.TabIndex = 5
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Scelta del metodo di analisi"
        '
        'Label33
        '
        Me.Label33.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label33.AutoEllipsis = True
        Me.Label33.Location = New System.Drawing.Point(21, 126)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(329, 64)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = resources.GetString("Label33.Text")
        '
        'Label32
        '
        Me.Label32.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.AutoEllipsis = True
        Me.Label32.Location = New System.Drawing.Point(21, 39)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(329, 64)
        Me.Label32.TabIndex = 3
        Me.Label32.Text = resources.GetString("Label32.Text")
        '
        'c_meta_2
        '
        Me.c_meta_2.AutoSize = True
        Me.c_meta_2.Location = New System.Drawing.Point(6, 106)
        Me.c_meta_2.Name = "c_meta_2"
        Me.c_meta_2.Size = New System.Drawing.Size(257, 17)
        Me.c_meta_2.TabIndex = 2
        Me.c_meta_2.TabStop = True
        Me.c_meta_2.Text = "SLE Geotecnico ai soli pali (riduttori di cedimento)"
        Me.c_meta_2.UseVisualStyleBackColor = True
        '
        'c_meta_1
        '
        Me.c_meta_1.AutoSize = True
        Me.c_meta_1.Location = New System.Drawing.Point(6, 19)
        Me.c_meta_1.Name = "c_meta_1"
        Me.c_meta_1.Size = New System.Drawing.Size(126, 17)
        Me.c_meta_1.TabIndex = 1
        Me.c_meta_1.TabStop = True
        Me.c_meta_1.Text = "SLU e SLE ai soli pali"
        Me.c_meta_1.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Label30)
        Me.GroupBox15.Controls.Add(Me.Label29)
        Me.GroupBox15.Controls.Add(Me.Label28)
        Me.GroupBox15.Controls.Add(Me.c_anc_cmbd)
        Me.GroupBox15.Controls.Add(Me.Label26)
        Me.GroupBox15.Controls.Add(Me.Label25)
        Me.GroupBox15.Controls.Add(Me.c_anc_lamin)
        Me.GroupBox15.Controls.Add(Me.c_anc_ndmin)
        Me.GroupBox15.Location = New System.Drawing.Point(372, 71)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(356, 111)
        Me.GroupBox15.TabIndex = 14
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "C.A. - Ancoraggio barre longitudinali"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(237, 86)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(13, 13)
        Me.Label30.TabIndex = 41
        Me.Label30.Text = "="
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(312, 86)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(31, 13)
        Me.Label29.TabIndex = 40
        Me.Label29.Text = "× fbd"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 86)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(108, 13)
        Me.Label28.TabIndex = 39
        Me.Label28.Text = "Aderenza cls-acciaio:"
        '
        'c_anc_cmbd
        '
        Me.c_anc_cmbd.Location = New System.Drawing.Point(264, 82)
        Me.c_anc_cmbd.Name = "c_anc_cmbd"
        Me.c_anc_cmbd.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_anc_cmbd.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_anc_cmbd.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_anc_cmbd.Size = New System.Drawing.Size(42, 20)
        Me.c_anc_cmbd.TabIndex = 38
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 32)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(255, 13)
        Me.Label26.TabIndex = 37
        Me.Label26.Text = "Lunghezza minima ancoraggio, in numero di diametri:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 60)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(153, 13)
        Me.Label25.TabIndex = 36
        Me.Label25.Text = "Lunghezza minima ancoraggio:"
        '
        'c_anc_lamin
        '
        Me.c_anc_lamin.Location = New System.Drawing.Point(280, 56)
        Me.c_anc_lamin.Name = "c_anc_lamin"
        Me.c_anc_lamin.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_anc_lamin.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_anc_lamin.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_anc_lamin.Size = New System.Drawing.Size(70, 20)
        Me.c_anc_lamin.TabIndex = 35
        '
        'c_anc_ndmin
        '
        Me.c_anc_ndmin.Location = New System.Drawing.Point(280, 28)
        Me.c_anc_ndmin.Name = "c_anc_ndmin"
        Me.c_anc_ndmin.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_anc_ndmin.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_anc_ndmin.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_anc_ndmin.Size = New System.Drawing.Size(70, 20)
        Me.c_anc_ndmin.TabIndex = 30
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.c_amb_con)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(372, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(356, 59)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Condizioni ambientali [Tabella 4.1.III]"
        '
        'c_amb_con
        '
        Me.c_amb_con.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_amb_con.FormattingEnabled = True
        Me.c_amb_con.Location = New System.Drawing.Point(74, 19)
        Me.c_amb_con.Name = "c_amb_con"
        Me.c_amb_con.Size = New System.Drawing.Size(276, 21)
        Me.c_amb_con.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Classe:"
        '
        'c_tab_coe
        '
        Me.c_tab_coe.Controls.Add(Me.GroupBox4)
        Me.c_tab_coe.Controls.Add(Me.GroupBox6)
        Me.c_tab_coe.Controls.Add(Me.GroupBox3)
        Me.c_tab_coe.Controls.Add(Me.GroupBox7)
        Me.c_tab_coe.Controls.Add(Me.GroupBox5)
        Me.c_tab_coe.Controls.Add(Me.GroupBox8)
        Me.c_tab_coe.ImageIndex = 1
        Me.c_tab_coe.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_coe.Name = "c_tab_coe"
        Me.c_tab_coe.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_coe.Size = New System.Drawing.Size(805, 423)
        Me.c_tab_coe.TabIndex = 0
        Me.c_tab_coe.Text = "Coefficienti di sicurezza (Pali)"
        Me.c_tab_coe.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.c_csi_avv)
        Me.GroupBox3.Controls.Add(Me.c_csi_mic)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(259, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(245, 128)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Coefficienti di sicurezza per tipi di palo"
        '
        'c_csi_avv
        '
        Me.c_csi_avv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_csi_avv.FormattingEnabled = True
        Me.c_csi_avv.Location = New System.Drawing.Point(101, 84)
        Me.c_csi_avv.Name = "c_csi_avv"
        Me.c_csi_avv.Size = New System.Drawing.Size(138, 21)
        Me.c_csi_avv.TabIndex = 4
        '
        'c_csi_mic
        '
        Me.c_csi_mic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_csi_mic.FormattingEnabled = True
        Me.c_csi_mic.Location = New System.Drawing.Point(101, 57)
        Me.c_csi_mic.Name = "c_csi_mic"
        Me.c_csi_mic.Size = New System.Drawing.Size(138, 21)
        Me.c_csi_mic.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 87)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Pali avvitati"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Micropali"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(137, 26)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Per le tipologie non previste" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "opera le scelta seguente:"
        '
        'c_tab_anc
        '
        Me.c_tab_anc.Controls.Add(Me.GroupBox14)
        Me.c_tab_anc.Controls.Add(Me.GroupBox13)
        Me.c_tab_anc.ImageIndex = 2
        Me.c_tab_anc.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_anc.Name = "c_tab_anc"
        Me.c_tab_anc.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_anc.Size = New System.Drawing.Size(805, 423)
        Me.c_tab_anc.TabIndex = 2
        Me.c_tab_anc.Text = "Coefficienti di sicurezza (Ancoraggi)"
        Me.c_tab_anc.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.c_tab_c6p6pI)
        Me.GroupBox14.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(283, 104)
        Me.GroupBox14.TabIndex = 13
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Tabella 6.6.I"
        '
        'c_tab_c6p6pI
        '
        Me.c_tab_c6p6pI.Location = New System.Drawing.Point(6, 19)
        Me.c_tab_c6p6pI.Name = "c_tab_c6p6pI"
        Me.c_tab_c6p6pI.Size = New System.Drawing.Size(275, 80)
        Me.c_tab_c6p6pI.TabIndex = 4
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.c_tab_c6p6pIII)
        Me.GroupBox13.Location = New System.Drawing.Point(6, 116)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(283, 215)
        Me.GroupBox13.TabIndex = 12
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Tabella 6.6.III"
        '
        'c_tab_c6p6pIII
        '
        Me.c_tab_c6p6pIII.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tab_c6p6pIII.Location = New System.Drawing.Point(6, 19)
        Me.c_tab_c6p6pIII.Name = "c_tab_c6p6pIII"
        Me.c_tab_c6p6pIII.Size = New System.Drawing.Size(269, 190)
        Me.c_tab_c6p6pIII.TabIndex = 3
        '
        'c_tab_sis
        '
        Me.c_tab_sis.Controls.Add(Me.GroupBox12)
        Me.c_tab_sis.Controls.Add(Me.GroupBox10)
        Me.c_tab_sis.Controls.Add(Me.GroupBox9)
        Me.c_tab_sis.Controls.Add(Me.GroupBox11)
        Me.c_tab_sis.ImageIndex = 3
        Me.c_tab_sis.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_sis.Name = "c_tab_sis"
        Me.c_tab_sis.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_sis.Size = New System.Drawing.Size(805, 423)
        Me.c_tab_sis.TabIndex = 3
        Me.c_tab_sis.Text = "Sisma"
        Me.c_tab_sis.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label22)
        Me.GroupBox12.Controls.Add(Me.c_sism_fsl)
        Me.GroupBox12.Controls.Add(Me.Label21)
        Me.GroupBox12.Controls.Add(Me.c_sism_mv)
        Me.GroupBox12.Location = New System.Drawing.Point(443, 330)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(356, 87)
        Me.GroupBox12.TabIndex = 5
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Liquefazione [NTC18 7.11.3.4; EN 1998-5 4.1.4]"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 64)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(235, 13)
        Me.Label22.TabIndex = 36
        Me.Label22.Text = "Coefficiente di sicurezza sul rapporto CRR/CSR:"
        '
        'c_sism_fsl
        '
        Me.c_sism_fsl.Location = New System.Drawing.Point(280, 60)
        Me.c_sism_fsl.Name = "c_sism_fsl"
        Me.c_sism_fsl.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_sism_fsl.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_sism_fsl.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_sism_fsl.Size = New System.Drawing.Size(70, 20)
        Me.c_sism_fsl.TabIndex = 35
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 28)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(184, 26)
        Me.Label21.TabIndex = 34
        Me.Label21.Text = "Magnitudo momento (Mw) per verifica" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a liquefazione (calcolo di CRR):"
        '
        'c_sism_mv
        '
        Me.c_sism_mv.Location = New System.Drawing.Point(280, 32)
        Me.c_sism_mv.Name = "c_sism_mv"
        Me.c_sism_mv.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_sism_mv.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_sism_mv.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_sism_mv.Size = New System.Drawing.Size(70, 20)
        Me.c_sism_mv.TabIndex = 30
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.c_sism_auto)
        Me.GroupBox10.Controls.Add(Me.c_sism_imp_dolmen)
        Me.GroupBox10.Controls.Add(Me.Label20)
        Me.GroupBox10.Controls.Add(Me.c_sism_slu_f0)
        Me.GroupBox10.Controls.Add(Me.c_sism_slu_ag)
        Me.GroupBox10.Controls.Add(Me.Label19)
        Me.GroupBox10.Controls.Add(Me.c_sism_sle_f0)
        Me.GroupBox10.Controls.Add(Me.c_sism_sle_ag)
        Me.GroupBox10.Controls.Add(Me.Label18)
        Me.GroupBox10.Controls.Add(Me.c_sism_slu_tsl)
        Me.GroupBox10.Controls.Add(Me.c_sism_sle_tsl)
        Me.GroupBox10.Controls.Add(Me.Label17)
        Me.GroupBox10.Controls.Add(Me.Label16)
        Me.GroupBox10.Controls.Add(Me.Label13)
        Me.GroupBox10.Controls.Add(Me.c_sism_cu)
        Me.GroupBox10.Controls.Add(Me.Label12)
        Me.GroupBox10.Controls.Add(Me.c_sism_vn)
        Me.GroupBox10.Controls.Add(Me.Label11)
        Me.GroupBox10.Controls.Add(Me.c_sism_lat)
        Me.GroupBox10.Controls.Add(Me.Label10)
        Me.GroupBox10.Controls.Add(Me.c_sism_lon)
        Me.GroupBox10.Controls.Add(Me.c_sism_loc)
        Me.GroupBox10.Controls.Add(Me.Label9)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(431, 233)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Parametri spettrali [3.2.3]"
        '
        'c_sism_auto
        '
        Me.c_sism_auto.Image = CType(resources.GetObject("c_sism_auto.Image"), System.Drawing.Image)
        Me.c_sism_auto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_sism_auto.Location = New System.Drawing.Point(350, 198)
        Me.c_sism_auto.Name = "c_sism_auto"
        Me.c_sism_auto.Size = New System.Drawing.Size(75, 23)
        Me.c_sism_auto.TabIndex = 35
        Me.c_sism_auto.Text = "    Auto"
        Me.c_sism_auto.UseVisualStyleBackColor = True
        '
        'c_sism_imp_dolmen
        '
        Me.c_sism_imp_dolmen.Image = CType(resources.GetObject("c_sism_imp_dolmen.Image"), System.Drawing.Image)
        Me.c_sism_imp_dolmen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_sism_imp_dolmen.Location = New System.Drawing.Point(269, 198)
        Me.c_sism_imp_dolmen.Name = "c_sism_imp_dolmen"
        Me.c_sism_imp_dolmen.Size = New System.Drawing.Size(75, 23)
        Me.c_sism_imp_dolmen.TabIndex = 34
        Me.c_sism_imp_dolmen.Text = "    Dolmen"
        Me.c_sism_imp_dolmen.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 176)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(102, 13)
        Me.Label20.TabIndex = 33
        Me.Label20.Text = "Amplificazione max.:"
        '
        'c_sism_slu_f0
        '
        Me.c_sism_slu_f0.Location = New System.Drawing.Point(134, 172)
        Me.c_sism_slu_f0.Name = "c_sism_slu_f0"
        Me.c_sism_slu_f0.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_sism_slu_f0.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_sism_slu_f0.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_sism_slu_f0.Size = New System.Drawing.Size(130, 20)
        Me.c_sism_slu_f0.TabIndex = 32
        '
        'c_sism_slu_ag
        '
        Me.c_sism_slu_ag.Location = New System.Drawing.Point(134, 146)
        Me.c_sism_slu_ag.Name = "c_sism_slu_ag"
        Me.c_sism_slu_ag.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(13, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_sism_slu_ag.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_sism_slu_ag.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_sism_slu_ag.Size = New System.Drawing.Size(130, 20)
        Me.c_sism_slu_ag.TabIndex = 31
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 150)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(102, 13)
        Me.Label19.TabIndex = 30
        Me.Label19.Text = "Accelerazione max.:"
        '
        'c_sism_sle_f0
        '
        Me.c_sism_sle_f0.Location = New System.Drawing.Point(295, 172)
        Me.c_sism_sle_f0.Name = "c_sism_sle_f0"
        Me.c_sism_sle_f0.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_sism_sle_f0.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_sism_sle_f0.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_sism_sle_f0.Size = New System.Drawing.Size(130, 20)
        Me.c_sism_sle_f0.TabIndex = 29
        '
        'c_sism_sle_ag
        '
        Me.c_sism_sle_ag.Location = New System.Drawing.Point(295, 146)
        Me.c_sism_sle_ag.Name = "c_sism_sle_ag"
        Me.c_sism_sle_ag.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(13, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_sism_sle_ag.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_sism_sle_ag.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_sism_sle_ag.Size = New System.Drawing.Size(130, 20)
        Me.c_sism_sle_ag.TabIndex = 28
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 122)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 13)
        Me.Label18.TabIndex = 27
        Me.Label18.Text = "Stato limite:"
        '
        'c_sism_slu_tsl
        '
        Me.c_sism_slu_tsl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_sism_slu_tsl.FormattingEnabled = True
        Me.c_sism_slu_tsl.Location = New System.Drawing.Point(134, 119)
        Me.c_sism_slu_tsl.Name = "c_sism_slu_tsl"
        Me.c_sism_slu_tsl.Size = New System.Drawing.Size(130, 21)
        Me.c_sism_slu_tsl.TabIndex = 26
        '
        'c_sism_sle_tsl
        '
        Me.c_sism_sle_tsl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_sism_sle_tsl.FormattingEnabled = True
        Me.c_sism_sle_tsl.Location = New System.Drawing.Point(295, 119)
        Me.c_sism_sle_tsl.Name = "c_sism_sle_tsl"
        Me.c_sism_sle_tsl.Size = New System.Drawing.Size(130, 21)
        Me.c_sism_sle_tsl.TabIndex = 25
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(292, 103)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(30, 13)
        Me.Label17.TabIndex = 24
        Me.Label17.Text = "SLE:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(131, 103)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(31, 13)
        Me.Label16.TabIndex = 23
        Me.Label16.Text = "SLU:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(224, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 13)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Classe d'uso:"
        '
        'c_sism_cu
        '
        Me.c_sism_cu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_sism_cu.FormattingEnabled = True
        Me.c_sism_cu.Location = New System.Drawing.Point(305, 71)
        Me.c_sism_cu.Name = "c_sism_cu"
        Me.c_sism_cu.Size = New System.Drawing.Size(120, 21)
        Me.c_sism_cu.TabIndex = 17
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(73, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Vita nominale:"
        '
        'c_sism_vn
        '
        Me.c_sism_vn.Location = New System.Drawing.Point(101, 71)
        Me.c_sism_vn.Name = "c_sism_vn"
        Me.c_sism_vn.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(11, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_sism_vn.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_sism_vn.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_sism_vn.Size = New System.Drawing.Size(97, 20)
        Me.c_sism_vn.TabIndex = 15
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(237, 49)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Latitudine:"
        '
        'c_sism_lat
        '
        Me.c_sism_lat.Location = New System.Drawing.Point(305, 45)
        Me.c_sism_lat.Name = "c_sism_lat"
        Me.c_sism_lat.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(1, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_sism_lat.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_sism_lat.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_sism_lat.Size = New System.Drawing.Size(120, 20)
        Me.c_sism_lat.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 49)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Longitudine:"
        '
        'c_sism_lon
        '
        Me.c_sism_lon.Location = New System.Drawing.Point(78, 45)
        Me.c_sism_lon.Name = "c_sism_lon"
        Me.c_sism_lon.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(1, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_sism_lon.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_sism_lon.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_sism_lon.Size = New System.Drawing.Size(120, 20)
        Me.c_sism_lon.TabIndex = 11
        '
        'c_sism_loc
        '
        Me.c_sism_loc.Location = New System.Drawing.Point(78, 19)
        Me.c_sism_loc.Name = "c_sism_loc"
        Me.c_sism_loc.Size = New System.Drawing.Size(347, 20)
        Me.c_sism_loc.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Località:"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.c_arm_platp)
        Me.GroupBox9.Controls.Add(Me.Label40)
        Me.GroupBox9.Controls.Add(Me.c_arm_dmats0)
        Me.GroupBox9.Controls.Add(Me.Label39)
        Me.GroupBox9.Controls.Add(Me.c_arm_dpmats0a)
        Me.GroupBox9.Controls.Add(Me.c_arm_pmats0)
        Me.GroupBox9.Controls.Add(Me.Label31)
        Me.GroupBox9.Controls.Add(Me.c_arm_pmals0a)
        Me.GroupBox9.Controls.Add(Me.c_mat_lelas)
        Me.GroupBox9.Controls.Add(Me.c_arm_pmals0)
        Me.GroupBox9.Location = New System.Drawing.Point(443, 6)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(356, 318)
        Me.GroupBox9.TabIndex = 2
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Requisiti strutturali e percentuali di armatura [7.2.5]"
        '
        'c_arm_platp
        '
        Me.c_arm_platp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_arm_platp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.c_arm_platp.Controls.Add(Me.Label43)
        Me.c_arm_platp.Controls.Add(Me.c_msr_coesra)
        Me.c_arm_platp.Controls.Add(Me.c_msr_coesr)
        Me.c_arm_platp.Controls.Add(Me.Label42)
        Me.c_arm_platp.Controls.Add(Me.c_vsr_coesra)
        Me.c_arm_platp.Controls.Add(Me.c_vsr_coesr)
        Me.c_arm_platp.Controls.Add(Me.c_mat_lelaszp)
        Me.c_arm_platp.Controls.Add(Me.Label27)
        Me.c_arm_platp.Controls.Add(Me.c_tcl_lims0a)
        Me.c_arm_platp.Controls.Add(Me.c_tcl_lims0)
        Me.c_arm_platp.Controls.Add(Me.c_arm_pmats1a)
        Me.c_arm_platp.Controls.Add(Me.c_arm_pmats1)
        Me.c_arm_platp.Controls.Add(Me.Label8)
        Me.c_arm_platp.Controls.Add(Me.Label41)
        Me.c_arm_platp.Controls.Add(Me.c_arm_pmals1n)
        Me.c_arm_platp.Controls.Add(Me.c_arm_pmals1a)
        Me.c_arm_platp.Controls.Add(Me.c_arm_pmals1)
        Me.c_arm_platp.Location = New System.Drawing.Point(0, 144)
        Me.c_arm_platp.Name = "c_arm_platp"
        Me.c_arm_platp.Size = New System.Drawing.Size(356, 174)
        Me.c_arm_platp.TabIndex = 32
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(185, 148)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(36, 13)
        Me.Label43.TabIndex = 49
        Me.Label43.Text = "× Msd"
        '
        'c_msr_coesra
        '
        Me.c_msr_coesra.AutoSize = True
        Me.c_msr_coesra.Location = New System.Drawing.Point(5, 147)
        Me.c_msr_coesra.Name = "c_msr_coesra"
        Me.c_msr_coesra.Size = New System.Drawing.Size(91, 17)
        Me.c_msr_coesra.TabIndex = 48
        Me.c_msr_coesra.Text = "Verifica Mrd >"
        Me.c_msr_coesra.UseVisualStyleBackColor = True
        '
        'c_msr_coesr
        '
        Me.c_msr_coesr.DecimalPlaces = 2
        Me.c_msr_coesr.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.c_msr_coesr.Location = New System.Drawing.Point(111, 146)
        Me.c_msr_coesr.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_msr_coesr.Name = "c_msr_coesr"
        Me.c_msr_coesr.Size = New System.Drawing.Size(50, 20)
        Me.c_msr_coesr.TabIndex = 47
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(185, 125)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(34, 13)
        Me.Label42.TabIndex = 46
        Me.Label42.Text = "× Vsd"
        '
        'c_vsr_coesra
        '
        Me.c_vsr_coesra.AutoSize = True
        Me.c_vsr_coesra.Location = New System.Drawing.Point(5, 124)
        Me.c_vsr_coesra.Name = "c_vsr_coesra"
        Me.c_vsr_coesra.Size = New System.Drawing.Size(89, 17)
        Me.c_vsr_coesra.TabIndex = 45
        Me.c_vsr_coesra.Text = "Verifica Vrd >"
        Me.c_vsr_coesra.UseVisualStyleBackColor = True
        '
        'c_vsr_coesr
        '
        Me.c_vsr_coesr.DecimalPlaces = 2
        Me.c_vsr_coesr.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.c_vsr_coesr.Location = New System.Drawing.Point(111, 123)
        Me.c_vsr_coesr.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_vsr_coesr.Name = "c_vsr_coesr"
        Me.c_vsr_coesr.Size = New System.Drawing.Size(50, 20)
        Me.c_vsr_coesr.TabIndex = 44
        '
        'c_mat_lelaszp
        '
        Me.c_mat_lelaszp.AutoSize = True
        Me.c_mat_lelaszp.Location = New System.Drawing.Point(5, 27)
        Me.c_mat_lelaszp.Name = "c_mat_lelaszp"
        Me.c_mat_lelaszp.Size = New System.Drawing.Size(273, 17)
        Me.c_mat_lelaszp.TabIndex = 37
        Me.c_mat_lelaszp.Text = "Limita la deformazione dei materiali al campo elastico"
        Me.c_mat_lelaszp.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(295, 102)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(22, 13)
        Me.Label27.TabIndex = 36
        Me.Label27.Text = "fcd"
        '
        'c_tcl_lims0a
        '
        Me.c_tcl_lims0a.AutoSize = True
        Me.c_tcl_lims0a.Location = New System.Drawing.Point(5, 101)
        Me.c_tcl_lims0a.Name = "c_tcl_lims0a"
        Me.c_tcl_lims0a.Size = New System.Drawing.Size(146, 17)
        Me.c_tcl_lims0a.TabIndex = 35
        Me.c_tcl_lims0a.Text = "Limita tensione media cls:"
        Me.c_tcl_lims0a.UseVisualStyleBackColor = True
        '
        'c_tcl_lims0
        '
        Me.c_tcl_lims0.DecimalPlaces = 2
        Me.c_tcl_lims0.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.c_tcl_lims0.Location = New System.Drawing.Point(231, 100)
        Me.c_tcl_lims0.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_tcl_lims0.Name = "c_tcl_lims0"
        Me.c_tcl_lims0.Size = New System.Drawing.Size(50, 20)
        Me.c_tcl_lims0.TabIndex = 34
        '
        'c_arm_pmats1a
        '
        Me.c_arm_pmats1a.AutoSize = True
        Me.c_arm_pmats1a.Location = New System.Drawing.Point(5, 75)
        Me.c_arm_pmats1a.Name = "c_arm_pmats1a"
        Me.c_arm_pmats1a.Size = New System.Drawing.Size(238, 17)
        Me.c_arm_pmats1a.TabIndex = 33
        Me.c_arm_pmats1a.Text = "Richiedi passo min staffe singole (n° D long.):"
        Me.c_arm_pmats1a.UseVisualStyleBackColor = True
        '
        'c_arm_pmats1
        '
        Me.c_arm_pmats1.DecimalPlaces = 2
        Me.c_arm_pmats1.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.c_arm_pmats1.Location = New System.Drawing.Point(279, 74)
        Me.c_arm_pmats1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_arm_pmats1.Name = "c_arm_pmats1"
        Me.c_arm_pmats1.Size = New System.Drawing.Size(70, 20)
        Me.c_arm_pmats1.TabIndex = 32
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(212, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Sisma, cerniere plastiche: da testa palo, per"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(295, 6)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(46, 13)
        Me.Label41.TabIndex = 31
        Me.Label41.Text = "diametri:"
        '
        'c_arm_pmals1n
        '
        Me.c_arm_pmals1n.DecimalPlaces = 1
        Me.c_arm_pmals1n.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.c_arm_pmals1n.Location = New System.Drawing.Point(231, 4)
        Me.c_arm_pmals1n.Name = "c_arm_pmals1n"
        Me.c_arm_pmals1n.Size = New System.Drawing.Size(50, 20)
        Me.c_arm_pmals1n.TabIndex = 6
        '
        'c_arm_pmals1a
        '
        Me.c_arm_pmals1a.AutoSize = True
        Me.c_arm_pmals1a.Location = New System.Drawing.Point(5, 50)
        Me.c_arm_pmals1a.Name = "c_arm_pmals1a"
        Me.c_arm_pmals1a.Size = New System.Drawing.Size(219, 17)
        Me.c_arm_pmals1a.TabIndex = 5
        Me.c_arm_pmals1a.Text = "Richiedi % minima armatura longitudinale:"
        Me.c_arm_pmals1a.UseVisualStyleBackColor = True
        '
        'c_arm_pmals1
        '
        Me.c_arm_pmals1.DecimalPlaces = 2
        Me.c_arm_pmals1.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.c_arm_pmals1.Location = New System.Drawing.Point(279, 49)
        Me.c_arm_pmals1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_arm_pmals1.Name = "c_arm_pmals1"
        Me.c_arm_pmals1.Size = New System.Drawing.Size(70, 20)
        Me.c_arm_pmals1.TabIndex = 2
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(201, 89)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(71, 13)
        Me.Label40.TabIndex = 30
        Me.Label40.Text = "Diametro min:"
        '
        'c_arm_dmats0
        '
        Me.c_arm_dmats0.Location = New System.Drawing.Point(204, 107)
        Me.c_arm_dmats0.Name = "c_arm_dmats0"
        Me.c_arm_dmats0.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_arm_dmats0.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_arm_dmats0.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_arm_dmats0.Size = New System.Drawing.Size(70, 20)
        Me.c_arm_dmats0.TabIndex = 29
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(277, 89)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(74, 13)
        Me.Label39.TabIndex = 12
        Me.Label39.Text = "Passo in n° D:"
        '
        'c_arm_dpmats0a
        '
        Me.c_arm_dpmats0a.AutoSize = True
        Me.c_arm_dpmats0a.Location = New System.Drawing.Point(6, 95)
        Me.c_arm_dpmats0a.Name = "c_arm_dpmats0a"
        Me.c_arm_dpmats0a.Size = New System.Drawing.Size(150, 43)
        Me.c_arm_dpmats0a.TabIndex = 11
        Me.c_arm_dpmats0a.Text = "Sisma: quantità minima di" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "armatura trasversale, per" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "l'intera lunghezza del palo:"
        Me.c_arm_dpmats0a.UseVisualStyleBackColor = True
        '
        'c_arm_pmats0
        '
        Me.c_arm_pmats0.DecimalPlaces = 2
        Me.c_arm_pmats0.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.c_arm_pmats0.Location = New System.Drawing.Point(280, 107)
        Me.c_arm_pmats0.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_arm_pmats0.Name = "c_arm_pmats0"
        Me.c_arm_pmats0.Size = New System.Drawing.Size(70, 20)
        Me.c_arm_pmats0.TabIndex = 10
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(277, 40)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(62, 13)
        Me.Label31.TabIndex = 9
        Me.Label31.Text = "% armatura:"
        '
        'c_arm_pmals0a
        '
        Me.c_arm_pmals0a.AutoSize = True
        Me.c_arm_pmals0a.Location = New System.Drawing.Point(6, 46)
        Me.c_arm_pmals0a.Name = "c_arm_pmals0a"
        Me.c_arm_pmals0a.Size = New System.Drawing.Size(162, 43)
        Me.c_arm_pmals0a.TabIndex = 4
        Me.c_arm_pmals0a.Text = "Sisma: percentuale minima di" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "armatura longitudinale, per" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "l'intera lunghezza del pa" & _
    "lo:"
        Me.c_arm_pmals0a.UseVisualStyleBackColor = True
        '
        'c_mat_lelas
        '
        Me.c_mat_lelas.AutoSize = True
        Me.c_mat_lelas.Location = New System.Drawing.Point(6, 23)
        Me.c_mat_lelas.Name = "c_mat_lelas"
        Me.c_mat_lelas.Size = New System.Drawing.Size(307, 17)
        Me.c_mat_lelas.TabIndex = 0
        Me.c_mat_lelas.Text = "Sisma: Limita la deformazione dei materiali al campo elastico"
        Me.c_mat_lelas.UseVisualStyleBackColor = True
        '
        'c_arm_pmals0
        '
        Me.c_arm_pmals0.DecimalPlaces = 2
        Me.c_arm_pmals0.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.c_arm_pmals0.Location = New System.Drawing.Point(280, 58)
        Me.c_arm_pmals0.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_arm_pmals0.Name = "c_arm_pmals0"
        Me.c_arm_pmals0.Size = New System.Drawing.Size(70, 20)
        Me.c_arm_pmals0.TabIndex = 0
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.c_sism_sle_agmax)
        Me.GroupBox11.Controls.Add(Me.Label24)
        Me.GroupBox11.Controls.Add(Me.c_sism_slu_agmax)
        Me.GroupBox11.Controls.Add(Me.Label23)
        Me.GroupBox11.Controls.Add(Me.c_sism_ct)
        Me.GroupBox11.Controls.Add(Me.c_sism_cs)
        Me.GroupBox11.Controls.Add(Me.Label14)
        Me.GroupBox11.Controls.Add(Me.Label15)
        Me.GroupBox11.Location = New System.Drawing.Point(6, 245)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(431, 127)
        Me.GroupBox11.TabIndex = 4
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Coefficienti di amplificazione locali [3.2.3.2.1; 7.11.3.1]"
        '
        'c_sism_sle_agmax
        '
        Me.c_sism_sle_agmax.Location = New System.Drawing.Point(295, 100)
        Me.c_sism_sle_agmax.Name = "c_sism_sle_agmax"
        Me.c_sism_sle_agmax.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(13, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_sism_sle_agmax.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_sism_sle_agmax.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_sism_sle_agmax.Size = New System.Drawing.Size(130, 20)
        Me.c_sism_sle_agmax.TabIndex = 35
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 103)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(214, 13)
        Me.Label24.TabIndex = 34
        Me.Label24.Text = "Accelerazione orizzontale max. al sito (SLE):"
        '
        'c_sism_slu_agmax
        '
        Me.c_sism_slu_agmax.Location = New System.Drawing.Point(295, 74)
        Me.c_sism_slu_agmax.Name = "c_sism_slu_agmax"
        Me.c_sism_slu_agmax.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(13, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_sism_slu_agmax.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_sism_slu_agmax.NumSegnala = CType(2, OmniaIS.CtrNumero.NumTipoSegnalazione)
        Me.c_sism_slu_agmax.Size = New System.Drawing.Size(130, 20)
        Me.c_sism_slu_agmax.TabIndex = 33
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 77)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(215, 13)
        Me.Label23.TabIndex = 32
        Me.Label23.Text = "Accelerazione orizzontale max.al sito  (SLU):"
        '
        'c_sism_ct
        '
        Me.c_sism_ct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_sism_ct.FormattingEnabled = True
        Me.c_sism_ct.Location = New System.Drawing.Point(134, 19)
        Me.c_sism_ct.Name = "c_sism_ct"
        Me.c_sism_ct.Size = New System.Drawing.Size(291, 21)
        Me.c_sism_ct.TabIndex = 21
        '
        'c_sism_cs
        '
        Me.c_sism_cs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_sism_cs.FormattingEnabled = True
        Me.c_sism_cs.Location = New System.Drawing.Point(134, 47)
        Me.c_sism_cs.Name = "c_sism_cs"
        Me.c_sism_cs.Size = New System.Drawing.Size(291, 21)
        Me.c_sism_cs.TabIndex = 19
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(106, 13)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "Categoria sottosuolo:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(111, 13)
        Me.Label15.TabIndex = 22
        Me.Label15.Text = "Categoria topografica:"
        '
        'c_il
        '
        Me.c_il.ImageStream = CType(resources.GetObject("c_il.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.c_il.TransparentColor = System.Drawing.Color.Transparent
        Me.c_il.Images.SetKeyName(0, "checks.png")
        Me.c_il.Images.SetKeyName(1, "helmet.png")
        Me.c_il.Images.SetKeyName(2, "anchor.png")
        Me.c_il.Images.SetKeyName(3, "oszillograph.png")
        Me.c_il.Images.SetKeyName(4, "note.png")
        '
        'c_bt_def
        '
        Me.c_bt_def.Image = CType(resources.GetObject("c_bt_def.Image"), System.Drawing.Image)
        Me.c_bt_def.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_def.Location = New System.Drawing.Point(12, 468)
        Me.c_bt_def.Name = "c_bt_def"
        Me.c_bt_def.Size = New System.Drawing.Size(85, 23)
        Me.c_bt_def.TabIndex = 15
        Me.c_bt_def.Text = "    Predefiniti"
        Me.c_bt_def.UseVisualStyleBackColor = True
        '
        'c_bt_uni
        '
        Me.c_bt_uni.Image = CType(resources.GetObject("c_bt_uni.Image"), System.Drawing.Image)
        Me.c_bt_uni.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_uni.Location = New System.Drawing.Point(103, 468)
        Me.c_bt_uni.Name = "c_bt_uni"
        Me.c_bt_uni.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_uni.TabIndex = 16
        Me.c_bt_uni.Text = "    Unitari"
        Me.c_bt_uni.UseVisualStyleBackColor = True
        '
        'c_nor_att
        '
        Me.c_nor_att.AutoSize = True
        Me.c_nor_att.BackColor = System.Drawing.SystemColors.Highlight
        Me.c_nor_att.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.c_nor_att.Location = New System.Drawing.Point(522, 472)
        Me.c_nor_att.Name = "c_nor_att"
        Me.c_nor_att.Size = New System.Drawing.Size(141, 17)
        Me.c_nor_att.TabIndex = 18
        Me.c_nor_att.Text = "Usa QUESTA normativa"
        Me.c_nor_att.UseVisualStyleBackColor = False
        '
        'DlgNormaNTC2018
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(837, 503)
        Me.Controls.Add(Me.c_nor_att)
        Me.Controls.Add(Me.c_bt_uni)
        Me.Controls.Add(Me.c_bt_def)
        Me.Controls.Add(Me.c_tab)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgNormaNTC2018"
        Me.ShowInTaskbar = False
        Me.Text = "Opzioni per NTC 2018"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.c_tab.ResumeLayout(False)
        Me.c_tab_pri.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.c_tab_coe.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.c_tab_anc.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.c_tab_sis.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.c_arm_platp.ResumeLayout(False)
        Me.c_arm_platp.PerformLayout()
        CType(Me.c_msr_coesr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_vsr_coesr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_tcl_lims0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_arm_pmats1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_arm_pmals1n, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_arm_pmals1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_arm_pmats0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_arm_pmals0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
