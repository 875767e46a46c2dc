' Declares the controls of a Windows Forms window: a menu bar, several tool strips, a status
' strip, a context menu, file dialogs, side tab pages built from collapsible panels and string
' grids, two OmniaIS CAD controls, a tree view and a web browser. Apart from components, each
' field is declared Friend WithEvents. Handler methods in this class can therefore bind to a
' field's events with Handles clauses, and any code in the same assembly can reach a control by
' its name. The Imports bring the OmniaIS namespaces into scope, so their types can be used
' without qualification.
Imports OmniaIS
Imports OmniaIS.Risorse
Imports OmniaIS.Geotec
Imports OmniaIS.Norme

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A ToolStripContainer has four edge panels that can dock the MenuStrip and ToolStrips
    ''' declared below, plus a central content panel; the order of these declarations sets neither a
    ''' control's position nor its z-order.
    ''' </summary>
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    ''' <summary>
    ''' The c_status_ fields below are ToolStripStatusLabel items, and a ToolStripItem is only drawn
    ''' once it is added to a ToolStrip-derived host such as this StatusStrip.
    ''' </summary>
    Friend WithEvents c_status As System.Windows.Forms.StatusStrip
    Friend WithEvents c_status_txt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_xy As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' The m_ fields follow a parent_child naming pattern, as with m_file and m_file_nuovo, but
    ''' names do not build the menu tree; nesting comes only from adding an item to its parent's
    ''' DropDownItems.
    ''' </summary>
    Friend WithEvents c_menu As System.Windows.Forms.MenuStrip
    Friend WithEvents m_file As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_file_nuovo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_file_apri As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_file_salva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_file_salvacn As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators have no behaviour of their own, and their numeric suffixes do not follow screen
    ''' order: ToolStripSeparator10 is declared before ToolStripSeparator13, and ToolStripSeparator9
    ''' comes after both.
    ''' </summary>
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_file_esci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_cmdannult As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_cmdanntut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_stru_opz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_opzrel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_sez As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_tpa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_info_manu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_info_ifas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_info_cont As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Each ToolStripButton raises its own Click. Where a button and a menu item share a suffix,
    ''' such as c_tool_sez and m_dati_sez, nothing here links the pair, so the same action must be
    ''' bound to both.
    ''' </summary>
    Friend WithEvents c_tool As System.Windows.Forms.ToolStrip
    Friend WithEvents c_tool_nuovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_apri As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_salva As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_stampa As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_taglia As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_copia As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_incolla As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_sez As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_tpa As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_norm As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_mat As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_calcola As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_info As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A dialog instance kept in a field keeps its FileName and FilterIndex between ShowDialog
    ''' calls, so the last path chosen reappears; FileName holds a usable path only when ShowDialog
    ''' returns DialogResult.OK.
    ''' </summary>
    Friend WithEvents c_aprifile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents c_salvafile As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' A ToolStripTextBox exposes its text only as a string, so numeric input typed here must be
    ''' parsed and may arrive empty or malformed.
    ''' </summary>
    Friend WithEvents c_tool_inp As System.Windows.Forms.ToolStrip
    Friend WithEvents c_tool_inp_lab As System.Windows.Forms.ToolStripLabel
    Friend WithEvents c_tool_inp_txt As System.Windows.Forms.ToolStripTextBox
    ''' <summary>
    ''' c_msg_box and c_cmd_coda are OmniaIS types held as WithEvents fields, like the WinForms
    ''' controls, so any events they expose can also be bound with Handles.
    ''' </summary>
    Friend WithEvents c_msg_box As OmniaIS.AppMsgMessageBox
    ''' <summary>
    ''' A single ToolTip serves many controls: SetToolTip stores the text per control inside the
    ''' ToolTip, not on the control itself.
    ''' </summary>
    Friend WithEvents c_tip As System.Windows.Forms.ToolTip
    Friend WithEvents c_cmd_coda As OmniaIS.AppCodaComandi
    ''' <summary>
    ''' A ContextMenuStrip opens on right-click only after it is assigned to a control's
    ''' ContextMenuStrip property, or when Show is called on it directly.
    ''' </summary>
    Friend WithEvents c_cmcad As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents c_cmcad_ott As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_cmcad_rid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_cmcad_zoomin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_cmcad_zoomout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_cmcad_tra As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' SplitContainer splits its area into Panel1 and Panel2 with a movable splitter;
    ''' SplitterDistance must stay between Panel1MinSize and the width minus Panel2MinSize, and
    ''' setting it outside that range throws.
    ''' </summary>
    Friend WithEvents c_splcon0 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Handles clauses bind to a field, not to an object type, so a handler written for c_cad does
    ''' not receive events from c_cad_det, the other CtrMiniCad field.
    ''' </summary>
    Friend WithEvents c_cad As OmniaIS.CtrMiniCad
    Friend WithEvents c_status_cmdtitolo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_cmdtesto As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' c_tablat_geo, c_tablat_car and c_tablat_gra are the pages of this TabControl. Their icons
    ''' come from c_iml_tablat through each page's ImageIndex or ImageKey, and an index with no
    ''' matching image shows no icon.
    ''' </summary>
    Friend WithEvents c_tablat As System.Windows.Forms.TabControl
    Friend WithEvents c_tablat_geo As System.Windows.Forms.TabPage
    Friend WithEvents c_tablat_car As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Each tab suffix (geo, car, gra) repeats the same layout set: one CtrPanColonna and three
    ''' numbered CtrPanTendina and Panel pairs, ten0 with pan0 through ten2 with pan2, giving seven
    ''' fields per suffix.
    ''' </summary>
    Friend WithEvents c_pancol_geo As OmniaIS.CtrPanColonna
    Friend WithEvents c_ten0_geo As OmniaIS.CtrPanTendina
    Friend WithEvents c_pan0_geo As System.Windows.Forms.Panel
    ''' <summary>
    ''' c_pma is one of three CtrGriStringhe grids that each have svu, agg and eli buttons named
    ''' after them; c_eosver and c_eospas follow the same pattern below.
    ''' </summary>
    Friend WithEvents c_pma_svu As System.Windows.Forms.Button
    Friend WithEvents c_pma As OmniaIS.CtrGriStringhe
    Friend WithEvents c_pma_agg As System.Windows.Forms.Button
    Friend WithEvents c_pma_eli As System.Windows.Forms.Button
    ''' <summary>
    ''' c_ten1_geo is declared here, but its partner c_pan1_geo appears much further down;
    ''' declaration order does not follow layout.
    ''' </summary>
    Friend WithEvents c_ten1_geo As OmniaIS.CtrPanTendina
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_cmcad_gri As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These four ToolStripTextBox items sit inside the context menu, so their values are plain
    ''' strings that must be parsed before use as numbers and can be empty.
    ''' </summary>
    Friend WithEvents c_cmcad_grix As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents c_cmcad_griy As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents c_cmcad_grix0 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents c_cmcad_griy0 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents c_eosver_svu As System.Windows.Forms.Button
    Friend WithEvents c_eosver_agg As System.Windows.Forms.Button
    Friend WithEvents c_eosver_eli As System.Windows.Forms.Button
    Friend WithEvents c_eosver As OmniaIS.CtrGriStringhe
    Friend WithEvents c_ten0_gra As OmniaIS.CtrPanTendina
    Friend WithEvents c_pan0_gra As System.Windows.Forms.Panel
    Friend WithEvents c_eospas_svu As System.Windows.Forms.Button
    Friend WithEvents c_eospas As OmniaIS.CtrGriStringhe
    Friend WithEvents c_eospas_agg As System.Windows.Forms.Button
    Friend WithEvents c_eospas_eli As System.Windows.Forms.Button
    ''' <summary>
    ''' m_dati_cas and c_tool_cas repeat the menu-and-button pairing; the same holds for tte, str,
    ''' spt and cpt below.
    ''' </summary>
    Friend WithEvents m_dati_cas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_cas As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_tte As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_dati_tte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_str As System.Windows.Forms.ToolStripButton
    Friend WithEvents m_dati_str As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_spt As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_cpt As System.Windows.Forms.ToolStripButton
    Friend WithEvents m_dati_pro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_pro_spt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_pro_cpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_cpo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_cpo_qb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_cpo_qs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_dati_cpo_scpr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_calc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_calc_calcola As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_calc_porsin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' m_file_crearelcal and m_file_crearel share a stem but are separate items, each raising its
    ''' own Click.
    ''' </summary>
    Friend WithEvents m_file_crearelcal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_file_crearel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_opzcal As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' c_tool_dis is a third tool strip; its label and its three ToolStripComboBox items, including
    ''' c_tool_dis_pma further down, share the c_tool_dis_ prefix.
    ''' </summary>
    Friend WithEvents c_tool_dis As System.Windows.Forms.ToolStrip
    Friend WithEvents c_tool_dis_lab As System.Windows.Forms.ToolStripLabel
    Friend WithEvents c_tool_dis_cas As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents c_tool_dis_ses As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents c_pancol_car As OmniaIS.CtrPanColonna
    Friend WithEvents c_ten1_car As OmniaIS.CtrPanTendina
    Friend WithEvents c_ten2_car As OmniaIS.CtrPanTendina
    Friend WithEvents c_pan1_car As System.Windows.Forms.Panel
    Friend WithEvents c_ten0_car As OmniaIS.CtrPanTendina
    Friend WithEvents c_pan0_car As System.Windows.Forms.Panel
    Friend WithEvents c_pan2_car As System.Windows.Forms.Panel
    ''' <summary>
    ''' c_car_appl and c_car_calc are grids with no svu, agg or eli buttons, unlike c_pma, c_eosver
    ''' and c_eospas.
    ''' </summary>
    Friend WithEvents c_car_appl As OmniaIS.CtrGriStringhe
    Friend WithEvents c_car_calc As OmniaIS.CtrGriStringhe
    ''' <summary>
    ''' RadioButtons that share a parent and keep AutoCheck on exclude one another automatically,
    ''' and each switch raises CheckedChanged twice, once on the button being cleared and once on
    ''' the one being set, so a handler should test Checked.
    ''' </summary>
    Friend WithEvents c_orso_eo As System.Windows.Forms.RadioButton
    Friend WithEvents c_orso_pm As System.Windows.Forms.RadioButton
    Friend WithEvents c_tablat_gra As System.Windows.Forms.TabPage
    Friend WithEvents c_pancol_gra As OmniaIS.CtrPanColonna
    Friend WithEvents c_pan1_geo As System.Windows.Forms.Panel
    Friend WithEvents c_ten2_geo As OmniaIS.CtrPanTendina
    Friend WithEvents c_pan2_geo As System.Windows.Forms.Panel
    ''' <summary>
    ''' NumericUpDown holds a Decimal Value clamped to Minimum and Maximum; assigning a Value
    ''' outside that range in code throws ArgumentOutOfRangeException, and ValueChanged fires on
    ''' code assignments as well as user edits.
    ''' </summary>
    Friend WithEvents c_od_cst As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_iml_tablat As System.Windows.Forms.ImageList
    ''' <summary>
    ''' A ToolStripSplitButton raises ButtonClick when its main face is pressed, while c_tool_wnd_or
    ''' and c_tool_wnd_ve raise their own Click from the drop-down, so the face and the items need
    ''' separate handling.
    ''' </summary>
    Friend WithEvents c_tool_wnd As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents c_tool_wnd_or As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_wnd_ve As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_cad_det As OmniaIS.CtrMiniCad
    Friend WithEvents m_dati_rtr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_rtr_tr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_rtr_ks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_dati_rtr_scpr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' c_eos_zppo, c_eos_hstr, c_eos_fmag and c_eos_hmag are the four CtrNumero fields, each paired
    ''' with a Label declared next to it.
    ''' </summary>
    Friend WithEvents c_eos_zppo As OmniaIS.CtrNumero
    Friend WithEvents c_iml_tab0 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Tree nodes pick their icons from c_iml_alb through ImageIndex, and SelectedImageIndex
    ''' applies while a node is selected; the seven buttons prefixed c_od_alb_ share this tree's
    ''' prefix.
    ''' </summary>
    Friend WithEvents c_od_alb As System.Windows.Forms.TreeView
    Friend WithEvents c_iml_alb As System.Windows.Forms.ImageList
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents c_eos_hstr As OmniaIS.CtrNumero
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents c_eos_fmag As OmniaIS.CtrNumero
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c_eos_hmag As OmniaIS.CtrNumero
    ''' <summary>
    ''' A ToolStripComboBox has SelectedIndex -1 when nothing is chosen, and clearing or refilling
    ''' Items in code can raise SelectedIndexChanged, so a handler must allow for -1.
    ''' </summary>
    Friend WithEvents c_tool_dis_pma As System.Windows.Forms.ToolStripComboBox
    ''' <summary>
    ''' c_splcon1 is a second SplitContainer, separate from c_splcon0; c_tab1 holds the pages
    ''' c_tab1_cad and c_tab1_rel, with icons from c_iml_tab1.
    ''' </summary>
    Friend WithEvents c_splcon1 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_tab1 As System.Windows.Forms.TabControl
    Friend WithEvents c_tab1_cad As System.Windows.Forms.TabPage
    Friend WithEvents c_tab1_rel As System.Windows.Forms.TabPage
    Friend WithEvents c_iml_tab1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_dati_norm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_mat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_cmcad_espjpg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_cmcad_espdxf As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' WebBrowser loads content asynchronously: after DocumentText or Navigate is set, Document is
    ''' complete only once DocumentCompleted has fired.
    ''' </summary>
    Friend WithEvents c_web_det As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_dati_ass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_ass_pes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_ass_pro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_ass_scc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_calc_calcolageo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_dati_liq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_od_alb_mob As System.Windows.Forms.Button
    Friend WithEvents c_od_alb_pal As System.Windows.Forms.Button
    Friend WithEvents c_od_alb_sol As System.Windows.Forms.Button
    Friend WithEvents c_od_alb_arm As System.Windows.Forms.Button
    Friend WithEvents c_od_alb_ver As System.Windows.Forms.Button
    Friend WithEvents c_od_alb_geo As System.Windows.Forms.Button
    Friend WithEvents m_dati_cpu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_dati_cpo_ra As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' c_tool_ass, c_tool_cpo and c_tool_rtr are also split buttons, and their items repeat the
    ''' suffixes of the m_dati_ass, m_dati_cpo and m_dati_rtr menu items.
    ''' </summary>
    Friend WithEvents c_tool_ass As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents c_tool_ass_pes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_ass_pro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_ass_scc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_cpo As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents c_tool_cpo_qb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_cpo_qs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_cpo_ra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_cpo_scpr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_rtr As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents c_tool_rtr_tr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_tool_rtr_ks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_rtr_scpr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_dati_ass_wizmet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_ass_wizmet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_stru_discalpol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_od_alb_ver_fs As System.Windows.Forms.Button
    ''' <summary>
    ''' c_od_vdoa and c_od_scco_dl are CheckBoxes; CheckedChanged fires whether Checked is changed
    ''' by a click or in code.
    ''' </summary>
    Friend WithEvents c_od_vdoa As System.Windows.Forms.CheckBox
    Friend WithEvents c_cmcad_mod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_cmcad_mod_scc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_cmcad_mod_tpa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_cmcad_mod_ist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_discalpm As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' c_od_pig_aum, c_od_pig_dim, c_od_pig_dic and c_od_pig_dsp are four plain Buttons sharing the
    ''' c_od_pig_ prefix, each with its own Click.
    ''' </summary>
    Friend WithEvents c_od_pig_aum As System.Windows.Forms.Button
    Friend WithEvents c_od_pig_dim As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents c_od_pig_dic As System.Windows.Forms.Button
    Friend WithEvents c_od_pig_dsp As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' For a ComboBox, Text and SelectedItem can disagree when DropDownStyle lets the user type,
    ''' and SelectedIndex is -1 when no item is selected.
    ''' </summary>
    Friend WithEvents c_od_fslim As System.Windows.Forms.ComboBox
    Friend WithEvents c_ten2_gra As OmniaIS.CtrPanTendina
    Friend WithEvents c_pan2_gra As System.Windows.Forms.Panel
    Friend WithEvents c_ten1_gra As OmniaIS.CtrPanTendina
    Friend WithEvents c_pan1_gra As System.Windows.Forms.Panel
    Friend WithEvents c_od_scco As System.Windows.Forms.ComboBox
    Friend WithEvents c_od_scco_dl As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents c_od_csld As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' m_dati_ici, m_file_aggsol and m_info_tuto keep the parent_child naming, so each belongs by
    ''' name to m_dati, m_file or m_info.
    ''' </summary>
    Friend WithEvents m_dati_ici As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_file_aggsol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_info_tuto As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' m_macro_impdxf and m_macro_ottmis follow the same naming under m_macro; as with every menu
    ''' item here, the hierarchy exists only through DropDownItems.
    ''' </summary>
    Friend WithEvents m_macro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_macro_impdxf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_macro_ottmis As System.Windows.Forms.ToolStripMenuItem

End Class
