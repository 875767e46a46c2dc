Partial Class FormTipoPalo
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTipoPalo))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.c_status = New System.Windows.Forms.StatusStrip()
        Me.c_status_txt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtitolo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtesto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_xy = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_splcon0 = New System.Windows.Forms.SplitContainer()
        Me.c_splcon2 = New System.Windows.Forms.SplitContainer()
        Me.c_lsttpa = New System.Windows.Forms.ListBox()
        Me.c_destpa = New System.Windows.Forms.TextBox()
        Me.c_bt_svu = New System.Windows.Forms.Button()
        Me.c_bt_dup = New System.Windows.Forms.Button()
        Me.c_bt_eli = New System.Windows.Forms.Button()
        Me.c_cb_tipo = New System.Windows.Forms.ComboBox()
        Me.c_bt_agg = New System.Windows.Forms.Button()
        Me.c_splcon1 = New System.Windows.Forms.SplitContainer()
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
        Me.c_tab = New System.Windows.Forms.TabControl()
        Me.c_tab_tc = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.c_circ_bar = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.c_circ_cls = New System.Windows.Forms.ComboBox()
        Me.c_circ_l = New OmniaIS.CtrNumero()
        Me.c_circ_ds = New OmniaIS.CtrNumero()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.c_circ_di = New OmniaIS.CtrNumero()
        Me.c_circ_tp = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.c_circ_at_lpnd = New OmniaIS.CtrNumero()
        Me.c_circ_at_lpcm = New OmniaIS.CtrNumero()
        Me.c_circ_at_pglab = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.c_circ_at_ts = New System.Windows.Forms.ComboBox()
        Me.c_circ_at_cam = New OmniaIS.CtrGriStringhe()
        Me.c_circ_at_cameli = New System.Windows.Forms.Button()
        Me.c_circ_at_camagg = New System.Windows.Forms.Button()
        Me.c_circ_at_ac = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.c_circ_al_frnd = New OmniaIS.CtrNumero()
        Me.c_circ_al_frcm = New OmniaIS.CtrNumero()
        Me.c_circ_al_pglab = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.c_circ_al_frt = New System.Windows.Forms.ComboBox()
        Me.c_circ_al_cam = New OmniaIS.CtrGriStringhe()
        Me.c_circ_al_cameli = New System.Windows.Forms.Button()
        Me.c_circ_al_camagg = New System.Windows.Forms.Button()
        Me.c_circ_al_cf = New OmniaIS.CtrNumero()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.c_circ_al_ac = New System.Windows.Forms.CheckBox()
        Me.c_img_circ = New OmniaIS.CtrPanMappaImmagine()
        Me.c_tab_tm = New System.Windows.Forms.TabPage()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.c_micr_tri = New OmniaIS.CtrGriStringhe()
        Me.c_micr_tri_eli = New System.Windows.Forms.Button()
        Me.c_micr_tri_agg = New System.Windows.Forms.Button()
        Me.c_micr_tinr = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.c_micr_prme = New System.Windows.Forms.TrackBar()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.c_micr_prmi = New System.Windows.Forms.TrackBar()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.c_micr_la = New OmniaIS.CtrNumero()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.c_micr_taf = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.c_micr_cls = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.c_micr_acc = New System.Windows.Forms.ComboBox()
        Me.c_micr_l = New OmniaIS.CtrNumero()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.c_micr_di = New OmniaIS.CtrNumero()
        Me.c_micr_dp = New OmniaIS.CtrNumero()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.c_micr_de = New OmniaIS.CtrNumero()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.c_img_micr = New OmniaIS.CtrPanMappaImmagine()
        Me.c_tab_tv = New System.Windows.Forms.TabPage()
        Me.c_vite_geopal = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.c_vite_pt_dacat = New System.Windows.Forms.Button()
        Me.c_vite_pts = New OmniaIS.CtrNumero()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.c_vite_ptl = New OmniaIS.CtrNumero()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.c_vite_pth = New OmniaIS.CtrNumero()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.c_vite_con_giu = New System.Windows.Forms.Button()
        Me.c_vite_con_su = New System.Windows.Forms.Button()
        Me.c_vite_con = New System.Windows.Forms.ListBox()
        Me.c_vite_con_agg = New System.Windows.Forms.Button()
        Me.c_vite_con_eli = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.c_vite_conacs = New System.Windows.Forms.ComboBox()
        Me.c_vite_con_dacat = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.c_vite_conacc = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.c_vite_consse = New OmniaIS.CtrNumero()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.c_vite_conssi = New OmniaIS.CtrNumero()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.c_vite_conps = New OmniaIS.CtrNumero()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.c_vite_conds = New OmniaIS.CtrNumero()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.c_vite_conde = New OmniaIS.CtrNumero()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.c_vite_condi = New OmniaIS.CtrNumero()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.c_vite_conh = New OmniaIS.CtrNumero()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.c_vite_rcs = New System.Windows.Forms.CheckBox()
        Me.c_vite_cls = New System.Windows.Forms.ComboBox()
        Me.c_vite_lta = New OmniaIS.CtrNumero()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.c_img_vite = New OmniaIS.CtrPanMappaImmagine()
        Me.c_tab_tg = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.c_gene_at_ts = New System.Windows.Forms.ComboBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.c_gene_at_fi = New OmniaIS.CtrNumero()
        Me.c_gene_at_ps = New OmniaIS.CtrNumero()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.c_gene_at_lpnd = New OmniaIS.CtrNumero()
        Me.c_gene_at_lpcm = New OmniaIS.CtrNumero()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.c_gene_con_giu = New System.Windows.Forms.Button()
        Me.c_gene_con_su = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.c_gene_tp = New System.Windows.Forms.ComboBox()
        Me.c_gene_con = New System.Windows.Forms.ListBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.c_gene_con_agg = New System.Windows.Forms.Button()
        Me.c_gene_con_eli = New System.Windows.Forms.Button()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.c_gene_al_frnd = New OmniaIS.CtrNumero()
        Me.c_gene_al_frcm = New OmniaIS.CtrNumero()
        Me.c_gene_al_cf = New OmniaIS.CtrNumero()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.c_gene_al_frt = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.c_gene_al_fpnd = New OmniaIS.CtrNumero()
        Me.c_gene_al_fpcm = New OmniaIS.CtrNumero()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.c_gene_conms = New System.Windows.Forms.ComboBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.c_gene_acc = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.c_gene_cls = New System.Windows.Forms.ComboBox()
        Me.c_gene_bar = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.c_gene_l = New OmniaIS.CtrNumero()
        Me.c_gene_sez0 = New System.Windows.Forms.ComboBox()
        Me.c_gene_sez1 = New System.Windows.Forms.ComboBox()
        Me.c_img_gene = New OmniaIS.CtrPanMappaImmagine()
        Me.c_il = New System.Windows.Forms.ImageList(Me.components)
        Me.c_menu = New System.Windows.Forms.MenuStrip()
        Me.m_stru = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_calcola = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_stru_cmdannult = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_cmdanntut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_stru_esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_pal = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_pal_elidop = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_pal_elinut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_pal_asstut = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_pal_asssel = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool = New System.Windows.Forms.ToolStrip()
        Me.c_tool_elidop = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_elinut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_calcola = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_esci = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_inp = New System.Windows.Forms.ToolStrip()
        Me.c_tool_inp_lab = New System.Windows.Forms.ToolStripLabel()
        Me.c_tool_inp_txt = New System.Windows.Forms.ToolStripTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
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
        CType(Me.c_splcon1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splcon1.Panel1.SuspendLayout()
        Me.c_splcon1.Panel2.SuspendLayout()
        Me.c_splcon1.SuspendLayout()
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_cmcad.SuspendLayout()
        Me.c_tab.SuspendLayout()
        Me.c_tab_tc.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.c_tab_tm.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.c_micr_prme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_micr_prmi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.c_tab_tv.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.c_tab_tg.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.c_menu.SuspendLayout()
        Me.c_tool.SuspendLayout()
        Me.c_tool_inp.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(964, 766)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(964, 862)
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
        Me.c_status.Size = New System.Drawing.Size(964, 22)
        Me.c_status.TabIndex = 4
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
        Me.c_splcon0.Size = New System.Drawing.Size(964, 766)
        Me.c_splcon0.SplitterDistance = 238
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
        Me.c_splcon2.Panel1.Controls.Add(Me.c_lsttpa)
        Me.c_splcon2.Panel1.Controls.Add(Me.c_destpa)
        '
        'c_splcon2.Panel2
        '
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_svu)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_dup)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_eli)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_cb_tipo)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_agg)
        Me.c_splcon2.Size = New System.Drawing.Size(238, 766)
        Me.c_splcon2.SplitterDistance = 618
        Me.c_splcon2.TabIndex = 0
        '
        'c_lsttpa
        '
        Me.c_lsttpa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_lsttpa.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.c_lsttpa.FormattingEnabled = True
        Me.c_lsttpa.ItemHeight = 150
        Me.c_lsttpa.Location = New System.Drawing.Point(0, 0)
        Me.c_lsttpa.Name = "c_lsttpa"
        Me.c_lsttpa.Size = New System.Drawing.Size(238, 598)
        Me.c_lsttpa.TabIndex = 2
        Me.c_tip.SetToolTip(Me.c_lsttpa, "Tipo di palo attualmente selezionato")
        '
        'c_destpa
        '
        Me.c_destpa.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.c_destpa.Location = New System.Drawing.Point(0, 598)
        Me.c_destpa.Name = "c_destpa"
        Me.c_destpa.Size = New System.Drawing.Size(238, 20)
        Me.c_destpa.TabIndex = 3
        Me.c_destpa.Text = "Descrizione della tipologia di palo attualmente selezionata"
        '
        'c_bt_svu
        '
        Me.c_bt_svu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_svu.Image = CType(resources.GetObject("c_bt_svu.Image"), System.Drawing.Image)
        Me.c_bt_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_svu.Location = New System.Drawing.Point(3, 117)
        Me.c_bt_svu.Name = "c_bt_svu"
        Me.c_bt_svu.Size = New System.Drawing.Size(232, 23)
        Me.c_bt_svu.TabIndex = 9
        Me.c_bt_svu.Text = "Svuota le tipologie di palo"
        Me.c_bt_svu.UseVisualStyleBackColor = True
        '
        'c_bt_dup
        '
        Me.c_bt_dup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_dup.Image = CType(resources.GetObject("c_bt_dup.Image"), System.Drawing.Image)
        Me.c_bt_dup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_dup.Location = New System.Drawing.Point(3, 59)
        Me.c_bt_dup.Name = "c_bt_dup"
        Me.c_bt_dup.Size = New System.Drawing.Size(232, 23)
        Me.c_bt_dup.TabIndex = 8
        Me.c_bt_dup.Text = "Duplica tipologia palo"
        Me.c_bt_dup.UseVisualStyleBackColor = True
        '
        'c_bt_eli
        '
        Me.c_bt_eli.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_eli.Image = CType(resources.GetObject("c_bt_eli.Image"), System.Drawing.Image)
        Me.c_bt_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_eli.Location = New System.Drawing.Point(3, 88)
        Me.c_bt_eli.Name = "c_bt_eli"
        Me.c_bt_eli.Size = New System.Drawing.Size(232, 23)
        Me.c_bt_eli.TabIndex = 7
        Me.c_bt_eli.Text = "Elimina tipologia palo"
        Me.c_bt_eli.UseVisualStyleBackColor = True
        '
        'c_cb_tipo
        '
        Me.c_cb_tipo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_cb_tipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_cb_tipo.FormattingEnabled = True
        Me.c_cb_tipo.Location = New System.Drawing.Point(3, 3)
        Me.c_cb_tipo.Name = "c_cb_tipo"
        Me.c_cb_tipo.Size = New System.Drawing.Size(232, 21)
        Me.c_cb_tipo.TabIndex = 6
        '
        'c_bt_agg
        '
        Me.c_bt_agg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_agg.Image = CType(resources.GetObject("c_bt_agg.Image"), System.Drawing.Image)
        Me.c_bt_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_agg.Location = New System.Drawing.Point(3, 30)
        Me.c_bt_agg.Name = "c_bt_agg"
        Me.c_bt_agg.Size = New System.Drawing.Size(232, 23)
        Me.c_bt_agg.TabIndex = 5
        Me.c_bt_agg.Text = "Aggiungi tipologia palo"
        Me.c_bt_agg.UseVisualStyleBackColor = True
        '
        'c_splcon1
        '
        Me.c_splcon1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_splcon1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.c_splcon1.Location = New System.Drawing.Point(0, 0)
        Me.c_splcon1.Name = "c_splcon1"
        '
        'c_splcon1.Panel1
        '
        Me.c_splcon1.Panel1.Controls.Add(Me.c_cad)
        '
        'c_splcon1.Panel2
        '
        Me.c_splcon1.Panel2.Controls.Add(Me.c_tab)
        Me.c_splcon1.Size = New System.Drawing.Size(722, 766)
        Me.c_splcon1.SplitterDistance = 228
        Me.c_splcon1.TabIndex = 0
        '
        'c_cad
        '
        Me.c_cad.BackColor = System.Drawing.SystemColors.Window
        Me.c_cad.CadDisegnaLimiti = True
        Me.c_cad.CadMarginiColoreSfondo = System.Drawing.Color.BurlyWood
        Me.c_cad.CadMarginiDisegnoPixel = 8
        Me.c_cad.CadMarginiPixel = 12
        Me.c_cad.CadMarginiTestoPixel = 10
        Me.c_cad.CadModoMargini = OmniaIS.CtrMiniCad.ModoMargini.Ridimensiona
        Me.c_cad.CadNodiAttivi = True
        Me.c_cad.CadNodiDistanza = 15.0R
        Me.c_cad.CadSoloLimitiTZ = False
        Me.c_cad.CadTrappolaAttiva = True
        Me.c_cad.CadTrappolaDistanza = 15.0R
        Me.c_cad.ContextMenuStrip = Me.c_cmcad
        Me.c_cad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_cad.Location = New System.Drawing.Point(0, 0)
        Me.c_cad.Name = "c_cad"
        Me.c_cad.Size = New System.Drawing.Size(228, 766)
        Me.c_cad.TabIndex = 1
        '
        'c_cmcad
        '
        Me.c_cmcad.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_cmcad_ott, Me.c_cmcad_rid, Me.ToolStripSeparator2, Me.c_cmcad_zoomin, Me.c_cmcad_zoomout, Me.ToolStripSeparator1, Me.c_cmcad_tra, Me.ToolStripSeparator3, Me.c_cmcad_gri, Me.c_cmcad_grix, Me.c_cmcad_griy, Me.c_cmcad_grix0, Me.c_cmcad_griy0})
        Me.c_cmcad.Name = "m_cm"
        Me.c_cmcad.Size = New System.Drawing.Size(170, 254)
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
        'c_tab
        '
        Me.c_tab.Controls.Add(Me.c_tab_tc)
        Me.c_tab.Controls.Add(Me.c_tab_tm)
        Me.c_tab.Controls.Add(Me.c_tab_tv)
        Me.c_tab.Controls.Add(Me.c_tab_tg)
        Me.c_tab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_tab.ImageList = Me.c_il
        Me.c_tab.Location = New System.Drawing.Point(0, 0)
        Me.c_tab.Name = "c_tab"
        Me.c_tab.SelectedIndex = 0
        Me.c_tab.Size = New System.Drawing.Size(490, 766)
        Me.c_tab.TabIndex = 0
        '
        'c_tab_tc
        '
        Me.c_tab_tc.Controls.Add(Me.TableLayoutPanel1)
        Me.c_tab_tc.Controls.Add(Me.c_img_circ)
        Me.c_tab_tc.ImageIndex = 0
        Me.c_tab_tc.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_tc.Name = "c_tab_tc"
        Me.c_tab_tc.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_tc.Size = New System.Drawing.Size(482, 739)
        Me.c_tab_tc.TabIndex = 0
        Me.c_tab_tc.Text = "Circolare"
        Me.c_tab_tc.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(189, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 186.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(287, 730)
        Me.TableLayoutPanel1.TabIndex = 21
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.c_circ_bar)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.c_circ_cls)
        Me.GroupBox1.Controls.Add(Me.c_circ_l)
        Me.GroupBox1.Controls.Add(Me.c_circ_ds)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.c_circ_di)
        Me.GroupBox1.Controls.Add(Me.c_circ_tp)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(281, 180)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Geometria e dati del palo"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(8, 154)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(51, 13)
        Me.Label44.TabIndex = 23
        Me.Label44.Text = "Acciaio ="
        '
        'c_circ_bar
        '
        Me.c_circ_bar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_bar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_circ_bar.FormattingEnabled = True
        Me.c_circ_bar.Location = New System.Drawing.Point(75, 151)
        Me.c_circ_bar.Name = "c_circ_bar"
        Me.c_circ_bar.Size = New System.Drawing.Size(198, 21)
        Me.c_circ_bar.TabIndex = 22
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(29, 127)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(30, 13)
        Me.Label43.TabIndex = 21
        Me.Label43.Text = "Cls ="
        '
        'c_circ_cls
        '
        Me.c_circ_cls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_cls.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_circ_cls.FormattingEnabled = True
        Me.c_circ_cls.Location = New System.Drawing.Point(75, 124)
        Me.c_circ_cls.Name = "c_circ_cls"
        Me.c_circ_cls.Size = New System.Drawing.Size(198, 21)
        Me.c_circ_cls.TabIndex = 20
        '
        'c_circ_l
        '
        Me.c_circ_l.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_l.Location = New System.Drawing.Point(75, 19)
        Me.c_circ_l.Name = "c_circ_l"
        Me.c_circ_l.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_circ_l.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_circ_l.Size = New System.Drawing.Size(198, 20)
        Me.c_circ_l.TabIndex = 0
        '
        'c_circ_ds
        '
        Me.c_circ_ds.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_ds.Location = New System.Drawing.Point(75, 45)
        Me.c_circ_ds.Name = "c_circ_ds"
        Me.c_circ_ds.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_circ_ds.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_circ_ds.Size = New System.Drawing.Size(198, 20)
        Me.c_circ_ds.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(29, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Ds ="
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(21, 100)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(37, 13)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "Tipo ="
        '
        'c_circ_di
        '
        Me.c_circ_di.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_di.Location = New System.Drawing.Point(75, 71)
        Me.c_circ_di.Name = "c_circ_di"
        Me.c_circ_di.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_circ_di.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_circ_di.Size = New System.Drawing.Size(198, 20)
        Me.c_circ_di.TabIndex = 2
        '
        'c_circ_tp
        '
        Me.c_circ_tp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_tp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_circ_tp.FormattingEnabled = True
        Me.c_circ_tp.Location = New System.Drawing.Point(75, 97)
        Me.c_circ_tp.Name = "c_circ_tp"
        Me.c_circ_tp.Size = New System.Drawing.Size(198, 21)
        Me.c_circ_tp.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Di ="
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(36, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "L ="
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.c_circ_at_lpnd)
        Me.GroupBox3.Controls.Add(Me.c_circ_at_lpcm)
        Me.GroupBox3.Controls.Add(Me.c_circ_at_pglab)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.c_circ_at_ts)
        Me.GroupBox3.Controls.Add(Me.c_circ_at_cam)
        Me.GroupBox3.Controls.Add(Me.c_circ_at_cameli)
        Me.GroupBox3.Controls.Add(Me.c_circ_at_camagg)
        Me.GroupBox3.Controls.Add(Me.c_circ_at_ac)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(3, 461)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(281, 266)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Armatura trasversale"
        '
        'c_circ_at_lpnd
        '
        Me.c_circ_at_lpnd.Location = New System.Drawing.Point(230, 46)
        Me.c_circ_at_lpnd.Name = "c_circ_at_lpnd"
        Me.c_circ_at_lpnd.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Numero, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_circ_at_lpnd.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_circ_at_lpnd.Size = New System.Drawing.Size(45, 20)
        Me.c_circ_at_lpnd.TabIndex = 36
        '
        'c_circ_at_lpcm
        '
        Me.c_circ_at_lpcm.Location = New System.Drawing.Point(169, 46)
        Me.c_circ_at_lpcm.Name = "c_circ_at_lpcm"
        Me.c_circ_at_lpcm.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_circ_at_lpcm.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_circ_at_lpcm.Size = New System.Drawing.Size(55, 20)
        Me.c_circ_at_lpcm.TabIndex = 34
        '
        'c_circ_at_pglab
        '
        Me.c_circ_at_pglab.AutoSize = True
        Me.c_circ_at_pglab.Location = New System.Drawing.Point(8, 49)
        Me.c_circ_at_pglab.Name = "c_circ_at_pglab"
        Me.c_circ_at_pglab.Size = New System.Drawing.Size(144, 13)
        Me.c_circ_at_pglab.TabIndex = 35
        Me.c_circ_at_pglab.Text = "Lunghezza piego [cm]-[n°Ø]="
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 23)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(37, 13)
        Me.Label25.TabIndex = 28
        Me.Label25.Text = "Tipo ="
        '
        'c_circ_at_ts
        '
        Me.c_circ_at_ts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_at_ts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_circ_at_ts.FormattingEnabled = True
        Me.c_circ_at_ts.Location = New System.Drawing.Point(58, 19)
        Me.c_circ_at_ts.Name = "c_circ_at_ts"
        Me.c_circ_at_ts.Size = New System.Drawing.Size(215, 21)
        Me.c_circ_at_ts.TabIndex = 27
        '
        'c_circ_at_cam
        '
        Me.c_circ_at_cam.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_at_cam.AutoScroll = True
        Me.c_circ_at_cam.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_circ_at_cam.BackColor = System.Drawing.SystemColors.Window
        Me.c_circ_at_cam.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_circ_at_cam.GriAttivaCSV = True
        Me.c_circ_at_cam.GriBloccaIntestazione = True
        Me.c_circ_at_cam.GriStessaUnita = True
        Me.c_circ_at_cam.Location = New System.Drawing.Point(7, 93)
        Me.c_circ_at_cam.Name = "c_circ_at_cam"
        Me.c_circ_at_cam.Size = New System.Drawing.Size(266, 137)
        Me.c_circ_at_cam.TabIndex = 26
        '
        'c_circ_at_cameli
        '
        Me.c_circ_at_cameli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_at_cameli.Image = CType(resources.GetObject("c_circ_at_cameli.Image"), System.Drawing.Image)
        Me.c_circ_at_cameli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_circ_at_cameli.Location = New System.Drawing.Point(198, 236)
        Me.c_circ_at_cameli.Name = "c_circ_at_cameli"
        Me.c_circ_at_cameli.Size = New System.Drawing.Size(75, 23)
        Me.c_circ_at_cameli.TabIndex = 25
        Me.c_circ_at_cameli.Text = "    Elimina"
        Me.c_tip.SetToolTip(Me.c_circ_at_cameli, "Elimina il campo di armatura selezionato")
        Me.c_circ_at_cameli.UseVisualStyleBackColor = True
        '
        'c_circ_at_camagg
        '
        Me.c_circ_at_camagg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_at_camagg.Image = CType(resources.GetObject("c_circ_at_camagg.Image"), System.Drawing.Image)
        Me.c_circ_at_camagg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_circ_at_camagg.Location = New System.Drawing.Point(117, 236)
        Me.c_circ_at_camagg.Name = "c_circ_at_camagg"
        Me.c_circ_at_camagg.Size = New System.Drawing.Size(75, 23)
        Me.c_circ_at_camagg.TabIndex = 24
        Me.c_circ_at_camagg.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_circ_at_camagg, "Aggiunge un nuovo campo di armatura")
        Me.c_circ_at_camagg.UseVisualStyleBackColor = True
        '
        'c_circ_at_ac
        '
        Me.c_circ_at_ac.AutoSize = True
        Me.c_circ_at_ac.Location = New System.Drawing.Point(6, 72)
        Me.c_circ_at_ac.Name = "c_circ_at_ac"
        Me.c_circ_at_ac.Size = New System.Drawing.Size(171, 17)
        Me.c_circ_at_ac.TabIndex = 23
        Me.c_circ_at_ac.Text = "Armatura costante lungo il palo"
        Me.c_circ_at_ac.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.c_circ_al_frnd)
        Me.GroupBox2.Controls.Add(Me.c_circ_al_frcm)
        Me.GroupBox2.Controls.Add(Me.c_circ_al_pglab)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.c_circ_al_frt)
        Me.GroupBox2.Controls.Add(Me.c_circ_al_cam)
        Me.GroupBox2.Controls.Add(Me.c_circ_al_cameli)
        Me.GroupBox2.Controls.Add(Me.c_circ_al_camagg)
        Me.GroupBox2.Controls.Add(Me.c_circ_al_cf)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.c_circ_al_ac)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 189)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(281, 266)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Armatura longitudinale"
        '
        'c_circ_al_frnd
        '
        Me.c_circ_al_frnd.Location = New System.Drawing.Point(230, 72)
        Me.c_circ_al_frnd.Name = "c_circ_al_frnd"
        Me.c_circ_al_frnd.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Numero, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_circ_al_frnd.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_circ_al_frnd.Size = New System.Drawing.Size(45, 20)
        Me.c_circ_al_frnd.TabIndex = 33
        '
        'c_circ_al_frcm
        '
        Me.c_circ_al_frcm.Location = New System.Drawing.Point(169, 72)
        Me.c_circ_al_frcm.Name = "c_circ_al_frcm"
        Me.c_circ_al_frcm.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_circ_al_frcm.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_circ_al_frcm.Size = New System.Drawing.Size(55, 20)
        Me.c_circ_al_frcm.TabIndex = 31
        '
        'c_circ_al_pglab
        '
        Me.c_circ_al_pglab.AutoSize = True
        Me.c_circ_al_pglab.Location = New System.Drawing.Point(8, 75)
        Me.c_circ_al_pglab.Name = "c_circ_al_pglab"
        Me.c_circ_al_pglab.Size = New System.Drawing.Size(144, 13)
        Me.c_circ_al_pglab.TabIndex = 32
        Me.c_circ_al_pglab.Text = "Lunghezza piego [cm]-[n°Ø]="
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(8, 49)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(75, 13)
        Me.Label26.TabIndex = 30
        Me.Label26.Text = "Ferri di ripresa:"
        '
        'c_circ_al_frt
        '
        Me.c_circ_al_frt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_al_frt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_circ_al_frt.FormattingEnabled = True
        Me.c_circ_al_frt.Location = New System.Drawing.Point(99, 45)
        Me.c_circ_al_frt.Name = "c_circ_al_frt"
        Me.c_circ_al_frt.Size = New System.Drawing.Size(176, 21)
        Me.c_circ_al_frt.TabIndex = 29
        '
        'c_circ_al_cam
        '
        Me.c_circ_al_cam.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_al_cam.AutoScroll = True
        Me.c_circ_al_cam.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_circ_al_cam.BackColor = System.Drawing.SystemColors.Window
        Me.c_circ_al_cam.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_circ_al_cam.GriAttivaCSV = True
        Me.c_circ_al_cam.GriBloccaIntestazione = True
        Me.c_circ_al_cam.GriStessaUnita = True
        Me.c_circ_al_cam.Location = New System.Drawing.Point(7, 121)
        Me.c_circ_al_cam.Name = "c_circ_al_cam"
        Me.c_circ_al_cam.Size = New System.Drawing.Size(268, 110)
        Me.c_circ_al_cam.TabIndex = 22
        '
        'c_circ_al_cameli
        '
        Me.c_circ_al_cameli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_al_cameli.Image = CType(resources.GetObject("c_circ_al_cameli.Image"), System.Drawing.Image)
        Me.c_circ_al_cameli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_circ_al_cameli.Location = New System.Drawing.Point(200, 237)
        Me.c_circ_al_cameli.Name = "c_circ_al_cameli"
        Me.c_circ_al_cameli.Size = New System.Drawing.Size(75, 23)
        Me.c_circ_al_cameli.TabIndex = 21
        Me.c_circ_al_cameli.Text = "    Elimina"
        Me.c_tip.SetToolTip(Me.c_circ_al_cameli, "Elimina il campo di armatura selezionato")
        Me.c_circ_al_cameli.UseVisualStyleBackColor = True
        '
        'c_circ_al_camagg
        '
        Me.c_circ_al_camagg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_al_camagg.Image = CType(resources.GetObject("c_circ_al_camagg.Image"), System.Drawing.Image)
        Me.c_circ_al_camagg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_circ_al_camagg.Location = New System.Drawing.Point(119, 237)
        Me.c_circ_al_camagg.Name = "c_circ_al_camagg"
        Me.c_circ_al_camagg.Size = New System.Drawing.Size(75, 23)
        Me.c_circ_al_camagg.TabIndex = 20
        Me.c_circ_al_camagg.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_circ_al_camagg, "Aggiunge un nuovo campo di armatura")
        Me.c_circ_al_camagg.UseVisualStyleBackColor = True
        '
        'c_circ_al_cf
        '
        Me.c_circ_al_cf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_circ_al_cf.Location = New System.Drawing.Point(139, 19)
        Me.c_circ_al_cf.Name = "c_circ_al_cf"
        Me.c_circ_al_cf.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_circ_al_cf.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_circ_al_cf.Size = New System.Drawing.Size(134, 20)
        Me.c_circ_al_cf.TabIndex = 18
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 22)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(116, 13)
        Me.Label24.TabIndex = 19
        Me.Label24.Text = "Copriferro (asse ferro) ="
        '
        'c_circ_al_ac
        '
        Me.c_circ_al_ac.AutoSize = True
        Me.c_circ_al_ac.Location = New System.Drawing.Point(6, 98)
        Me.c_circ_al_ac.Name = "c_circ_al_ac"
        Me.c_circ_al_ac.Size = New System.Drawing.Size(171, 17)
        Me.c_circ_al_ac.TabIndex = 0
        Me.c_circ_al_ac.Text = "Armatura costante lungo il palo"
        Me.c_circ_al_ac.UseVisualStyleBackColor = True
        '
        'c_img_circ
        '
        Me.c_img_circ.BackgroundImage = CType(resources.GetObject("c_img_circ.BackgroundImage"), System.Drawing.Image)
        Me.c_img_circ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.c_img_circ.Location = New System.Drawing.Point(3, 6)
        Me.c_img_circ.Name = "c_img_circ"
        Me.c_img_circ.Size = New System.Drawing.Size(180, 500)
        Me.c_img_circ.TabIndex = 11
        '
        'c_tab_tm
        '
        Me.c_tab_tm.Controls.Add(Me.GroupBox15)
        Me.c_tab_tm.Controls.Add(Me.GroupBox8)
        Me.c_tab_tm.Controls.Add(Me.GroupBox7)
        Me.c_tab_tm.Controls.Add(Me.GroupBox4)
        Me.c_tab_tm.Controls.Add(Me.c_img_micr)
        Me.c_tab_tm.ImageIndex = 1
        Me.c_tab_tm.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_tm.Name = "c_tab_tm"
        Me.c_tab_tm.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_tm.Size = New System.Drawing.Size(482, 739)
        Me.c_tab_tm.TabIndex = 1
        Me.c_tab_tm.Text = "Micropalo"
        Me.c_tab_tm.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox15.Controls.Add(Me.Label55)
        Me.GroupBox15.Controls.Add(Me.c_micr_tri)
        Me.GroupBox15.Controls.Add(Me.c_micr_tri_eli)
        Me.GroupBox15.Controls.Add(Me.c_micr_tri_agg)
        Me.GroupBox15.Controls.Add(Me.c_micr_tinr)
        Me.GroupBox15.Controls.Add(Me.Label54)
        Me.GroupBox15.Location = New System.Drawing.Point(192, 192)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(282, 227)
        Me.GroupBox15.TabIndex = 35
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Tipologie di iniezione"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(6, 70)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(245, 13)
        Me.Label55.TabIndex = 38
        Me.Label55.Text = "Tratti con iniezioni specifiche (da fondo palo in sù):"
        '
        'c_micr_tri
        '
        Me.c_micr_tri.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_tri.AutoScroll = True
        Me.c_micr_tri.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_micr_tri.BackColor = System.Drawing.SystemColors.Window
        Me.c_micr_tri.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_micr_tri.GriAttivaCSV = True
        Me.c_micr_tri.GriBloccaIntestazione = True
        Me.c_micr_tri.GriStessaUnita = True
        Me.c_micr_tri.Location = New System.Drawing.Point(8, 88)
        Me.c_micr_tri.Name = "c_micr_tri"
        Me.c_micr_tri.Size = New System.Drawing.Size(268, 104)
        Me.c_micr_tri.TabIndex = 37
        '
        'c_micr_tri_eli
        '
        Me.c_micr_tri_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_tri_eli.Image = CType(resources.GetObject("c_micr_tri_eli.Image"), System.Drawing.Image)
        Me.c_micr_tri_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_micr_tri_eli.Location = New System.Drawing.Point(201, 198)
        Me.c_micr_tri_eli.Name = "c_micr_tri_eli"
        Me.c_micr_tri_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_micr_tri_eli.TabIndex = 36
        Me.c_micr_tri_eli.Text = "    Elimina"
        Me.c_tip.SetToolTip(Me.c_micr_tri_eli, "Elimina il tratto di iniezione selezionato")
        Me.c_micr_tri_eli.UseVisualStyleBackColor = True
        '
        'c_micr_tri_agg
        '
        Me.c_micr_tri_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_tri_agg.Image = CType(resources.GetObject("c_micr_tri_agg.Image"), System.Drawing.Image)
        Me.c_micr_tri_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_micr_tri_agg.Location = New System.Drawing.Point(120, 198)
        Me.c_micr_tri_agg.Name = "c_micr_tri_agg"
        Me.c_micr_tri_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_micr_tri_agg.TabIndex = 35
        Me.c_micr_tri_agg.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_micr_tri_agg, "Aggiunge un nuovo tratto di iniezione")
        Me.c_micr_tri_agg.UseVisualStyleBackColor = True
        '
        'c_micr_tinr
        '
        Me.c_micr_tinr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_tinr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_micr_tinr.FormattingEnabled = True
        Me.c_micr_tinr.Location = New System.Drawing.Point(6, 39)
        Me.c_micr_tinr.Name = "c_micr_tinr"
        Me.c_micr_tinr.Size = New System.Drawing.Size(270, 21)
        Me.c_micr_tinr.TabIndex = 33
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(11, 23)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(249, 13)
        Me.Label54.TabIndex = 34
        Me.Label54.Text = "Lungo il fusto, ove non altrimenti definito dai ""tratti"":"
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.c_micr_prme)
        Me.GroupBox8.Controls.Add(Me.Label29)
        Me.GroupBox8.Controls.Add(Me.c_micr_prmi)
        Me.GroupBox8.Controls.Add(Me.Label31)
        Me.GroupBox8.Location = New System.Drawing.Point(192, 505)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(282, 138)
        Me.GroupBox8.TabIndex = 34
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Rigidezza per analisi strutturale"
        '
        'c_micr_prme
        '
        Me.c_micr_prme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_prme.AutoSize = False
        Me.c_micr_prme.LargeChange = 20
        Me.c_micr_prme.Location = New System.Drawing.Point(6, 93)
        Me.c_micr_prme.Maximum = 100
        Me.c_micr_prme.Name = "c_micr_prme"
        Me.c_micr_prme.Size = New System.Drawing.Size(270, 35)
        Me.c_micr_prme.SmallChange = 5
        Me.c_micr_prme.TabIndex = 26
        Me.c_micr_prme.TickFrequency = 5
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 77)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(229, 13)
        Me.Label29.TabIndex = 25
        Me.Label29.Text = "Contributo alla rigidezza della malta esterna [%]:"
        '
        'c_micr_prmi
        '
        Me.c_micr_prmi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_prmi.AutoSize = False
        Me.c_micr_prmi.LargeChange = 20
        Me.c_micr_prmi.Location = New System.Drawing.Point(6, 39)
        Me.c_micr_prmi.Maximum = 100
        Me.c_micr_prmi.Name = "c_micr_prmi"
        Me.c_micr_prmi.Size = New System.Drawing.Size(270, 35)
        Me.c_micr_prmi.SmallChange = 5
        Me.c_micr_prmi.TabIndex = 24
        Me.c_micr_prmi.TickFrequency = 5
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 23)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(226, 13)
        Me.Label31.TabIndex = 23
        Me.Label31.Text = "Contributo alla rigidezza della malta interna [%]:"
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.c_micr_la)
        Me.GroupBox7.Controls.Add(Me.Label27)
        Me.GroupBox7.Controls.Add(Me.c_micr_taf)
        Me.GroupBox7.Controls.Add(Me.Label28)
        Me.GroupBox7.Location = New System.Drawing.Point(192, 425)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(282, 74)
        Me.GroupBox7.TabIndex = 33
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Ancoraggio alla fondazione"
        '
        'c_micr_la
        '
        Me.c_micr_la.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_la.Location = New System.Drawing.Point(119, 19)
        Me.c_micr_la.Name = "c_micr_la"
        Me.c_micr_la.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_micr_la.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_micr_la.Size = New System.Drawing.Size(157, 20)
        Me.c_micr_la.TabIndex = 26
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 22)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(94, 13)
        Me.Label27.TabIndex = 27
        Me.Label27.Text = "L tratto ancorato ="
        '
        'c_micr_taf
        '
        Me.c_micr_taf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_taf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_micr_taf.FormattingEnabled = True
        Me.c_micr_taf.Location = New System.Drawing.Point(119, 45)
        Me.c_micr_taf.Name = "c_micr_taf"
        Me.c_micr_taf.Size = New System.Drawing.Size(157, 21)
        Me.c_micr_taf.TabIndex = 31
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 48)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(104, 13)
        Me.Label28.TabIndex = 32
        Me.Label28.Text = "Tipo di ancoraggio ="
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.Label45)
        Me.GroupBox4.Controls.Add(Me.c_micr_cls)
        Me.GroupBox4.Controls.Add(Me.Label46)
        Me.GroupBox4.Controls.Add(Me.c_micr_acc)
        Me.GroupBox4.Controls.Add(Me.c_micr_l)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.c_micr_di)
        Me.GroupBox4.Controls.Add(Me.c_micr_dp)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.c_micr_de)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Location = New System.Drawing.Point(192, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(282, 180)
        Me.GroupBox4.TabIndex = 26
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Geometria e dati del palo"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(30, 153)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(30, 13)
        Me.Label45.TabIndex = 29
        Me.Label45.Text = "Cls ="
        '
        'c_micr_cls
        '
        Me.c_micr_cls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_cls.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_micr_cls.FormattingEnabled = True
        Me.c_micr_cls.Location = New System.Drawing.Point(78, 150)
        Me.c_micr_cls.Name = "c_micr_cls"
        Me.c_micr_cls.Size = New System.Drawing.Size(198, 21)
        Me.c_micr_cls.TabIndex = 28
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(11, 126)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(51, 13)
        Me.Label46.TabIndex = 27
        Me.Label46.Text = "Acciaio ="
        '
        'c_micr_acc
        '
        Me.c_micr_acc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_acc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_micr_acc.FormattingEnabled = True
        Me.c_micr_acc.Location = New System.Drawing.Point(78, 123)
        Me.c_micr_acc.Name = "c_micr_acc"
        Me.c_micr_acc.Size = New System.Drawing.Size(198, 21)
        Me.c_micr_acc.TabIndex = 26
        '
        'c_micr_l
        '
        Me.c_micr_l.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_l.Location = New System.Drawing.Point(78, 19)
        Me.c_micr_l.Name = "c_micr_l"
        Me.c_micr_l.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_micr_l.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_micr_l.Size = New System.Drawing.Size(198, 20)
        Me.c_micr_l.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(32, 101)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(30, 13)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Dp ="
        '
        'c_micr_di
        '
        Me.c_micr_di.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_di.Location = New System.Drawing.Point(78, 45)
        Me.c_micr_di.Name = "c_micr_di"
        Me.c_micr_di.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_micr_di.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_micr_di.Size = New System.Drawing.Size(198, 20)
        Me.c_micr_di.TabIndex = 1
        '
        'c_micr_dp
        '
        Me.c_micr_dp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_dp.Location = New System.Drawing.Point(78, 97)
        Me.c_micr_dp.Name = "c_micr_dp"
        Me.c_micr_dp.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_micr_dp.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_micr_dp.Size = New System.Drawing.Size(198, 20)
        Me.c_micr_dp.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(36, 49)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(26, 13)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "Di ="
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(39, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(22, 13)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "L ="
        '
        'c_micr_de
        '
        Me.c_micr_de.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_micr_de.Location = New System.Drawing.Point(78, 71)
        Me.c_micr_de.Name = "c_micr_de"
        Me.c_micr_de.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_micr_de.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_micr_de.Size = New System.Drawing.Size(198, 20)
        Me.c_micr_de.TabIndex = 2
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(32, 75)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(30, 13)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "De ="
        '
        'c_img_micr
        '
        Me.c_img_micr.BackgroundImage = CType(resources.GetObject("c_img_micr.BackgroundImage"), System.Drawing.Image)
        Me.c_img_micr.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.c_img_micr.Location = New System.Drawing.Point(3, 6)
        Me.c_img_micr.Name = "c_img_micr"
        Me.c_img_micr.Size = New System.Drawing.Size(180, 500)
        Me.c_img_micr.TabIndex = 12
        '
        'c_tab_tv
        '
        Me.c_tab_tv.Controls.Add(Me.c_vite_geopal)
        Me.c_tab_tv.Controls.Add(Me.TableLayoutPanel3)
        Me.c_tab_tv.Controls.Add(Me.c_img_vite)
        Me.c_tab_tv.ImageIndex = 2
        Me.c_tab_tv.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_tv.Name = "c_tab_tv"
        Me.c_tab_tv.Size = New System.Drawing.Size(482, 739)
        Me.c_tab_tv.TabIndex = 3
        Me.c_tab_tv.Text = "A Vite"
        Me.c_tab_tv.UseVisualStyleBackColor = True
        '
        'c_vite_geopal
        '
        Me.c_vite_geopal.BackgroundImage = CType(resources.GetObject("c_vite_geopal.BackgroundImage"), System.Drawing.Image)
        Me.c_vite_geopal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.c_vite_geopal.Location = New System.Drawing.Point(3, 507)
        Me.c_vite_geopal.Name = "c_vite_geopal"
        Me.c_vite_geopal.Size = New System.Drawing.Size(180, 89)
        Me.c_vite_geopal.TabIndex = 37
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox12, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox9, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox10, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox11, 0, 2)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(189, 6)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 4
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 23.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(290, 730)
        Me.TableLayoutPanel3.TabIndex = 35
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.c_vite_pt_dacat)
        Me.GroupBox12.Controls.Add(Me.c_vite_pts)
        Me.GroupBox12.Controls.Add(Me.Label41)
        Me.GroupBox12.Controls.Add(Me.c_vite_ptl)
        Me.GroupBox12.Controls.Add(Me.Label40)
        Me.GroupBox12.Controls.Add(Me.c_vite_pth)
        Me.GroupBox12.Controls.Add(Me.Label39)
        Me.GroupBox12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox12.Location = New System.Drawing.Point(3, 600)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(284, 127)
        Me.GroupBox12.TabIndex = 35
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Puntazza per penetrazione"
        '
        'c_vite_pt_dacat
        '
        Me.c_vite_pt_dacat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_pt_dacat.Image = CType(resources.GetObject("c_vite_pt_dacat.Image"), System.Drawing.Image)
        Me.c_vite_pt_dacat.Location = New System.Drawing.Point(255, 17)
        Me.c_vite_pt_dacat.Name = "c_vite_pt_dacat"
        Me.c_vite_pt_dacat.Size = New System.Drawing.Size(23, 23)
        Me.c_vite_pt_dacat.TabIndex = 32
        Me.c_vite_pt_dacat.UseVisualStyleBackColor = True
        '
        'c_vite_pts
        '
        Me.c_vite_pts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_pts.Location = New System.Drawing.Point(119, 71)
        Me.c_vite_pts.Name = "c_vite_pts"
        Me.c_vite_pts.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_vite_pts.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_vite_pts.Size = New System.Drawing.Size(159, 20)
        Me.c_vite_pts.TabIndex = 30
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(6, 74)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(60, 13)
        Me.Label41.TabIndex = 31
        Me.Label41.Text = "Spessore ="
        '
        'c_vite_ptl
        '
        Me.c_vite_ptl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_ptl.Location = New System.Drawing.Point(119, 45)
        Me.c_vite_ptl.Name = "c_vite_ptl"
        Me.c_vite_ptl.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_vite_ptl.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_vite_ptl.Size = New System.Drawing.Size(159, 20)
        Me.c_vite_ptl.TabIndex = 28
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(6, 48)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(65, 13)
        Me.Label40.TabIndex = 29
        Me.Label40.Text = "Larghezza ="
        '
        'c_vite_pth
        '
        Me.c_vite_pth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_pth.Location = New System.Drawing.Point(119, 19)
        Me.c_vite_pth.Name = "c_vite_pth"
        Me.c_vite_pth.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_vite_pth.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_vite_pth.Size = New System.Drawing.Size(130, 20)
        Me.c_vite_pth.TabIndex = 26
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(6, 22)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(61, 13)
        Me.Label39.TabIndex = 27
        Me.Label39.Text = "Altezza H ="
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.c_vite_con_giu)
        Me.GroupBox9.Controls.Add(Me.c_vite_con_su)
        Me.GroupBox9.Controls.Add(Me.c_vite_con)
        Me.GroupBox9.Controls.Add(Me.c_vite_con_agg)
        Me.GroupBox9.Controls.Add(Me.c_vite_con_eli)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox9.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(284, 161)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Elenco dei conci (compongono il fusto)"
        '
        'c_vite_con_giu
        '
        Me.c_vite_con_giu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_con_giu.Image = CType(resources.GetObject("c_vite_con_giu.Image"), System.Drawing.Image)
        Me.c_vite_con_giu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_vite_con_giu.Location = New System.Drawing.Point(93, 129)
        Me.c_vite_con_giu.Name = "c_vite_con_giu"
        Me.c_vite_con_giu.Size = New System.Drawing.Size(23, 23)
        Me.c_vite_con_giu.TabIndex = 18
        Me.c_vite_con_giu.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_vite_con_giu, "Aggiunge un nuovo contorno alla sezione")
        Me.c_vite_con_giu.UseVisualStyleBackColor = True
        '
        'c_vite_con_su
        '
        Me.c_vite_con_su.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_con_su.Image = CType(resources.GetObject("c_vite_con_su.Image"), System.Drawing.Image)
        Me.c_vite_con_su.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_vite_con_su.Location = New System.Drawing.Point(64, 129)
        Me.c_vite_con_su.Name = "c_vite_con_su"
        Me.c_vite_con_su.Size = New System.Drawing.Size(23, 23)
        Me.c_vite_con_su.TabIndex = 17
        Me.c_vite_con_su.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_vite_con_su, "Aggiunge un nuovo contorno alla sezione")
        Me.c_vite_con_su.UseVisualStyleBackColor = True
        '
        'c_vite_con
        '
        Me.c_vite_con.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_con.FormattingEnabled = True
        Me.c_vite_con.Location = New System.Drawing.Point(6, 19)
        Me.c_vite_con.Name = "c_vite_con"
        Me.c_vite_con.Size = New System.Drawing.Size(272, 82)
        Me.c_vite_con.TabIndex = 13
        Me.c_tip.SetToolTip(Me.c_vite_con, "Elenco dei contorni che compongono la sezione")
        '
        'c_vite_con_agg
        '
        Me.c_vite_con_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_con_agg.Image = CType(resources.GetObject("c_vite_con_agg.Image"), System.Drawing.Image)
        Me.c_vite_con_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_vite_con_agg.Location = New System.Drawing.Point(122, 129)
        Me.c_vite_con_agg.Name = "c_vite_con_agg"
        Me.c_vite_con_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_vite_con_agg.TabIndex = 15
        Me.c_vite_con_agg.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_vite_con_agg, "Aggiunge un nuovo concio al palo")
        Me.c_vite_con_agg.UseVisualStyleBackColor = True
        '
        'c_vite_con_eli
        '
        Me.c_vite_con_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_con_eli.Image = CType(resources.GetObject("c_vite_con_eli.Image"), System.Drawing.Image)
        Me.c_vite_con_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_vite_con_eli.Location = New System.Drawing.Point(203, 129)
        Me.c_vite_con_eli.Name = "c_vite_con_eli"
        Me.c_vite_con_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_vite_con_eli.TabIndex = 16
        Me.c_vite_con_eli.Text = "    Elimina"
        Me.c_tip.SetToolTip(Me.c_vite_con_eli, "Elimina il concio selezionato")
        Me.c_vite_con_eli.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label48)
        Me.GroupBox10.Controls.Add(Me.c_vite_conacs)
        Me.GroupBox10.Controls.Add(Me.c_vite_con_dacat)
        Me.GroupBox10.Controls.Add(Me.Label47)
        Me.GroupBox10.Controls.Add(Me.c_vite_conacc)
        Me.GroupBox10.Controls.Add(Me.Label42)
        Me.GroupBox10.Controls.Add(Me.c_vite_consse)
        Me.GroupBox10.Controls.Add(Me.Label38)
        Me.GroupBox10.Controls.Add(Me.c_vite_conssi)
        Me.GroupBox10.Controls.Add(Me.Label37)
        Me.GroupBox10.Controls.Add(Me.c_vite_conps)
        Me.GroupBox10.Controls.Add(Me.Label36)
        Me.GroupBox10.Controls.Add(Me.c_vite_conds)
        Me.GroupBox10.Controls.Add(Me.Label33)
        Me.GroupBox10.Controls.Add(Me.c_vite_conde)
        Me.GroupBox10.Controls.Add(Me.Label30)
        Me.GroupBox10.Controls.Add(Me.c_vite_condi)
        Me.GroupBox10.Controls.Add(Me.Label34)
        Me.GroupBox10.Controls.Add(Me.c_vite_conh)
        Me.GroupBox10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox10.Location = New System.Drawing.Point(3, 170)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(284, 322)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Geometria e dati dei conci"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(6, 235)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(82, 13)
        Me.Label48.TabIndex = 45
        Me.Label48.Text = "Acciaio (spira) ="
        '
        'c_vite_conacs
        '
        Me.c_vite_conacs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_conacs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_vite_conacs.FormattingEnabled = True
        Me.c_vite_conacs.Location = New System.Drawing.Point(119, 232)
        Me.c_vite_conacs.Name = "c_vite_conacs"
        Me.c_vite_conacs.Size = New System.Drawing.Size(159, 21)
        Me.c_vite_conacs.TabIndex = 44
        '
        'c_vite_con_dacat
        '
        Me.c_vite_con_dacat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_con_dacat.Image = CType(resources.GetObject("c_vite_con_dacat.Image"), System.Drawing.Image)
        Me.c_vite_con_dacat.Location = New System.Drawing.Point(255, 21)
        Me.c_vite_con_dacat.Name = "c_vite_con_dacat"
        Me.c_vite_con_dacat.Size = New System.Drawing.Size(23, 23)
        Me.c_vite_con_dacat.TabIndex = 43
        Me.c_vite_con_dacat.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(6, 208)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(81, 13)
        Me.Label47.TabIndex = 42
        Me.Label47.Text = "Acciaio (tubo) ="
        '
        'c_vite_conacc
        '
        Me.c_vite_conacc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_conacc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_vite_conacc.FormattingEnabled = True
        Me.c_vite_conacc.Location = New System.Drawing.Point(119, 205)
        Me.c_vite_conacc.Name = "c_vite_conacc"
        Me.c_vite_conacc.Size = New System.Drawing.Size(159, 21)
        Me.c_vite_conacc.TabIndex = 41
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(6, 182)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(102, 13)
        Me.Label42.TabIndex = 40
        Me.Label42.Text = "Spess. esterno Se ="
        '
        'c_vite_consse
        '
        Me.c_vite_consse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_consse.Location = New System.Drawing.Point(119, 179)
        Me.c_vite_consse.Name = "c_vite_consse"
        Me.c_vite_consse.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_vite_consse.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_vite_consse.Size = New System.Drawing.Size(159, 20)
        Me.c_vite_consse.TabIndex = 39
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(6, 156)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(95, 13)
        Me.Label38.TabIndex = 38
        Me.Label38.Text = "Spess. interno Si ="
        '
        'c_vite_conssi
        '
        Me.c_vite_conssi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_conssi.Location = New System.Drawing.Point(119, 153)
        Me.c_vite_conssi.Name = "c_vite_conssi"
        Me.c_vite_conssi.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_vite_conssi.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_vite_conssi.Size = New System.Drawing.Size(159, 20)
        Me.c_vite_conssi.TabIndex = 37
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 130)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(80, 13)
        Me.Label37.TabIndex = 36
        Me.Label37.Text = "Passo spira P ="
        '
        'c_vite_conps
        '
        Me.c_vite_conps.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_conps.Location = New System.Drawing.Point(119, 127)
        Me.c_vite_conps.Name = "c_vite_conps"
        Me.c_vite_conps.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_vite_conps.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_vite_conps.Size = New System.Drawing.Size(159, 20)
        Me.c_vite_conps.TabIndex = 35
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(6, 104)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(84, 13)
        Me.Label36.TabIndex = 34
        Me.Label36.Text = "Diam. spira Ds ="
        '
        'c_vite_conds
        '
        Me.c_vite_conds.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_conds.Location = New System.Drawing.Point(119, 101)
        Me.c_vite_conds.Name = "c_vite_conds"
        Me.c_vite_conds.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_vite_conds.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_vite_conds.Size = New System.Drawing.Size(159, 20)
        Me.c_vite_conds.TabIndex = 33
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(6, 78)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(98, 13)
        Me.Label33.TabIndex = 32
        Me.Label33.Text = "Diam. esterno De ="
        '
        'c_vite_conde
        '
        Me.c_vite_conde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_conde.Location = New System.Drawing.Point(119, 75)
        Me.c_vite_conde.Name = "c_vite_conde"
        Me.c_vite_conde.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_vite_conde.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_vite_conde.Size = New System.Drawing.Size(159, 20)
        Me.c_vite_conde.TabIndex = 31
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 52)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(91, 13)
        Me.Label30.TabIndex = 30
        Me.Label30.Text = "Diam. interno Di ="
        '
        'c_vite_condi
        '
        Me.c_vite_condi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_condi.Location = New System.Drawing.Point(119, 49)
        Me.c_vite_condi.Name = "c_vite_condi"
        Me.c_vite_condi.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_vite_condi.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_vite_condi.Size = New System.Drawing.Size(159, 20)
        Me.c_vite_condi.TabIndex = 29
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(6, 26)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(77, 13)
        Me.Label34.TabIndex = 25
        Me.Label34.Text = "Lunghezza L ="
        '
        'c_vite_conh
        '
        Me.c_vite_conh.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_conh.Location = New System.Drawing.Point(119, 23)
        Me.c_vite_conh.Name = "c_vite_conh"
        Me.c_vite_conh.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_vite_conh.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_vite_conh.Size = New System.Drawing.Size(130, 20)
        Me.c_vite_conh.TabIndex = 24
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.c_vite_rcs)
        Me.GroupBox11.Controls.Add(Me.c_vite_cls)
        Me.GroupBox11.Controls.Add(Me.c_vite_lta)
        Me.GroupBox11.Controls.Add(Me.Label32)
        Me.GroupBox11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox11.Location = New System.Drawing.Point(3, 498)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(284, 96)
        Me.GroupBox11.TabIndex = 34
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Altri dati"
        '
        'c_vite_rcs
        '
        Me.c_vite_rcs.AutoSize = True
        Me.c_vite_rcs.Location = New System.Drawing.Point(6, 47)
        Me.c_vite_rcs.Name = "c_vite_rcs"
        Me.c_vite_rcs.Size = New System.Drawing.Size(95, 17)
        Me.c_vite_rcs.TabIndex = 31
        Me.c_vite_rcs.Text = "Riempi in Cls ="
        Me.c_vite_rcs.UseVisualStyleBackColor = True
        '
        'c_vite_cls
        '
        Me.c_vite_cls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_cls.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_vite_cls.FormattingEnabled = True
        Me.c_vite_cls.Location = New System.Drawing.Point(119, 45)
        Me.c_vite_cls.Name = "c_vite_cls"
        Me.c_vite_cls.Size = New System.Drawing.Size(159, 21)
        Me.c_vite_cls.TabIndex = 30
        '
        'c_vite_lta
        '
        Me.c_vite_lta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_vite_lta.Location = New System.Drawing.Point(119, 19)
        Me.c_vite_lta.Name = "c_vite_lta"
        Me.c_vite_lta.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_vite_lta.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_vite_lta.Size = New System.Drawing.Size(159, 20)
        Me.c_vite_lta.TabIndex = 26
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 22)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(94, 13)
        Me.Label32.TabIndex = 27
        Me.Label32.Text = "L tratto ancorato ="
        '
        'c_img_vite
        '
        Me.c_img_vite.BackgroundImage = CType(resources.GetObject("c_img_vite.BackgroundImage"), System.Drawing.Image)
        Me.c_img_vite.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.c_img_vite.Location = New System.Drawing.Point(3, 6)
        Me.c_img_vite.Name = "c_img_vite"
        Me.c_img_vite.Size = New System.Drawing.Size(180, 500)
        Me.c_img_vite.TabIndex = 34
        '
        'c_tab_tg
        '
        Me.c_tab_tg.Controls.Add(Me.TableLayoutPanel2)
        Me.c_tab_tg.Controls.Add(Me.c_img_gene)
        Me.c_tab_tg.ImageIndex = 3
        Me.c_tab_tg.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_tg.Name = "c_tab_tg"
        Me.c_tab_tg.Size = New System.Drawing.Size(482, 739)
        Me.c_tab_tg.TabIndex = 2
        Me.c_tab_tg.Text = "Generico"
        Me.c_tab_tg.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox14, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox5, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox13, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox6, 0, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(189, 6)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 43.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 19.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(290, 730)
        Me.TableLayoutPanel2.TabIndex = 33
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label57)
        Me.GroupBox14.Controls.Add(Me.c_gene_at_ts)
        Me.GroupBox14.Controls.Add(Me.Label56)
        Me.GroupBox14.Controls.Add(Me.c_gene_at_fi)
        Me.GroupBox14.Controls.Add(Me.c_gene_at_ps)
        Me.GroupBox14.Controls.Add(Me.Label59)
        Me.GroupBox14.Controls.Add(Me.Label58)
        Me.GroupBox14.Controls.Add(Me.c_gene_at_lpnd)
        Me.GroupBox14.Controls.Add(Me.c_gene_at_lpcm)
        Me.GroupBox14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox14.Location = New System.Drawing.Point(3, 614)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(284, 113)
        Me.GroupBox14.TabIndex = 35
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Armatura trasversale"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(6, 26)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(37, 13)
        Me.Label57.TabIndex = 50
        Me.Label57.Text = "Tipo ="
        '
        'c_gene_at_ts
        '
        Me.c_gene_at_ts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_at_ts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_gene_at_ts.FormattingEnabled = True
        Me.c_gene_at_ts.Location = New System.Drawing.Point(58, 20)
        Me.c_gene_at_ts.Name = "c_gene_at_ts"
        Me.c_gene_at_ts.Size = New System.Drawing.Size(217, 21)
        Me.c_gene_at_ts.TabIndex = 49
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(8, 50)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(45, 13)
        Me.Label56.TabIndex = 52
        Me.Label56.Text = "Passo ="
        '
        'c_gene_at_fi
        '
        Me.c_gene_at_fi.Location = New System.Drawing.Point(205, 47)
        Me.c_gene_at_fi.Name = "c_gene_at_fi"
        Me.c_gene_at_fi.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_gene_at_fi.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_gene_at_fi.Size = New System.Drawing.Size(70, 20)
        Me.c_gene_at_fi.TabIndex = 58
        '
        'c_gene_at_ps
        '
        Me.c_gene_at_ps.Location = New System.Drawing.Point(66, 47)
        Me.c_gene_at_ps.Name = "c_gene_at_ps"
        Me.c_gene_at_ps.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_gene_at_ps.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_gene_at_ps.Size = New System.Drawing.Size(70, 20)
        Me.c_gene_at_ps.TabIndex = 51
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(167, 50)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(24, 13)
        Me.Label59.TabIndex = 57
        Me.Label59.Text = "Ø ="
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(8, 76)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(144, 13)
        Me.Label58.TabIndex = 55
        Me.Label58.Text = "Lunghezza piego [cm]-[n°Ø]="
        '
        'c_gene_at_lpnd
        '
        Me.c_gene_at_lpnd.Location = New System.Drawing.Point(228, 73)
        Me.c_gene_at_lpnd.Name = "c_gene_at_lpnd"
        Me.c_gene_at_lpnd.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Numero, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_gene_at_lpnd.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_gene_at_lpnd.Size = New System.Drawing.Size(45, 20)
        Me.c_gene_at_lpnd.TabIndex = 54
        '
        'c_gene_at_lpcm
        '
        Me.c_gene_at_lpcm.Location = New System.Drawing.Point(169, 73)
        Me.c_gene_at_lpcm.Name = "c_gene_at_lpcm"
        Me.c_gene_at_lpcm.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_gene_at_lpcm.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_gene_at_lpcm.Size = New System.Drawing.Size(55, 20)
        Me.c_gene_at_lpcm.TabIndex = 56
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.c_gene_con_giu)
        Me.GroupBox5.Controls.Add(Me.c_gene_con_su)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.c_gene_tp)
        Me.GroupBox5.Controls.Add(Me.c_gene_con)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.c_gene_con_agg)
        Me.GroupBox5.Controls.Add(Me.c_gene_con_eli)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(284, 154)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Geometria e dati del palo"
        '
        'c_gene_con_giu
        '
        Me.c_gene_con_giu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_con_giu.Image = CType(resources.GetObject("c_gene_con_giu.Image"), System.Drawing.Image)
        Me.c_gene_con_giu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_gene_con_giu.Location = New System.Drawing.Point(93, 125)
        Me.c_gene_con_giu.Name = "c_gene_con_giu"
        Me.c_gene_con_giu.Size = New System.Drawing.Size(23, 23)
        Me.c_gene_con_giu.TabIndex = 34
        Me.c_gene_con_giu.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_gene_con_giu, "Aggiunge un nuovo contorno alla sezione")
        Me.c_gene_con_giu.UseVisualStyleBackColor = True
        '
        'c_gene_con_su
        '
        Me.c_gene_con_su.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_con_su.Image = CType(resources.GetObject("c_gene_con_su.Image"), System.Drawing.Image)
        Me.c_gene_con_su.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_gene_con_su.Location = New System.Drawing.Point(64, 125)
        Me.c_gene_con_su.Name = "c_gene_con_su"
        Me.c_gene_con_su.Size = New System.Drawing.Size(23, 23)
        Me.c_gene_con_su.TabIndex = 33
        Me.c_gene_con_su.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_gene_con_su, "Aggiunge un nuovo contorno alla sezione")
        Me.c_gene_con_su.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 22)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(87, 13)
        Me.Label23.TabIndex = 32
        Me.Label23.Text = "Tipologia di palo:"
        '
        'c_gene_tp
        '
        Me.c_gene_tp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_tp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_gene_tp.FormattingEnabled = True
        Me.c_gene_tp.Location = New System.Drawing.Point(109, 19)
        Me.c_gene_tp.Name = "c_gene_tp"
        Me.c_gene_tp.Size = New System.Drawing.Size(169, 21)
        Me.c_gene_tp.TabIndex = 31
        '
        'c_gene_con
        '
        Me.c_gene_con.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_con.FormattingEnabled = True
        Me.c_gene_con.Location = New System.Drawing.Point(6, 59)
        Me.c_gene_con.Name = "c_gene_con"
        Me.c_gene_con.Size = New System.Drawing.Size(272, 56)
        Me.c_gene_con.TabIndex = 13
        Me.c_tip.SetToolTip(Me.c_gene_con, "Elenco dei contorni che compongono la sezione")
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 43)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(70, 13)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Conci definiti:"
        Me.c_tip.SetToolTip(Me.Label17, "Elenco dei contorni che compongono la sezione")
        '
        'c_gene_con_agg
        '
        Me.c_gene_con_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_con_agg.Image = CType(resources.GetObject("c_gene_con_agg.Image"), System.Drawing.Image)
        Me.c_gene_con_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_gene_con_agg.Location = New System.Drawing.Point(122, 125)
        Me.c_gene_con_agg.Name = "c_gene_con_agg"
        Me.c_gene_con_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_gene_con_agg.TabIndex = 15
        Me.c_gene_con_agg.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_gene_con_agg, "Aggiunge un nuovo contorno alla sezione")
        Me.c_gene_con_agg.UseVisualStyleBackColor = True
        '
        'c_gene_con_eli
        '
        Me.c_gene_con_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_con_eli.Image = CType(resources.GetObject("c_gene_con_eli.Image"), System.Drawing.Image)
        Me.c_gene_con_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_gene_con_eli.Location = New System.Drawing.Point(203, 125)
        Me.c_gene_con_eli.Name = "c_gene_con_eli"
        Me.c_gene_con_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_gene_con_eli.TabIndex = 16
        Me.c_gene_con_eli.Text = "    Elimina"
        Me.c_tip.SetToolTip(Me.c_gene_con_eli, "Elimina il contorno selezionato")
        Me.c_gene_con_eli.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label35)
        Me.GroupBox13.Controls.Add(Me.c_gene_al_frnd)
        Me.GroupBox13.Controls.Add(Me.c_gene_al_frcm)
        Me.GroupBox13.Controls.Add(Me.c_gene_al_cf)
        Me.GroupBox13.Controls.Add(Me.Label19)
        Me.GroupBox13.Controls.Add(Me.Label53)
        Me.GroupBox13.Controls.Add(Me.c_gene_al_frt)
        Me.GroupBox13.Controls.Add(Me.Label52)
        Me.GroupBox13.Controls.Add(Me.c_gene_al_fpnd)
        Me.GroupBox13.Controls.Add(Me.c_gene_al_fpcm)
        Me.GroupBox13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox13.Location = New System.Drawing.Point(3, 476)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(284, 132)
        Me.GroupBox13.TabIndex = 34
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Armatura longitudinale"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(8, 52)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(149, 13)
        Me.Label35.TabIndex = 52
        Me.Label35.Text = "Lunghezza ripresa [cm]-[n°Ø]="
        '
        'c_gene_al_frnd
        '
        Me.c_gene_al_frnd.Location = New System.Drawing.Point(232, 48)
        Me.c_gene_al_frnd.Name = "c_gene_al_frnd"
        Me.c_gene_al_frnd.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Numero, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_gene_al_frnd.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_gene_al_frnd.Size = New System.Drawing.Size(45, 20)
        Me.c_gene_al_frnd.TabIndex = 51
        '
        'c_gene_al_frcm
        '
        Me.c_gene_al_frcm.Location = New System.Drawing.Point(171, 48)
        Me.c_gene_al_frcm.Name = "c_gene_al_frcm"
        Me.c_gene_al_frcm.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_gene_al_frcm.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_gene_al_frcm.Size = New System.Drawing.Size(55, 20)
        Me.c_gene_al_frcm.TabIndex = 53
        '
        'c_gene_al_cf
        '
        Me.c_gene_al_cf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_al_cf.Location = New System.Drawing.Point(143, 100)
        Me.c_gene_al_cf.Name = "c_gene_al_cf"
        Me.c_gene_al_cf.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_gene_al_cf.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_gene_al_cf.Size = New System.Drawing.Size(134, 20)
        Me.c_gene_al_cf.TabIndex = 49
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 103)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(116, 13)
        Me.Label19.TabIndex = 50
        Me.Label19.Text = "Copriferro (asse ferro) ="
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(8, 25)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(75, 13)
        Me.Label53.TabIndex = 45
        Me.Label53.Text = "Ferri di ripresa:"
        '
        'c_gene_al_frt
        '
        Me.c_gene_al_frt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_al_frt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_gene_al_frt.FormattingEnabled = True
        Me.c_gene_al_frt.Location = New System.Drawing.Point(99, 21)
        Me.c_gene_al_frt.Name = "c_gene_al_frt"
        Me.c_gene_al_frt.Size = New System.Drawing.Size(178, 21)
        Me.c_gene_al_frt.TabIndex = 44
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(8, 78)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(144, 13)
        Me.Label52.TabIndex = 47
        Me.Label52.Text = "Lunghezza piego [cm]-[n°Ø]="
        '
        'c_gene_al_fpnd
        '
        Me.c_gene_al_fpnd.Location = New System.Drawing.Point(232, 74)
        Me.c_gene_al_fpnd.Name = "c_gene_al_fpnd"
        Me.c_gene_al_fpnd.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Numero, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_gene_al_fpnd.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_gene_al_fpnd.Size = New System.Drawing.Size(45, 20)
        Me.c_gene_al_fpnd.TabIndex = 46
        '
        'c_gene_al_fpcm
        '
        Me.c_gene_al_fpcm.Location = New System.Drawing.Point(171, 74)
        Me.c_gene_al_fpcm.Name = "c_gene_al_fpcm"
        Me.c_gene_al_fpcm.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_gene_al_fpcm.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_gene_al_fpcm.Size = New System.Drawing.Size(55, 20)
        Me.c_gene_al_fpcm.TabIndex = 48
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.c_gene_conms)
        Me.GroupBox6.Controls.Add(Me.Label60)
        Me.GroupBox6.Controls.Add(Me.Label51)
        Me.GroupBox6.Controls.Add(Me.c_gene_acc)
        Me.GroupBox6.Controls.Add(Me.Label49)
        Me.GroupBox6.Controls.Add(Me.c_gene_cls)
        Me.GroupBox6.Controls.Add(Me.c_gene_bar)
        Me.GroupBox6.Controls.Add(Me.Label50)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Controls.Add(Me.c_gene_l)
        Me.GroupBox6.Controls.Add(Me.c_gene_sez0)
        Me.GroupBox6.Controls.Add(Me.c_gene_sez1)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox6.Location = New System.Drawing.Point(3, 163)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(284, 307)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Geometria e dati dei conci"
        '
        'c_gene_conms
        '
        Me.c_gene_conms.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_conms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_gene_conms.FormattingEnabled = True
        Me.c_gene_conms.Location = New System.Drawing.Point(77, 183)
        Me.c_gene_conms.Name = "c_gene_conms"
        Me.c_gene_conms.Size = New System.Drawing.Size(198, 21)
        Me.c_gene_conms.TabIndex = 59
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(2, 186)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(59, 13)
        Me.Label60.TabIndex = 60
        Me.Label60.Text = "Materiale ="
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(10, 267)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(51, 13)
        Me.Label51.TabIndex = 40
        Me.Label51.Text = "Acciaio ="
        '
        'c_gene_acc
        '
        Me.c_gene_acc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_acc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_gene_acc.FormattingEnabled = True
        Me.c_gene_acc.Location = New System.Drawing.Point(77, 264)
        Me.c_gene_acc.Name = "c_gene_acc"
        Me.c_gene_acc.Size = New System.Drawing.Size(198, 21)
        Me.c_gene_acc.TabIndex = 39
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(20, 240)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(41, 13)
        Me.Label49.TabIndex = 38
        Me.Label49.Text = "Barre ="
        '
        'c_gene_cls
        '
        Me.c_gene_cls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_cls.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_gene_cls.FormattingEnabled = True
        Me.c_gene_cls.Location = New System.Drawing.Point(77, 210)
        Me.c_gene_cls.Name = "c_gene_cls"
        Me.c_gene_cls.Size = New System.Drawing.Size(198, 21)
        Me.c_gene_cls.TabIndex = 35
        '
        'c_gene_bar
        '
        Me.c_gene_bar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_bar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_gene_bar.FormattingEnabled = True
        Me.c_gene_bar.Location = New System.Drawing.Point(77, 237)
        Me.c_gene_bar.Name = "c_gene_bar"
        Me.c_gene_bar.Size = New System.Drawing.Size(198, 21)
        Me.c_gene_bar.TabIndex = 37
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(31, 213)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(30, 13)
        Me.Label50.TabIndex = 36
        Me.Label50.Text = "Cls ="
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(137, 42)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(88, 13)
        Me.Label21.TabIndex = 30
        Me.Label21.Text = "Sezione inferiore:"
        Me.c_tip.SetToolTip(Me.Label21, "Elenco dei contorni che compongono la sezione")
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(68, 13)
        Me.Label18.TabIndex = 25
        Me.Label18.Text = "Lunghezza ="
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 42)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(94, 13)
        Me.Label20.TabIndex = 29
        Me.Label20.Text = "Sezione superiore:"
        Me.c_tip.SetToolTip(Me.Label20, "Elenco dei contorni che compongono la sezione")
        '
        'c_gene_l
        '
        Me.c_gene_l.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_gene_l.Location = New System.Drawing.Point(90, 19)
        Me.c_gene_l.Name = "c_gene_l"
        Me.c_gene_l.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generico, 1.0R)
        Me.c_gene_l.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_gene_l.Size = New System.Drawing.Size(188, 20)
        Me.c_gene_l.TabIndex = 24
        '
        'c_gene_sez0
        '
        Me.c_gene_sez0.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.c_gene_sez0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_gene_sez0.FormattingEnabled = True
        Me.c_gene_sez0.ItemHeight = 110
        Me.c_gene_sez0.Location = New System.Drawing.Point(6, 61)
        Me.c_gene_sez0.Name = "c_gene_sez0"
        Me.c_gene_sez0.Size = New System.Drawing.Size(128, 116)
        Me.c_gene_sez0.TabIndex = 26
        Me.c_tip.SetToolTip(Me.c_gene_sez0, "Sezione di sinistra del concio attualmente selezionato")
        '
        'c_gene_sez1
        '
        Me.c_gene_sez1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.c_gene_sez1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_gene_sez1.FormattingEnabled = True
        Me.c_gene_sez1.ItemHeight = 110
        Me.c_gene_sez1.Location = New System.Drawing.Point(140, 61)
        Me.c_gene_sez1.Name = "c_gene_sez1"
        Me.c_gene_sez1.Size = New System.Drawing.Size(128, 116)
        Me.c_gene_sez1.TabIndex = 27
        Me.c_tip.SetToolTip(Me.c_gene_sez1, "Sezione di destra del concio attualmente selezionato")
        '
        'c_img_gene
        '
        Me.c_img_gene.BackgroundImage = CType(resources.GetObject("c_img_gene.BackgroundImage"), System.Drawing.Image)
        Me.c_img_gene.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.c_img_gene.Location = New System.Drawing.Point(3, 6)
        Me.c_img_gene.Name = "c_img_gene"
        Me.c_img_gene.Size = New System.Drawing.Size(180, 500)
        Me.c_img_gene.TabIndex = 12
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
        Me.c_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_stru, Me.m_pal})
        Me.c_menu.Location = New System.Drawing.Point(0, 0)
        Me.c_menu.Name = "c_menu"
        Me.c_menu.Size = New System.Drawing.Size(964, 24)
        Me.c_menu.TabIndex = 5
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
        'm_pal
        '
        Me.m_pal.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_pal_elidop, Me.m_pal_elinut, Me.ToolStripSeparator5, Me.m_pal_asstut, Me.m_pal_asssel})
        Me.m_pal.Name = "m_pal"
        Me.m_pal.Size = New System.Drawing.Size(78, 20)
        Me.m_pal.Text = "Tipi di palo"
        '
        'm_pal_elidop
        '
        Me.m_pal_elidop.Image = CType(resources.GetObject("m_pal_elidop.Image"), System.Drawing.Image)
        Me.m_pal_elidop.Name = "m_pal_elidop"
        Me.m_pal_elidop.Size = New System.Drawing.Size(205, 22)
        Me.m_pal_elidop.Text = "Elimina doppioni"
        '
        'm_pal_elinut
        '
        Me.m_pal_elinut.Image = CType(resources.GetObject("m_pal_elinut.Image"), System.Drawing.Image)
        Me.m_pal_elinut.Name = "m_pal_elinut"
        Me.m_pal_elinut.Size = New System.Drawing.Size(205, 22)
        Me.m_pal_elinut.Text = "Elimina pali non utilizzati"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(202, 6)
        '
        'm_pal_asstut
        '
        Me.m_pal_asstut.Image = CType(resources.GetObject("m_pal_asstut.Image"), System.Drawing.Image)
        Me.m_pal_asstut.Name = "m_pal_asstut"
        Me.m_pal_asstut.Size = New System.Drawing.Size(205, 22)
        Me.m_pal_asstut.Text = "Assegna a tutti"
        '
        'm_pal_asssel
        '
        Me.m_pal_asssel.Image = CType(resources.GetObject("m_pal_asssel.Image"), System.Drawing.Image)
        Me.m_pal_asssel.Name = "m_pal_asssel"
        Me.m_pal_asssel.Size = New System.Drawing.Size(205, 22)
        Me.m_pal_asssel.Text = "Assegna a selezione..."
        '
        'c_tool
        '
        Me.c_tool.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_elidop, Me.c_tool_elinut, Me.ToolStripSeparator4, Me.c_tool_calcola, Me.ToolStripSeparator6, Me.c_tool_esci})
        Me.c_tool.Location = New System.Drawing.Point(3, 24)
        Me.c_tool.Name = "c_tool"
        Me.c_tool.Size = New System.Drawing.Size(116, 25)
        Me.c_tool.TabIndex = 4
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
        Me.c_tool_elinut.Text = "Elimina sezioni non utilizzate"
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
        'c_tool_inp
        '
        Me.c_tool_inp.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool_inp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_inp_lab, Me.c_tool_inp_txt})
        Me.c_tool_inp.Location = New System.Drawing.Point(3, 49)
        Me.c_tool_inp.Name = "c_tool_inp"
        Me.c_tool_inp.Size = New System.Drawing.Size(250, 25)
        Me.c_tool_inp.TabIndex = 3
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(228, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "L ="
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(228, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Di ="
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(228, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Ds ="
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(228, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(22, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "L ="
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(228, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Di ="
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(228, 60)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Ds ="
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(228, 34)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "L ="
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(228, 86)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 13)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Di ="
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(228, 60)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Ds ="
        '
        'c_cmd_coda
        '
        Me.c_cmd_coda.NumeroMax = 2
        '
        'FormTipoPalo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(964, 862)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.KeyPreview = True
        Me.Name = "FormTipoPalo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Tipologie di Palo"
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
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_cmcad.ResumeLayout(False)
        Me.c_cmcad.PerformLayout()
        Me.c_tab.ResumeLayout(False)
        Me.c_tab_tc.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.c_tab_tm.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.c_micr_prme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_micr_prmi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.c_tab_tv.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.c_tab_tg.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.c_menu.ResumeLayout(False)
        Me.c_menu.PerformLayout()
        Me.c_tool.ResumeLayout(False)
        Me.c_tool.PerformLayout()
        Me.c_tool_inp.ResumeLayout(False)
        Me.c_tool_inp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
