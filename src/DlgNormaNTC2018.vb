' Designer-generated partial declaration of a Windows Forms dialog that holds references to its
' controls and disposes its component container. The fields are labels, numeric up-downs, check
' boxes, radio buttons, group boxes, a panel and OmniaIS.CtrNumero inputs, all declared Friend
' WithEvents. Dispose first releases the designer's components container, then hands off to the
' base Form. Disposal order matters because the base call runs last, inside a Finally block.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DlgNormaNTC2018
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the
        ' form's own resources are still released.
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects must not be touched. The Nothing check covers a form whose designer never
            ' created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Form.Dispose releases the window handle and disposes the child controls, so the
            ' control fields below need no separate cleanup here.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles clauses attach automatically, and re-attach
    ''' whenever a field is assigned a new control.
    ''' </summary>
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents c_arm_pmals1n As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_arm_pmals1a As System.Windows.Forms.CheckBox
    Friend WithEvents c_arm_pmals0a As System.Windows.Forms.CheckBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents c_meta_2 As System.Windows.Forms.RadioButton
    Friend WithEvents c_meta_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    ''' <summary>
    ''' CtrNumero comes from the OmniaIS namespace, and its behaviour is not defined here.
    ''' </summary>
    Friend WithEvents c_fs_k4 As OmniaIS.CtrNumero
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents c_fs_k3 As OmniaIS.CtrNumero
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents c_fs_k2 As OmniaIS.CtrNumero
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents c_fs_k1 As OmniaIS.CtrNumero
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents c_fs_kt As OmniaIS.CtrNumero
    Friend WithEvents c_arm_platp As System.Windows.Forms.Panel
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents c_arm_dmats0 As OmniaIS.CtrNumero
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents c_arm_dpmats0a As System.Windows.Forms.CheckBox
    Friend WithEvents c_arm_pmats0 As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_arm_pmats1a As System.Windows.Forms.CheckBox
    Friend WithEvents c_arm_pmats1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents c_tcl_lims0a As System.Windows.Forms.CheckBox
    Friend WithEvents c_tcl_lims0 As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_nor_att As System.Windows.Forms.CheckBox
    Friend WithEvents c_mat_lelaszp As System.Windows.Forms.CheckBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents c_msr_coesra As System.Windows.Forms.CheckBox
    Friend WithEvents c_msr_coesr As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents c_vsr_coesra As System.Windows.Forms.CheckBox
    Friend WithEvents c_vsr_coesr As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' Like any Boolean field, this starts as False when the form is constructed.
    ''' </summary>
    Private m_DisattivaEvento As Boolean

End Class
