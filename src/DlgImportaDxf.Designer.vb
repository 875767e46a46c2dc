Imports OmniaIS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgImportaDxf
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgImportaDxf))
        Me.c_bt_annulla = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.c_bt_leggi = New System.Windows.Forms.Button
        Me.c_bt_apri = New System.Windows.Forms.Button
        Me.c_nf = New System.Windows.Forms.TextBox
        Me.c_csa = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.c_csv = New System.Windows.Forms.NumericUpDown
        Me.c_ndc = New System.Windows.Forms.NumericUpDown
        Me.c_teb = New System.Windows.Forms.CheckBox
        Me.c_splcon0 = New System.Windows.Forms.SplitContainer
        Me.c_cad = New OmniaIS.CtrMiniCad
        Me.c_pancol0 = New OmniaIS.CtrPanColonna
        Me.c_panten0 = New OmniaIS.CtrPanTendina
        Me.c_panpan0 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.c_nmel = New System.Windows.Forms.NumericUpDown
        Me.c_iobsv = New System.Windows.Forms.ComboBox
        Me.c_panten1 = New OmniaIS.CtrPanTendina
        Me.c_panpan1 = New System.Windows.Forms.Panel
        Me.c_icfly = New System.Windows.Forms.Label
        Me.c_icfly1 = New OmniaIS.CtrNumero
        Me.c_icfly0 = New OmniaIS.CtrNumero
        Me.c_icflx = New System.Windows.Forms.Label
        Me.c_icflx1 = New OmniaIS.CtrNumero
        Me.c_icflx0 = New OmniaIS.CtrNumero
        Me.c_icfl = New System.Windows.Forms.CheckBox
        Me.c_ilad_d = New OmniaIS.CtrNumero
        Me.c_ilad = New System.Windows.Forms.CheckBox
        Me.c_icfd_max = New OmniaIS.CtrNumero
        Me.c_icfd_min = New OmniaIS.CtrNumero
        Me.c_icfd = New System.Windows.Forms.CheckBox
        Me.c_icul = New System.Windows.Forms.CheckBox
        Me.c_icvl = New System.Windows.Forms.ComboBox
        Me.c_icuc = New System.Windows.Forms.CheckBox
        Me.c_icvc = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.c_icsc0 = New System.Windows.Forms.RadioButton
        Me.c_icsc2 = New System.Windows.Forms.RadioButton
        Me.c_icsc1 = New System.Windows.Forms.RadioButton
        Me.c_bt_canc = New System.Windows.Forms.Button
        Me.c_ofd = New System.Windows.Forms.OpenFileDialog
        Me.c_tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.c_bt_attpal = New System.Windows.Forms.Button
        Me.c_bt_dispal = New System.Windows.Forms.Button
        Me.c_bt_de = New System.Windows.Forms.Button
        Me.c_cmd_coda = New OmniaIS.AppCodaComandi(Me.components)
        Me.c_cad_info = New System.Windows.Forms.Label
        CType(Me.c_csv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_ndc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_splcon0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splcon0.Panel1.SuspendLayout()
        Me.c_splcon0.Panel2.SuspendLayout()
        Me.c_splcon0.SuspendLayout()
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_pancol0.SuspendLayout()
        Me.c_panten0.SuspendLayout()
        Me.c_panpan0.SuspendLayout()
        CType(Me.c_nmel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_panten1.SuspendLayout()
        Me.c_panpan1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_bt_annulla
        '
        Me.c_bt_annulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_annulla.Image = CType(resources.GetObject("c_bt_annulla.Image"), System.Drawing.Image)
        Me.c_bt_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_annulla.Location = New System.Drawing.Point(737, 539)
        Me.c_bt_annulla.Name = "c_bt_annulla"
        Me.c_bt_annulla.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_annulla.TabIndex = 18
        Me.c_bt_annulla.Text = "    Annulla"
        Me.c_bt_annulla.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(656, 539)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 17
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'c_bt_leggi
        '
        Me.c_bt_leggi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_leggi.Image = CType(resources.GetObject("c_bt_leggi.Image"), System.Drawing.Image)
        Me.c_bt_leggi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_leggi.Location = New System.Drawing.Point(731, 10)
        Me.c_bt_leggi.Name = "c_bt_leggi"
        Me.c_bt_leggi.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_leggi.TabIndex = 21
        Me.c_bt_leggi.Text = "    Carica"
        Me.c_tip.SetToolTip(Me.c_bt_leggi, "Rilegge il file .DXF selezionato, secondo le opzioni impostate.")
        Me.c_bt_leggi.UseVisualStyleBackColor = True
        '
        'c_bt_apri
        '
        Me.c_bt_apri.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_apri.Image = CType(resources.GetObject("c_bt_apri.Image"), System.Drawing.Image)
        Me.c_bt_apri.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_apri.Location = New System.Drawing.Point(650, 10)
        Me.c_bt_apri.Name = "c_bt_apri"
        Me.c_bt_apri.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_apri.TabIndex = 20
        Me.c_bt_apri.Text = "    Apri..."
        Me.c_tip.SetToolTip(Me.c_bt_apri, "Sceglie un file .DXF da cui leggere i dati.")
        Me.c_bt_apri.UseVisualStyleBackColor = True
        '
        'c_nf
        '
        Me.c_nf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_nf.Location = New System.Drawing.Point(12, 12)
        Me.c_nf.Name = "c_nf"
        Me.c_nf.Size = New System.Drawing.Size(632, 20)
        Me.c_nf.TabIndex = 19
        Me.c_tip.SetToolTip(Me.c_nf, "File .DXF da cui vengono letti i dati.")
        '
        'c_csa
        '
        Me.c_csa.AutoSize = True
        Me.c_csa.Checked = True
        Me.c_csa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.c_csa.Location = New System.Drawing.Point(9, 3)
        Me.c_csa.Name = "c_csa"
        Me.c_csa.Size = New System.Drawing.Size(161, 17)
        Me.c_csa.TabIndex = 3
        Me.c_csa.Text = "Applica coefficiente di scala:"
        Me.c_tip.SetToolTip(Me.c_csa, "Le coordinate lette dal file .DXF vengono moltiplicate per questo coefficiente, p" & _
                "er ottenere lunghezze in [cm].")
        Me.c_csa.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(181, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Numero di decimali per le coordinate:"
        '
        'c_csv
        '
        Me.c_csv.DecimalPlaces = 3
        Me.c_csv.Location = New System.Drawing.Point(219, 2)
        Me.c_csv.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.c_csv.Name = "c_csv"
        Me.c_csv.Size = New System.Drawing.Size(59, 20)
        Me.c_csv.TabIndex = 5
        Me.c_tip.SetToolTip(Me.c_csv, "Coefficiente di scala per passare ai [cm].")
        Me.c_csv.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'c_ndc
        '
        Me.c_ndc.Location = New System.Drawing.Point(219, 25)
        Me.c_ndc.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.c_ndc.Name = "c_ndc"
        Me.c_ndc.Size = New System.Drawing.Size(59, 20)
        Me.c_ndc.TabIndex = 11
        Me.c_tip.SetToolTip(Me.c_ndc, "Le coordinate lette dal file .DXF vengono arrotondate a questo numero di cifre de" & _
                "cimali.")
        Me.c_ndc.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'c_teb
        '
        Me.c_teb.AutoSize = True
        Me.c_teb.Checked = True
        Me.c_teb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.c_teb.Location = New System.Drawing.Point(9, 78)
        Me.c_teb.Name = "c_teb"
        Me.c_teb.Size = New System.Drawing.Size(224, 17)
        Me.c_teb.TabIndex = 9
        Me.c_teb.Text = "Trascura gli elementi all'interno dei blocchi"
        Me.c_tip.SetToolTip(Me.c_teb, "Nella lettura del file .DXF, trascura gli elementi geometrici interni ai blocchi o" & _
                " ai riferimenti ai blocchi.")
        Me.c_teb.UseVisualStyleBackColor = True
        '
        'c_splcon0
        '
        Me.c_splcon0.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_splcon0.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.c_splcon0.Location = New System.Drawing.Point(12, 39)
        Me.c_splcon0.Name = "c_splcon0"
        '
        'c_splcon0.Panel1
        '
        Me.c_splcon0.Panel1.Controls.Add(Me.c_cad)
        '
        'c_splcon0.Panel2
        '
        Me.c_splcon0.Panel2.AutoScroll = True
        Me.c_splcon0.Panel2.Controls.Add(Me.c_pancol0)
        Me.c_splcon0.Size = New System.Drawing.Size(800, 494)
        Me.c_splcon0.SplitterDistance = 500
        Me.c_splcon0.TabIndex = 23
        '
        'c_cad
        '
        Me.c_cad.BackColor = System.Drawing.SystemColors.Window
        Me.c_cad.CadMarginiColoreSfondo = System.Drawing.Color.BurlyWood
        Me.c_cad.CadMarginiDisegnoPixel = CType(8, Short)
        Me.c_cad.CadMarginiPixel = CType(12, Short)
        Me.c_cad.CadMarginiTestoPixel = CType(10, Short)
        Me.c_cad.CadModoMargini = OmniaIS.CtrMiniCad.ModoMargini.GriglieTesto
        Me.c_cad.CadNodiAttivi = True
        Me.c_cad.CadSoloLimitiTZ = False
        Me.c_cad.CadTrappolaAttiva = True
        Me.c_cad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_cad.Location = New System.Drawing.Point(0, 0)
        Me.c_cad.Name = "c_cad"
        Me.c_cad.Size = New System.Drawing.Size(500, 494)
        Me.c_cad.TabIndex = 2
        '
        'c_pancol0
        '
        Me.c_pancol0.AutoSize = True
        Me.c_pancol0.Controls.Add(Me.c_panten0)
        Me.c_pancol0.Controls.Add(Me.c_panten1)
        Me.c_pancol0.Location = New System.Drawing.Point(3, 3)
        Me.c_pancol0.Name = "c_pancol0"
        Me.c_pancol0.Size = New System.Drawing.Size(290, 434)
        Me.c_pancol0.TabIndex = 3
        '
        'c_panten0
        '
        Me.c_panten0.Controls.Add(Me.c_panpan0)
        Me.c_panten0.Location = New System.Drawing.Point(3, 3)
        Me.c_panten0.Name = "c_panten0"
        Me.c_panten0.PanColoreSfondoTitolo0 = System.Drawing.Color.BurlyWood
        Me.c_panten0.PanColoreSfondoTitolo1 = System.Drawing.Color.White
        Me.c_panten0.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_panten0.PanImmagine = Nothing
        Me.c_panten0.PanTitolo = "Opzioni"
        Me.c_panten0.Size = New System.Drawing.Size(284, 145)
        Me.c_panten0.TabIndex = 6
        '
        'c_panpan0
        '
        Me.c_panpan0.Controls.Add(Me.Label2)
        Me.c_panpan0.Controls.Add(Me.c_nmel)
        Me.c_panpan0.Controls.Add(Me.c_iobsv)
        Me.c_panpan0.Controls.Add(Me.c_csa)
        Me.c_panpan0.Controls.Add(Me.c_teb)
        Me.c_panpan0.Controls.Add(Me.Label1)
        Me.c_panpan0.Controls.Add(Me.c_ndc)
        Me.c_panpan0.Controls.Add(Me.c_csv)
        Me.c_panpan0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_panpan0.Location = New System.Drawing.Point(0, 20)
        Me.c_panpan0.Name = "c_panpan0"
        Me.c_panpan0.Size = New System.Drawing.Size(284, 125)
        Me.c_panpan0.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(162, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Numero massimo di elementi letti:"
        '
        'c_nmel
        '
        Me.c_nmel.Location = New System.Drawing.Point(219, 101)
        Me.c_nmel.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.c_nmel.Name = "c_nmel"
        Me.c_nmel.Size = New System.Drawing.Size(59, 20)
        Me.c_nmel.TabIndex = 13
        '
        'c_iobsv
        '
        Me.c_iobsv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_iobsv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_iobsv.FormattingEnabled = True
        Me.c_iobsv.Location = New System.Drawing.Point(9, 51)
        Me.c_iobsv.Name = "c_iobsv"
        Me.c_iobsv.Size = New System.Drawing.Size(269, 21)
        Me.c_iobsv.TabIndex = 5
        Me.c_tip.SetToolTip(Me.c_iobsv, resources.GetString("c_iobsv.ToolTip"))
        '
        'c_panten1
        '
        Me.c_panten1.Controls.Add(Me.c_panpan1)
        Me.c_panten1.Location = New System.Drawing.Point(3, 154)
        Me.c_panten1.Name = "c_panten1"
        Me.c_panten1.PanColoreSfondoTitolo0 = System.Drawing.Color.White
        Me.c_panten1.PanColoreSfondoTitolo1 = System.Drawing.Color.BurlyWood
        Me.c_panten1.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_panten1.PanImmagine = Nothing
        Me.c_panten1.PanTitolo = "Posizione Pali"
        Me.c_panten1.Size = New System.Drawing.Size(284, 277)
        Me.c_panten1.TabIndex = 5
        '
        'c_panpan1
        '
        Me.c_panpan1.Controls.Add(Me.c_icfly)
        Me.c_panpan1.Controls.Add(Me.c_icfly1)
        Me.c_panpan1.Controls.Add(Me.c_icfly0)
        Me.c_panpan1.Controls.Add(Me.c_icflx)
        Me.c_panpan1.Controls.Add(Me.c_icflx1)
        Me.c_panpan1.Controls.Add(Me.c_icflx0)
        Me.c_panpan1.Controls.Add(Me.c_icfl)
        Me.c_panpan1.Controls.Add(Me.c_ilad_d)
        Me.c_panpan1.Controls.Add(Me.c_ilad)
        Me.c_panpan1.Controls.Add(Me.c_icfd_max)
        Me.c_panpan1.Controls.Add(Me.c_icfd_min)
        Me.c_panpan1.Controls.Add(Me.c_icfd)
        Me.c_panpan1.Controls.Add(Me.c_icul)
        Me.c_panpan1.Controls.Add(Me.c_icvl)
        Me.c_panpan1.Controls.Add(Me.c_icuc)
        Me.c_panpan1.Controls.Add(Me.c_icvc)
        Me.c_panpan1.Controls.Add(Me.GroupBox1)
        Me.c_panpan1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_panpan1.Location = New System.Drawing.Point(0, 20)
        Me.c_panpan1.Name = "c_panpan1"
        Me.c_panpan1.Size = New System.Drawing.Size(284, 257)
        Me.c_panpan1.TabIndex = 8
        '
        'c_icfly
        '
        Me.c_icfly.AutoSize = True
        Me.c_icfly.Location = New System.Drawing.Point(7, 235)
        Me.c_icfly.Name = "c_icfly"
        Me.c_icfly.Size = New System.Drawing.Size(64, 13)
        Me.c_icfly.TabIndex = 46
        Me.c_icfly.Text = "Y (min-max):"
        '
        'c_icfly1
        '
        Me.c_icfly1.Location = New System.Drawing.Point(187, 232)
        Me.c_icfly1.Name = "c_icfly1"
        Me.c_icfly1.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.glung, OmniaIS.UMis.TipoDimensione.dlung, 1.0R)
        Me.c_icfly1.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec, 2, 6, -1, OmniaIS.UMis.SimboliUnita.Nessuno)
        Me.c_icfly1.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.ErrContinuo
        Me.c_icfly1.Size = New System.Drawing.Size(94, 20)
        Me.c_icfly1.TabIndex = 45
        Me.c_tip.SetToolTip(Me.c_icfly1, "Coordinata Y massima.")
        '
        'c_icfly0
        '
        Me.c_icfly0.Location = New System.Drawing.Point(87, 232)
        Me.c_icfly0.Name = "c_icfly0"
        Me.c_icfly0.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.glung, OmniaIS.UMis.TipoDimensione.dlung, 1.0R)
        Me.c_icfly0.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec, 2, 6, -1, OmniaIS.UMis.SimboliUnita.Nessuno)
        Me.c_icfly0.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.ErrContinuo
        Me.c_icfly0.Size = New System.Drawing.Size(94, 20)
        Me.c_icfly0.TabIndex = 44
        Me.c_tip.SetToolTip(Me.c_icfly0, "Coordinata Y minima.")
        '
        'c_icflx
        '
        Me.c_icflx.AutoSize = True
        Me.c_icflx.Location = New System.Drawing.Point(7, 209)
        Me.c_icflx.Name = "c_icflx"
        Me.c_icflx.Size = New System.Drawing.Size(64, 13)
        Me.c_icflx.TabIndex = 43
        Me.c_icflx.Text = "X (min-max):"
        '
        'c_icflx1
        '
        Me.c_icflx1.Location = New System.Drawing.Point(187, 206)
        Me.c_icflx1.Name = "c_icflx1"
        Me.c_icflx1.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.glung, OmniaIS.UMis.TipoDimensione.dlung, 1.0R)
        Me.c_icflx1.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec, 2, 6, -1, OmniaIS.UMis.SimboliUnita.Nessuno)
        Me.c_icflx1.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.ErrContinuo
        Me.c_icflx1.Size = New System.Drawing.Size(94, 20)
        Me.c_icflx1.TabIndex = 42
        Me.c_tip.SetToolTip(Me.c_icflx1, "Coordinata X massima.")
        '
        'c_icflx0
        '
        Me.c_icflx0.Location = New System.Drawing.Point(87, 206)
        Me.c_icflx0.Name = "c_icflx0"
        Me.c_icflx0.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.glung, OmniaIS.UMis.TipoDimensione.dlung, 1.0R)
        Me.c_icflx0.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec, 2, 6, -1, OmniaIS.UMis.SimboliUnita.Nessuno)
        Me.c_icflx0.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.ErrContinuo
        Me.c_icflx0.Size = New System.Drawing.Size(94, 20)
        Me.c_icflx0.TabIndex = 41
        Me.c_tip.SetToolTip(Me.c_icflx0, "Coordinata X minima.")
        '
        'c_icfl
        '
        Me.c_icfl.AutoSize = True
        Me.c_icfl.Location = New System.Drawing.Point(9, 183)
        Me.c_icfl.Name = "c_icfl"
        Me.c_icfl.Size = New System.Drawing.Size(226, 17)
        Me.c_icfl.TabIndex = 40
        Me.c_icfl.Text = "Importa solo posizioni entro i seguenti limiti:"
        Me.c_tip.SetToolTip(Me.c_icfl, "Trascura i pali aventi posizione al di fuori dei limiti indicati.")
        Me.c_icfl.UseVisualStyleBackColor = True
        '
        'c_ilad_d
        '
        Me.c_ilad_d.Location = New System.Drawing.Point(219, 108)
        Me.c_ilad_d.Name = "c_ilad_d"
        Me.c_ilad_d.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.glung, OmniaIS.UMis.TipoDimensione.dlung, 1.0R)
        Me.c_ilad_d.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec, 2, 6, -1, OmniaIS.UMis.SimboliUnita.Nessuno)
        Me.c_ilad_d.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.ErrContinuo
        Me.c_ilad_d.Size = New System.Drawing.Size(62, 20)
        Me.c_ilad_d.TabIndex = 39
        Me.c_tip.SetToolTip(Me.c_ilad_d, "Diametro.")
        '
        'c_ilad
        '
        Me.c_ilad.AutoSize = True
        Me.c_ilad.Checked = True
        Me.c_ilad.CheckState = System.Windows.Forms.CheckState.Checked
        Me.c_ilad.Location = New System.Drawing.Point(9, 111)
        Me.c_ilad.Name = "c_ilad"
        Me.c_ilad.Size = New System.Drawing.Size(183, 17)
        Me.c_ilad.TabIndex = 38
        Me.c_ilad.Text = "Per crocette, assegna il diametro:"
        Me.c_tip.SetToolTip(Me.c_ilad, "Solo per crocette: assegna il diametro indicato ai pali.")
        Me.c_ilad.UseVisualStyleBackColor = True
        '
        'c_icfd_max
        '
        Me.c_icfd_max.Location = New System.Drawing.Point(141, 157)
        Me.c_icfd_max.Name = "c_icfd_max"
        Me.c_icfd_max.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.glung, OmniaIS.UMis.TipoDimensione.dlung, 1.0R)
        Me.c_icfd_max.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec, 2, 6, -1, OmniaIS.UMis.SimboliUnita.Nessuno)
        Me.c_icfd_max.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.ErrContinuo
        Me.c_icfd_max.Size = New System.Drawing.Size(94, 20)
        Me.c_icfd_max.TabIndex = 37
        Me.c_tip.SetToolTip(Me.c_icfd_max, "Diametro massimo.")
        '
        'c_icfd_min
        '
        Me.c_icfd_min.Location = New System.Drawing.Point(9, 157)
        Me.c_icfd_min.Name = "c_icfd_min"
        Me.c_icfd_min.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.glung, OmniaIS.UMis.TipoDimensione.dlung, 1.0R)
        Me.c_icfd_min.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec, 2, 6, -1, OmniaIS.UMis.SimboliUnita.Nessuno)
        Me.c_icfd_min.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.ErrContinuo
        Me.c_icfd_min.Size = New System.Drawing.Size(94, 20)
        Me.c_icfd_min.TabIndex = 36
        Me.c_tip.SetToolTip(Me.c_icfd_min, "Diametro minimo.")
        '
        'c_icfd
        '
        Me.c_icfd.AutoSize = True
        Me.c_icfd.Location = New System.Drawing.Point(9, 134)
        Me.c_icfd.Name = "c_icfd"
        Me.c_icfd.Size = New System.Drawing.Size(185, 17)
        Me.c_icfd.TabIndex = 9
        Me.c_icfd.Text = "Importa solo diametri compresi tra:"
        Me.c_tip.SetToolTip(Me.c_icfd, "Trascura i pali aventi diametro al di fuori dei limiti indicati.")
        Me.c_icfd.UseVisualStyleBackColor = True
        '
        'c_icul
        '
        Me.c_icul.AutoSize = True
        Me.c_icul.Location = New System.Drawing.Point(141, 8)
        Me.c_icul.Name = "c_icul"
        Me.c_icul.Size = New System.Drawing.Size(56, 17)
        Me.c_icul.TabIndex = 8
        Me.c_icul.Text = "Livello"
        Me.c_tip.SetToolTip(Me.c_icul, "Se selezionato, considera soltanto le entità geometriche situate su uno specific" & _
                "o livello (layer).")
        Me.c_icul.UseVisualStyleBackColor = True
        '
        'c_icvl
        '
        Me.c_icvl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_icvl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_icvl.FormattingEnabled = True
        Me.c_icvl.Location = New System.Drawing.Point(141, 31)
        Me.c_icvl.Name = "c_icvl"
        Me.c_icvl.Size = New System.Drawing.Size(140, 21)
        Me.c_icvl.TabIndex = 7
        Me.c_tip.SetToolTip(Me.c_icvl, "Selezionare un livello.")
        '
        'c_icuc
        '
        Me.c_icuc.AutoSize = True
        Me.c_icuc.Location = New System.Drawing.Point(141, 58)
        Me.c_icuc.Name = "c_icuc"
        Me.c_icuc.Size = New System.Drawing.Size(56, 17)
        Me.c_icuc.TabIndex = 3
        Me.c_icuc.Text = "Colore"
        Me.c_tip.SetToolTip(Me.c_icuc, "Se selezionato, considera soltanto le entità geometriche aventi il colore specifi" & _
                "cato.")
        Me.c_icuc.UseVisualStyleBackColor = True
        '
        'c_icvc
        '
        Me.c_icvc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_icvc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_icvc.FormattingEnabled = True
        Me.c_icvc.Location = New System.Drawing.Point(141, 81)
        Me.c_icvc.Name = "c_icvc"
        Me.c_icvc.Size = New System.Drawing.Size(140, 21)
        Me.c_icvc.TabIndex = 2
        Me.c_tip.SetToolTip(Me.c_icvc, "Selezionare un colore.")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.c_icsc0)
        Me.GroupBox1.Controls.Add(Me.c_icsc2)
        Me.GroupBox1.Controls.Add(Me.c_icsc1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(132, 97)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Opzioni disegno"
        '
        'c_icsc0
        '
        Me.c_icsc0.AutoSize = True
        Me.c_icsc0.Location = New System.Drawing.Point(6, 19)
        Me.c_icsc0.Name = "c_icsc0"
        Me.c_icsc0.Size = New System.Drawing.Size(88, 17)
        Me.c_icsc0.TabIndex = 0
        Me.c_icsc0.Text = "Solo crocette"
        Me.c_tip.SetToolTip(Me.c_icsc0, "Considera tra le possibili posizioni dei pali soltanto i segmenti che si intersec" & _
                "ano formando una croce.")
        Me.c_icsc0.UseVisualStyleBackColor = True
        '
        'c_icsc2
        '
        Me.c_icsc2.AutoSize = True
        Me.c_icsc2.Location = New System.Drawing.Point(6, 69)
        Me.c_icsc2.Name = "c_icsc2"
        Me.c_icsc2.Size = New System.Drawing.Size(106, 17)
        Me.c_icsc2.TabIndex = 2
        Me.c_icsc2.Text = "Crocette e cerchi"
        Me.c_tip.SetToolTip(Me.c_icsc2, "Considera tra le possibili posizioni dei pali soltanto i segmenti che si intersec" & _
                "ano formando una croce e i centri dei cerchi.")
        Me.c_icsc2.UseVisualStyleBackColor = True
        '
        'c_icsc1
        '
        Me.c_icsc1.AutoSize = True
        Me.c_icsc1.Checked = True
        Me.c_icsc1.Location = New System.Drawing.Point(6, 44)
        Me.c_icsc1.Name = "c_icsc1"
        Me.c_icsc1.Size = New System.Drawing.Size(78, 17)
        Me.c_icsc1.TabIndex = 1
        Me.c_icsc1.TabStop = True
        Me.c_icsc1.Text = "Solo cerchi"
        Me.c_tip.SetToolTip(Me.c_icsc1, "Considera tra le possibili posizioni dei pali soltanto i centri dei cerchi.")
        Me.c_icsc1.UseVisualStyleBackColor = True
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(715, 539)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_canc.TabIndex = 18
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        '
        'c_ofd
        '
        Me.c_ofd.FileName = "OpenFileDialog1"
        '
        'c_bt_attpal
        '
        Me.c_bt_attpal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_bt_attpal.Image = CType(resources.GetObject("c_bt_attpal.Image"), System.Drawing.Image)
        Me.c_bt_attpal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_attpal.Location = New System.Drawing.Point(12, 539)
        Me.c_bt_attpal.Name = "c_bt_attpal"
        Me.c_bt_attpal.Size = New System.Drawing.Size(23, 23)
        Me.c_bt_attpal.TabIndex = 25
        Me.c_tip.SetToolTip(Me.c_bt_attpal, "Seleziona (con finestra) i pali da attivare, per l'importazione.")
        Me.c_bt_attpal.UseVisualStyleBackColor = True
        '
        'c_bt_dispal
        '
        Me.c_bt_dispal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_bt_dispal.Image = CType(resources.GetObject("c_bt_dispal.Image"), System.Drawing.Image)
        Me.c_bt_dispal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_dispal.Location = New System.Drawing.Point(41, 539)
        Me.c_bt_dispal.Name = "c_bt_dispal"
        Me.c_bt_dispal.Size = New System.Drawing.Size(23, 23)
        Me.c_bt_dispal.TabIndex = 26
        Me.c_tip.SetToolTip(Me.c_bt_dispal, "Seleziona (con finestra) i pali che non saranno importati.")
        Me.c_bt_dispal.UseVisualStyleBackColor = True
        '
        'c_bt_de
        '
        Me.c_bt_de.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_de.Image = CType(resources.GetObject("c_bt_de.Image"), System.Drawing.Image)
        Me.c_bt_de.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_de.Location = New System.Drawing.Point(558, 539)
        Me.c_bt_de.Name = "c_bt_de"
        Me.c_bt_de.Size = New System.Drawing.Size(92, 23)
        Me.c_bt_de.TabIndex = 24
        Me.c_bt_de.Text = "Default"
        Me.c_bt_de.UseVisualStyleBackColor = True
        '
        'c_cmd_coda
        '
        Me.c_cmd_coda.NumeroMax = 2
        '
        'c_cad_info
        '
        Me.c_cad_info.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cad_info.AutoSize = True
        Me.c_cad_info.Location = New System.Drawing.Point(70, 544)
        Me.c_cad_info.Name = "c_cad_info"
        Me.c_cad_info.Size = New System.Drawing.Size(186, 13)
        Me.c_cad_info.TabIndex = 27
        Me.c_cad_info.Text = "Non sono stati riconosciuti pali nel file."
        '
        'DlgImportaDxf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 574)
        Me.Controls.Add(Me.c_cad_info)
        Me.Controls.Add(Me.c_bt_dispal)
        Me.Controls.Add(Me.c_bt_attpal)
        Me.Controls.Add(Me.c_bt_de)
        Me.Controls.Add(Me.c_splcon0)
        Me.Controls.Add(Me.c_bt_leggi)
        Me.Controls.Add(Me.c_bt_apri)
        Me.Controls.Add(Me.c_nf)
        Me.Controls.Add(Me.c_bt_annulla)
        Me.Controls.Add(Me.c_bt_ok)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgImportaDxf"
        Me.ShowInTaskbar = False
        Me.Text = "Importa palificata da tavola DXF"
        CType(Me.c_csv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_ndc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splcon0.Panel1.ResumeLayout(False)
        Me.c_splcon0.Panel2.ResumeLayout(False)
        Me.c_splcon0.Panel2.PerformLayout()
        CType(Me.c_splcon0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splcon0.ResumeLayout(False)
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_pancol0.ResumeLayout(False)
        Me.c_panten0.ResumeLayout(False)
        Me.c_panpan0.ResumeLayout(False)
        Me.c_panpan0.PerformLayout()
        CType(Me.c_nmel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_panten1.ResumeLayout(False)
        Me.c_panpan1.ResumeLayout(False)
        Me.c_panpan1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents c_bt_annulla As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents c_bt_leggi As System.Windows.Forms.Button
    Friend WithEvents c_bt_apri As System.Windows.Forms.Button
    Friend WithEvents c_nf As System.Windows.Forms.TextBox
    Friend WithEvents c_csa As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_csv As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_ndc As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_teb As System.Windows.Forms.CheckBox
    Friend WithEvents c_splcon0 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_cad As OmniaIS.CtrMiniCad
    Friend WithEvents c_pancol0 As OmniaIS.CtrPanColonna
    Friend WithEvents c_panten0 As OmniaIS.CtrPanTendina
    Friend WithEvents c_panpan0 As System.Windows.Forms.Panel
    Friend WithEvents c_panten1 As OmniaIS.CtrPanTendina
    Friend WithEvents c_panpan1 As System.Windows.Forms.Panel
    Friend WithEvents c_icul As System.Windows.Forms.CheckBox
    Friend WithEvents c_icvl As System.Windows.Forms.ComboBox
    Friend WithEvents c_icuc As System.Windows.Forms.CheckBox
    Friend WithEvents c_icvc As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents c_icsc0 As System.Windows.Forms.RadioButton
    Friend WithEvents c_icsc2 As System.Windows.Forms.RadioButton
    Friend WithEvents c_icsc1 As System.Windows.Forms.RadioButton
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents c_tip As System.Windows.Forms.ToolTip
    Friend WithEvents c_icfd As System.Windows.Forms.CheckBox
    Friend WithEvents c_icfd_max As OmniaIS.CtrNumero
    Friend WithEvents c_icfd_min As OmniaIS.CtrNumero
    Friend WithEvents c_iobsv As System.Windows.Forms.ComboBox
    Friend WithEvents c_bt_de As System.Windows.Forms.Button
    Friend WithEvents c_ilad_d As OmniaIS.CtrNumero
    Friend WithEvents c_ilad As System.Windows.Forms.CheckBox
    Friend WithEvents c_cmd_coda As OmniaIS.AppCodaComandi
    Friend WithEvents c_bt_attpal As System.Windows.Forms.Button
    Friend WithEvents c_bt_dispal As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents c_nmel As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_cad_info As System.Windows.Forms.Label
    Friend WithEvents c_icfl As System.Windows.Forms.CheckBox
    Friend WithEvents c_icflx As System.Windows.Forms.Label
    Friend WithEvents c_icflx1 As OmniaIS.CtrNumero
    Friend WithEvents c_icflx0 As OmniaIS.CtrNumero
    Friend WithEvents c_icfly As System.Windows.Forms.Label
    Friend WithEvents c_icfly1 As OmniaIS.CtrNumero
    Friend WithEvents c_icfly0 As OmniaIS.CtrNumero
End Class
