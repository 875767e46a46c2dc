<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgImportaCsv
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgImportaCsv))
        Me.c_bt_annulla = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.c_csv = New OmniaIS.EstCtrImportaAzioniCsv
        Me.SuspendLayout()
        '
        'c_bt_annulla
        '
        Me.c_bt_annulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_annulla.Image = CType(resources.GetObject("c_bt_annulla.Image"), System.Drawing.Image)
        Me.c_bt_annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_annulla.Location = New System.Drawing.Point(663, 726)
        Me.c_bt_annulla.Name = "c_bt_annulla"
        Me.c_bt_annulla.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_annulla.TabIndex = 20
        Me.c_bt_annulla.Text = "    Annulla"
        Me.c_bt_annulla.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(582, 726)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 19
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'c_csv
        '
        Me.c_csv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.c_csv.Location = New System.Drawing.Point(12, 12)
        Me.c_csv.Name = "c_csv"
        Me.c_csv.Size = New System.Drawing.Size(726, 708)
        Me.c_csv.TabIndex = 21
        '
        'DlgImportaCsv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(750, 761)
        Me.Controls.Add(Me.c_csv)
        Me.Controls.Add(Me.c_bt_annulla)
        Me.Controls.Add(Me.c_bt_ok)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgImportaCsv"
        Me.ShowInTaskbar = False
        Me.Text = "Importa sollecitazioni da file CSV"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents c_bt_annulla As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents c_csv As OmniaIS.EstCtrImportaAzioniCsv
End Class
