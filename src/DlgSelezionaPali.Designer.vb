<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgSelezionaPali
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgSelezionaPali))
        Me.c_pan0 = New System.Windows.Forms.Panel()
        Me.c_bt_dispal = New System.Windows.Forms.Button()
        Me.c_bt_attpal = New System.Windows.Forms.Button()
        Me.c_txt_ok = New System.Windows.Forms.Button()
        Me.c_txt = New System.Windows.Forms.TextBox()
        Me.c_bt_canc = New System.Windows.Forms.Button()
        Me.c_bt_ok = New System.Windows.Forms.Button()
        Me.c_splc0 = New System.Windows.Forms.SplitContainer()
        Me.c_cad = New OmniaIS.CtrMiniCad()
        Me.c_pancol0 = New OmniaIS.CtrPanColonna()
        Me.c_panten0 = New OmniaIS.CtrPanTendina()
        Me.c_pma = New OmniaIS.CtrGriStringhe()
        Me.c_panten1 = New OmniaIS.CtrPanTendina()
        Me.c_str = New OmniaIS.CtrGriStringhe()
        Me.c_tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.c_cmd_coda = New OmniaIS.AppCodaComandi(Me.components)
        Me.c_pan0.SuspendLayout()
        CType(Me.c_splc0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splc0.Panel1.SuspendLayout()
        Me.c_splc0.Panel2.SuspendLayout()
        Me.c_splc0.SuspendLayout()
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_pancol0.SuspendLayout()
        Me.c_panten0.SuspendLayout()
        Me.c_panten1.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_pan0
        '
        Me.c_pan0.Controls.Add(Me.c_bt_dispal)
        Me.c_pan0.Controls.Add(Me.c_bt_attpal)
        Me.c_pan0.Controls.Add(Me.c_txt_ok)
        Me.c_pan0.Controls.Add(Me.c_txt)
        Me.c_pan0.Controls.Add(Me.c_bt_canc)
        Me.c_pan0.Controls.Add(Me.c_bt_ok)
        Me.c_pan0.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.c_pan0.Location = New System.Drawing.Point(0, 616)
        Me.c_pan0.Name = "c_pan0"
        Me.c_pan0.Size = New System.Drawing.Size(844, 46)
        Me.c_pan0.TabIndex = 0
        '
        'c_bt_dispal
        '
        Me.c_bt_dispal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_bt_dispal.Image = CType(resources.GetObject("c_bt_dispal.Image"), System.Drawing.Image)
        Me.c_bt_dispal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_dispal.Location = New System.Drawing.Point(32, 11)
        Me.c_bt_dispal.Name = "c_bt_dispal"
        Me.c_bt_dispal.Size = New System.Drawing.Size(23, 23)
        Me.c_bt_dispal.TabIndex = 28
        Me.c_tip.SetToolTip(Me.c_bt_dispal, "Permette di deselezionare i pali (con finestra) sul disegno.")
        Me.c_bt_dispal.UseVisualStyleBackColor = True
        '
        'c_bt_attpal
        '
        Me.c_bt_attpal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_bt_attpal.Image = CType(resources.GetObject("c_bt_attpal.Image"), System.Drawing.Image)
        Me.c_bt_attpal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_attpal.Location = New System.Drawing.Point(3, 11)
        Me.c_bt_attpal.Name = "c_bt_attpal"
        Me.c_bt_attpal.Size = New System.Drawing.Size(23, 23)
        Me.c_bt_attpal.TabIndex = 27
        Me.c_tip.SetToolTip(Me.c_bt_attpal, "Permette di selezionare i pali (con finestra) sul disegno.")
        Me.c_bt_attpal.UseVisualStyleBackColor = True
        '
        'c_txt_ok
        '
        Me.c_txt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_txt_ok.Image = CType(resources.GetObject("c_txt_ok.Image"), System.Drawing.Image)
        Me.c_txt_ok.Location = New System.Drawing.Point(622, 10)
        Me.c_txt_ok.Name = "c_txt_ok"
        Me.c_txt_ok.Size = New System.Drawing.Size(23, 23)
        Me.c_txt_ok.TabIndex = 22
        Me.c_tip.SetToolTip(Me.c_txt_ok, "Conferma la selezione effettuata con l'elenco testuale")
        Me.c_txt_ok.UseVisualStyleBackColor = True
        '
        'c_txt
        '
        Me.c_txt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_txt.Location = New System.Drawing.Point(61, 12)
        Me.c_txt.Name = "c_txt"
        Me.c_txt.Size = New System.Drawing.Size(555, 20)
        Me.c_txt.TabIndex = 21
        Me.c_tip.SetToolTip(Me.c_txt, "Elenco dei punti maglia selezionati")
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(766, 11)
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
        Me.c_bt_ok.Location = New System.Drawing.Point(685, 11)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 19
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'c_splc0
        '
        Me.c_splc0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_splc0.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.c_splc0.Location = New System.Drawing.Point(0, 0)
        Me.c_splc0.Name = "c_splc0"
        '
        'c_splc0.Panel1
        '
        Me.c_splc0.Panel1.Controls.Add(Me.c_cad)
        '
        'c_splc0.Panel2
        '
        Me.c_splc0.Panel2.Controls.Add(Me.c_pancol0)
        Me.c_splc0.Size = New System.Drawing.Size(844, 616)
        Me.c_splc0.SplitterDistance = 634
        Me.c_splc0.TabIndex = 1
        '
        'c_cad
        '
        Me.c_cad.BackColor = System.Drawing.SystemColors.Window
        Me.c_cad.CadMarginiColoreSfondo = System.Drawing.Color.BurlyWood
        Me.c_cad.CadMarginiDisegnoPixel = 8
        Me.c_cad.CadMarginiPixel = 12
        Me.c_cad.CadMarginiTestoPixel = 10
        Me.c_cad.CadModoMargini = OmniaIS.CtrMiniCad.ModoMargini.MarginiAdattiPixel
        Me.c_cad.CadNodiAttivi = True
        Me.c_cad.CadSoloLimitiTZ = False
        Me.c_cad.CadTrappolaAttiva = True
        Me.c_cad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_cad.Location = New System.Drawing.Point(0, 0)
        Me.c_cad.Name = "c_cad"
        Me.c_cad.Size = New System.Drawing.Size(634, 616)
        Me.c_cad.TabIndex = 3
        '
        'c_pancol0
        '
        Me.c_pancol0.AutoSize = True
        Me.c_pancol0.Controls.Add(Me.c_panten0)
        Me.c_pancol0.Controls.Add(Me.c_panten1)
        Me.c_pancol0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pancol0.Location = New System.Drawing.Point(0, 0)
        Me.c_pancol0.Name = "c_pancol0"
        Me.c_pancol0.Size = New System.Drawing.Size(206, 616)
        Me.c_pancol0.TabIndex = 4
        '
        'c_panten0
        '
        Me.c_panten0.Controls.Add(Me.c_pma)
        Me.c_panten0.Location = New System.Drawing.Point(3, 3)
        Me.c_panten0.Name = "c_panten0"
        Me.c_panten0.PanAttivaPassoAltezza = True
        Me.c_panten0.PanColoreSfondoTitolo0 = System.Drawing.Color.BurlyWood
        Me.c_panten0.PanColoreSfondoTitolo1 = System.Drawing.Color.White
        Me.c_panten0.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_panten0.PanImmagine = Nothing
        Me.c_panten0.PanTitolo = "Punti maglia"
        Me.c_panten0.Size = New System.Drawing.Size(200, 406)
        Me.c_panten0.TabIndex = 6
        '
        'c_pma
        '
        Me.c_pma.AutoScroll = True
        Me.c_pma.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_pma.BackColor = System.Drawing.SystemColors.Window
        Me.c_pma.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pma.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_pma.GriAttivaCSV = True
        Me.c_pma.GriBloccaIntestazione = True
        Me.c_pma.GriStessaUnita = True
        Me.c_pma.Location = New System.Drawing.Point(0, 20)
        Me.c_pma.Name = "c_pma"
        Me.c_pma.Size = New System.Drawing.Size(200, 386)
        Me.c_pma.TabIndex = 14
        '
        'c_panten1
        '
        Me.c_panten1.Controls.Add(Me.c_str)
        Me.c_panten1.Location = New System.Drawing.Point(3, 415)
        Me.c_panten1.Name = "c_panten1"
        Me.c_panten1.PanAttivaPassoAltezza = True
        Me.c_panten1.PanColoreSfondoTitolo0 = System.Drawing.Color.White
        Me.c_panten1.PanColoreSfondoTitolo1 = System.Drawing.Color.BurlyWood
        Me.c_panten1.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_panten1.PanImmagine = Nothing
        Me.c_panten1.PanTitolo = "Strati"
        Me.c_panten1.Size = New System.Drawing.Size(200, 198)
        Me.c_panten1.TabIndex = 5
        '
        'c_str
        '
        Me.c_str.AutoScroll = True
        Me.c_str.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_str.BackColor = System.Drawing.SystemColors.Window
        Me.c_str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_str.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_str.GriAttivaCSV = True
        Me.c_str.GriBloccaIntestazione = True
        Me.c_str.GriStessaUnita = True
        Me.c_str.Location = New System.Drawing.Point(0, 20)
        Me.c_str.Name = "c_str"
        Me.c_str.Size = New System.Drawing.Size(200, 178)
        Me.c_str.TabIndex = 15
        '
        'c_cmd_coda
        '
        Me.c_cmd_coda.NumeroMax = 2
        '
        'DlgSelezionaPali
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 662)
        Me.Controls.Add(Me.c_splc0)
        Me.Controls.Add(Me.c_pan0)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgSelezionaPali"
        Me.ShowInTaskbar = False
        Me.Text = "Seleziona Pali"
        Me.c_pan0.ResumeLayout(False)
        Me.c_pan0.PerformLayout()
        Me.c_splc0.Panel1.ResumeLayout(False)
        Me.c_splc0.Panel2.ResumeLayout(False)
        Me.c_splc0.Panel2.PerformLayout()
        CType(Me.c_splc0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splc0.ResumeLayout(False)
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_pancol0.ResumeLayout(False)
        Me.c_panten0.ResumeLayout(False)
        Me.c_panten1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents c_pan0 As System.Windows.Forms.Panel
    Friend WithEvents c_splc0 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents c_cad As OmniaIS.CtrMiniCad
    Friend WithEvents c_txt As System.Windows.Forms.TextBox
    Friend WithEvents c_txt_ok As System.Windows.Forms.Button
    Friend WithEvents c_pma As OmniaIS.CtrGriStringhe
    Friend WithEvents c_tip As System.Windows.Forms.ToolTip
    Friend WithEvents c_cmd_coda As OmniaIS.AppCodaComandi
    Friend WithEvents c_bt_dispal As System.Windows.Forms.Button
    Friend WithEvents c_bt_attpal As System.Windows.Forms.Button
    Friend WithEvents c_pancol0 As OmniaIS.CtrPanColonna
    Friend WithEvents c_panten0 As OmniaIS.CtrPanTendina
    Friend WithEvents c_panten1 As OmniaIS.CtrPanTendina
    Friend WithEvents c_str As OmniaIS.CtrGriStringhe
End Class
