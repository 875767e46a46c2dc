<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCasi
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCasi))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.c_status = New System.Windows.Forms.StatusStrip()
        Me.c_splcon0 = New System.Windows.Forms.SplitContainer()
        Me.c_orso_eo = New System.Windows.Forms.RadioButton()
        Me.c_orso_pm = New System.Windows.Forms.RadioButton()
        Me.c_blctab = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.c_cas_elises = New System.Windows.Forms.Button()
        Me.c_cas_aggses = New System.Windows.Forms.Button()
        Me.c_cas_ainsestxt = New System.Windows.Forms.Label()
        Me.c_cas_ainses = New System.Windows.Forms.NumericUpDown()
        Me.c_cas_dupcoetxt = New System.Windows.Forms.Label()
        Me.c_cas_ins = New System.Windows.Forms.Button()
        Me.c_cas_mol = New System.Windows.Forms.Button()
        Me.c_cas_pre = New System.Windows.Forms.Button()
        Me.c_cas_dupcoe = New OmniaIS.CtrNumero()
        Me.c_cas_dup = New System.Windows.Forms.Button()
        Me.c_cas_svu = New System.Windows.Forms.Button()
        Me.c_cas_agg = New System.Windows.Forms.Button()
        Me.c_cas_eli = New System.Windows.Forms.Button()
        Me.c_cas = New OmniaIS.CtrGriStringhe()
        Me.c_tab_ses = New System.Windows.Forms.TabControl()
        Me.c_tab_ses_p0 = New System.Windows.Forms.TabPage()
        Me.c_ses_pm = New OmniaIS.CtrGriStringhe()
        Me.c_tab_ses_p1 = New System.Windows.Forms.TabPage()
        Me.c_ses_eo = New OmniaIS.CtrGriStringhe()
        Me.c_iml = New System.Windows.Forms.ImageList(Me.components)
        Me.c_menu = New System.Windows.Forms.MenuStrip()
        Me.m_stru = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool = New System.Windows.Forms.ToolStrip()
        Me.c_tool_esci = New System.Windows.Forms.ToolStripButton()
        Me.c_cas_ises = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.c_splcon0.Panel1.SuspendLayout()
        Me.c_splcon0.Panel2.SuspendLayout()
        Me.c_splcon0.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.c_cas_ainses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_tab_ses.SuspendLayout()
        Me.c_tab_ses_p0.SuspendLayout()
        Me.c_tab_ses_p1.SuspendLayout()
        Me.c_menu.SuspendLayout()
        Me.c_tool.SuspendLayout()
        CType(Me.c_cas_ises, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(992, 695)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(992, 766)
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
        Me.c_status.Location = New System.Drawing.Point(0, 0)
        Me.c_status.Name = "c_status"
        Me.c_status.Size = New System.Drawing.Size(992, 22)
        Me.c_status.TabIndex = 0
        '
        'c_splcon0
        '
        Me.c_splcon0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_splcon0.Location = New System.Drawing.Point(0, 0)
        Me.c_splcon0.Name = "c_splcon0"
        '
        'c_splcon0.Panel1
        '
        Me.c_splcon0.Panel1.Controls.Add(Me.c_orso_eo)
        Me.c_splcon0.Panel1.Controls.Add(Me.c_orso_pm)
        Me.c_splcon0.Panel1.Controls.Add(Me.c_blctab)
        Me.c_splcon0.Panel1.Controls.Add(Me.GroupBox1)
        '
        'c_splcon0.Panel2
        '
        Me.c_splcon0.Panel2.Controls.Add(Me.c_tab_ses)
        Me.c_splcon0.Size = New System.Drawing.Size(992, 695)
        Me.c_splcon0.SplitterDistance = 500
        Me.c_splcon0.TabIndex = 0
        '
        'c_orso_eo
        '
        Me.c_orso_eo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_orso_eo.AutoSize = True
        Me.c_orso_eo.Location = New System.Drawing.Point(3, 651)
        Me.c_orso_eo.Name = "c_orso_eo"
        Me.c_orso_eo.Size = New System.Drawing.Size(232, 17)
        Me.c_orso_eo.TabIndex = 3
        Me.c_orso_eo.TabStop = True
        Me.c_orso_eo.Text = "Opera con i carichi applicati alla forma libera"
        Me.c_orso_eo.UseVisualStyleBackColor = True
        '
        'c_orso_pm
        '
        Me.c_orso_pm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_orso_pm.AutoSize = True
        Me.c_orso_pm.Checked = True
        Me.c_orso_pm.Location = New System.Drawing.Point(3, 628)
        Me.c_orso_pm.Name = "c_orso_pm"
        Me.c_orso_pm.Size = New System.Drawing.Size(247, 17)
        Me.c_orso_pm.TabIndex = 2
        Me.c_orso_pm.TabStop = True
        Me.c_orso_pm.Text = "Opera con i carichi applicati direttamente ai pali"
        Me.c_orso_pm.UseVisualStyleBackColor = True
        '
        'c_blctab
        '
        Me.c_blctab.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_blctab.AutoSize = True
        Me.c_blctab.Checked = True
        Me.c_blctab.CheckState = System.Windows.Forms.CheckState.Checked
        Me.c_blctab.Location = New System.Drawing.Point(3, 674)
        Me.c_blctab.Name = "c_blctab"
        Me.c_blctab.Size = New System.Drawing.Size(93, 17)
        Me.c_blctab.TabIndex = 1
        Me.c_blctab.Text = "Blocca tabelle"
        Me.c_blctab.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.c_cas_ises)
        Me.GroupBox1.Controls.Add(Me.c_cas_elises)
        Me.GroupBox1.Controls.Add(Me.c_cas_aggses)
        Me.GroupBox1.Controls.Add(Me.c_cas_ainsestxt)
        Me.GroupBox1.Controls.Add(Me.c_cas_ainses)
        Me.GroupBox1.Controls.Add(Me.c_cas_dupcoetxt)
        Me.GroupBox1.Controls.Add(Me.c_cas_ins)
        Me.GroupBox1.Controls.Add(Me.c_cas_mol)
        Me.GroupBox1.Controls.Add(Me.c_cas_pre)
        Me.GroupBox1.Controls.Add(Me.c_cas_dupcoe)
        Me.GroupBox1.Controls.Add(Me.c_cas_dup)
        Me.GroupBox1.Controls.Add(Me.c_cas_svu)
        Me.GroupBox1.Controls.Add(Me.c_cas_agg)
        Me.GroupBox1.Controls.Add(Me.c_cas_eli)
        Me.GroupBox1.Controls.Add(Me.c_cas)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(494, 619)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Casi di Carico"
        '
        'c_cas_elises
        '
        Me.c_cas_elises.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_elises.Image = CType(resources.GetObject("c_cas_elises.Image"), System.Drawing.Image)
        Me.c_cas_elises.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_cas_elises.Location = New System.Drawing.Point(168, 532)
        Me.c_cas_elises.Name = "c_cas_elises"
        Me.c_cas_elises.Size = New System.Drawing.Size(130, 23)
        Me.c_cas_elises.TabIndex = 41
        Me.c_cas_elises.Text = "    Elimina Sestetto"
        Me.c_cas_elises.UseVisualStyleBackColor = True
        '
        'c_cas_aggses
        '
        Me.c_cas_aggses.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_aggses.Image = CType(resources.GetObject("c_cas_aggses.Image"), System.Drawing.Image)
        Me.c_cas_aggses.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_cas_aggses.Location = New System.Drawing.Point(168, 503)
        Me.c_cas_aggses.Name = "c_cas_aggses"
        Me.c_cas_aggses.Size = New System.Drawing.Size(130, 23)
        Me.c_cas_aggses.TabIndex = 40
        Me.c_cas_aggses.Text = "    Aggiungi Sestetti"
        Me.c_cas_aggses.UseVisualStyleBackColor = True
        '
        'c_cas_ainsestxt
        '
        Me.c_cas_ainsestxt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_ainsestxt.AutoSize = True
        Me.c_cas_ainsestxt.Location = New System.Drawing.Point(308, 508)
        Me.c_cas_ainsestxt.Name = "c_cas_ainsestxt"
        Me.c_cas_ainsestxt.Size = New System.Drawing.Size(55, 13)
        Me.c_cas_ainsestxt.TabIndex = 39
        Me.c_cas_ainsestxt.Text = "N° sestetti"
        '
        'c_cas_ainses
        '
        Me.c_cas_ainses.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_ainses.Location = New System.Drawing.Point(377, 506)
        Me.c_cas_ainses.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.c_cas_ainses.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_cas_ainses.Name = "c_cas_ainses"
        Me.c_cas_ainses.Size = New System.Drawing.Size(60, 20)
        Me.c_cas_ainses.TabIndex = 38
        Me.c_cas_ainses.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'c_cas_dupcoetxt
        '
        Me.c_cas_dupcoetxt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_dupcoetxt.AutoSize = True
        Me.c_cas_dupcoetxt.Location = New System.Drawing.Point(278, 566)
        Me.c_cas_dupcoetxt.Name = "c_cas_dupcoetxt"
        Me.c_cas_dupcoetxt.Size = New System.Drawing.Size(66, 13)
        Me.c_cas_dupcoetxt.TabIndex = 37
        Me.c_cas_dupcoetxt.Text = "Coefficiente:"
        '
        'c_cas_ins
        '
        Me.c_cas_ins.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_ins.Image = CType(resources.GetObject("c_cas_ins.Image"), System.Drawing.Image)
        Me.c_cas_ins.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_cas_ins.Location = New System.Drawing.Point(87, 503)
        Me.c_cas_ins.Name = "c_cas_ins"
        Me.c_cas_ins.Size = New System.Drawing.Size(75, 23)
        Me.c_cas_ins.TabIndex = 36
        Me.c_cas_ins.Text = "    Inserisci"
        Me.c_cas_ins.UseVisualStyleBackColor = True
        '
        'c_cas_mol
        '
        Me.c_cas_mol.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_mol.Image = CType(resources.GetObject("c_cas_mol.Image"), System.Drawing.Image)
        Me.c_cas_mol.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_cas_mol.Location = New System.Drawing.Point(142, 561)
        Me.c_cas_mol.Name = "c_cas_mol"
        Me.c_cas_mol.Size = New System.Drawing.Size(130, 23)
        Me.c_cas_mol.TabIndex = 35
        Me.c_cas_mol.Text = "    Moltiplica con coeff."
        Me.c_cas_mol.UseVisualStyleBackColor = True
        '
        'c_cas_pre
        '
        Me.c_cas_pre.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_pre.Image = CType(resources.GetObject("c_cas_pre.Image"), System.Drawing.Image)
        Me.c_cas_pre.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_cas_pre.Location = New System.Drawing.Point(6, 590)
        Me.c_cas_pre.Name = "c_cas_pre"
        Me.c_cas_pre.Size = New System.Drawing.Size(90, 23)
        Me.c_cas_pre.TabIndex = 34
        Me.c_cas_pre.Text = "    Predisponi"
        Me.c_cas_pre.UseVisualStyleBackColor = True
        '
        'c_cas_dupcoe
        '
        Me.c_cas_dupcoe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_dupcoe.Location = New System.Drawing.Point(356, 563)
        Me.c_cas_dupcoe.Name = "c_cas_dupcoe"
        Me.c_cas_dupcoe.NumGrandezza = New OmniaIS.UMisGrandezza("", Global.OmniaIS.UMis.Dimensione.Nessuna, Global.OmniaIS.UMis.TipoDimensione.Nessuna, 1.0R)
        Me.c_cas_dupcoe.NumOpzioni = New Global.OmniaIS.UMis.OpzTestoNumero(Global.OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Intelligente, 2, 6, -1, 0)
        Me.c_cas_dupcoe.Size = New System.Drawing.Size(51, 20)
        Me.c_cas_dupcoe.TabIndex = 33
        '
        'c_cas_dup
        '
        Me.c_cas_dup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_dup.Image = CType(resources.GetObject("c_cas_dup.Image"), System.Drawing.Image)
        Me.c_cas_dup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_cas_dup.Location = New System.Drawing.Point(6, 561)
        Me.c_cas_dup.Name = "c_cas_dup"
        Me.c_cas_dup.Size = New System.Drawing.Size(130, 23)
        Me.c_cas_dup.TabIndex = 32
        Me.c_cas_dup.Text = "    Duplica con coeff."
        Me.c_cas_dup.UseVisualStyleBackColor = True
        '
        'c_cas_svu
        '
        Me.c_cas_svu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_svu.Image = CType(resources.GetObject("c_cas_svu.Image"), System.Drawing.Image)
        Me.c_cas_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_cas_svu.Location = New System.Drawing.Point(87, 532)
        Me.c_cas_svu.Name = "c_cas_svu"
        Me.c_cas_svu.Size = New System.Drawing.Size(75, 23)
        Me.c_cas_svu.TabIndex = 31
        Me.c_cas_svu.Text = "    Svuota"
        Me.c_cas_svu.UseVisualStyleBackColor = True
        '
        'c_cas_agg
        '
        Me.c_cas_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_agg.Image = CType(resources.GetObject("c_cas_agg.Image"), System.Drawing.Image)
        Me.c_cas_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_cas_agg.Location = New System.Drawing.Point(6, 503)
        Me.c_cas_agg.Name = "c_cas_agg"
        Me.c_cas_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_cas_agg.TabIndex = 29
        Me.c_cas_agg.Text = "    Aggiungi"
        Me.c_cas_agg.UseVisualStyleBackColor = True
        '
        'c_cas_eli
        '
        Me.c_cas_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_eli.Image = CType(resources.GetObject("c_cas_eli.Image"), System.Drawing.Image)
        Me.c_cas_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_cas_eli.Location = New System.Drawing.Point(6, 532)
        Me.c_cas_eli.Name = "c_cas_eli"
        Me.c_cas_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_cas_eli.TabIndex = 30
        Me.c_cas_eli.Text = "    Elimina"
        Me.c_cas_eli.UseVisualStyleBackColor = True
        '
        'c_cas
        '
        Me.c_cas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_cas.AutoScroll = True
        Me.c_cas.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_cas.BackColor = System.Drawing.SystemColors.Window
        Me.c_cas.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_cas.GriBloccaIntestazione = True
        Me.c_cas.GriStessaUnita = True
        Me.c_cas.Location = New System.Drawing.Point(6, 19)
        Me.c_cas.Name = "c_cas"
        Me.c_cas.Size = New System.Drawing.Size(482, 478)
        Me.c_cas.TabIndex = 14
        '
        'c_tab_ses
        '
        Me.c_tab_ses.Controls.Add(Me.c_tab_ses_p0)
        Me.c_tab_ses.Controls.Add(Me.c_tab_ses_p1)
        Me.c_tab_ses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_tab_ses.ImageList = Me.c_iml
        Me.c_tab_ses.Location = New System.Drawing.Point(0, 0)
        Me.c_tab_ses.Name = "c_tab_ses"
        Me.c_tab_ses.SelectedIndex = 0
        Me.c_tab_ses.Size = New System.Drawing.Size(488, 695)
        Me.c_tab_ses.TabIndex = 0
        '
        'c_tab_ses_p0
        '
        Me.c_tab_ses_p0.Controls.Add(Me.c_ses_pm)
        Me.c_tab_ses_p0.ImageIndex = 0
        Me.c_tab_ses_p0.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_ses_p0.Name = "c_tab_ses_p0"
        Me.c_tab_ses_p0.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_ses_p0.Size = New System.Drawing.Size(480, 668)
        Me.c_tab_ses_p0.TabIndex = 0
        Me.c_tab_ses_p0.Text = "Carichi applicati sui punti maglia"
        Me.c_tab_ses_p0.UseVisualStyleBackColor = True
        '
        'c_ses_pm
        '
        Me.c_ses_pm.AutoScroll = True
        Me.c_ses_pm.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_ses_pm.BackColor = System.Drawing.SystemColors.Window
        Me.c_ses_pm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_ses_pm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_ses_pm.GriAttivaCSV = True
        Me.c_ses_pm.GriBloccaIntestazione = True
        Me.c_ses_pm.GriStessaUnita = True
        Me.c_ses_pm.Location = New System.Drawing.Point(3, 3)
        Me.c_ses_pm.Name = "c_ses_pm"
        Me.c_ses_pm.Size = New System.Drawing.Size(474, 662)
        Me.c_ses_pm.TabIndex = 15
        '
        'c_tab_ses_p1
        '
        Me.c_tab_ses_p1.Controls.Add(Me.c_ses_eo)
        Me.c_tab_ses_p1.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_ses_p1.Name = "c_tab_ses_p1"
        Me.c_tab_ses_p1.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_ses_p1.Size = New System.Drawing.Size(480, 668)
        Me.c_tab_ses_p1.TabIndex = 1
        Me.c_tab_ses_p1.Text = "Carichi applicati sulla forma libera"
        Me.c_tab_ses_p1.UseVisualStyleBackColor = True
        '
        'c_ses_eo
        '
        Me.c_ses_eo.AutoScroll = True
        Me.c_ses_eo.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_ses_eo.BackColor = System.Drawing.SystemColors.Window
        Me.c_ses_eo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_ses_eo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_ses_eo.GriAttivaCSV = True
        Me.c_ses_eo.GriBloccaIntestazione = True
        Me.c_ses_eo.GriStessaUnita = True
        Me.c_ses_eo.Location = New System.Drawing.Point(3, 3)
        Me.c_ses_eo.Name = "c_ses_eo"
        Me.c_ses_eo.Size = New System.Drawing.Size(474, 662)
        Me.c_ses_eo.TabIndex = 16
        '
        'c_iml
        '
        Me.c_iml.ImageStream = CType(resources.GetObject("c_iml.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.c_iml.TransparentColor = System.Drawing.Color.Transparent
        Me.c_iml.Images.SetKeyName(0, "pin_green.png")
        '
        'c_menu
        '
        Me.c_menu.Dock = System.Windows.Forms.DockStyle.None
        Me.c_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_stru})
        Me.c_menu.Location = New System.Drawing.Point(0, 0)
        Me.c_menu.Name = "c_menu"
        Me.c_menu.Size = New System.Drawing.Size(992, 24)
        Me.c_menu.TabIndex = 0
        Me.c_menu.Text = "MenuStrip1"
        '
        'm_stru
        '
        Me.m_stru.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_stru_esci})
        Me.m_stru.Name = "m_stru"
        Me.m_stru.Size = New System.Drawing.Size(65, 20)
        Me.m_stru.Text = "Strumenti"
        '
        'm_stru_esci
        '
        Me.m_stru_esci.Image = CType(resources.GetObject("m_stru_esci.Image"), System.Drawing.Image)
        Me.m_stru_esci.Name = "m_stru_esci"
        Me.m_stru_esci.Size = New System.Drawing.Size(103, 22)
        Me.m_stru_esci.Text = "Esci"
        '
        'c_tool
        '
        Me.c_tool.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_esci})
        Me.c_tool.Location = New System.Drawing.Point(3, 24)
        Me.c_tool.Name = "c_tool"
        Me.c_tool.Size = New System.Drawing.Size(35, 25)
        Me.c_tool.TabIndex = 1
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
        'c_cas_ises
        '
        Me.c_cas_ises.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cas_ises.Location = New System.Drawing.Point(377, 535)
        Me.c_cas_ises.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.c_cas_ises.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_cas_ises.Name = "c_cas_ises"
        Me.c_cas_ises.Size = New System.Drawing.Size(60, 20)
        Me.c_cas_ises.TabIndex = 42
        Me.c_cas_ises.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(308, 537)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Sestetto:"
        '
        'FormCasi
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(992, 766)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.c_menu
        Me.Name = "FormCasi"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Casi di carico"
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.c_splcon0.Panel1.ResumeLayout(False)
        Me.c_splcon0.Panel1.PerformLayout()
        Me.c_splcon0.Panel2.ResumeLayout(False)
        Me.c_splcon0.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.c_cas_ainses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_tab_ses.ResumeLayout(False)
        Me.c_tab_ses_p0.ResumeLayout(False)
        Me.c_tab_ses_p1.ResumeLayout(False)
        Me.c_menu.ResumeLayout(False)
        Me.c_menu.PerformLayout()
        Me.c_tool.ResumeLayout(False)
        Me.c_tool.PerformLayout()
        CType(Me.c_cas_ises, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents c_status As System.Windows.Forms.StatusStrip
    Friend WithEvents c_menu As System.Windows.Forms.MenuStrip
    Friend WithEvents c_tool As System.Windows.Forms.ToolStrip
    Friend WithEvents m_stru As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_esci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_esci As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_splcon0 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents c_cas As OmniaIS.CtrGriStringhe
    Friend WithEvents c_cas_svu As System.Windows.Forms.Button
    Friend WithEvents c_cas_agg As System.Windows.Forms.Button
    Friend WithEvents c_cas_eli As System.Windows.Forms.Button
    Friend WithEvents c_blctab As System.Windows.Forms.CheckBox
    Friend WithEvents c_orso_eo As System.Windows.Forms.RadioButton
    Friend WithEvents c_orso_pm As System.Windows.Forms.RadioButton
    Friend WithEvents c_tab_ses As System.Windows.Forms.TabControl
    Friend WithEvents c_tab_ses_p0 As System.Windows.Forms.TabPage
    Friend WithEvents c_tab_ses_p1 As System.Windows.Forms.TabPage
    Friend WithEvents c_ses_pm As OmniaIS.CtrGriStringhe
    Friend WithEvents c_ses_eo As OmniaIS.CtrGriStringhe
    Friend WithEvents c_cas_dup As System.Windows.Forms.Button
    Friend WithEvents c_cas_dupcoe As OmniaIS.CtrNumero
    Friend WithEvents c_iml As System.Windows.Forms.ImageList
    Friend WithEvents c_cas_pre As System.Windows.Forms.Button
    Friend WithEvents c_cas_mol As System.Windows.Forms.Button
    Friend WithEvents c_cas_ins As System.Windows.Forms.Button
    Friend WithEvents c_cas_dupcoetxt As System.Windows.Forms.Label
    Friend WithEvents c_cas_ainsestxt As System.Windows.Forms.Label
    Friend WithEvents c_cas_ainses As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_cas_aggses As System.Windows.Forms.Button
    Friend WithEvents c_cas_elises As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_cas_ises As System.Windows.Forms.NumericUpDown
End Class
