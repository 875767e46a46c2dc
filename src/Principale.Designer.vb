Partial Class Principale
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
    'Non modificarla mai nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principale))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Pali", 0, 1)
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Stratigrafie", 0, 1)
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Prove penetrometriche", 0, 1)
        Dim TreeNode98 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Indici", 0, 1)
        Dim TreeNode99 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nomi pali", 0, 1)
        Dim c_od_nod_pm_nndw As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nomi nodi DW", 0, 1)
        Dim TreeNode108 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Informazioni", 0, 1)
        Dim c_od_nod_pm_iii As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Interazione (indicativo)", 0, 1)
        Dim c_od_nod_pm_srl As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sistema di riferimento locale", 0, 1)
        Dim TreeNode1_Node1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Punti Maglia", 0, 1, New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode5, TreeNode98, TreeNode99, c_od_nod_pm_nndw, TreeNode108, c_od_nod_pm_iii, c_od_nod_pm_srl})
        Dim c_od_nod_eo_v As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vertici", 0, 1)
        Dim TreeNode230 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Forma libera", 0, 1, New System.Windows.Forms.TreeNode() {c_od_nod_eo_v})
        Dim c_od_nod_pas_ind As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Indici", 0, 1)
        Dim c_od_nod_pas_nom As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nomi", 0, 1)
        Dim c_od_nod_pas_nndw As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nomi nodi DW", 0, 1)
        Dim c_od_nod_pas As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Punti applicazione sollecitazioni", 0, 1, New System.Windows.Forms.TreeNode() {c_od_nod_pas_ind, c_od_nod_pas_nom, c_od_nod_pas_nndw})
        Dim c_od_nod_arm_esp As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Esplosi", 0, 1)
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Armature", 0, 1, New System.Windows.Forms.TreeNode() {c_od_nod_arm_esp})
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tensione verticale totale", 0, 1)
        Dim TreeNode117 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Pressione neutra", 0, 1)
        Dim TreeNode118 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Pressione verticale efficace", 0, 1)
        Dim TreeNode119 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Attrito laterale max. (compressione)", 0, 1)
        Dim TreeNode120 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Attrito laterale max. (trazione)", 0, 1)
        Dim TreeNode121 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Pressione laterale max.", 0, 1)
        Dim TreeNode122 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modulo di reazione orizzontale", 0, 1)
        Dim TreeNode49 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Liquefazione (rapporti)", 0, 1)
        Dim TreeNode50 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Liquefazione (fs)", 0, 1)
        Dim c_od_nod_geo As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Geotecnica", 0, 1, New System.Windows.Forms.TreeNode() {TreeNode13, TreeNode117, TreeNode118, TreeNode119, TreeNode120, TreeNode121, TreeNode122, TreeNode49, TreeNode50})
        Dim c_od_nod_sol_nz As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sforzo Normale (asse Z)", 0, 1)
        Dim c_od_nod_sol_nx As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Taglio (asse X)", 0, 1)
        Dim c_od_nod_sol_ny As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Taglio (asse Y)", 0, 1)
        Dim c_od_nod_sol_mx As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Momento Flettente (asse X)", 0, 1)
        Dim c_od_nod_sol_my As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Momento Flettente (asse Y)", 0, 1)
        Dim c_od_nod_sol_mz As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Momento Torcente (asse Z)", 0, 1)
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sollecitazioni", 0, 1, New System.Windows.Forms.TreeNode() {c_od_nod_sol_nz, c_od_nod_sol_nx, c_od_nod_sol_ny, c_od_nod_sol_mx, c_od_nod_sol_my, c_od_nod_sol_mz})
        Dim c_od_nod_mob_pt As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Punti", 0, 1)
        Dim TreeNode126 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mobilitazione", 0, 1, New System.Windows.Forms.TreeNode() {c_od_nod_mob_pt})
        Dim c_od_nod_int_pt As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Punti", 0, 1)
        Dim c_od_nod_int As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Interazione", 0, 1, New System.Windows.Forms.TreeNode() {c_od_nod_int_pt})
        Dim c_od_nod_ver_geo As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Verifiche GEO", 0, 1)
        Dim c_od_nod_ver_str_fs As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Fattore di sicurezza", 0, 1)
        Dim c_od_nod_ver_str_sd As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sollecitazione", 0, 1)
        Dim c_od_nod_ver_str_rd As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Resistenza", 0, 1)
        Dim c_od_nod_ver_str As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Verifiche STR", 0, 1, New System.Windows.Forms.TreeNode() {c_od_nod_ver_str_fs, c_od_nod_ver_str_sd, c_od_nod_ver_str_rd})
        Dim c_od_nod_ver As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Verifiche", 0, 1, New System.Windows.Forms.TreeNode() {c_od_nod_ver_geo, c_od_nod_ver_str})
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.c_status = New System.Windows.Forms.StatusStrip()
        Me.c_status_txt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtitolo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_cmdtesto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_status_xy = New System.Windows.Forms.ToolStripStatusLabel()
        Me.c_splcon0 = New System.Windows.Forms.SplitContainer()
        Me.c_splcon1 = New System.Windows.Forms.SplitContainer()
        Me.c_cad = New OmniaIS.CtrMiniCad()
        Me.c_cmcad = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.c_cmcad_mod = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_cmcad_mod_tpa = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_cmcad_mod_ist = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_cmcad_mod_scc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_cmcad_ott = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_cmcad_rid = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_cmcad_zoomin = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_cmcad_zoomout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_cmcad_tra = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_cmcad_gri = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_cmcad_grix = New System.Windows.Forms.ToolStripTextBox()
        Me.c_cmcad_griy = New System.Windows.Forms.ToolStripTextBox()
        Me.c_cmcad_grix0 = New System.Windows.Forms.ToolStripTextBox()
        Me.c_cmcad_griy0 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_cmcad_espjpg = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_cmcad_espdxf = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tab1 = New System.Windows.Forms.TabControl()
        Me.c_tab1_cad = New System.Windows.Forms.TabPage()
        Me.c_cad_det = New OmniaIS.CtrMiniCad()
        Me.c_tab1_rel = New System.Windows.Forms.TabPage()
        Me.c_web_det = New System.Windows.Forms.WebBrowser()
        Me.c_iml_tab1 = New System.Windows.Forms.ImageList(Me.components)
        Me.c_tablat = New System.Windows.Forms.TabControl()
        Me.c_tablat_gra = New System.Windows.Forms.TabPage()
        Me.c_pancol_gra = New OmniaIS.CtrPanColonna()
        Me.c_ten0_gra = New OmniaIS.CtrPanTendina()
        Me.c_pan0_gra = New System.Windows.Forms.Panel()
        Me.c_od_alb = New System.Windows.Forms.TreeView()
        Me.c_iml_alb = New System.Windows.Forms.ImageList(Me.components)
        Me.c_ten1_gra = New OmniaIS.CtrPanTendina()
        Me.c_pan1_gra = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.c_od_scco_dl = New System.Windows.Forms.CheckBox()
        Me.c_od_scco = New System.Windows.Forms.ComboBox()
        Me.c_ten2_gra = New OmniaIS.CtrPanTendina()
        Me.c_pan2_gra = New System.Windows.Forms.Panel()
        Me.c_od_csld = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.c_od_vdoa = New System.Windows.Forms.CheckBox()
        Me.c_od_fslim = New System.Windows.Forms.ComboBox()
        Me.c_od_cst = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_od_pig_dic = New System.Windows.Forms.Button()
        Me.c_od_alb_pal = New System.Windows.Forms.Button()
        Me.c_od_pig_dsp = New System.Windows.Forms.Button()
        Me.c_od_alb_mob = New System.Windows.Forms.Button()
        Me.c_od_pig_aum = New System.Windows.Forms.Button()
        Me.c_od_alb_arm = New System.Windows.Forms.Button()
        Me.c_od_pig_dim = New System.Windows.Forms.Button()
        Me.c_od_alb_sol = New System.Windows.Forms.Button()
        Me.c_od_alb_geo = New System.Windows.Forms.Button()
        Me.c_od_alb_ver_fs = New System.Windows.Forms.Button()
        Me.c_od_alb_ver = New System.Windows.Forms.Button()
        Me.c_tablat_geo = New System.Windows.Forms.TabPage()
        Me.c_pancol_geo = New OmniaIS.CtrPanColonna()
        Me.c_ten0_geo = New OmniaIS.CtrPanTendina()
        Me.c_pan0_geo = New System.Windows.Forms.Panel()
        Me.c_pma_svu = New System.Windows.Forms.Button()
        Me.c_pma = New OmniaIS.CtrGriStringhe()
        Me.c_pma_agg = New System.Windows.Forms.Button()
        Me.c_pma_eli = New System.Windows.Forms.Button()
        Me.c_ten1_geo = New OmniaIS.CtrPanTendina()
        Me.c_pan1_geo = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.c_eos_fmag = New OmniaIS.CtrNumero()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_eos_hmag = New OmniaIS.CtrNumero()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c_eos_hstr = New OmniaIS.CtrNumero()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.c_eosver_svu = New System.Windows.Forms.Button()
        Me.c_eos_zppo = New OmniaIS.CtrNumero()
        Me.c_eosver_eli = New System.Windows.Forms.Button()
        Me.c_eosver = New OmniaIS.CtrGriStringhe()
        Me.c_eosver_agg = New System.Windows.Forms.Button()
        Me.c_ten2_geo = New OmniaIS.CtrPanTendina()
        Me.c_pan2_geo = New System.Windows.Forms.Panel()
        Me.c_eospas_svu = New System.Windows.Forms.Button()
        Me.c_eospas_eli = New System.Windows.Forms.Button()
        Me.c_eospas = New OmniaIS.CtrGriStringhe()
        Me.c_eospas_agg = New System.Windows.Forms.Button()
        Me.c_tablat_car = New System.Windows.Forms.TabPage()
        Me.c_pancol_car = New OmniaIS.CtrPanColonna()
        Me.c_ten0_car = New OmniaIS.CtrPanTendina()
        Me.c_pan0_car = New System.Windows.Forms.Panel()
        Me.c_orso_eo = New System.Windows.Forms.RadioButton()
        Me.c_orso_pm = New System.Windows.Forms.RadioButton()
        Me.c_ten1_car = New OmniaIS.CtrPanTendina()
        Me.c_pan1_car = New System.Windows.Forms.Panel()
        Me.c_car_appl = New OmniaIS.CtrGriStringhe()
        Me.c_ten2_car = New OmniaIS.CtrPanTendina()
        Me.c_pan2_car = New System.Windows.Forms.Panel()
        Me.c_car_calc = New OmniaIS.CtrGriStringhe()
        Me.c_iml_tablat = New System.Windows.Forms.ImageList(Me.components)
        Me.c_menu = New System.Windows.Forms.MenuStrip()
        Me.m_file = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_file_nuovo = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_file_apri = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_file_salva = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_file_salvacn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_file_aggsol = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_file_esci = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_tpa = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_sez = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_dati_norm = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_mat = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_cas = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_dati_liq = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_ici = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_cpu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_dati_tte = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_str = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_pro = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_pro_spt = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_pro_cpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_cpo = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_cpo_qb = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_cpo_qs = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_cpo_ra = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_dati_cpo_scpr = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_rtr = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_rtr_tr = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_rtr_ks = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_dati_rtr_scpr = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_dati_ass = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_ass_pes = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_ass_pro = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_dati_ass_scc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_dati_ass_wizmet = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_calc = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_calc_calcolageo = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_calc_calcola = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_file_crearelcal = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_file_crearel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_calc_porsin = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_macro = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_macro_impdxf = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_macro_ottmis = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_cmdannult = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_cmdanntut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_stru_discalpm = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_discalpol = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_stru_opz = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_opzrel = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_stru_opzcal = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_info = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_info_manu = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_info_tuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.m_info_ifas = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_info_cont = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool = New System.Windows.Forms.ToolStrip()
        Me.c_tool_nuovo = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_apri = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_salva = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_stampa = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_taglia = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_copia = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_incolla = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_tpa = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_sez = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_norm = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_mat = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_cas = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_tte = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_str = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_spt = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_cpt = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_cpo = New System.Windows.Forms.ToolStripSplitButton()
        Me.c_tool_cpo_qb = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_cpo_qs = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_cpo_ra = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_cpo_scpr = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_rtr = New System.Windows.Forms.ToolStripSplitButton()
        Me.c_tool_rtr_tr = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_rtr_ks = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_rtr_scpr = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_ass = New System.Windows.Forms.ToolStripSplitButton()
        Me.c_tool_ass_pes = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_ass_pro = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_ass_scc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_ass_wizmet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_calcola = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.c_tool_wnd = New System.Windows.Forms.ToolStripSplitButton()
        Me.c_tool_wnd_or = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_wnd_ve = New System.Windows.Forms.ToolStripMenuItem()
        Me.c_tool_info = New System.Windows.Forms.ToolStripButton()
        Me.c_tool_inp = New System.Windows.Forms.ToolStrip()
        Me.c_tool_inp_lab = New System.Windows.Forms.ToolStripLabel()
        Me.c_tool_inp_txt = New System.Windows.Forms.ToolStripTextBox()
        Me.c_tool_dis = New System.Windows.Forms.ToolStrip()
        Me.c_tool_dis_lab = New System.Windows.Forms.ToolStripLabel()
        Me.c_tool_dis_pma = New System.Windows.Forms.ToolStripComboBox()
        Me.c_tool_dis_cas = New System.Windows.Forms.ToolStripComboBox()
        Me.c_tool_dis_ses = New System.Windows.Forms.ToolStripComboBox()
        Me.c_iml_tab0 = New System.Windows.Forms.ImageList(Me.components)
        Me.c_aprifile = New System.Windows.Forms.OpenFileDialog()
        Me.c_salvafile = New System.Windows.Forms.SaveFileDialog()
        Me.c_msg_box = New OmniaIS.AppMsgMessageBox(Me.components)
        Me.c_tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.c_cmd_coda = New OmniaIS.AppCodaComandi(Me.components)
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.c_status.SuspendLayout()
        CType(Me.c_splcon0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splcon0.Panel1.SuspendLayout()
        Me.c_splcon0.Panel2.SuspendLayout()
        Me.c_splcon0.SuspendLayout()
        CType(Me.c_splcon1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splcon1.Panel1.SuspendLayout()
        Me.c_splcon1.Panel2.SuspendLayout()
        Me.c_splcon1.SuspendLayout()
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_cmcad.SuspendLayout()
        Me.c_tab1.SuspendLayout()
        Me.c_tab1_cad.SuspendLayout()
        CType(Me.c_cad_det, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_tab1_rel.SuspendLayout()
        Me.c_tablat.SuspendLayout()
        Me.c_tablat_gra.SuspendLayout()
        Me.c_pancol_gra.SuspendLayout()
        Me.c_ten0_gra.SuspendLayout()
        Me.c_pan0_gra.SuspendLayout()
        Me.c_ten1_gra.SuspendLayout()
        Me.c_pan1_gra.SuspendLayout()
        Me.c_ten2_gra.SuspendLayout()
        Me.c_pan2_gra.SuspendLayout()
        CType(Me.c_od_csld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_od_cst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_tablat_geo.SuspendLayout()
        Me.c_pancol_geo.SuspendLayout()
        Me.c_ten0_geo.SuspendLayout()
        Me.c_pan0_geo.SuspendLayout()
        Me.c_ten1_geo.SuspendLayout()
        Me.c_pan1_geo.SuspendLayout()
        Me.c_ten2_geo.SuspendLayout()
        Me.c_pan2_geo.SuspendLayout()
        Me.c_tablat_car.SuspendLayout()
        Me.c_pancol_car.SuspendLayout()
        Me.c_ten0_car.SuspendLayout()
        Me.c_pan0_car.SuspendLayout()
        Me.c_ten1_car.SuspendLayout()
        Me.c_pan1_car.SuspendLayout()
        Me.c_ten2_car.SuspendLayout()
        Me.c_pan2_car.SuspendLayout()
        Me.c_menu.SuspendLayout()
        Me.c_tool.SuspendLayout()
        Me.c_tool_inp.SuspendLayout()
        Me.c_tool_dis.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1142, 775)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1142, 896)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_menu)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_tool)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_tool_inp)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.c_tool_dis)
        '
        'c_status
        '
        Me.c_status.Dock = System.Windows.Forms.DockStyle.None
        Me.c_status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_status_txt, Me.c_status_cmdtitolo, Me.c_status_cmdtesto, Me.c_status_xy})
        Me.c_status.Location = New System.Drawing.Point(0, 0)
        Me.c_status.Name = "c_status"
        Me.c_status.Size = New System.Drawing.Size(1142, 22)
        Me.c_status.TabIndex = 1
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
        Me.c_splcon0.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.c_splcon0.Location = New System.Drawing.Point(0, 0)
        Me.c_splcon0.Name = "c_splcon0"
        '
        'c_splcon0.Panel1
        '
        Me.c_splcon0.Panel1.Controls.Add(Me.c_splcon1)
        '
        'c_splcon0.Panel2
        '
        Me.c_splcon0.Panel2.Controls.Add(Me.c_tablat)
        Me.c_splcon0.Size = New System.Drawing.Size(1142, 775)
        Me.c_splcon0.SplitterDistance = 786
        Me.c_splcon0.TabIndex = 0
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
        Me.c_splcon1.Panel2.Controls.Add(Me.c_tab1)
        Me.c_splcon1.Size = New System.Drawing.Size(786, 775)
        Me.c_splcon1.SplitterDistance = 520
        Me.c_splcon1.TabIndex = 4
        '
        'c_cad
        '
        Me.c_cad.AllowDrop = True
        Me.c_cad.BackColor = System.Drawing.SystemColors.Window
        Me.c_cad.CadMarginiColoreSfondo = System.Drawing.Color.BurlyWood
        Me.c_cad.CadMarginiDisegnoPixel = 8
        Me.c_cad.CadMarginiPixel = 12
        Me.c_cad.CadMarginiTestoPixel = 10
        Me.c_cad.CadModoMargini = OmniaIS.CtrMiniCad.ModoMargini.Per_finestra
        Me.c_cad.CadNodiAttivi = True
        Me.c_cad.CadNodiDistanza = 15
        Me.c_cad.CadSoloLimitiTZ = False
        Me.c_cad.CadTrappolaAttiva = True
        Me.c_cad.CadTrappolaDistanza = 15
        Me.c_cad.ContextMenuStrip = Me.c_cmcad
        Me.c_cad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_cad.Location = New System.Drawing.Point(0, 0)
        Me.c_cad.Name = "c_cad"
        Me.c_cad.Size = New System.Drawing.Size(520, 775)
        Me.c_cad.TabIndex = 2
        '
        'c_cmcad
        '
        Me.c_cmcad.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_cmcad_mod, Me.ToolStripSeparator27, Me.c_cmcad_ott, Me.c_cmcad_rid, Me.ToolStripSeparator4, Me.c_cmcad_zoomin, Me.c_cmcad_zoomout, Me.ToolStripSeparator5, Me.c_cmcad_tra, Me.ToolStripSeparator3, Me.c_cmcad_gri, Me.c_cmcad_grix, Me.c_cmcad_griy, Me.c_cmcad_grix0, Me.c_cmcad_griy0, Me.ToolStripSeparator18, Me.c_cmcad_espjpg, Me.c_cmcad_espdxf})
        Me.c_cmcad.Name = "m_cm"
        Me.c_cmcad.Size = New System.Drawing.Size(170, 354)
        '
        'c_cmcad_mod
        '
        Me.c_cmcad_mod.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_cmcad_mod_tpa, Me.c_cmcad_mod_ist, Me.c_cmcad_mod_scc})
        Me.c_cmcad_mod.Image = CType(resources.GetObject("c_cmcad_mod.Image"), System.Drawing.Image)
        Me.c_cmcad_mod.Name = "c_cmcad_mod"
        Me.c_cmcad_mod.Size = New System.Drawing.Size(169, 22)
        Me.c_cmcad_mod.Text = "Assegna"
        '
        'c_cmcad_mod_tpa
        '
        Me.c_cmcad_mod_tpa.Image = CType(resources.GetObject("c_cmcad_mod_tpa.Image"), System.Drawing.Image)
        Me.c_cmcad_mod_tpa.Name = "c_cmcad_mod_tpa"
        Me.c_cmcad_mod_tpa.Size = New System.Drawing.Size(166, 22)
        Me.c_cmcad_mod_tpa.Text = "Tipo di palo"
        '
        'c_cmcad_mod_ist
        '
        Me.c_cmcad_mod_ist.Image = CType(resources.GetObject("c_cmcad_mod_ist.Image"), System.Drawing.Image)
        Me.c_cmcad_mod_ist.Name = "c_cmcad_mod_ist"
        Me.c_cmcad_mod_ist.Size = New System.Drawing.Size(166, 22)
        Me.c_cmcad_mod_ist.Text = "Stratigrafia"
        '
        'c_cmcad_mod_scc
        '
        Me.c_cmcad_mod_scc.Image = CType(resources.GetObject("c_cmcad_mod_scc.Image"), System.Drawing.Image)
        Me.c_cmcad_mod_scc.Name = "c_cmcad_mod_scc"
        Me.c_cmcad_mod_scc.Size = New System.Drawing.Size(166, 22)
        Me.c_cmcad_mod_scc.Text = "Schede di calcolo"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(166, 6)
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(166, 6)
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(166, 6)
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
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(166, 6)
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
        'c_tab1
        '
        Me.c_tab1.Controls.Add(Me.c_tab1_cad)
        Me.c_tab1.Controls.Add(Me.c_tab1_rel)
        Me.c_tab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_tab1.ImageList = Me.c_iml_tab1
        Me.c_tab1.Location = New System.Drawing.Point(0, 0)
        Me.c_tab1.Name = "c_tab1"
        Me.c_tab1.SelectedIndex = 0
        Me.c_tab1.Size = New System.Drawing.Size(262, 775)
        Me.c_tab1.TabIndex = 0
        '
        'c_tab1_cad
        '
        Me.c_tab1_cad.Controls.Add(Me.c_cad_det)
        Me.c_tab1_cad.ImageIndex = 0
        Me.c_tab1_cad.Location = New System.Drawing.Point(4, 23)
        Me.c_tab1_cad.Name = "c_tab1_cad"
        Me.c_tab1_cad.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab1_cad.Size = New System.Drawing.Size(254, 748)
        Me.c_tab1_cad.TabIndex = 0
        Me.c_tab1_cad.Text = "Dettaglio"
        Me.c_tab1_cad.UseVisualStyleBackColor = True
        '
        'c_cad_det
        '
        Me.c_cad_det.BackColor = System.Drawing.SystemColors.Window
        Me.c_cad_det.CadMarginiColoreSfondo = System.Drawing.Color.BurlyWood
        Me.c_cad_det.CadMarginiDisegnoPixel = 8
        Me.c_cad_det.CadMarginiPixel = 12
        Me.c_cad_det.CadMarginiTestoPixel = 10
        Me.c_cad_det.CadModoMargini = OmniaIS.CtrMiniCad.ModoMargini.Per_finestra
        Me.c_cad_det.CadNodiAttivi = True
        Me.c_cad_det.CadNodiDistanza = 15
        Me.c_cad_det.CadSoloLimitiTZ = False
        Me.c_cad_det.CadTrappolaAttiva = True
        Me.c_cad_det.CadTrappolaDistanza = 15
        Me.c_cad_det.ContextMenuStrip = Me.c_cmcad
        Me.c_cad_det.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_cad_det.Location = New System.Drawing.Point(3, 3)
        Me.c_cad_det.Name = "c_cad_det"
        Me.c_cad_det.Size = New System.Drawing.Size(248, 742)
        Me.c_cad_det.TabIndex = 3
        '
        'c_tab1_rel
        '
        Me.c_tab1_rel.Controls.Add(Me.c_web_det)
        Me.c_tab1_rel.ImageIndex = 1
        Me.c_tab1_rel.Location = New System.Drawing.Point(4, 23)
        Me.c_tab1_rel.Name = "c_tab1_rel"
        Me.c_tab1_rel.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab1_rel.Size = New System.Drawing.Size(254, 748)
        Me.c_tab1_rel.TabIndex = 1
        Me.c_tab1_rel.Text = "Verifiche"
        Me.c_tab1_rel.UseVisualStyleBackColor = True
        '
        'c_web_det
        '
        Me.c_web_det.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_web_det.Location = New System.Drawing.Point(3, 3)
        Me.c_web_det.MinimumSize = New System.Drawing.Size(20, 20)
        Me.c_web_det.Name = "c_web_det"
        Me.c_web_det.Size = New System.Drawing.Size(248, 742)
        Me.c_web_det.TabIndex = 0
        '
        'c_iml_tab1
        '
        Me.c_iml_tab1.ImageStream = CType(resources.GetObject("c_iml_tab1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.c_iml_tab1.TransparentColor = System.Drawing.Color.Transparent
        Me.c_iml_tab1.Images.SetKeyName(0, "selection_view.png")
        Me.c_iml_tab1.Images.SetKeyName(1, "table_sql_check.png")
        '
        'c_tablat
        '
        Me.c_tablat.Controls.Add(Me.c_tablat_gra)
        Me.c_tablat.Controls.Add(Me.c_tablat_geo)
        Me.c_tablat.Controls.Add(Me.c_tablat_car)
        Me.c_tablat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_tablat.ImageList = Me.c_iml_tablat
        Me.c_tablat.Location = New System.Drawing.Point(0, 0)
        Me.c_tablat.Name = "c_tablat"
        Me.c_tablat.SelectedIndex = 0
        Me.c_tablat.Size = New System.Drawing.Size(352, 775)
        Me.c_tablat.TabIndex = 0
        '
        'c_tablat_gra
        '
        Me.c_tablat_gra.Controls.Add(Me.c_pancol_gra)
        Me.c_tablat_gra.ImageIndex = 0
        Me.c_tablat_gra.Location = New System.Drawing.Point(4, 23)
        Me.c_tablat_gra.Name = "c_tablat_gra"
        Me.c_tablat_gra.Size = New System.Drawing.Size(344, 748)
        Me.c_tablat_gra.TabIndex = 2
        Me.c_tablat_gra.Text = "Grafica"
        Me.c_tablat_gra.UseVisualStyleBackColor = True
        '
        'c_pancol_gra
        '
        Me.c_pancol_gra.AutoSize = True
        Me.c_pancol_gra.Controls.Add(Me.c_ten0_gra)
        Me.c_pancol_gra.Controls.Add(Me.c_ten1_gra)
        Me.c_pancol_gra.Controls.Add(Me.c_ten2_gra)
        Me.c_pancol_gra.Location = New System.Drawing.Point(3, 3)
        Me.c_pancol_gra.Name = "c_pancol_gra"
        Me.c_pancol_gra.Size = New System.Drawing.Size(338, 730)
        Me.c_pancol_gra.TabIndex = 2
        '
        'c_ten0_gra
        '
        Me.c_ten0_gra.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ten0_gra.Controls.Add(Me.c_pan0_gra)
        Me.c_ten0_gra.Location = New System.Drawing.Point(3, 3)
        Me.c_ten0_gra.Name = "c_ten0_gra"
        Me.c_ten0_gra.PanAllineamentoTitolo = System.Drawing.ContentAlignment.MiddleCenter
        Me.c_ten0_gra.PanAttivaPassoAltezza = True
        Me.c_ten0_gra.PanColoreSfondoTitolo0 = System.Drawing.Color.BurlyWood
        Me.c_ten0_gra.PanColoreSfondoTitolo1 = System.Drawing.Color.White
        Me.c_ten0_gra.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_ten0_gra.PanImmagine = CType(resources.GetObject("c_ten0_gra.PanImmagine"), System.Drawing.Image)
        Me.c_ten0_gra.PanTitolo = "Opzioni disegno"
        Me.c_ten0_gra.Size = New System.Drawing.Size(332, 445)
        Me.c_ten0_gra.TabIndex = 5
        '
        'c_pan0_gra
        '
        Me.c_pan0_gra.Controls.Add(Me.c_od_alb)
        Me.c_pan0_gra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan0_gra.Location = New System.Drawing.Point(0, 20)
        Me.c_pan0_gra.Name = "c_pan0_gra"
        Me.c_pan0_gra.Size = New System.Drawing.Size(332, 425)
        Me.c_pan0_gra.TabIndex = 0
        '
        'c_od_alb
        '
        Me.c_od_alb.CheckBoxes = True
        Me.c_od_alb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_od_alb.ImageIndex = 0
        Me.c_od_alb.ImageList = Me.c_iml_alb
        Me.c_od_alb.Location = New System.Drawing.Point(0, 0)
        Me.c_od_alb.Name = "c_od_alb"
        TreeNode1.Checked = True
        TreeNode1.ImageIndex = 0
        TreeNode1.Name = "c_od_nod_pm_pal"
        TreeNode1.SelectedImageIndex = 1
        TreeNode1.Text = "Pali"
        TreeNode2.Checked = True
        TreeNode2.ImageIndex = 0
        TreeNode2.Name = "c_od_nod_pm_ter"
        TreeNode2.SelectedImageIndex = 1
        TreeNode2.Text = "Stratigrafie"
        TreeNode5.Checked = True
        TreeNode5.ImageIndex = 0
        TreeNode5.Name = "c_od_nod_pm_ppe"
        TreeNode5.SelectedImageIndex = 1
        TreeNode5.Text = "Prove penetrometriche"
        TreeNode98.Checked = True
        TreeNode98.ImageIndex = 0
        TreeNode98.Name = "c_od_nod_pm_ind"
        TreeNode98.SelectedImageIndex = 1
        TreeNode98.StateImageKey = "(nessuno)"
        TreeNode98.Text = "Indici"
        TreeNode99.Checked = True
        TreeNode99.ImageIndex = 0
        TreeNode99.Name = "c_od_nod_pm_nom"
        TreeNode99.SelectedImageIndex = 1
        TreeNode99.Text = "Nomi pali"
        c_od_nod_pm_nndw.ImageIndex = 0
        c_od_nod_pm_nndw.Name = "c_od_nod_pm_nndw"
        c_od_nod_pm_nndw.SelectedImageIndex = 1
        c_od_nod_pm_nndw.Text = "Nomi nodi DW"
        TreeNode108.Checked = True
        TreeNode108.ImageIndex = 0
        TreeNode108.Name = "c_od_nod_pm_ie"
        TreeNode108.SelectedImageIndex = 1
        TreeNode108.Text = "Informazioni"
        c_od_nod_pm_iii.ImageIndex = 0
        c_od_nod_pm_iii.Name = "c_od_nod_pm_iii"
        c_od_nod_pm_iii.SelectedImageIndex = 1
        c_od_nod_pm_iii.Text = "Interazione (indicativo)"
        c_od_nod_pm_srl.ImageIndex = 0
        c_od_nod_pm_srl.Name = "c_od_nod_pm_srl"
        c_od_nod_pm_srl.SelectedImageIndex = 1
        c_od_nod_pm_srl.Text = "Sistema di riferimento locale"
        TreeNode1_Node1.Checked = True
        TreeNode1_Node1.ImageIndex = 0
        TreeNode1_Node1.Name = "c_od_nod_pm"
        TreeNode1_Node1.SelectedImageIndex = 1
        TreeNode1_Node1.StateImageKey = "(nessuno)"
        TreeNode1_Node1.Text = "Punti Maglia"
        c_od_nod_eo_v.Checked = True
        c_od_nod_eo_v.ImageIndex = 0
        c_od_nod_eo_v.Name = "c_od_nod_eo_v"
        c_od_nod_eo_v.SelectedImageIndex = 1
        c_od_nod_eo_v.Text = "Vertici"
        TreeNode230.Checked = True
        TreeNode230.ImageIndex = 0
        TreeNode230.Name = "c_od_nod_eo"
        TreeNode230.SelectedImageIndex = 1
        TreeNode230.Text = "Forma libera"
        c_od_nod_pas_ind.Checked = True
        c_od_nod_pas_ind.ImageIndex = 0
        c_od_nod_pas_ind.Name = "c_od_nod_pas_ind"
        c_od_nod_pas_ind.SelectedImageIndex = 1
        c_od_nod_pas_ind.Text = "Indici"
        c_od_nod_pas_nom.Checked = True
        c_od_nod_pas_nom.ImageIndex = 0
        c_od_nod_pas_nom.Name = "c_od_nod_pas_nom"
        c_od_nod_pas_nom.SelectedImageIndex = 1
        c_od_nod_pas_nom.Text = "Nomi"
        c_od_nod_pas_nndw.ImageIndex = 0
        c_od_nod_pas_nndw.Name = "c_od_nod_pas_nndw"
        c_od_nod_pas_nndw.SelectedImageIndex = 1
        c_od_nod_pas_nndw.Text = "Nomi nodi DW"
        c_od_nod_pas.Checked = True
        c_od_nod_pas.ImageIndex = 0
        c_od_nod_pas.Name = "c_od_nod_pas"
        c_od_nod_pas.SelectedImageIndex = 1
        c_od_nod_pas.Text = "Punti applicazione sollecitazioni"
        c_od_nod_arm_esp.Checked = True
        c_od_nod_arm_esp.ImageIndex = 0
        c_od_nod_arm_esp.Name = "c_od_nod_arm_esp"
        c_od_nod_arm_esp.SelectedImageIndex = 1
        c_od_nod_arm_esp.Text = "Esplosi"
        TreeNode4.ImageIndex = 0
        TreeNode4.Name = "c_od_nod_arm"
        TreeNode4.SelectedImageIndex = 1
        TreeNode4.Text = "Armature"
        TreeNode13.Checked = True
        TreeNode13.ImageIndex = 0
        TreeNode13.Name = "c_od_nod_geo_sigvt"
        TreeNode13.SelectedImageIndex = 1
        TreeNode13.Text = "Tensione verticale totale"
        TreeNode117.Checked = True
        TreeNode117.ImageIndex = 0
        TreeNode117.Name = "c_od_nod_geo_pn"
        TreeNode117.SelectedImageIndex = 1
        TreeNode117.Text = "Pressione neutra"
        TreeNode118.Checked = True
        TreeNode118.ImageIndex = 0
        TreeNode118.Name = "c_od_nod_geo_sigv1"
        TreeNode118.SelectedImageIndex = 1
        TreeNode118.Text = "Pressione verticale efficace"
        TreeNode119.Checked = True
        TreeNode119.ImageIndex = 0
        TreeNode119.Name = "c_od_nod_geo_qsc"
        TreeNode119.SelectedImageIndex = 1
        TreeNode119.Text = "Attrito laterale max. (compressione)"
        TreeNode120.Checked = True
        TreeNode120.ImageIndex = 0
        TreeNode120.Name = "c_od_nod_geo_qst"
        TreeNode120.SelectedImageIndex = 1
        TreeNode120.Text = "Attrito laterale max. (trazione)"
        TreeNode121.ImageIndex = 0
        TreeNode121.Name = "c_od_nod_geo_plo"
        TreeNode121.SelectedImageIndex = 1
        TreeNode121.Text = "Pressione laterale max."
        TreeNode122.ImageIndex = 0
        TreeNode122.Name = "c_od_nod_geo_kso"
        TreeNode122.SelectedImageIndex = 1
        TreeNode122.Text = "Modulo di reazione orizzontale"
        TreeNode49.ImageIndex = 0
        TreeNode49.Name = "c_od_nod_geo_liq_rap"
        TreeNode49.SelectedImageIndex = 1
        TreeNode49.Text = "Liquefazione (rapporti)"
        TreeNode50.Checked = True
        TreeNode50.ImageIndex = 0
        TreeNode50.Name = "c_od_nod_geo_liq_fs"
        TreeNode50.SelectedImageIndex = 1
        TreeNode50.Text = "Liquefazione (fs)"
        c_od_nod_geo.ImageIndex = 0
        c_od_nod_geo.Name = "c_od_nod_geo"
        c_od_nod_geo.SelectedImageIndex = 1
        c_od_nod_geo.Text = "Geotecnica"
        c_od_nod_sol_nz.Checked = True
        c_od_nod_sol_nz.ImageIndex = 0
        c_od_nod_sol_nz.Name = "c_od_nod_sol_nz"
        c_od_nod_sol_nz.SelectedImageIndex = 1
        c_od_nod_sol_nz.Text = "Sforzo Normale (asse Z)"
        c_od_nod_sol_nx.Checked = True
        c_od_nod_sol_nx.ImageIndex = 0
        c_od_nod_sol_nx.Name = "c_od_nod_sol_nx"
        c_od_nod_sol_nx.SelectedImageIndex = 1
        c_od_nod_sol_nx.Text = "Taglio (asse X)"
        c_od_nod_sol_ny.Checked = True
        c_od_nod_sol_ny.ImageIndex = 0
        c_od_nod_sol_ny.Name = "c_od_nod_sol_ny"
        c_od_nod_sol_ny.SelectedImageIndex = 1
        c_od_nod_sol_ny.Text = "Taglio (asse Y)"
        c_od_nod_sol_mx.Checked = True
        c_od_nod_sol_mx.ImageIndex = 0
        c_od_nod_sol_mx.Name = "c_od_nod_sol_mx"
        c_od_nod_sol_mx.SelectedImageIndex = 1
        c_od_nod_sol_mx.Text = "Momento Flettente (asse X)"
        c_od_nod_sol_my.Checked = True
        c_od_nod_sol_my.ImageIndex = 0
        c_od_nod_sol_my.Name = "c_od_nod_sol_my"
        c_od_nod_sol_my.SelectedImageIndex = 1
        c_od_nod_sol_my.Text = "Momento Flettente (asse Y)"
        c_od_nod_sol_mz.ImageIndex = 0
        c_od_nod_sol_mz.Name = "c_od_nod_sol_mz"
        c_od_nod_sol_mz.SelectedImageIndex = 1
        c_od_nod_sol_mz.Text = "Momento Torcente (asse Z)"
        TreeNode12.Checked = True
        TreeNode12.ImageIndex = 0
        TreeNode12.Name = "c_od_nod_sol"
        TreeNode12.SelectedImageIndex = 1
        TreeNode12.Text = "Sollecitazioni"
        c_od_nod_mob_pt.Checked = True
        c_od_nod_mob_pt.ImageIndex = 0
        c_od_nod_mob_pt.Name = "c_od_nod_mob_pt"
        c_od_nod_mob_pt.SelectedImageIndex = 1
        c_od_nod_mob_pt.Text = "Punti"
        TreeNode126.ImageIndex = 0
        TreeNode126.Name = "c_od_nod_mob"
        TreeNode126.SelectedImageIndex = 1
        TreeNode126.Text = "Mobilitazione"
        c_od_nod_int_pt.Checked = True
        c_od_nod_int_pt.ImageIndex = 0
        c_od_nod_int_pt.Name = "c_od_nod_int_pt"
        c_od_nod_int_pt.SelectedImageIndex = 1
        c_od_nod_int_pt.Text = "Punti"
        c_od_nod_int.ImageIndex = 0
        c_od_nod_int.Name = "c_od_nod_int"
        c_od_nod_int.SelectedImageIndex = 1
        c_od_nod_int.Text = "Interazione"
        c_od_nod_ver_geo.Checked = True
        c_od_nod_ver_geo.ImageIndex = 0
        c_od_nod_ver_geo.Name = "c_od_nod_ver_geo"
        c_od_nod_ver_geo.SelectedImageIndex = 1
        c_od_nod_ver_geo.Text = "Verifiche GEO"
        c_od_nod_ver_str_fs.Checked = True
        c_od_nod_ver_str_fs.ImageIndex = 0
        c_od_nod_ver_str_fs.Name = "c_od_nod_ver_str_fs"
        c_od_nod_ver_str_fs.SelectedImageIndex = 1
        c_od_nod_ver_str_fs.Text = "Fattore di sicurezza"
        c_od_nod_ver_str_sd.Checked = True
        c_od_nod_ver_str_sd.ImageIndex = 0
        c_od_nod_ver_str_sd.Name = "c_od_nod_ver_str_sd"
        c_od_nod_ver_str_sd.SelectedImageIndex = 1
        c_od_nod_ver_str_sd.Text = "Sollecitazione"
        c_od_nod_ver_str_rd.Checked = True
        c_od_nod_ver_str_rd.ImageIndex = 0
        c_od_nod_ver_str_rd.Name = "c_od_nod_ver_str_rd"
        c_od_nod_ver_str_rd.SelectedImageIndex = 1
        c_od_nod_ver_str_rd.Text = "Resistenza"
        c_od_nod_ver_str.Checked = True
        c_od_nod_ver_str.ImageIndex = 0
        c_od_nod_ver_str.Name = "c_od_nod_ver_str"
        c_od_nod_ver_str.SelectedImageIndex = 1
        c_od_nod_ver_str.Text = "Verifiche STR"
        c_od_nod_ver.Checked = True
        c_od_nod_ver.ImageIndex = 0
        c_od_nod_ver.Name = "c_od_nod_ver"
        c_od_nod_ver.SelectedImageIndex = 1
        c_od_nod_ver.Text = "Verifiche"
        Me.c_od_alb.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1_Node1, TreeNode230, c_od_nod_pas, TreeNode4, c_od_nod_geo, TreeNode12, TreeNode126, c_od_nod_int, c_od_nod_ver})
        Me.c_od_alb.SelectedImageIndex = 0
        Me.c_od_alb.Size = New System.Drawing.Size(332, 425)
        Me.c_od_alb.TabIndex = 1
        '
        'c_iml_alb
        '
        Me.c_iml_alb.ImageStream = CType(resources.GetObject("c_iml_alb.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.c_iml_alb.TransparentColor = System.Drawing.Color.Transparent
        Me.c_iml_alb.Images.SetKeyName(0, "bullet_ball_glass_grey.png")
        Me.c_iml_alb.Images.SetKeyName(1, "bullet_ball_glass_yellow.png")
        '
        'c_ten1_gra
        '
        Me.c_ten1_gra.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ten1_gra.Controls.Add(Me.c_pan1_gra)
        Me.c_ten1_gra.Location = New System.Drawing.Point(3, 454)
        Me.c_ten1_gra.Name = "c_ten1_gra"
        Me.c_ten1_gra.PanAllineamentoTitolo = System.Drawing.ContentAlignment.MiddleCenter
        Me.c_ten1_gra.PanAttivaPassoAltezza = True
        Me.c_ten1_gra.PanColoreSfondoTitolo0 = System.Drawing.Color.White
        Me.c_ten1_gra.PanColoreSfondoTitolo1 = System.Drawing.Color.BurlyWood
        Me.c_ten1_gra.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_ten1_gra.PanImmagine = CType(resources.GetObject("c_ten1_gra.PanImmagine"), System.Drawing.Image)
        Me.c_ten1_gra.PanTitolo = "Opzioni scale"
        Me.c_ten1_gra.Size = New System.Drawing.Size(332, 50)
        Me.c_ten1_gra.TabIndex = 6
        '
        'c_pan1_gra
        '
        Me.c_pan1_gra.Controls.Add(Me.Label8)
        Me.c_pan1_gra.Controls.Add(Me.c_od_scco_dl)
        Me.c_pan1_gra.Controls.Add(Me.c_od_scco)
        Me.c_pan1_gra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan1_gra.Location = New System.Drawing.Point(0, 20)
        Me.c_pan1_gra.Name = "c_pan1_gra"
        Me.c_pan1_gra.Size = New System.Drawing.Size(332, 30)
        Me.c_pan1_gra.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Image = CType(resources.GetObject("Label8.Image"), System.Drawing.Image)
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8.Location = New System.Drawing.Point(3, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "      Mappa:"
        '
        'c_od_scco_dl
        '
        Me.c_od_scco_dl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_od_scco_dl.AutoSize = True
        Me.c_od_scco_dl.Checked = True
        Me.c_od_scco_dl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.c_od_scco_dl.Location = New System.Drawing.Point(248, 6)
        Me.c_od_scco_dl.Name = "c_od_scco_dl"
        Me.c_od_scco_dl.Size = New System.Drawing.Size(68, 17)
        Me.c_od_scco_dl.TabIndex = 3
        Me.c_od_scco_dl.Text = "Legenda"
        Me.c_od_scco_dl.UseVisualStyleBackColor = True
        '
        'c_od_scco
        '
        Me.c_od_scco.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_od_scco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_od_scco.FormattingEnabled = True
        Me.c_od_scco.Location = New System.Drawing.Point(78, 4)
        Me.c_od_scco.Name = "c_od_scco"
        Me.c_od_scco.Size = New System.Drawing.Size(164, 21)
        Me.c_od_scco.TabIndex = 2
        '
        'c_ten2_gra
        '
        Me.c_ten2_gra.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ten2_gra.Controls.Add(Me.c_pan2_gra)
        Me.c_ten2_gra.Location = New System.Drawing.Point(3, 510)
        Me.c_ten2_gra.Name = "c_ten2_gra"
        Me.c_ten2_gra.PanAllineamentoTitolo = System.Drawing.ContentAlignment.MiddleCenter
        Me.c_ten2_gra.PanAttivaPassoAltezza = True
        Me.c_ten2_gra.PanColoreSfondoTitolo0 = System.Drawing.Color.BurlyWood
        Me.c_ten2_gra.PanColoreSfondoTitolo1 = System.Drawing.Color.White
        Me.c_ten2_gra.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_ten2_gra.PanImmagine = CType(resources.GetObject("c_ten2_gra.PanImmagine"), System.Drawing.Image)
        Me.c_ten2_gra.PanTitolo = "Scelte rapide"
        Me.c_ten2_gra.Size = New System.Drawing.Size(332, 217)
        Me.c_ten2_gra.TabIndex = 7
        '
        'c_pan2_gra
        '
        Me.c_pan2_gra.Controls.Add(Me.c_od_csld)
        Me.c_pan2_gra.Controls.Add(Me.Label9)
        Me.c_pan2_gra.Controls.Add(Me.Label7)
        Me.c_pan2_gra.Controls.Add(Me.c_od_vdoa)
        Me.c_pan2_gra.Controls.Add(Me.c_od_fslim)
        Me.c_pan2_gra.Controls.Add(Me.c_od_cst)
        Me.c_pan2_gra.Controls.Add(Me.Label6)
        Me.c_pan2_gra.Controls.Add(Me.Label1)
        Me.c_pan2_gra.Controls.Add(Me.c_od_pig_dic)
        Me.c_pan2_gra.Controls.Add(Me.c_od_alb_pal)
        Me.c_pan2_gra.Controls.Add(Me.c_od_pig_dsp)
        Me.c_pan2_gra.Controls.Add(Me.c_od_alb_mob)
        Me.c_pan2_gra.Controls.Add(Me.c_od_pig_aum)
        Me.c_pan2_gra.Controls.Add(Me.c_od_alb_arm)
        Me.c_pan2_gra.Controls.Add(Me.c_od_pig_dim)
        Me.c_pan2_gra.Controls.Add(Me.c_od_alb_sol)
        Me.c_pan2_gra.Controls.Add(Me.c_od_alb_geo)
        Me.c_pan2_gra.Controls.Add(Me.c_od_alb_ver_fs)
        Me.c_pan2_gra.Controls.Add(Me.c_od_alb_ver)
        Me.c_pan2_gra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan2_gra.Location = New System.Drawing.Point(0, 20)
        Me.c_pan2_gra.Name = "c_pan2_gra"
        Me.c_pan2_gra.Size = New System.Drawing.Size(332, 197)
        Me.c_pan2_gra.TabIndex = 0
        '
        'c_od_csld
        '
        Me.c_od_csld.DecimalPlaces = 2
        Me.c_od_csld.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.c_od_csld.Location = New System.Drawing.Point(268, 89)
        Me.c_od_csld.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_od_csld.Minimum = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.c_od_csld.Name = "c_od_csld"
        Me.c_od_csld.Size = New System.Drawing.Size(47, 20)
        Me.c_od_csld.TabIndex = 32
        Me.c_od_csld.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Location = New System.Drawing.Point(0, 91)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(240, 13)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "      Coefficiente di scala spessore linee diagrammi"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Image = CType(resources.GetObject("Label7.Image"), System.Drawing.Image)
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Location = New System.Drawing.Point(3, 146)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "      Limite fs nei grafici"
        '
        'c_od_vdoa
        '
        Me.c_od_vdoa.AutoSize = True
        Me.c_od_vdoa.Checked = True
        Me.c_od_vdoa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.c_od_vdoa.Location = New System.Drawing.Point(3, 174)
        Me.c_od_vdoa.Name = "c_od_vdoa"
        Me.c_od_vdoa.Size = New System.Drawing.Size(220, 17)
        Me.c_od_vdoa.TabIndex = 16
        Me.c_od_vdoa.Text = "Ottimizza automaticamente vista dettaglio"
        Me.c_od_vdoa.UseVisualStyleBackColor = True
        '
        'c_od_fslim
        '
        Me.c_od_fslim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_od_fslim.FormattingEnabled = True
        Me.c_od_fslim.Location = New System.Drawing.Point(180, 143)
        Me.c_od_fslim.Name = "c_od_fslim"
        Me.c_od_fslim.Size = New System.Drawing.Size(110, 21)
        Me.c_od_fslim.TabIndex = 30
        '
        'c_od_cst
        '
        Me.c_od_cst.DecimalPlaces = 2
        Me.c_od_cst.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.c_od_cst.Location = New System.Drawing.Point(268, 63)
        Me.c_od_cst.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.c_od_cst.Minimum = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.c_od_cst.Name = "c_od_cst"
        Me.c_od_cst.Size = New System.Drawing.Size(47, 20)
        Me.c_od_cst.TabIndex = 7
        Me.c_od_cst.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Image = CType(resources.GetObject("Label6.Image"), System.Drawing.Image)
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label6.Location = New System.Drawing.Point(0, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "      Callout in pianta"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(0, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "      Coefficiente di scala per testi"
        '
        'c_od_pig_dic
        '
        Me.c_od_pig_dic.Image = CType(resources.GetObject("c_od_pig_dic.Image"), System.Drawing.Image)
        Me.c_od_pig_dic.Location = New System.Drawing.Point(209, 115)
        Me.c_od_pig_dic.Name = "c_od_pig_dic"
        Me.c_od_pig_dic.Size = New System.Drawing.Size(23, 23)
        Me.c_od_pig_dic.TabIndex = 20
        Me.c_od_pig_dic.UseVisualStyleBackColor = True
        '
        'c_od_alb_pal
        '
        Me.c_od_alb_pal.Image = CType(resources.GetObject("c_od_alb_pal.Image"), System.Drawing.Image)
        Me.c_od_alb_pal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_alb_pal.Location = New System.Drawing.Point(3, 5)
        Me.c_od_alb_pal.Name = "c_od_alb_pal"
        Me.c_od_alb_pal.Size = New System.Drawing.Size(100, 23)
        Me.c_od_alb_pal.TabIndex = 9
        Me.c_od_alb_pal.Text = "Dati pali"
        Me.c_od_alb_pal.UseVisualStyleBackColor = True
        '
        'c_od_pig_dsp
        '
        Me.c_od_pig_dsp.Image = CType(resources.GetObject("c_od_pig_dsp.Image"), System.Drawing.Image)
        Me.c_od_pig_dsp.Location = New System.Drawing.Point(180, 115)
        Me.c_od_pig_dsp.Name = "c_od_pig_dsp"
        Me.c_od_pig_dsp.Size = New System.Drawing.Size(23, 23)
        Me.c_od_pig_dsp.TabIndex = 19
        Me.c_od_pig_dsp.UseVisualStyleBackColor = True
        '
        'c_od_alb_mob
        '
        Me.c_od_alb_mob.Image = CType(resources.GetObject("c_od_alb_mob.Image"), System.Drawing.Image)
        Me.c_od_alb_mob.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_alb_mob.Location = New System.Drawing.Point(3, 34)
        Me.c_od_alb_mob.Name = "c_od_alb_mob"
        Me.c_od_alb_mob.Size = New System.Drawing.Size(100, 23)
        Me.c_od_alb_mob.TabIndex = 10
        Me.c_od_alb_mob.Text = "    Mobilitazione"
        Me.c_od_alb_mob.UseVisualStyleBackColor = True
        '
        'c_od_pig_aum
        '
        Me.c_od_pig_aum.Image = CType(resources.GetObject("c_od_pig_aum.Image"), System.Drawing.Image)
        Me.c_od_pig_aum.Location = New System.Drawing.Point(267, 114)
        Me.c_od_pig_aum.Name = "c_od_pig_aum"
        Me.c_od_pig_aum.Size = New System.Drawing.Size(23, 23)
        Me.c_od_pig_aum.TabIndex = 18
        Me.c_od_pig_aum.UseVisualStyleBackColor = True
        '
        'c_od_alb_arm
        '
        Me.c_od_alb_arm.Image = CType(resources.GetObject("c_od_alb_arm.Image"), System.Drawing.Image)
        Me.c_od_alb_arm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_alb_arm.Location = New System.Drawing.Point(109, 5)
        Me.c_od_alb_arm.Name = "c_od_alb_arm"
        Me.c_od_alb_arm.Size = New System.Drawing.Size(100, 23)
        Me.c_od_alb_arm.TabIndex = 11
        Me.c_od_alb_arm.Text = "Armature"
        Me.c_od_alb_arm.UseVisualStyleBackColor = True
        '
        'c_od_pig_dim
        '
        Me.c_od_pig_dim.Image = CType(resources.GetObject("c_od_pig_dim.Image"), System.Drawing.Image)
        Me.c_od_pig_dim.Location = New System.Drawing.Point(238, 114)
        Me.c_od_pig_dim.Name = "c_od_pig_dim"
        Me.c_od_pig_dim.Size = New System.Drawing.Size(23, 23)
        Me.c_od_pig_dim.TabIndex = 17
        Me.c_od_pig_dim.UseVisualStyleBackColor = True
        '
        'c_od_alb_sol
        '
        Me.c_od_alb_sol.Image = CType(resources.GetObject("c_od_alb_sol.Image"), System.Drawing.Image)
        Me.c_od_alb_sol.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_alb_sol.Location = New System.Drawing.Point(109, 34)
        Me.c_od_alb_sol.Name = "c_od_alb_sol"
        Me.c_od_alb_sol.Size = New System.Drawing.Size(100, 23)
        Me.c_od_alb_sol.TabIndex = 12
        Me.c_od_alb_sol.Text = "    Sollecitazioni"
        Me.c_od_alb_sol.UseVisualStyleBackColor = True
        '
        'c_od_alb_geo
        '
        Me.c_od_alb_geo.Image = CType(resources.GetObject("c_od_alb_geo.Image"), System.Drawing.Image)
        Me.c_od_alb_geo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_alb_geo.Location = New System.Drawing.Point(215, 5)
        Me.c_od_alb_geo.Name = "c_od_alb_geo"
        Me.c_od_alb_geo.Size = New System.Drawing.Size(100, 23)
        Me.c_od_alb_geo.TabIndex = 13
        Me.c_od_alb_geo.Text = "  Geotecnica"
        Me.c_od_alb_geo.UseVisualStyleBackColor = True
        '
        'c_od_alb_ver_fs
        '
        Me.c_od_alb_ver_fs.Image = CType(resources.GetObject("c_od_alb_ver_fs.Image"), System.Drawing.Image)
        Me.c_od_alb_ver_fs.Location = New System.Drawing.Point(292, 34)
        Me.c_od_alb_ver_fs.Name = "c_od_alb_ver_fs"
        Me.c_od_alb_ver_fs.Size = New System.Drawing.Size(23, 23)
        Me.c_od_alb_ver_fs.TabIndex = 15
        Me.c_od_alb_ver_fs.UseVisualStyleBackColor = True
        '
        'c_od_alb_ver
        '
        Me.c_od_alb_ver.Image = CType(resources.GetObject("c_od_alb_ver.Image"), System.Drawing.Image)
        Me.c_od_alb_ver.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_alb_ver.Location = New System.Drawing.Point(215, 34)
        Me.c_od_alb_ver.Name = "c_od_alb_ver"
        Me.c_od_alb_ver.Size = New System.Drawing.Size(77, 23)
        Me.c_od_alb_ver.TabIndex = 14
        Me.c_od_alb_ver.Text = "      Verifiche"
        Me.c_od_alb_ver.UseVisualStyleBackColor = True
        '
        'c_tablat_geo
        '
        Me.c_tablat_geo.Controls.Add(Me.c_pancol_geo)
        Me.c_tablat_geo.ImageIndex = 1
        Me.c_tablat_geo.Location = New System.Drawing.Point(4, 23)
        Me.c_tablat_geo.Name = "c_tablat_geo"
        Me.c_tablat_geo.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tablat_geo.Size = New System.Drawing.Size(344, 748)
        Me.c_tablat_geo.TabIndex = 0
        Me.c_tablat_geo.Text = "Geometria"
        Me.c_tablat_geo.UseVisualStyleBackColor = True
        '
        'c_pancol_geo
        '
        Me.c_pancol_geo.AutoSize = True
        Me.c_pancol_geo.Controls.Add(Me.c_ten0_geo)
        Me.c_pancol_geo.Controls.Add(Me.c_ten1_geo)
        Me.c_pancol_geo.Controls.Add(Me.c_ten2_geo)
        Me.c_pancol_geo.Location = New System.Drawing.Point(3, 3)
        Me.c_pancol_geo.Name = "c_pancol_geo"
        Me.c_pancol_geo.Size = New System.Drawing.Size(338, 0)
        Me.c_pancol_geo.TabIndex = 1
        '
        'c_ten0_geo
        '
        Me.c_ten0_geo.Controls.Add(Me.c_pan0_geo)
        Me.c_ten0_geo.Location = New System.Drawing.Point(3, 3)
        Me.c_ten0_geo.Name = "c_ten0_geo"
        Me.c_ten0_geo.PanAllineamentoTitolo = System.Drawing.ContentAlignment.MiddleCenter
        Me.c_ten0_geo.PanAttivaPassoAltezza = True
        Me.c_ten0_geo.PanColoreSfondoTitolo0 = System.Drawing.Color.Gray
        Me.c_ten0_geo.PanColoreSfondoTitolo1 = System.Drawing.Color.White
        Me.c_ten0_geo.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_ten0_geo.PanImmagine = CType(resources.GetObject("c_ten0_geo.PanImmagine"), System.Drawing.Image)
        Me.c_ten0_geo.PanTitolo = "Punti maglia definiti"
        Me.c_ten0_geo.Size = New System.Drawing.Size(332, 267)
        Me.c_ten0_geo.TabIndex = 4
        '
        'c_pan0_geo
        '
        Me.c_pan0_geo.Controls.Add(Me.c_pma_svu)
        Me.c_pan0_geo.Controls.Add(Me.c_pma)
        Me.c_pan0_geo.Controls.Add(Me.c_pma_agg)
        Me.c_pan0_geo.Controls.Add(Me.c_pma_eli)
        Me.c_pan0_geo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan0_geo.Location = New System.Drawing.Point(0, 20)
        Me.c_pan0_geo.Name = "c_pan0_geo"
        Me.c_pan0_geo.Size = New System.Drawing.Size(332, 247)
        Me.c_pan0_geo.TabIndex = 0
        '
        'c_pma_svu
        '
        Me.c_pma_svu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pma_svu.Image = CType(resources.GetObject("c_pma_svu.Image"), System.Drawing.Image)
        Me.c_pma_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_pma_svu.Location = New System.Drawing.Point(165, 221)
        Me.c_pma_svu.Name = "c_pma_svu"
        Me.c_pma_svu.Size = New System.Drawing.Size(75, 23)
        Me.c_pma_svu.TabIndex = 25
        Me.c_pma_svu.Text = "    Svuota"
        Me.c_pma_svu.UseVisualStyleBackColor = True
        '
        'c_pma
        '
        Me.c_pma.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_pma.AutoScroll = True
        Me.c_pma.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_pma.BackColor = System.Drawing.SystemColors.Window
        Me.c_pma.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_pma.GriAttivaCSV = True
        Me.c_pma.GriBloccaIntestazione = True
        Me.c_pma.GriStessaUnita = True
        Me.c_pma.Location = New System.Drawing.Point(3, 3)
        Me.c_pma.Name = "c_pma"
        Me.c_pma.Size = New System.Drawing.Size(326, 212)
        Me.c_pma.TabIndex = 13
        '
        'c_pma_agg
        '
        Me.c_pma_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pma_agg.Image = CType(resources.GetObject("c_pma_agg.Image"), System.Drawing.Image)
        Me.c_pma_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_pma_agg.Location = New System.Drawing.Point(3, 221)
        Me.c_pma_agg.Name = "c_pma_agg"
        Me.c_pma_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_pma_agg.TabIndex = 14
        Me.c_pma_agg.Text = "    Aggiungi"
        Me.c_pma_agg.UseVisualStyleBackColor = True
        '
        'c_pma_eli
        '
        Me.c_pma_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pma_eli.Image = CType(resources.GetObject("c_pma_eli.Image"), System.Drawing.Image)
        Me.c_pma_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_pma_eli.Location = New System.Drawing.Point(84, 221)
        Me.c_pma_eli.Name = "c_pma_eli"
        Me.c_pma_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_pma_eli.TabIndex = 15
        Me.c_pma_eli.Text = "    Elimina"
        Me.c_pma_eli.UseVisualStyleBackColor = True
        '
        'c_ten1_geo
        '
        Me.c_ten1_geo.Controls.Add(Me.c_pan1_geo)
        Me.c_ten1_geo.Location = New System.Drawing.Point(3, 276)
        Me.c_ten1_geo.Name = "c_ten1_geo"
        Me.c_ten1_geo.PanAllineamentoTitolo = System.Drawing.ContentAlignment.MiddleCenter
        Me.c_ten1_geo.PanAttivaPassoAltezza = True
        Me.c_ten1_geo.PanColoreSfondoTitolo0 = System.Drawing.Color.White
        Me.c_ten1_geo.PanColoreSfondoTitolo1 = System.Drawing.Color.Gray
        Me.c_ten1_geo.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_ten1_geo.PanImmagine = CType(resources.GetObject("c_ten1_geo.PanImmagine"), System.Drawing.Image)
        Me.c_ten1_geo.PanTitolo = "Forma libera - Vertici"
        Me.c_ten1_geo.Size = New System.Drawing.Size(332, 230)
        Me.c_ten1_geo.TabIndex = 3
        '
        'c_pan1_geo
        '
        Me.c_pan1_geo.Controls.Add(Me.Label5)
        Me.c_pan1_geo.Controls.Add(Me.c_eos_fmag)
        Me.c_pan1_geo.Controls.Add(Me.Label3)
        Me.c_pan1_geo.Controls.Add(Me.c_eos_hmag)
        Me.c_pan1_geo.Controls.Add(Me.Label2)
        Me.c_pan1_geo.Controls.Add(Me.c_eos_hstr)
        Me.c_pan1_geo.Controls.Add(Me.Label4)
        Me.c_pan1_geo.Controls.Add(Me.c_eosver_svu)
        Me.c_pan1_geo.Controls.Add(Me.c_eos_zppo)
        Me.c_pan1_geo.Controls.Add(Me.c_eosver_eli)
        Me.c_pan1_geo.Controls.Add(Me.c_eosver)
        Me.c_pan1_geo.Controls.Add(Me.c_eosver_agg)
        Me.c_pan1_geo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan1_geo.Location = New System.Drawing.Point(0, 20)
        Me.c_pan1_geo.Name = "c_pan1_geo"
        Me.c_pan1_geo.Size = New System.Drawing.Size(332, 210)
        Me.c_pan1_geo.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(227, 191)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "Lmag:"
        '
        'c_eos_fmag
        '
        Me.c_eos_fmag.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_eos_fmag.Location = New System.Drawing.Point(273, 187)
        Me.c_eos_fmag.Name = "c_eos_fmag"
        Me.c_eos_fmag.NumGrandezza = New OmniaIS.UMisGrandezza("", 0, 0, 1.0R)
        Me.c_eos_fmag.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_eos_fmag.Size = New System.Drawing.Size(50, 20)
        Me.c_eos_fmag.TabIndex = 33
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(110, 191)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Hmag:"
        '
        'c_eos_hmag
        '
        Me.c_eos_hmag.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_eos_hmag.Location = New System.Drawing.Point(158, 187)
        Me.c_eos_hmag.Name = "c_eos_hmag"
        Me.c_eos_hmag.NumGrandezza = New OmniaIS.UMisGrandezza("", 0, 0, 1.0R)
        Me.c_eos_hmag.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_eos_hmag.Size = New System.Drawing.Size(50, 20)
        Me.c_eos_hmag.TabIndex = 31
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 191)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Hstr:"
        '
        'c_eos_hstr
        '
        Me.c_eos_hstr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_eos_hstr.Location = New System.Drawing.Point(42, 187)
        Me.c_eos_hstr.Name = "c_eos_hstr"
        Me.c_eos_hstr.NumGrandezza = New OmniaIS.UMisGrandezza("", 0, 0, 1.0R)
        Me.c_eos_hstr.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_eos_hstr.Size = New System.Drawing.Size(50, 20)
        Me.c_eos_hstr.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(246, 163)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Z:"
        '
        'c_eosver_svu
        '
        Me.c_eosver_svu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_eosver_svu.Image = CType(resources.GetObject("c_eosver_svu.Image"), System.Drawing.Image)
        Me.c_eosver_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_eosver_svu.Location = New System.Drawing.Point(165, 158)
        Me.c_eosver_svu.Name = "c_eosver_svu"
        Me.c_eosver_svu.Size = New System.Drawing.Size(75, 23)
        Me.c_eosver_svu.TabIndex = 28
        Me.c_eosver_svu.Text = "    Svuota"
        Me.c_eosver_svu.UseVisualStyleBackColor = True
        '
        'c_eos_zppo
        '
        Me.c_eos_zppo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_eos_zppo.Location = New System.Drawing.Point(273, 159)
        Me.c_eos_zppo.Name = "c_eos_zppo"
        Me.c_eos_zppo.NumGrandezza = New OmniaIS.UMisGrandezza("", 0, 0, 1.0R)
        Me.c_eos_zppo.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Errore
        Me.c_eos_zppo.Size = New System.Drawing.Size(50, 20)
        Me.c_eos_zppo.TabIndex = 26
        '
        'c_eosver_eli
        '
        Me.c_eosver_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_eosver_eli.Image = CType(resources.GetObject("c_eosver_eli.Image"), System.Drawing.Image)
        Me.c_eosver_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_eosver_eli.Location = New System.Drawing.Point(84, 158)
        Me.c_eosver_eli.Name = "c_eosver_eli"
        Me.c_eosver_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_eosver_eli.TabIndex = 27
        Me.c_eosver_eli.Text = "    Elimina"
        Me.c_eosver_eli.UseVisualStyleBackColor = True
        '
        'c_eosver
        '
        Me.c_eosver.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_eosver.AutoScroll = True
        Me.c_eosver.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_eosver.BackColor = System.Drawing.SystemColors.Window
        Me.c_eosver.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_eosver.GriAttivaCSV = True
        Me.c_eosver.GriBloccaIntestazione = True
        Me.c_eosver.GriStessaUnita = True
        Me.c_eosver.Location = New System.Drawing.Point(3, 3)
        Me.c_eosver.Name = "c_eosver"
        Me.c_eosver.Size = New System.Drawing.Size(326, 149)
        Me.c_eosver.TabIndex = 14
        '
        'c_eosver_agg
        '
        Me.c_eosver_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_eosver_agg.Image = CType(resources.GetObject("c_eosver_agg.Image"), System.Drawing.Image)
        Me.c_eosver_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_eosver_agg.Location = New System.Drawing.Point(3, 158)
        Me.c_eosver_agg.Name = "c_eosver_agg"
        Me.c_eosver_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_eosver_agg.TabIndex = 26
        Me.c_eosver_agg.Text = "    Aggiungi"
        Me.c_eosver_agg.UseVisualStyleBackColor = True
        '
        'c_ten2_geo
        '
        Me.c_ten2_geo.Controls.Add(Me.c_pan2_geo)
        Me.c_ten2_geo.Location = New System.Drawing.Point(3, 512)
        Me.c_ten2_geo.Name = "c_ten2_geo"
        Me.c_ten2_geo.PanAllineamentoTitolo = System.Drawing.ContentAlignment.MiddleCenter
        Me.c_ten2_geo.PanAttivaPassoAltezza = True
        Me.c_ten2_geo.PanColoreSfondoTitolo0 = System.Drawing.Color.Gray
        Me.c_ten2_geo.PanColoreSfondoTitolo1 = System.Drawing.Color.White
        Me.c_ten2_geo.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_ten2_geo.PanImmagine = CType(resources.GetObject("c_ten2_geo.PanImmagine"), System.Drawing.Image)
        Me.c_ten2_geo.PanTitolo = "Forma libera - Punti applicazione sollecitazioni"
        Me.c_ten2_geo.Size = New System.Drawing.Size(332, 200)
        Me.c_ten2_geo.TabIndex = 5
        '
        'c_pan2_geo
        '
        Me.c_pan2_geo.Controls.Add(Me.c_eospas_svu)
        Me.c_pan2_geo.Controls.Add(Me.c_eospas_eli)
        Me.c_pan2_geo.Controls.Add(Me.c_eospas)
        Me.c_pan2_geo.Controls.Add(Me.c_eospas_agg)
        Me.c_pan2_geo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan2_geo.Location = New System.Drawing.Point(0, 20)
        Me.c_pan2_geo.Name = "c_pan2_geo"
        Me.c_pan2_geo.Size = New System.Drawing.Size(332, 180)
        Me.c_pan2_geo.TabIndex = 0
        '
        'c_eospas_svu
        '
        Me.c_eospas_svu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_eospas_svu.Image = CType(resources.GetObject("c_eospas_svu.Image"), System.Drawing.Image)
        Me.c_eospas_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_eospas_svu.Location = New System.Drawing.Point(165, 154)
        Me.c_eospas_svu.Name = "c_eospas_svu"
        Me.c_eospas_svu.Size = New System.Drawing.Size(75, 23)
        Me.c_eospas_svu.TabIndex = 32
        Me.c_eospas_svu.Text = "    Svuota"
        Me.c_eospas_svu.UseVisualStyleBackColor = True
        '
        'c_eospas_eli
        '
        Me.c_eospas_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_eospas_eli.Image = CType(resources.GetObject("c_eospas_eli.Image"), System.Drawing.Image)
        Me.c_eospas_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_eospas_eli.Location = New System.Drawing.Point(84, 154)
        Me.c_eospas_eli.Name = "c_eospas_eli"
        Me.c_eospas_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_eospas_eli.TabIndex = 31
        Me.c_eospas_eli.Text = "    Elimina"
        Me.c_eospas_eli.UseVisualStyleBackColor = True
        '
        'c_eospas
        '
        Me.c_eospas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_eospas.AutoScroll = True
        Me.c_eospas.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_eospas.BackColor = System.Drawing.SystemColors.Window
        Me.c_eospas.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_eospas.GriAttivaCSV = True
        Me.c_eospas.GriBloccaIntestazione = True
        Me.c_eospas.GriStessaUnita = True
        Me.c_eospas.Location = New System.Drawing.Point(3, 3)
        Me.c_eospas.Name = "c_eospas"
        Me.c_eospas.Size = New System.Drawing.Size(326, 145)
        Me.c_eospas.TabIndex = 29
        '
        'c_eospas_agg
        '
        Me.c_eospas_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_eospas_agg.Image = CType(resources.GetObject("c_eospas_agg.Image"), System.Drawing.Image)
        Me.c_eospas_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_eospas_agg.Location = New System.Drawing.Point(3, 154)
        Me.c_eospas_agg.Name = "c_eospas_agg"
        Me.c_eospas_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_eospas_agg.TabIndex = 30
        Me.c_eospas_agg.Text = "    Aggiungi"
        Me.c_eospas_agg.UseVisualStyleBackColor = True
        '
        'c_tablat_car
        '
        Me.c_tablat_car.Controls.Add(Me.c_pancol_car)
        Me.c_tablat_car.ImageIndex = 2
        Me.c_tablat_car.Location = New System.Drawing.Point(4, 23)
        Me.c_tablat_car.Name = "c_tablat_car"
        Me.c_tablat_car.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tablat_car.Size = New System.Drawing.Size(344, 748)
        Me.c_tablat_car.TabIndex = 1
        Me.c_tablat_car.Text = "Carichi"
        Me.c_tablat_car.UseVisualStyleBackColor = True
        '
        'c_pancol_car
        '
        Me.c_pancol_car.AutoSize = True
        Me.c_pancol_car.Controls.Add(Me.c_ten0_car)
        Me.c_pancol_car.Controls.Add(Me.c_ten1_car)
        Me.c_pancol_car.Controls.Add(Me.c_ten2_car)
        Me.c_pancol_car.Location = New System.Drawing.Point(3, 3)
        Me.c_pancol_car.Name = "c_pancol_car"
        Me.c_pancol_car.Size = New System.Drawing.Size(338, 0)
        Me.c_pancol_car.TabIndex = 2
        '
        'c_ten0_car
        '
        Me.c_ten0_car.Controls.Add(Me.c_pan0_car)
        Me.c_ten0_car.Location = New System.Drawing.Point(3, 3)
        Me.c_ten0_car.Name = "c_ten0_car"
        Me.c_ten0_car.PanAllineamentoTitolo = System.Drawing.ContentAlignment.MiddleCenter
        Me.c_ten0_car.PanAttivaPassoAltezza = True
        Me.c_ten0_car.PanColoreSfondoTitolo0 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.c_ten0_car.PanColoreSfondoTitolo1 = System.Drawing.Color.White
        Me.c_ten0_car.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_ten0_car.PanImmagine = CType(resources.GetObject("c_ten0_car.PanImmagine"), System.Drawing.Image)
        Me.c_ten0_car.PanTitolo = "Opzioni"
        Me.c_ten0_car.Size = New System.Drawing.Size(332, 70)
        Me.c_ten0_car.TabIndex = 5
        '
        'c_pan0_car
        '
        Me.c_pan0_car.Controls.Add(Me.c_orso_eo)
        Me.c_pan0_car.Controls.Add(Me.c_orso_pm)
        Me.c_pan0_car.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan0_car.Location = New System.Drawing.Point(0, 20)
        Me.c_pan0_car.Name = "c_pan0_car"
        Me.c_pan0_car.Size = New System.Drawing.Size(332, 50)
        Me.c_pan0_car.TabIndex = 1
        '
        'c_orso_eo
        '
        Me.c_orso_eo.AutoSize = True
        Me.c_orso_eo.Location = New System.Drawing.Point(5, 28)
        Me.c_orso_eo.Name = "c_orso_eo"
        Me.c_orso_eo.Size = New System.Drawing.Size(232, 17)
        Me.c_orso_eo.TabIndex = 5
        Me.c_orso_eo.TabStop = True
        Me.c_orso_eo.Text = "Opera con i carichi applicati alla forma libera"
        Me.c_orso_eo.UseVisualStyleBackColor = True
        '
        'c_orso_pm
        '
        Me.c_orso_pm.AutoSize = True
        Me.c_orso_pm.Checked = True
        Me.c_orso_pm.Location = New System.Drawing.Point(5, 5)
        Me.c_orso_pm.Name = "c_orso_pm"
        Me.c_orso_pm.Size = New System.Drawing.Size(247, 17)
        Me.c_orso_pm.TabIndex = 4
        Me.c_orso_pm.TabStop = True
        Me.c_orso_pm.Text = "Opera con i carichi applicati direttamente ai pali"
        Me.c_orso_pm.UseVisualStyleBackColor = True
        '
        'c_ten1_car
        '
        Me.c_ten1_car.Controls.Add(Me.c_pan1_car)
        Me.c_ten1_car.Location = New System.Drawing.Point(3, 79)
        Me.c_ten1_car.Name = "c_ten1_car"
        Me.c_ten1_car.PanAllineamentoTitolo = System.Drawing.ContentAlignment.MiddleCenter
        Me.c_ten1_car.PanAttivaPassoAltezza = True
        Me.c_ten1_car.PanColoreSfondoTitolo0 = System.Drawing.Color.White
        Me.c_ten1_car.PanColoreSfondoTitolo1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.c_ten1_car.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_ten1_car.PanImmagine = CType(resources.GetObject("c_ten1_car.PanImmagine"), System.Drawing.Image)
        Me.c_ten1_car.PanTitolo = "Sollecitazioni applicate"
        Me.c_ten1_car.Size = New System.Drawing.Size(332, 250)
        Me.c_ten1_car.TabIndex = 4
        '
        'c_pan1_car
        '
        Me.c_pan1_car.Controls.Add(Me.c_car_appl)
        Me.c_pan1_car.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan1_car.Location = New System.Drawing.Point(0, 20)
        Me.c_pan1_car.Name = "c_pan1_car"
        Me.c_pan1_car.Size = New System.Drawing.Size(332, 230)
        Me.c_pan1_car.TabIndex = 0
        '
        'c_car_appl
        '
        Me.c_car_appl.AutoScroll = True
        Me.c_car_appl.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_car_appl.BackColor = System.Drawing.SystemColors.Window
        Me.c_car_appl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_car_appl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_car_appl.GriAttivaCSV = True
        Me.c_car_appl.GriBloccaIntestazione = True
        Me.c_car_appl.GriStessaUnita = True
        Me.c_car_appl.Location = New System.Drawing.Point(0, 0)
        Me.c_car_appl.Name = "c_car_appl"
        Me.c_car_appl.Size = New System.Drawing.Size(332, 230)
        Me.c_car_appl.TabIndex = 16
        '
        'c_ten2_car
        '
        Me.c_ten2_car.Controls.Add(Me.c_pan2_car)
        Me.c_ten2_car.Location = New System.Drawing.Point(3, 335)
        Me.c_ten2_car.Name = "c_ten2_car"
        Me.c_ten2_car.PanAllineamentoTitolo = System.Drawing.ContentAlignment.MiddleCenter
        Me.c_ten2_car.PanAttivaPassoAltezza = True
        Me.c_ten2_car.PanColoreSfondoTitolo0 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.c_ten2_car.PanColoreSfondoTitolo1 = System.Drawing.Color.White
        Me.c_ten2_car.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_ten2_car.PanImmagine = CType(resources.GetObject("c_ten2_car.PanImmagine"), System.Drawing.Image)
        Me.c_ten2_car.PanTitolo = "Sollecitazioni totali calcolate, sul singolo palo"
        Me.c_ten2_car.Size = New System.Drawing.Size(332, 250)
        Me.c_ten2_car.TabIndex = 3
        '
        'c_pan2_car
        '
        Me.c_pan2_car.Controls.Add(Me.c_car_calc)
        Me.c_pan2_car.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pan2_car.Location = New System.Drawing.Point(0, 20)
        Me.c_pan2_car.Name = "c_pan2_car"
        Me.c_pan2_car.Size = New System.Drawing.Size(332, 230)
        Me.c_pan2_car.TabIndex = 1
        '
        'c_car_calc
        '
        Me.c_car_calc.AutoScroll = True
        Me.c_car_calc.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_car_calc.BackColor = System.Drawing.SystemColors.Window
        Me.c_car_calc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_car_calc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_car_calc.GriAttivaCSV = True
        Me.c_car_calc.GriBloccaIntestazione = True
        Me.c_car_calc.GriStessaUnita = True
        Me.c_car_calc.Location = New System.Drawing.Point(0, 0)
        Me.c_car_calc.Name = "c_car_calc"
        Me.c_car_calc.Size = New System.Drawing.Size(332, 230)
        Me.c_car_calc.TabIndex = 16
        '
        'c_iml_tablat
        '
        Me.c_iml_tablat.ImageStream = CType(resources.GetObject("c_iml_tablat.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.c_iml_tablat.TransparentColor = System.Drawing.Color.Transparent
        Me.c_iml_tablat.Images.SetKeyName(0, "palette2.png")
        Me.c_iml_tablat.Images.SetKeyName(1, "ShowRulerHS.png")
        Me.c_iml_tablat.Images.SetKeyName(2, "weight.png")
        '
        'c_menu
        '
        Me.c_menu.Dock = System.Windows.Forms.DockStyle.None
        Me.c_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_file, Me.m_dati, Me.m_calc, Me.m_macro, Me.m_stru, Me.m_info})
        Me.c_menu.Location = New System.Drawing.Point(0, 0)
        Me.c_menu.Name = "c_menu"
        Me.c_menu.Size = New System.Drawing.Size(1142, 24)
        Me.c_menu.TabIndex = 1
        '
        'm_file
        '
        Me.m_file.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_file_nuovo, Me.m_file_apri, Me.m_file_salva, Me.m_file_salvacn, Me.ToolStripSeparator10, Me.m_file_aggsol, Me.ToolStripSeparator28, Me.m_file_esci})
        Me.m_file.Name = "m_file"
        Me.m_file.Size = New System.Drawing.Size(37, 20)
        Me.m_file.Text = "&File"
        '
        'm_file_nuovo
        '
        Me.m_file_nuovo.Image = CType(resources.GetObject("m_file_nuovo.Image"), System.Drawing.Image)
        Me.m_file_nuovo.Name = "m_file_nuovo"
        Me.m_file_nuovo.Size = New System.Drawing.Size(194, 22)
        Me.m_file_nuovo.Text = "&Nuovo"
        '
        'm_file_apri
        '
        Me.m_file_apri.Image = CType(resources.GetObject("m_file_apri.Image"), System.Drawing.Image)
        Me.m_file_apri.Name = "m_file_apri"
        Me.m_file_apri.Size = New System.Drawing.Size(194, 22)
        Me.m_file_apri.Text = "&Apri"
        '
        'm_file_salva
        '
        Me.m_file_salva.Image = CType(resources.GetObject("m_file_salva.Image"), System.Drawing.Image)
        Me.m_file_salva.Name = "m_file_salva"
        Me.m_file_salva.Size = New System.Drawing.Size(194, 22)
        Me.m_file_salva.Text = "&Salva"
        '
        'm_file_salvacn
        '
        Me.m_file_salvacn.Image = CType(resources.GetObject("m_file_salvacn.Image"), System.Drawing.Image)
        Me.m_file_salvacn.Name = "m_file_salvacn"
        Me.m_file_salvacn.Size = New System.Drawing.Size(194, 22)
        Me.m_file_salvacn.Text = "Salva &con nome"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(191, 6)
        '
        'm_file_aggsol
        '
        Me.m_file_aggsol.Image = CType(resources.GetObject("m_file_aggsol.Image"), System.Drawing.Image)
        Me.m_file_aggsol.Name = "m_file_aggsol"
        Me.m_file_aggsol.Size = New System.Drawing.Size(194, 22)
        Me.m_file_aggsol.Text = "Aggiorna sollecitazioni"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(191, 6)
        '
        'm_file_esci
        '
        Me.m_file_esci.Image = CType(resources.GetObject("m_file_esci.Image"), System.Drawing.Image)
        Me.m_file_esci.Name = "m_file_esci"
        Me.m_file_esci.Size = New System.Drawing.Size(194, 22)
        Me.m_file_esci.Text = "&Esci"
        '
        'm_dati
        '
        Me.m_dati.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_dati_tpa, Me.m_dati_sez, Me.ToolStripSeparator17, Me.m_dati_norm, Me.m_dati_mat, Me.m_dati_cas, Me.ToolStripSeparator20, Me.m_dati_liq, Me.m_dati_ici, Me.m_dati_cpu, Me.ToolStripSeparator14, Me.m_dati_tte, Me.m_dati_str, Me.m_dati_pro, Me.m_dati_cpo, Me.m_dati_rtr, Me.ToolStripSeparator19, Me.m_dati_ass})
        Me.m_dati.Name = "m_dati"
        Me.m_dati.Size = New System.Drawing.Size(40, 20)
        Me.m_dati.Text = "&Dati"
        '
        'm_dati_tpa
        '
        Me.m_dati_tpa.Image = CType(resources.GetObject("m_dati_tpa.Image"), System.Drawing.Image)
        Me.m_dati_tpa.Name = "m_dati_tpa"
        Me.m_dati_tpa.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_tpa.Text = "Tipologie di &Pali"
        '
        'm_dati_sez
        '
        Me.m_dati_sez.Image = CType(resources.GetObject("m_dati_sez.Image"), System.Drawing.Image)
        Me.m_dati_sez.Name = "m_dati_sez"
        Me.m_dati_sez.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_sez.Text = "&Sezioni"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(190, 6)
        '
        'm_dati_norm
        '
        Me.m_dati_norm.Image = CType(resources.GetObject("m_dati_norm.Image"), System.Drawing.Image)
        Me.m_dati_norm.Name = "m_dati_norm"
        Me.m_dati_norm.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_norm.Text = "Normativa"
        '
        'm_dati_mat
        '
        Me.m_dati_mat.Image = CType(resources.GetObject("m_dati_mat.Image"), System.Drawing.Image)
        Me.m_dati_mat.Name = "m_dati_mat"
        Me.m_dati_mat.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_mat.Text = "Materiali"
        '
        'm_dati_cas
        '
        Me.m_dati_cas.Image = CType(resources.GetObject("m_dati_cas.Image"), System.Drawing.Image)
        Me.m_dati_cas.Name = "m_dati_cas"
        Me.m_dati_cas.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_cas.Text = "Casi di carico"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(190, 6)
        '
        'm_dati_liq
        '
        Me.m_dati_liq.Image = CType(resources.GetObject("m_dati_liq.Image"), System.Drawing.Image)
        Me.m_dati_liq.Name = "m_dati_liq"
        Me.m_dati_liq.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_liq.Text = "Liquefazione"
        '
        'm_dati_ici
        '
        Me.m_dati_ici.Image = CType(resources.GetObject("m_dati_ici.Image"), System.Drawing.Image)
        Me.m_dati_ici.Name = "m_dati_ici"
        Me.m_dati_ici.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_ici.Text = "Interazione cinematica"
        '
        'm_dati_cpu
        '
        Me.m_dati_cpu.Image = CType(resources.GetObject("m_dati_cpu.Image"), System.Drawing.Image)
        Me.m_dati_cpu.Name = "m_dati_cpu"
        Me.m_dati_cpu.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_cpu.Text = "Carico critico"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(190, 6)
        '
        'm_dati_tte
        '
        Me.m_dati_tte.Image = CType(resources.GetObject("m_dati_tte.Image"), System.Drawing.Image)
        Me.m_dati_tte.Name = "m_dati_tte"
        Me.m_dati_tte.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_tte.Text = "Tipologie di &Terreno"
        '
        'm_dati_str
        '
        Me.m_dati_str.Image = CType(resources.GetObject("m_dati_str.Image"), System.Drawing.Image)
        Me.m_dati_str.Name = "m_dati_str"
        Me.m_dati_str.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_str.Text = "&Stratigrafie"
        '
        'm_dati_pro
        '
        Me.m_dati_pro.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_dati_pro_spt, Me.m_dati_pro_cpt})
        Me.m_dati_pro.Image = CType(resources.GetObject("m_dati_pro.Image"), System.Drawing.Image)
        Me.m_dati_pro.Name = "m_dati_pro"
        Me.m_dati_pro.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_pro.Text = "Pr&ove"
        '
        'm_dati_pro_spt
        '
        Me.m_dati_pro_spt.Image = CType(resources.GetObject("m_dati_pro_spt.Image"), System.Drawing.Image)
        Me.m_dati_pro_spt.Name = "m_dati_pro_spt"
        Me.m_dati_pro_spt.Size = New System.Drawing.Size(129, 22)
        Me.m_dati_pro_spt.Text = "Prove &SPT"
        '
        'm_dati_pro_cpt
        '
        Me.m_dati_pro_cpt.Image = CType(resources.GetObject("m_dati_pro_cpt.Image"), System.Drawing.Image)
        Me.m_dati_pro_cpt.Name = "m_dati_pro_cpt"
        Me.m_dati_pro_cpt.Size = New System.Drawing.Size(129, 22)
        Me.m_dati_pro_cpt.Text = "Prove &CPT"
        '
        'm_dati_cpo
        '
        Me.m_dati_cpo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_dati_cpo_qb, Me.m_dati_cpo_qs, Me.m_dati_cpo_ra, Me.ToolStripSeparator15, Me.m_dati_cpo_scpr})
        Me.m_dati_cpo.Image = CType(resources.GetObject("m_dati_cpo.Image"), System.Drawing.Image)
        Me.m_dati_cpo.Name = "m_dati_cpo"
        Me.m_dati_cpo.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_cpo.Text = "&Capacità portante"
        '
        'm_dati_cpo_qb
        '
        Me.m_dati_cpo_qb.Image = CType(resources.GetObject("m_dati_cpo_qb.Image"), System.Drawing.Image)
        Me.m_dati_cpo_qb.Name = "m_dati_cpo_qb"
        Me.m_dati_cpo_qb.Size = New System.Drawing.Size(172, 22)
        Me.m_dati_cpo_qb.Text = "Schede Qb"
        '
        'm_dati_cpo_qs
        '
        Me.m_dati_cpo_qs.Image = CType(resources.GetObject("m_dati_cpo_qs.Image"), System.Drawing.Image)
        Me.m_dati_cpo_qs.Name = "m_dati_cpo_qs"
        Me.m_dati_cpo_qs.Size = New System.Drawing.Size(172, 22)
        Me.m_dati_cpo_qs.Text = "Schede Qs"
        '
        'm_dati_cpo_ra
        '
        Me.m_dati_cpo_ra.Image = CType(resources.GetObject("m_dati_cpo_ra.Image"), System.Drawing.Image)
        Me.m_dati_cpo_ra.Name = "m_dati_cpo_ra"
        Me.m_dati_cpo_ra.Size = New System.Drawing.Size(172, 22)
        Me.m_dati_cpo_ra.Text = "Schede Ra"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(169, 6)
        '
        'm_dati_cpo_scpr
        '
        Me.m_dati_cpo_scpr.Image = CType(resources.GetObject("m_dati_cpo_scpr.Image"), System.Drawing.Image)
        Me.m_dati_cpo_scpr.Name = "m_dati_cpo_scpr"
        Me.m_dati_cpo_scpr.Size = New System.Drawing.Size(172, 22)
        Me.m_dati_cpo_scpr.Text = "Schede predefinite"
        '
        'm_dati_rtr
        '
        Me.m_dati_rtr.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_dati_rtr_tr, Me.m_dati_rtr_ks, Me.ToolStripSeparator16, Me.m_dati_rtr_scpr})
        Me.m_dati_rtr.Image = CType(resources.GetObject("m_dati_rtr.Image"), System.Drawing.Image)
        Me.m_dati_rtr.Name = "m_dati_rtr"
        Me.m_dati_rtr.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_rtr.Text = "&Resistenza trasversale"
        '
        'm_dati_rtr_tr
        '
        Me.m_dati_rtr_tr.Image = CType(resources.GetObject("m_dati_rtr_tr.Image"), System.Drawing.Image)
        Me.m_dati_rtr_tr.Name = "m_dati_rtr_tr"
        Me.m_dati_rtr_tr.Size = New System.Drawing.Size(172, 22)
        Me.m_dati_rtr_tr.Text = "Schede Tr"
        '
        'm_dati_rtr_ks
        '
        Me.m_dati_rtr_ks.Image = CType(resources.GetObject("m_dati_rtr_ks.Image"), System.Drawing.Image)
        Me.m_dati_rtr_ks.Name = "m_dati_rtr_ks"
        Me.m_dati_rtr_ks.Size = New System.Drawing.Size(172, 22)
        Me.m_dati_rtr_ks.Text = "Schede Ks"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(169, 6)
        '
        'm_dati_rtr_scpr
        '
        Me.m_dati_rtr_scpr.Image = CType(resources.GetObject("m_dati_rtr_scpr.Image"), System.Drawing.Image)
        Me.m_dati_rtr_scpr.Name = "m_dati_rtr_scpr"
        Me.m_dati_rtr_scpr.Size = New System.Drawing.Size(172, 22)
        Me.m_dati_rtr_scpr.Text = "Schede predefinite"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(190, 6)
        '
        'm_dati_ass
        '
        Me.m_dati_ass.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_dati_ass_pes, Me.m_dati_ass_pro, Me.m_dati_ass_scc, Me.ToolStripSeparator24, Me.m_dati_ass_wizmet})
        Me.m_dati_ass.Image = CType(resources.GetObject("m_dati_ass.Image"), System.Drawing.Image)
        Me.m_dati_ass.Name = "m_dati_ass"
        Me.m_dati_ass.Size = New System.Drawing.Size(193, 22)
        Me.m_dati_ass.Text = "Assegna"
        '
        'm_dati_ass_pes
        '
        Me.m_dati_ass_pes.Image = CType(resources.GetObject("m_dati_ass_pes.Image"), System.Drawing.Image)
        Me.m_dati_ass_pes.Name = "m_dati_ass_pes"
        Me.m_dati_ass_pes.Size = New System.Drawing.Size(218, 22)
        Me.m_dati_ass_pes.Text = "Palo e Stratigrafia"
        '
        'm_dati_ass_pro
        '
        Me.m_dati_ass_pro.Image = CType(resources.GetObject("m_dati_ass_pro.Image"), System.Drawing.Image)
        Me.m_dati_ass_pro.Name = "m_dati_ass_pro"
        Me.m_dati_ass_pro.Size = New System.Drawing.Size(218, 22)
        Me.m_dati_ass_pro.Text = "Prove"
        '
        'm_dati_ass_scc
        '
        Me.m_dati_ass_scc.Image = CType(resources.GetObject("m_dati_ass_scc.Image"), System.Drawing.Image)
        Me.m_dati_ass_scc.Name = "m_dati_ass_scc"
        Me.m_dati_ass_scc.Size = New System.Drawing.Size(218, 22)
        Me.m_dati_ass_scc.Text = "Schede di calcolo"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(215, 6)
        '
        'm_dati_ass_wizmet
        '
        Me.m_dati_ass_wizmet.Image = CType(resources.GetObject("m_dati_ass_wizmet.Image"), System.Drawing.Image)
        Me.m_dati_ass_wizmet.Name = "m_dati_ass_wizmet"
        Me.m_dati_ass_wizmet.Size = New System.Drawing.Size(218, 22)
        Me.m_dati_ass_wizmet.Text = "Assegna schede predefinite"
        '
        'm_calc
        '
        Me.m_calc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_calc_calcolageo, Me.m_calc_calcola, Me.ToolStripSeparator11, Me.m_file_crearelcal, Me.m_file_crearel, Me.ToolStripSeparator12, Me.m_calc_porsin})
        Me.m_calc.Name = "m_calc"
        Me.m_calc.Size = New System.Drawing.Size(59, 20)
        Me.m_calc.Text = "&Calcolo"
        '
        'm_calc_calcolageo
        '
        Me.m_calc_calcolageo.Image = CType(resources.GetObject("m_calc_calcolageo.Image"), System.Drawing.Image)
        Me.m_calc_calcolageo.Name = "m_calc_calcolageo"
        Me.m_calc_calcolageo.Size = New System.Drawing.Size(262, 22)
        Me.m_calc_calcolageo.Text = "Calcola (solo verifiche geotecniche)"
        '
        'm_calc_calcola
        '
        Me.m_calc_calcola.Image = CType(resources.GetObject("m_calc_calcola.Image"), System.Drawing.Image)
        Me.m_calc_calcola.Name = "m_calc_calcola"
        Me.m_calc_calcola.Size = New System.Drawing.Size(262, 22)
        Me.m_calc_calcola.Text = "&Calcola (tutto)"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(259, 6)
        '
        'm_file_crearelcal
        '
        Me.m_file_crearelcal.Image = CType(resources.GetObject("m_file_crearelcal.Image"), System.Drawing.Image)
        Me.m_file_crearelcal.Name = "m_file_crearelcal"
        Me.m_file_crearelcal.Size = New System.Drawing.Size(262, 22)
        Me.m_file_crearelcal.Text = "Ricalcola tutto &e crea relazione"
        '
        'm_file_crearel
        '
        Me.m_file_crearel.Image = CType(resources.GetObject("m_file_crearel.Image"), System.Drawing.Image)
        Me.m_file_crearel.Name = "m_file_crearel"
        Me.m_file_crearel.Size = New System.Drawing.Size(262, 22)
        Me.m_file_crearel.Text = "Crea &relazione"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(259, 6)
        '
        'm_calc_porsin
        '
        Me.m_calc_porsin.Image = CType(resources.GetObject("m_calc_porsin.Image"), System.Drawing.Image)
        Me.m_calc_porsin.Name = "m_calc_porsin"
        Me.m_calc_porsin.Size = New System.Drawing.Size(262, 22)
        Me.m_calc_porsin.Text = "Relazione &portata (singolo palo)"
        '
        'm_macro
        '
        Me.m_macro.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_macro_impdxf, Me.m_macro_ottmis})
        Me.m_macro.Name = "m_macro"
        Me.m_macro.Size = New System.Drawing.Size(53, 20)
        Me.m_macro.Text = "&Macro"
        '
        'm_macro_impdxf
        '
        Me.m_macro_impdxf.Image = CType(resources.GetObject("m_macro_impdxf.Image"), System.Drawing.Image)
        Me.m_macro_impdxf.Name = "m_macro_impdxf"
        Me.m_macro_impdxf.Size = New System.Drawing.Size(168, 22)
        Me.m_macro_impdxf.Text = "Pali da tavola DXF"
        '
        'm_macro_ottmis
        '
        Me.m_macro_ottmis.Image = CType(resources.GetObject("m_macro_ottmis.Image"), System.Drawing.Image)
        Me.m_macro_ottmis.Name = "m_macro_ottmis"
        Me.m_macro_ottmis.Size = New System.Drawing.Size(168, 22)
        Me.m_macro_ottmis.Text = "Fondazione mista"
        '
        'm_stru
        '
        Me.m_stru.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_stru_cmdannult, Me.m_stru_cmdanntut, Me.ToolStripSeparator26, Me.m_stru_discalpm, Me.m_stru_discalpol, Me.ToolStripSeparator13, Me.m_stru_opz, Me.m_stru_opzrel, Me.m_stru_opzcal})
        Me.m_stru.Name = "m_stru"
        Me.m_stru.Size = New System.Drawing.Size(71, 20)
        Me.m_stru.Text = "&Strumenti"
        '
        'm_stru_cmdannult
        '
        Me.m_stru_cmdannult.Image = CType(resources.GetObject("m_stru_cmdannult.Image"), System.Drawing.Image)
        Me.m_stru_cmdannult.Name = "m_stru_cmdannult"
        Me.m_stru_cmdannult.Size = New System.Drawing.Size(208, 22)
        Me.m_stru_cmdannult.Text = "Interrompi &ultimo"
        '
        'm_stru_cmdanntut
        '
        Me.m_stru_cmdanntut.Image = CType(resources.GetObject("m_stru_cmdanntut.Image"), System.Drawing.Image)
        Me.m_stru_cmdanntut.Name = "m_stru_cmdanntut"
        Me.m_stru_cmdanntut.Size = New System.Drawing.Size(208, 22)
        Me.m_stru_cmdanntut.Text = "Interrompi &tutti"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(205, 6)
        '
        'm_stru_discalpm
        '
        Me.m_stru_discalpm.Image = CType(resources.GetObject("m_stru_discalpm.Image"), System.Drawing.Image)
        Me.m_stru_discalpm.Name = "m_stru_discalpm"
        Me.m_stru_discalpm.Size = New System.Drawing.Size(208, 22)
        Me.m_stru_discalpm.Text = "Disponi callout sui pali"
        '
        'm_stru_discalpol
        '
        Me.m_stru_discalpol.Image = CType(resources.GetObject("m_stru_discalpol.Image"), System.Drawing.Image)
        Me.m_stru_discalpol.Name = "m_stru_discalpol"
        Me.m_stru_discalpol.Size = New System.Drawing.Size(208, 22)
        Me.m_stru_discalpol.Text = "Disponi callout in cerchio"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(205, 6)
        '
        'm_stru_opz
        '
        Me.m_stru_opz.Image = CType(resources.GetObject("m_stru_opz.Image"), System.Drawing.Image)
        Me.m_stru_opz.Name = "m_stru_opz"
        Me.m_stru_opz.Size = New System.Drawing.Size(208, 22)
        Me.m_stru_opz.Text = "&Opzioni"
        '
        'm_stru_opzrel
        '
        Me.m_stru_opzrel.Image = CType(resources.GetObject("m_stru_opzrel.Image"), System.Drawing.Image)
        Me.m_stru_opzrel.Name = "m_stru_opzrel"
        Me.m_stru_opzrel.Size = New System.Drawing.Size(208, 22)
        Me.m_stru_opzrel.Text = "Opzioni &relazione"
        '
        'm_stru_opzcal
        '
        Me.m_stru_opzcal.Image = CType(resources.GetObject("m_stru_opzcal.Image"), System.Drawing.Image)
        Me.m_stru_opzcal.Name = "m_stru_opzcal"
        Me.m_stru_opzcal.Size = New System.Drawing.Size(208, 22)
        Me.m_stru_opzcal.Text = "Opzioni &calcolo"
        '
        'm_info
        '
        Me.m_info.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_info_manu, Me.m_info_tuto, Me.ToolStripSeparator9, Me.m_info_ifas, Me.m_info_cont})
        Me.m_info.Name = "m_info"
        Me.m_info.Size = New System.Drawing.Size(24, 20)
        Me.m_info.Text = "?"
        '
        'm_info_manu
        '
        Me.m_info_manu.Image = CType(resources.GetObject("m_info_manu.Image"), System.Drawing.Image)
        Me.m_info_manu.Name = "m_info_manu"
        Me.m_info_manu.Size = New System.Drawing.Size(205, 22)
        Me.m_info_manu.Text = "Sommario"
        '
        'm_info_tuto
        '
        Me.m_info_tuto.Image = CType(resources.GetObject("m_info_tuto.Image"), System.Drawing.Image)
        Me.m_info_tuto.Name = "m_info_tuto"
        Me.m_info_tuto.Size = New System.Drawing.Size(205, 22)
        Me.m_info_tuto.Text = "Tutorial"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(202, 6)
        '
        'm_info_ifas
        '
        Me.m_info_ifas.Image = CType(resources.GetObject("m_info_ifas.Image"), System.Drawing.Image)
        Me.m_info_ifas.Name = "m_info_ifas"
        Me.m_info_ifas.Size = New System.Drawing.Size(205, 22)
        Me.m_info_ifas.Text = "Invio file per &Assistenza..."
        '
        'm_info_cont
        '
        Me.m_info_cont.Image = CType(resources.GetObject("m_info_cont.Image"), System.Drawing.Image)
        Me.m_info_cont.Name = "m_info_cont"
        Me.m_info_cont.Size = New System.Drawing.Size(205, 22)
        Me.m_info_cont.Text = "Informazioni su..."
        '
        'c_tool
        '
        Me.c_tool.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_nuovo, Me.c_tool_apri, Me.c_tool_salva, Me.c_tool_stampa, Me.toolStripSeparator, Me.c_tool_taglia, Me.c_tool_copia, Me.c_tool_incolla, Me.ToolStripSeparator2, Me.c_tool_tpa, Me.c_tool_sez, Me.ToolStripSeparator8, Me.c_tool_norm, Me.c_tool_mat, Me.c_tool_cas, Me.ToolStripSeparator6, Me.c_tool_tte, Me.c_tool_str, Me.c_tool_spt, Me.c_tool_cpt, Me.toolStripSeparator1, Me.c_tool_cpo, Me.c_tool_rtr, Me.c_tool_ass, Me.ToolStripSeparator21, Me.c_tool_calcola, Me.ToolStripSeparator7, Me.c_tool_wnd, Me.c_tool_info})
        Me.c_tool.Location = New System.Drawing.Point(3, 24)
        Me.c_tool.Name = "c_tool"
        Me.c_tool.Size = New System.Drawing.Size(596, 25)
        Me.c_tool.TabIndex = 2
        '
        'c_tool_nuovo
        '
        Me.c_tool_nuovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_nuovo.Image = CType(resources.GetObject("c_tool_nuovo.Image"), System.Drawing.Image)
        Me.c_tool_nuovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_nuovo.Name = "c_tool_nuovo"
        Me.c_tool_nuovo.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_nuovo.Text = "&Nuovo"
        '
        'c_tool_apri
        '
        Me.c_tool_apri.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_apri.Image = CType(resources.GetObject("c_tool_apri.Image"), System.Drawing.Image)
        Me.c_tool_apri.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_apri.Name = "c_tool_apri"
        Me.c_tool_apri.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_apri.Text = "&Apri"
        '
        'c_tool_salva
        '
        Me.c_tool_salva.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_salva.Image = CType(resources.GetObject("c_tool_salva.Image"), System.Drawing.Image)
        Me.c_tool_salva.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_salva.Name = "c_tool_salva"
        Me.c_tool_salva.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_salva.Text = "&Salva"
        '
        'c_tool_stampa
        '
        Me.c_tool_stampa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_stampa.Enabled = False
        Me.c_tool_stampa.Image = CType(resources.GetObject("c_tool_stampa.Image"), System.Drawing.Image)
        Me.c_tool_stampa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_stampa.Name = "c_tool_stampa"
        Me.c_tool_stampa.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_stampa.Text = "&Stampa"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_taglia
        '
        Me.c_tool_taglia.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_taglia.Enabled = False
        Me.c_tool_taglia.Image = CType(resources.GetObject("c_tool_taglia.Image"), System.Drawing.Image)
        Me.c_tool_taglia.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_taglia.Name = "c_tool_taglia"
        Me.c_tool_taglia.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_taglia.Text = "&Taglia"
        '
        'c_tool_copia
        '
        Me.c_tool_copia.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_copia.Enabled = False
        Me.c_tool_copia.Image = CType(resources.GetObject("c_tool_copia.Image"), System.Drawing.Image)
        Me.c_tool_copia.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_copia.Name = "c_tool_copia"
        Me.c_tool_copia.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_copia.Text = "&Copia"
        '
        'c_tool_incolla
        '
        Me.c_tool_incolla.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_incolla.Enabled = False
        Me.c_tool_incolla.Image = CType(resources.GetObject("c_tool_incolla.Image"), System.Drawing.Image)
        Me.c_tool_incolla.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_incolla.Name = "c_tool_incolla"
        Me.c_tool_incolla.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_incolla.Text = "&Incolla"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_tpa
        '
        Me.c_tool_tpa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_tpa.Image = CType(resources.GetObject("c_tool_tpa.Image"), System.Drawing.Image)
        Me.c_tool_tpa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_tpa.Name = "c_tool_tpa"
        Me.c_tool_tpa.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_tpa.Text = "Tipologie di &Pali"
        '
        'c_tool_sez
        '
        Me.c_tool_sez.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_sez.Image = CType(resources.GetObject("c_tool_sez.Image"), System.Drawing.Image)
        Me.c_tool_sez.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_sez.Name = "c_tool_sez"
        Me.c_tool_sez.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_sez.Text = "&Sezioni"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_norm
        '
        Me.c_tool_norm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_norm.Image = CType(resources.GetObject("c_tool_norm.Image"), System.Drawing.Image)
        Me.c_tool_norm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_norm.Name = "c_tool_norm"
        Me.c_tool_norm.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_norm.Text = "&Normativa"
        '
        'c_tool_mat
        '
        Me.c_tool_mat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_mat.Image = CType(resources.GetObject("c_tool_mat.Image"), System.Drawing.Image)
        Me.c_tool_mat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_mat.Name = "c_tool_mat"
        Me.c_tool_mat.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_mat.Text = "&Materiali"
        '
        'c_tool_cas
        '
        Me.c_tool_cas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_cas.Image = CType(resources.GetObject("c_tool_cas.Image"), System.Drawing.Image)
        Me.c_tool_cas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_cas.Name = "c_tool_cas"
        Me.c_tool_cas.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_cas.Text = "&Casi di Carico"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_tte
        '
        Me.c_tool_tte.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_tte.Image = CType(resources.GetObject("c_tool_tte.Image"), System.Drawing.Image)
        Me.c_tool_tte.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_tte.Name = "c_tool_tte"
        Me.c_tool_tte.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_tte.Text = "Tipologie di &Terreni"
        '
        'c_tool_str
        '
        Me.c_tool_str.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_str.Image = CType(resources.GetObject("c_tool_str.Image"), System.Drawing.Image)
        Me.c_tool_str.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_str.Name = "c_tool_str"
        Me.c_tool_str.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_str.Text = "&Stratigrafie"
        '
        'c_tool_spt
        '
        Me.c_tool_spt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_spt.Image = CType(resources.GetObject("c_tool_spt.Image"), System.Drawing.Image)
        Me.c_tool_spt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_spt.Name = "c_tool_spt"
        Me.c_tool_spt.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_spt.Text = "&Prove SPT"
        '
        'c_tool_cpt
        '
        Me.c_tool_cpt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_cpt.Image = CType(resources.GetObject("c_tool_cpt.Image"), System.Drawing.Image)
        Me.c_tool_cpt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_cpt.Name = "c_tool_cpt"
        Me.c_tool_cpt.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_cpt.Text = "Prove &CPT"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_cpo
        '
        Me.c_tool_cpo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_cpo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_cpo_qb, Me.c_tool_cpo_qs, Me.c_tool_cpo_ra, Me.ToolStripSeparator22, Me.c_tool_cpo_scpr})
        Me.c_tool_cpo.Image = CType(resources.GetObject("c_tool_cpo.Image"), System.Drawing.Image)
        Me.c_tool_cpo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_cpo.Name = "c_tool_cpo"
        Me.c_tool_cpo.Size = New System.Drawing.Size(32, 22)
        Me.c_tool_cpo.Text = "Capacità portante"
        '
        'c_tool_cpo_qb
        '
        Me.c_tool_cpo_qb.Image = CType(resources.GetObject("c_tool_cpo_qb.Image"), System.Drawing.Image)
        Me.c_tool_cpo_qb.Name = "c_tool_cpo_qb"
        Me.c_tool_cpo_qb.Size = New System.Drawing.Size(172, 22)
        Me.c_tool_cpo_qb.Text = "Schede Qb"
        '
        'c_tool_cpo_qs
        '
        Me.c_tool_cpo_qs.Image = CType(resources.GetObject("c_tool_cpo_qs.Image"), System.Drawing.Image)
        Me.c_tool_cpo_qs.Name = "c_tool_cpo_qs"
        Me.c_tool_cpo_qs.Size = New System.Drawing.Size(172, 22)
        Me.c_tool_cpo_qs.Text = "Schede Qs"
        '
        'c_tool_cpo_ra
        '
        Me.c_tool_cpo_ra.Image = CType(resources.GetObject("c_tool_cpo_ra.Image"), System.Drawing.Image)
        Me.c_tool_cpo_ra.Name = "c_tool_cpo_ra"
        Me.c_tool_cpo_ra.Size = New System.Drawing.Size(172, 22)
        Me.c_tool_cpo_ra.Text = "Schede Ra"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(169, 6)
        '
        'c_tool_cpo_scpr
        '
        Me.c_tool_cpo_scpr.Image = CType(resources.GetObject("c_tool_cpo_scpr.Image"), System.Drawing.Image)
        Me.c_tool_cpo_scpr.Name = "c_tool_cpo_scpr"
        Me.c_tool_cpo_scpr.Size = New System.Drawing.Size(172, 22)
        Me.c_tool_cpo_scpr.Text = "Schede predefinite"
        '
        'c_tool_rtr
        '
        Me.c_tool_rtr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_rtr.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_rtr_tr, Me.c_tool_rtr_ks, Me.ToolStripSeparator23, Me.c_tool_rtr_scpr})
        Me.c_tool_rtr.Image = CType(resources.GetObject("c_tool_rtr.Image"), System.Drawing.Image)
        Me.c_tool_rtr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_rtr.Name = "c_tool_rtr"
        Me.c_tool_rtr.Size = New System.Drawing.Size(32, 22)
        Me.c_tool_rtr.Text = "Resistenza trasversale"
        '
        'c_tool_rtr_tr
        '
        Me.c_tool_rtr_tr.Image = CType(resources.GetObject("c_tool_rtr_tr.Image"), System.Drawing.Image)
        Me.c_tool_rtr_tr.Name = "c_tool_rtr_tr"
        Me.c_tool_rtr_tr.Size = New System.Drawing.Size(172, 22)
        Me.c_tool_rtr_tr.Text = "Schede Tr"
        '
        'c_tool_rtr_ks
        '
        Me.c_tool_rtr_ks.Image = CType(resources.GetObject("c_tool_rtr_ks.Image"), System.Drawing.Image)
        Me.c_tool_rtr_ks.Name = "c_tool_rtr_ks"
        Me.c_tool_rtr_ks.Size = New System.Drawing.Size(172, 22)
        Me.c_tool_rtr_ks.Text = "Schede Ks"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(169, 6)
        '
        'c_tool_rtr_scpr
        '
        Me.c_tool_rtr_scpr.Image = CType(resources.GetObject("c_tool_rtr_scpr.Image"), System.Drawing.Image)
        Me.c_tool_rtr_scpr.Name = "c_tool_rtr_scpr"
        Me.c_tool_rtr_scpr.Size = New System.Drawing.Size(172, 22)
        Me.c_tool_rtr_scpr.Text = "Schede predefinite"
        '
        'c_tool_ass
        '
        Me.c_tool_ass.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_ass.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_ass_pes, Me.c_tool_ass_pro, Me.c_tool_ass_scc, Me.ToolStripSeparator25, Me.c_tool_ass_wizmet})
        Me.c_tool_ass.Image = CType(resources.GetObject("c_tool_ass.Image"), System.Drawing.Image)
        Me.c_tool_ass.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_ass.Name = "c_tool_ass"
        Me.c_tool_ass.Size = New System.Drawing.Size(32, 22)
        Me.c_tool_ass.Text = "Assegna"
        '
        'c_tool_ass_pes
        '
        Me.c_tool_ass_pes.Image = CType(resources.GetObject("c_tool_ass_pes.Image"), System.Drawing.Image)
        Me.c_tool_ass_pes.Name = "c_tool_ass_pes"
        Me.c_tool_ass_pes.Size = New System.Drawing.Size(218, 22)
        Me.c_tool_ass_pes.Text = "Palo e stratigrafia"
        '
        'c_tool_ass_pro
        '
        Me.c_tool_ass_pro.Image = CType(resources.GetObject("c_tool_ass_pro.Image"), System.Drawing.Image)
        Me.c_tool_ass_pro.Name = "c_tool_ass_pro"
        Me.c_tool_ass_pro.Size = New System.Drawing.Size(218, 22)
        Me.c_tool_ass_pro.Text = "Prove"
        '
        'c_tool_ass_scc
        '
        Me.c_tool_ass_scc.Image = CType(resources.GetObject("c_tool_ass_scc.Image"), System.Drawing.Image)
        Me.c_tool_ass_scc.Name = "c_tool_ass_scc"
        Me.c_tool_ass_scc.Size = New System.Drawing.Size(218, 22)
        Me.c_tool_ass_scc.Text = "Schede di calcolo"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(215, 6)
        '
        'c_tool_ass_wizmet
        '
        Me.c_tool_ass_wizmet.Image = CType(resources.GetObject("c_tool_ass_wizmet.Image"), System.Drawing.Image)
        Me.c_tool_ass_wizmet.Name = "c_tool_ass_wizmet"
        Me.c_tool_ass_wizmet.Size = New System.Drawing.Size(218, 22)
        Me.c_tool_ass_wizmet.Text = "Assegna schede predefinite"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_calcola
        '
        Me.c_tool_calcola.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_calcola.Image = CType(resources.GetObject("c_tool_calcola.Image"), System.Drawing.Image)
        Me.c_tool_calcola.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_calcola.Name = "c_tool_calcola"
        Me.c_tool_calcola.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_calcola.Text = "Esegui &calcolo"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'c_tool_wnd
        '
        Me.c_tool_wnd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_wnd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_wnd_or, Me.c_tool_wnd_ve})
        Me.c_tool_wnd.Image = CType(resources.GetObject("c_tool_wnd.Image"), System.Drawing.Image)
        Me.c_tool_wnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_wnd.Name = "c_tool_wnd"
        Me.c_tool_wnd.Size = New System.Drawing.Size(32, 22)
        Me.c_tool_wnd.Text = "Disponi"
        '
        'c_tool_wnd_or
        '
        Me.c_tool_wnd_or.Image = CType(resources.GetObject("c_tool_wnd_or.Image"), System.Drawing.Image)
        Me.c_tool_wnd_or.Name = "c_tool_wnd_or"
        Me.c_tool_wnd_or.Size = New System.Drawing.Size(171, 22)
        Me.c_tool_wnd_or.Text = "Disponi orizzontali"
        '
        'c_tool_wnd_ve
        '
        Me.c_tool_wnd_ve.Image = CType(resources.GetObject("c_tool_wnd_ve.Image"), System.Drawing.Image)
        Me.c_tool_wnd_ve.Name = "c_tool_wnd_ve"
        Me.c_tool_wnd_ve.Size = New System.Drawing.Size(171, 22)
        Me.c_tool_wnd_ve.Text = "Disponi verticali"
        '
        'c_tool_info
        '
        Me.c_tool_info.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_tool_info.Image = CType(resources.GetObject("c_tool_info.Image"), System.Drawing.Image)
        Me.c_tool_info.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_tool_info.Name = "c_tool_info"
        Me.c_tool_info.Size = New System.Drawing.Size(23, 22)
        Me.c_tool_info.Text = "&?"
        '
        'c_tool_inp
        '
        Me.c_tool_inp.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool_inp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_inp_lab, Me.c_tool_inp_txt})
        Me.c_tool_inp.Location = New System.Drawing.Point(3, 49)
        Me.c_tool_inp.Name = "c_tool_inp"
        Me.c_tool_inp.Size = New System.Drawing.Size(250, 25)
        Me.c_tool_inp.TabIndex = 4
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
        'c_tool_dis
        '
        Me.c_tool_dis.Dock = System.Windows.Forms.DockStyle.None
        Me.c_tool_dis.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_tool_dis_lab, Me.c_tool_dis_pma, Me.c_tool_dis_cas, Me.c_tool_dis_ses})
        Me.c_tool_dis.Location = New System.Drawing.Point(3, 74)
        Me.c_tool_dis.Name = "c_tool_dis"
        Me.c_tool_dis.Size = New System.Drawing.Size(857, 25)
        Me.c_tool_dis.TabIndex = 5
        '
        'c_tool_dis_lab
        '
        Me.c_tool_dis_lab.Name = "c_tool_dis_lab"
        Me.c_tool_dis_lab.Size = New System.Drawing.Size(59, 22)
        Me.c_tool_dis_lab.Text = "Seleziona:"
        '
        'c_tool_dis_pma
        '
        Me.c_tool_dis_pma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_tool_dis_pma.Name = "c_tool_dis_pma"
        Me.c_tool_dis_pma.Size = New System.Drawing.Size(240, 25)
        '
        'c_tool_dis_cas
        '
        Me.c_tool_dis_cas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_tool_dis_cas.Name = "c_tool_dis_cas"
        Me.c_tool_dis_cas.Size = New System.Drawing.Size(300, 25)
        '
        'c_tool_dis_ses
        '
        Me.c_tool_dis_ses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_tool_dis_ses.Name = "c_tool_dis_ses"
        Me.c_tool_dis_ses.Size = New System.Drawing.Size(240, 25)
        '
        'c_iml_tab0
        '
        Me.c_iml_tab0.ImageStream = CType(resources.GetObject("c_iml_tab0.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.c_iml_tab0.TransparentColor = System.Drawing.Color.Transparent
        Me.c_iml_tab0.Images.SetKeyName(0, "tree.png")
        Me.c_iml_tab0.Images.SetKeyName(1, "cubes.png")
        '
        'c_aprifile
        '
        Me.c_aprifile.FileName = "OpenFileDialog1"
        '
        'c_cmd_coda
        '
        Me.c_cmd_coda.NumeroMax = 2
        '
        'Principale
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1142, 896)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Principale"
        Me.Text = "IS Palificate"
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
        Me.c_splcon1.Panel1.ResumeLayout(False)
        Me.c_splcon1.Panel2.ResumeLayout(False)
        CType(Me.c_splcon1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splcon1.ResumeLayout(False)
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_cmcad.ResumeLayout(False)
        Me.c_cmcad.PerformLayout()
        Me.c_tab1.ResumeLayout(False)
        Me.c_tab1_cad.ResumeLayout(False)
        CType(Me.c_cad_det, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_tab1_rel.ResumeLayout(False)
        Me.c_tablat.ResumeLayout(False)
        Me.c_tablat_gra.ResumeLayout(False)
        Me.c_tablat_gra.PerformLayout()
        Me.c_pancol_gra.ResumeLayout(False)
        Me.c_ten0_gra.ResumeLayout(False)
        Me.c_pan0_gra.ResumeLayout(False)
        Me.c_ten1_gra.ResumeLayout(False)
        Me.c_pan1_gra.ResumeLayout(False)
        Me.c_pan1_gra.PerformLayout()
        Me.c_ten2_gra.ResumeLayout(False)
        Me.c_pan2_gra.ResumeLayout(False)
        Me.c_pan2_gra.PerformLayout()
        CType(Me.c_od_csld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_od_cst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_tablat_geo.ResumeLayout(False)
        Me.c_tablat_geo.PerformLayout()
        Me.c_pancol_geo.ResumeLayout(False)
        Me.c_ten0_geo.ResumeLayout(False)
        Me.c_pan0_geo.ResumeLayout(False)
        Me.c_ten1_geo.ResumeLayout(False)
        Me.c_pan1_geo.ResumeLayout(False)
        Me.c_pan1_geo.PerformLayout()
        Me.c_ten2_geo.ResumeLayout(False)
        Me.c_pan2_geo.ResumeLayout(False)
        Me.c_tablat_car.ResumeLayout(False)
        Me.c_tablat_car.PerformLayout()
        Me.c_pancol_car.ResumeLayout(False)
        Me.c_ten0_car.ResumeLayout(False)
        Me.c_pan0_car.ResumeLayout(False)
        Me.c_pan0_car.PerformLayout()
        Me.c_ten1_car.ResumeLayout(False)
        Me.c_pan1_car.ResumeLayout(False)
        Me.c_ten2_car.ResumeLayout(False)
        Me.c_pan2_car.ResumeLayout(False)
        Me.c_menu.ResumeLayout(False)
        Me.c_menu.PerformLayout()
        Me.c_tool.ResumeLayout(False)
        Me.c_tool.PerformLayout()
        Me.c_tool_inp.ResumeLayout(False)
        Me.c_tool_inp.PerformLayout()
        Me.c_tool_dis.ResumeLayout(False)
        Me.c_tool_dis.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
