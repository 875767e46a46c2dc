<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTipoPalo
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The typed input is likewise a plain String, and it may be empty when it is read.
    ''' </summary>
    Friend WithEvents c_tool_inp_txt As System.Windows.Forms.ToolStripTextBox
    ''' <summary>
    ''' The ToolStrip raises ItemClicked for a click on any of its items, while each button below
    ''' also raises its own Click event, so a handler could run from either route.
    ''' </summary>
    Friend WithEvents c_tool As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Being WithEvents, this button can be bound with a Handles clause, and assigning a new
    ''' instance to the field moves those Handles bindings onto the new object.
    ''' </summary>
    Friend WithEvents c_tool_calcola As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Separators only draw a divider between neighbouring items and carry no value the code reads.
    ''' </summary>
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents c_tool_esci As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The StatusStrip lays out its labels in order, and a label set to Spring takes whatever width
    ''' the others leave free.
    ''' </summary>
    Friend WithEvents c_status As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' Status labels show whatever String is written to Text, so text set from code stays until it
    ''' is overwritten.
    ''' </summary>
    Friend WithEvents c_status_txt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_cmdtitolo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents c_status_cmdtesto As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A status label keeps its last Text until code changes it, so a stale value can remain after
    ''' the source of that text is gone.
    ''' </summary>
    Friend WithEvents c_status_xy As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Menu items in the MenuStrip raise Click for both mouse selection and any ShortcutKeys
    ''' assigned to them.
    ''' </summary>
    Friend WithEvents c_menu As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' A top-level ToolStripMenuItem holds its entries in DropDownItems and opens them on click.
    ''' </summary>
    Friend WithEvents m_stru As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_calcola As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_stru_cmdannult As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_stru_cmdanntut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_stru_esci As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' One ToolTip serves many controls, each given its own text through SetToolTip, and a control
    ''' with no text set shows nothing.
    ''' </summary>
    Friend WithEvents c_tip As System.Windows.Forms.ToolTip
    Friend WithEvents c_gene_con_eli As System.Windows.Forms.Button
    Friend WithEvents c_gene_con_agg As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ListBox reports -1 from SelectedIndex when nothing is selected, so code that indexes Items
    ''' with it must check for -1 first.
    ''' </summary>
    Friend WithEvents c_gene_con As System.Windows.Forms.ListBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents c_gene_l As OmniaIS.CtrNumero
    ''' <summary>
    ''' ComboBox.SelectedIndex is -1 when no entry is chosen, and with the DropDown style the Text
    ''' can hold a typed value that matches no item.
    ''' </summary>
    Friend WithEvents c_gene_sez0 As System.Windows.Forms.ComboBox
    Friend WithEvents c_gene_sez1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    ''' <summary>
    ''' Toolbar buttons and menu items are separate objects, so enabling or disabling one does not
    ''' change its counterpart.
    ''' </summary>
    Friend WithEvents c_tool_elinut As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_tool_elidop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' This menu item's DropDownItems hold the entries that follow, and Enabled on the parent greys
    ''' out the whole drop-down.
    ''' </summary>
    Friend WithEvents m_pal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_pal_elidop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_pal_elinut As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Button.Click fires on a mouse click, on Enter when it is the form's AcceptButton, and on
    ''' PerformClick from code.
    ''' </summary>
    Friend WithEvents c_bt_svu As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents c_circ_tp As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents c_gene_tp As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Children placed inside a GroupBox are disabled and hidden along with it.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents c_circ_al_cf As OmniaIS.CtrNumero
    Friend WithEvents Label24 As System.Windows.Forms.Label
    ''' <summary>
    ''' CheckBox.CheckedChanged fires both on a user click and when code assigns Checked, so a
    ''' handler cannot tell which caused it without extra state.
    ''' </summary>
    Friend WithEvents c_circ_al_ac As System.Windows.Forms.CheckBox
    Friend WithEvents c_circ_al_cameli As System.Windows.Forms.Button
    Friend WithEvents c_circ_al_camagg As System.Windows.Forms.Button
    Friend WithEvents c_circ_al_cam As OmniaIS.CtrGriStringhe
    Friend WithEvents c_circ_at_cam As OmniaIS.CtrGriStringhe
    Friend WithEvents c_circ_at_cameli As System.Windows.Forms.Button
    Friend WithEvents c_circ_at_camagg As System.Windows.Forms.Button
    Friend WithEvents c_circ_at_ac As System.Windows.Forms.CheckBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents c_circ_at_ts As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A TableLayoutPanel places each child in a row and column cell, and a cell holds at most one
    ''' control.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents c_circ_al_frnd As OmniaIS.CtrNumero
    Friend WithEvents c_circ_al_frcm As OmniaIS.CtrNumero
    Friend WithEvents c_circ_al_pglab As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' With the DropDownList style this box only accepts entries from Items, while other styles
    ''' also allow free text.
    ''' </summary>
    Friend WithEvents c_circ_al_frt As System.Windows.Forms.ComboBox
    Friend WithEvents c_circ_at_lpnd As OmniaIS.CtrNumero
    Friend WithEvents c_circ_at_lpcm As OmniaIS.CtrNumero
    Friend WithEvents c_circ_at_pglab As System.Windows.Forms.Label
    Friend WithEvents c_micr_la As OmniaIS.CtrNumero
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents c_micr_taf As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A TrackBar Value is an Integer kept between its Minimum and Maximum. Setting it outside that
    ''' range throws, and it never returns a fractional value.
    ''' </summary>
    Friend WithEvents c_micr_prme As System.Windows.Forms.TrackBar
    Friend WithEvents Label29 As System.Windows.Forms.Label
    ''' <summary>
    ''' TrackBar raises ValueChanged for any change of Value, including assignments from code, but
    ''' Scroll only for user moves.
    ''' </summary>
    Friend WithEvents c_micr_prmi As System.Windows.Forms.TrackBar
    Friend WithEvents Label31 As System.Windows.Forms.Label
    ''' <summary>
    ''' Controls on a TabPage exist and keep their values even while another tab is showing.
    ''' </summary>
    Friend WithEvents c_tab_tv As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' SelectedItem is Nothing when the list has no selection.
    ''' </summary>
    Friend WithEvents c_vite_con As System.Windows.Forms.ListBox
    Friend WithEvents c_vite_con_agg As System.Windows.Forms.Button
    Friend WithEvents c_vite_con_eli As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents c_vite_conh As OmniaIS.CtrNumero
    Friend WithEvents c_img_vite As OmniaIS.CtrPanMappaImmagine
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents c_vite_conssi As OmniaIS.CtrNumero
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents c_vite_conps As OmniaIS.CtrNumero
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents c_vite_conds As OmniaIS.CtrNumero
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents c_vite_conde As OmniaIS.CtrNumero
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents c_vite_condi As OmniaIS.CtrNumero
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents c_vite_pts As OmniaIS.CtrNumero
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents c_vite_ptl As OmniaIS.CtrNumero
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents c_vite_pth As OmniaIS.CtrNumero
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents c_vite_lta As OmniaIS.CtrNumero
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents c_vite_consse As OmniaIS.CtrNumero
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents c_circ_bar As System.Windows.Forms.ComboBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents c_circ_cls As System.Windows.Forms.ComboBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents c_micr_cls As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents c_micr_acc As System.Windows.Forms.ComboBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents c_vite_conacc As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A Panel only groups and clips its child controls, and it has no value of its own.
    ''' </summary>
    Friend WithEvents c_vite_geopal As System.Windows.Forms.Panel
    ''' <summary>
    ''' Checked is a Boolean, so this box gives two states unless ThreeState is turned on, which
    ''' adds Indeterminate.
    ''' </summary>
    Friend WithEvents c_vite_rcs As System.Windows.Forms.CheckBox
    Friend WithEvents c_vite_cls As System.Windows.Forms.ComboBox
    Friend WithEvents c_vite_con_giu As System.Windows.Forms.Button
    Friend WithEvents c_vite_con_su As System.Windows.Forms.Button
    Friend WithEvents c_gene_con_giu As System.Windows.Forms.Button
    Friend WithEvents c_gene_con_su As System.Windows.Forms.Button
    ''' <summary>
    ''' An ImageList serves images by index or key to the controls that point at it, and an index
    ''' past its Count is out of range.
    ''' </summary>
    Friend WithEvents c_il As System.Windows.Forms.ImageList
    Friend WithEvents c_vite_pt_dacat As System.Windows.Forms.Button
    Friend WithEvents c_vite_con_dacat As System.Windows.Forms.Button
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents c_vite_conacs As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Menu entries here raise Click like the toolbar buttons, so shared logic would need to be
    ''' called from both handlers.
    ''' </summary>
    Friend WithEvents m_pal_asstut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_pal_asssel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents c_gene_acc As System.Windows.Forms.ComboBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents c_gene_bar As System.Windows.Forms.ComboBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents c_gene_cls As System.Windows.Forms.ComboBox
    Friend WithEvents c_gene_at_ps As OmniaIS.CtrNumero
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents c_gene_at_ts As System.Windows.Forms.ComboBox
    Friend WithEvents c_gene_al_fpcm As OmniaIS.CtrNumero
    Friend WithEvents c_gene_al_fpnd As OmniaIS.CtrNumero
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents c_gene_al_frt As System.Windows.Forms.ComboBox
    Friend WithEvents c_gene_at_lpcm As OmniaIS.CtrNumero
    Friend WithEvents c_gene_at_lpnd As OmniaIS.CtrNumero
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents c_gene_at_fi As OmniaIS.CtrNumero
    Friend WithEvents Label59 As System.Windows.Forms.Label
    ''' <summary>
    ''' Reading SelectedItem when SelectedIndex is -1 gives Nothing, so any cast of it needs a
    ''' guard.
    ''' </summary>
    Friend WithEvents c_gene_conms As System.Windows.Forms.ComboBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents c_gene_al_cf As OmniaIS.CtrNumero
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents c_gene_al_frnd As OmniaIS.CtrNumero
    Friend WithEvents c_gene_al_frcm As OmniaIS.CtrNumero
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents c_micr_tri As OmniaIS.CtrGriStringhe
    Friend WithEvents c_micr_tri_eli As System.Windows.Forms.Button
    Friend WithEvents c_micr_tri_agg As System.Windows.Forms.Button
    ''' <summary>
    ''' Assigning SelectedIndex from code raises SelectedIndexChanged the same way a user choice
    ''' does.
    ''' </summary>
    Friend WithEvents c_micr_tinr As System.Windows.Forms.ComboBox
    Friend WithEvents Label54 As System.Windows.Forms.Label

    'Dichiarazione delle variabili 
    Private m_tpa As Module1.TipoPalo
    ''' <summary>
    ''' An Integer field starts at 0 until it is assigned, and 0 is also a valid list index, unlike
    ''' the -1 that ListBox and ComboBox use for no selection.
    ''' </summary>
    Private m_ipa As Integer
    ''' <summary>
    ''' With no initializer this field stays at its type's default until code assigns it, so any
    ''' member that reads it first must run after that assignment.
    ''' </summary>
    Private m_prc As Principale
End Class
