<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgCatalogoTubiElica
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgCatalogoTubiElica))
        Me.c_tce_eliult = New System.Windows.Forms.Button
        Me.c_tce_elitut = New System.Windows.Forms.Button
        Me.c_tce_eli = New System.Windows.Forms.Button
        Me.c_tce_agg = New System.Windows.Forms.Button
        Me.c_tce = New OmniaIS.CtrGriStringhe
        Me.c_tce_dup = New System.Windows.Forms.Button
        Me.c_bt_canc = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.c_salcus = New System.Windows.Forms.CheckBox
        Me.c_tce_rei = New System.Windows.Forms.Button
        Me.c_txt = New System.Windows.Forms.TextBox
        Me.c_sbtb = New System.Windows.Forms.CheckBox
        Me.c_oc_nome = New System.Windows.Forms.Button
        Me.c_od_nome = New System.Windows.Forms.Button
        Me.c_od_de = New System.Windows.Forms.Button
        Me.c_oc_de = New System.Windows.Forms.Button
        Me.c_od_dataus = New System.Windows.Forms.Button
        Me.c_oc_dataus = New System.Windows.Forms.Button
        Me.c_od_nums = New System.Windows.Forms.Button
        Me.c_oc_nums = New System.Windows.Forms.Button
        Me.c_od_ds = New System.Windows.Forms.Button
        Me.c_oc_ds = New System.Windows.Forms.Button
        Me.c_tce_giu = New System.Windows.Forms.Button
        Me.c_tce_su = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'c_tce_eliult
        '
        Me.c_tce_eliult.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tce_eliult.Enabled = False
        Me.c_tce_eliult.Image = CType(resources.GetObject("c_tce_eliult.Image"), System.Drawing.Image)
        Me.c_tce_eliult.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tce_eliult.Location = New System.Drawing.Point(389, 345)
        Me.c_tce_eliult.Name = "c_tce_eliult"
        Me.c_tce_eliult.Size = New System.Drawing.Size(85, 23)
        Me.c_tce_eliult.TabIndex = 11
        Me.c_tce_eliult.Text = "    Ultimo"
        Me.c_tce_eliult.UseVisualStyleBackColor = True
        '
        'c_tce_elitut
        '
        Me.c_tce_elitut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tce_elitut.Enabled = False
        Me.c_tce_elitut.Image = CType(resources.GetObject("c_tce_elitut.Image"), System.Drawing.Image)
        Me.c_tce_elitut.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tce_elitut.Location = New System.Drawing.Point(481, 345)
        Me.c_tce_elitut.Name = "c_tce_elitut"
        Me.c_tce_elitut.Size = New System.Drawing.Size(85, 23)
        Me.c_tce_elitut.TabIndex = 10
        Me.c_tce_elitut.Text = "    Tutti"
        Me.c_tce_elitut.UseVisualStyleBackColor = True
        '
        'c_tce_eli
        '
        Me.c_tce_eli.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tce_eli.Enabled = False
        Me.c_tce_eli.Image = CType(resources.GetObject("c_tce_eli.Image"), System.Drawing.Image)
        Me.c_tce_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tce_eli.Location = New System.Drawing.Point(298, 345)
        Me.c_tce_eli.Name = "c_tce_eli"
        Me.c_tce_eli.Size = New System.Drawing.Size(85, 23)
        Me.c_tce_eli.TabIndex = 9
        Me.c_tce_eli.Text = "    Elimina"
        Me.c_tce_eli.UseVisualStyleBackColor = True
        '
        'c_tce_agg
        '
        Me.c_tce_agg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tce_agg.Enabled = False
        Me.c_tce_agg.Image = CType(resources.GetObject("c_tce_agg.Image"), System.Drawing.Image)
        Me.c_tce_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tce_agg.Location = New System.Drawing.Point(116, 345)
        Me.c_tce_agg.Name = "c_tce_agg"
        Me.c_tce_agg.Size = New System.Drawing.Size(85, 23)
        Me.c_tce_agg.TabIndex = 8
        Me.c_tce_agg.Text = "    Aggiungi"
        Me.c_tce_agg.UseVisualStyleBackColor = True
        '
        'c_tce
        '
        Me.c_tce.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_tce.AutoScroll = True
        Me.c_tce.AutoScrollMinSize = New System.Drawing.Size(811, 21)
        Me.c_tce.BackColor = System.Drawing.SystemColors.Window
        Me.c_tce.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_tce.GriBloccaIntestazione = True
        Me.c_tce.GriMostraSempreSelezione = True
        Me.c_tce.GriSegnala = OmniaIS.CtrGriStringhe.TabTipoSegnalazione.SelezioneRiga
        Me.c_tce.GriSelezioneNienteAttiva = False
        Me.c_tce.GriSolaLettura = True
        Me.c_tce.GriTitoloColLar = 30
        Me.c_tce.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("Nome", "Nome della tipologia di puntazza", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 150, 150, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Stringa, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Generica, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Troncamento, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_tce.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("L", "Lunghezza", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Decimale, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Estensivo, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_tce.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("di", "Diametro interno fusto", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Decimale, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Estensivo, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_tce.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("de", "Diametro esterno fusto", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Decimale, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Estensivo, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_tce.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("s", "Spessore fusto", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Decimale, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Estensivo, 2, 6, -1, -1), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_tce.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("ds", "Diametro esterno spira elicoidale", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Decimale, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Estensivo, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_tce.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("p", "Passo della spira elicoidale", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Decimale, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Estensivo, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_tce.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("si", "Spessore interno spira elicoidale", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Decimale, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Estensivo, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_tce.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("se", "Spessore esterno spira elicoidale", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Decimale, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Lunghezza, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Estensivo, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_tce.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("Note", "Note della tipologia di puntazza", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 180, 180, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Stringa, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Generica, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Troncamento, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_tce.GriTitoloColonne.Add(New OmniaIS.CtrGriStringhe.TabColonna("Colore", "Colore corrispondente", System.Drawing.SystemColors.ControlText, System.Drawing.SystemColors.Control, 50, 50, False, False, False, OmniaIS.CtrGriStringhe.TabTipoDato.Colore, New String(-1) {}, New OmniaIS.UMisGrandezza("", OmniaIS.UMis.Dimensione.Generica, OmniaIS.UMis.TipoDimensione.Generica, 1.0R), 0, New OmniaIS.UMis.OpzTestoNumero(OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Troncamento, 2, 6, -1, 0), 0, New OmniaIS.CtrGriStringhe.OpzDecimale(0, New Decimal(New Integer() {-2147483648, 0, 0, -2147483648}), New Decimal(New Integer() {2147483647, 0, 0, 0}), New Decimal(New Integer() {1, 0, 0, 0}))))
        Me.c_tce.Location = New System.Drawing.Point(12, 12)
        Me.c_tce.Name = "c_tce"
        Me.c_tce.Size = New System.Drawing.Size(813, 327)
        Me.c_tce.TabIndex = 7
        '
        'c_tce_dup
        '
        Me.c_tce_dup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tce_dup.Enabled = False
        Me.c_tce_dup.Image = CType(resources.GetObject("c_tce_dup.Image"), System.Drawing.Image)
        Me.c_tce_dup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tce_dup.Location = New System.Drawing.Point(207, 345)
        Me.c_tce_dup.Name = "c_tce_dup"
        Me.c_tce_dup.Size = New System.Drawing.Size(85, 23)
        Me.c_tce_dup.TabIndex = 12
        Me.c_tce_dup.Text = "    Duplica"
        Me.c_tce_dup.UseVisualStyleBackColor = True
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(750, 474)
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
        Me.c_bt_ok.Location = New System.Drawing.Point(669, 474)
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
        'c_tce_rei
        '
        Me.c_tce_rei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tce_rei.Enabled = False
        Me.c_tce_rei.Image = CType(resources.GetObject("c_tce_rei.Image"), System.Drawing.Image)
        Me.c_tce_rei.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tce_rei.Location = New System.Drawing.Point(630, 345)
        Me.c_tce_rei.Name = "c_tce_rei"
        Me.c_tce_rei.Size = New System.Drawing.Size(85, 23)
        Me.c_tce_rei.TabIndex = 16
        Me.c_tce_rei.Text = "    Reset"
        Me.c_tce_rei.UseVisualStyleBackColor = True
        '
        'c_txt
        '
        Me.c_txt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_txt.Location = New System.Drawing.Point(12, 403)
        Me.c_txt.Multiline = True
        Me.c_txt.Name = "c_txt"
        Me.c_txt.ReadOnly = True
        Me.c_txt.Size = New System.Drawing.Size(813, 48)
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
        Me.c_oc_nome.Location = New System.Drawing.Point(51, 374)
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
        Me.c_od_nome.Location = New System.Drawing.Point(117, 374)
        Me.c_od_nome.Name = "c_od_nome"
        Me.c_od_nome.Size = New System.Drawing.Size(60, 23)
        Me.c_od_nome.TabIndex = 20
        Me.c_od_nome.Text = "    Nome"
        Me.c_od_nome.UseVisualStyleBackColor = True
        '
        'c_od_de
        '
        Me.c_od_de.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_od_de.Image = CType(resources.GetObject("c_od_de.Image"), System.Drawing.Image)
        Me.c_od_de.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_de.Location = New System.Drawing.Point(264, 374)
        Me.c_od_de.Name = "c_od_de"
        Me.c_od_de.Size = New System.Drawing.Size(75, 23)
        Me.c_od_de.TabIndex = 22
        Me.c_od_de.Text = "    de"
        Me.c_od_de.UseVisualStyleBackColor = True
        '
        'c_oc_de
        '
        Me.c_oc_de.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_oc_de.Image = CType(resources.GetObject("c_oc_de.Image"), System.Drawing.Image)
        Me.c_oc_de.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_oc_de.Location = New System.Drawing.Point(183, 374)
        Me.c_oc_de.Name = "c_oc_de"
        Me.c_oc_de.Size = New System.Drawing.Size(75, 23)
        Me.c_oc_de.TabIndex = 21
        Me.c_oc_de.Text = "    de"
        Me.c_oc_de.UseVisualStyleBackColor = True
        '
        'c_od_dataus
        '
        Me.c_od_dataus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_od_dataus.Image = CType(resources.GetObject("c_od_dataus.Image"), System.Drawing.Image)
        Me.c_od_dataus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_dataus.Location = New System.Drawing.Point(573, 374)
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
        Me.c_oc_dataus.Location = New System.Drawing.Point(507, 374)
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
        Me.c_od_nums.Location = New System.Drawing.Point(715, 374)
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
        Me.c_oc_nums.Location = New System.Drawing.Point(639, 374)
        Me.c_oc_nums.Name = "c_oc_nums"
        Me.c_oc_nums.Size = New System.Drawing.Size(70, 23)
        Me.c_oc_nums.TabIndex = 25
        Me.c_oc_nums.Text = "    Numero"
        Me.c_oc_nums.UseVisualStyleBackColor = True
        '
        'c_od_ds
        '
        Me.c_od_ds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_od_ds.Image = CType(resources.GetObject("c_od_ds.Image"), System.Drawing.Image)
        Me.c_od_ds.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_od_ds.Location = New System.Drawing.Point(426, 374)
        Me.c_od_ds.Name = "c_od_ds"
        Me.c_od_ds.Size = New System.Drawing.Size(75, 23)
        Me.c_od_ds.TabIndex = 28
        Me.c_od_ds.Text = "    ds"
        Me.c_od_ds.UseVisualStyleBackColor = True
        '
        'c_oc_ds
        '
        Me.c_oc_ds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_oc_ds.Image = CType(resources.GetObject("c_oc_ds.Image"), System.Drawing.Image)
        Me.c_oc_ds.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_oc_ds.Location = New System.Drawing.Point(345, 374)
        Me.c_oc_ds.Name = "c_oc_ds"
        Me.c_oc_ds.Size = New System.Drawing.Size(75, 23)
        Me.c_oc_ds.TabIndex = 27
        Me.c_oc_ds.Text = "    ds"
        Me.c_oc_ds.UseVisualStyleBackColor = True
        '
        'c_tce_giu
        '
        Me.c_tce_giu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tce_giu.Enabled = False
        Me.c_tce_giu.Image = CType(resources.GetObject("c_tce_giu.Image"), System.Drawing.Image)
        Me.c_tce_giu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tce_giu.Location = New System.Drawing.Point(601, 345)
        Me.c_tce_giu.Name = "c_tce_giu"
        Me.c_tce_giu.Size = New System.Drawing.Size(23, 23)
        Me.c_tce_giu.TabIndex = 30
        Me.c_tce_giu.Text = "    Aggiungi"
        Me.c_tce_giu.UseVisualStyleBackColor = True
        '
        'c_tce_su
        '
        Me.c_tce_su.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_tce_su.Enabled = False
        Me.c_tce_su.Image = CType(resources.GetObject("c_tce_su.Image"), System.Drawing.Image)
        Me.c_tce_su.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_tce_su.Location = New System.Drawing.Point(572, 345)
        Me.c_tce_su.Name = "c_tce_su"
        Me.c_tce_su.Size = New System.Drawing.Size(23, 23)
        Me.c_tce_su.TabIndex = 29
        Me.c_tce_su.Text = "    Aggiungi"
        Me.c_tce_su.UseVisualStyleBackColor = True
        '
        'DlgCatalogoTubiElica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(837, 506)
        Me.Controls.Add(Me.c_tce_giu)
        Me.Controls.Add(Me.c_tce_su)
        Me.Controls.Add(Me.c_od_ds)
        Me.Controls.Add(Me.c_oc_ds)
        Me.Controls.Add(Me.c_od_nums)
        Me.Controls.Add(Me.c_oc_nums)
        Me.Controls.Add(Me.c_od_dataus)
        Me.Controls.Add(Me.c_oc_dataus)
        Me.Controls.Add(Me.c_od_de)
        Me.Controls.Add(Me.c_oc_de)
        Me.Controls.Add(Me.c_od_nome)
        Me.Controls.Add(Me.c_oc_nome)
        Me.Controls.Add(Me.c_sbtb)
        Me.Controls.Add(Me.c_txt)
        Me.Controls.Add(Me.c_tce_rei)
        Me.Controls.Add(Me.c_salcus)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.Controls.Add(Me.c_tce_dup)
        Me.Controls.Add(Me.c_tce_eliult)
        Me.Controls.Add(Me.c_tce_elitut)
        Me.Controls.Add(Me.c_tce_eli)
        Me.Controls.Add(Me.c_tce_agg)
        Me.Controls.Add(Me.c_tce)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgCatalogoTubiElica"
        Me.ShowInTaskbar = False
        Me.Text = "Catalogo Pali"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents c_tce_eliult As System.Windows.Forms.Button
    Friend WithEvents c_tce_elitut As System.Windows.Forms.Button
    Friend WithEvents c_tce_eli As System.Windows.Forms.Button
    Friend WithEvents c_tce_agg As System.Windows.Forms.Button
    Friend WithEvents c_tce As OmniaIS.CtrGriStringhe
    Friend WithEvents c_tce_dup As System.Windows.Forms.Button
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents c_salcus As System.Windows.Forms.CheckBox
    Friend WithEvents c_tce_rei As System.Windows.Forms.Button
    Friend WithEvents c_txt As System.Windows.Forms.TextBox
    Friend WithEvents c_sbtb As System.Windows.Forms.CheckBox
    Friend WithEvents c_oc_nome As System.Windows.Forms.Button
    Friend WithEvents c_od_nome As System.Windows.Forms.Button
    Friend WithEvents c_od_de As System.Windows.Forms.Button
    Friend WithEvents c_oc_de As System.Windows.Forms.Button
    Friend WithEvents c_od_dataus As System.Windows.Forms.Button
    Friend WithEvents c_oc_dataus As System.Windows.Forms.Button
    Friend WithEvents c_od_nums As System.Windows.Forms.Button
    Friend WithEvents c_oc_nums As System.Windows.Forms.Button
    Friend WithEvents c_od_ds As System.Windows.Forms.Button
    Friend WithEvents c_oc_ds As System.Windows.Forms.Button
    Friend WithEvents c_tce_giu As System.Windows.Forms.Button
    Friend WithEvents c_tce_su As System.Windows.Forms.Button
End Class
