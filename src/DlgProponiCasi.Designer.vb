<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgProponiCasi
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgProponiCasi))
        Me.c_bt_canc = New System.Windows.Forms.Button()
        Me.c_bt_ok = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_ns_slugeo = New System.Windows.Forms.NumericUpDown()
        Me.c_ns_slustr = New System.Windows.Forms.NumericUpDown()
        Me.c_cb_slugeo = New System.Windows.Forms.CheckBox()
        Me.c_cb_slustr = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.c_ns_sleqper = New System.Windows.Forms.NumericUpDown()
        Me.c_cb_sleqper = New System.Windows.Forms.CheckBox()
        Me.c_ns_slefreq = New System.Windows.Forms.NumericUpDown()
        Me.c_cb_slefreq = New System.Windows.Forms.CheckBox()
        Me.c_ns_slerara = New System.Windows.Forms.NumericUpDown()
        Me.c_cb_slerara = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c_cb_elicas = New System.Windows.Forms.CheckBox()
        Me.c_cb_slu_sismici = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.c_ns_slugeo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_ns_slustr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.c_ns_sleqper, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_ns_slefreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_ns_slerara, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(499, 268)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_canc.TabIndex = 16
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(418, 268)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 15
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.c_cb_slu_sismici)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.c_ns_slugeo)
        Me.GroupBox1.Controls.Add(Me.c_ns_slustr)
        Me.GroupBox1.Controls.Add(Me.c_cb_slugeo)
        Me.GroupBox1.Controls.Add(Me.c_cb_slustr)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(562, 118)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Casi a SLU"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(484, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "n° sestetti"
        '
        'c_ns_slugeo
        '
        Me.c_ns_slugeo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ns_slugeo.Location = New System.Drawing.Point(487, 65)
        Me.c_ns_slugeo.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.c_ns_slugeo.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_ns_slugeo.Name = "c_ns_slugeo"
        Me.c_ns_slugeo.Size = New System.Drawing.Size(69, 20)
        Me.c_ns_slugeo.TabIndex = 4
        Me.c_ns_slugeo.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'c_ns_slustr
        '
        Me.c_ns_slustr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ns_slustr.Location = New System.Drawing.Point(487, 39)
        Me.c_ns_slustr.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.c_ns_slustr.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_ns_slustr.Name = "c_ns_slustr"
        Me.c_ns_slustr.Size = New System.Drawing.Size(69, 20)
        Me.c_ns_slustr.TabIndex = 3
        Me.c_ns_slustr.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'c_cb_slugeo
        '
        Me.c_cb_slugeo.AutoSize = True
        Me.c_cb_slugeo.Location = New System.Drawing.Point(28, 66)
        Me.c_cb_slugeo.Name = "c_cb_slugeo"
        Me.c_cb_slugeo.Size = New System.Drawing.Size(272, 17)
        Me.c_cb_slugeo.TabIndex = 2
        Me.c_cb_slugeo.Text = "SLU GEO (Geotecnico, necessario per Approccio 1)"
        Me.c_cb_slugeo.UseVisualStyleBackColor = True
        '
        'c_cb_slustr
        '
        Me.c_cb_slustr.AutoSize = True
        Me.c_cb_slustr.Location = New System.Drawing.Point(28, 40)
        Me.c_cb_slustr.Name = "c_cb_slustr"
        Me.c_cb_slustr.Size = New System.Drawing.Size(214, 17)
        Me.c_cb_slustr.TabIndex = 1
        Me.c_cb_slustr.Text = "SLU STR (Combinazione fondamentale)"
        Me.c_cb_slustr.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(385, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "      Crea i seguenti casi di carico, necessari per le verifiche a Stato Limite Ult" & _
            "imo:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.c_ns_sleqper)
        Me.GroupBox2.Controls.Add(Me.c_cb_sleqper)
        Me.GroupBox2.Controls.Add(Me.c_ns_slefreq)
        Me.GroupBox2.Controls.Add(Me.c_cb_slefreq)
        Me.GroupBox2.Controls.Add(Me.c_ns_slerara)
        Me.GroupBox2.Controls.Add(Me.c_cb_slerara)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 136)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(562, 123)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Casi a SLE"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(484, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "n° sestetti"
        '
        'c_ns_sleqper
        '
        Me.c_ns_sleqper.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ns_sleqper.Location = New System.Drawing.Point(487, 91)
        Me.c_ns_sleqper.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.c_ns_sleqper.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_ns_sleqper.Name = "c_ns_sleqper"
        Me.c_ns_sleqper.Size = New System.Drawing.Size(69, 20)
        Me.c_ns_sleqper.TabIndex = 9
        Me.c_ns_sleqper.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'c_cb_sleqper
        '
        Me.c_cb_sleqper.AutoSize = True
        Me.c_cb_sleqper.Location = New System.Drawing.Point(28, 92)
        Me.c_cb_sleqper.Name = "c_cb_sleqper"
        Me.c_cb_sleqper.Size = New System.Drawing.Size(179, 17)
        Me.c_cb_sleqper.TabIndex = 8
        Me.c_cb_sleqper.Text = "Combinazione quasi permanente"
        Me.c_cb_sleqper.UseVisualStyleBackColor = True
        '
        'c_ns_slefreq
        '
        Me.c_ns_slefreq.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ns_slefreq.Location = New System.Drawing.Point(487, 65)
        Me.c_ns_slefreq.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.c_ns_slefreq.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_ns_slefreq.Name = "c_ns_slefreq"
        Me.c_ns_slefreq.Size = New System.Drawing.Size(69, 20)
        Me.c_ns_slefreq.TabIndex = 7
        Me.c_ns_slefreq.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'c_cb_slefreq
        '
        Me.c_cb_slefreq.AutoSize = True
        Me.c_cb_slefreq.Location = New System.Drawing.Point(28, 66)
        Me.c_cb_slefreq.Name = "c_cb_slefreq"
        Me.c_cb_slefreq.Size = New System.Drawing.Size(140, 17)
        Me.c_cb_slefreq.TabIndex = 6
        Me.c_cb_slefreq.Text = "Combinazione frequente"
        Me.c_cb_slefreq.UseVisualStyleBackColor = True
        '
        'c_ns_slerara
        '
        Me.c_ns_slerara.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ns_slerara.Location = New System.Drawing.Point(487, 39)
        Me.c_ns_slerara.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.c_ns_slerara.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.c_ns_slerara.Name = "c_ns_slerara"
        Me.c_ns_slerara.Size = New System.Drawing.Size(69, 20)
        Me.c_ns_slerara.TabIndex = 5
        Me.c_ns_slerara.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'c_cb_slerara
        '
        Me.c_cb_slerara.AutoSize = True
        Me.c_cb_slerara.Location = New System.Drawing.Point(28, 40)
        Me.c_cb_slerara.Name = "c_cb_slerara"
        Me.c_cb_slerara.Size = New System.Drawing.Size(182, 17)
        Me.c_cb_slerara.TabIndex = 4
        Me.c_cb_slerara.Text = "Combinazione caratteristica (rara)"
        Me.c_cb_slerara.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(6, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(409, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "      Crea i seguenti casi di carico, necessari per le verifiche a Stato Limite di" & _
            " Esercizio:"
        '
        'c_cb_elicas
        '
        Me.c_cb_elicas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.c_cb_elicas.AutoSize = True
        Me.c_cb_elicas.Location = New System.Drawing.Point(12, 272)
        Me.c_cb_elicas.Name = "c_cb_elicas"
        Me.c_cb_elicas.Size = New System.Drawing.Size(127, 17)
        Me.c_cb_elicas.TabIndex = 18
        Me.c_cb_elicas.Text = "Elimina i casi esistenti"
        Me.c_cb_elicas.UseVisualStyleBackColor = True
        '
        'c_cb_slu_sismici
        '
        Me.c_cb_slu_sismici.AutoSize = True
        Me.c_cb_slu_sismici.Location = New System.Drawing.Point(9, 91)
        Me.c_cb_slu_sismici.Name = "c_cb_slu_sismici"
        Me.c_cb_slu_sismici.Size = New System.Drawing.Size(193, 17)
        Me.c_cb_slu_sismici.TabIndex = 6
        Me.c_cb_slu_sismici.Text = "Prevedi anche casi di carico sismici"
        Me.c_cb_slu_sismici.UseVisualStyleBackColor = True
        '
        'DlgProponiCasi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(586, 303)
        Me.Controls.Add(Me.c_cb_elicas)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgProponiCasi"
        Me.ShowInTaskbar = False
        Me.Text = "Predisponi casi di carico"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.c_ns_slugeo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_ns_slustr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.c_ns_sleqper, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_ns_slefreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_ns_slerara, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents c_cb_slugeo As System.Windows.Forms.CheckBox
    Friend WithEvents c_cb_slustr As System.Windows.Forms.CheckBox
    Friend WithEvents c_ns_slugeo As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_ns_slustr As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_ns_sleqper As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_cb_sleqper As System.Windows.Forms.CheckBox
    Friend WithEvents c_ns_slefreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_cb_slefreq As System.Windows.Forms.CheckBox
    Friend WithEvents c_ns_slerara As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_cb_slerara As System.Windows.Forms.CheckBox
    Friend WithEvents c_cb_elicas As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents c_cb_slu_sismici As System.Windows.Forms.CheckBox
End Class
