Partial Class FormSezioni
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSezioni))
        Me.c_splcon0 = New System.Windows.Forms.SplitContainer()
        Me.c_splcon2 = New System.Windows.Forms.SplitContainer()
        Me.c_lstsez = New System.Windows.Forms.ListBox()
        Me.c_dessez = New System.Windows.Forms.TextBox()
        Me.c_bt_svu = New System.Windows.Forms.Button()
        Me.c_bt_dup = New System.Windows.Forms.Button()
        Me.c_bt_eli = New System.Windows.Forms.Button()
        Me.c_cb_tipo = New System.Windows.Forms.ComboBox()
        Me.c_bt_agg = New System.Windows.Forms.Button()
        Me.c_splcon3 = New System.Windows.Forms.SplitContainer()
        Me.c_splcon1 = New System.Windows.Forms.SplitContainer()
        Me.c_tab = New System.Windows.Forms.TabControl()
        Me.c_tab_circ = New System.Windows.Forms.TabPage()
        Me.c_img_circ = New OmniaIS.CtrPanMappaImmagine()
        Label4 = New System.Windows.Forms.Label()
        Me.c_circ_d = New OmniaIS.CtrNumero()
        Me.c_tab_rett = New System.Windows.Forms.TabPage()
        Me.c_img_rett = New OmniaIS.CtrPanMappaImmagine()
        Label2 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Me.c_rett_b = New OmniaIS.CtrNumero()
        Me.c_rett_a = New OmniaIS.CtrNumero()
        Me.c_tab_tsi = New System.Windows.Forms.TabPage()
        Me.c_img_tsi = New OmniaIS.CtrPanMappaImmagine()
        Label11 = New System.Windows.Forms.Label()
        Me.c_tsi_e = New OmniaIS.CtrNumero()
        Label7 = New System.Windows.Forms.Label()
        Label8 = New System.Windows.Forms.Label()
        Me.c_tsi_d = New OmniaIS.CtrNumero()
        Me.c_tsi_c = New OmniaIS.CtrNumero()
        Label9 = New System.Windows.Forms.Label()
        Label10 = New System.Windows.Forms.Label()
        Me.c_tsi_b = New OmniaIS.CtrNumero()
        Me.c_tsi_a = New OmniaIS.CtrNumero()
        Me.c_tab_isi = New System.Windows.Forms.TabPage()
        Me.c_img_isi = New OmniaIS.CtrPanMappaImmagine()
        Label34 = New System.Windows.Forms.Label()
        Me.c_isi_h = New OmniaIS.CtrNumero()
        Label33 = New System.Windows.Forms.Label()
        Me.c_isi_g = New OmniaIS.CtrNumero()
        Label27 = New System.Windows.Forms.Label()
        Me.c_isi_f = New OmniaIS.CtrNumero()
        Label28 = New System.Windows.Forms.Label()
        Me.c_isi_e = New OmniaIS.CtrNumero()
        Label29 = New System.Windows.Forms.Label()
        Label30 = New System.Windows.Forms.Label()
        Me.c_isi_d = New OmniaIS.CtrNumero()
        Me.c_isi_c = New OmniaIS.CtrNumero()
        Label31 = New System.Windows.Forms.Label()
        Label32 = New System.Windows.Forms.Label()
        Me.c_isi_b = New OmniaIS.CtrNumero()
        Me.c_isi_a = New OmniaIS.CtrNumero()
        Me.c_tab_poli = New System.Windows.Forms.TabPage()
        Me.c_bwy_sug = New System.Windows.Forms.Button()
        Label3 = New System.Windows.Forms.Label()
        Me.c_poli_bwy = New OmniaIS.CtrNumero()
        Me.c_bwz_sug = New System.Windows.Forms.Button()
        Label24 = New System.Windows.Forms.Label()
        Me.c_poli_bwz = New OmniaIS.CtrNumero()
        Label12 = New System.Windows.Forms.Label()
        Me.c_poli_ver_eli = New System.Windows.Forms.Button()
        Me.c_poli_ver_agg = New System.Windows.Forms.Button()
        Me.c_poli_con_eli = New System.Windows.Forms.Button()
        Me.c_poli_con_agg = New System.Windows.Forms.Button()
        Label6 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        Me.c_poli_con = New System.Windows.Forms.ListBox()
        Me.c_poli_ver = New OmniaIS.CtrGriStringhe()
        Me.c_cad = New OmniaIS.CtrMiniCad()
        Me.c_cmcad = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.c_cmcad_ott = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_cmcad_rid = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_cmcad_zoomin = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_cmcad_zoomout = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_cmcad_tra = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_cmcad_gri = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_cmcad_grix = New System.Windows.Forms.ToolStripTextBox()
        Me.c_cmcad_griy = New System.Windows.Forms.ToolStripTextBox()
        Me.c_cmcad_grix0 = New System.Windows.Forms.ToolStripTextBox()
        Me.c_cmcad_griy0 = New System.Windows.Forms.ToolStripTextBox()
        Me.c_gb_fer = New System.Windows.Forms.GroupBox()
        Me.c_fer_svu = New System.Windows.Forms.Button()
        Me.c_fer_eli = New System.Windows.Forms.Button()
        Me.c_fer_agg = New System.Windows.Forms.Button()
        Me.c_fer = New OmniaIS.CtrGriStringhe()
        Me.c_cmd_coda = New OmniaIS.AppCodaComandi(Me.components)
        ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.c_status = New System.Windows.Forms.StatusStrip()
        Me.c_status_txt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtitolo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtesto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_xy = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_menu = New System.Windows.Forms.MenuStrip()
        Me.m_stru = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_calcola = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_stru_cmdannult = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_cmdanntut = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_stru_esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sez = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sez_allsup = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sez_allinf = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_sez_trasez = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sez_orisez = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sez_cenbar = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_sez_elidop = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_sez_elinut = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_sez_dxfin = New System.Windows.Forms.ToolStripMenuItem()
        FerriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_fer_feragg = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_fer_ferags = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_fer_feragp = New System.Windows.Forms.ToolStripMenuItem()
        ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_fer_fercop = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_fer_fereli = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool = New System.Windows.Forms.ToolStrip()
        Me.c_tool_dxfin = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_allsup = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_allinf = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_trasez = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_orisez = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_cenbar = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_elidop = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_elinut = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_feragg = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_ferags = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_feragp = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_fercop = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_fereli = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_calcola = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_esci = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_inp = New System.Windows.Forms.ToolStrip()
        Me.c_tool_inp_lab = New System.Windows.Forms.ToolStripLabel()
        Me.c_tool_inp_txt = New System.Windows.Forms.ToolStripTextBox()
        Me.c_aprifile = New System.Windows.Forms.OpenFileDialog()
        Me.c_tip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.c_splcon0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splcon0.Panel1.SuspendLayout()
        Me.c_splcon0.Panel2.SuspendLayout()
        Me.c_splcon0.SuspendLayout()
        CType(Me.c_splcon2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splcon2.Panel1.SuspendLayout()
        Me.c_splcon2.Panel2.SuspendLayout()
        Me.c_splcon2.SuspendLayout()
        CType(Me.c_splcon3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splcon3.Panel1.SuspendLayout()
        Me.c_splcon3.Panel2.SuspendLayout()
        Me.c_splcon3.SuspendLayout()
        CType(Me.c_splcon1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splcon1.Panel1.SuspendLayout()
        Me.c_splcon1.Panel2.SuspendLayout()
        Me.c_splcon1.SuspendLayout()
        Me.c_tab.SuspendLayout()
        Me.c_tab_circ.SuspendLayout()
        Me.c_tab_rett.SuspendLayout()
        Me.c_tab_tsi.SuspendLayout()
        Me.c_tab_isi.SuspendLayout()
        Me.c_tab_poli.SuspendLayout()
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_cmcad.SuspendLayout()
        Me.c_gb_fer.SuspendLayout()
        ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        ToolStripContainer1.ContentPanel.SuspendLayout()
        ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        ToolStripContainer1.SuspendLayout()
        Me.c_status.SuspendLayout()
        Me.c_menu.SuspendLayout()
        Me.c_tool.SuspendLayout()
        Me.c_tool_inp.SuspendLayout()
        Me.SuspendLayout()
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
        Me.c_splcon0.Panel2.Controls.Add(Me.c_splcon3)
        Me.c_splcon0.Size = New System.Drawing.Size(984, 600)
        Me.c_splcon0.SplitterDistance = 217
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
        Me.c_splcon2.Panel1.Controls.Add(Me.c_lstsez)
        Me.c_splcon2.Panel1.Controls.Add(Me.c_dessez)
        '
        'c_splcon2.Panel2
        '
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_svu)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_dup)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_eli)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_cb_tipo)
        Me.c_splcon2.Panel2.Controls.Add(Me.c_bt_agg)
        Me.c_splcon2.Size = New System.Drawing.Size(217, 600)
        Me.c_splcon2.SplitterDistance = 453
        Me.c_splcon2.TabIndex = 0
        '
        'c_lstsez
        '
        Me.c_lstsez.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_lstsez.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.c_lstsez.FormattingEnabled = True
        Me.c_lstsez.ItemHeight = 150
        Me.c_lstsez.Location = New System.Drawing.Point(0, 0)
        Me.c_lstsez.Name = "c_lstsez"
        Me.c_lstsez.Size = New System.Drawing.Size(217, 433)
        Me.c_lstsez.TabIndex = 0
        Me.c_tip.SetToolTip(Me.c_lstsez, "Sezione attualmente selezionata")
        '
        'c_dessez
        '
        Me.c_dessez.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.c_dessez.Location = New System.Drawing.Point(0, 433)
        Me.c_dessez.Name = "c_dessez"
        Me.c_dessez.Size = New System.Drawing.Size(217, 20)
        Me.c_dessez.TabIndex = 1
        Me.c_dessez.Text = "Descrizione della sezione attualmente selezionata"
        '
        'c_bt_svu
        '
        Me.c_bt_svu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_svu.Image = CType(resources.GetObject("c_bt_svu.Image"), System.Drawing.Image)
        Me.c_bt_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_svu.Location = New System.Drawing.Point(3, 117)
        Me.c_bt_svu.Name = "c_bt_svu"
        Me.c_bt_svu.Size = New System.Drawing.Size(211, 23)
        Me.c_bt_svu.TabIndex = 5
        Me.c_bt_svu.Text = "Svuota sezioni"
        Me.c_tip.SetToolTip(Me.c_bt_svu, "Elimina tutte le sezioni definite.")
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
        Me.c_bt_dup.Size = New System.Drawing.Size(211, 23)
        Me.c_bt_dup.TabIndex = 4
        Me.c_bt_dup.Text = "Duplica sezione"
        Me.c_tip.SetToolTip(Me.c_bt_dup, "Effettua una copia della sezione attualmente selezionata")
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
        Me.c_bt_eli.Size = New System.Drawing.Size(211, 23)
        Me.c_bt_eli.TabIndex = 3
        Me.c_bt_eli.Text = "Elimina sezione"
        Me.c_tip.SetToolTip(Me.c_bt_eli, "Elimina la sezione attualmente selezionata")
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
        Me.c_cb_tipo.Size = New System.Drawing.Size(211, 21)
        Me.c_cb_tipo.TabIndex = 2
        Me.c_tip.SetToolTip(Me.c_cb_tipo, "Tipo della sezione attualmente selezionata")
        '
        'c_bt_agg
        '
        Me.c_bt_agg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_agg.Image = CType(resources.GetObject("c_bt_agg.Image"), System.Drawing.Image)
        Me.c_bt_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_agg.Location = New System.Drawing.Point(3, 30)
        Me.c_bt_agg.Name = "c_bt_agg"
        Me.c_bt_agg.Size = New System.Drawing.Size(211, 23)
        Me.c_bt_agg.TabIndex = 1
        Me.c_bt_agg.Text = "Aggiungi sezione"
        Me.c_tip.SetToolTip(Me.c_bt_agg, "Aggiunge una nuova sezione, del tipo selezionato")
        Me.c_bt_agg.UseVisualStyleBackColor = True
        '
        'c_splcon3
        '
        Me.c_splcon3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_splcon3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.c_splcon3.Location = New System.Drawing.Point(0, 0)
        Me.c_splcon3.Name = "c_splcon3"
        '
        'c_splcon3.Panel1
        '
        Me.c_splcon3.Panel1.Controls.Add(Me.c_splcon1)
        '
        'c_splcon3.Panel2
        '
        Me.c_splcon3.Panel2.Controls.Add(Me.c_gb_fer)
        Me.c_splcon3.Size = New System.Drawing.Size(763, 600)
        Me.c_splcon3.SplitterDistance = 520
        Me.c_splcon3.TabIndex = 2
        '
        'c_splcon1
        '
        Me.c_splcon1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_splcon1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.c_splcon1.Location = New System.Drawing.Point(0, 0)
        Me.c_splcon1.Name = "c_splcon1"
        Me.c_splcon1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'c_splcon1.Panel1
        '
        Me.c_splcon1.Panel1.Controls.Add(Me.c_tab)
        '
        'c_splcon1.Panel2
        '
        Me.c_splcon1.Panel2.Controls.Add(Me.c_cad)
        Me.c_splcon1.Size = New System.Drawing.Size(520, 600)
        Me.c_splcon1.SplitterDistance = 237
        Me.c_splcon1.TabIndex = 1
        '
        'c_tab
        '
        Me.c_tab.Controls.Add(Me.c_tab_circ)
        Me.c_tab.Controls.Add(Me.c_tab_rett)
        Me.c_tab.Controls.Add(Me.c_tab_tsi)
        Me.c_tab.Controls.Add(Me.c_tab_isi)
        Me.c_tab.Controls.Add(Me.c_tab_poli)
        Me.c_tab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_tab.Location = New System.Drawing.Point(0, 0)
        Me.c_tab.Name = "c_tab"
        Me.c_tab.SelectedIndex = 0
        Me.c_tab.Size = New System.Drawing.Size(520, 237)
        Me.c_tab.TabIndex = 0
        '
        'c_tab_circ
        '
        Me.c_tab_circ.Controls.Add(Me.c_img_circ)
        Me.c_tab_circ.Controls.Add(Label4)
        Me.c_tab_circ.Controls.Add(Me.c_circ_d)
        Me.c_tab_circ.Location = New System.Drawing.Point(4, 22)
        Me.c_tab_circ.Name = "c_tab_circ"
        Me.c_tab_circ.Size = New System.Drawing.Size(512, 211)
        Me.c_tab_circ.TabIndex = 11
        Me.c_tab_circ.Text = "Circolare"
        Me.c_tab_circ.UseVisualStyleBackColor = True
        '
        'c_img_circ
        '
        Me.c_img_circ.BackgroundImage = CType(resources.GetObject("c_img_circ.BackgroundImage"), System.Drawing.Image)
        Me.c_img_circ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.c_img_circ.Location = New System.Drawing.Point(3, 15)
        Me.c_img_circ.Name = "c_img_circ"
        Me.c_img_circ.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(218, 196), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "D", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_circ.Size = New System.Drawing.Size(330, 180)
        Me.c_img_circ.TabIndex = 10
        Me.c_tip.SetToolTip(Me.c_img_circ, "Rappresentazione della sezione. Click col mouse sulle quote cerchiate per modific" & _
                "are il valore.")
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.Location = New System.Drawing.Point(336, 86)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(24, 13)
        Label4.TabIndex = 8
        Label4.Text = "D ="
        '
        'c_circ_d
        '
        Me.c_circ_d.Location = New System.Drawing.Point(368, 82)
        Me.c_circ_d.Name = "c_circ_d"
        Me.c_circ_d.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_circ_d.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_circ_d.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_circ_d.Size = New System.Drawing.Size(136, 20)
        Me.c_circ_d.TabIndex = 6
        '
        'c_tab_rett
        '
        Me.c_tab_rett.Controls.Add(Me.c_img_rett)
        Me.c_tab_rett.Controls.Add(Label2)
        Me.c_tab_rett.Controls.Add(Label1)
        Me.c_tab_rett.Controls.Add(Me.c_rett_b)
        Me.c_tab_rett.Controls.Add(Me.c_rett_a)
        Me.c_tab_rett.Location = New System.Drawing.Point(4, 22)
        Me.c_tab_rett.Name = "c_tab_rett"
        Me.c_tab_rett.Size = New System.Drawing.Size(512, 211)
        Me.c_tab_rett.TabIndex = 0
        Me.c_tab_rett.Text = "Rettangolare"
        Me.c_tab_rett.UseVisualStyleBackColor = True
        '
        'c_img_rett
        '
        Me.c_img_rett.BackgroundImage = CType(resources.GetObject("c_img_rett.BackgroundImage"), System.Drawing.Image)
        Me.c_img_rett.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.c_img_rett.Location = New System.Drawing.Point(3, 15)
        Me.c_img_rett.Name = "c_img_rett"
        Me.c_img_rett.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(118, 103), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "A", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_rett.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(214, 201), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "B", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_rett.Size = New System.Drawing.Size(330, 180)
        Me.c_img_rett.TabIndex = 5
        Me.c_tip.SetToolTip(Me.c_img_rett, "Rappresentazione della sezione. Click col mouse sulle quote cerchiate per modific" & _
                "are il valore.")
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(336, 112)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(23, 13)
        Label2.TabIndex = 4
        Label2.Text = "B ="
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(336, 86)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(23, 13)
        Label1.TabIndex = 3
        Label1.Text = "A ="
        '
        'c_rett_b
        '
        Me.c_rett_b.Location = New System.Drawing.Point(368, 108)
        Me.c_rett_b.Name = "c_rett_b"
        Me.c_rett_b.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_rett_b.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_rett_b.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_rett_b.Size = New System.Drawing.Size(136, 20)
        Me.c_rett_b.TabIndex = 2
        '
        'c_rett_a
        '
        Me.c_rett_a.Location = New System.Drawing.Point(368, 82)
        Me.c_rett_a.Name = "c_rett_a"
        Me.c_rett_a.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_rett_a.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_rett_a.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_rett_a.Size = New System.Drawing.Size(136, 20)
        Me.c_rett_a.TabIndex = 1
        '
        'c_tab_tsi
        '
        Me.c_tab_tsi.Controls.Add(Me.c_img_tsi)
        Me.c_tab_tsi.Controls.Add(Label11)
        Me.c_tab_tsi.Controls.Add(Me.c_tsi_e)
        Me.c_tab_tsi.Controls.Add(Label7)
        Me.c_tab_tsi.Controls.Add(Label8)
        Me.c_tab_tsi.Controls.Add(Me.c_tsi_d)
        Me.c_tab_tsi.Controls.Add(Me.c_tsi_c)
        Me.c_tab_tsi.Controls.Add(Label9)
        Me.c_tab_tsi.Controls.Add(Label10)
        Me.c_tab_tsi.Controls.Add(Me.c_tsi_b)
        Me.c_tab_tsi.Controls.Add(Me.c_tsi_a)
        Me.c_tab_tsi.Location = New System.Drawing.Point(4, 22)
        Me.c_tab_tsi.Name = "c_tab_tsi"
        Me.c_tab_tsi.Size = New System.Drawing.Size(512, 211)
        Me.c_tab_tsi.TabIndex = 2
        Me.c_tab_tsi.Text = "T Simmetrica"
        Me.c_tab_tsi.UseVisualStyleBackColor = True
        '
        'c_img_tsi
        '
        Me.c_img_tsi.BackgroundImage = CType(resources.GetObject("c_img_tsi.BackgroundImage"), System.Drawing.Image)
        Me.c_img_tsi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.c_img_tsi.Location = New System.Drawing.Point(3, 15)
        Me.c_img_tsi.Name = "c_img_tsi"
        Me.c_img_tsi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(125, 59), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "A", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_tsi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(224, 25), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "B", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_tsi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(310, 117), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "C", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_tsi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(224, 200), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "D", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_tsi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(120, 113), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "E", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_tsi.Size = New System.Drawing.Size(330, 180)
        Me.c_img_tsi.TabIndex = 23
        Me.c_tip.SetToolTip(Me.c_img_tsi, "Rappresentazione della sezione. Click col mouse sulle quote cerchiate per modific" & _
                "are il valore.")
        '
        'Label11
        '
        Label11.AutoSize = True
        Label11.Location = New System.Drawing.Point(339, 154)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(23, 13)
        Label11.TabIndex = 22
        Label11.Text = "E ="
        '
        'c_tsi_e
        '
        Me.c_tsi_e.Location = New System.Drawing.Point(368, 147)
        Me.c_tsi_e.Name = "c_tsi_e"
        Me.c_tsi_e.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_tsi_e.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_tsi_e.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_tsi_e.Size = New System.Drawing.Size(136, 20)
        Me.c_tsi_e.TabIndex = 21
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.Location = New System.Drawing.Point(339, 128)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(24, 13)
        Label7.TabIndex = 20
        Label7.Text = "D ="
        '
        'Label8
        '
        Label8.AutoSize = True
        Label8.Location = New System.Drawing.Point(339, 102)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(23, 13)
        Label8.TabIndex = 19
        Label8.Text = "C ="
        '
        'c_tsi_d
        '
        Me.c_tsi_d.Location = New System.Drawing.Point(368, 121)
        Me.c_tsi_d.Name = "c_tsi_d"
        Me.c_tsi_d.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_tsi_d.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_tsi_d.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_tsi_d.Size = New System.Drawing.Size(136, 20)
        Me.c_tsi_d.TabIndex = 18
        '
        'c_tsi_c
        '
        Me.c_tsi_c.Location = New System.Drawing.Point(368, 95)
        Me.c_tsi_c.Name = "c_tsi_c"
        Me.c_tsi_c.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_tsi_c.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_tsi_c.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_tsi_c.Size = New System.Drawing.Size(136, 20)
        Me.c_tsi_c.TabIndex = 17
        '
        'Label9
        '
        Label9.AutoSize = True
        Label9.Location = New System.Drawing.Point(339, 76)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(23, 13)
        Label9.TabIndex = 16
        Label9.Text = "B ="
        '
        'Label10
        '
        Label10.AutoSize = True
        Label10.Location = New System.Drawing.Point(339, 50)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(23, 13)
        Label10.TabIndex = 15
        Label10.Text = "A ="
        '
        'c_tsi_b
        '
        Me.c_tsi_b.Location = New System.Drawing.Point(368, 69)
        Me.c_tsi_b.Name = "c_tsi_b"
        Me.c_tsi_b.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_tsi_b.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_tsi_b.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_tsi_b.Size = New System.Drawing.Size(136, 20)
        Me.c_tsi_b.TabIndex = 14
        '
        'c_tsi_a
        '
        Me.c_tsi_a.Location = New System.Drawing.Point(368, 43)
        Me.c_tsi_a.Name = "c_tsi_a"
        Me.c_tsi_a.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_tsi_a.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_tsi_a.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_tsi_a.Size = New System.Drawing.Size(136, 20)
        Me.c_tsi_a.TabIndex = 13
        '
        'c_tab_isi
        '
        Me.c_tab_isi.Controls.Add(Me.c_img_isi)
        Me.c_tab_isi.Controls.Add(Label34)
        Me.c_tab_isi.Controls.Add(Me.c_isi_h)
        Me.c_tab_isi.Controls.Add(Label33)
        Me.c_tab_isi.Controls.Add(Me.c_isi_g)
        Me.c_tab_isi.Controls.Add(Label27)
        Me.c_tab_isi.Controls.Add(Me.c_isi_f)
        Me.c_tab_isi.Controls.Add(Label28)
        Me.c_tab_isi.Controls.Add(Me.c_isi_e)
        Me.c_tab_isi.Controls.Add(Label29)
        Me.c_tab_isi.Controls.Add(Label30)
        Me.c_tab_isi.Controls.Add(Me.c_isi_d)
        Me.c_tab_isi.Controls.Add(Me.c_isi_c)
        Me.c_tab_isi.Controls.Add(Label31)
        Me.c_tab_isi.Controls.Add(Label32)
        Me.c_tab_isi.Controls.Add(Me.c_isi_b)
        Me.c_tab_isi.Controls.Add(Me.c_isi_a)
        Me.c_tab_isi.Location = New System.Drawing.Point(4, 22)
        Me.c_tab_isi.Name = "c_tab_isi"
        Me.c_tab_isi.Size = New System.Drawing.Size(512, 211)
        Me.c_tab_isi.TabIndex = 6
        Me.c_tab_isi.Text = "I Simmetrica"
        Me.c_tab_isi.UseVisualStyleBackColor = True
        '
        'c_img_isi
        '
        Me.c_img_isi.BackgroundImage = CType(resources.GetObject("c_img_isi.BackgroundImage"), System.Drawing.Image)
        Me.c_img_isi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.c_img_isi.Location = New System.Drawing.Point(3, 15)
        Me.c_img_isi.Name = "c_img_isi"
        Me.c_img_isi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(127, 51), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "A", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_isi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(206, 21), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "B", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_isi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(290, 110), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "C", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_isi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(208, 200), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "D", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_isi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(123, 172), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "E", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_isi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(114, 137), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "F", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_isi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(114, 81), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "G", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_isi.PanAreeCircolari.Add(New OmniaIS.CtrPanMappaImmagine.ACerchio(New System.Drawing.Point(209, 110), 10, System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), 2, "H", OmniaIS.CtrPanMappaImmagine.StatoArea.Libero))
        Me.c_img_isi.Size = New System.Drawing.Size(330, 180)
        Me.c_img_isi.TabIndex = 61
        Me.c_tip.SetToolTip(Me.c_img_isi, "Rappresentazione della sezione. Click col mouse sulle quote cerchiate per modific" & _
                "are il valore.")
        '
        'Label34
        '
        Label34.AutoSize = True
        Label34.Location = New System.Drawing.Point(339, 193)
        Label34.Name = "Label34"
        Label34.Size = New System.Drawing.Size(24, 13)
        Label34.TabIndex = 60
        Label34.Text = "H ="
        '
        'c_isi_h
        '
        Me.c_isi_h.Location = New System.Drawing.Point(368, 186)
        Me.c_isi_h.Name = "c_isi_h"
        Me.c_isi_h.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_isi_h.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_isi_h.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_isi_h.Size = New System.Drawing.Size(136, 20)
        Me.c_isi_h.TabIndex = 59
        '
        'Label33
        '
        Label33.AutoSize = True
        Label33.Location = New System.Drawing.Point(339, 167)
        Label33.Name = "Label33"
        Label33.Size = New System.Drawing.Size(24, 13)
        Label33.TabIndex = 58
        Label33.Text = "G ="
        '
        'c_isi_g
        '
        Me.c_isi_g.Location = New System.Drawing.Point(368, 160)
        Me.c_isi_g.Name = "c_isi_g"
        Me.c_isi_g.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_isi_g.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_isi_g.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_isi_g.Size = New System.Drawing.Size(136, 20)
        Me.c_isi_g.TabIndex = 57
        '
        'Label27
        '
        Label27.AutoSize = True
        Label27.Location = New System.Drawing.Point(339, 141)
        Label27.Name = "Label27"
        Label27.Size = New System.Drawing.Size(22, 13)
        Label27.TabIndex = 56
        Label27.Text = "F ="
        '
        'c_isi_f
        '
        Me.c_isi_f.Location = New System.Drawing.Point(368, 134)
        Me.c_isi_f.Name = "c_isi_f"
        Me.c_isi_f.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_isi_f.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_isi_f.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_isi_f.Size = New System.Drawing.Size(136, 20)
        Me.c_isi_f.TabIndex = 55
        '
        'Label28
        '
        Label28.AutoSize = True
        Label28.Location = New System.Drawing.Point(339, 115)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(23, 13)
        Label28.TabIndex = 54
        Label28.Text = "E ="
        '
        'c_isi_e
        '
        Me.c_isi_e.Location = New System.Drawing.Point(368, 108)
        Me.c_isi_e.Name = "c_isi_e"
        Me.c_isi_e.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_isi_e.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_isi_e.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_isi_e.Size = New System.Drawing.Size(136, 20)
        Me.c_isi_e.TabIndex = 53
        '
        'Label29
        '
        Label29.AutoSize = True
        Label29.Location = New System.Drawing.Point(339, 89)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(24, 13)
        Label29.TabIndex = 52
        Label29.Text = "D ="
        '
        'Label30
        '
        Label30.AutoSize = True
        Label30.Location = New System.Drawing.Point(339, 63)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(23, 13)
        Label30.TabIndex = 51
        Label30.Text = "C ="
        '
        'c_isi_d
        '
        Me.c_isi_d.Location = New System.Drawing.Point(368, 82)
        Me.c_isi_d.Name = "c_isi_d"
        Me.c_isi_d.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_isi_d.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_isi_d.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_isi_d.Size = New System.Drawing.Size(136, 20)
        Me.c_isi_d.TabIndex = 50
        '
        'c_isi_c
        '
        Me.c_isi_c.Location = New System.Drawing.Point(368, 56)
        Me.c_isi_c.Name = "c_isi_c"
        Me.c_isi_c.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_isi_c.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_isi_c.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_isi_c.Size = New System.Drawing.Size(136, 20)
        Me.c_isi_c.TabIndex = 49
        '
        'Label31
        '
        Label31.AutoSize = True
        Label31.Location = New System.Drawing.Point(339, 37)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(23, 13)
        Label31.TabIndex = 48
        Label31.Text = "B ="
        '
        'Label32
        '
        Label32.AutoSize = True
        Label32.Location = New System.Drawing.Point(339, 11)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(23, 13)
        Label32.TabIndex = 47
        Label32.Text = "A ="
        '
        'c_isi_b
        '
        Me.c_isi_b.Location = New System.Drawing.Point(368, 30)
        Me.c_isi_b.Name = "c_isi_b"
        Me.c_isi_b.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_isi_b.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_isi_b.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_isi_b.Size = New System.Drawing.Size(136, 20)
        Me.c_isi_b.TabIndex = 46
        '
        'c_isi_a
        '
        Me.c_isi_a.Location = New System.Drawing.Point(368, 4)
        Me.c_isi_a.Name = "c_isi_a"
        Me.c_isi_a.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_isi_a.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_isi_a.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_isi_a.Size = New System.Drawing.Size(136, 20)
        Me.c_isi_a.TabIndex = 45
        '
        'c_tab_poli
        '
        Me.c_tab_poli.Controls.Add(Me.c_bwy_sug)
        Me.c_tab_poli.Controls.Add(Label3)
        Me.c_tab_poli.Controls.Add(Me.c_poli_bwy)
        Me.c_tab_poli.Controls.Add(Me.c_bwz_sug)
        Me.c_tab_poli.Controls.Add(Label24)
        Me.c_tab_poli.Controls.Add(Me.c_poli_bwz)
        Me.c_tab_poli.Controls.Add(Label12)
        Me.c_tab_poli.Controls.Add(Me.c_poli_ver_eli)
        Me.c_tab_poli.Controls.Add(Me.c_poli_ver_agg)
        Me.c_tab_poli.Controls.Add(Me.c_poli_con_eli)
        Me.c_tab_poli.Controls.Add(Me.c_poli_con_agg)
        Me.c_tab_poli.Controls.Add(Label6)
        Me.c_tab_poli.Controls.Add(Label5)
        Me.c_tab_poli.Controls.Add(Me.c_poli_con)
        Me.c_tab_poli.Controls.Add(Me.c_poli_ver)
        Me.c_tab_poli.Location = New System.Drawing.Point(4, 22)
        Me.c_tab_poli.Name = "c_tab_poli"
        Me.c_tab_poli.Size = New System.Drawing.Size(512, 211)
        Me.c_tab_poli.TabIndex = 10
        Me.c_tab_poli.Text = "Poligonale"
        Me.c_tab_poli.UseVisualStyleBackColor = True
        '
        'c_bwy_sug
        '
        Me.c_bwy_sug.Image = CType(resources.GetObject("c_bwy_sug.Image"), System.Drawing.Image)
        Me.c_bwy_sug.Location = New System.Drawing.Point(466, 49)
        Me.c_bwy_sug.Name = "c_bwy_sug"
        Me.c_bwy_sug.Size = New System.Drawing.Size(23, 23)
        Me.c_bwy_sug.TabIndex = 29
        Me.c_tip.SetToolTip(Me.c_bwy_sug, "Calcola automaticamente la larghezza della membratura resistente a taglio (N.B.:" & _
                " questo valore va controllato dall'utente)")
        Me.c_bwy_sug.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(334, 52)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(38, 13)
        Label3.TabIndex = 28
        Label3.Text = "bw,y ="
        Me.c_tip.SetToolTip(Label3, "Larghezza della membratura resistente a taglio")
        '
        'c_poli_bwy
        '
        Me.c_poli_bwy.Location = New System.Drawing.Point(380, 49)
        Me.c_poli_bwy.Name = "c_poli_bwy"
        Me.c_poli_bwy.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_poli_bwy.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_poli_bwy.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_poli_bwy.NumToolTip = "Larghezza della membratura resistente a taglio (lungo Y, per taglio Z)"
        Me.c_poli_bwy.Size = New System.Drawing.Size(80, 20)
        Me.c_poli_bwy.TabIndex = 27
        '
        'c_bwz_sug
        '
        Me.c_bwz_sug.Image = CType(resources.GetObject("c_bwz_sug.Image"), System.Drawing.Image)
        Me.c_bwz_sug.Location = New System.Drawing.Point(466, 23)
        Me.c_bwz_sug.Name = "c_bwz_sug"
        Me.c_bwz_sug.Size = New System.Drawing.Size(23, 23)
        Me.c_bwz_sug.TabIndex = 26
        Me.c_tip.SetToolTip(Me.c_bwz_sug, "Calcola automaticamente la larghezza della membratura resistente a taglio (N.B.:" & _
                " questo valore va controllato dall'utente)")
        Me.c_bwz_sug.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Label24.AutoSize = True
        Label24.Location = New System.Drawing.Point(334, 26)
        Label24.Name = "Label24"
        Label24.Size = New System.Drawing.Size(38, 13)
        Label24.TabIndex = 25
        Label24.Text = "bw,z ="
        Me.c_tip.SetToolTip(Label24, "Larghezza della membratura resistente a taglio")
        '
        'c_poli_bwz
        '
        Me.c_poli_bwz.Location = New System.Drawing.Point(380, 23)
        Me.c_poli_bwz.Name = "c_poli_bwz"
        Me.c_poli_bwz.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R)
        Me.c_poli_bwz.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0)
        Me.c_poli_bwz.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_poli_bwz.NumToolTip = "Larghezza della membratura resistente a taglio (lungo Z, per taglio Y)"
        Me.c_poli_bwz.Size = New System.Drawing.Size(80, 20)
        Me.c_poli_bwz.TabIndex = 24
        '
        'Label12
        '
        Label12.AutoSize = True
        Label12.Location = New System.Drawing.Point(334, 0)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(103, 13)
        Label12.TabIndex = 8
        Label12.Text = "Dati verifica a taglio:"
        Me.c_tip.SetToolTip(Label12, "Dati specifici per la verifica al taglio")
        '
        'c_poli_ver_eli
        '
        Me.c_poli_ver_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_poli_ver_eli.Image = CType(resources.GetObject("c_poli_ver_eli.Image"), System.Drawing.Image)
        Me.c_poli_ver_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_poli_ver_eli.Location = New System.Drawing.Point(249, 185)
        Me.c_poli_ver_eli.Name = "c_poli_ver_eli"
        Me.c_poli_ver_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_poli_ver_eli.TabIndex = 7
        Me.c_poli_ver_eli.Text = "    Elimina"
        Me.c_tip.SetToolTip(Me.c_poli_ver_eli, "Elimina il vertice selezionato")
        Me.c_poli_ver_eli.UseVisualStyleBackColor = True
        '
        'c_poli_ver_agg
        '
        Me.c_poli_ver_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_poli_ver_agg.Image = CType(resources.GetObject("c_poli_ver_agg.Image"), System.Drawing.Image)
        Me.c_poli_ver_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_poli_ver_agg.Location = New System.Drawing.Point(168, 185)
        Me.c_poli_ver_agg.Name = "c_poli_ver_agg"
        Me.c_poli_ver_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_poli_ver_agg.TabIndex = 6
        Me.c_poli_ver_agg.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_poli_ver_agg, "Aggiunge un nuovo vertice al contorno selezionato")
        Me.c_poli_ver_agg.UseVisualStyleBackColor = True
        '
        'c_poli_con_eli
        '
        Me.c_poli_con_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_poli_con_eli.Image = CType(resources.GetObject("c_poli_con_eli.Image"), System.Drawing.Image)
        Me.c_poli_con_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_poli_con_eli.Location = New System.Drawing.Point(87, 185)
        Me.c_poli_con_eli.Name = "c_poli_con_eli"
        Me.c_poli_con_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_poli_con_eli.TabIndex = 5
        Me.c_poli_con_eli.Text = "    Elimina"
        Me.c_tip.SetToolTip(Me.c_poli_con_eli, "Elimina il contorno selezionato")
        Me.c_poli_con_eli.UseVisualStyleBackColor = True
        '
        'c_poli_con_agg
        '
        Me.c_poli_con_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_poli_con_agg.Image = CType(resources.GetObject("c_poli_con_agg.Image"), System.Drawing.Image)
        Me.c_poli_con_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_poli_con_agg.Location = New System.Drawing.Point(6, 185)
        Me.c_poli_con_agg.Name = "c_poli_con_agg"
        Me.c_poli_con_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_poli_con_agg.TabIndex = 4
        Me.c_poli_con_agg.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_poli_con_agg, "Aggiunge un nuovo contorno alla sezione")
        Me.c_poli_con_agg.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Label6.AutoSize = True
        Label6.Location = New System.Drawing.Point(165, 0)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(109, 13)
        Label6.TabIndex = 3
        Label6.Text = "Coordinate dei vertici:"
        Me.c_tip.SetToolTip(Label6, "Coordinate dei vertici del contorno attualmente selezionato")
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.Location = New System.Drawing.Point(3, 0)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(82, 13)
        Label5.TabIndex = 2
        Label5.Text = "Contorni definiti:"
        Me.c_tip.SetToolTip(Label5, "Elenco dei contorni che compongono la sezione")
        '
        'c_poli_con
        '
        Me.c_poli_con.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_poli_con.FormattingEnabled = True
        Me.c_poli_con.Location = New System.Drawing.Point(6, 20)
        Me.c_poli_con.Name = "c_poli_con"
        Me.c_poli_con.Size = New System.Drawing.Size(156, 160)
        Me.c_poli_con.TabIndex = 1
        Me.c_tip.SetToolTip(Me.c_poli_con, "Elenco dei contorni che compongono la sezione")
        '
        'c_poli_ver
        '
        Me.c_poli_ver.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_poli_ver.AutoScroll = True
        Me.c_poli_ver.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_poli_ver.BackColor = System.Drawing.SystemColors.Window
        Me.c_poli_ver.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_poli_ver.GriAttivaCSV = True
        Me.c_poli_ver.GriSegnala = OmniaIS.CtrGriStringhe.TabTipoSegnalazione.Errore
        Me.c_poli_ver.GriSelezioneMultipla = True
        Me.c_poli_ver.Location = New System.Drawing.Point(168, 20)
        Me.c_poli_ver.Name = "c_poli_ver"
        Me.c_poli_ver.Size = New System.Drawing.Size(156, 159)
        Me.c_poli_ver.TabIndex = 0
        Me.c_tip.SetToolTip(Me.c_poli_ver, "Coordinate dei vertici del contorno attualmente selezionato")
        '
        'c_cad
        '
        Me.c_cad.BackColor = System.Drawing.SystemColors.Window
        Me.c_cad.CadDisegnaLimiti = True
        Me.c_cad.CadMarginiColoreSfondo = System.Drawing.Color.BurlyWood
        Me.c_cad.CadMarginiDisegnoPixel = CType(8, Short)
        Me.c_cad.CadMarginiPixel = CType(12, Short)
        Me.c_cad.CadMarginiTestoPixel = CType(10, Short)
        Me.c_cad.CadModoMargini = OmniaIS.CtrMiniCad.ModoMargini.TutteQuotaReale
        Me.c_cad.CadNodiAttivi = True
        Me.c_cad.CadSoloLimitiTZ = False
        Me.c_cad.CadTrappolaAttiva = True
        Me.c_cad.ContextMenuStrip = Me.c_cmcad
        Me.c_cad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_cad.Location = New System.Drawing.Point(0, 0)
        Me.c_cad.Name = "c_cad"
        Me.c_cad.Size = New System.Drawing.Size(520, 359)
        Me.c_cad.TabIndex = 0
        '
        'c_cmcad
        '
        Me.c_cmcad.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_cmcad_ott, Me.c_cmcad_rid, ToolStripSeparator2, Me.c_cmcad_zoomin, Me.c_cmcad_zoomout, ToolStripSeparator1, Me.c_cmcad_tra, ToolStripSeparator3, Me.c_cmcad_gri, Me.c_cmcad_grix, Me.c_cmcad_griy, Me.c_cmcad_grix0, Me.c_cmcad_griy0})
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
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New System.Drawing.Size(166, 6)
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
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New System.Drawing.Size(166, 6)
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
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New System.Drawing.Size(166, 6)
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
        'c_gb_fer
        '
        Me.c_gb_fer.Controls.Add(Me.c_fer_svu)
        Me.c_gb_fer.Controls.Add(Me.c_fer_eli)
        Me.c_gb_fer.Controls.Add(Me.c_fer_agg)
        Me.c_gb_fer.Controls.Add(Me.c_fer)
        Me.c_gb_fer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_gb_fer.Location = New System.Drawing.Point(0, 0)
        Me.c_gb_fer.Name = "c_gb_fer"
        Me.c_gb_fer.Size = New System.Drawing.Size(239, 600)
        Me.c_gb_fer.TabIndex = 1
        Me.c_gb_fer.TabStop = False
        Me.c_gb_fer.Text = "Proprietà dei ferri"
        '
        'c_fer_svu
        '
        Me.c_fer_svu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_fer_svu.Image = CType(resources.GetObject("c_fer_svu.Image"), System.Drawing.Image)
        Me.c_fer_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_fer_svu.Location = New System.Drawing.Point(6, 571)
        Me.c_fer_svu.Name = "c_fer_svu"
        Me.c_fer_svu.Size = New System.Drawing.Size(186, 23)
        Me.c_fer_svu.TabIndex = 9
        Me.c_fer_svu.Text = "    Svuota ferri"
        Me.c_tip.SetToolTip(Me.c_fer_svu, "Elimina tutti i ferri")
        Me.c_fer_svu.UseVisualStyleBackColor = True
        '
        'c_fer_eli
        '
        Me.c_fer_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_fer_eli.Image = CType(resources.GetObject("c_fer_eli.Image"), System.Drawing.Image)
        Me.c_fer_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_fer_eli.Location = New System.Drawing.Point(102, 542)
        Me.c_fer_eli.Name = "c_fer_eli"
        Me.c_fer_eli.Size = New System.Drawing.Size(90, 23)
        Me.c_fer_eli.TabIndex = 8
        Me.c_fer_eli.Text = "    Elimina"
        Me.c_tip.SetToolTip(Me.c_fer_eli, "Elimina la barra attualmente selezionata")
        Me.c_fer_eli.UseVisualStyleBackColor = True
        '
        'c_fer_agg
        '
        Me.c_fer_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_fer_agg.Image = CType(resources.GetObject("c_fer_agg.Image"), System.Drawing.Image)
        Me.c_fer_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_fer_agg.Location = New System.Drawing.Point(6, 542)
        Me.c_fer_agg.Name = "c_fer_agg"
        Me.c_fer_agg.Size = New System.Drawing.Size(90, 23)
        Me.c_fer_agg.TabIndex = 7
        Me.c_fer_agg.Text = "    Aggiungi"
        Me.c_tip.SetToolTip(Me.c_fer_agg, "Aggiunge una nuova barra")
        Me.c_fer_agg.UseVisualStyleBackColor = True
        '
        'c_fer
        '
        Me.c_fer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_fer.AutoScroll = True
        Me.c_fer.AutoScrollMinSize = New System.Drawing.Size(211, 21)
        Me.c_fer.BackColor = System.Drawing.SystemColors.Window
        Me.c_fer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_fer.GriBloccaIntestazione = True
        Me.c_fer.GriSegnala = OmniaIS.CtrGriStringhe.TabTipoSegnalazione.Errore
        Me.c_fer.GriSelezioneMultipla = True
        Me.c_fer.GriTitoloColLar = 30
        Me.c_fer.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("Z", "Coordinata Z del ferro", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Numero, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0), New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_fer.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("Y", "Coordinata Y del ferro", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Numero, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0), New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_fer.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("D", "Diametro del ferro", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 80, 80, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Numero, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Normale, 2, 6, -1, 0), New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_fer.Location = New System.Drawing.Point(6, 19)
        Me.c_fer.Name = "c_fer"
        Me.c_fer.Size = New System.Drawing.Size(227, 517)
        Me.c_fer.TabIndex = 6
        '
        'c_cmd_coda
        '
        Me.c_cmd_coda.NumeroMax = 2
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.c_status)
        '
        'ToolStripContainer1.ContentPanel
        '
        ToolStripContainer1.ContentPanel.AutoScroll = True
        ToolStripContainer1.ContentPanel.Controls.Add(Me.c_splcon0)
        ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(984, 600)
        ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        ToolStripContainer1.Name = "ToolStripContainer1"
        ToolStripContainer1.Size = New System.Drawing.Size(984, 696)
        ToolStripContainer1.TabIndex = 1
        ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_menu)
        ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_tool)
        ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_tool_inp)
        '
        'c_status
        '
        Me.c_status.Dock = System.Windows.Forms.DockStyle.None
        Me.c_status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_status_txt, Me.c_status_cmdtitolo, Me.c_status_cmdtesto, Me.c_status_xy})
        Me.c_status.Location = New System.Drawing.Point(0, 0)
        Me.c_status.Name = "c_status"
        Me.c_status.Size = New System.Drawing.Size(984, 22)
        Me.c_status.TabIndex = 3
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
        'c_menu
        '
        Me.c_menu.Dock = System.Windows.Forms.DockStyle.None
        Me.c_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_stru, Me.m_sez, FerriToolStripMenuItem})
        Me.c_menu.Location = New System.Drawing.Point(0, 0)
        Me.c_menu.Name = "c_menu"
        Me.c_menu.Size = New System.Drawing.Size(984, 24)
        Me.c_menu.TabIndex = 4
        Me.c_menu.Text = "MenuStrip1"
        '
        'm_stru
        '
        Me.m_stru.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_stru_calcola, ToolStripSeparator7, Me.m_stru_cmdannult, Me.m_stru_cmdanntut, ToolStripSeparator8, Me.m_stru_esci})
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
        ToolStripSeparator7.Name = "ToolStripSeparator7"
        ToolStripSeparator7.Size = New System.Drawing.Size(165, 6)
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
        ToolStripSeparator8.Name = "ToolStripSeparator8"
        ToolStripSeparator8.Size = New System.Drawing.Size(165, 6)
        '
        'm_stru_esci
        '
        Me.m_stru_esci.Image = CType(resources.GetObject("m_stru_esci.Image"), System.Drawing.Image)
        Me.m_stru_esci.Name = "m_stru_esci"
        Me.m_stru_esci.Size = New System.Drawing.Size(168, 22)
        Me.m_stru_esci.Text = "Esci"
        '
        'm_sez
        '
        Me.m_sez.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_sez_allsup, Me.m_sez_allinf, ToolStripSeparator9, Me.m_sez_trasez, Me.m_sez_orisez, Me.m_sez_cenbar, ToolStripSeparator12, Me.m_sez_elidop, Me.m_sez_elinut, ToolStripSeparator10, Me.m_sez_dxfin})
        Me.m_sez.Name = "m_sez"
        Me.m_sez.Size = New System.Drawing.Size(59, 20)
        Me.m_sez.Text = "Sezione"
        '
        'm_sez_allsup
        '
        Me.m_sez_allsup.Image = CType(resources.GetObject("m_sez_allsup.Image"), System.Drawing.Image)
        Me.m_sez_allsup.Name = "m_sez_allsup"
        Me.m_sez_allsup.Size = New System.Drawing.Size(225, 22)
        Me.m_sez_allsup.Text = "Allinea estradosso sup."
        '
        'm_sez_allinf
        '
        Me.m_sez_allinf.Image = CType(resources.GetObject("m_sez_allinf.Image"), System.Drawing.Image)
        Me.m_sez_allinf.Name = "m_sez_allinf"
        Me.m_sez_allinf.Size = New System.Drawing.Size(225, 22)
        Me.m_sez_allinf.Text = "Allinea estradosso inf."
        '
        'ToolStripSeparator9
        '
        ToolStripSeparator9.Name = "ToolStripSeparator9"
        ToolStripSeparator9.Size = New System.Drawing.Size(222, 6)
        '
        'm_sez_trasez
        '
        Me.m_sez_trasez.Image = CType(resources.GetObject("m_sez_trasez.Image"), System.Drawing.Image)
        Me.m_sez_trasez.Name = "m_sez_trasez"
        Me.m_sez_trasez.Size = New System.Drawing.Size(225, 22)
        Me.m_sez_trasez.Text = "Trasla"
        '
        'm_sez_orisez
        '
        Me.m_sez_orisez.Image = CType(resources.GetObject("m_sez_orisez.Image"), System.Drawing.Image)
        Me.m_sez_orisez.Name = "m_sez_orisez"
        Me.m_sez_orisez.Size = New System.Drawing.Size(225, 22)
        Me.m_sez_orisez.Text = "Imposta origine"
        '
        'm_sez_cenbar
        '
        Me.m_sez_cenbar.Image = CType(resources.GetObject("m_sez_cenbar.Image"), System.Drawing.Image)
        Me.m_sez_cenbar.Name = "m_sez_cenbar"
        Me.m_sez_cenbar.Size = New System.Drawing.Size(225, 22)
        Me.m_sez_cenbar.Text = "Centra Baricentro"
        '
        'ToolStripSeparator12
        '
        ToolStripSeparator12.Name = "ToolStripSeparator12"
        ToolStripSeparator12.Size = New System.Drawing.Size(222, 6)
        '
        'm_sez_elidop
        '
        Me.m_sez_elidop.Image = CType(resources.GetObject("m_sez_elidop.Image"), System.Drawing.Image)
        Me.m_sez_elidop.Name = "m_sez_elidop"
        Me.m_sez_elidop.Size = New System.Drawing.Size(225, 22)
        Me.m_sez_elidop.Text = "Elimina doppioni"
        '
        'm_sez_elinut
        '
        Me.m_sez_elinut.Image = CType(resources.GetObject("m_sez_elinut.Image"), System.Drawing.Image)
        Me.m_sez_elinut.Name = "m_sez_elinut"
        Me.m_sez_elinut.Size = New System.Drawing.Size(225, 22)
        Me.m_sez_elinut.Text = "Elimina sezioni non utilizzate"
        '
        'ToolStripSeparator10
        '
        ToolStripSeparator10.Name = "ToolStripSeparator10"
        ToolStripSeparator10.Size = New System.Drawing.Size(222, 6)
        '
        'm_sez_dxfin
        '
        Me.m_sez_dxfin.Image = CType(resources.GetObject("m_sez_dxfin.Image"), System.Drawing.Image)
        Me.m_sez_dxfin.Name = "m_sez_dxfin"
        Me.m_sez_dxfin.Size = New System.Drawing.Size(225, 22)
        Me.m_sez_dxfin.Text = "Importa"
        '
        'FerriToolStripMenuItem
        '
        FerriToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_fer_feragg, Me.m_fer_ferags, Me.m_fer_feragp, ToolStripSeparator13, Me.m_fer_fercop, Me.m_fer_fereli})
        FerriToolStripMenuItem.Name = "FerriToolStripMenuItem"
        FerriToolStripMenuItem.Size = New System.Drawing.Size(42, 20)
        FerriToolStripMenuItem.Text = "Ferri"
        '
        'm_fer_feragg
        '
        Me.m_fer_feragg.Image = CType(resources.GetObject("m_fer_feragg.Image"), System.Drawing.Image)
        Me.m_fer_feragg.Name = "m_fer_feragg"
        Me.m_fer_feragg.Size = New System.Drawing.Size(179, 22)
        Me.m_fer_feragg.Text = "Aggiungi per punti"
        '
        'm_fer_ferags
        '
        Me.m_fer_ferags.Image = CType(resources.GetObject("m_fer_ferags.Image"), System.Drawing.Image)
        Me.m_fer_ferags.Name = "m_fer_ferags"
        Me.m_fer_ferags.Size = New System.Drawing.Size(179, 22)
        Me.m_fer_ferags.Text = "Aggiungi per strisce"
        '
        'm_fer_feragp
        '
        Me.m_fer_feragp.Image = CType(resources.GetObject("m_fer_feragp.Image"), System.Drawing.Image)
        Me.m_fer_feragp.Name = "m_fer_feragp"
        Me.m_fer_feragp.Size = New System.Drawing.Size(179, 22)
        Me.m_fer_feragp.Text = "Aggiungi polari"
        '
        'ToolStripSeparator13
        '
        ToolStripSeparator13.Name = "ToolStripSeparator13"
        ToolStripSeparator13.Size = New System.Drawing.Size(176, 6)
        '
        'm_fer_fercop
        '
        Me.m_fer_fercop.Image = CType(resources.GetObject("m_fer_fercop.Image"), System.Drawing.Image)
        Me.m_fer_fercop.Name = "m_fer_fercop"
        Me.m_fer_fercop.Size = New System.Drawing.Size(179, 22)
        Me.m_fer_fercop.Text = "Copia"
        '
        'm_fer_fereli
        '
        Me.m_fer_fereli.Image = CType(resources.GetObject("m_fer_fereli.Image"), System.Drawing.Image)
        Me.m_fer_fereli.Name = "m_fer_fereli"
        Me.m_fer_fereli.Size = New System.Drawing.Size(179, 22)
        Me.m_fer_fereli.Text = "Elimina"
        '
        'c_tool
        '
        Me.c_tool.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_dxfin, ToolStripSeparator5, Me.c_tool_allsup, Me.c_tool_allinf, Me.c_tool_trasez, Me.c_tool_orisez, Me.c_tool_cenbar, ToolStripSeparator4, Me.c_tool_elidop, Me.c_tool_elinut, ToolStripSeparator11, Me.c_tool_feragg, Me.c_tool_ferags, Me.c_tool_feragp, Me.c_tool_fercop, Me.c_tool_fereli, ToolStripSeparator14, Me.c_tool_calcola, ToolStripSeparator6, Me.c_tool_esci})
        Me.c_tool.Location = New System.Drawing.Point(3, 24)
        Me.c_tool.Name = "c_tool"
        Me.c_tool.Size = New System.Drawing.Size(418, 25)
        Me.c_tool.TabIndex = 3
        '
        'c_tool_dxfin
        '
        Me.c_tool_dxfin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_dxfin.Image = CType(resources.GetObject("c_tool_dxfin.Image"), System.Drawing.Image)
        Me.c_tool_dxfin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_dxfin.Name = "c_tool_dxfin"
        Me.c_tool_dxfin.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_dxfin.Text = "Importa sezione da DXF"
        '
        'ToolStripSeparator5
        '
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_allsup
        '
        Me.c_tool_allsup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_allsup.Image = CType(resources.GetObject("c_tool_allsup.Image"), System.Drawing.Image)
        Me.c_tool_allsup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_allsup.Name = "c_tool_allsup"
        Me.c_tool_allsup.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_allsup.Text = "Allinea estradosso superiore a quota"
        '
        'c_tool_allinf
        '
        Me.c_tool_allinf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_allinf.Image = CType(resources.GetObject("c_tool_allinf.Image"), System.Drawing.Image)
        Me.c_tool_allinf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_allinf.Name = "c_tool_allinf"
        Me.c_tool_allinf.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_allinf.Text = "Allinea estradosso inferiore a quota"
        '
        'c_tool_trasez
        '
        Me.c_tool_trasez.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_trasez.Image = CType(resources.GetObject("c_tool_trasez.Image"), System.Drawing.Image)
        Me.c_tool_trasez.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_trasez.Name = "c_tool_trasez"
        Me.c_tool_trasez.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_trasez.Text = "Trasla sezione"
        '
        'c_tool_orisez
        '
        Me.c_tool_orisez.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_orisez.Image = CType(resources.GetObject("c_tool_orisez.Image"), System.Drawing.Image)
        Me.c_tool_orisez.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_orisez.Name = "c_tool_orisez"
        Me.c_tool_orisez.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_orisez.Text = "Imposta origine sezione"
        '
        'c_tool_cenbar
        '
        Me.c_tool_cenbar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_cenbar.Image = CType(resources.GetObject("c_tool_cenbar.Image"), System.Drawing.Image)
        Me.c_tool_cenbar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_cenbar.Name = "c_tool_cenbar"
        Me.c_tool_cenbar.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_cenbar.Text = "Centra il baricentro della sezione nell'origine"
        '
        'ToolStripSeparator4
        '
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator11
        '
        ToolStripSeparator11.Name = "ToolStripSeparator11"
        ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_feragg
        '
        Me.c_tool_feragg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_feragg.Image = CType(resources.GetObject("c_tool_feragg.Image"), System.Drawing.Image)
        Me.c_tool_feragg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_feragg.Name = "c_tool_feragg"
        Me.c_tool_feragg.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_feragg.Text = "Aggiungi ferri per punti"
        '
        'c_tool_ferags
        '
        Me.c_tool_ferags.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_ferags.Image = CType(resources.GetObject("c_tool_ferags.Image"), System.Drawing.Image)
        Me.c_tool_ferags.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_ferags.Name = "c_tool_ferags"
        Me.c_tool_ferags.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_ferags.Text = "Aggiungi striscia ferri"
        '
        'c_tool_feragp
        '
        Me.c_tool_feragp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_feragp.Image = CType(resources.GetObject("c_tool_feragp.Image"), System.Drawing.Image)
        Me.c_tool_feragp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_feragp.Name = "c_tool_feragp"
        Me.c_tool_feragp.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_feragp.Text = "Aggiungi ferri polari"
        '
        'c_tool_fercop
        '
        Me.c_tool_fercop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_fercop.Image = CType(resources.GetObject("c_tool_fercop.Image"), System.Drawing.Image)
        Me.c_tool_fercop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_fercop.Name = "c_tool_fercop"
        Me.c_tool_fercop.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_fercop.Text = "Copia ferri"
        '
        'c_tool_fereli
        '
        Me.c_tool_fereli.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_fereli.Image = CType(resources.GetObject("c_tool_fereli.Image"), System.Drawing.Image)
        Me.c_tool_fereli.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_fereli.Name = "c_tool_fereli"
        Me.c_tool_fereli.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_fereli.Text = "Elimina ferri"
        '
        'ToolStripSeparator14
        '
        ToolStripSeparator14.Name = "ToolStripSeparator14"
        ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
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
        ToolStripSeparator6.Name = "ToolStripSeparator6"
        ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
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
        Me.c_tool_inp.TabIndex = 2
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
        'c_aprifile
        '
        Me.c_aprifile.FileName = "OpenFileDialog1"
        '
        'FormSezioni
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(984, 696)
        Me.Controls.Add(ToolStripContainer1)
        Me.KeyPreview = True
        Me.Name = "FormSezioni"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Sezioni"
        Me.c_splcon0.Panel1.ResumeLayout(False)
        Me.c_splcon0.Panel2.ResumeLayout(False)
        CType(Me.c_splcon0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splcon0.ResumeLayout(False)
        Me.c_splcon2.Panel1.ResumeLayout(False)
        Me.c_splcon2.Panel1.PerformLayout()
        Me.c_splcon2.Panel2.ResumeLayout(False)
        CType(Me.c_splcon2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splcon2.ResumeLayout(False)
        Me.c_splcon3.Panel1.ResumeLayout(False)
        Me.c_splcon3.Panel2.ResumeLayout(False)
        CType(Me.c_splcon3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splcon3.ResumeLayout(False)
        Me.c_splcon1.Panel1.ResumeLayout(False)
        Me.c_splcon1.Panel2.ResumeLayout(False)
        CType(Me.c_splcon1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splcon1.ResumeLayout(False)
        Me.c_tab.ResumeLayout(False)
        Me.c_tab_circ.ResumeLayout(False)
        Me.c_tab_circ.PerformLayout()
        Me.c_tab_rett.ResumeLayout(False)
        Me.c_tab_rett.PerformLayout()
        Me.c_tab_tsi.ResumeLayout(False)
        Me.c_tab_tsi.PerformLayout()
        Me.c_tab_isi.ResumeLayout(False)
        Me.c_tab_isi.PerformLayout()
        Me.c_tab_poli.ResumeLayout(False)
        Me.c_tab_poli.PerformLayout()
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_cmcad.ResumeLayout(False)
        Me.c_cmcad.PerformLayout()
        Me.c_gb_fer.ResumeLayout(False)
        ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        ToolStripContainer1.ContentPanel.ResumeLayout(False)
        ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        ToolStripContainer1.TopToolStripPanel.PerformLayout()
        ToolStripContainer1.ResumeLayout(False)
        ToolStripContainer1.PerformLayout()
        Me.c_status.ResumeLayout(False)
        Me.c_status.PerformLayout()
        Me.c_menu.ResumeLayout(False)
        Me.c_menu.PerformLayout()
        Me.c_tool.ResumeLayout(False)
        Me.c_tool.PerformLayout()
        Me.c_tool_inp.ResumeLayout(False)
        Me.c_tool_inp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents c_splcon0 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_splcon2 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_bt_svu As System.Windows.Forms.Button
    Friend WithEvents c_bt_dup As System.Windows.Forms.Button
    Friend WithEvents c_bt_eli As System.Windows.Forms.Button
    Friend WithEvents c_bt_agg As System.Windows.Forms.Button
    Friend WithEvents c_splcon3 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_splcon1 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_tab_circ As System.Windows.Forms.TabPage
    Friend WithEvents c_img_circ As OmniaIS.CtrPanMappaImmagine
    Friend WithEvents c_tab_rett As System.Windows.Forms.TabPage
    Friend WithEvents c_img_rett As OmniaIS.CtrPanMappaImmagine
    Friend WithEvents c_tab_tsi As System.Windows.Forms.TabPage
    Friend WithEvents c_img_tsi As OmniaIS.CtrPanMappaImmagine
    Friend WithEvents c_tab_isi As System.Windows.Forms.TabPage
    Friend WithEvents c_img_isi As OmniaIS.CtrPanMappaImmagine
    Friend WithEvents c_bwy_sug As System.Windows.Forms.Button
    Friend WithEvents c_bwz_sug As System.Windows.Forms.Button
    Friend WithEvents c_poli_ver_eli As System.Windows.Forms.Button
    Friend WithEvents c_poli_ver_agg As System.Windows.Forms.Button
    Friend WithEvents c_poli_con_eli As System.Windows.Forms.Button
    Friend WithEvents c_poli_con_agg As System.Windows.Forms.Button
    Friend WithEvents c_cmcad As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents c_cmcad_ott As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_cmcad_rid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_cmcad_zoomin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_cmcad_zoomout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_cmcad_tra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_gb_fer As System.Windows.Forms.GroupBox
    Friend WithEvents c_fer_svu As System.Windows.Forms.Button
    Friend WithEvents c_fer_eli As System.Windows.Forms.Button
    Friend WithEvents c_fer_agg As System.Windows.Forms.Button
    Friend WithEvents c_status As System.Windows.Forms.StatusStrip
    Friend WithEvents c_status_txt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_cmdtitolo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_cmdtesto As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_xy As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_menu As System.Windows.Forms.MenuStrip
    Friend WithEvents m_stru As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_calcola As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_cmdannult As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_cmdanntut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_esci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sez As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sez_allsup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sez_allinf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sez_trasez As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sez_orisez As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sez_cenbar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sez_elidop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sez_elinut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_sez_dxfin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_fer_feragg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_fer_ferags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_fer_feragp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_fer_fercop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_fer_fereli As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool As System.Windows.Forms.ToolStrip
    Friend WithEvents c_tool_dxfin As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_allsup As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_allinf As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_trasez As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_orisez As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_cenbar As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_elidop As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_elinut As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_feragg As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_ferags As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_feragp As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_fercop As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_fereli As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_calcola As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_esci As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_inp As System.Windows.Forms.ToolStrip
    Friend WithEvents c_tool_inp_lab As System.Windows.Forms.ToolStripLabel
    Friend WithEvents c_tool_inp_txt As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents c_aprifile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents c_tip As System.Windows.Forms.ToolTip
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FerriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
End Class
