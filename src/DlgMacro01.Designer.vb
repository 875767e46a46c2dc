<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgMacro01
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgMacro01))
        Me.c_pan0 = New System.Windows.Forms.Panel
        Me.c_bt_calc = New System.Windows.Forms.Button
        Me.c_bt_canc = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.c_splc0 = New System.Windows.Forms.SplitContainer
        Me.c_tab0 = New System.Windows.Forms.TabControl
        Me.c_tab0_p0 = New System.Windows.Forms.TabPage
        Me.c_cad = New OmniaIS.CtrMiniCad
        Me.c_tab0_p1 = New System.Windows.Forms.TabPage
        Me.c_web_rel = New System.Windows.Forms.WebBrowser
        Me.c_lab_rel = New System.Windows.Forms.Label
        Me.c_pancol0 = New OmniaIS.CtrPanColonna
        Me.c_panten0 = New OmniaIS.CtrPanTendina
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.c_fond_fp = New OmniaIS.CtrNumero
        Me.c_fond_zp = New OmniaIS.CtrNumero
        Me.Label6 = New System.Windows.Forms.Label
        Me.c_fond_hz = New OmniaIS.CtrNumero
        Me.c_fond_ly = New OmniaIS.CtrNumero
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.c_fond_lx = New OmniaIS.CtrNumero
        Me.c_panten1 = New OmniaIS.CtrPanTendina
        Me.c_tpa_ins = New System.Windows.Forms.Button
        Me.c_tpa_svu = New System.Windows.Forms.Button
        Me.c_tpa_agg = New System.Windows.Forms.Button
        Me.c_tpa_eli = New System.Windows.Forms.Button
        Me.c_cmbpa = New System.Windows.Forms.ComboBox
        Me.c_cmbtpa = New System.Windows.Forms.ComboBox
        Me.c_panten2 = New OmniaIS.CtrPanTendina
        Me.Label4 = New System.Windows.Forms.Label
        Me.c_cmbcpt = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.c_cmbspt = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.c_cmbstr = New System.Windows.Forms.ComboBox
        Me.c_panten3 = New OmniaIS.CtrPanTendina
        Me.c_azsle_cpp = New OmniaIS.CtrNumero
        Me.Label13 = New System.Windows.Forms.Label
        Me.c_azsle_nd = New OmniaIS.CtrNumero
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.c_azslu_cpp = New OmniaIS.CtrNumero
        Me.Label10 = New System.Windows.Forms.Label
        Me.c_azslu_nd = New OmniaIS.CtrNumero
        Me.c_panten4 = New OmniaIS.CtrPanTendina
        Me.c_conf_ins = New System.Windows.Forms.Button
        Me.c_conf_svu = New System.Windows.Forms.Button
        Me.c_conf_agg = New System.Windows.Forms.Button
        Me.c_conf_eli = New System.Windows.Forms.Button
        Me.c_conf = New OmniaIS.CtrGriStringhe
        Me.c_tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.c_pan0.SuspendLayout()
        CType(Me.c_splc0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_splc0.Panel1.SuspendLayout()
        Me.c_splc0.Panel2.SuspendLayout()
        Me.c_splc0.SuspendLayout()
        Me.c_tab0.SuspendLayout()
        Me.c_tab0_p0.SuspendLayout()
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.c_tab0_p1.SuspendLayout()
        Me.c_pancol0.SuspendLayout()
        Me.c_panten0.SuspendLayout()
        Me.c_panten1.SuspendLayout()
        Me.c_panten2.SuspendLayout()
        Me.c_panten3.SuspendLayout()
        Me.c_panten4.SuspendLayout()
        Me.SuspendLayout()
        'c_pan0
        Me.c_pan0.Controls.Add(Me.c_bt_calc)
        Me.c_pan0.Controls.Add(Me.c_bt_canc)
        Me.c_pan0.Controls.Add(Me.c_bt_ok)
        Me.c_pan0.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.c_pan0.Location = New System.Drawing.Point(0, 956)
        Me.c_pan0.Name = "c_pan0"
        Me.c_pan0.Size = New System.Drawing.Size(986, 46)
        Me.c_pan0.TabIndex = 1
        'c_bt_calc
        Me.c_bt_calc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_bt_calc.Image = CType(resources.GetObject("c_bt_calc.Image"), System.Drawing.Image)
        Me.c_bt_calc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_calc.Location = New System.Drawing.Point(12, 11)
        Me.c_bt_calc.Name = "c_bt_calc"
        Me.c_bt_calc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_calc.TabIndex = 21
        Me.c_bt_calc.Text = "    Calcola"
        Me.c_bt_calc.UseVisualStyleBackColor = True
        'c_bt_canc
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(908, 11)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_canc.TabIndex = 20
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        'c_bt_ok
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(827, 11)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 19
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        'c_splc0
        Me.c_splc0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_splc0.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.c_splc0.Location = New System.Drawing.Point(0, 0)
        Me.c_splc0.Name = "c_splc0"
        'c_splc0.Panel1
        Me.c_splc0.Panel1.Controls.Add(Me.c_tab0)
        'c_splc0.Panel2
        Me.c_splc0.Panel2.Controls.Add(Me.c_pancol0)
        Me.c_splc0.Size = New System.Drawing.Size(986, 956)
        Me.c_splc0.SplitterDistance = 718
        Me.c_splc0.TabIndex = 2
        'c_tab0
        Me.c_tab0.Controls.Add(Me.c_tab0_p0)
        Me.c_tab0.Controls.Add(Me.c_tab0_p1)
        Me.c_tab0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_tab0.Location = New System.Drawing.Point(0, 0)
        Me.c_tab0.Name = "c_tab0"
        Me.c_tab0.SelectedIndex = 0
        Me.c_tab0.Size = New System.Drawing.Size(718, 956)
        Me.c_tab0.TabIndex = 4
        'c_tab0_p0
        Me.c_tab0_p0.Controls.Add(Me.c_cad)
        Me.c_tab0_p0.Location = New System.Drawing.Point(4, 22)
        Me.c_tab0_p0.Name = "c_tab0_p0"
        Me.c_tab0_p0.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab0_p0.Size = New System.Drawing.Size(710, 930)
        Me.c_tab0_p0.TabIndex = 0
        Me.c_tab0_p0.Text = "Disegno"
        Me.c_tab0_p0.UseVisualStyleBackColor = True
        'c_cad
        Me.c_cad.BackColor = System.Drawing.SystemColors.Window
        Me.c_cad.CadMarginiColoreSfondo = System.Drawing.Color.BurlyWood
        Me.c_cad.CadMarginiDisegnoPixel = 8
        Me.c_cad.CadMarginiPixel = 12
        Me.c_cad.CadMarginiTestoPixel = 10
        Me.c_cad.CadModoMargini = OmniaIS.CtrMiniCad.ModoMargini.TermineLAUTZ
        Me.c_cad.CadNodiAttivi = True
        Me.c_cad.CadSoloLimitiTZ = False
        Me.c_cad.CadTrappolaAttiva = True
        Me.c_cad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_cad.Location = New System.Drawing.Point(3, 3)
        Me.c_cad.Name = "c_cad"
        Me.c_cad.Size = New System.Drawing.Size(704, 924)
        Me.c_cad.TabIndex = 3
        'c_tab0_p1
        Me.c_tab0_p1.Controls.Add(Me.c_web_rel)
        Me.c_tab0_p1.Controls.Add(Me.c_lab_rel)
        Me.c_tab0_p1.Location = New System.Drawing.Point(4, 22)
        Me.c_tab0_p1.Name = "c_tab0_p1"
        Me.c_tab0_p1.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab0_p1.Size = New System.Drawing.Size(710, 930)
        Me.c_tab0_p1.TabIndex = 1
        Me.c_tab0_p1.Text = "Relazione"
        Me.c_tab0_p1.UseVisualStyleBackColor = True
        'c_web_rel
        Me.c_web_rel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_web_rel.Location = New System.Drawing.Point(3, 3)
        Me.c_web_rel.MinimumSize = New System.Drawing.Size(20, 20)
        Me.c_web_rel.Name = "c_web_rel"
        Me.c_web_rel.Size = New System.Drawing.Size(704, 924)
        Me.c_web_rel.TabIndex = 2
        'c_lab_rel
        Me.c_lab_rel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_lab_rel.Image = CType(resources.GetObject("c_lab_rel.Image"), System.Drawing.Image)
        Me.c_lab_rel.Location = New System.Drawing.Point(3, 3)
        Me.c_lab_rel.Name = "c_lab_rel"
        Me.c_lab_rel.Size = New System.Drawing.Size(704, 924)
        Me.c_lab_rel.TabIndex = 3
        Me.c_lab_rel.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "Risultati non presenti: occorre eseguire il calcolo."
        Me.c_lab_rel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'c_pancol0
        Me.c_pancol0.AutoSize = True
        Me.c_pancol0.Controls.Add(Me.c_panten0)
        Me.c_pancol0.Controls.Add(Me.c_panten1)
        Me.c_pancol0.Controls.Add(Me.c_panten2)
        Me.c_pancol0.Controls.Add(Me.c_panten3)
        Me.c_pancol0.Controls.Add(Me.c_panten4)
        Me.c_pancol0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_pancol0.Location = New System.Drawing.Point(0, 0)
        Me.c_pancol0.Name = "c_pancol0"
        Me.c_pancol0.Size = New System.Drawing.Size(264, 956)
        Me.c_pancol0.TabIndex = 4
        'c_panten0
        Me.c_panten0.Controls.Add(Me.Label7)
        Me.c_panten0.Controls.Add(Me.Label9)
        Me.c_panten0.Controls.Add(Me.c_fond_fp)
        Me.c_panten0.Controls.Add(Me.c_fond_zp)
        Me.c_panten0.Controls.Add(Me.Label6)
        Me.c_panten0.Controls.Add(Me.c_fond_hz)
        Me.c_panten0.Controls.Add(Me.c_fond_ly)
        Me.c_panten0.Controls.Add(Me.Label8)
        Me.c_panten0.Controls.Add(Me.Label5)
        Me.c_panten0.Controls.Add(Me.c_fond_lx)
        Me.c_panten0.Location = New System.Drawing.Point(3, 3)
        Me.c_panten0.Name = "c_panten0"
        Me.c_panten0.PanAttivaPassoAltezza = True
        Me.c_panten0.PanColoreSfondoTitolo0 = System.Drawing.Color.White
        Me.c_panten0.PanColoreSfondoTitolo1 = System.Drawing.Color.BurlyWood
        Me.c_panten0.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_panten0.PanImmagine = Nothing
        Me.c_panten0.PanTitolo = "Fondazione"
        Me.c_panten0.Size = New System.Drawing.Size(258, 108)
        Me.c_panten0.TabIndex = 8
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(130, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Fp ="
        Me.c_tip.SetToolTip(Me.Label7, "Fondazione: fuoriuscita da bordo palo")
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(130, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Zp ="
        Me.c_tip.SetToolTip(Me.Label9, "Fondazione: quota della testa dei pali")
        'c_fond_fp
        Me.c_fond_fp.Location = New System.Drawing.Point(171, 52)
        Me.c_fond_fp.Name = "c_fond_fp"
        Me.c_fond_fp.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Normale, 1.0R)
        Me.c_fond_fp.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera, 2, 6, -1, 0)
        Me.c_fond_fp.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.AvvisoTastiera
        Me.c_fond_fp.NumToolTip = "Fondazione: fuoriuscita da bordo palo"
        Me.c_fond_fp.Size = New System.Drawing.Size(80, 20)
        Me.c_fond_fp.TabIndex = 13
        'c_fond_zp
        Me.c_fond_zp.Location = New System.Drawing.Point(171, 26)
        Me.c_fond_zp.Name = "c_fond_zp"
        Me.c_fond_zp.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Normale, 1.0R)
        Me.c_fond_zp.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera, 2, 6, -1, 0)
        Me.c_fond_zp.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.AvvisoTastiera
        Me.c_fond_zp.NumToolTip = "Fondazione: quota della testa dei pali"
        Me.c_fond_zp.Size = New System.Drawing.Size(80, 20)
        Me.c_fond_zp.TabIndex = 17
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Ly ="
        Me.c_tip.SetToolTip(Me.Label6, "Fondazione: lunghezza Y")
        'c_fond_hz
        Me.c_fond_hz.Location = New System.Drawing.Point(44, 81)
        Me.c_fond_hz.Name = "c_fond_hz"
        Me.c_fond_hz.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Normale, 1.0R)
        Me.c_fond_hz.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera, 2, 6, -1, 0)
        Me.c_fond_hz.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.AvvisoTastiera
        Me.c_fond_hz.NumToolTip = "Fondazione: altezza Z"
        Me.c_fond_hz.Size = New System.Drawing.Size(80, 20)
        Me.c_fond_hz.TabIndex = 15
        'c_fond_ly
        Me.c_fond_ly.Location = New System.Drawing.Point(44, 55)
        Me.c_fond_ly.Name = "c_fond_ly"
        Me.c_fond_ly.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Normale, 1.0R)
        Me.c_fond_ly.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera, 2, 6, -1, 0)
        Me.c_fond_ly.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.AvvisoTastiera
        Me.c_fond_ly.NumToolTip = "Fondazione: lunghezza Y"
        Me.c_fond_ly.Size = New System.Drawing.Size(80, 20)
        Me.c_fond_ly.TabIndex = 11
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Hz ="
        Me.c_tip.SetToolTip(Me.Label8, "Fondazione: altezza Z")
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Lx ="
        Me.c_tip.SetToolTip(Me.Label5, "Fondazione: lunghezza X")
        'c_fond_lx
        Me.c_fond_lx.Location = New System.Drawing.Point(44, 26)
        Me.c_fond_lx.Name = "c_fond_lx"
        Me.c_fond_lx.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Normale, 1.0R)
        Me.c_fond_lx.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera, 2, 6, -1, 0)
        Me.c_fond_lx.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.AvvisoTastiera
        Me.c_fond_lx.NumToolTip = "Fondazione: lunghezza X"
        Me.c_fond_lx.Size = New System.Drawing.Size(80, 20)
        Me.c_fond_lx.TabIndex = 9
        'c_panten1
        Me.c_panten1.Controls.Add(Me.c_tpa_ins)
        Me.c_panten1.Controls.Add(Me.c_tpa_svu)
        Me.c_panten1.Controls.Add(Me.c_tpa_agg)
        Me.c_panten1.Controls.Add(Me.c_tpa_eli)
        Me.c_panten1.Controls.Add(Me.c_cmbpa)
        Me.c_panten1.Controls.Add(Me.c_cmbtpa)
        Me.c_panten1.Location = New System.Drawing.Point(3, 117)
        Me.c_panten1.Name = "c_panten1"
        Me.c_panten1.PanAttivaPassoAltezza = True
        Me.c_panten1.PanColoreSfondoTitolo0 = System.Drawing.Color.BurlyWood
        Me.c_panten1.PanColoreSfondoTitolo1 = System.Drawing.Color.White
        Me.c_panten1.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_panten1.PanImmagine = Nothing
        Me.c_panten1.PanTitolo = "Tipologie di Palo"
        Me.c_panten1.Size = New System.Drawing.Size(258, 171)
        Me.c_panten1.TabIndex = 9
        'c_tpa_ins
        Me.c_tpa_ins.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tpa_ins.Image = CType(resources.GetObject("c_tpa_ins.Image"), System.Drawing.Image)
        Me.c_tpa_ins.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tpa_ins.Location = New System.Drawing.Point(7, 82)
        Me.c_tpa_ins.Name = "c_tpa_ins"
        Me.c_tpa_ins.Size = New System.Drawing.Size(110, 23)
        Me.c_tpa_ins.TabIndex = 40
        Me.c_tpa_ins.Text = "    Inserisci"
        Me.c_tpa_ins.UseVisualStyleBackColor = True
        'c_tpa_svu
        Me.c_tpa_svu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tpa_svu.Image = CType(resources.GetObject("c_tpa_svu.Image"), System.Drawing.Image)
        Me.c_tpa_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tpa_svu.Location = New System.Drawing.Point(7, 140)
        Me.c_tpa_svu.Name = "c_tpa_svu"
        Me.c_tpa_svu.Size = New System.Drawing.Size(110, 23)
        Me.c_tpa_svu.TabIndex = 39
        Me.c_tpa_svu.Text = "    Svuota"
        Me.c_tpa_svu.UseVisualStyleBackColor = True
        'c_tpa_agg
        Me.c_tpa_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tpa_agg.Image = CType(resources.GetObject("c_tpa_agg.Image"), System.Drawing.Image)
        Me.c_tpa_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tpa_agg.Location = New System.Drawing.Point(7, 53)
        Me.c_tpa_agg.Name = "c_tpa_agg"
        Me.c_tpa_agg.Size = New System.Drawing.Size(110, 23)
        Me.c_tpa_agg.TabIndex = 33
        Me.c_tpa_agg.Text = "    Aggiungi"
        Me.c_tpa_agg.UseVisualStyleBackColor = True
        'c_tpa_eli
        Me.c_tpa_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tpa_eli.Image = CType(resources.GetObject("c_tpa_eli.Image"), System.Drawing.Image)
        Me.c_tpa_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tpa_eli.Location = New System.Drawing.Point(7, 111)
        Me.c_tpa_eli.Name = "c_tpa_eli"
        Me.c_tpa_eli.Size = New System.Drawing.Size(110, 23)
        Me.c_tpa_eli.TabIndex = 34
        Me.c_tpa_eli.Text = "    Elimina"
        Me.c_tpa_eli.UseVisualStyleBackColor = True
        'c_cmbpa
        Me.c_cmbpa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_cmbpa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_cmbpa.FormattingEnabled = True
        Me.c_cmbpa.Location = New System.Drawing.Point(3, 26)
        Me.c_cmbpa.Name = "c_cmbpa"
        Me.c_cmbpa.Size = New System.Drawing.Size(248, 21)
        Me.c_cmbpa.TabIndex = 4
        'c_cmbtpa
        Me.c_cmbtpa.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.c_cmbtpa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_cmbtpa.FormattingEnabled = True
        Me.c_cmbtpa.ItemHeight = 110
        Me.c_cmbtpa.Location = New System.Drawing.Point(130, 51)
        Me.c_cmbtpa.Name = "c_cmbtpa"
        Me.c_cmbtpa.Size = New System.Drawing.Size(121, 116)
        Me.c_cmbtpa.TabIndex = 1
        'c_panten2
        Me.c_panten2.Controls.Add(Me.Label4)
        Me.c_panten2.Controls.Add(Me.c_cmbcpt)
        Me.c_panten2.Controls.Add(Me.Label3)
        Me.c_panten2.Controls.Add(Me.c_cmbspt)
        Me.c_panten2.Controls.Add(Me.Label1)
        Me.c_panten2.Controls.Add(Me.c_cmbstr)
        Me.c_panten2.Location = New System.Drawing.Point(3, 294)
        Me.c_panten2.Name = "c_panten2"
        Me.c_panten2.PanAttivaPassoAltezza = True
        Me.c_panten2.PanColoreSfondoTitolo0 = System.Drawing.Color.White
        Me.c_panten2.PanColoreSfondoTitolo1 = System.Drawing.Color.BurlyWood
        Me.c_panten2.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_panten2.PanImmagine = Nothing
        Me.c_panten2.PanTitolo = "Terreno e prove"
        Me.c_panten2.Size = New System.Drawing.Size(258, 302)
        Me.c_panten2.TabIndex = 6
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(130, 164)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(121, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Prova CPT:"
        'c_cmbcpt
        Me.c_cmbcpt.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.c_cmbcpt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_cmbcpt.FormattingEnabled = True
        Me.c_cmbcpt.ItemHeight = 110
        Me.c_cmbcpt.Location = New System.Drawing.Point(130, 180)
        Me.c_cmbcpt.Name = "c_cmbcpt"
        Me.c_cmbcpt.Size = New System.Drawing.Size(121, 116)
        Me.c_cmbcpt.TabIndex = 6
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Prova SPT:"
        'c_cmbspt
        Me.c_cmbspt.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.c_cmbspt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_cmbspt.FormattingEnabled = True
        Me.c_cmbspt.ItemHeight = 110
        Me.c_cmbspt.Location = New System.Drawing.Point(3, 180)
        Me.c_cmbspt.Name = "c_cmbspt"
        Me.c_cmbspt.Size = New System.Drawing.Size(121, 116)
        Me.c_cmbspt.TabIndex = 4
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Stratigrafia:"
        'c_cmbstr
        Me.c_cmbstr.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.c_cmbstr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_cmbstr.FormattingEnabled = True
        Me.c_cmbstr.ItemHeight = 110
        Me.c_cmbstr.Location = New System.Drawing.Point(3, 38)
        Me.c_cmbstr.Name = "c_cmbstr"
        Me.c_cmbstr.Size = New System.Drawing.Size(248, 116)
        Me.c_cmbstr.TabIndex = 0
        'c_panten3
        Me.c_panten3.Controls.Add(Me.c_azsle_cpp)
        Me.c_panten3.Controls.Add(Me.Label13)
        Me.c_panten3.Controls.Add(Me.c_azsle_nd)
        Me.c_panten3.Controls.Add(Me.Label12)
        Me.c_panten3.Controls.Add(Me.Label11)
        Me.c_panten3.Controls.Add(Me.c_azslu_cpp)
        Me.c_panten3.Controls.Add(Me.Label10)
        Me.c_panten3.Controls.Add(Me.c_azslu_nd)
        Me.c_panten3.Location = New System.Drawing.Point(3, 602)
        Me.c_panten3.Name = "c_panten3"
        Me.c_panten3.PanAttivaPassoAltezza = True
        Me.c_panten3.PanColoreSfondoTitolo0 = System.Drawing.Color.BurlyWood
        Me.c_panten3.PanColoreSfondoTitolo1 = System.Drawing.Color.White
        Me.c_panten3.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_panten3.PanImmagine = Nothing
        Me.c_panten3.PanTitolo = "Azioni"
        Me.c_panten3.Size = New System.Drawing.Size(258, 90)
        Me.c_panten3.TabIndex = 7
        'c_azsle_cpp
        Me.c_azsle_cpp.Location = New System.Drawing.Point(171, 66)
        Me.c_azsle_cpp.Name = "c_azsle_cpp"
        Me.c_azsle_cpp.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Adimensionale, OmniaIS.UMis.TipoDimensione.Normale, 1.0R)
        Me.c_azsle_cpp.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera, 2, 6, -1, 0)
        Me.c_azsle_cpp.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.AvvisoTastiera
        Me.c_azsle_cpp.NumToolTip = "Azioni: coefficiente per pesi propri (platea, pali)"
        Me.c_azsle_cpp.Size = New System.Drawing.Size(80, 20)
        Me.c_azsle_cpp.TabIndex = 26
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(14, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(35, 13)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "SLE"
        Me.c_tip.SetToolTip(Me.Label13, "Azioni: combinazione a SLE (cedimento)")
        'c_azsle_nd
        Me.c_azsle_nd.Location = New System.Drawing.Point(65, 66)
        Me.c_azsle_nd.Name = "c_azsle_nd"
        Me.c_azsle_nd.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Forza, OmniaIS.UMis.TipoDimensione.Normale, 1.0R)
        Me.c_azsle_nd.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera, 2, 6, -1, 0)
        Me.c_azsle_nd.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.AvvisoTastiera
        Me.c_azsle_nd.NumToolTip = "Azioni: carico verticale di progetto"
        Me.c_azsle_nd.Size = New System.Drawing.Size(80, 20)
        Me.c_azsle_nd.TabIndex = 24
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(171, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 13)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Coeff. P.P."
        Me.c_tip.SetToolTip(Me.Label12, "Azioni: coefficiente per pesi propri (platea, pali)")
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(65, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Nd"
        Me.c_tip.SetToolTip(Me.Label11, "Azioni: carico verticale di progetto")
        'c_azslu_cpp
        Me.c_azslu_cpp.Location = New System.Drawing.Point(171, 40)
        Me.c_azslu_cpp.Name = "c_azslu_cpp"
        Me.c_azslu_cpp.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Adimensionale, OmniaIS.UMis.TipoDimensione.Normale, 1.0R)
        Me.c_azslu_cpp.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera, 2, 6, -1, 0)
        Me.c_azslu_cpp.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.AvvisoTastiera
        Me.c_azslu_cpp.NumToolTip = "Azioni: coefficiente per pesi propri (platea, pali)"
        Me.c_azslu_cpp.Size = New System.Drawing.Size(80, 20)
        Me.c_azslu_cpp.TabIndex = 21
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(14, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "SLU"
        Me.c_tip.SetToolTip(Me.Label10, "Azioni: combinazione a SLU (portata)")
        'c_azslu_nd
        Me.c_azslu_nd.Location = New System.Drawing.Point(65, 40)
        Me.c_azslu_nd.Name = "c_azslu_nd"
        Me.c_azslu_nd.NumGrandezza = New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Forza, OmniaIS.UMis.TipoDimensione.Normale, 1.0R)
        Me.c_azslu_nd.NumOpzioni = New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera, 2, 6, -1, 0)
        Me.c_azslu_nd.NumSegnala = OmniaIS.CtrNumero.NumTipoSegnalazione.AvvisoTastiera
        Me.c_azslu_nd.NumToolTip = "Azioni: carico verticale di progetto"
        Me.c_azslu_nd.Size = New System.Drawing.Size(80, 20)
        Me.c_azslu_nd.TabIndex = 19
        'c_panten4
        Me.c_panten4.Controls.Add(Me.c_conf_ins)
        Me.c_panten4.Controls.Add(Me.c_conf_svu)
        Me.c_panten4.Controls.Add(Me.c_conf_agg)
        Me.c_panten4.Controls.Add(Me.c_conf_eli)
        Me.c_panten4.Controls.Add(Me.c_conf)
        Me.c_panten4.Location = New System.Drawing.Point(3, 698)
        Me.c_panten4.Name = "c_panten4"
        Me.c_panten4.PanAttivaPassoAltezza = True
        Me.c_panten4.PanColoreSfondoTitolo0 = System.Drawing.Color.White
        Me.c_panten4.PanColoreSfondoTitolo1 = System.Drawing.Color.BurlyWood
        Me.c_panten4.PanColoreTestoTitolo = System.Drawing.Color.Black
        Me.c_panten4.PanImmagine = Nothing
        Me.c_panten4.PanTitolo = "Configurazioni"
        Me.c_panten4.Size = New System.Drawing.Size(258, 241)
        Me.c_panten4.TabIndex = 5
        'c_conf_ins
        Me.c_conf_ins.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_conf_ins.Image = CType(resources.GetObject("c_conf_ins.Image"), System.Drawing.Image)
        Me.c_conf_ins.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_conf_ins.Location = New System.Drawing.Point(84, 186)
        Me.c_conf_ins.Name = "c_conf_ins"
        Me.c_conf_ins.Size = New System.Drawing.Size(75, 23)
        Me.c_conf_ins.TabIndex = 38
        Me.c_conf_ins.Text = "    Inserisci"
        Me.c_conf_ins.UseVisualStyleBackColor = True
        'c_conf_svu
        Me.c_conf_svu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_conf_svu.Image = CType(resources.GetObject("c_conf_svu.Image"), System.Drawing.Image)
        Me.c_conf_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_conf_svu.Location = New System.Drawing.Point(84, 215)
        Me.c_conf_svu.Name = "c_conf_svu"
        Me.c_conf_svu.Size = New System.Drawing.Size(75, 23)
        Me.c_conf_svu.TabIndex = 37
        Me.c_conf_svu.Text = "    Svuota"
        Me.c_conf_svu.UseVisualStyleBackColor = True
        'c_conf_agg
        Me.c_conf_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_conf_agg.Image = CType(resources.GetObject("c_conf_agg.Image"), System.Drawing.Image)
        Me.c_conf_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_conf_agg.Location = New System.Drawing.Point(3, 186)
        Me.c_conf_agg.Name = "c_conf_agg"
        Me.c_conf_agg.Size = New System.Drawing.Size(75, 23)
        Me.c_conf_agg.TabIndex = 31
        Me.c_conf_agg.Text = "    Aggiungi"
        Me.c_conf_agg.UseVisualStyleBackColor = True
        'c_conf_eli
        Me.c_conf_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_conf_eli.Image = CType(resources.GetObject("c_conf_eli.Image"), System.Drawing.Image)
        Me.c_conf_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_conf_eli.Location = New System.Drawing.Point(3, 215)
        Me.c_conf_eli.Name = "c_conf_eli"
        Me.c_conf_eli.Size = New System.Drawing.Size(75, 23)
        Me.c_conf_eli.TabIndex = 32
        Me.c_conf_eli.Text = "    Elimina"
        Me.c_conf_eli.UseVisualStyleBackColor = True
        'c_conf
        Me.c_conf.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_conf.AutoScroll = True
        Me.c_conf.AutoScrollMinSize = New System.Drawing.Size(41, 21)
        Me.c_conf.BackColor = System.Drawing.SystemColors.Window
        Me.c_conf.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_conf.GriBloccaIntestazione = True
        Me.c_conf.GriStessaUnita = True
        Me.c_conf.Location = New System.Drawing.Point(3, 23)
        Me.c_conf.Name = "c_conf"
        Me.c_conf.Size = New System.Drawing.Size(252, 157)
        Me.c_conf.TabIndex = 15
        'DlgMacro01
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(986, 1002)
        Me.Controls.Add(Me.c_splc0)
        Me.Controls.Add(Me.c_pan0)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgMacro01"
        Me.ShowInTaskbar = False
        Me.Text = "Macro : fondazione mista"
        Me.c_pan0.ResumeLayout(False)
        Me.c_splc0.Panel1.ResumeLayout(False)
        Me.c_splc0.Panel2.ResumeLayout(False)
        Me.c_splc0.Panel2.PerformLayout()
        CType(Me.c_splc0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_splc0.ResumeLayout(False)
        Me.c_tab0.ResumeLayout(False)
        Me.c_tab0_p0.ResumeLayout(False)
        CType(Me.c_cad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.c_tab0_p1.ResumeLayout(False)
        Me.c_pancol0.ResumeLayout(False)
        Me.c_panten0.ResumeLayout(False)
        Me.c_panten0.PerformLayout()
        Me.c_panten1.ResumeLayout(False)
        Me.c_panten2.ResumeLayout(False)
        Me.c_panten2.PerformLayout()
        Me.c_panten3.ResumeLayout(False)
        Me.c_panten3.PerformLayout()
        Me.c_panten4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents c_pan0 As System.Windows.Forms.Panel
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents c_splc0 As System.Windows.Forms.SplitContainer
    Friend WithEvents c_cad As OmniaIS.CtrMiniCad
    Friend WithEvents c_pancol0 As OmniaIS.CtrPanColonna
    Friend WithEvents c_panten2 As OmniaIS.CtrPanTendina
    Friend WithEvents c_panten4 As OmniaIS.CtrPanTendina
    Friend WithEvents c_tab0 As System.Windows.Forms.TabControl
    Friend WithEvents c_tab0_p0 As System.Windows.Forms.TabPage
    Friend WithEvents c_tab0_p1 As System.Windows.Forms.TabPage
    Friend WithEvents c_cmbstr As System.Windows.Forms.ComboBox
    Friend WithEvents c_cmbtpa As System.Windows.Forms.ComboBox
    Friend WithEvents c_web_rel As System.Windows.Forms.WebBrowser
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c_cmbspt As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents c_fond_lx As OmniaIS.CtrNumero
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents c_fond_ly As OmniaIS.CtrNumero
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents c_fond_fp As OmniaIS.CtrNumero
    Friend WithEvents c_conf As OmniaIS.CtrGriStringhe
    Friend WithEvents c_conf_agg As System.Windows.Forms.Button
    Friend WithEvents c_conf_eli As System.Windows.Forms.Button
    Friend WithEvents c_conf_ins As System.Windows.Forms.Button
    Friend WithEvents c_conf_svu As System.Windows.Forms.Button
    Friend WithEvents c_tip As System.Windows.Forms.ToolTip
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents c_fond_hz As OmniaIS.CtrNumero
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents c_fond_zp As OmniaIS.CtrNumero
    Friend WithEvents c_panten3 As OmniaIS.CtrPanTendina
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents c_azslu_nd As OmniaIS.CtrNumero
    Friend WithEvents c_azsle_cpp As OmniaIS.CtrNumero
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents c_azsle_nd As OmniaIS.CtrNumero
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents c_azslu_cpp As OmniaIS.CtrNumero
    Friend WithEvents c_bt_calc As System.Windows.Forms.Button
    Friend WithEvents c_lab_rel As System.Windows.Forms.Label
    Friend WithEvents c_panten0 As OmniaIS.CtrPanTendina
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents c_cmbcpt As System.Windows.Forms.ComboBox
    Friend WithEvents c_panten1 As OmniaIS.CtrPanTendina
    Friend WithEvents c_tpa_ins As System.Windows.Forms.Button
    Friend WithEvents c_tpa_svu As System.Windows.Forms.Button
    Friend WithEvents c_tpa_agg As System.Windows.Forms.Button
    Friend WithEvents c_tpa_eli As System.Windows.Forms.Button
    Friend WithEvents c_cmbpa As System.Windows.Forms.ComboBox
End Class
