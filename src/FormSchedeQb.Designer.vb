<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSchedeQb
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSchedeQb))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.c_status = New System.Windows.Forms.StatusStrip()
        Me.c_status_txt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtitolo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtesto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_xy = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_splcon0 = New System.Windows.Forms.SplitContainer()
        Me.c_splcon2 = New System.Windows.Forms.SplitContainer()
        Me.c_lstsqb = New System.Windows.Forms.ListBox()
        Me.c_dessez = New System.Windows.Forms.TextBox()
        Me.c_bt_svu = New System.Windows.Forms.Button()
        Me.c_bt_dup = New System.Windows.Forms.Button()
        Me.c_bt_eli = New System.Windows.Forms.Button()
        Me.c_bt_agg = New System.Windows.Forms.Button()
        Me.c_sqb = New OmniaIS.CtrPaloQb()
        Me.c_menu = New System.Windows.Forms.MenuStrip()
        Me.m_stru = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_calcola = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_stru_cmdannult = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_cmdanntut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_stru_esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sch = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sch_elidop = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sch_elinut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_sch_asstut = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool = New System.Windows.Forms.ToolStrip()
        Me.c_tool_elidop = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_elinut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_calcola = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_esci = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_ipm = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.c_tool_tipopal = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.c_tool_tipostr = New System.Windows.Forms.ToolStripComboBox()
        Me.c_tool_usaspt = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_usacpt = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_inp = New System.Windows.Forms.ToolStrip()
        Me.c_tool_inp_lab = New System.Windows.Forms.ToolStripLabel()
        Me.c_tool_inp_txt = New System.Windows.Forms.ToolStripTextBox()
        Me.c_tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.c_cmd_coda = New OmniaIS.AppCodaComandi(Me.components)
        Me.m_sch_asssel = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1014, 595)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1014, 666)
        Me.ToolStripContainer1.TabIndex = 0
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
        Me.c_status.Size = New System.Drawing.Size(1014, 22)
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
        Me.c_splcon0.Panel2.Controls.Add(Me.c_sqb)
        Me.c_splcon0.Size = New System.Drawing.Size(1014, 595)
        Me.c_splcon0.SplitterDistance = 200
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
        Me.c_splcon2.Panel1.Controls.Add(Me.c_lstsqb)
        Me.c_splcon2.Panel1.Controls.Add(Me.c_dessez)
        '
        'c_splcon2.Panel2
        '
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_svu)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_dup)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_eli)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_agg)
        Me.c_splcon2.Size = New System.Drawing.Size(200, 595)
        Me.c_splcon2.SplitterDistance = 475
        Me.c_splcon2.TabIndex = 0
        '
        'c_lstsqb
        '
        Me.c_lstsqb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_lstsqb.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.c_lstsqb.FormattingEnabled = True
        Me.c_lstsqb.ItemHeight = 150
        Me.c_lstsqb.Location = New System.Drawing.Point(0, 0)
        Me.c_lstsqb.Name = "c_lstsqb"
        Me.c_lstsqb.Size = New System.Drawing.Size(200, 455)
        Me.c_lstsqb.TabIndex = 3
        '
        'c_dessez
        '
        Me.c_dessez.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.c_dessez.Location = New System.Drawing.Point(0, 455)
        Me.c_dessez.Name = "c_dessez"
        Me.c_dessez.Size = New System.Drawing.Size(200, 20)
        Me.c_dessez.TabIndex = 6
        Me.c_dessez.Text = "Descrizione della scheda attualmente selezionata"
        '
        'c_bt_svu
        '
        Me.c_bt_svu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_svu.Image = CType(resources.GetObject("c_bt_svu.Image"), System.Drawing.Image)
        Me.c_bt_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_svu.Location = New System.Drawing.Point(3, 90)
        Me.c_bt_svu.Name = "c_bt_svu"
        Me.c_bt_svu.Size = New System.Drawing.Size(194, 23)
        Me.c_bt_svu.TabIndex = 13
        Me.c_bt_svu.Text = "Svuota schede"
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
        Me.c_bt_dup.Size = New System.Drawing.Size(194, 23)
        Me.c_bt_dup.TabIndex = 12
        Me.c_bt_dup.Text = "Duplica scheda"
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
        Me.c_bt_eli.Size = New System.Drawing.Size(194, 23)
        Me.c_bt_eli.TabIndex = 11
        Me.c_bt_eli.Text = "Elimina scheda"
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
        Me.c_bt_agg.Size = New System.Drawing.Size(194, 23)
        Me.c_bt_agg.TabIndex = 10
        Me.c_bt_agg.Text = "Aggiungi scheda"
        Me.c_bt_agg.UseVisualStyleBackColor = True
        '
        'c_sqb
        '
        Me.c_sqb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_sqb.Location = New System.Drawing.Point(0, 0)
        Me.c_sqb.Name = "c_sqb"
        Me.c_sqb.QbMetodoSelezionato = OmniaIS.Geo.MCalPaloQb.Nic
        Me.c_sqb.Size = New System.Drawing.Size(810, 595)
        Me.c_sqb.TabIndex = 0
        '
        'c_menu
        '
        Me.c_menu.Dock = System.Windows.Forms.DockStyle.None
        Me.c_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_stru, Me.m_sch})
        Me.c_menu.Location = New System.Drawing.Point(0, 0)
        Me.c_menu.Name = "c_menu"
        Me.c_menu.Size = New System.Drawing.Size(1014, 24)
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
        'm_sch
        '
        Me.m_sch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_sch_elidop, Me.m_sch_elinut, Me.ToolStripSeparator2, Me.m_sch_asstut, Me.m_sch_asssel})
        Me.m_sch.Name = "m_sch"
        Me.m_sch.Size = New System.Drawing.Size(57, 20)
        Me.m_sch.Text = "Schede"
        '
        'm_sch_elidop
        '
        Me.m_sch_elidop.Image = CType(resources.GetObject("m_sch_elidop.Image"), System.Drawing.Image)
        Me.m_sch_elidop.Name = "m_sch_elidop"
        Me.m_sch_elidop.Size = New System.Drawing.Size(226, 22)
        Me.m_sch_elidop.Text = "Elimina doppioni"
        '
        'm_sch_elinut
        '
        Me.m_sch_elinut.Image = CType(resources.GetObject("m_sch_elinut.Image"), System.Drawing.Image)
        Me.m_sch_elinut.Name = "m_sch_elinut"
        Me.m_sch_elinut.Size = New System.Drawing.Size(226, 22)
        Me.m_sch_elinut.Text = "Elimina schede non utilizzate"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(223, 6)
        '
        'm_sch_asstut
        '
        Me.m_sch_asstut.Image = CType(resources.GetObject("m_sch_asstut.Image"), System.Drawing.Image)
        Me.m_sch_asstut.Name = "m_sch_asstut"
        Me.m_sch_asstut.Size = New System.Drawing.Size(226, 22)
        Me.m_sch_asstut.Text = "Assegna a tutti"
        '
        'c_tool
        '
        Me.c_tool.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_elidop, Me.c_tool_elinut, Me.ToolStripSeparator4, Me.c_tool_calcola, Me.ToolStripSeparator6, Me.c_tool_esci, Me.ToolStripSeparator1, Me.c_tool_ipm, Me.ToolStripLabel1, Me.c_tool_tipopal, Me.ToolStripLabel2, Me.c_tool_tipostr, Me.c_tool_usaspt, Me.c_tool_usacpt})
        Me.c_tool.Location = New System.Drawing.Point(253, 24)
        Me.c_tool.Name = "c_tool"
        Me.c_tool.Size = New System.Drawing.Size(735, 25)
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_ipm
        '
        Me.c_tool_ipm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_tool_ipm.Name = "c_tool_ipm"
        Me.c_tool_ipm.Size = New System.Drawing.Size(140, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(73, 22)
        Me.ToolStripLabel1.Text = "Tipo di palo:"
        '
        'c_tool_tipopal
        '
        Me.c_tool_tipopal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_tool_tipopal.Name = "c_tool_tipopal"
        Me.c_tool_tipopal.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(88, 22)
        Me.ToolStripLabel2.Text = "Tipo di terreno:"
        '
        'c_tool_tipostr
        '
        Me.c_tool_tipostr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_tool_tipostr.Name = "c_tool_tipostr"
        Me.c_tool_tipostr.Size = New System.Drawing.Size(121, 25)
        '
        'c_tool_usaspt
        '
        Me.c_tool_usaspt.CheckOnClick = True
        Me.c_tool_usaspt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.c_tool_usaspt.Image = CType(resources.GetObject("c_tool_usaspt.Image"), System.Drawing.Image)
        Me.c_tool_usaspt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_usaspt.Name = "c_tool_usaspt"
        Me.c_tool_usaspt.Size = New System.Drawing.Size(31, 22)
        Me.c_tool_usaspt.Text = "SPT"
        '
        'c_tool_usacpt
        '
        Me.c_tool_usacpt.CheckOnClick = True
        Me.c_tool_usacpt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.c_tool_usacpt.Image = CType(resources.GetObject("c_tool_usacpt.Image"), System.Drawing.Image)
        Me.c_tool_usacpt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_usacpt.Name = "c_tool_usacpt"
        Me.c_tool_usacpt.Size = New System.Drawing.Size(33, 22)
        Me.c_tool_usacpt.Text = "CPT"
        '
        'c_tool_inp
        '
        Me.c_tool_inp.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool_inp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_inp_lab, Me.c_tool_inp_txt})
        Me.c_tool_inp.Location = New System.Drawing.Point(3, 24)
        Me.c_tool_inp.Name = "c_tool_inp"
        Me.c_tool_inp.Size = New System.Drawing.Size(250, 25)
        Me.c_tool_inp.TabIndex = 12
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
        'm_sch_asssel
        '
        Me.m_sch_asssel.Image = CType(resources.GetObject("m_sch_asssel.Image"), System.Drawing.Image)
        Me.m_sch_asssel.Name = "m_sch_asssel"
        Me.m_sch_asssel.Size = New System.Drawing.Size(226, 22)
        Me.m_sch_asssel.Text = "Assegna a selezione..."
        '
        'FormSchedeQb
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1014, 666)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.KeyPreview = True
        Me.Name = "FormSchedeQb"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Schede Capacità portante di base"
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
    Friend WithEvents m_sch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sch_elidop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sch_elinut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_status As System.Windows.Forms.StatusStrip
    Friend WithEvents c_status_txt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_cmdtitolo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_cmdtesto As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_xy As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_tool As System.Windows.Forms.ToolStrip
    Friend WithEvents c_tool_elidop As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_elinut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_calcola As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_esci As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tip As System.Windows.Forms.ToolTip
    Friend WithEvents c_cmd_coda As OmniaIS.AppCodaComandi
    Friend WithEvents c_splcon0 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_sqb As OmniaIS.CtrPaloQb
    Friend WithEvents c_splcon2 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_bt_svu As System.Windows.Forms.Button
    Friend WithEvents c_bt_dup As System.Windows.Forms.Button
    Friend WithEvents c_bt_eli As System.Windows.Forms.Button
    Friend WithEvents c_bt_agg As System.Windows.Forms.Button
    Friend WithEvents c_lstsqb As System.Windows.Forms.ListBox
    Friend WithEvents c_tool_inp As System.Windows.Forms.ToolStrip
    Friend WithEvents c_tool_inp_lab As System.Windows.Forms.ToolStripLabel
    Friend WithEvents c_tool_inp_txt As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents c_dessez As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_tipopal As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents c_tool_tipostr As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents c_tool_usaspt As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_usacpt As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_ipm As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_sch_asstut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sch_asssel As System.Windows.Forms.ToolStripMenuItem
End Class
