<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProveSpt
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
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormProveSpt))
		Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
		Me.c_status = New System.Windows.Forms.StatusStrip()
		Me.c_status_txt = New System.Windows.Forms.ToolStripStatusLabel()
		Me.c_status_cmdtitolo = New System.Windows.Forms.ToolStripStatusLabel()
		Me.c_status_cmdtesto = New System.Windows.Forms.ToolStripStatusLabel()
		Me.c_status_xy = New System.Windows.Forms.ToolStripStatusLabel()
		Me.c_splcon0 = New System.Windows.Forms.SplitContainer()
		Me.c_splcon2 = New System.Windows.Forms.SplitContainer()
		Me.c_lstspt = New System.Windows.Forms.ListBox()
		Me.c_dessez = New System.Windows.Forms.TextBox()
		Me.c_bt_svu = New System.Windows.Forms.Button()
		Me.c_bt_dup = New System.Windows.Forms.Button()
		Me.c_bt_eli = New System.Windows.Forms.Button()
		Me.c_bt_agg = New System.Windows.Forms.Button()
		Me.c_splcon1 = New System.Windows.Forms.SplitContainer()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.c_spt_ins = New System.Windows.Forms.Button()
		Me.c_spt = New OmniaIS.CtrGriStringhe()
		Me.c_spt_eli = New System.Windows.Forms.Button()
		Me.c_spt_agg = New System.Windows.Forms.Button()
		Me.c_spt_svu = New System.Windows.Forms.Button()
		Me.c_cad = New OmniaIS.CtrMiniCad()
		Me.c_cmcad = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.c_cmcad_ott = New System.Windows.Forms.ToolStripMenuItem()
		Me.c_cmcad_rid = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
		Me.c_cmcad_zoomin = New System.Windows.Forms.ToolStripMenuItem()
		Me.c_cmcad_zoomout = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.c_cmcad_tra = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
		Me.c_cmcad_gri = New System.Windows.Forms.ToolStripMenuItem()
		Me.c_cmcad_grix = New System.Windows.Forms.ToolStripTextBox()
		Me.c_cmcad_griy = New System.Windows.Forms.ToolStripTextBox()
		Me.c_cmcad_grix0 = New System.Windows.Forms.ToolStripTextBox()
		Me.c_cmcad_griy0 = New System.Windows.Forms.ToolStripTextBox()
		Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
		Me.c_cmcad_espjpg = New System.Windows.Forms.ToolStripMenuItem()
		Me.c_cmcad_espdxf = New System.Windows.Forms.ToolStripMenuItem()
		Me.c_menu = New System.Windows.Forms.MenuStrip()
		Me.m_stru = New System.Windows.Forms.ToolStripMenuItem()
		Me.m_stru_calcola = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
		Me.m_stru_cmdannult = New System.Windows.Forms.ToolStripMenuItem()
		Me.m_stru_cmdanntut = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
		Me.m_stru_esci = New System.Windows.Forms.ToolStripMenuItem()
		Me.m_ter = New System.Windows.Forms.ToolStripMenuItem()
		Me.m_spt_elidop = New System.Windows.Forms.ToolStripMenuItem()
		Me.m_spt_elinut = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
		Me.m_spt_dbimp = New System.Windows.Forms.ToolStripMenuItem()
		Me.m_spt_dbesp = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
		Me.m_spt_asstut = New System.Windows.Forms.ToolStripMenuItem()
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
		Me.c_tool_inp = New System.Windows.Forms.ToolStrip()
		Me.c_tool_inp_lab = New System.Windows.Forms.ToolStripLabel()
		Me.c_tool_inp_txt = New System.Windows.Forms.ToolStripTextBox()
		Me.c_tip = New System.Windows.Forms.ToolTip(Me.components)
		Me.c_cmd_coda = New OmniaIS.AppCodaComandi(Me.components)
		Me.c_salvafile = New System.Windows.Forms.SaveFileDialog()
		Me.m_spt_asssel = New System.Windows.Forms.ToolStripMenuItem()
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
		CType(Me.c_splcon1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.c_splcon1.Panel1.SuspendLayout()
		Me.c_splcon1.Panel2.SuspendLayout()
		Me.c_splcon1.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		CType(Me.c_cad, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.c_cmcad.SuspendLayout()
		Me.c_menu.SuspendLayout()
		Me.c_tool.SuspendLayout()
		Me.c_tool_inp.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolStripContainer1
		'
		Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.c_status)
		'
		'ToolStripContainer1.ContentPanel
		'
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.c_splcon0)
		Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(764, 600)
		Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
		Me.ToolStripContainer1.Name = "ToolStripContainer1"
		Me.ToolStripContainer1.Size = New System.Drawing.Size(764, 696)
		Me.ToolStripContainer1.TabIndex = 1
		Me.ToolStripContainer1.Text = "ToolStripContainer1"
		'
		'ToolStripContainer1.TopToolStripPanel
		'
		Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_menu)
		Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_tool)
		Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_tool_inp)
		'
		'c_status
		'
		Me.c_status.Dock = System.Windows.Forms.DockStyle.None
		Me.c_status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_status_txt, Me.c_status_cmdtitolo, Me.c_status_cmdtesto, Me.c_status_xy})
		Me.c_status.Location = New System.Drawing.Point(0, 0)
		Me.c_status.Name = "c_status"
		Me.c_status.Size = New System.Drawing.Size(764, 22)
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
		Me.c_splcon0.Panel2.Controls.Add(Me.c_splcon1)
		Me.c_splcon0.Size = New System.Drawing.Size(764, 600)
		Me.c_splcon0.SplitterDistance = 202
		Me.c_splcon0.TabIndex = 1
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
		Me.c_splcon2.Panel1.Controls.Add(Me.c_lstspt)
		Me.c_splcon2.Panel1.Controls.Add(Me.c_dessez)
		'
		'c_splcon2.Panel2
		'
		Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_svu)
		Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_dup)
		Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_eli)
		Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_agg)
		Me.c_splcon2.Size = New System.Drawing.Size(202, 600)
		Me.c_splcon2.SplitterDistance = 477
		Me.c_splcon2.TabIndex = 1
		'
		'c_lstspt
		'
		Me.c_lstspt.Dock = System.Windows.Forms.DockStyle.Fill
		Me.c_lstspt.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.c_lstspt.FormattingEnabled = True
		Me.c_lstspt.ItemHeight = 150
		Me.c_lstspt.Location = New System.Drawing.Point(0, 0)
		Me.c_lstspt.Name = "c_lstspt"
		Me.c_lstspt.Size = New System.Drawing.Size(202, 457)
		Me.c_lstspt.TabIndex = 2
		'
		'c_dessez
		'
		Me.c_dessez.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.c_dessez.Location = New System.Drawing.Point(0, 457)
		Me.c_dessez.Name = "c_dessez"
		Me.c_dessez.Size = New System.Drawing.Size(202, 20)
		Me.c_dessez.TabIndex = 4
		Me.c_dessez.Text = "Descrizione della prova attualmente selezionata"
		'
		'c_bt_svu
		'
		Me.c_bt_svu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.c_bt_svu.Image = CType(resources.GetObject("c_bt_svu.Image"), System.Drawing.Image)
		Me.c_bt_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.c_bt_svu.Location = New System.Drawing.Point(3, 90)
		Me.c_bt_svu.Name = "c_bt_svu"
		Me.c_bt_svu.Size = New System.Drawing.Size(196, 23)
		Me.c_bt_svu.TabIndex = 9
		Me.c_bt_svu.Text = "Svuota prove SPT"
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
		Me.c_bt_dup.Size = New System.Drawing.Size(196, 23)
		Me.c_bt_dup.TabIndex = 8
		Me.c_bt_dup.Text = "Duplica prova SPT"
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
		Me.c_bt_eli.Size = New System.Drawing.Size(196, 23)
		Me.c_bt_eli.TabIndex = 7
		Me.c_bt_eli.Text = "Elimina prova SPT"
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
		Me.c_bt_agg.Size = New System.Drawing.Size(196, 23)
		Me.c_bt_agg.TabIndex = 5
		Me.c_bt_agg.Text = "Aggiungi prova SPT"
		Me.c_bt_agg.UseVisualStyleBackColor = True
		'
		'c_splcon1
		'
		Me.c_splcon1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.c_splcon1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
		Me.c_splcon1.Location = New System.Drawing.Point(0, 0)
		Me.c_splcon1.Name = "c_splcon1"
		'
		'c_splcon1.Panel1
		'
		Me.c_splcon1.Panel1.Controls.Add(Me.GroupBox1)
		'
		'c_splcon1.Panel2
		'
		Me.c_splcon1.Panel2.Controls.Add(Me.c_cad)
		Me.c_splcon1.Size = New System.Drawing.Size(558, 600)
		Me.c_splcon1.SplitterDistance = 221
		Me.c_splcon1.TabIndex = 16
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.c_spt_ins)
		Me.GroupBox1.Controls.Add(Me.c_spt)
		Me.GroupBox1.Controls.Add(Me.c_spt_eli)
		Me.GroupBox1.Controls.Add(Me.c_spt_agg)
		Me.GroupBox1.Controls.Add(Me.c_spt_svu)
		Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(221, 600)
		Me.GroupBox1.TabIndex = 15
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Dati per la prova selezionata"
		'
		'c_spt_ins
		'
		Me.c_spt_ins.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.c_spt_ins.Image = CType(resources.GetObject("c_spt_ins.Image"), System.Drawing.Image)
		Me.c_spt_ins.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.c_spt_ins.Location = New System.Drawing.Point(87, 542)
		Me.c_spt_ins.Name = "c_spt_ins"
		Me.c_spt_ins.Size = New System.Drawing.Size(75, 23)
		Me.c_spt_ins.TabIndex = 12
		Me.c_spt_ins.Text = "    Inserisci"
		Me.c_spt_ins.UseVisualStyleBackColor = True
		'
		'c_spt
		'
		Me.c_spt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.c_spt.AutoScroll = True
		Me.c_spt.AutoScrollMinSize = New System.Drawing.Size(41, 21)
		Me.c_spt.BackColor = System.Drawing.SystemColors.Window
		Me.c_spt.ForeColor = System.Drawing.SystemColors.WindowText
		Me.c_spt.GriAttivaCSV = True
		Me.c_spt.GriBloccaIntestazione = True
		Me.c_spt.GriStessaUnita = True
		Me.c_spt.Location = New System.Drawing.Point(6, 19)
		Me.c_spt.Name = "c_spt"
		Me.c_spt.Size = New System.Drawing.Size(209, 517)
		Me.c_spt.TabIndex = 5
		'
		'c_spt_eli
		'
		Me.c_spt_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.c_spt_eli.Image = CType(resources.GetObject("c_spt_eli.Image"), System.Drawing.Image)
		Me.c_spt_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.c_spt_eli.Location = New System.Drawing.Point(6, 571)
		Me.c_spt_eli.Name = "c_spt_eli"
		Me.c_spt_eli.Size = New System.Drawing.Size(75, 23)
		Me.c_spt_eli.TabIndex = 7
		Me.c_spt_eli.Text = "    Elimina"
		Me.c_spt_eli.UseVisualStyleBackColor = True
		'
		'c_spt_agg
		'
		Me.c_spt_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.c_spt_agg.Image = CType(resources.GetObject("c_spt_agg.Image"), System.Drawing.Image)
		Me.c_spt_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.c_spt_agg.Location = New System.Drawing.Point(6, 542)
		Me.c_spt_agg.Name = "c_spt_agg"
		Me.c_spt_agg.Size = New System.Drawing.Size(75, 23)
		Me.c_spt_agg.TabIndex = 6
		Me.c_spt_agg.Text = "    Aggiungi"
		Me.c_spt_agg.UseVisualStyleBackColor = True
		'
		'c_spt_svu
		'
		Me.c_spt_svu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.c_spt_svu.Image = CType(resources.GetObject("c_spt_svu.Image"), System.Drawing.Image)
		Me.c_spt_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.c_spt_svu.Location = New System.Drawing.Point(87, 571)
		Me.c_spt_svu.Name = "c_spt_svu"
		Me.c_spt_svu.Size = New System.Drawing.Size(75, 23)
		Me.c_spt_svu.TabIndex = 8
		Me.c_spt_svu.Text = "    Svuota"
		Me.c_spt_svu.UseVisualStyleBackColor = True
		'
		'c_cad
		'
		Me.c_cad.BackColor = System.Drawing.SystemColors.Window
		Me.c_cad.CadDisegnaLimiti = True
		Me.c_cad.CadMarginiColoreSfondo = System.Drawing.Color.BurlyWood
		Me.c_cad.CadMarginiDisegnoPixel = CType(8, Byte)
		Me.c_cad.CadMarginiPixel = CType(12, Byte)
		Me.c_cad.CadMarginiTestoPixel = CType(10, Byte)
		Me.c_cad.CadModoMargini = OmniaIS.CtrMiniCad.ModoMargini.PercentualeRangePugno
		Me.c_cad.CadNodiAttivi = True
		Me.c_cad.CadSoloLimitiTZ = False
		Me.c_cad.CadTrappolaAttiva = True
		Me.c_cad.ContextMenuStrip = Me.c_cmcad
		Me.c_cad.Dock = System.Windows.Forms.DockStyle.Fill
		Me.c_cad.Location = New System.Drawing.Point(0, 0)
		Me.c_cad.Name = "c_cad"
		Me.c_cad.Size = New System.Drawing.Size(333, 600)
		Me.c_cad.TabIndex = 2
		'
		'c_cmcad
		'
		Me.c_cmcad.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_cmcad_ott, Me.c_cmcad_rid, Me.ToolStripSeparator2, Me.c_cmcad_zoomin, Me.c_cmcad_zoomout, Me.ToolStripSeparator1, Me.c_cmcad_tra, Me.ToolStripSeparator3, Me.c_cmcad_gri, Me.c_cmcad_grix, Me.c_cmcad_griy, Me.c_cmcad_grix0, Me.c_cmcad_griy0, Me.ToolStripSeparator5, Me.c_cmcad_espjpg, Me.c_cmcad_espdxf})
		Me.c_cmcad.Name = "m_cm"
		Me.c_cmcad.Size = New System.Drawing.Size(170, 304)
		'
		'c_cmcad_ott
		'
		Me.c_cmcad_ott.Image = CType(resources.GetObject("c_cmcad_ott.Image"), System.Drawing.Image)
		Me.c_cmcad_ott.Name = "c_cmcad_ott"
		Me.c_cmcad_ott.Size = New System.Drawing.Size(169, 22)
		Me.c_cmcad_ott.Text = "Ottimizza"
		'
		'c_cmcad_rid
		'
		Me.c_cmcad_rid.Image = CType(resources.GetObject("c_cmcad_rid.Image"), System.Drawing.Image)
		Me.c_cmcad_rid.Name = "c_cmcad_rid"
		Me.c_cmcad_rid.Size = New System.Drawing.Size(169, 22)
		Me.c_cmcad_rid.Text = "Ridisegna"
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(166, 6)
		'
		'c_cmcad_zoomin
		'
		Me.c_cmcad_zoomin.Image = CType(resources.GetObject("c_cmcad_zoomin.Image"), System.Drawing.Image)
		Me.c_cmcad_zoomin.Name = "c_cmcad_zoomin"
		Me.c_cmcad_zoomin.Size = New System.Drawing.Size(169, 22)
		Me.c_cmcad_zoomin.Text = "Zoom Finestra (+)"
		'
		'c_cmcad_zoomout
		'
		Me.c_cmcad_zoomout.Image = CType(resources.GetObject("c_cmcad_zoomout.Image"), System.Drawing.Image)
		Me.c_cmcad_zoomout.Name = "c_cmcad_zoomout"
		Me.c_cmcad_zoomout.Size = New System.Drawing.Size(169, 22)
		Me.c_cmcad_zoomout.Text = "Zoom Finestra (-)"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(166, 6)
		'
		'c_cmcad_tra
		'
		Me.c_cmcad_tra.Image = CType(resources.GetObject("c_cmcad_tra.Image"), System.Drawing.Image)
		Me.c_cmcad_tra.Name = "c_cmcad_tra"
		Me.c_cmcad_tra.Size = New System.Drawing.Size(169, 22)
		Me.c_cmcad_tra.Text = "Trasla"
		'
		'ToolStripSeparator3
		'
		Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
		Me.ToolStripSeparator3.Size = New System.Drawing.Size(166, 6)
		'
		'c_cmcad_gri
		'
		Me.c_cmcad_gri.Checked = True
		Me.c_cmcad_gri.CheckOnClick = True
		Me.c_cmcad_gri.CheckState = System.Windows.Forms.CheckState.Checked
		Me.c_cmcad_gri.Image = CType(resources.GetObject("c_cmcad_gri.Image"), System.Drawing.Image)
		Me.c_cmcad_gri.Name = "c_cmcad_gri"
		Me.c_cmcad_gri.Size = New System.Drawing.Size(169, 22)
		Me.c_cmcad_gri.Text = "Attiva griglia"
		'
		'c_cmcad_grix
		'
		Me.c_cmcad_grix.Name = "c_cmcad_grix"
		Me.c_cmcad_grix.Size = New System.Drawing.Size(100, 23)
		Me.c_cmcad_grix.ToolTipText = "Passo della griglia, asse x"
		'
		'c_cmcad_griy
		'
		Me.c_cmcad_griy.Name = "c_cmcad_griy"
		Me.c_cmcad_griy.Size = New System.Drawing.Size(100, 23)
		Me.c_cmcad_griy.ToolTipText = "Passo della griglia, asse y"
		'
		'c_cmcad_grix0
		'
		Me.c_cmcad_grix0.Name = "c_cmcad_grix0"
		Me.c_cmcad_grix0.Size = New System.Drawing.Size(100, 23)
		Me.c_cmcad_grix0.ToolTipText = "Origine della griglia, asse x"
		'
		'c_cmcad_griy0
		'
		Me.c_cmcad_griy0.Name = "c_cmcad_griy0"
		Me.c_cmcad_griy0.Size = New System.Drawing.Size(100, 23)
		Me.c_cmcad_griy0.ToolTipText = "Origine della griglia, asse y"
		'
		'ToolStripSeparator5
		'
		Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
		Me.ToolStripSeparator5.Size = New System.Drawing.Size(166, 6)
		'
		'c_cmcad_espjpg
		'
		Me.c_cmcad_espjpg.Image = CType(resources.GetObject("c_cmcad_espjpg.Image"), System.Drawing.Image)
		Me.c_cmcad_espjpg.Name = "c_cmcad_espjpg"
		Me.c_cmcad_espjpg.Size = New System.Drawing.Size(169, 22)
		Me.c_cmcad_espjpg.Text = "Salva JPG"
		'
		'c_cmcad_espdxf
		'
		Me.c_cmcad_espdxf.Image = CType(resources.GetObject("c_cmcad_espdxf.Image"), System.Drawing.Image)
		Me.c_cmcad_espdxf.Name = "c_cmcad_espdxf"
		Me.c_cmcad_espdxf.Size = New System.Drawing.Size(169, 22)
		Me.c_cmcad_espdxf.Text = "Salva DXF"
		'
		'c_menu
		'
		Me.c_menu.Dock = System.Windows.Forms.DockStyle.None
		Me.c_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_stru, Me.m_ter})
		Me.c_menu.Location = New System.Drawing.Point(0, 0)
		Me.c_menu.Name = "c_menu"
		Me.c_menu.Size = New System.Drawing.Size(764, 24)
		Me.c_menu.TabIndex = 8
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
		Me.m_ter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_spt_elidop, Me.m_spt_elinut, Me.ToolStripSeparator9, Me.m_spt_dbimp, Me.m_spt_dbesp, Me.ToolStripSeparator11, Me.m_spt_asstut, Me.m_spt_asssel})
		Me.m_ter.Name = "m_ter"
		Me.m_ter.Size = New System.Drawing.Size(72, 20)
		Me.m_ter.Text = "Prove SPT"
		'
		'm_spt_elidop
		'
		Me.m_spt_elidop.Image = CType(resources.GetObject("m_spt_elidop.Image"), System.Drawing.Image)
		Me.m_spt_elidop.Name = "m_spt_elidop"
		Me.m_spt_elidop.Size = New System.Drawing.Size(219, 22)
		Me.m_spt_elidop.Text = "Elimina doppioni"
		'
		'm_spt_elinut
		'
		Me.m_spt_elinut.Image = CType(resources.GetObject("m_spt_elinut.Image"), System.Drawing.Image)
		Me.m_spt_elinut.Name = "m_spt_elinut"
		Me.m_spt_elinut.Size = New System.Drawing.Size(219, 22)
		Me.m_spt_elinut.Text = "Elimina prove non utilizzate"
		'
		'ToolStripSeparator9
		'
		Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
		Me.ToolStripSeparator9.Size = New System.Drawing.Size(216, 6)
		'
		'm_spt_dbimp
		'
		Me.m_spt_dbimp.Image = CType(resources.GetObject("m_spt_dbimp.Image"), System.Drawing.Image)
		Me.m_spt_dbimp.Name = "m_spt_dbimp"
		Me.m_spt_dbimp.Size = New System.Drawing.Size(219, 22)
		Me.m_spt_dbimp.Text = "Importa"
		'
		'm_spt_dbesp
		'
		Me.m_spt_dbesp.Image = CType(resources.GetObject("m_spt_dbesp.Image"), System.Drawing.Image)
		Me.m_spt_dbesp.Name = "m_spt_dbesp"
		Me.m_spt_dbesp.Size = New System.Drawing.Size(219, 22)
		Me.m_spt_dbesp.Text = "Esporta"
		'
		'ToolStripSeparator11
		'
		Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
		Me.ToolStripSeparator11.Size = New System.Drawing.Size(216, 6)
		'
		'm_spt_asstut
		'
		Me.m_spt_asstut.Image = CType(resources.GetObject("m_spt_asstut.Image"), System.Drawing.Image)
		Me.m_spt_asstut.Name = "m_spt_asstut"
		Me.m_spt_asstut.Size = New System.Drawing.Size(219, 22)
		Me.m_spt_asstut.Text = "Assegna a tutti"
		'
		'c_tool
		'
		Me.c_tool.Dock = System.Windows.Forms.DockStyle.None
		Me.c_tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_elidop, Me.c_tool_elinut, Me.ToolStripSeparator4, Me.c_tool_dbimp, Me.c_tool_dbesp, Me.ToolStripSeparator10, Me.c_tool_calcola, Me.ToolStripSeparator6, Me.c_tool_esci})
		Me.c_tool.Location = New System.Drawing.Point(3, 24)
		Me.c_tool.Name = "c_tool"
		Me.c_tool.Size = New System.Drawing.Size(168, 25)
		Me.c_tool.TabIndex = 9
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
		Me.c_tool_elinut.Text = "Elimina prove non utilizzate"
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
		'c_tool_inp
		'
		Me.c_tool_inp.Dock = System.Windows.Forms.DockStyle.None
		Me.c_tool_inp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_inp_lab, Me.c_tool_inp_txt})
		Me.c_tool_inp.Location = New System.Drawing.Point(3, 49)
		Me.c_tool_inp.Name = "c_tool_inp"
		Me.c_tool_inp.Size = New System.Drawing.Size(250, 25)
		Me.c_tool_inp.TabIndex = 10
		'
		'c_tool_inp_lab
		'
		Me.c_tool_inp_lab.Name = "c_tool_inp_lab"
		Me.c_tool_inp_lab.Size = New System.Drawing.Size(136, 22)
		Me.c_tool_inp_lab.Text = "Nessun comando attivo."
		'
		'c_tool_inp_txt
		'
		Me.c_tool_inp_txt.Name = "c_tool_inp_txt"
		Me.c_tool_inp_txt.Size = New System.Drawing.Size(100, 25)
		'
		'c_cmd_coda
		'
		Me.c_cmd_coda.NumeroMax = 2
		'
		'm_spt_asssel
		'
		Me.m_spt_asssel.Image = CType(resources.GetObject("m_spt_asssel.Image"), System.Drawing.Image)
		Me.m_spt_asssel.Name = "m_spt_asssel"
		Me.m_spt_asssel.Size = New System.Drawing.Size(219, 22)
		Me.m_spt_asssel.Text = "Assegna a selezione..."
		'
		'FormProveSpt
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.ClientSize = New System.Drawing.Size(764, 696)
		Me.Controls.Add(Me.ToolStripContainer1)
		Me.KeyPreview = True
		Me.Name = "FormProveSpt"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.Text = "Prove SPT"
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
		Me.c_splcon1.Panel1.ResumeLayout(False)
		Me.c_splcon1.Panel2.ResumeLayout(False)
		CType(Me.c_splcon1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.c_splcon1.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		CType(Me.c_cad, System.ComponentModel.ISupportInitialize).EndInit()
		Me.c_cmcad.ResumeLayout(False)
		Me.c_cmcad.PerformLayout()
		Me.c_menu.ResumeLayout(False)
		Me.c_menu.PerformLayout()
		Me.c_tool.ResumeLayout(False)
		Me.c_tool.PerformLayout()
		Me.c_tool_inp.ResumeLayout(False)
		Me.c_tool_inp.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
	Friend WithEvents c_menu As System.Windows.Forms.MenuStrip
	Friend WithEvents m_stru As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents m_stru_calcola As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents m_stru_cmdannult As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents m_stru_cmdanntut As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents m_stru_esci As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents m_ter As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents m_spt_elidop As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents m_spt_elinut As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents c_tool As System.Windows.Forms.ToolStrip
	Friend WithEvents c_tool_elidop As System.Windows.Forms.ToolStripButton
	Friend WithEvents c_tool_elinut As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents c_tool_calcola As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents c_tool_esci As System.Windows.Forms.ToolStripButton
	Friend WithEvents c_status As System.Windows.Forms.StatusStrip
	Friend WithEvents c_status_txt As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents c_status_cmdtitolo As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents c_status_cmdtesto As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents c_status_xy As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents c_tip As System.Windows.Forms.ToolTip
	Friend WithEvents c_cmd_coda As OmniaIS.AppCodaComandi
	Friend WithEvents c_splcon0 As System.Windows.Forms.SplitContainer
	Friend WithEvents c_splcon2 As System.Windows.Forms.SplitContainer
	Friend WithEvents c_lstspt As System.Windows.Forms.ListBox
	Friend WithEvents c_bt_svu As System.Windows.Forms.Button
	Friend WithEvents c_bt_dup As System.Windows.Forms.Button
	Friend WithEvents c_bt_eli As System.Windows.Forms.Button
	Friend WithEvents c_bt_agg As System.Windows.Forms.Button
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents c_spt As OmniaIS.CtrGriStringhe
	Friend WithEvents c_spt_eli As System.Windows.Forms.Button
	Friend WithEvents c_spt_agg As System.Windows.Forms.Button
	Friend WithEvents c_spt_svu As System.Windows.Forms.Button
	Friend WithEvents c_splcon1 As System.Windows.Forms.SplitContainer
	Friend WithEvents c_cad As OmniaIS.CtrMiniCad
	Friend WithEvents c_cmcad As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents c_cmcad_ott As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents c_cmcad_rid As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents c_cmcad_zoomin As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents c_cmcad_zoomout As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents c_cmcad_tra As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents c_cmcad_gri As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents c_cmcad_grix As System.Windows.Forms.ToolStripTextBox
	Friend WithEvents c_cmcad_griy As System.Windows.Forms.ToolStripTextBox
	Friend WithEvents c_cmcad_grix0 As System.Windows.Forms.ToolStripTextBox
	Friend WithEvents c_cmcad_griy0 As System.Windows.Forms.ToolStripTextBox
	Friend WithEvents c_tool_inp As System.Windows.Forms.ToolStrip
	Friend WithEvents c_tool_inp_lab As System.Windows.Forms.ToolStripLabel
	Friend WithEvents c_tool_inp_txt As System.Windows.Forms.ToolStripTextBox
	Friend WithEvents c_dessez As System.Windows.Forms.TextBox
	Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents c_cmcad_espjpg As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents c_cmcad_espdxf As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents c_salvafile As System.Windows.Forms.SaveFileDialog
	Friend WithEvents c_spt_ins As System.Windows.Forms.Button
	Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents m_spt_dbimp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents m_spt_dbesp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents c_tool_dbimp As System.Windows.Forms.ToolStripButton
	Friend WithEvents c_tool_dbesp As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents m_spt_asstut As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents m_spt_asssel As System.Windows.Forms.ToolStripMenuItem
End Class
