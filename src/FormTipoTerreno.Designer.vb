<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTipoTerreno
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTipoTerreno))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.c_status = New System.Windows.Forms.StatusStrip()
        Me.c_status_txt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtitolo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtesto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_xy = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_splcon0 = New System.Windows.Forms.SplitContainer()
        Me.c_splcon2 = New System.Windows.Forms.SplitContainer()
        Me.c_lstter = New System.Windows.Forms.ListBox()
        Me.c_bt_svu = New System.Windows.Forms.Button()
        Me.c_bt_dup = New System.Windows.Forms.Button()
        Me.c_bt_eli = New System.Windows.Forms.Button()
        Me.c_bt_agg = New System.Windows.Forms.Button()
        Me.c_tab = New System.Windows.Forms.TabControl()
        Me.c_tab_gen = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.c_terucol = New System.Windows.Forms.CheckBox()
        Me.c_tercoldef = New System.Windows.Forms.Button()
        Me.c_tercol = New System.Windows.Forms.Button()
        Me.c_terdes = New System.Windows.Forms.TextBox()
        Me.c_ternom = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.c_tercla = New OmniaIS.CtrTipoTerreno()
        Me.c_tab_mec = New System.Windows.Forms.TabPage()
        Me.c_sugter = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.c_tersu_sugg = New System.Windows.Forms.Button()
        Me.c_tersu = New OmniaIS.CtrGriStringhe()
        Me.c_tersu_svu = New System.Windows.Forms.Button()
        Me.c_tersu_agg = New System.Windows.Forms.Button()
        Me.c_tersu_eli = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.c_terqum = New OmniaIS.CtrGriStringhe()
        Me.c_terqum_svu = New System.Windows.Forms.Button()
        Me.c_terqum_agg = New System.Windows.Forms.Button()
        Me.c_terqum_eli = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.c_tercfi_sugg = New System.Windows.Forms.Button()
        Me.c_tercfi = New OmniaIS.CtrGriStringhe()
        Me.c_tercfi_svu = New System.Windows.Forms.Button()
        Me.c_tercfi_agg = New System.Windows.Forms.Button()
        Me.c_tercfi_eli = New System.Windows.Forms.Button()
        Me.c_tab_alt = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.c_terliqu = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.c_tervs = New OmniaIS.CtrNumero()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.c_web_rel = New System.Windows.Forms.WebBrowser()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.c_termodg1 = New OmniaIS.CtrNumero()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.c_termode1 = New OmniaIS.CtrNumero()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.c_tergd = New OmniaIS.CtrNumero()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.c_tergt = New OmniaIS.CtrNumero()
        Me.c_il = New System.Windows.Forms.ImageList(Me.components)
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
        Me.c_tool = New System.Windows.Forms.ToolStrip()
        Me.c_tool_elidop = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_elinut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_calcola = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_esci = New System.Windows.Forms.ToolStripButton()
        Me.c_cmd_coda = New OmniaIS.AppCodaComandi(Me.components)
        Me.c_tip = New System.Windows.Forms.ToolTip(Me.components)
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
        Me.c_tab.SuspendLayout()
        Me.c_tab_gen.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.c_tab_mec.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.c_tab_alt.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(681, 580)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(681, 651)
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
        Me.c_status.Size = New System.Drawing.Size(681, 22)
        Me.c_status.TabIndex = 5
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
        Me.c_splcon0.Panel2.Controls.Add(Me.c_tab)
        Me.c_splcon0.Size = New System.Drawing.Size(681, 580)
        Me.c_splcon0.SplitterDistance = 202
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
        Me.c_splcon2.Panel1.Controls.Add(Me.c_lstter)
        '
        'c_splcon2.Panel2
        '
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_svu)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_dup)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_eli)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_agg)
        Me.c_splcon2.Size = New System.Drawing.Size(202, 580)
        Me.c_splcon2.SplitterDistance = 457
        Me.c_splcon2.TabIndex = 1
        '
        'c_lstter
        '
        Me.c_lstter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_lstter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.c_lstter.FormattingEnabled = True
        Me.c_lstter.ItemHeight = 150
        Me.c_lstter.Location = New System.Drawing.Point(0, 0)
        Me.c_lstter.Name = "c_lstter"
        Me.c_lstter.Size = New System.Drawing.Size(202, 457)
        Me.c_lstter.TabIndex = 2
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
        Me.c_bt_svu.Text = "Svuota tipologie di terreno"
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
        Me.c_bt_dup.Text = "Duplica tipologia di terreno"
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
        Me.c_bt_eli.Text = "Elimina tipologia di terreno"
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
        Me.c_bt_agg.Text = "Aggiungi tipologia di terreno"
        Me.c_bt_agg.UseVisualStyleBackColor = True
        '
        'c_tab
        '
        Me.c_tab.Controls.Add(Me.c_tab_gen)
        Me.c_tab.Controls.Add(Me.c_tab_mec)
        Me.c_tab.Controls.Add(Me.c_tab_alt)
        Me.c_tab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_tab.ImageList = Me.c_il
        Me.c_tab.Location = New System.Drawing.Point(0, 0)
        Me.c_tab.Name = "c_tab"
        Me.c_tab.SelectedIndex = 0
        Me.c_tab.Size = New System.Drawing.Size(475, 580)
        Me.c_tab.TabIndex = 0
        '
        'c_tab_gen
        '
        Me.c_tab_gen.Controls.Add(Me.GroupBox2)
        Me.c_tab_gen.Controls.Add(Me.GroupBox1)
        Me.c_tab_gen.ImageIndex = 0
        Me.c_tab_gen.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_gen.Name = "c_tab_gen"
        Me.c_tab_gen.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_gen.Size = New System.Drawing.Size(467, 553)
        Me.c_tab_gen.TabIndex = 0
        Me.c_tab_gen.Text = "Dati generali"
        Me.c_tab_gen.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.c_terucol)
        Me.GroupBox2.Controls.Add(Me.c_tercoldef)
        Me.GroupBox2.Controls.Add(Me.c_tercol)
        Me.GroupBox2.Controls.Add(Me.c_terdes)
        Me.GroupBox2.Controls.Add(Me.c_ternom)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 167)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(455, 380)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Descrizione del terreno"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(58, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(344, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Imposta il colore personalizzato al valore predefinito secondo la litologia."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(58, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(237, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Scegli il colore personalizzato per questo terreno."
        '
        'c_terucol
        '
        Me.c_terucol.AutoSize = True
        Me.c_terucol.Location = New System.Drawing.Point(9, 45)
        Me.c_terucol.Name = "c_terucol"
        Me.c_terucol.Size = New System.Drawing.Size(262, 17)
        Me.c_terucol.TabIndex = 7
        Me.c_terucol.Text = "Personalizza il colore di questo terreno nei disegni."
        Me.c_terucol.UseVisualStyleBackColor = True
        '
        'c_tercoldef
        '
        Me.c_tercoldef.Image = CType(resources.GetObject("c_tercoldef.Image"), System.Drawing.Image)
        Me.c_tercoldef.Location = New System.Drawing.Point(28, 98)
        Me.c_tercoldef.Name = "c_tercoldef"
        Me.c_tercoldef.Size = New System.Drawing.Size(24, 24)
        Me.c_tercoldef.TabIndex = 6
        Me.c_tercoldef.UseVisualStyleBackColor = True
        '
        'c_tercol
        '
        Me.c_tercol.Image = CType(resources.GetObject("c_tercol.Image"), System.Drawing.Image)
        Me.c_tercol.Location = New System.Drawing.Point(28, 68)
        Me.c_tercol.Name = "c_tercol"
        Me.c_tercol.Size = New System.Drawing.Size(24, 24)
        Me.c_tercol.TabIndex = 0
        Me.c_tercol.UseVisualStyleBackColor = True
        '
        'c_terdes
        '
        Me.c_terdes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_terdes.Location = New System.Drawing.Point(6, 143)
        Me.c_terdes.Multiline = True
        Me.c_terdes.Name = "c_terdes"
        Me.c_terdes.Size = New System.Drawing.Size(443, 231)
        Me.c_terdes.TabIndex = 3
        '
        'c_ternom
        '
        Me.c_ternom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ternom.Location = New System.Drawing.Point(55, 19)
        Me.c_ternom.Name = "c_ternom"
        Me.c_ternom.Size = New System.Drawing.Size(394, 20)
        Me.c_ternom.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Descrizione della litologia"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nome"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.c_tercla)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(455, 155)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Classificazione del terreno"
        '
        'c_tercla
        '
        Me.c_tercla.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tercla.Location = New System.Drawing.Point(6, 19)
        Me.c_tercla.Name = "c_tercla"
        Me.c_tercla.Size = New System.Drawing.Size(443, 129)
        Me.c_tercla.TabIndex = 1
        '
        'c_tab_mec
        '
        Me.c_tab_mec.Controls.Add(Me.c_sugter)
        Me.c_tab_mec.Controls.Add(Me.Label3)
        Me.c_tab_mec.Controls.Add(Me.GroupBox4)
        Me.c_tab_mec.Controls.Add(Me.GroupBox5)
        Me.c_tab_mec.Controls.Add(Me.GroupBox3)
        Me.c_tab_mec.ImageIndex = 1
        Me.c_tab_mec.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_mec.Name = "c_tab_mec"
        Me.c_tab_mec.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_mec.Size = New System.Drawing.Size(467, 553)
        Me.c_tab_mec.TabIndex = 1
        Me.c_tab_mec.Text = "Parametri meccanici"
        Me.c_tab_mec.UseVisualStyleBackColor = True
        '
        'c_sugter
        '
        Me.c_sugter.Image = CType(resources.GetObject("c_sugter.Image"), System.Drawing.Image)
        Me.c_sugter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_sugter.Location = New System.Drawing.Point(6, 494)
        Me.c_sugter.Name = "c_sugter"
        Me.c_sugter.Size = New System.Drawing.Size(100, 23)
        Me.c_sugter.TabIndex = 2
        Me.c_sugter.Text = "    Suggerimenti"
        Me.c_sugter.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(6, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(453, 76)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.c_tersu_sugg)
        Me.GroupBox4.Controls.Add(Me.c_tersu)
        Me.GroupBox4.Controls.Add(Me.c_tersu_svu)
        Me.GroupBox4.Controls.Add(Me.c_tersu_agg)
        Me.GroupBox4.Controls.Add(Me.c_tersu_eli)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 222)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(455, 130)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Caratteristiche per analisi in condizioni non drenate"
        '
        'c_tersu_sugg
        '
        Me.c_tersu_sugg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tersu_sugg.Image = CType(resources.GetObject("c_tersu_sugg.Image"), System.Drawing.Image)
        Me.c_tersu_sugg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tersu_sugg.Location = New System.Drawing.Point(374, 100)
        Me.c_tersu_sugg.Name = "c_tersu_sugg"
        Me.c_tersu_sugg.Size = New System.Drawing.Size(75, 23)
        Me.c_tersu_sugg.TabIndex = 245
        Me.c_tersu_sugg.Text = "    Correl."
        Me.c_tip.SetToolTip(Me.c_tersu_sugg, "Correlazioni")
        Me.c_tersu_sugg.UseVisualStyleBackColor = True
        '
        'c_tersu
        '
        Me.c_tersu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tersu.AutoScroll = True
        Me.c_tersu.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_tersu.BackColor = System.Drawing.SystemColors.Window
        Me.c_tersu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_tersu.GriAttivaCSV = True
        Me.c_tersu.GriBloccaIntestazione = True
        Me.c_tersu.GriStessaUnita = True
        Me.c_tersu.Location = New System.Drawing.Point(6, 19)
        Me.c_tersu.Name = "c_tersu"
        Me.c_tersu.Size = New System.Drawing.Size(362, 105)
        Me.c_tersu.TabIndex = 33
        '
        'c_tersu_svu
        '
        Me.c_tersu_svu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tersu_svu.Image = CType(resources.GetObject("c_tersu_svu.Image"), System.Drawing.Image)
        Me.c_tersu_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tersu_svu.Location = New System.Drawing.Point(374, 71)
        Me.c_tersu_svu.Name = "c_tersu_svu"
        Me.c_tersu_svu.Size = New System.Drawing.Size(75, 23)
        Me.c_tersu_svu.TabIndex = 36
        Me.c_tersu_svu.Text = "    Svuota"
        Me.c_tersu_svu.UseVisualStyleBackColor = True
        '
        'c_tersu_agg
        '
        Me.c_tersu_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tersu_agg.Image = CType(resources.GetObject("c_tersu_agg.Image"), System.Drawing.Image)
        Me.c_tersu_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tersu_agg.Location = New System.Drawing.Point(374, 13)
        Me.c_tersu_agg.Name = "c_tersu_agg"
        Me.c_tersu_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_tersu_agg.TabIndex = 34
        Me.c_tersu_agg.Text = "    Aggiungi"
        Me.c_tersu_agg.UseVisualStyleBackColor = True
        '
        'c_tersu_eli
        '
        Me.c_tersu_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tersu_eli.Image = CType(resources.GetObject("c_tersu_eli.Image"), System.Drawing.Image)
        Me.c_tersu_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tersu_eli.Location = New System.Drawing.Point(374, 42)
        Me.c_tersu_eli.Name = "c_tersu_eli"
        Me.c_tersu_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_tersu_eli.TabIndex = 35
        Me.c_tersu_eli.Text = "    Elimina"
        Me.c_tersu_eli.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.c_terqum)
        Me.GroupBox5.Controls.Add(Me.c_terqum_svu)
        Me.GroupBox5.Controls.Add(Me.c_terqum_agg)
        Me.GroupBox5.Controls.Add(Me.c_terqum_eli)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 358)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(455, 130)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Caratteristiche per analisi di un ammasso roccioso"
        '
        'c_terqum
        '
        Me.c_terqum.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_terqum.AutoScroll = True
        Me.c_terqum.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_terqum.BackColor = System.Drawing.SystemColors.Window
        Me.c_terqum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_terqum.GriAttivaCSV = True
        Me.c_terqum.GriBloccaIntestazione = True
        Me.c_terqum.GriStessaUnita = True
        Me.c_terqum.Location = New System.Drawing.Point(6, 19)
        Me.c_terqum.Name = "c_terqum"
        Me.c_terqum.Size = New System.Drawing.Size(362, 105)
        Me.c_terqum.TabIndex = 33
        '
        'c_terqum_svu
        '
        Me.c_terqum_svu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_terqum_svu.Image = CType(resources.GetObject("c_terqum_svu.Image"), System.Drawing.Image)
        Me.c_terqum_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_terqum_svu.Location = New System.Drawing.Point(374, 77)
        Me.c_terqum_svu.Name = "c_terqum_svu"
        Me.c_terqum_svu.Size = New System.Drawing.Size(75, 23)
        Me.c_terqum_svu.TabIndex = 36
        Me.c_terqum_svu.Text = "    Svuota"
        Me.c_terqum_svu.UseVisualStyleBackColor = True
        '
        'c_terqum_agg
        '
        Me.c_terqum_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_terqum_agg.Image = CType(resources.GetObject("c_terqum_agg.Image"), System.Drawing.Image)
        Me.c_terqum_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_terqum_agg.Location = New System.Drawing.Point(374, 19)
        Me.c_terqum_agg.Name = "c_terqum_agg"
        Me.c_terqum_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_terqum_agg.TabIndex = 34
        Me.c_terqum_agg.Text = "    Aggiungi"
        Me.c_terqum_agg.UseVisualStyleBackColor = True
        '
        'c_terqum_eli
        '
        Me.c_terqum_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_terqum_eli.Image = CType(resources.GetObject("c_terqum_eli.Image"), System.Drawing.Image)
        Me.c_terqum_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_terqum_eli.Location = New System.Drawing.Point(374, 48)
        Me.c_terqum_eli.Name = "c_terqum_eli"
        Me.c_terqum_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_terqum_eli.TabIndex = 35
        Me.c_terqum_eli.Text = "    Elimina"
        Me.c_terqum_eli.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.c_tercfi_sugg)
        Me.GroupBox3.Controls.Add(Me.c_tercfi)
        Me.GroupBox3.Controls.Add(Me.c_tercfi_svu)
        Me.GroupBox3.Controls.Add(Me.c_tercfi_agg)
        Me.GroupBox3.Controls.Add(Me.c_tercfi_eli)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 86)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(455, 130)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Caratteristiche per analisi in condizioni drenate"
        '
        'c_tercfi_sugg
        '
        Me.c_tercfi_sugg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tercfi_sugg.Image = CType(resources.GetObject("c_tercfi_sugg.Image"), System.Drawing.Image)
        Me.c_tercfi_sugg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tercfi_sugg.Location = New System.Drawing.Point(374, 101)
        Me.c_tercfi_sugg.Name = "c_tercfi_sugg"
        Me.c_tercfi_sugg.Size = New System.Drawing.Size(75, 23)
        Me.c_tercfi_sugg.TabIndex = 244
        Me.c_tercfi_sugg.Text = "    Correl."
        Me.c_tip.SetToolTip(Me.c_tercfi_sugg, "Correlazioni")
        Me.c_tercfi_sugg.UseVisualStyleBackColor = True
        '
        'c_tercfi
        '
        Me.c_tercfi.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tercfi.AutoScroll = True
        Me.c_tercfi.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_tercfi.BackColor = System.Drawing.SystemColors.Window
        Me.c_tercfi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_tercfi.GriAttivaCSV = True
        Me.c_tercfi.GriBloccaIntestazione = True
        Me.c_tercfi.GriStessaUnita = True
        Me.c_tercfi.Location = New System.Drawing.Point(6, 19)
        Me.c_tercfi.Name = "c_tercfi"
        Me.c_tercfi.Size = New System.Drawing.Size(362, 105)
        Me.c_tercfi.TabIndex = 29
        '
        'c_tercfi_svu
        '
        Me.c_tercfi_svu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tercfi_svu.Image = CType(resources.GetObject("c_tercfi_svu.Image"), System.Drawing.Image)
        Me.c_tercfi_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tercfi_svu.Location = New System.Drawing.Point(374, 72)
        Me.c_tercfi_svu.Name = "c_tercfi_svu"
        Me.c_tercfi_svu.Size = New System.Drawing.Size(75, 23)
        Me.c_tercfi_svu.TabIndex = 32
        Me.c_tercfi_svu.Text = "    Svuota"
        Me.c_tercfi_svu.UseVisualStyleBackColor = True
        '
        'c_tercfi_agg
        '
        Me.c_tercfi_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tercfi_agg.Image = CType(resources.GetObject("c_tercfi_agg.Image"), System.Drawing.Image)
        Me.c_tercfi_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tercfi_agg.Location = New System.Drawing.Point(374, 14)
        Me.c_tercfi_agg.Name = "c_tercfi_agg"
        Me.c_tercfi_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_tercfi_agg.TabIndex = 30
        Me.c_tercfi_agg.Text = "    Aggiungi"
        Me.c_tercfi_agg.UseVisualStyleBackColor = True
        '
        'c_tercfi_eli
        '
        Me.c_tercfi_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tercfi_eli.Image = CType(resources.GetObject("c_tercfi_eli.Image"), System.Drawing.Image)
        Me.c_tercfi_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tercfi_eli.Location = New System.Drawing.Point(374, 43)
        Me.c_tercfi_eli.Name = "c_tercfi_eli"
        Me.c_tercfi_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_tercfi_eli.TabIndex = 31
        Me.c_tercfi_eli.Text = "    Elimina"
        Me.c_tercfi_eli.UseVisualStyleBackColor = True
        '
        'c_tab_alt
        '
        Me.c_tab_alt.Controls.Add(Me.GroupBox9)
        Me.c_tab_alt.Controls.Add(Me.GroupBox8)
        Me.c_tab_alt.Controls.Add(Me.GroupBox7)
        Me.c_tab_alt.Controls.Add(Me.GroupBox6)
        Me.c_tab_alt.ImageIndex = 2
        Me.c_tab_alt.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_alt.Name = "c_tab_alt"
        Me.c_tab_alt.Size = New System.Drawing.Size(467, 553)
        Me.c_tab_alt.TabIndex = 2
        Me.c_tab_alt.Text = "Altro"
        Me.c_tab_alt.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.Controls.Add(Me.c_terliqu)
        Me.GroupBox9.Controls.Add(Me.Label11)
        Me.GroupBox9.Controls.Add(Me.c_tervs)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 144)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(455, 69)
        Me.GroupBox9.TabIndex = 8
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Dati sismici"
        '
        'c_terliqu
        '
        Me.c_terliqu.AutoSize = True
        Me.c_terliqu.Location = New System.Drawing.Point(9, 19)
        Me.c_terliqu.Name = "c_terliqu"
        Me.c_terliqu.Size = New System.Drawing.Size(271, 17)
        Me.c_terliqu.TabIndex = 2
        Me.c_terliqu.Text = "Suscettibile di liquefazione (in condizioni opportune)."
        Me.c_terliqu.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(139, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Velocità delle onde di taglio:"
        '
        'c_tervs
        '
        Me.c_tervs.Location = New System.Drawing.Point(159, 42)
        Me.c_tervs.Name = "c_tervs"
        Me.c_tervs.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(12, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_tervs.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_tervs.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_tervs.Size = New System.Drawing.Size(110, 20)
        Me.c_tervs.TabIndex = 18
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.c_web_rel)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 219)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(455, 331)
        Me.GroupBox8.TabIndex = 7
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Riassunto dati"
        '
        'c_web_rel
        '
        Me.c_web_rel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_web_rel.Location = New System.Drawing.Point(3, 16)
        Me.c_web_rel.MinimumSize = New System.Drawing.Size(20, 20)
        Me.c_web_rel.Name = "c_web_rel"
        Me.c_web_rel.Size = New System.Drawing.Size(449, 312)
        Me.c_web_rel.TabIndex = 1
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Controls.Add(Me.c_termodg1)
        Me.GroupBox7.Controls.Add(Me.Label8)
        Me.GroupBox7.Controls.Add(Me.c_termode1)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 90)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(455, 48)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Caratteristiche di deformabilità"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(240, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Modulo di taglio:"
        '
        'c_termodg1
        '
        Me.c_termodg1.Location = New System.Drawing.Point(339, 20)
        Me.c_termodg1.Name = "c_termodg1"
        Me.c_termodg1.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(9, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_termodg1.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_termodg1.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_termodg1.Size = New System.Drawing.Size(110, 20)
        Me.c_termodg1.TabIndex = 22
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Modulo elastico:"
        '
        'c_termode1
        '
        Me.c_termode1.Location = New System.Drawing.Point(105, 20)
        Me.c_termode1.Name = "c_termode1"
        Me.c_termode1.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(9, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_termode1.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_termode1.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_termode1.Size = New System.Drawing.Size(110, 20)
        Me.c_termode1.TabIndex = 18
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.Label5)
        Me.GroupBox6.Controls.Add(Me.c_tergd)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.c_tergt)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(455, 78)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Pesi di volume"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(270, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Peso di volume secco (per terreno al di fuori della falda):"
        '
        'c_tergd
        '
        Me.c_tergd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tergd.Location = New System.Drawing.Point(313, 20)
        Me.c_tergd.Name = "c_tergd"
        Me.c_tergd.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(10, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_tergd.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_tergd.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_tergd.Size = New System.Drawing.Size(136, 20)
        Me.c_tergd.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(226, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Peso di volume saturo (per terreno sotto falda):"
        '
        'c_tergt
        '
        Me.c_tergt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tergt.Location = New System.Drawing.Point(313, 46)
        Me.c_tergt.Name = "c_tergt"
        Me.c_tergt.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(10, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_tergt.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_tergt.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_tergt.Size = New System.Drawing.Size(136, 20)
        Me.c_tergt.TabIndex = 19
        '
        'c_il
        '
        Me.c_il.ImageStream = CType(resources.GetObject("c_il.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.c_il.TransparentColor = System.Drawing.Color.Transparent
        Me.c_il.Images.SetKeyName(0, "bullet_ball_glass_yellow.png")
        Me.c_il.Images.SetKeyName(1, "bullet_ball_glass_blue.png")
        Me.c_il.Images.SetKeyName(2, "bullet_ball_glass_green.png")
        Me.c_il.Images.SetKeyName(3, "bullet_ball_glass_red.png")
        '
        'c_menu
        '
        Me.c_menu.Dock = System.Windows.Forms.DockStyle.None
        Me.c_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_stru, Me.m_ter})
        Me.c_menu.Location = New System.Drawing.Point(0, 0)
        Me.c_menu.Name = "c_menu"
        Me.c_menu.Size = New System.Drawing.Size(681, 24)
        Me.c_menu.TabIndex = 6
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
        Me.m_ter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_ter_elidop, Me.m_ter_elinut})
        Me.m_ter.Name = "m_ter"
        Me.m_ter.Size = New System.Drawing.Size(93, 20)
        Me.m_ter.Text = "Tipi di terreno"
        '
        'm_ter_elidop
        '
        Me.m_ter_elidop.Image = CType(resources.GetObject("m_ter_elidop.Image"), System.Drawing.Image)
        Me.m_ter_elidop.Name = "m_ter_elidop"
        Me.m_ter_elidop.Size = New System.Drawing.Size(220, 22)
        Me.m_ter_elidop.Text = "Elimina doppioni"
        '
        'm_ter_elinut
        '
        Me.m_ter_elinut.Image = CType(resources.GetObject("m_ter_elinut.Image"), System.Drawing.Image)
        Me.m_ter_elinut.Name = "m_ter_elinut"
        Me.m_ter_elinut.Size = New System.Drawing.Size(220, 22)
        Me.m_ter_elinut.Text = "Elimina terreni non utilizzati"
        '
        'c_tool
        '
        Me.c_tool.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_elidop, Me.c_tool_elinut, Me.ToolStripSeparator4, Me.c_tool_calcola, Me.ToolStripSeparator6, Me.c_tool_esci})
        Me.c_tool.Location = New System.Drawing.Point(3, 24)
        Me.c_tool.Name = "c_tool"
        Me.c_tool.Size = New System.Drawing.Size(116, 25)
        Me.c_tool.TabIndex = 7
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
        Me.c_tool_elinut.Text = "Elimina tipi di terreno non utilizzati"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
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
        'FormTipoTerreno
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(681, 651)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.KeyPreview = True
        Me.Name = "FormTipoTerreno"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Tipi di terreno"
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
        Me.c_splcon2.Panel2.ResumeLayout(False)
        CType(Me.c_splcon2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splcon2.ResumeLayout(False)
        Me.c_tab.ResumeLayout(False)
        Me.c_tab_gen.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.c_tab_mec.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.c_tab_alt.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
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
    Friend WithEvents c_lstter As System.Windows.Forms.ListBox
    Friend WithEvents c_bt_dup As System.Windows.Forms.Button
    Friend WithEvents c_bt_eli As System.Windows.Forms.Button
    Friend WithEvents c_bt_agg As System.Windows.Forms.Button
    Friend WithEvents c_tab As System.Windows.Forms.TabControl
    Friend WithEvents c_tab_gen As System.Windows.Forms.TabPage
    Friend WithEvents c_tab_mec As System.Windows.Forms.TabPage
    Friend WithEvents c_tab_alt As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents c_tercla As OmniaIS.CtrTipoTerreno
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents c_terdes As System.Windows.Forms.TextBox
    Friend WithEvents c_ternom As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c_tercfi As OmniaIS.CtrGriStringhe
    Friend WithEvents c_tercfi_svu As System.Windows.Forms.Button
    Friend WithEvents c_tercfi_agg As System.Windows.Forms.Button
    Friend WithEvents c_tercfi_eli As System.Windows.Forms.Button
    Friend WithEvents c_tersu As OmniaIS.CtrGriStringhe
    Friend WithEvents c_tersu_svu As System.Windows.Forms.Button
    Friend WithEvents c_tersu_agg As System.Windows.Forms.Button
    Friend WithEvents c_tersu_eli As System.Windows.Forms.Button
    Friend WithEvents c_terqum As OmniaIS.CtrGriStringhe
    Friend WithEvents c_terqum_svu As System.Windows.Forms.Button
    Friend WithEvents c_terqum_agg As System.Windows.Forms.Button
    Friend WithEvents c_terqum_eli As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents c_tergd As OmniaIS.CtrNumero
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents c_tergt As OmniaIS.CtrNumero
    Friend WithEvents c_tercol As System.Windows.Forms.Button
    Friend WithEvents c_tercoldef As System.Windows.Forms.Button
    Friend WithEvents c_bt_svu As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents c_terucol As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents c_web_rel As System.Windows.Forms.WebBrowser
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents c_termode1 As OmniaIS.CtrNumero
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents c_termodg1 As OmniaIS.CtrNumero
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents c_il As System.Windows.Forms.ImageList
    Friend WithEvents c_terliqu As System.Windows.Forms.CheckBox
    Friend WithEvents c_sugter As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents c_tervs As OmniaIS.CtrNumero
    Friend WithEvents c_tersu_sugg As System.Windows.Forms.Button
    Friend WithEvents c_tercfi_sugg As System.Windows.Forms.Button
End Class
