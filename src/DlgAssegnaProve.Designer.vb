<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgAssegnaProve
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgAssegnaProve))
        Me.c_il = New System.Windows.Forms.ImageList(Me.components)
        Me.c_tab = New System.Windows.Forms.TabControl()
        Me.c_tab_spt = New System.Windows.Forms.TabPage()
        Me.c_ass_spt = New OmniaIS.CtrGriStringhe()
        Me.c_tab_cpt = New System.Windows.Forms.TabPage()
        Me.c_ass_cpt = New OmniaIS.CtrGriStringhe()
        Me.c_bt_canc = New System.Windows.Forms.Button()
        Me.c_bt_ok = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_tab.SuspendLayout()
        Me.c_tab_spt.SuspendLayout()
        Me.c_tab_cpt.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_il
        '
        Me.c_il.ImageStream = CType(resources.GetObject("c_il.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.c_il.TransparentColor = System.Drawing.Color.Transparent
        Me.c_il.Images.SetKeyName(0, "component.png")
        Me.c_il.Images.SetKeyName(1, "component_green.png")
        '
        'c_tab
        '
        Me.c_tab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tab.Controls.Add(Me.c_tab_spt)
        Me.c_tab.Controls.Add(Me.c_tab_cpt)
        Me.c_tab.ImageList = Me.c_il
        Me.c_tab.Location = New System.Drawing.Point(12, 96)
        Me.c_tab.Name = "c_tab"
        Me.c_tab.SelectedIndex = 0
        Me.c_tab.Size = New System.Drawing.Size(668, 329)
        Me.c_tab.TabIndex = 24
        '
        'c_tab_spt
        '
        Me.c_tab_spt.Controls.Add(Me.c_ass_spt)
        Me.c_tab_spt.ImageIndex = 0
        Me.c_tab_spt.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_spt.Name = "c_tab_spt"
        Me.c_tab_spt.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_spt.Size = New System.Drawing.Size(660, 302)
        Me.c_tab_spt.TabIndex = 0
        Me.c_tab_spt.Text = "Prove penetrometriche SPT"
        Me.c_tab_spt.UseVisualStyleBackColor = True
        '
        'c_ass_spt
        '
        Me.c_ass_spt.AutoScroll = True
        Me.c_ass_spt.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_ass_spt.BackColor = System.Drawing.SystemColors.Window
        Me.c_ass_spt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_ass_spt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_ass_spt.GriAttivaCSV = True
        Me.c_ass_spt.GriBloccaIntestazione = True
        Me.c_ass_spt.GriStessaUnita = True
        Me.c_ass_spt.Location = New System.Drawing.Point(3, 3)
        Me.c_ass_spt.Name = "c_ass_spt"
        Me.c_ass_spt.Size = New System.Drawing.Size(654, 296)
        Me.c_ass_spt.TabIndex = 18
        '
        'c_tab_cpt
        '
        Me.c_tab_cpt.Controls.Add(Me.c_ass_cpt)
        Me.c_tab_cpt.ImageIndex = 1
        Me.c_tab_cpt.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_cpt.Name = "c_tab_cpt"
        Me.c_tab_cpt.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_cpt.Size = New System.Drawing.Size(660, 302)
        Me.c_tab_cpt.TabIndex = 1
        Me.c_tab_cpt.Text = "Prove penetrometriche CPT"
        Me.c_tab_cpt.UseVisualStyleBackColor = True
        '
        'c_ass_cpt
        '
        Me.c_ass_cpt.AutoScroll = True
        Me.c_ass_cpt.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_ass_cpt.BackColor = System.Drawing.SystemColors.Window
        Me.c_ass_cpt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_ass_cpt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_ass_cpt.GriAttivaCSV = True
        Me.c_ass_cpt.GriBloccaIntestazione = True
        Me.c_ass_cpt.GriStessaUnita = True
        Me.c_ass_cpt.Location = New System.Drawing.Point(3, 3)
        Me.c_ass_cpt.Name = "c_ass_cpt"
        Me.c_ass_cpt.Size = New System.Drawing.Size(654, 296)
        Me.c_ass_cpt.TabIndex = 19
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(605, 431)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_canc.TabIndex = 23
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(524, 431)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 22
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoEllipsis = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Info
        Me.Label1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(668, 84)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'DlgAssegnaProve
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 466)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.c_tab)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgAssegnaProve"
        Me.ShowInTaskbar = False
        Me.Text = "Assegnazione prove SPT e CPT"
        Me.c_tab.ResumeLayout(False)
        Me.c_tab_spt.ResumeLayout(False)
        Me.c_tab_cpt.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents c_il As System.Windows.Forms.ImageList
    Friend WithEvents c_tab As System.Windows.Forms.TabControl
    Friend WithEvents c_tab_spt As System.Windows.Forms.TabPage
    Friend WithEvents c_ass_spt As OmniaIS.CtrGriStringhe
    Friend WithEvents c_tab_cpt As System.Windows.Forms.TabPage
    Friend WithEvents c_ass_cpt As OmniaIS.CtrGriStringhe
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
