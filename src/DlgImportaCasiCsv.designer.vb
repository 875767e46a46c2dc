<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgImportaCasiCsv
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgImportaCasiCsv))
        Me.c_bt_annulla = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.c_pan1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.c_pan2 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.c_coe_T = New OmniaIS.CtrNumero
        Me.c_coe_M = New OmniaIS.CtrNumero
        Me.c_coe_N = New OmniaIS.CtrNumero
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.c_sep = New System.Windows.Forms.TextBox
        Me.c_defcas = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'c_bt_annulla
        '
        Me.c_bt_annulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_annulla.Image = CType(resources.GetObject("c_bt_annulla.Image"), System.Drawing.Image)
        Me.c_bt_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_annulla.Location = New System.Drawing.Point(575, 296)
        Me.c_bt_annulla.Name = "c_bt_annulla"
        Me.c_bt_annulla.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_annulla.TabIndex = 22
        Me.c_bt_annulla.Text = "    Annulla"
        Me.c_bt_annulla.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(494, 296)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 21
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'c_pan1
        '
        Me.c_pan1.BackgroundImage = CType(resources.GetObject("c_pan1.BackgroundImage"), System.Drawing.Image)
        Me.c_pan1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_pan1.Location = New System.Drawing.Point(12, 29)
        Me.c_pan1.Name = "c_pan1"
        Me.c_pan1.Size = New System.Drawing.Size(637, 141)
        Me.c_pan1.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(191, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Esempio di Compilazione Tabella CSV :"
        '
        'c_pan2
        '
        Me.c_pan2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pan2.BackColor = System.Drawing.Color.Transparent
        Me.c_pan2.BackgroundImage = CType(resources.GetObject("c_pan2.BackgroundImage"), System.Drawing.Image)
        Me.c_pan2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_pan2.Location = New System.Drawing.Point(15, 255)
        Me.c_pan2.Name = "c_pan2"
        Me.c_pan2.Size = New System.Drawing.Size(64, 64)
        Me.c_pan2.TabIndex = 35
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(344, 189)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 14)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "Coefficienti:"
        '
        'c_coe_T
        '
        Me.c_coe_T.Location = New System.Drawing.Point(604, 186)
        Me.c_coe_T.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coe_T.Name = "c_coe_T"
        Me.c_coe_T.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_coe_T.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, CType(0, Byte))
        Me.c_coe_T.NumValore = 1.0R
        Me.c_coe_T.Size = New System.Drawing.Size(30, 20)
        Me.c_coe_T.TabIndex = 60
        '
        'c_coe_M
        '
        Me.c_coe_M.Location = New System.Drawing.Point(528, 186)
        Me.c_coe_M.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coe_M.Name = "c_coe_M"
        Me.c_coe_M.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_coe_M.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, CType(0, Byte))
        Me.c_coe_M.NumValore = 1.0R
        Me.c_coe_M.Size = New System.Drawing.Size(30, 20)
        Me.c_coe_M.TabIndex = 59
        '
        'c_coe_N
        '
        Me.c_coe_N.Location = New System.Drawing.Point(454, 186)
        Me.c_coe_N.Margin = New System.Windows.Forms.Padding(4)
        Me.c_coe_N.Name = "c_coe_N"
        Me.c_coe_N.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1.0R)
        Me.c_coe_N.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, CType(0, Byte))
        Me.c_coe_N.NumValore = 1.0R
        Me.c_coe_N.Size = New System.Drawing.Size(30, 20)
        Me.c_coe_N.TabIndex = 58
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(422, 189)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(25, 14)
        Me.Label10.TabIndex = 55
        Me.Label10.Text = "N="
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(496, 189)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(25, 14)
        Me.Label11.TabIndex = 56
        Me.Label11.Text = "M="
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(572, 189)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(25, 14)
        Me.Label12.TabIndex = 57
        Me.Label12.Text = "T="
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(14, 189)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 14)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Separatore"
        '
        'c_sep
        '
        Me.c_sep.Location = New System.Drawing.Point(89, 186)
        Me.c_sep.MaxLength = 1
        Me.c_sep.Name = "c_sep"
        Me.c_sep.Size = New System.Drawing.Size(24, 20)
        Me.c_sep.TabIndex = 53
        Me.c_sep.Text = ";"
        '
        'c_defcas
        '
        Me.c_defcas.Location = New System.Drawing.Point(163, 188)
        Me.c_defcas.Name = "c_defcas"
        Me.c_defcas.Size = New System.Drawing.Size(150, 18)
        Me.c_defcas.TabIndex = 52
        Me.c_defcas.Text = "Ridefinisci casi e sestetti"
        '
        'DlgImportaCasiCsv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 331)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.c_coe_T)
        Me.Controls.Add(Me.c_coe_M)
        Me.Controls.Add(Me.c_coe_N)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.c_sep)
        Me.Controls.Add(Me.c_defcas)
        Me.Controls.Add(Me.c_pan2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.c_pan1)
        Me.Controls.Add(Me.c_bt_annulla)
        Me.Controls.Add(Me.c_bt_ok)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgImportaCasiCsv"
        Me.ShowInTaskbar = False
        Me.Text = "Importa casi e sollecitazioni da file CSV"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents c_bt_annulla As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents c_pan1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_pan2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents c_coe_T As OmniaIS.CtrNumero
    Friend WithEvents c_coe_M As OmniaIS.CtrNumero
    Friend WithEvents c_coe_N As OmniaIS.CtrNumero
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c_sep As System.Windows.Forms.TextBox
    Friend WithEvents c_defcas As System.Windows.Forms.CheckBox
End Class
