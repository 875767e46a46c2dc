' Declares the controls of a Windows Forms dialog for calculation options, along with a
' PrmParametri field and the form's disposal override. The controls are two tab pages of grouped
' numeric fields and check boxes, an OK button, a cancel button and one further button. Each
' control is a Friend WithEvents field, so handlers declared with Handles in other parts of this
' partial class attach to whatever object the field holds and move to a new object when the field
' is reassigned. Numeric inputs come in two kinds: the standard NumericUpDown and the CtrNumero
' control from OmniaIS. Disposal releases the components container first and then always passes on
' to the base Form.
Imports Ascii = Microsoft.VisualBasic.Constants
Imports OmniaIS

''' <summary>
''' Dialogo gestione opzioni calcolo
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DlgOpzioniCalcolo
   Inherits System.Windows.Forms.Form

   'Richiesto da Progettazione Windows Form
   Private components As System.ComponentModel.IContainer

   ''' <summary>
   ''' A ToolTip is a component rather than a control, so it is not a child of any panel or group
   ''' box and is listed separately from the visible inputs.
   ''' </summary>
   Friend WithEvents c_tip As System.Windows.Forms.ToolTip
   Friend WithEvents c_bt_canc As System.Windows.Forms.Button
   Friend WithEvents c_bt_ok As System.Windows.Forms.Button
   Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
   Friend WithEvents c_app As System.Windows.Forms.CheckBox
   Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
   Friend WithEvents Label3 As System.Windows.Forms.Label
   ''' <summary>
   ''' An OmniaIS.CtrNumero rather than a NumericUpDown. The same type is used for c_dzmax_solnot,
   ''' c_dzmax_solreg, c_ver_cadt, c_ndiam_tranot and CtrNumero1 to CtrNumero5, so code that reads
   ''' these fields works through that control's members and not through NumericUpDown.Value.
   ''' </summary>
   Friend WithEvents c_dzmax_por As OmniaIS.CtrNumero
   Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
   ''' <summary>
   ''' NumericUpDown restricts its Value to the range from Minimum to Maximum, so any value loaded
   ''' into it from stored parameters must fall inside that range or the assignment throws.
   ''' </summary>
   Friend WithEvents c_qscit As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents c_tab1 As System.Windows.Forms.TabControl
   Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
   Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
   Friend WithEvents Panel7 As System.Windows.Forms.Panel
   Friend WithEvents Label20 As System.Windows.Forms.Label
   Friend WithEvents Label21 As System.Windows.Forms.Label
   Friend WithEvents Label22 As System.Windows.Forms.Label
   Friend WithEvents Panel8 As System.Windows.Forms.Panel
   Friend WithEvents Label23 As System.Windows.Forms.Label
   Friend WithEvents Label24 As System.Windows.Forms.Label
   Friend WithEvents Label25 As System.Windows.Forms.Label
   Friend WithEvents Panel5 As System.Windows.Forms.Panel
   Friend WithEvents Label14 As System.Windows.Forms.Label
   Friend WithEvents Label15 As System.Windows.Forms.Label
   Friend WithEvents Label16 As System.Windows.Forms.Label
   Friend WithEvents Panel6 As System.Windows.Forms.Panel
   Friend WithEvents Label17 As System.Windows.Forms.Label
   Friend WithEvents Label18 As System.Windows.Forms.Label
   Friend WithEvents Label19 As System.Windows.Forms.Label
   Friend WithEvents Panel3 As System.Windows.Forms.Panel
   Friend WithEvents Label8 As System.Windows.Forms.Label
   Friend WithEvents Label9 As System.Windows.Forms.Label
   Friend WithEvents Label10 As System.Windows.Forms.Label
   Friend WithEvents Panel4 As System.Windows.Forms.Panel
   Friend WithEvents Label11 As System.Windows.Forms.Label
   Friend WithEvents Label12 As System.Windows.Forms.Label
   Friend WithEvents Label13 As System.Windows.Forms.Label
   Friend WithEvents Panel2 As System.Windows.Forms.Panel
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents Label7 As System.Windows.Forms.Label
   Friend WithEvents Label6 As System.Windows.Forms.Label
   Friend WithEvents Panel1 As System.Windows.Forms.Panel
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents Label5 As System.Windows.Forms.Label
   Friend WithEvents Label26 As System.Windows.Forms.Label
   ''' <summary>
   ''' The c_sd fields form six series (sir, sic, sin, bir, bic, bin) with indices 0 to 4, for 30
   ''' NumericUpDown fields in all; indices 3 down to 0 are declared here and index 4 further down.
   ''' Code that handles them by series and index must keep all six names and five indices in step.
   ''' </summary>
   Friend WithEvents c_sdsir3 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsic3 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsin3 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbir3 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbic3 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbin3 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsir2 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsic2 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsin2 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbir2 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbic2 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbin2 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsir1 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsic1 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsin1 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbir1 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbic1 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbin1 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsir0 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsic0 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsin0 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbir0 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbic0 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbin0 As System.Windows.Forms.NumericUpDown
   Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
   Friend WithEvents c_qdndi As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label28 As System.Windows.Forms.Label
   Friend WithEvents c_qdnds As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label27 As System.Windows.Forms.Label
   ''' <summary>
   ''' Besides OK and cancel, this is the only other Button field declared.
   ''' </summary>
   Friend WithEvents c_bt_re As System.Windows.Forms.Button
   Friend WithEvents c_il As System.Windows.Forms.ImageList
   Friend WithEvents Label29 As System.Windows.Forms.Label
   Friend WithEvents c_dzmax_solnot As OmniaIS.CtrNumero
   Friend WithEvents Panel9 As System.Windows.Forms.Panel
   Friend WithEvents Label30 As System.Windows.Forms.Label
   Friend WithEvents Label31 As System.Windows.Forms.Label
   Friend WithEvents Label32 As System.Windows.Forms.Label
   Friend WithEvents Panel10 As System.Windows.Forms.Panel
   ''' <summary>
   ''' Index 4 of the six c_sd series. It is declared apart from indices 0 to 3, but the order of
   ''' field declarations has no effect at run time.
   ''' </summary>
   Friend WithEvents c_sdsir4 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsic4 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdsin4 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbir4 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbic4 As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_sdbin4 As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label33 As System.Windows.Forms.Label
   Friend WithEvents Label34 As System.Windows.Forms.Label
   Friend WithEvents Label35 As System.Windows.Forms.Label
   Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
   Friend WithEvents Label36 As System.Windows.Forms.Label
   ''' <summary>
   ''' Like the other CtrNumero fields, it is typed with the fully qualified OmniaIS name even
   ''' though OmniaIS is imported at the top of the file.
   ''' </summary>
   Friend WithEvents c_ver_cadt As OmniaIS.CtrNumero
   Friend WithEvents Label37 As System.Windows.Forms.Label
   Friend WithEvents c_ndisiaac As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label38 As System.Windows.Forms.Label
   Friend WithEvents c_nddppipb As System.Windows.Forms.NumericUpDown
   Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
   Friend WithEvents Label41 As System.Windows.Forms.Label
   Friend WithEvents c_ndisiaat As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_qaacndi As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label39 As System.Windows.Forms.Label
   Friend WithEvents c_qaacnds As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label40 As System.Windows.Forms.Label
   Friend WithEvents c_apf As System.Windows.Forms.CheckBox
   Friend WithEvents Label43 As System.Windows.Forms.Label
   Friend WithEvents c_ndiam_tranot As OmniaIS.CtrNumero
   Friend WithEvents Label42 As System.Windows.Forms.Label
   Friend WithEvents c_dzmax_solreg As OmniaIS.CtrNumero
   ''' <summary>
   ''' c_ver_cedslu and c_ver_cedsler at the end of the list are both CheckBoxes, while c_ver_cadt
   ''' is a CtrNumero, so the c_ver_ prefix does not indicate a single control type.
   ''' </summary>
   Friend WithEvents c_ver_cedslu As System.Windows.Forms.CheckBox
   Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
   Friend WithEvents c_lidiin As System.Windows.Forms.CheckBox
   Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
   Friend WithEvents Label44 As System.Windows.Forms.Label
   Friend WithEvents Label45 As System.Windows.Forms.Label
   ''' <summary>
   ''' NumericUpDown1 to 8, CtrNumero1 to 5, CheckBox1 to 3 and GroupBox7 to 12 keep generic names
   ''' without the c_ prefix used by the other inputs. Renaming any of them also means updating
   ''' every Handles clause and reference to it elsewhere in the class.
   ''' </summary>
   Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
   Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
   Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label46 As System.Windows.Forms.Label
   Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label47 As System.Windows.Forms.Label
   Friend WithEvents Label48 As System.Windows.Forms.Label
   Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
   Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
   Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
   Friend WithEvents Label49 As System.Windows.Forms.Label
   Friend WithEvents CtrNumero1 As OmniaIS.CtrNumero
   Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
   Friend WithEvents NumericUpDown6 As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label50 As System.Windows.Forms.Label
   Friend WithEvents NumericUpDown7 As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label51 As System.Windows.Forms.Label
   Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
   Friend WithEvents Label52 As System.Windows.Forms.Label
   Friend WithEvents CtrNumero2 As OmniaIS.CtrNumero
   Friend WithEvents Label53 As System.Windows.Forms.Label
   Friend WithEvents CtrNumero3 As OmniaIS.CtrNumero
   Friend WithEvents Label54 As System.Windows.Forms.Label
   Friend WithEvents CtrNumero4 As OmniaIS.CtrNumero
   Friend WithEvents Label55 As System.Windows.Forms.Label
   Friend WithEvents CtrNumero5 As OmniaIS.CtrNumero
   Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
   Friend WithEvents NumericUpDown8 As System.Windows.Forms.NumericUpDown
   Friend WithEvents Label56 As System.Windows.Forms.Label
   Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
   Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
   Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
   Friend WithEvents Label57 As System.Windows.Forms.Label
   ''' <summary>
   ''' Shares the c_lidiin prefix with the CheckBox declared earlier; one field is a NumericUpDown
   ''' and the other is a CheckBox.
   ''' </summary>
   Friend WithEvents c_lidiin_nd As System.Windows.Forms.NumericUpDown
   Friend WithEvents c_ufcsle As System.Windows.Forms.CheckBox
   Friend WithEvents c_ver_cedsler As System.Windows.Forms.CheckBox

   ''' <summary>
   ''' The only non-control state declared here. Like any reference field it starts as Nothing, so
   ''' code that reads it must run after it has been assigned.
   ''' </summary>
   Private m_p1 As PrmParametri

   ''' <summary>
   ''' With Just My Code enabled, the debugger treats this method as non-user code and steps over it
   ''' instead of stopping inside it.
   ''' </summary>
   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' The Finally block makes the base Dispose run even if disposing the container throws, so
      ' the form's handle and child controls are still released.
      Try
         ' The container is disposed only when disposing is True, which is the call made through
         ' Dispose(). A finalizer call passes False, and at that point other managed objects must
         ' not be touched. The Nothing check covers a container that was never created. For
         ' example, Dispose(True) with components set disposes the container and then the base,
         ' while Dispose(False) reaches only the base.
         If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
         End If
      Finally
         ' Passes the same flag to Form, which disposes its child controls and releases the window
         ' handle; skipping this call would leak both.
         MyBase.Dispose(disposing)
      End Try
   End Sub

End Class
