<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgOpzioniInterazioneCinematica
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgOpzioniInterazioneCinematica))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.c_ici_ndmom = New OmniaIS.CtrNumero
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.c_ici_mcal_1_fri3_delta = New OmniaIS.CtrNumero
        Me.c_ici_mcal_1_fri2_delta = New OmniaIS.CtrNumero
        Me.c_ici_mcal_1_fri3 = New System.Windows.Forms.RadioButton
        Me.c_ici_mcal_1_fri2 = New System.Windows.Forms.RadioButton
        Me.c_ici_mcal_1_fri1_delta = New OmniaIS.CtrNumero
        Me.c_ici_mcal_1_fri1 = New System.Windows.Forms.RadioButton
        Me.c_ici_mcal_1_fri0 = New System.Windows.Forms.RadioButton
        Me.c_ici_mcal_0 = New System.Windows.Forms.RadioButton
        Me.c_ici_mcal_1 = New System.Windows.Forms.RadioButton
        Me.c_bt_canc = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.c_ici_ndmom)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 286)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(633, 60)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Opzioni generali"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(435, 26)
        Me.Label21.TabIndex = 36
        Me.Label21.Text = "Estensione della zona a cui sommare l'incremento di momento agente dovuto all'inte" & _
            "razione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "cinematica, in n° di diametri:"
        '
        'c_ici_ndmom
        '
        Me.c_ici_ndmom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ici_ndmom.Location = New System.Drawing.Point(533, 23)
        Me.c_ici_ndmom.Name = "c_ici_ndmom"
        Me.c_ici_ndmom.NumGrandezza = New OmniaIS.UMisGrandezza("", 0, 0, 1.0!)
        Me.c_ici_ndmom.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.ErroreNumero
        Me.c_ici_ndmom.Size = New System.Drawing.Size(94, 20)
        Me.c_ici_ndmom.TabIndex = 35
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Info
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.c_ici_mcal_0)
        Me.Panel1.Controls.Add(Me.c_ici_mcal_1)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(633, 247)
        Me.Panel1.TabIndex = 35
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.c_ici_mcal_1_fri3_delta)
        Me.Panel2.Controls.Add(Me.c_ici_mcal_1_fri2_delta)
        Me.Panel2.Controls.Add(Me.c_ici_mcal_1_fri3)
        Me.Panel2.Controls.Add(Me.c_ici_mcal_1_fri2)
        Me.Panel2.Controls.Add(Me.c_ici_mcal_1_fri1_delta)
        Me.Panel2.Controls.Add(Me.c_ici_mcal_1_fri1)
        Me.Panel2.Controls.Add(Me.c_ici_mcal_1_fri0)
        Me.Panel2.Location = New System.Drawing.Point(3, 121)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(627, 118)
        Me.Panel2.TabIndex = 31
        '
        'c_ici_mcal_1_fri3_delta
        '
        Me.c_ici_mcal_1_fri3_delta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ici_mcal_1_fri3_delta.Location = New System.Drawing.Point(574, 88)
        Me.c_ici_mcal_1_fri3_delta.Name = "c_ici_mcal_1_fri3_delta"
        Me.c_ici_mcal_1_fri3_delta.NumGrandezza = New OmniaIS.UMisGrandezza("", 0, 0, 1.0!)
        Me.c_ici_mcal_1_fri3_delta.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.ErroreNumero
        Me.c_ici_mcal_1_fri3_delta.Size = New System.Drawing.Size(50, 20)
        Me.c_ici_mcal_1_fri3_delta.TabIndex = 40
        '
        'c_ici_mcal_1_fri2_delta
        '
        Me.c_ici_mcal_1_fri2_delta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ici_mcal_1_fri2_delta.Location = New System.Drawing.Point(574, 52)
        Me.c_ici_mcal_1_fri2_delta.Name = "c_ici_mcal_1_fri2_delta"
        Me.c_ici_mcal_1_fri2_delta.NumGrandezza = New OmniaIS.UMisGrandezza("", 0, 0, 1.0!)
        Me.c_ici_mcal_1_fri2_delta.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.ErroreNumero
        Me.c_ici_mcal_1_fri2_delta.Size = New System.Drawing.Size(50, 20)
        Me.c_ici_mcal_1_fri2_delta.TabIndex = 39
        '
        'c_ici_mcal_1_fri3
        '
        Me.c_ici_mcal_1_fri3.AutoSize = True
        Me.c_ici_mcal_1_fri3.Location = New System.Drawing.Point(19, 84)
        Me.c_ici_mcal_1_fri3.Name = "c_ici_mcal_1_fri3"
        Me.c_ici_mcal_1_fri3.Size = New System.Drawing.Size(496, 30)
        Me.c_ici_mcal_1_fri3.TabIndex = 38
        Me.c_ici_mcal_1_fri3.TabStop = True
        Me.c_ici_mcal_1_fri3.Text = "Stima il coefficiente in base al numero di cicli equivalenti Nc (Nikolaou et al. " & _
            "2001, Seed et al. 1975)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Periodo naturale del deposito LONTANO da" & _
            "i periodi predominanti dell'eccitazione sismica."
        Me.c_ici_mcal_1_fri3.UseVisualStyleBackColor = True
        '
        'c_ici_mcal_1_fri2
        '
        Me.c_ici_mcal_1_fri2.AutoSize = True
        Me.c_ici_mcal_1_fri2.Location = New System.Drawing.Point(19, 48)
        Me.c_ici_mcal_1_fri2.Name = "c_ici_mcal_1_fri2"
        Me.c_ici_mcal_1_fri2.Size = New System.Drawing.Size(496, 30)
        Me.c_ici_mcal_1_fri2.TabIndex = 37
        Me.c_ici_mcal_1_fri2.TabStop = True
        Me.c_ici_mcal_1_fri2.Text = "Stima il coefficiente in base al numero di cicli equivalenti Nc (Nikolaou et al. " & _
            "2001, Seed et al. 1975)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Periodo naturale del deposito PROSSIMO ai p" & _
            "eriodi predominanti dell'eccitazione sismica."
        Me.c_ici_mcal_1_fri2.UseVisualStyleBackColor = True
        '
        'c_ici_mcal_1_fri1_delta
        '
        Me.c_ici_mcal_1_fri1_delta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ici_mcal_1_fri1_delta.Location = New System.Drawing.Point(574, 26)
        Me.c_ici_mcal_1_fri1_delta.Name = "c_ici_mcal_1_fri1_delta"
        Me.c_ici_mcal_1_fri1_delta.NumGrandezza = New OmniaIS.UMisGrandezza("", 0, 0, 1.0!)
        Me.c_ici_mcal_1_fri1_delta.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.ErroreNumero
        Me.c_ici_mcal_1_fri1_delta.Size = New System.Drawing.Size(50, 20)
        Me.c_ici_mcal_1_fri1_delta.TabIndex = 36
        '
        'c_ici_mcal_1_fri1
        '
        Me.c_ici_mcal_1_fri1.AutoSize = True
        Me.c_ici_mcal_1_fri1.Location = New System.Drawing.Point(19, 26)
        Me.c_ici_mcal_1_fri1.Name = "c_ici_mcal_1_fri1"
        Me.c_ici_mcal_1_fri1.Size = New System.Drawing.Size(368, 17)
        Me.c_ici_mcal_1_fri1.TabIndex = 1
        Me.c_ici_mcal_1_fri1.TabStop = True
        Me.c_ici_mcal_1_fri1.Text = "Utilizza il coefficiente specificato (generalmente compreso tra 0.17 e 0.5):"
        Me.c_ici_mcal_1_fri1.UseVisualStyleBackColor = True
        '
        'c_ici_mcal_1_fri0
        '
        Me.c_ici_mcal_1_fri0.AutoSize = True
        Me.c_ici_mcal_1_fri0.Location = New System.Drawing.Point(19, 3)
        Me.c_ici_mcal_1_fri0.Name = "c_ici_mcal_1_fri0"
        Me.c_ici_mcal_1_fri0.Size = New System.Drawing.Size(245, 17)
        Me.c_ici_mcal_1_fri0.TabIndex = 0
        Me.c_ici_mcal_1_fri0.TabStop = True
        Me.c_ici_mcal_1_fri0.Text = "Non utilizzare coefficienti riduttori / amplificatori"
        Me.c_ici_mcal_1_fri0.UseVisualStyleBackColor = True
        '
        'c_ici_mcal_0
        '
        Me.c_ici_mcal_0.AutoSize = True
        Me.c_ici_mcal_0.Location = New System.Drawing.Point(3, 10)
        Me.c_ici_mcal_0.Name = "c_ici_mcal_0"
        Me.c_ici_mcal_0.Size = New System.Drawing.Size(198, 17)
        Me.c_ici_mcal_0.TabIndex = 26
        Me.c_ici_mcal_0.TabStop = True
        Me.c_ici_mcal_0.Text = "Non valutare l'interazione cinematica"
        Me.c_ici_mcal_0.UseVisualStyleBackColor = True
        '
        'c_ici_mcal_1
        '
        Me.c_ici_mcal_1.AutoSize = True
        Me.c_ici_mcal_1.Location = New System.Drawing.Point(3, 33)
        Me.c_ici_mcal_1.Name = "c_ici_mcal_1"
        Me.c_ici_mcal_1.Size = New System.Drawing.Size(562, 82)
        Me.c_ici_mcal_1.TabIndex = 28
        Me.c_ici_mcal_1.TabStop = True
        Me.c_ici_mcal_1.Text = resources.GetString("c_ici_mcal_1.Text")
        Me.c_ici_mcal_1.UseVisualStyleBackColor = True
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(570, 356)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_canc.TabIndex = 34
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(489, 356)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 33
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'DlgOpzioniInterazioneCinematica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(657, 391)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgOpzioniInterazioneCinematica"
        Me.ShowInTaskbar = False
        Me.Text = "Interazione Cinematica"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents c_ici_ndmom As OmniaIS.CtrNumero
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents c_ici_mcal_0 As System.Windows.Forms.RadioButton
    Friend WithEvents c_ici_mcal_1 As System.Windows.Forms.RadioButton
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents c_ici_mcal_1_fri1 As System.Windows.Forms.RadioButton
    Friend WithEvents c_ici_mcal_1_fri0 As System.Windows.Forms.RadioButton
    Friend WithEvents c_ici_mcal_1_fri1_delta As OmniaIS.CtrNumero
    Friend WithEvents c_ici_mcal_1_fri2 As System.Windows.Forms.RadioButton
    Friend WithEvents c_ici_mcal_1_fri3 As System.Windows.Forms.RadioButton
    Friend WithEvents c_ici_mcal_1_fri3_delta As OmniaIS.CtrNumero
    Friend WithEvents c_ici_mcal_1_fri2_delta As OmniaIS.CtrNumero
End Class
