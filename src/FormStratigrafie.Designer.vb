<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormStratigrafie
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
    'Può essere modificata mediante Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormStratigrafie))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.c_status = New System.Windows.Forms.StatusStrip()
        Me.c_status_txt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtitolo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtesto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_xy = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_splcon0 = New System.Windows.Forms.SplitContainer()
        Me.c_splcon2 = New System.Windows.Forms.SplitContainer()
        Me.c_lststr = New System.Windows.Forms.ListBox()
        Me.c_dessez = New System.Windows.Forms.TextBox()
        Me.c_bt_svu = New System.Windows.Forms.Button()
        Me.c_bt_dup = New System.Windows.Forms.Button()
        Me.c_bt_eli = New System.Windows.Forms.Button()
        Me.c_bt_agg = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_pfd = New OmniaIS.CtrNumero()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c_cm_slel = New OmniaIS.CtrNumero()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_cm_slei = New OmniaIS.CtrNumero()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.c_cm_slu = New OmniaIS.CtrNumero()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.c_fal_ins = New System.Windows.Forms.Button()
        Me.c_fald = New OmniaIS.CtrGriStringhe()
        Me.c_fal_eli = New System.Windows.Forms.Button()
        Me.c_fal_svu = New System.Windows.Forms.Button()
        Me.c_fal_agg = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.c_str_ins = New System.Windows.Forms.Button()
        Me.c_str_tag = New System.Windows.Forms.Button()
        Me.c_stra = New OmniaIS.CtrGriStringhe()
        Me.c_str_eli = New System.Windows.Forms.Button()
        Me.c_str_agg = New System.Windows.Forms.Button()
        Me.c_str_svu = New System.Windows.Forms.Button()
        Me.c_menu = New System.Windows.Forms.MenuStrip()
        Me.m_stru = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_calcola = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_stru_cmdannult = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_cmdanntut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_stru_esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_ter = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_ter_elidop = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_ter_elinut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_ter_dbimp = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_ter_dbesp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_ter_asstut = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool = New System.Windows.Forms.ToolStrip()
        Me.c_tool_elidop = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_elinut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_dbimp = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_dbesp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_calcola = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_esci = New System.Windows.Forms.ToolStripButton()
        Me.c_cmd_coda = New OmniaIS.AppCodaComandi(Me.components)
        Me.c_tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.m_ter_asssel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.c_status.SuspendLayout()
        CType(Me.c_splcon0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splcon0.Panel1.SuspendLayout()
        Me.c_splcon0.Panel2.SuspendLayout()
        Me.c_splcon0.SuspendLayout()
        CType(Me.c_splcon2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splcon2.Panel1.SuspendLayout()
        Me.c_splcon2.Panel2.SuspendLayout()
        Me.c_splcon2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.c_menu.SuspendLayout()
        Me.c_tool.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.c_status)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.c_splcon0)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(794, 599)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(794, 670)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_menu)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_tool)
        '
        'c_status
        '
        Me.c_status.Dock = System.Windows.Forms.DockStyle.None
        Me.c_status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_status_txt, Me.c_status_cmdtitolo, Me.c_status_cmdtesto, Me.c_status_xy})
        Me.c_status.Location = New System.Drawing.Point(0, 0)
        Me.c_status.Name = "c_status"
        Me.c_status.Size = New System.Drawing.Size(794, 22)
        Me.c_status.TabIndex = 6
        '
        'c_status_txt
        '
        Me.c_status_txt.Name = "c_status_txt"
        Me.c_status_txt.Size = New System.Drawing.Size(0, 17)
        '
        'c_status_cmdtitolo
        '
        Me.c_status_cmdtitolo.Name = "c_status_cmdtitolo"
        Me.c_status_cmdtitolo.Size = New System.Drawing.Size(0, 17)
        '
        'c_status_cmdtesto
        '
        Me.c_status_cmdtesto.Name = "c_status_cmdtesto"
        Me.c_status_cmdtesto.Size = New System.Drawing.Size(0, 17)
        '
        'c_status_xy
        '
        Me.c_status_xy.Name = "c_status_xy"
        Me.c_status_xy.Size = New System.Drawing.Size(0, 17)
        '
        'c_splcon0
        '
        Me.c_splcon0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_splcon0.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.c_splcon0.Location = New System.Drawing.Point(0, 0)
        Me.c_splcon0.Name = "c_splcon0"
        '
        'c_splcon0.Panel1
        '
        Me.c_splcon0.Panel1.Controls.Add(Me.c_splcon2)
        '
        'c_splcon0.Panel2
        '
        Me.c_splcon0.Panel2.Controls.Add(Me.GroupBox3)
        Me.c_splcon0.Panel2.Controls.Add(Me.GroupBox2)
        Me.c_splcon0.Panel2.Controls.Add(Me.GroupBox1)
        Me.c_splcon0.Size = New System.Drawing.Size(794, 599)
        Me.c_splcon0.SplitterDistance = 254
        Me.c_splcon0.TabIndex = 0
        '
        'c_splcon2
        '
        Me.c_splcon2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_splcon2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.c_splcon2.Location = New System.Drawing.Point(0, 0)
        Me.c_splcon2.Name = "c_splcon2"
        Me.c_splcon2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'c_splcon2.Panel1
        '
        Me.c_splcon2.Panel1.Controls.Add(Me.c_lststr)
        Me.c_splcon2.Panel1.Controls.Add(Me.c_dessez)
        '
        'c_splcon2.Panel2
        '
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_svu)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_dup)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_eli)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_agg)
        Me.c_splcon2.Size = New System.Drawing.Size(254, 599)
        Me.c_splcon2.SplitterDistance = 476
        Me.c_splcon2.TabIndex = 2
        '
        'c_lststr
        '
        Me.c_lststr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_lststr.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.c_lststr.FormattingEnabled = True
        Me.c_lststr.ItemHeight = 150
        Me.c_lststr.Location = New System.Drawing.Point(0, 0)
        Me.c_lststr.Name = "c_lststr"
        Me.c_lststr.Size = New System.Drawing.Size(254, 456)
        Me.c_lststr.TabIndex = 2
        '
        'c_dessez
        '
        Me.c_dessez.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.c_dessez.Location = New System.Drawing.Point(0, 456)
        Me.c_dessez.Name = "c_dessez"
        Me.c_dessez.Size = New System.Drawing.Size(254, 20)
        Me.c_dessez.TabIndex = 3
        Me.c_dessez.Text = "Descrizione della stratigrafia attualmente selezionata"
        '
        'c_bt_svu
        '
        Me.c_bt_svu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_svu.Image = CType(resources.GetObject("c_bt_svu.Image"), System.Drawing.Image)
        Me.c_bt_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_svu.Location = New System.Drawing.Point(3, 90)
        Me.c_bt_svu.Name = "c_bt_svu"
        Me.c_bt_svu.Size = New System.Drawing.Size(248, 23)
        Me.c_bt_svu.TabIndex = 9
        Me.c_bt_svu.Text = "Svuota stratigrafie"
        Me.c_bt_svu.UseVisualStyleBackColor = True
        '
        'c_bt_dup
        '
        Me.c_bt_dup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_dup.Image = CType(resources.GetObject("c_bt_dup.Image"), System.Drawing.Image)
        Me.c_bt_dup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_dup.Location = New System.Drawing.Point(3, 32)
        Me.c_bt_dup.Name = "c_bt_dup"
        Me.c_bt_dup.Size = New System.Drawing.Size(248, 23)
        Me.c_bt_dup.TabIndex = 8
        Me.c_bt_dup.Text = "Duplica stratigrafia"
        Me.c_bt_dup.UseVisualStyleBackColor = True
        '
        'c_bt_eli
        '
        Me.c_bt_eli.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_eli.Image = CType(resources.GetObject("c_bt_eli.Image"), System.Drawing.Image)
        Me.c_bt_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_eli.Location = New System.Drawing.Point(3, 61)
        Me.c_bt_eli.Name = "c_bt_eli"
        Me.c_bt_eli.Size = New System.Drawing.Size(248, 23)
        Me.c_bt_eli.TabIndex = 7
        Me.c_bt_eli.Text = "Elimina stratigrafia"
        Me.c_bt_eli.UseVisualStyleBackColor = True
        '
        'c_bt_agg
        '
        Me.c_bt_agg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_agg.Image = CType(resources.GetObject("c_bt_agg.Image"), System.Drawing.Image)
        Me.c_bt_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_agg.Location = New System.Drawing.Point(3, 3)
        Me.c_bt_agg.Name = "c_bt_agg"
        Me.c_bt_agg.Size = New System.Drawing.Size(248, 23)
        Me.c_bt_agg.TabIndex = 5
        Me.c_bt_agg.Text = "Aggiungi stratigrafia"
        Me.c_bt_agg.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.c_pfd)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.c_cm_slel)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.c_cm_slei)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.c_cm_slu)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 460)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(530, 133)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Altre opzioni per la stratigrafia selezionata"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(173, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Periodo fondamentale del deposito:"
        '
        'c_pfd
        '
        Me.c_pfd.Location = New System.Drawing.Point(230, 104)
        Me.c_pfd.Name = "c_pfd"
        Me.c_pfd.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(11, OmniaIS.UMis.Dimensione), OmniaIS.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_pfd.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.OrdineUnita, 2, 6, -1, 0)
        Me.c_pfd.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_pfd.Size = New System.Drawing.Size(108, 20)
        Me.c_pfd.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(182, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Cedimento max., a SLE, Quasi perm.:"
        '
        'c_cm_slel
        '
        Me.c_cm_slel.Location = New System.Drawing.Point(230, 78)
        Me.c_cm_slel.Name = "c_cm_slel"
        Me.c_cm_slel.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), OmniaIS.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_cm_slel.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.OrdineUnita, 2, 6, -1, 0)
        Me.c_cm_slel.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_cm_slel.Size = New System.Drawing.Size(108, 20)
        Me.c_cm_slel.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Cedimento max., a SLE, Rara:"
        '
        'c_cm_slei
        '
        Me.c_cm_slei.Location = New System.Drawing.Point(230, 52)
        Me.c_cm_slei.Name = "c_cm_slei"
        Me.c_cm_slei.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), OmniaIS.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_cm_slei.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.OrdineUnita, 2, 6, -1, 0)
        Me.c_cm_slei.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_cm_slei.Size = New System.Drawing.Size(108, 20)
        Me.c_cm_slei.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Cedimento max. ammissibile, a SLU:"
        '
        'c_cm_slu
        '
        Me.c_cm_slu.Location = New System.Drawing.Point(230, 26)
        Me.c_cm_slu.Name = "c_cm_slu"
        Me.c_cm_slu.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(2, OmniaIS.UMis.Dimensione), OmniaIS.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_cm_slu.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.OrdineUnita, 2, 6, -1, 0)
        Me.c_cm_slu.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_cm_slu.Size = New System.Drawing.Size(108, 20)
        Me.c_cm_slu.TabIndex = 9
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.c_fal_ins)
        Me.GroupBox2.Controls.Add(Me.c_fald)
        Me.GroupBox2.Controls.Add(Me.c_fal_eli)
        Me.GroupBox2.Controls.Add(Me.c_fal_svu)
        Me.GroupBox2.Controls.Add(Me.c_fal_agg)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 289)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(530, 165)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Falde per la stratigrafia selezionata"
        '
        'c_fal_ins
        '
        Me.c_fal_ins.Image = CType(resources.GetObject("c_fal_ins.Image"), System.Drawing.Image)
        Me.c_fal_ins.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_fal_ins.Location = New System.Drawing.Point(87, 136)
        Me.c_fal_ins.Name = "c_fal_ins"
        Me.c_fal_ins.Size = New System.Drawing.Size(75, 23)
        Me.c_fal_ins.TabIndex = 14
        Me.c_fal_ins.Text = "    Inserisci"
        Me.c_fal_ins.UseVisualStyleBackColor = True
        '
        'c_fald
        '
        Me.c_fald.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_fald.AutoScroll = True
        Me.c_fald.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_fald.BackColor = System.Drawing.SystemColors.Window
        Me.c_fald.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_fald.GriAttivaCSV = True
        Me.c_fald.GriBloccaIntestazione = True
        Me.c_fald.GriStessaUnita = True
        Me.c_fald.Location = New System.Drawing.Point(6, 19)
        Me.c_fald.Name = "c_fald"
        Me.c_fald.Size = New System.Drawing.Size(518, 111)
        Me.c_fald.TabIndex = 9
        '
        'c_fal_eli
        '
        Me.c_fal_eli.Image = CType(resources.GetObject("c_fal_eli.Image"), System.Drawing.Image)
        Me.c_fal_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_fal_eli.Location = New System.Drawing.Point(168, 136)
        Me.c_fal_eli.Name = "c_fal_eli"
        Me.c_fal_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_fal_eli.TabIndex = 11
        Me.c_fal_eli.Text = "    Elimina"
        Me.c_fal_eli.UseVisualStyleBackColor = True
        '
        'c_fal_svu
        '
        Me.c_fal_svu.Image = CType(resources.GetObject("c_fal_svu.Image"), System.Drawing.Image)
        Me.c_fal_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_fal_svu.Location = New System.Drawing.Point(249, 136)
        Me.c_fal_svu.Name = "c_fal_svu"
        Me.c_fal_svu.Size = New System.Drawing.Size(75, 23)
        Me.c_fal_svu.TabIndex = 12
        Me.c_fal_svu.Text = "    Svuota"
        Me.c_fal_svu.UseVisualStyleBackColor = True
        '
        'c_fal_agg
        '
        Me.c_fal_agg.Image = CType(resources.GetObject("c_fal_agg.Image"), System.Drawing.Image)
        Me.c_fal_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_fal_agg.Location = New System.Drawing.Point(6, 136)
        Me.c_fal_agg.Name = "c_fal_agg"
        Me.c_fal_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_fal_agg.TabIndex = 10
        Me.c_fal_agg.Text = "    Aggiungi"
        Me.c_fal_agg.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.c_str_ins)
        Me.GroupBox1.Controls.Add(Me.c_str_tag)
        Me.GroupBox1.Controls.Add(Me.c_stra)
        Me.GroupBox1.Controls.Add(Me.c_str_eli)
        Me.GroupBox1.Controls.Add(Me.c_str_agg)
        Me.GroupBox1.Controls.Add(Me.c_str_svu)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(530, 280)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Strati di terreno per la stratigrafia selezionata"
        '
        'c_str_ins
        '
        Me.c_str_ins.Image = CType(resources.GetObject("c_str_ins.Image"), System.Drawing.Image)
        Me.c_str_ins.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_str_ins.Location = New System.Drawing.Point(87, 251)
        Me.c_str_ins.Name = "c_str_ins"
        Me.c_str_ins.Size = New System.Drawing.Size(75, 23)
        Me.c_str_ins.TabIndex = 10
        Me.c_str_ins.Text = "    Inserisci"
        Me.c_str_ins.UseVisualStyleBackColor = True
        '
        'c_str_tag
        '
        Me.c_str_tag.Image = CType(resources.GetObject("c_str_tag.Image"), System.Drawing.Image)
        Me.c_str_tag.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_str_tag.Location = New System.Drawing.Point(168, 251)
        Me.c_str_tag.Name = "c_str_tag"
        Me.c_str_tag.Size = New System.Drawing.Size(75, 23)
        Me.c_str_tag.TabIndex = 9
        Me.c_str_tag.Text = "    Taglia"
        Me.c_str_tag.UseVisualStyleBackColor = True
        '
        'c_stra
        '
        Me.c_stra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_stra.AutoScroll = True
        Me.c_stra.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_stra.BackColor = System.Drawing.SystemColors.Window
        Me.c_stra.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_stra.GriAttivaCSV = True
        Me.c_stra.GriBloccaIntestazione = True
        Me.c_stra.GriStessaUnita = True
        Me.c_stra.Location = New System.Drawing.Point(6, 19)
        Me.c_stra.Name = "c_stra"
        Me.c_stra.Size = New System.Drawing.Size(518, 226)
        Me.c_stra.TabIndex = 5
        '
        'c_str_eli
        '
        Me.c_str_eli.Image = CType(resources.GetObject("c_str_eli.Image"), System.Drawing.Image)
        Me.c_str_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_str_eli.Location = New System.Drawing.Point(249, 251)
        Me.c_str_eli.Name = "c_str_eli"
        Me.c_str_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_str_eli.TabIndex = 7
        Me.c_str_eli.Text = "    Elimina"
        Me.c_str_eli.UseVisualStyleBackColor = True
        '
        'c_str_agg
        '
        Me.c_str_agg.Image = CType(resources.GetObject("c_str_agg.Image"), System.Drawing.Image)
        Me.c_str_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_str_agg.Location = New System.Drawing.Point(6, 251)
        Me.c_str_agg.Name = "c_str_agg"
        Me.c_str_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_str_agg.TabIndex = 6
        Me.c_str_agg.Text = "    Aggiungi"
        Me.c_str_agg.UseVisualStyleBackColor = True
        '
        'c_str_svu
        '
        Me.c_str_svu.Image = CType(resources.GetObject("c_str_svu.Image"), System.Drawing.Image)
        Me.c_str_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_str_svu.Location = New System.Drawing.Point(330, 251)
        Me.c_str_svu.Name = "c_str_svu"
        Me.c_str_svu.Size = New System.Drawing.Size(75, 23)
        Me.c_str_svu.TabIndex = 8
        Me.c_str_svu.Text = "    Svuota"
        Me.c_str_svu.UseVisualStyleBackColor = True
        '
        'c_menu
        '
        Me.c_menu.Dock = System.Windows.Forms.DockStyle.None
        Me.c_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_stru, Me.m_ter})
        Me.c_menu.Location = New System.Drawing.Point(0, 0)
        Me.c_menu.Name = "c_menu"
        Me.c_menu.Size = New System.Drawing.Size(794, 24)
        Me.c_menu.TabIndex = 7
        Me.c_menu.Text = "MenuStrip1"
        '
        'm_stru
        '
        Me.m_stru.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_stru_calcola, Me.ToolStripSeparator7, Me.m_stru_cmdannult, Me.m_stru_cmdanntut, Me.ToolStripSeparator8, Me.m_stru_esci})
        Me.m_stru.Name = "m_stru"
        Me.m_stru.Size = New System.Drawing.Size(71, 20)
        Me.m_stru.Text = "Strumenti"
        '
        'm_stru_calcola
        '
        Me.m_stru_calcola.Image = CType(resources.GetObject("m_stru_calcola.Image"), System.Drawing.Image)
        Me.m_stru_calcola.Name = "m_stru_calcola"
        Me.m_stru_calcola.Size = New System.Drawing.Size(168, 22)
        Me.m_stru_calcola.Text = "Calcola"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(165, 6)
        '
        'm_stru_cmdannult
        '
        Me.m_stru_cmdannult.Image = CType(resources.GetObject("m_stru_cmdannult.Image"), System.Drawing.Image)
        Me.m_stru_cmdannult.Name = "m_stru_cmdannult"
        Me.m_stru_cmdannult.Size = New System.Drawing.Size(168, 22)
        Me.m_stru_cmdannult.Text = "Interrompi ultimo"
        '
        'm_stru_cmdanntut
        '
        Me.m_stru_cmdanntut.Image = CType(resources.GetObject("m_stru_cmdanntut.Image"), System.Drawing.Image)
        Me.m_stru_cmdanntut.Name = "m_stru_cmdanntut"
        Me.m_stru_cmdanntut.Size = New System.Drawing.Size(168, 22)
        Me.m_stru_cmdanntut.Text = "Interrompi tutti"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(165, 6)
        '
        'm_stru_esci
        '
        Me.m_stru_esci.Image = CType(resources.GetObject("m_stru_esci.Image"), System.Drawing.Image)
        Me.m_stru_esci.Name = "m_stru_esci"
        Me.m_stru_esci.Size = New System.Drawing.Size(168, 22)
        Me.m_stru_esci.Text = "Esci"
        '
        'm_ter
        '
        Me.m_ter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_ter_elidop, Me.m_ter_elinut, Me.ToolStripSeparator9, Me.m_ter_dbimp, Me.m_ter_dbesp, Me.ToolStripSeparator2, Me.m_ter_asstut, Me.m_ter_asssel})
        Me.m_ter.Name = "m_ter"
        Me.m_ter.Size = New System.Drawing.Size(76, 20)
        Me.m_ter.Text = "Stratigrafie"
        '
        'm_ter_elidop
        '
        Me.m_ter_elidop.Image = CType(resources.GetObject("m_ter_elidop.Image"), System.Drawing.Image)
        Me.m_ter_elidop.Name = "m_ter_elidop"
        Me.m_ter_elidop.Size = New System.Drawing.Size(245, 22)
        Me.m_ter_elidop.Text = "Elimina doppioni"
        '
        'm_ter_elinut
        '
        Me.m_ter_elinut.Image = CType(resources.GetObject("m_ter_elinut.Image"), System.Drawing.Image)
        Me.m_ter_elinut.Name = "m_ter_elinut"
        Me.m_ter_elinut.Size = New System.Drawing.Size(245, 22)
        Me.m_ter_elinut.Text = "Elimina stratigrafie non utilizzate"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(242, 6)
        '
        'm_ter_dbimp
        '
        Me.m_ter_dbimp.Image = CType(resources.GetObject("m_ter_dbimp.Image"), System.Drawing.Image)
        Me.m_ter_dbimp.Name = "m_ter_dbimp"
        Me.m_ter_dbimp.Size = New System.Drawing.Size(245, 22)
        Me.m_ter_dbimp.Text = "Importa"
        '
        'm_ter_dbesp
        '
        Me.m_ter_dbesp.Image = CType(resources.GetObject("m_ter_dbesp.Image"), System.Drawing.Image)
        Me.m_ter_dbesp.Name = "m_ter_dbesp"
        Me.m_ter_dbesp.Size = New System.Drawing.Size(245, 22)
        Me.m_ter_dbesp.Text = "Esporta"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(242, 6)
        '
        'm_ter_asstut
        '
        Me.m_ter_asstut.Image = CType(resources.GetObject("m_ter_asstut.Image"), System.Drawing.Image)
        Me.m_ter_asstut.Name = "m_ter_asstut"
        Me.m_ter_asstut.Size = New System.Drawing.Size(245, 22)
        Me.m_ter_asstut.Text = "Assegna a tutti"
        '
        'c_tool
        '
        Me.c_tool.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_elidop, Me.c_tool_elinut, Me.ToolStripSeparator4, Me.c_tool_dbimp, Me.c_tool_dbesp, Me.ToolStripSeparator10, Me.c_tool_calcola, Me.ToolStripSeparator6, Me.c_tool_esci})
        Me.c_tool.Location = New System.Drawing.Point(3, 24)
        Me.c_tool.Name = "c_tool"
        Me.c_tool.Size = New System.Drawing.Size(168, 25)
        Me.c_tool.TabIndex = 8
        '
        'c_tool_elidop
        '
        Me.c_tool_elidop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_elidop.Image = CType(resources.GetObject("c_tool_elidop.Image"), System.Drawing.Image)
        Me.c_tool_elidop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_elidop.Name = "c_tool_elidop"
        Me.c_tool_elidop.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_elidop.Text = "Elimina doppioni"
        '
        'c_tool_elinut
        '
        Me.c_tool_elinut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_elinut.Image = CType(resources.GetObject("c_tool_elinut.Image"), System.Drawing.Image)
        Me.c_tool_elinut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_elinut.Name = "c_tool_elinut"
        Me.c_tool_elinut.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_elinut.Text = "Elimina stratigrafie non utilizzate"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_dbimp
        '
        Me.c_tool_dbimp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_dbimp.Image = CType(resources.GetObject("c_tool_dbimp.Image"), System.Drawing.Image)
        Me.c_tool_dbimp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_dbimp.Name = "c_tool_dbimp"
        Me.c_tool_dbimp.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_dbimp.Text = "Importa"
        '
        'c_tool_dbesp
        '
        Me.c_tool_dbesp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_dbesp.Image = CType(resources.GetObject("c_tool_dbesp.Image"), System.Drawing.Image)
        Me.c_tool_dbesp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_dbesp.Name = "c_tool_dbesp"
        Me.c_tool_dbesp.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_dbesp.Text = "Esporta"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_calcola
        '
        Me.c_tool_calcola.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_calcola.Image = CType(resources.GetObject("c_tool_calcola.Image"), System.Drawing.Image)
        Me.c_tool_calcola.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_calcola.Name = "c_tool_calcola"
        Me.c_tool_calcola.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_calcola.Text = "Esegui calcolo"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_esci
        '
        Me.c_tool_esci.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_esci.Image = CType(resources.GetObject("c_tool_esci.Image"), System.Drawing.Image)
        Me.c_tool_esci.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_esci.Name = "c_tool_esci"
        Me.c_tool_esci.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_esci.Text = "Esci"
        '
        'c_cmd_coda
        '
        Me.c_cmd_coda.NumeroMax = 2
        '
        'm_ter_asssel
        '
        Me.m_ter_asssel.Image = CType(resources.GetObject("m_ter_asssel.Image"), System.Drawing.Image)
        Me.m_ter_asssel.Name = "m_ter_asssel"
        Me.m_ter_asssel.Size = New System.Drawing.Size(245, 22)
        Me.m_ter_asssel.Text = "Assegna a selezione..."
        '
        'FormStratigrafie
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(794, 670)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.KeyPreview = True
        Me.Name = "FormStratigrafie"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Stratigrafie"
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.c_status.ResumeLayout(False)
        Me.c_status.PerformLayout()
        Me.c_splcon0.Panel1.ResumeLayout(False)
        Me.c_splcon0.Panel2.ResumeLayout(False)
        CType(Me.c_splcon0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splcon0.ResumeLayout(False)
        Me.c_splcon2.Panel1.ResumeLayout(False)
        Me.c_splcon2.Panel1.PerformLayout()
        Me.c_splcon2.Panel2.ResumeLayout(False)
        CType(Me.c_splcon2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splcon2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.c_menu.ResumeLayout(False)
        Me.c_menu.PerformLayout()
        Me.c_tool.ResumeLayout(False)
        Me.c_tool.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents c_cmd_coda As OmniaIS.AppCodaComandi
    Friend WithEvents c_status As System.Windows.Forms.StatusStrip
    Friend WithEvents c_status_txt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_cmdtitolo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_cmdtesto As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_xy As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_menu As System.Windows.Forms.MenuStrip
    Friend WithEvents m_stru As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_calcola As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_stru_cmdannult As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_cmdanntut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_stru_esci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_ter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_ter_elidop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_ter_elinut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tip As System.Windows.Forms.ToolTip
    Friend WithEvents c_tool As System.Windows.Forms.ToolStrip
    Friend WithEvents c_tool_elidop As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_elinut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_calcola As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_esci As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_splcon0 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_splcon2 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_lststr As System.Windows.Forms.ListBox
    Friend WithEvents c_bt_svu As System.Windows.Forms.Button
    Friend WithEvents c_bt_dup As System.Windows.Forms.Button
    Friend WithEvents c_bt_eli As System.Windows.Forms.Button
    Friend WithEvents c_bt_agg As System.Windows.Forms.Button
    Friend WithEvents c_fal_svu As System.Windows.Forms.Button
    Friend WithEvents c_fal_agg As System.Windows.Forms.Button
    Friend WithEvents c_fal_eli As System.Windows.Forms.Button
    Friend WithEvents c_fald As OmniaIS.CtrGriStringhe
    Friend WithEvents c_str_svu As System.Windows.Forms.Button
    Friend WithEvents c_stra As OmniaIS.CtrGriStringhe
    Friend WithEvents c_str_agg As System.Windows.Forms.Button
    Friend WithEvents c_str_eli As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents c_dessez As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_cm_slei As OmniaIS.CtrNumero
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents c_cm_slu As OmniaIS.CtrNumero
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents c_cm_slel As OmniaIS.CtrNumero
    Friend WithEvents c_str_tag As System.Windows.Forms.Button
    Friend WithEvents c_str_ins As System.Windows.Forms.Button
    Friend WithEvents c_fal_ins As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_ter_dbesp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_ter_dbimp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_dbimp As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_dbesp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_ter_asstut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c_pfd As OmniaIS.CtrNumero
    Friend WithEvents m_ter_asssel As System.Windows.Forms.ToolStripMenuItem
End Class
