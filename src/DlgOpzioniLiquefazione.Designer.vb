<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgOpzioniLiquefazione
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgOpzioniLiquefazione))
        Me.c_bt_canc = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.c_liq_mcal_0 = New System.Windows.Forms.RadioButton
        Me.c_liq_mcal_1 = New System.Windows.Forms.RadioButton
        Me.c_liq_mcal_2 = New System.Windows.Forms.RadioButton
        Me.c_liq_mcal_2_cpt = New System.Windows.Forms.CheckBox
        Me.c_liq_mcal_2_spt = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.c_liq_zmax = New OmniaIS.CtrNumero
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(483, 314)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_canc.TabIndex = 25
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(402, 314)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 24
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'c_liq_mcal_0
        '
        Me.c_liq_mcal_0.AutoSize = True
        Me.c_liq_mcal_0.Location = New System.Drawing.Point(3, 10)
        Me.c_liq_mcal_0.Name = "c_liq_mcal_0"
        Me.c_liq_mcal_0.Size = New System.Drawing.Size(199, 17)
        Me.c_liq_mcal_0.TabIndex = 26
        Me.c_liq_mcal_0.TabStop = True
        Me.c_liq_mcal_0.Text = "Non eseguire verifiche a liquefazione"
        Me.c_liq_mcal_0.UseVisualStyleBackColor = True
        '
        'c_liq_mcal_1
        '
        Me.c_liq_mcal_1.AutoSize = True
        Me.c_liq_mcal_1.Location = New System.Drawing.Point(3, 37)
        Me.c_liq_mcal_1.Name = "c_liq_mcal_1"
        Me.c_liq_mcal_1.Size = New System.Drawing.Size(436, 56)
        Me.c_liq_mcal_1.TabIndex = 27
        Me.c_liq_mcal_1.TabStop = True
        Me.c_liq_mcal_1.Text = resources.GetString("c_liq_mcal_1.Text")
        Me.c_liq_mcal_1.UseVisualStyleBackColor = True
        '
        'c_liq_mcal_2
        '
        Me.c_liq_mcal_2.AutoSize = True
        Me.c_liq_mcal_2.Location = New System.Drawing.Point(3, 99)
        Me.c_liq_mcal_2.Name = "c_liq_mcal_2"
        Me.c_liq_mcal_2.Size = New System.Drawing.Size(453, 69)
        Me.c_liq_mcal_2.TabIndex = 28
        Me.c_liq_mcal_2.TabStop = True
        Me.c_liq_mcal_2.Text = resources.GetString("c_liq_mcal_2.Text")
        Me.c_liq_mcal_2.UseVisualStyleBackColor = True
        '
        'c_liq_mcal_2_cpt
        '
        Me.c_liq_mcal_2_cpt.AutoSize = True
        Me.c_liq_mcal_2_cpt.Location = New System.Drawing.Point(22, 201)
        Me.c_liq_mcal_2_cpt.Name = "c_liq_mcal_2_cpt"
        Me.c_liq_mcal_2_cpt.Size = New System.Drawing.Size(293, 17)
        Me.c_liq_mcal_2_cpt.TabIndex = 29
        Me.c_liq_mcal_2_cpt.Text = "Utilizza le prove penetrometriche CPT per calcolare CRR"
        Me.c_liq_mcal_2_cpt.UseVisualStyleBackColor = True
        '
        'c_liq_mcal_2_spt
        '
        Me.c_liq_mcal_2_spt.AutoSize = True
        Me.c_liq_mcal_2_spt.Location = New System.Drawing.Point(22, 174)
        Me.c_liq_mcal_2_spt.Name = "c_liq_mcal_2_spt"
        Me.c_liq_mcal_2_spt.Size = New System.Drawing.Size(293, 17)
        Me.c_liq_mcal_2_spt.TabIndex = 30
        Me.c_liq_mcal_2_spt.Text = "Utilizza le prove penetrometriche SPT per calcolare CRR"
        Me.c_liq_mcal_2_spt.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Info
        Me.Panel1.Controls.Add(Me.c_liq_mcal_0)
        Me.Panel1.Controls.Add(Me.c_liq_mcal_2_spt)
        Me.Panel1.Controls.Add(Me.c_liq_mcal_1)
        Me.Panel1.Controls.Add(Me.c_liq_mcal_2_cpt)
        Me.Panel1.Controls.Add(Me.c_liq_mcal_2)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(546, 230)
        Me.Panel1.TabIndex = 31
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.c_liq_zmax)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 248)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(546, 60)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Opzioni generali"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(317, 26)
        Me.Label21.TabIndex = 36
        Me.Label21.Text = "Massimo approfondimento dal piano campagna, entro cui si ritiene" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "possibile la liquefazi" & _
            "one:"
        '
        'c_liq_zmax
        '
        Me.c_liq_zmax.Location = New System.Drawing.Point(446, 21)
        Me.c_liq_zmax.Name = "c_liq_zmax"
        Me.c_liq_zmax.NumGrandezza = New OmniaIS.UMisGrandezza("", CType(0, OmniaIS.UMis.Dimensione), CType(0, OmniaIS.UMis.TipoDimensione), 1)
        Me.c_liq_zmax.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(CType(0, OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento), 2, 6, -1, 0)
        Me.c_liq_zmax.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.Normale
        Me.c_liq_zmax.Size = New System.Drawing.Size(94, 20)
        Me.c_liq_zmax.TabIndex = 35
        '
        'DlgOpzioniLiquefazione
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(570, 349)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgOpzioniLiquefazione"
        Me.ShowInTaskbar = False
        Me.Text = "Liquefazione"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents c_liq_mcal_0 As System.Windows.Forms.RadioButton
    Friend WithEvents c_liq_mcal_1 As System.Windows.Forms.RadioButton
    Friend WithEvents c_liq_mcal_2 As System.Windows.Forms.RadioButton
    Friend WithEvents c_liq_mcal_2_cpt As System.Windows.Forms.CheckBox
    Friend WithEvents c_liq_mcal_2_spt As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents c_liq_zmax As OmniaIS.CtrNumero
End Class
