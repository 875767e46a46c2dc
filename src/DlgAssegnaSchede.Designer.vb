<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgAssegnaSchede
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
    'Può essere modificata temporaneamente in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgAssegnaSchede))
        Me.c_ppm = New System.Windows.Forms.ComboBox()
        Me.c_ass_qbqs = New OmniaIS.CtrGriStringhe()
        Me.c_bt_canc = New System.Windows.Forms.Button()
        Me.c_bt_ok = New System.Windows.Forms.Button()
        Me.c_tab = New System.Windows.Forms.TabControl()
        Me.c_tab_qbqs = New System.Windows.Forms.TabPage()
        Me.c_tab_ra = New System.Windows.Forms.TabPage()
        Me.c_ass_ra = New OmniaIS.CtrGriStringhe()
        Me.c_tab_trks = New System.Windows.Forms.TabPage()
        Me.c_ass_trks = New OmniaIS.CtrGriStringhe()
        Me.c_il = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c_tab.SuspendLayout()
        Me.c_tab_qbqs.SuspendLayout()
        Me.c_tab_ra.SuspendLayout()
        Me.c_tab_trks.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_ppm
        '
        Me.c_ppm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ppm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ppm.FormattingEnabled = True
        Me.c_ppm.Location = New System.Drawing.Point(120, 55)
        Me.c_ppm.Name = "c_ppm"
        Me.c_ppm.Size = New System.Drawing.Size(610, 21)
        Me.c_ppm.TabIndex = 17
        '
        'c_ass_qbqs
        '
        Me.c_ass_qbqs.AutoScroll = True
        Me.c_ass_qbqs.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_ass_qbqs.BackColor = System.Drawing.SystemColors.Window
        Me.c_ass_qbqs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_ass_qbqs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_ass_qbqs.GriAttivaCSV = True
        Me.c_ass_qbqs.GriBloccaIntestazione = True
        Me.c_ass_qbqs.GriStessaUnita = True
        Me.c_ass_qbqs.Location = New System.Drawing.Point(3, 3)
        Me.c_ass_qbqs.Name = "c_ass_qbqs"
        Me.c_ass_qbqs.Size = New System.Drawing.Size(704, 310)
        Me.c_ass_qbqs.TabIndex = 18
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(655, 431)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_canc.TabIndex = 20
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(574, 431)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 19
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'c_tab
        '
        Me.c_tab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tab.Controls.Add(Me.c_tab_qbqs)
        Me.c_tab.Controls.Add(Me.c_tab_ra)
        Me.c_tab.Controls.Add(Me.c_tab_trks)
        Me.c_tab.ImageList = Me.c_il
        Me.c_tab.Location = New System.Drawing.Point(12, 82)
        Me.c_tab.Name = "c_tab"
        Me.c_tab.SelectedIndex = 0
        Me.c_tab.Size = New System.Drawing.Size(718, 343)
        Me.c_tab.TabIndex = 21
        '
        'c_tab_qbqs
        '
        Me.c_tab_qbqs.Controls.Add(Me.c_ass_qbqs)
        Me.c_tab_qbqs.ImageIndex = 0
        Me.c_tab_qbqs.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_qbqs.Name = "c_tab_qbqs"
        Me.c_tab_qbqs.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_qbqs.Size = New System.Drawing.Size(710, 316)
        Me.c_tab_qbqs.TabIndex = 0
        Me.c_tab_qbqs.Text = "Schede per Qb e Qs"
        Me.c_tab_qbqs.UseVisualStyleBackColor = True
        '
        'c_tab_ra
        '
        Me.c_tab_ra.Controls.Add(Me.c_ass_ra)
        Me.c_tab_ra.ImageIndex = 1
        Me.c_tab_ra.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_ra.Name = "c_tab_ra"
        Me.c_tab_ra.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_ra.Size = New System.Drawing.Size(710, 260)
        Me.c_tab_ra.TabIndex = 2
        Me.c_tab_ra.Text = "Schede per Ra"
        Me.c_tab_ra.UseVisualStyleBackColor = True
        '
        'c_ass_ra
        '
        Me.c_ass_ra.AutoScroll = True
        Me.c_ass_ra.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_ass_ra.BackColor = System.Drawing.SystemColors.Window
        Me.c_ass_ra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_ass_ra.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_ass_ra.GriAttivaCSV = True
        Me.c_ass_ra.GriBloccaIntestazione = True
        Me.c_ass_ra.GriStessaUnita = True
        Me.c_ass_ra.Location = New System.Drawing.Point(3, 3)
        Me.c_ass_ra.Name = "c_ass_ra"
        Me.c_ass_ra.Size = New System.Drawing.Size(704, 254)
        Me.c_ass_ra.TabIndex = 19
        '
        'c_tab_trks
        '
        Me.c_tab_trks.Controls.Add(Me.c_ass_trks)
        Me.c_tab_trks.ImageIndex = 2
        Me.c_tab_trks.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_trks.Name = "c_tab_trks"
        Me.c_tab_trks.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_trks.Size = New System.Drawing.Size(710, 260)
        Me.c_tab_trks.TabIndex = 1
        Me.c_tab_trks.Text = "Schede per Tr e Ks"
        Me.c_tab_trks.UseVisualStyleBackColor = True
        '
        'c_ass_trks
        '
        Me.c_ass_trks.AutoScroll = True
        Me.c_ass_trks.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_ass_trks.BackColor = System.Drawing.SystemColors.Window
        Me.c_ass_trks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_ass_trks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_ass_trks.GriAttivaCSV = True
        Me.c_ass_trks.GriBloccaIntestazione = True
        Me.c_ass_trks.GriStessaUnita = True
        Me.c_ass_trks.Location = New System.Drawing.Point(3, 3)
        Me.c_ass_trks.Name = "c_ass_trks"
        Me.c_ass_trks.Size = New System.Drawing.Size(704, 254)
        Me.c_ass_trks.TabIndex = 19
        '
        'c_il
        '
        Me.c_il.ImageStream = CType(resources.GetObject("c_il.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.c_il.TransparentColor = System.Drawing.Color.Transparent
        Me.c_il.Images.SetKeyName(0, "component.png")
        Me.c_il.Images.SetKeyName(1, "component_yellow.png")
        Me.c_il.Images.SetKeyName(2, "component_green.png")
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
        Me.Label1.Size = New System.Drawing.Size(718, 43)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Assegnazione delle SCHEDE DI CALCOLO per un punto maglia." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Per ciascuno strato della stratigrafia associata " & _
            "ad un punto maglia, è possibile scegliere con quale scheda di calcolo valutare la " & _
            "portata."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(12, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "      Punto maglia:"
        '
        'DlgAssegnaSchede
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 466)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.c_tab)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.Controls.Add(Me.c_ppm)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgAssegnaSchede"
        Me.ShowInTaskbar = False
        Me.Text = "Assegnazione schede di calcolo"
        Me.c_tab.ResumeLayout(False)
        Me.c_tab_qbqs.ResumeLayout(False)
        Me.c_tab_ra.ResumeLayout(False)
        Me.c_tab_trks.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents c_ppm As ComboBox
    Friend WithEvents c_ass_qbqs As OmniaIS.CtrGriStringhe
    Friend WithEvents c_bt_canc As Button
    Friend WithEvents c_bt_ok As Button
    Friend WithEvents c_tab As TabControl
    Friend WithEvents c_tab_qbqs As TabPage
    Friend WithEvents c_tab_trks As TabPage
    Friend WithEvents c_il As ImageList
    Friend WithEvents c_ass_trks As OmniaIS.CtrGriStringhe
    Friend WithEvents Label1 As Label
    Friend WithEvents c_tab_ra As TabPage
    Friend WithEvents c_ass_ra As OmniaIS.CtrGriStringhe
    Friend WithEvents Label2 As Label
End Class
