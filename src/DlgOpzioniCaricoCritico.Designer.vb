<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgOpzioniCaricoCritico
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgOpzioniCaricoCritico))
        Me.c_bt_canc = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.c_ccr_fs = New MideVan.CtrNumero
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.c_ccr_mcal_0 = New System.Windows.Forms.RadioButton
        Me.c_ccr_mcal_1 = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(483, 257)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_canc.TabIndex = 27
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(402, 257)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 26
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.c_ccr_fs)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 191)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(546, 60)
        Me.GroupBox1.TabIndex = 34
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Opzioni generali"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 24)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(317, 13)
        Me.Label21.TabIndex = 36
        Me.Label21.Text = "Coefficiente di sicurezza da applicare al carico critico determinato:"
        '
        'c_ccr_fs
        '
        Me.c_ccr_fs.Location = New System.Drawing.Point(446, 21)
        Me.c_ccr_fs.Name = "c_ccr_fs"
        Me.c_ccr_fs.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Nessuna, MideVan.UMis.TipoDimensione.nessuna, 1.0!)
        Me.c_ccr_fs.NumOpzioni = New MideVan.UMis.OpzTestoNumero(MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.TroncamentoNumero, 2, 6, -1, 0)
        Me.c_ccr_fs.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.NodeErrore
        Me.c_ccr_fs.Size = New System.Drawing.Size(94, 20)
        Me.c_ccr_fs.TabIndex = 35
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Info
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.c_ccr_mcal_0)
        Me.Panel1.Controls.Add(Me.c_ccr_mcal_1)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(546, 173)
        Me.Panel1.TabIndex = 33
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(456, 52)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'c_ccr_mcal_0
        '
        Me.c_ccr_mcal_0.AutoSize = True
        Me.c_ccr_mcal_0.Location = New System.Drawing.Point(3, 65)
        Me.c_ccr_mcal_0.Name = "c_ccr_mcal_0"
        Me.c_ccr_mcal_0.Size = New System.Drawing.Size(215, 17)
        Me.c_ccr_mcal_0.TabIndex = 26
        Me.c_ccr_mcal_0.TabStop = True
        Me.c_ccr_mcal_0.Text = "Non eseguire il calcolo del carico critico."
        Me.c_ccr_mcal_0.UseVisualStyleBackColor = True
        '
        'c_ccr_mcal_1
        '
        Me.c_ccr_mcal_1.AutoSize = True
        Me.c_ccr_mcal_1.Location = New System.Drawing.Point(3, 88)
        Me.c_ccr_mcal_1.Name = "c_ccr_mcal_1"
        Me.c_ccr_mcal_1.Size = New System.Drawing.Size(479, 69)
        Me.c_ccr_mcal_1.TabIndex = 27
        Me.c_ccr_mcal_1.TabStop = True
        Me.c_ccr_mcal_1.Text = resources.GetString("c_ccr_mcal_1.Text")
        Me.c_ccr_mcal_1.UseVisualStyleBackColor = True
        '
        'DlgOpzioniCaricoCritico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(570, 292)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgOpzioniCaricoCritico"
        Me.ShowInTaskbar = False
        Me.Text = "Svergolamento dei pali snelli"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents c_ccr_fs As MideVan.CtrNumero
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_ccr_mcal_0 As System.Windows.Forms.RadioButton
    Friend WithEvents c_ccr_mcal_1 As System.Windows.Forms.RadioButton
End Class
