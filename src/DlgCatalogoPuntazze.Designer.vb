<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgCatalogoPuntazze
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgCatalogoPuntazze))
        Me.c_pun_eliult = New System.Windows.Forms.Button
        Me.c_pun_elitut = New System.Windows.Forms.Button
        Me.c_pun_eli = New System.Windows.Forms.Button
        Me.c_pun_agg = New System.Windows.Forms.Button
        Me.c_pun = New OmniaIS.CtrGriStringhe
        Me.c_pun_dup = New System.Windows.Forms.Button
        Me.c_bt_canc = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.c_salcus = New System.Windows.Forms.CheckBox
        Me.c_pun_rei = New System.Windows.Forms.Button
        Me.c_txt = New System.Windows.Forms.TextBox
        Me.c_sbtb = New System.Windows.Forms.CheckBox
        Me.c_oc_nome = New System.Windows.Forms.Button
        Me.c_od_nome = New System.Windows.Forms.Button
        Me.c_od_al = New System.Windows.Forms.Button
        Me.c_oc_al = New System.Windows.Forms.Button
        Me.c_od_dataus = New System.Windows.Forms.Button
        Me.c_oc_dataus = New System.Windows.Forms.Button
        Me.c_od_nums = New System.Windows.Forms.Button
        Me.c_oc_nums = New System.Windows.Forms.Button
        Me.c_pun_giu = New System.Windows.Forms.Button
        Me.c_pun_su = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'c_pun_eliult
        '
        Me.c_pun_eliult.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pun_eliult.Enabled = False
        Me.c_pun_eliult.Image = CType(resources.GetObject("c_pun_eliult.Image"), System.Drawing.Image)
        Me.c_pun_eliult.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_pun_eliult.Location = New System.Drawing.Point(285, 345)
        Me.c_pun_eliult.Name = "c_pun_eliult"
        Me.c_pun_eliult.Size = New System.Drawing.Size(85, 23)
        Me.c_pun_eliult.TabIndex = 11
        Me.c_pun_eliult.Text = "    Ultimo"
        Me.c_pun_eliult.UseVisualStyleBackColor = True
        '
        'c_pun_elitut
        '
        Me.c_pun_elitut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pun_elitut.Enabled = False
        Me.c_pun_elitut.Image = CType(resources.GetObject("c_pun_elitut.Image"), System.Drawing.Image)
        Me.c_pun_elitut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_pun_elitut.Location = New System.Drawing.Point(377, 345)
        Me.c_pun_elitut.Name = "c_pun_elitut"
        Me.c_pun_elitut.Size = New System.Drawing.Size(85, 23)
        Me.c_pun_elitut.TabIndex = 10
        Me.c_pun_elitut.Text = "    Tutti"
        Me.c_pun_elitut.UseVisualStyleBackColor = True
        '
        'c_pun_eli
        '
        Me.c_pun_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pun_eli.Enabled = False
        Me.c_pun_eli.Image = CType(resources.GetObject("c_pun_eli.Image"), System.Drawing.Image)
        Me.c_pun_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_pun_eli.Location = New System.Drawing.Point(194, 345)
        Me.c_pun_eli.Name = "c_pun_eli"
        Me.c_pun_eli.Size = New System.Drawing.Size(85, 23)
        Me.c_pun_eli.TabIndex = 9
        Me.c_pun_eli.Text = "    Elimina"
        Me.c_pun_eli.UseVisualStyleBackColor = True
        '
        'c_pun_agg
        '
        Me.c_pun_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pun_agg.Enabled = False
        Me.c_pun_agg.Image = CType(resources.GetObject("c_pun_agg.Image"), System.Drawing.Image)
        Me.c_pun_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_pun_agg.Location = New System.Drawing.Point(12, 345)
        Me.c_pun_agg.Name = "c_pun_agg"
        Me.c_pun_agg.Size = New System.Drawing.Size(85, 23)
        Me.c_pun_agg.TabIndex = 8
        Me.c_pun_agg.Text = "    Aggiungi"
        Me.c_pun_agg.UseVisualStyleBackColor = True
        '
        'c_pun
        '
        Me.c_pun.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_pun.AutoScroll = True
        Me.c_pun.AutoScrollMinSize = New System.Drawing.Size(561, 21)
        Me.c_pun.BackColor = System.Drawing.SystemColors.Window
        Me.c_pun.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_pun.GriBloccaIntestazione = True
        Me.c_pun.GriMostraSempreSelezione = True
        Me.c_pun.GriSegnala = OmniaIS.CtrGriStringhe.TabTipoSegnalazione.UnaRiga
        Me.c_pun.GriSelezioneNienteAttiva = False
        Me.c_pun.GriSolaLettura = True
        Me.c_pun.GriTitoloColLar = 30
        Me.c_pun.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("Nome", "Nome della tipologia di puntazza", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 150, 150, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Testo, New String() {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Niente, OmniaIS.UMis.TipoDimensione.Unico, 1.0!), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Libero, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), 1)))
        Me.c_pun.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("H", "Altezza", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Numero, New String() {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Unico, 1.0!), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Intero, 2, 6, -1, -1), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), 1)))
        Me.c_pun.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("L", "Larghezza", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Numero, New String() {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Unico, 1.0!), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Intero, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), 1)))
        Me.c_pun.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("s", "Spessore", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Numero, New String() {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Unico, 1.0!), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Intero, 2, 6, -1, -1), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), 1)))
        Me.c_pun.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("Note", "Note della tipologia di puntazza", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 180, 180, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Testo, New String() {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Niente, OmniaIS.UMis.TipoDimensione.Unico, 1.0!), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Libero, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), 1)))
        Me.c_pun.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("Colore", "Colore corrispondente", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Colore, New String() {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Niente, OmniaIS.UMis.TipoDimensione.Unico, 1.0!), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Libero, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), 1)))
        Me.c_pun.Location = New System.Drawing.Point(12, 12)
        Me.c_pun.Name = "c_pun"
        Me.c_pun.Size = New System.Drawing.Size(571, 327)
        Me.c_pun.TabIndex = 7
        '
        'c_pun_dup
        '
        Me.c_pun_dup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pun_dup.Enabled = False
        Me.c_pun_dup.Image = CType(resources.GetObject("c_pun_dup.Image"), System.Drawing.Image)
        Me.c_pun_dup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_pun_dup.Location = New System.Drawing.Point(103, 345)
        Me.c_pun_dup.Name = "c_pun_dup"
        Me.c_pun_dup.Size = New System.Drawing.Size(85, 23)
        Me.c_pun_dup.TabIndex = 12
        Me.c_pun_dup.Text = "    Duplica"
        Me.c_pun_dup.UseVisualStyleBackColor = True
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(508, 474)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_canc.TabIndex = 14
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(427, 474)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 13
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'c_salcus
        '
        Me.c_salcus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_salcus.AutoSize = True
        Me.c_salcus.Checked = True
        Me.c_salcus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.c_salcus.Location = New System.Drawing.Point(12, 480)
        Me.c_salcus.Name = "c_salcus"
        Me.c_salcus.Size = New System.Drawing.Size(179, 17)
        Me.c_salcus.TabIndex = 15
        Me.c_salcus.Text = "Salva in custom premendo ""OK"""
        Me.c_salcus.UseVisualStyleBackColor = True
        '
        'c_pun_rei
        '
        Me.c_pun_rei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pun_rei.Enabled = False
        Me.c_pun_rei.Image = CType(resources.GetObject("c_pun_rei.Image"), System.Drawing.Image)
        Me.c_pun_rei.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_pun_rei.Location = New System.Drawing.Point(526, 345)
        Me.c_pun_rei.Name = "c_pun_rei"
        Me.c_pun_rei.Size = New System.Drawing.Size(58, 23)
        Me.c_pun_rei.TabIndex = 16
        Me.c_pun_rei.Text = "    Reset"
        Me.c_pun_rei.UseVisualStyleBackColor = True
        '
        'c_txt
        '
        Me.c_txt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_txt.Location = New System.Drawing.Point(12, 403)
        Me.c_txt.Multiline = True
        Me.c_txt.Name = "c_txt"
        Me.c_txt.ReadOnly = True
        Me.c_txt.Size = New System.Drawing.Size(560, 48)
        Me.c_txt.TabIndex = 17
        '
        'c_sbtb
        '
        Me.c_sbtb.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_sbtb.AutoSize = True
        Me.c_sbtb.Location = New System.Drawing.Point(12, 457)
        Me.c_sbtb.Name = "c_sbtb"
        Me.c_sbtb.Size = New System.Drawing.Size(99, 17)
        Me.c_sbtb.TabIndex = 18
        Me.c_sbtb.Text = "Sblocca tabella"
        Me.c_sbtb.UseVisualStyleBackColor = True
        '
        'c_oc_nome
        '
        Me.c_oc_nome.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_oc_nome.Image = CType(resources.GetObject("c_oc_nome.Image"), System.Drawing.Image)
        Me.c_oc_nome.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_oc_nome.Location = New System.Drawing.Point(12, 374)
        Me.c_oc_nome.Name = "c_oc_nome"
        Me.c_oc_nome.Size = New System.Drawing.Size(60, 23)
        Me.c_oc_nome.TabIndex = 19
        Me.c_oc_nome.Text = "    Nome"
        Me.c_oc_nome.UseVisualStyleBackColor = True
        '
        'c_od_nome
        '
        Me.c_od_nome.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_od_nome.Image = CType(resources.GetObject("c_od_nome.Image"), System.Drawing.Image)
        Me.c_od_nome.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_nome.Location = New System.Drawing.Point(78, 374)
        Me.c_od_nome.Name = "c_od_nome"
        Me.c_od_nome.Size = New System.Drawing.Size(60, 23)
        Me.c_od_nome.TabIndex = 20
        Me.c_od_nome.Text = "    Nome"
        Me.c_od_nome.UseVisualStyleBackColor = True
        '
        'c_od_al
        '
        Me.c_od_al.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_od_al.Image = CType(resources.GetObject("c_od_al.Image"), System.Drawing.Image)
        Me.c_od_al.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_al.Location = New System.Drawing.Point(225, 374)
        Me.c_od_al.Name = "c_od_al"
        Me.c_od_al.Size = New System.Drawing.Size(75, 23)
        Me.c_od_al.TabIndex = 22
        Me.c_od_al.Text = "    Altezza"
        Me.c_od_al.UseVisualStyleBackColor = True
        '
        'c_oc_al
        '
        Me.c_oc_al.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_oc_al.Image = CType(resources.GetObject("c_oc_al.Image"), System.Drawing.Image)
        Me.c_oc_al.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_oc_al.Location = New System.Drawing.Point(144, 374)
        Me.c_oc_al.Name = "c_oc_al"
        Me.c_oc_al.Size = New System.Drawing.Size(75, 23)
        Me.c_oc_al.TabIndex = 21
        Me.c_oc_al.Text = "    Altezza"
        Me.c_oc_al.UseVisualStyleBackColor = True
        '
        'c_od_dataus
        '
        Me.c_od_dataus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_od_dataus.Image = CType(resources.GetObject("c_od_dataus.Image"), System.Drawing.Image)
        Me.c_od_dataus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_dataus.Location = New System.Drawing.Point(372, 374)
        Me.c_od_dataus.Name = "c_od_dataus"
        Me.c_od_dataus.Size = New System.Drawing.Size(60, 23)
        Me.c_od_dataus.TabIndex = 24
        Me.c_od_dataus.Text = "    Data"
        Me.c_od_dataus.UseVisualStyleBackColor = True
        '
        'c_oc_dataus
        '
        Me.c_oc_dataus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_oc_dataus.Image = CType(resources.GetObject("c_oc_dataus.Image"), System.Drawing.Image)
        Me.c_oc_dataus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_oc_dataus.Location = New System.Drawing.Point(306, 374)
        Me.c_oc_dataus.Name = "c_oc_dataus"
        Me.c_oc_dataus.Size = New System.Drawing.Size(60, 23)
        Me.c_oc_dataus.TabIndex = 23
        Me.c_oc_dataus.Text = "    Data"
        Me.c_oc_dataus.UseVisualStyleBackColor = True
        '
        'c_od_nums
        '
        Me.c_od_nums.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_od_nums.Image = CType(resources.GetObject("c_od_nums.Image"), System.Drawing.Image)
        Me.c_od_nums.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_nums.Location = New System.Drawing.Point(514, 374)
        Me.c_od_nums.Name = "c_od_nums"
        Me.c_od_nums.Size = New System.Drawing.Size(70, 23)
        Me.c_od_nums.TabIndex = 26
        Me.c_od_nums.Text = "    Numero"
        Me.c_od_nums.UseVisualStyleBackColor = True
        '
        'c_oc_nums
        '
        Me.c_oc_nums.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_oc_nums.Image = CType(resources.GetObject("c_oc_nums.Image"), System.Drawing.Image)
        Me.c_oc_nums.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_oc_nums.Location = New System.Drawing.Point(438, 374)
        Me.c_oc_nums.Name = "c_oc_nums"
        Me.c_oc_nums.Size = New System.Drawing.Size(70, 23)
        Me.c_oc_nums.TabIndex = 25
        Me.c_oc_nums.Text = "    Numero"
        Me.c_oc_nums.UseVisualStyleBackColor = True
        '
        'c_pun_giu
        '
        Me.c_pun_giu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pun_giu.Enabled = False
        Me.c_pun_giu.Image = CType(resources.GetObject("c_pun_giu.Image"), System.Drawing.Image)
        Me.c_pun_giu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_pun_giu.Location = New System.Drawing.Point(497, 345)
        Me.c_pun_giu.Name = "c_pun_giu"
        Me.c_pun_giu.Size = New System.Drawing.Size(23, 23)
        Me.c_pun_giu.TabIndex = 32
        Me.c_pun_giu.Text = "    Aggiungi"
        Me.c_pun_giu.UseVisualStyleBackColor = True
        '
        'c_pun_su
        '
        Me.c_pun_su.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_pun_su.Enabled = False
        Me.c_pun_su.Image = CType(resources.GetObject("c_pun_su.Image"), System.Drawing.Image)
        Me.c_pun_su.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_pun_su.Location = New System.Drawing.Point(468, 345)
        Me.c_pun_su.Name = "c_pun_su"
        Me.c_pun_su.Size = New System.Drawing.Size(23, 23)
        Me.c_pun_su.TabIndex = 31
        Me.c_pun_su.Text = "    Aggiungi"
        Me.c_pun_su.UseVisualStyleBackColor = True
        '
        'DlgCatalogoPuntazze
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(595, 506)
        Me.Controls.Add(Me.c_pun_giu)
        Me.Controls.Add(Me.c_pun_su)
        Me.Controls.Add(Me.c_od_nums)
        Me.Controls.Add(Me.c_oc_nums)
        Me.Controls.Add(Me.c_od_dataus)
        Me.Controls.Add(Me.c_oc_dataus)
        Me.Controls.Add(Me.c_od_al)
        Me.Controls.Add(Me.c_oc_al)
        Me.Controls.Add(Me.c_od_nome)
        Me.Controls.Add(Me.c_oc_nome)
        Me.Controls.Add(Me.c_sbtb)
        Me.Controls.Add(Me.c_txt)
        Me.Controls.Add(Me.c_pun_rei)
        Me.Controls.Add(Me.c_salcus)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.Controls.Add(Me.c_pun_dup)
        Me.Controls.Add(Me.c_pun_eliult)
        Me.Controls.Add(Me.c_pun_elitut)
        Me.Controls.Add(Me.c_pun_eli)
        Me.Controls.Add(Me.c_pun_agg)
        Me.Controls.Add(Me.c_pun)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgCatalogoPuntazze"
        Me.ShowInTaskbar = False
        Me.Text = "Catalogo Puntazze"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents c_pun_eliult As System.Windows.Forms.Button
    Friend WithEvents c_pun_elitut As System.Windows.Forms.Button
    Friend WithEvents c_pun_eli As System.Windows.Forms.Button
    Friend WithEvents c_pun_agg As System.Windows.Forms.Button
    Friend WithEvents c_pun As OmniaIS.CtrGriStringhe
    Friend WithEvents c_pun_dup As System.Windows.Forms.Button
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents c_salcus As System.Windows.Forms.CheckBox
    Friend WithEvents c_pun_rei As System.Windows.Forms.Button
    Friend WithEvents c_txt As System.Windows.Forms.TextBox
    Friend WithEvents c_sbtb As System.Windows.Forms.CheckBox
    Friend WithEvents c_oc_nome As System.Windows.Forms.Button
    Friend WithEvents c_od_nome As System.Windows.Forms.Button
    Friend WithEvents c_od_al As System.Windows.Forms.Button
    Friend WithEvents c_oc_al As System.Windows.Forms.Button
    Friend WithEvents c_od_dataus As System.Windows.Forms.Button
    Friend WithEvents c_oc_dataus As System.Windows.Forms.Button
    Friend WithEvents c_od_nums As System.Windows.Forms.Button
    Friend WithEvents c_oc_nums As System.Windows.Forms.Button
    Friend WithEvents c_pun_giu As System.Windows.Forms.Button
    Friend WithEvents c_pun_su As System.Windows.Forms.Button
End Class
