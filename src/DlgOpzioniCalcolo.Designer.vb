Partial Class DlgOpzioniCalcolo
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgOpzioniCalcolo))
        Me.c_tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.c_sdsir3 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsic3 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsin3 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbir3 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbic3 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbin3 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsir2 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsic2 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsin2 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbir2 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbic2 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbin2 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsir1 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsic1 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsin1 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbir1 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbic1 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbin1 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsir0 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsic0 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsin0 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbir0 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbic0 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbin0 = New System.Windows.Forms.NumericUpDown
        Me.c_bt_re = New System.Windows.Forms.Button
        Me.c_sdsir4 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsic4 = New System.Windows.Forms.NumericUpDown
        Me.c_sdsin4 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbir4 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbic4 = New System.Windows.Forms.NumericUpDown
        Me.c_sdbin4 = New System.Windows.Forms.NumericUpDown
        Me.c_bt_canc = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.c_apf = New System.Windows.Forms.CheckBox
        Me.c_app = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.c_ndiam_tranot = New OmniaIS.CtrNumero
        Me.Label42 = New System.Windows.Forms.Label
        Me.c_dzmax_solreg = New OmniaIS.CtrNumero
        Me.Label29 = New System.Windows.Forms.Label
        Me.c_dzmax_solnot = New OmniaIS.CtrNumero
        Me.Label3 = New System.Windows.Forms.Label
        Me.c_dzmax_por = New OmniaIS.CtrNumero
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.c_qscit = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.c_ndisiaac = New System.Windows.Forms.NumericUpDown
        Me.c_tab1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.c_ufcsle = New System.Windows.Forms.CheckBox
        Me.c_lidiin_nd = New System.Windows.Forms.NumericUpDown
        Me.Label57 = New System.Windows.Forms.Label
        Me.c_lidiin = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.c_nddppipb = New System.Windows.Forms.NumericUpDown
        Me.c_ndisiaat = New System.Windows.Forms.NumericUpDown
        Me.c_qaacndi = New System.Windows.Forms.NumericUpDown
        Me.Label39 = New System.Windows.Forms.Label
        Me.c_qaacnds = New System.Windows.Forms.NumericUpDown
        Me.Label40 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.c_ver_cedsler = New System.Windows.Forms.CheckBox
        Me.c_ver_cedslu = New System.Windows.Forms.CheckBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.c_ver_cadt = New OmniaIS.CtrNumero
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.c_qdndi = New System.Windows.Forms.NumericUpDown
        Me.Label28 = New System.Windows.Forms.Label
        Me.c_qdnds = New System.Windows.Forms.NumericUpDown
        Me.Label27 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.c_il = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown
        Me.Label46 = New System.Windows.Forms.Label
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.CtrNumero1 = New OmniaIS.CtrNumero
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.NumericUpDown6 = New System.Windows.Forms.NumericUpDown
        Me.Label50 = New System.Windows.Forms.Label
        Me.NumericUpDown7 = New System.Windows.Forms.NumericUpDown
        Me.Label51 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.CtrNumero2 = New OmniaIS.CtrNumero
        Me.Label53 = New System.Windows.Forms.Label
        Me.CtrNumero3 = New OmniaIS.CtrNumero
        Me.Label54 = New System.Windows.Forms.Label
        Me.CtrNumero4 = New OmniaIS.CtrNumero
        Me.Label55 = New System.Windows.Forms.Label
        Me.CtrNumero5 = New OmniaIS.CtrNumero
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.NumericUpDown8 = New System.Windows.Forms.NumericUpDown
        Me.Label56 = New System.Windows.Forms.Label
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        CType(Me.c_sdsir3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsic3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsin3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbir3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbic3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbin3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsir2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsin2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbir2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbin2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsir1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsic1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsin1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbir1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbic1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbin1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsir0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsic0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsin0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbir0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbic0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbin0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsir4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsic4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdsin4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbir4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbic4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_sdbin4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.c_qscit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_ndisiaac, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_tab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        CType(Me.c_lidiin_nd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.c_nddppipb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_ndisiaat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_qaacndi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_qaacnds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.c_qdndi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_qdnds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox12.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_sdsir3
        '
        Me.c_sdsir3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsir3.DecimalPlaces = 4
        Me.c_sdsir3.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsir3.Location = New System.Drawing.Point(410, 60)
        Me.c_sdsir3.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsir3.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsir3.Name = "c_sdsir3"
        Me.c_sdsir3.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsir3.TabIndex = 31
        Me.c_tip.SetToolTip(Me.c_sdsir3, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsir3.Value = New Decimal(New Integer() {1, 0, 0, 196608})
        '
        'c_sdsic3
        '
        Me.c_sdsic3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsic3.DecimalPlaces = 4
        Me.c_sdsic3.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsic3.Location = New System.Drawing.Point(410, 34)
        Me.c_sdsic3.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsic3.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsic3.Name = "c_sdsic3"
        Me.c_sdsic3.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsic3.TabIndex = 30
        Me.c_tip.SetToolTip(Me.c_sdsic3, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsic3.Value = New Decimal(New Integer() {4, 0, 0, 196608})
        '
        'c_sdsin3
        '
        Me.c_sdsin3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsin3.DecimalPlaces = 4
        Me.c_sdsin3.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsin3.Location = New System.Drawing.Point(410, 7)
        Me.c_sdsin3.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsin3.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsin3.Name = "c_sdsin3"
        Me.c_sdsin3.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsin3.TabIndex = 29
        Me.c_tip.SetToolTip(Me.c_sdsin3, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsin3.Value = New Decimal(New Integer() {4, 0, 0, 196608})
        '
        'c_sdbir3
        '
        Me.c_sdbir3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbir3.DecimalPlaces = 4
        Me.c_sdbir3.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbir3.Location = New System.Drawing.Point(177, 60)
        Me.c_sdbir3.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbir3.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbir3.Name = "c_sdbir3"
        Me.c_sdbir3.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbir3.TabIndex = 28
        Me.c_tip.SetToolTip(Me.c_sdbir3, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbir3.Value = New Decimal(New Integer() {5, 0, 0, 196608})
        '
        'c_sdbic3
        '
        Me.c_sdbic3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbic3.DecimalPlaces = 4
        Me.c_sdbic3.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbic3.Location = New System.Drawing.Point(177, 34)
        Me.c_sdbic3.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbic3.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbic3.Name = "c_sdbic3"
        Me.c_sdbic3.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbic3.TabIndex = 27
        Me.c_tip.SetToolTip(Me.c_sdbic3, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbic3.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'c_sdbin3
        '
        Me.c_sdbin3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbin3.DecimalPlaces = 4
        Me.c_sdbin3.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbin3.Location = New System.Drawing.Point(177, 7)
        Me.c_sdbin3.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbin3.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbin3.Name = "c_sdbin3"
        Me.c_sdbin3.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbin3.TabIndex = 26
        Me.c_tip.SetToolTip(Me.c_sdbin3, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbin3.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'c_sdsir2
        '
        Me.c_sdsir2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsir2.DecimalPlaces = 4
        Me.c_sdsir2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsir2.Location = New System.Drawing.Point(410, 60)
        Me.c_sdsir2.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsir2.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsir2.Name = "c_sdsir2"
        Me.c_sdsir2.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsir2.TabIndex = 31
        Me.c_tip.SetToolTip(Me.c_sdsir2, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsir2.Value = New Decimal(New Integer() {1, 0, 0, 196608})
        '
        'c_sdsic2
        '
        Me.c_sdsic2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsic2.DecimalPlaces = 4
        Me.c_sdsic2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsic2.Location = New System.Drawing.Point(410, 34)
        Me.c_sdsic2.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsic2.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsic2.Name = "c_sdsic2"
        Me.c_sdsic2.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsic2.TabIndex = 30
        Me.c_tip.SetToolTip(Me.c_sdsic2, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsic2.Value = New Decimal(New Integer() {5, 0, 0, 196608})
        '
        'c_sdsin2
        '
        Me.c_sdsin2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsin2.DecimalPlaces = 4
        Me.c_sdsin2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsin2.Location = New System.Drawing.Point(410, 7)
        Me.c_sdsin2.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsin2.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsin2.Name = "c_sdsin2"
        Me.c_sdsin2.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsin2.TabIndex = 29
        Me.c_tip.SetToolTip(Me.c_sdsin2, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsin2.Value = New Decimal(New Integer() {5, 0, 0, 196608})
        '
        'c_sdbir2
        '
        Me.c_sdbir2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbir2.DecimalPlaces = 4
        Me.c_sdbir2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbir2.Location = New System.Drawing.Point(177, 60)
        Me.c_sdbir2.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbir2.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbir2.Name = "c_sdbir2"
        Me.c_sdbir2.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbir2.TabIndex = 28
        Me.c_tip.SetToolTip(Me.c_sdbir2, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbir2.Value = New Decimal(New Integer() {5, 0, 0, 196608})
        '
        'c_sdbic2
        '
        Me.c_sdbic2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbic2.DecimalPlaces = 4
        Me.c_sdbic2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbic2.Location = New System.Drawing.Point(177, 34)
        Me.c_sdbic2.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbic2.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbic2.Name = "c_sdbic2"
        Me.c_sdbic2.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbic2.TabIndex = 27
        Me.c_tip.SetToolTip(Me.c_sdbic2, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbic2.Value = New Decimal(New Integer() {3, 0, 0, 65536})
        '
        'c_sdbin2
        '
        Me.c_sdbin2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbin2.DecimalPlaces = 4
        Me.c_sdbin2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbin2.Location = New System.Drawing.Point(177, 7)
        Me.c_sdbin2.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbin2.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbin2.Name = "c_sdbin2"
        Me.c_sdbin2.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbin2.TabIndex = 26
        Me.c_tip.SetToolTip(Me.c_sdbin2, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbin2.Value = New Decimal(New Integer() {3, 0, 0, 65536})
        '
        'c_sdsir1
        '
        Me.c_sdsir1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsir1.DecimalPlaces = 4
        Me.c_sdsir1.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsir1.Location = New System.Drawing.Point(410, 60)
        Me.c_sdsir1.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsir1.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsir1.Name = "c_sdsir1"
        Me.c_sdsir1.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsir1.TabIndex = 31
        Me.c_tip.SetToolTip(Me.c_sdsir1, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsir1.Value = New Decimal(New Integer() {1, 0, 0, 196608})
        '
        'c_sdsic1
        '
        Me.c_sdsic1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsic1.DecimalPlaces = 4
        Me.c_sdsic1.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsic1.Location = New System.Drawing.Point(410, 34)
        Me.c_sdsic1.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsic1.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsic1.Name = "c_sdsic1"
        Me.c_sdsic1.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsic1.TabIndex = 30
        Me.c_tip.SetToolTip(Me.c_sdsic1, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsic1.Value = New Decimal(New Integer() {5, 0, 0, 196608})
        '
        'c_sdsin1
        '
        Me.c_sdsin1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsin1.DecimalPlaces = 4
        Me.c_sdsin1.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsin1.Location = New System.Drawing.Point(410, 7)
        Me.c_sdsin1.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsin1.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsin1.Name = "c_sdsin1"
        Me.c_sdsin1.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsin1.TabIndex = 29
        Me.c_tip.SetToolTip(Me.c_sdsin1, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsin1.Value = New Decimal(New Integer() {5, 0, 0, 196608})
        '
        'c_sdbir1
        '
        Me.c_sdbir1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbir1.DecimalPlaces = 4
        Me.c_sdbir1.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbir1.Location = New System.Drawing.Point(177, 60)
        Me.c_sdbir1.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbir1.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbir1.Name = "c_sdbir1"
        Me.c_sdbir1.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbir1.TabIndex = 28
        Me.c_tip.SetToolTip(Me.c_sdbir1, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbir1.Value = New Decimal(New Integer() {5, 0, 0, 196608})
        '
        'c_sdbic1
        '
        Me.c_sdbic1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbic1.DecimalPlaces = 4
        Me.c_sdbic1.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbic1.Location = New System.Drawing.Point(177, 34)
        Me.c_sdbic1.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbic1.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbic1.Name = "c_sdbic1"
        Me.c_sdbic1.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbic1.TabIndex = 27
        Me.c_tip.SetToolTip(Me.c_sdbic1, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbic1.Value = New Decimal(New Integer() {3, 0, 0, 65536})
        '
        'c_sdbin1
        '
        Me.c_sdbin1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbin1.DecimalPlaces = 4
        Me.c_sdbin1.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbin1.Location = New System.Drawing.Point(177, 7)
        Me.c_sdbin1.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbin1.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbin1.Name = "c_sdbin1"
        Me.c_sdbin1.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbin1.TabIndex = 26
        Me.c_tip.SetToolTip(Me.c_sdbin1, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbin1.Value = New Decimal(New Integer() {3, 0, 0, 65536})
        '
        'c_sdsir0
        '
        Me.c_sdsir0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsir0.DecimalPlaces = 4
        Me.c_sdsir0.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsir0.Location = New System.Drawing.Point(410, 60)
        Me.c_sdsir0.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsir0.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsir0.Name = "c_sdsir0"
        Me.c_sdsir0.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsir0.TabIndex = 25
        Me.c_tip.SetToolTip(Me.c_sdsir0, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsir0.Value = New Decimal(New Integer() {1, 0, 0, 196608})
        '
        'c_sdsic0
        '
        Me.c_sdsic0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsic0.DecimalPlaces = 4
        Me.c_sdsic0.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsic0.Location = New System.Drawing.Point(410, 34)
        Me.c_sdsic0.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsic0.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsic0.Name = "c_sdsic0"
        Me.c_sdsic0.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsic0.TabIndex = 24
        Me.c_tip.SetToolTip(Me.c_sdsic0, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsic0.Value = New Decimal(New Integer() {3, 0, 0, 196608})
        '
        'c_sdsin0
        '
        Me.c_sdsin0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsin0.DecimalPlaces = 4
        Me.c_sdsin0.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsin0.Location = New System.Drawing.Point(410, 7)
        Me.c_sdsin0.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsin0.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsin0.Name = "c_sdsin0"
        Me.c_sdsin0.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsin0.TabIndex = 23
        Me.c_tip.SetToolTip(Me.c_sdsin0, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsin0.Value = New Decimal(New Integer() {3, 0, 0, 196608})
        '
        'c_sdbir0
        '
        Me.c_sdbir0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbir0.DecimalPlaces = 4
        Me.c_sdbir0.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbir0.Location = New System.Drawing.Point(177, 60)
        Me.c_sdbir0.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbir0.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbir0.Name = "c_sdbir0"
        Me.c_sdbir0.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbir0.TabIndex = 22
        Me.c_tip.SetToolTip(Me.c_sdbir0, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbir0.Value = New Decimal(New Integer() {5, 0, 0, 196608})
        '
        'c_sdbic0
        '
        Me.c_sdbic0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbic0.DecimalPlaces = 4
        Me.c_sdbic0.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbic0.Location = New System.Drawing.Point(177, 34)
        Me.c_sdbic0.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbic0.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbic0.Name = "c_sdbic0"
        Me.c_sdbic0.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbic0.TabIndex = 21
        Me.c_tip.SetToolTip(Me.c_sdbic0, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbic0.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'c_sdbin0
        '
        Me.c_sdbin0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbin0.DecimalPlaces = 4
        Me.c_sdbin0.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbin0.Location = New System.Drawing.Point(177, 7)
        Me.c_sdbin0.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbin0.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbin0.Name = "c_sdbin0"
        Me.c_sdbin0.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbin0.TabIndex = 20
        Me.c_tip.SetToolTip(Me.c_sdbin0, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbin0.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'c_bt_re
        '
        Me.c_bt_re.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_re.Image = CType(resources.GetObject("c_bt_re.Image"), System.Drawing.Image)
        Me.c_bt_re.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_re.Location = New System.Drawing.Point(439, 720)
        Me.c_bt_re.Name = "c_bt_re"
        Me.c_bt_re.Size = New System.Drawing.Size(90, 23)
        Me.c_bt_re.TabIndex = 18
        Me.c_bt_re.Text = "    Reimposta"
        Me.c_tip.SetToolTip(Me.c_bt_re, "Assegna i valori predefiniti a tutti i parametri")
        Me.c_bt_re.UseVisualStyleBackColor = True
        '
        'c_sdsir4
        '
        Me.c_sdsir4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsir4.DecimalPlaces = 4
        Me.c_sdsir4.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsir4.Location = New System.Drawing.Point(410, 60)
        Me.c_sdsir4.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsir4.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsir4.Name = "c_sdsir4"
        Me.c_sdsir4.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsir4.TabIndex = 31
        Me.c_tip.SetToolTip(Me.c_sdsir4, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsir4.Value = New Decimal(New Integer() {1, 0, 0, 196608})
        '
        'c_sdsic4
        '
        Me.c_sdsic4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsic4.DecimalPlaces = 4
        Me.c_sdsic4.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsic4.Location = New System.Drawing.Point(410, 34)
        Me.c_sdsic4.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsic4.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsic4.Name = "c_sdsic4"
        Me.c_sdsic4.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsic4.TabIndex = 30
        Me.c_tip.SetToolTip(Me.c_sdsic4, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsic4.Value = New Decimal(New Integer() {4, 0, 0, 196608})
        '
        'c_sdsin4
        '
        Me.c_sdsin4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdsin4.DecimalPlaces = 4
        Me.c_sdsin4.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdsin4.Location = New System.Drawing.Point(410, 7)
        Me.c_sdsin4.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdsin4.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdsin4.Name = "c_sdsin4"
        Me.c_sdsin4.Size = New System.Drawing.Size(227, 20)
        Me.c_sdsin4.TabIndex = 29
        Me.c_tip.SetToolTip(Me.c_sdsin4, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdsin4.Value = New Decimal(New Integer() {4, 0, 0, 196608})
        '
        'c_sdbir4
        '
        Me.c_sdbir4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbir4.DecimalPlaces = 4
        Me.c_sdbir4.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbir4.Location = New System.Drawing.Point(177, 60)
        Me.c_sdbir4.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbir4.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbir4.Name = "c_sdbir4"
        Me.c_sdbir4.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbir4.TabIndex = 28
        Me.c_tip.SetToolTip(Me.c_sdbir4, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbir4.Value = New Decimal(New Integer() {5, 0, 0, 196608})
        '
        'c_sdbic4
        '
        Me.c_sdbic4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbic4.DecimalPlaces = 4
        Me.c_sdbic4.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbic4.Location = New System.Drawing.Point(177, 34)
        Me.c_sdbic4.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbic4.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbic4.Name = "c_sdbic4"
        Me.c_sdbic4.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbic4.TabIndex = 27
        Me.c_tip.SetToolTip(Me.c_sdbic4, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbic4.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'c_sdbin4
        '
        Me.c_sdbin4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_sdbin4.DecimalPlaces = 4
        Me.c_sdbin4.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.c_sdbin4.Location = New System.Drawing.Point(177, 7)
        Me.c_sdbin4.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_sdbin4.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.c_sdbin4.Name = "c_sdbin4"
        Me.c_sdbin4.Size = New System.Drawing.Size(227, 20)
        Me.c_sdbin4.TabIndex = 26
        Me.c_tip.SetToolTip(Me.c_sdbin4, "Rapporto s/D INDICATIVO per la completa mobilitazione della portata, se il metodo " & _
                "di calcolo non specifica un valore")
        Me.c_sdbin4.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(616, 720)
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
        Me.c_bt_ok.Location = New System.Drawing.Point(535, 720)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 11
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.c_apf)
        Me.GroupBox2.Controls.Add(Me.c_app)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 455)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(659, 67)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sollecitazioni"
        '
        'c_apf
        '
        Me.c_apf.AutoSize = True
        Me.c_apf.Location = New System.Drawing.Point(8, 42)
        Me.c_apf.Name = "c_apf"
        Me.c_apf.Size = New System.Drawing.Size(507, 17)
        Me.c_apf.TabIndex = 1
        Me.c_apf.Text = "Aggiunge il peso proprio della fondazione alle azioni esterne (solo per azioni ap" & _
            "plicate alla forma libera)."
        Me.c_apf.UseVisualStyleBackColor = True
        '
        'c_app
        '
        Me.c_app.AutoSize = True
        Me.c_app.Location = New System.Drawing.Point(8, 19)
        Me.c_app.Name = "c_app"
        Me.c_app.Size = New System.Drawing.Size(308, 17)
        Me.c_app.TabIndex = 0
        Me.c_app.Text = "Aggiunge il peso proprio dei pali alle azioni esterne (sempre)."
        Me.c_app.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.c_ndiam_tranot)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.c_dzmax_solreg)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.c_dzmax_solnot)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.c_dzmax_por)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(659, 126)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parametri"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(9, 101)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(257, 13)
        Me.Label43.TabIndex = 24
        Me.Label43.Text = "Estensione in diametri dei tratti notevoli (sollecitazioni)"
        '
        'c_ndiam_tranot
        '
        Me.c_ndiam_tranot.Location = New System.Drawing.Point(379, 98)
        Me.c_ndiam_tranot.Name = "c_ndiam_tranot"
        Me.c_ndiam_tranot.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1)
        Me.c_ndiam_tranot.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_ndiam_tranot.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.segnala
        Me.c_ndiam_tranot.Size = New System.Drawing.Size(77, 20)
        Me.c_ndiam_tranot.TabIndex = 23
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(9, 75)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(328, 13)
        Me.Label42.TabIndex = 22
        Me.Label42.Text = "Massima distanza fra le quote di calcolo (sollecitazioni - tratti regolari)"
        '
        'c_dzmax_solreg
        '
        Me.c_dzmax_solreg.Location = New System.Drawing.Point(379, 72)
        Me.c_dzmax_solreg.Name = "c_dzmax_solreg"
        Me.c_dzmax_solreg.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1)
        Me.c_dzmax_solreg.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_dzmax_solreg.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.segnala
        Me.c_dzmax_solreg.Size = New System.Drawing.Size(77, 20)
        Me.c_dzmax_solreg.TabIndex = 21
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(9, 49)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(334, 13)
        Me.Label29.TabIndex = 20
        Me.Label29.Text = "Massima distanza fra le quote di calcolo (sollecitazioni  - tratti notevoli)"
        '
        'c_dzmax_solnot
        '
        Me.c_dzmax_solnot.Location = New System.Drawing.Point(379, 46)
        Me.c_dzmax_solnot.Name = "c_dzmax_solnot"
        Me.c_dzmax_solnot.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1)
        Me.c_dzmax_solnot.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_dzmax_solnot.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.segnala
        Me.c_dzmax_solnot.Size = New System.Drawing.Size(77, 20)
        Me.c_dzmax_solnot.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(236, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Massima distanza fra le quote di calcolo (portate)"
        '
        'c_dzmax_por
        '
        Me.c_dzmax_por.Location = New System.Drawing.Point(379, 20)
        Me.c_dzmax_por.Name = "c_dzmax_por"
        Me.c_dzmax_por.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1)
        Me.c_dzmax_por.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_dzmax_por.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.segnala
        Me.c_dzmax_por.Size = New System.Drawing.Size(77, 20)
        Me.c_dzmax_por.TabIndex = 9
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.c_qscit)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 138)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(659, 58)
        Me.GroupBox4.TabIndex = 16
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Portata laterale"
        '
        'c_qscit
        '
        Me.c_qscit.DecimalPlaces = 2
        Me.c_qscit.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_qscit.Location = New System.Drawing.Point(589, 22)
        Me.c_qscit.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_qscit.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_qscit.Name = "c_qscit"
        Me.c_qscit.Size = New System.Drawing.Size(63, 20)
        Me.c_qscit.TabIndex = 21
        Me.c_qscit.Value = New Decimal(New Integer() {7, 0, 0, 65536})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(551, 26)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Valore del coefficiente da applicare alla portata laterale per palo in compressio" & _
            "ne, per ricavare il valore della portata in trazione, in mancanza di indicazioni" & _
            " specifiche"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(9, 21)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(393, 13)
        Me.Label37.TabIndex = 23
        Me.Label37.Text = "Numero di diametri di interferenza per spire o allargamenti anulari, in compressi" & _
            "one." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'c_ndisiaac
        '
        Me.c_ndisiaac.DecimalPlaces = 2
        Me.c_ndisiaac.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_ndisiaac.Location = New System.Drawing.Point(589, 19)
        Me.c_ndisiaac.Name = "c_ndisiaac"
        Me.c_ndisiaac.Size = New System.Drawing.Size(63, 20)
        Me.c_ndisiaac.TabIndex = 22
        Me.c_ndisiaac.Value = New Decimal(New Integer() {30, 0, 0, 65536})
        '
        'c_tab1
        '
        Me.c_tab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tab1.Controls.Add(Me.TabPage1)
        Me.c_tab1.Controls.Add(Me.TabPage2)
        Me.c_tab1.ImageList = Me.c_il
        Me.c_tab1.Location = New System.Drawing.Point(12, 12)
        Me.c_tab1.Name = "c_tab1"
        Me.c_tab1.SelectedIndex = 0
        Me.c_tab1.Size = New System.Drawing.Size(679, 702)
        Me.c_tab1.TabIndex = 17
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox13)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.ImageIndex = 0
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(671, 675)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Generale"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.c_ufcsle)
        Me.GroupBox13.Controls.Add(Me.c_lidiin_nd)
        Me.GroupBox13.Controls.Add(Me.Label57)
        Me.GroupBox13.Controls.Add(Me.c_lidiin)
        Me.GroupBox13.Location = New System.Drawing.Point(6, 526)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(659, 67)
        Me.GroupBox13.TabIndex = 20
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Cedimenti"
        '
        'c_ufcsle
        '
        Me.c_ufcsle.AutoSize = True
        Me.c_ufcsle.Location = New System.Drawing.Point(408, 19)
        Me.c_ufcsle.Name = "c_ufcsle"
        Me.c_ufcsle.Size = New System.Drawing.Size(199, 17)
        Me.c_ufcsle.TabIndex = 26
        Me.c_ufcsle.Text = "Utilizza i fattori di correlazione a SLE."
        Me.c_ufcsle.UseVisualStyleBackColor = True
        '
        'c_lidiin_nd
        '
        Me.c_lidiin_nd.DecimalPlaces = 2
        Me.c_lidiin_nd.Location = New System.Drawing.Point(256, 39)
        Me.c_lidiin_nd.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_lidiin_nd.Name = "c_lidiin_nd"
        Me.c_lidiin_nd.Size = New System.Drawing.Size(63, 20)
        Me.c_lidiin_nd.TabIndex = 25
        Me.c_lidiin_nd.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(6, 42)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(216, 13)
        Me.Label57.TabIndex = 13
        Me.Label57.Text = "Distanza massima in diametri per interazione:"
        '
        'c_lidiin
        '
        Me.c_lidiin.AutoSize = True
        Me.c_lidiin.Location = New System.Drawing.Point(8, 19)
        Me.c_lidiin.Name = "c_lidiin"
        Me.c_lidiin.Size = New System.Drawing.Size(163, 17)
        Me.c_lidiin.TabIndex = 0
        Me.c_lidiin.Text = "Limita distanza di interazione."
        Me.c_lidiin.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label38)
        Me.GroupBox6.Controls.Add(Me.Label41)
        Me.GroupBox6.Controls.Add(Me.c_nddppipb)
        Me.GroupBox6.Controls.Add(Me.c_ndisiaat)
        Me.GroupBox6.Controls.Add(Me.c_qaacndi)
        Me.GroupBox6.Controls.Add(Me.Label39)
        Me.GroupBox6.Controls.Add(Me.c_qaacnds)
        Me.GroupBox6.Controls.Add(Me.Label40)
        Me.GroupBox6.Controls.Add(Me.Label37)
        Me.GroupBox6.Controls.Add(Me.c_ndisiaac)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 280)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(659, 169)
        Me.GroupBox6.TabIndex = 19
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Spire o allargamenti anulari"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(9, 141)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(477, 13)
        Me.Label38.TabIndex = 25
        Me.Label38.Text = "Numero di diametri di distanza tra spira o allargamento anulare e punta per influ" & _
            "ire su portata di base." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(9, 47)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(365, 13)
        Me.Label41.TabIndex = 29
        Me.Label41.Text = "Numero di diametri di interferenza per spire o allargamenti anulari, in trazione." & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'c_nddppipb
        '
        Me.c_nddppipb.DecimalPlaces = 2
        Me.c_nddppipb.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_nddppipb.Location = New System.Drawing.Point(589, 139)
        Me.c_nddppipb.Name = "c_nddppipb"
        Me.c_nddppipb.Size = New System.Drawing.Size(63, 20)
        Me.c_nddppipb.TabIndex = 24
        Me.c_nddppipb.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'c_ndisiaat
        '
        Me.c_ndisiaat.DecimalPlaces = 2
        Me.c_ndisiaat.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_ndisiaat.Location = New System.Drawing.Point(589, 45)
        Me.c_ndisiaat.Name = "c_ndisiaat"
        Me.c_ndisiaat.Size = New System.Drawing.Size(63, 20)
        Me.c_ndisiaat.TabIndex = 28
        Me.c_ndisiaat.Value = New Decimal(New Integer() {30, 0, 0, 65536})
        '
        'c_qaacndi
        '
        Me.c_qaacndi.DecimalPlaces = 2
        Me.c_qaacndi.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_qaacndi.Location = New System.Drawing.Point(589, 105)
        Me.c_qaacndi.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_qaacndi.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_qaacndi.Name = "c_qaacndi"
        Me.c_qaacndi.Size = New System.Drawing.Size(63, 20)
        Me.c_qaacndi.TabIndex = 27
        Me.c_qaacndi.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(9, 107)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(551, 26)
        Me.Label39.TabIndex = 26
        Me.Label39.Text = "Numero di diametri del palo per determinare la zona di influenza di spire o allarg" & _
            "amenti anulari, per portata in compressione, verso il basso."
        '
        'c_qaacnds
        '
        Me.c_qaacnds.DecimalPlaces = 2
        Me.c_qaacnds.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_qaacnds.Location = New System.Drawing.Point(589, 75)
        Me.c_qaacnds.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_qaacnds.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_qaacnds.Name = "c_qaacnds"
        Me.c_qaacnds.Size = New System.Drawing.Size(63, 20)
        Me.c_qaacnds.TabIndex = 25
        Me.c_qaacnds.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(9, 73)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(551, 26)
        Me.Label40.TabIndex = 24
        Me.Label40.Text = "Numero di diametri del palo per determinare la zona di influenza di spire o allarg" & _
            "amenti anulari, per portata in compressione, verso l'alto."
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.c_ver_cedsler)
        Me.GroupBox5.Controls.Add(Me.c_ver_cedslu)
        Me.GroupBox5.Controls.Add(Me.Label36)
        Me.GroupBox5.Controls.Add(Me.c_ver_cadt)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 599)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(659, 69)
        Me.GroupBox5.TabIndex = 18
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Verifiche"
        '
        'c_ver_cedsler
        '
        Me.c_ver_cedsler.AutoSize = True
        Me.c_ver_cedsler.Location = New System.Drawing.Point(408, 45)
        Me.c_ver_cedsler.Name = "c_ver_cedsler"
        Me.c_ver_cedsler.Size = New System.Drawing.Size(170, 17)
        Me.c_ver_cedsler.TabIndex = 13
        Me.c_ver_cedsler.Text = "Verifica cedimenti a SLE Rara."
        Me.c_ver_cedsler.UseVisualStyleBackColor = True
        '
        'c_ver_cedslu
        '
        Me.c_ver_cedslu.AutoSize = True
        Me.c_ver_cedslu.Location = New System.Drawing.Point(8, 45)
        Me.c_ver_cedslu.Name = "c_ver_cedslu"
        Me.c_ver_cedslu.Size = New System.Drawing.Size(145, 17)
        Me.c_ver_cedslu.TabIndex = 12
        Me.c_ver_cedslu.Text = "Verifica cedimenti a SLU."
        Me.c_ver_cedslu.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(9, 24)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(362, 13)
        Me.Label36.TabIndex = 11
        Me.Label36.Text = "C.A.: distanza di tolleranza per verifiche strutturali, da estremi, per copriferr" & _
            "o:"
        '
        'c_ver_cadt
        '
        Me.c_ver_cadt.Location = New System.Drawing.Point(408, 19)
        Me.c_ver_cadt.Name = "c_ver_cadt"
        Me.c_ver_cadt.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1)
        Me.c_ver_cadt.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_ver_cadt.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.segnala
        Me.c_ver_cadt.Size = New System.Drawing.Size(77, 20)
        Me.c_ver_cadt.TabIndex = 10
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.c_qdndi)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.c_qdnds)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 202)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(659, 72)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Portata di base"
        '
        'c_qdndi
        '
        Me.c_qdndi.DecimalPlaces = 2
        Me.c_qdndi.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_qdndi.Location = New System.Drawing.Point(589, 42)
        Me.c_qdndi.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_qdndi.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_qdndi.Name = "c_qdndi"
        Me.c_qdndi.Size = New System.Drawing.Size(63, 20)
        Me.c_qdndi.TabIndex = 23
        Me.c_qdndi.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(9, 44)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(471, 13)
        Me.Label28.TabIndex = 22
        Me.Label28.Text = "Numero di diametri del palo per determinare la zona di influenza della portata di" & _
            " base, verso il basso"
        '
        'c_qdnds
        '
        Me.c_qdnds.DecimalPlaces = 2
        Me.c_qdnds.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_qdnds.Location = New System.Drawing.Point(589, 16)
        Me.c_qdnds.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_qdnds.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.c_qdnds.Name = "c_qdnds"
        Me.c_qdnds.Size = New System.Drawing.Size(63, 20)
        Me.c_qdnds.TabIndex = 21
        Me.c_qdnds.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(9, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(457, 13)
        Me.Label27.TabIndex = 20
        Me.Label27.Text = "Numero di diametri del palo per determinare la zona di influenza della portata di" & _
            " base, verso l'alto"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel9)
        Me.TabPage2.Controls.Add(Me.Panel10)
        Me.TabPage2.Controls.Add(Me.Panel7)
        Me.TabPage2.Controls.Add(Me.Panel8)
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Controls.Add(Me.Panel6)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.ImageIndex = 1
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(671, 675)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Rapporto s/D"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel9.BackColor = System.Drawing.SystemColors.Info
        Me.Panel9.Controls.Add(Me.Label30)
        Me.Panel9.Controls.Add(Me.Label31)
        Me.Panel9.Controls.Add(Me.Label32)
        Me.Panel9.Location = New System.Drawing.Point(10, 502)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(649, 26)
        Me.Panel9.TabIndex = 28
        '
        'Label30
        '
        Me.Label30.Image = CType(resources.GetObject("Label30.Image"), System.Drawing.Image)
        Me.Label30.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label30.Location = New System.Drawing.Point(5, 1)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(168, 21)
        Me.Label30.TabIndex = 6
        Me.Label30.Text = "      Palo avvitato"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.Location = New System.Drawing.Point(417, 1)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(227, 21)
        Me.Label31.TabIndex = 11
        Me.Label31.Text = "Portata per attrito laterale"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.Location = New System.Drawing.Point(184, 1)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(227, 21)
        Me.Label32.TabIndex = 10
        Me.Label32.Text = "Portata di base"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel10
        '
        Me.Panel10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel10.BackColor = System.Drawing.SystemColors.Window
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel10.Controls.Add(Me.c_sdsir4)
        Me.Panel10.Controls.Add(Me.c_sdsic4)
        Me.Panel10.Controls.Add(Me.c_sdsin4)
        Me.Panel10.Controls.Add(Me.c_sdbir4)
        Me.Panel10.Controls.Add(Me.c_sdbic4)
        Me.Panel10.Controls.Add(Me.c_sdbin4)
        Me.Panel10.Controls.Add(Me.Label33)
        Me.Panel10.Controls.Add(Me.Label34)
        Me.Panel10.Controls.Add(Me.Label35)
        Me.Panel10.Location = New System.Drawing.Point(10, 530)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(649, 90)
        Me.Panel10.TabIndex = 27
        '
        'Label33
        '
        Me.Label33.Image = CType(resources.GetObject("Label33.Image"), System.Drawing.Image)
        Me.Label33.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label33.Location = New System.Drawing.Point(3, 5)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(168, 21)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "      Terreno non coesivo"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Image = CType(resources.GetObject("Label34.Image"), System.Drawing.Image)
        Me.Label34.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label34.Location = New System.Drawing.Point(3, 32)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(168, 21)
        Me.Label34.TabIndex = 2
        Me.Label34.Text = "      Terreno coesivo"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Image = CType(resources.GetObject("Label35.Image"), System.Drawing.Image)
        Me.Label35.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label35.Location = New System.Drawing.Point(3, 59)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(168, 21)
        Me.Label35.TabIndex = 4
        Me.Label35.Text = "      Roccia"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.BackColor = System.Drawing.SystemColors.Info
        Me.Panel7.Controls.Add(Me.Label20)
        Me.Panel7.Controls.Add(Me.Label21)
        Me.Panel7.Controls.Add(Me.Label22)
        Me.Panel7.Location = New System.Drawing.Point(10, 378)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(649, 26)
        Me.Panel7.TabIndex = 26
        '
        'Label20
        '
        Me.Label20.Image = CType(resources.GetObject("Label20.Image"), System.Drawing.Image)
        Me.Label20.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label20.Location = New System.Drawing.Point(5, 1)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(168, 21)
        Me.Label20.TabIndex = 6
        Me.Label20.Text = "      Micropalo"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.Location = New System.Drawing.Point(417, 1)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(227, 21)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "Portata per attrito laterale"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.Location = New System.Drawing.Point(184, 1)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(227, 21)
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "Portata di base"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel8.BackColor = System.Drawing.SystemColors.Window
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel8.Controls.Add(Me.c_sdsir3)
        Me.Panel8.Controls.Add(Me.c_sdsic3)
        Me.Panel8.Controls.Add(Me.c_sdsin3)
        Me.Panel8.Controls.Add(Me.c_sdbir3)
        Me.Panel8.Controls.Add(Me.c_sdbic3)
        Me.Panel8.Controls.Add(Me.c_sdbin3)
        Me.Panel8.Controls.Add(Me.Label23)
        Me.Panel8.Controls.Add(Me.Label24)
        Me.Panel8.Controls.Add(Me.Label25)
        Me.Panel8.Location = New System.Drawing.Point(10, 406)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(649, 90)
        Me.Panel8.TabIndex = 25
        '
        'Label23
        '
        Me.Label23.Image = CType(resources.GetObject("Label23.Image"), System.Drawing.Image)
        Me.Label23.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label23.Location = New System.Drawing.Point(3, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(168, 21)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "      Terreno non coesivo"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Image = CType(resources.GetObject("Label24.Image"), System.Drawing.Image)
        Me.Label24.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label24.Location = New System.Drawing.Point(3, 32)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(168, 21)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "      Terreno coesivo"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Image = CType(resources.GetObject("Label25.Image"), System.Drawing.Image)
        Me.Label25.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label25.Location = New System.Drawing.Point(3, 59)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(168, 21)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "      Roccia"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.SystemColors.Info
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Controls.Add(Me.Label15)
        Me.Panel5.Controls.Add(Me.Label16)
        Me.Panel5.Location = New System.Drawing.Point(10, 254)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(649, 26)
        Me.Panel5.TabIndex = 24
        '
        'Label14
        '
        Me.Label14.Image = CType(resources.GetObject("Label14.Image"), System.Drawing.Image)
        Me.Label14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label14.Location = New System.Drawing.Point(5, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(168, 21)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "      Palo a elica continua"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.Location = New System.Drawing.Point(417, 1)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(227, 21)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "Portata per attrito laterale"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.Location = New System.Drawing.Point(184, 1)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(227, 21)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Portata di base"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.BackColor = System.Drawing.SystemColors.Window
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.c_sdsir2)
        Me.Panel6.Controls.Add(Me.c_sdsic2)
        Me.Panel6.Controls.Add(Me.c_sdsin2)
        Me.Panel6.Controls.Add(Me.c_sdbir2)
        Me.Panel6.Controls.Add(Me.c_sdbic2)
        Me.Panel6.Controls.Add(Me.c_sdbin2)
        Me.Panel6.Controls.Add(Me.Label17)
        Me.Panel6.Controls.Add(Me.Label18)
        Me.Panel6.Controls.Add(Me.Label19)
        Me.Panel6.Location = New System.Drawing.Point(10, 282)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(649, 90)
        Me.Panel6.TabIndex = 23
        '
        'Label17
        '
        Me.Label17.Image = CType(resources.GetObject("Label17.Image"), System.Drawing.Image)
        Me.Label17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label17.Location = New System.Drawing.Point(3, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(168, 21)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "      Terreno non coesivo"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Image = CType(resources.GetObject("Label18.Image"), System.Drawing.Image)
        Me.Label18.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label18.Location = New System.Drawing.Point(3, 32)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(168, 21)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "      Terreno coesivo"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Image = CType(resources.GetObject("Label19.Image"), System.Drawing.Image)
        Me.Label19.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label19.Location = New System.Drawing.Point(3, 59)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(168, 21)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "      Roccia"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.SystemColors.Info
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Location = New System.Drawing.Point(10, 130)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(649, 26)
        Me.Panel3.TabIndex = 22
        '
        'Label8
        '
        Me.Label8.Image = CType(resources.GetObject("Label8.Image"), System.Drawing.Image)
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8.Location = New System.Drawing.Point(5, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(168, 21)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "      Palo trivellato"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.Location = New System.Drawing.Point(417, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(227, 21)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Portata per attrito laterale"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Location = New System.Drawing.Point(184, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(227, 21)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Portata di base"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.SystemColors.Window
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.c_sdsir1)
        Me.Panel4.Controls.Add(Me.c_sdsic1)
        Me.Panel4.Controls.Add(Me.c_sdsin1)
        Me.Panel4.Controls.Add(Me.c_sdbir1)
        Me.Panel4.Controls.Add(Me.c_sdbic1)
        Me.Panel4.Controls.Add(Me.c_sdbin1)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Location = New System.Drawing.Point(10, 158)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(649, 90)
        Me.Panel4.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.Image = CType(resources.GetObject("Label11.Image"), System.Drawing.Image)
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.Location = New System.Drawing.Point(3, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(168, 21)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "      Terreno non coesivo"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Image = CType(resources.GetObject("Label12.Image"), System.Drawing.Image)
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label12.Location = New System.Drawing.Point(3, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(168, 21)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "      Terreno coesivo"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Image = CType(resources.GetObject("Label13.Image"), System.Drawing.Image)
        Me.Label13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label13.Location = New System.Drawing.Point(3, 59)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(168, 21)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "      Roccia"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.Info
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Location = New System.Drawing.Point(10, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(649, 26)
        Me.Panel2.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(5, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 21)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "      Palo infisso"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Location = New System.Drawing.Point(417, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(227, 21)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Portata per attrito laterale"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(184, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(227, 21)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Portata di base"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.c_sdsir0)
        Me.Panel1.Controls.Add(Me.c_sdsic0)
        Me.Panel1.Controls.Add(Me.c_sdsin0)
        Me.Panel1.Controls.Add(Me.c_sdbir0)
        Me.Panel1.Controls.Add(Me.c_sdbic0)
        Me.Panel1.Controls.Add(Me.c_sdbin0)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Location = New System.Drawing.Point(10, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(649, 90)
        Me.Panel1.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(3, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "      Terreno non coesivo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.Location = New System.Drawing.Point(3, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(168, 21)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "      Terreno coesivo"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Image = CType(resources.GetObject("Label26.Image"), System.Drawing.Image)
        Me.Label26.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label26.Location = New System.Drawing.Point(3, 59)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(168, 21)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "      Roccia"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_il
        '
        Me.c_il.ImageStream = CType(resources.GetObject("c_il.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.c_il.TransparentColor = System.Drawing.Color.Transparent
        Me.c_il.Images.SetKeyName(0, "component.png")
        Me.c_il.Images.SetKeyName(1, "component_green.png")
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label44)
        Me.GroupBox7.Controls.Add(Me.Label45)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown3)
        Me.GroupBox7.Controls.Add(Me.Label46)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown4)
        Me.GroupBox7.Controls.Add(Me.Label47)
        Me.GroupBox7.Controls.Add(Me.Label48)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown5)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 280)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(659, 169)
        Me.GroupBox7.TabIndex = 19
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Spire o allargamenti anulari"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(9, 141)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(477, 13)
        Me.Label44.TabIndex = 25
        Me.Label44.Text = "Numero di diametri di distanza tra spira o allargamento anulare e punta per influ" & _
            "ire su portata di base." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(9, 47)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(365, 13)
        Me.Label45.TabIndex = 29
        Me.Label45.Text = "Numero di diametri di interferenza per spire o allargamenti anulari, in trazione." & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.DecimalPlaces = 2
        Me.NumericUpDown1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown1.Location = New System.Drawing.Point(589, 139)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(63, 20)
        Me.NumericUpDown1.TabIndex = 24
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.DecimalPlaces = 2
        Me.NumericUpDown2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown2.Location = New System.Drawing.Point(589, 45)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(63, 20)
        Me.NumericUpDown2.TabIndex = 28
        Me.NumericUpDown2.Value = New Decimal(New Integer() {30, 0, 0, 65536})
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.DecimalPlaces = 2
        Me.NumericUpDown3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown3.Location = New System.Drawing.Point(589, 105)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown3.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(63, 20)
        Me.NumericUpDown3.TabIndex = 27
        Me.NumericUpDown3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(9, 107)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(551, 26)
        Me.Label46.TabIndex = 26
        Me.Label46.Text = "Numero di diametri del palo per determinare la zona di influenza di spire o allarg" & _
            "amenti anulari, per portata in compressione, verso il basso."
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.DecimalPlaces = 2
        Me.NumericUpDown4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown4.Location = New System.Drawing.Point(589, 75)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown4.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(63, 20)
        Me.NumericUpDown4.TabIndex = 25
        Me.NumericUpDown4.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(9, 73)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(551, 26)
        Me.Label47.TabIndex = 24
        Me.Label47.Text = "Numero di diametri del palo per determinare la zona di influenza di spire o allarg" & _
            "amenti anulari, per portata in compressione, verso l'alto."
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(9, 21)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(393, 13)
        Me.Label48.TabIndex = 23
        Me.Label48.Text = "Numero di diametri di interferenza per spire o allargamenti anulari, in compressi" & _
            "one." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'NumericUpDown5
        '
        Me.NumericUpDown5.DecimalPlaces = 2
        Me.NumericUpDown5.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown5.Location = New System.Drawing.Point(589, 19)
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown5.Size = New System.Drawing.Size(63, 20)
        Me.NumericUpDown5.TabIndex = 22
        Me.NumericUpDown5.Value = New Decimal(New Integer() {30, 0, 0, 65536})
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.CheckBox1)
        Me.GroupBox8.Controls.Add(Me.Label49)
        Me.GroupBox8.Controls.Add(Me.CtrNumero1)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 591)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(659, 69)
        Me.GroupBox8.TabIndex = 18
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Verifiche"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(8, 45)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(145, 17)
        Me.CheckBox1.TabIndex = 12
        Me.CheckBox1.Text = "Verifica cedimenti a SLU."
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(9, 24)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(362, 13)
        Me.Label49.TabIndex = 11
        Me.Label49.Text = "C.A.: distanza di tolleranza per verifiche strutturali, da estremi, per copriferr" & _
            "o:"
        '
        'CtrNumero1
        '
        Me.CtrNumero1.Location = New System.Drawing.Point(575, 19)
        Me.CtrNumero1.Name = "CtrNumero1"
        Me.CtrNumero1.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1)
        Me.CtrNumero1.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.CtrNumero1.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.segnala
        Me.CtrNumero1.Size = New System.Drawing.Size(77, 20)
        Me.CtrNumero1.TabIndex = 10
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.NumericUpDown6)
        Me.GroupBox9.Controls.Add(Me.Label50)
        Me.GroupBox9.Controls.Add(Me.NumericUpDown7)
        Me.GroupBox9.Controls.Add(Me.Label51)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 202)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(659, 72)
        Me.GroupBox9.TabIndex = 17
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Portata di base"
        '
        'NumericUpDown6
        '
        Me.NumericUpDown6.DecimalPlaces = 2
        Me.NumericUpDown6.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown6.Location = New System.Drawing.Point(589, 42)
        Me.NumericUpDown6.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown6.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.NumericUpDown6.Size = New System.Drawing.Size(63, 20)
        Me.NumericUpDown6.TabIndex = 23
        Me.NumericUpDown6.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(9, 44)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(471, 13)
        Me.Label50.TabIndex = 22
        Me.Label50.Text = "Numero di diametri del palo per determinare la zona di influenza della portata di" & _
            " base, verso il basso"
        '
        'NumericUpDown7
        '
        Me.NumericUpDown7.DecimalPlaces = 2
        Me.NumericUpDown7.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown7.Location = New System.Drawing.Point(589, 16)
        Me.NumericUpDown7.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown7.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown7.Name = "NumericUpDown7"
        Me.NumericUpDown7.Size = New System.Drawing.Size(63, 20)
        Me.NumericUpDown7.TabIndex = 21
        Me.NumericUpDown7.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(9, 18)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(457, 13)
        Me.Label51.TabIndex = 20
        Me.Label51.Text = "Numero di diametri del palo per determinare la zona di influenza della portata di" & _
            " base, verso l'alto"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label52)
        Me.GroupBox10.Controls.Add(Me.CtrNumero2)
        Me.GroupBox10.Controls.Add(Me.Label53)
        Me.GroupBox10.Controls.Add(Me.CtrNumero3)
        Me.GroupBox10.Controls.Add(Me.Label54)
        Me.GroupBox10.Controls.Add(Me.CtrNumero4)
        Me.GroupBox10.Controls.Add(Me.Label55)
        Me.GroupBox10.Controls.Add(Me.CtrNumero5)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(659, 126)
        Me.GroupBox10.TabIndex = 14
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Parametri"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(9, 101)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(257, 13)
        Me.Label52.TabIndex = 24
        Me.Label52.Text = "Estensione in diametri dei tratti notevoli (sollecitazioni)"
        '
        'CtrNumero2
        '
        Me.CtrNumero2.Location = New System.Drawing.Point(379, 98)
        Me.CtrNumero2.Name = "CtrNumero2"
        Me.CtrNumero2.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1)
        Me.CtrNumero2.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.CtrNumero2.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.segnala
        Me.CtrNumero2.Size = New System.Drawing.Size(77, 20)
        Me.CtrNumero2.TabIndex = 23
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(9, 75)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(328, 13)
        Me.Label53.TabIndex = 22
        Me.Label53.Text = "Massima distanza fra le quote di calcolo (sollecitazioni - tratti regolari)"
        '
        'CtrNumero3
        '
        Me.CtrNumero3.Location = New System.Drawing.Point(379, 72)
        Me.CtrNumero3.Name = "CtrNumero3"
        Me.CtrNumero3.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1)
        Me.CtrNumero3.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.CtrNumero3.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.segnala
        Me.CtrNumero3.Size = New System.Drawing.Size(77, 20)
        Me.CtrNumero3.TabIndex = 21
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(9, 49)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(334, 13)
        Me.Label54.TabIndex = 20
        Me.Label54.Text = "Massima distanza fra le quote di calcolo (sollecitazioni  - tratti notevoli)"
        '
        'CtrNumero4
        '
        Me.CtrNumero4.Location = New System.Drawing.Point(379, 46)
        Me.CtrNumero4.Name = "CtrNumero4"
        Me.CtrNumero4.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1)
        Me.CtrNumero4.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.CtrNumero4.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.segnala
        Me.CtrNumero4.Size = New System.Drawing.Size(77, 20)
        Me.CtrNumero4.TabIndex = 19
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(9, 23)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(236, 13)
        Me.Label55.TabIndex = 18
        Me.Label55.Text = "Massima distanza fra le quote di calcolo (portate)"
        '
        'CtrNumero5
        '
        Me.CtrNumero5.Location = New System.Drawing.Point(379, 20)
        Me.CtrNumero5.Name = "CtrNumero5"
        Me.CtrNumero5.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1)
        Me.CtrNumero5.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.CtrNumero5.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.segnala
        Me.CtrNumero5.Size = New System.Drawing.Size(77, 20)
        Me.CtrNumero5.TabIndex = 9
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.NumericUpDown8)
        Me.GroupBox11.Controls.Add(Me.Label56)
        Me.GroupBox11.Location = New System.Drawing.Point(6, 138)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(659, 58)
        Me.GroupBox11.TabIndex = 16
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Portata laterale"
        '
        'NumericUpDown8
        '
        Me.NumericUpDown8.DecimalPlaces = 2
        Me.NumericUpDown8.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown8.Location = New System.Drawing.Point(589, 22)
        Me.NumericUpDown8.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown8.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown8.Name = "NumericUpDown8"
        Me.NumericUpDown8.Size = New System.Drawing.Size(63, 20)
        Me.NumericUpDown8.TabIndex = 21
        Me.NumericUpDown8.Value = New Decimal(New Integer() {7, 0, 0, 65536})
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(9, 18)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(551, 26)
        Me.Label56.TabIndex = 20
        Me.Label56.Text = "Valore del coefficiente da applicare alla portata laterale per palo in compressio" & _
            "ne, per ricavare il valore della portata in trazione, in mancanza di indicazioni" & _
            " specifiche"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.CheckBox2)
        Me.GroupBox12.Controls.Add(Me.CheckBox3)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 455)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(659, 67)
        Me.GroupBox12.TabIndex = 13
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Sollecitazioni"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(8, 42)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(507, 17)
        Me.CheckBox2.TabIndex = 1
        Me.CheckBox2.Text = "Aggiunge il peso proprio della fondazione alle azioni esterne (solo per azioni ap" & _
            "plicate alla forma libera)."
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(8, 19)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(308, 17)
        Me.CheckBox3.TabIndex = 0
        Me.CheckBox3.Text = "Aggiunge il peso proprio dei pali alle azioni esterne (sempre)."
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'DlgOpzioniCalcolo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(703, 755)
        Me.Controls.Add(Me.c_bt_re)
        Me.Controls.Add(Me.c_tab1)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgOpzioniCalcolo"
        Me.ShowInTaskbar = False
        Me.Text = "Opzioni Calcolo"
        CType(Me.c_sdsir3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsic3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsin3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbir3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbic3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbin3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsir2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsin2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbir2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbin2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsir1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsic1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsin1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbir1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbic1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbin1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsir0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsic0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsin0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbir0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbic0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbin0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsir4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsic4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdsin4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbir4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbic4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_sdbin4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.c_qscit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_ndisiaac, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_tab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        CType(Me.c_lidiin_nd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.c_nddppipb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_ndisiaat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_qaacndi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_qaacnds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.c_qdndi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_qdnds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
