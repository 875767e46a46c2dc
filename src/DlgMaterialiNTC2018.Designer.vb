<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgMaterialiNTC2018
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgMaterialiNTC2018))
        Me.c_tab = New System.Windows.Forms.TabControl()
        Me.c_tab_cls = New System.Windows.Forms.TabPage()
        Me.c_mat_cls_leggimba = New System.Windows.Forms.Button()
        Me.c_mat_cls_reimp = New System.Windows.Forms.Button()
        Me.c_mat_cls_svu = New System.Windows.Forms.Button()
        Me.c_mat_cls_dup = New System.Windows.Forms.Button()
        Me.c_mat_cls_eli = New System.Windows.Forms.Button()
        Me.c_mat_cls_agg = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_mat_cls_tip = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.c_mat_cls = New OmniaIS.CtrNorNTC17gen18MatCls()
        Me.c_tab_bar = New System.Windows.Forms.TabPage()
        Me.c_mat_bar_leggimba = New System.Windows.Forms.Button()
        Me.c_mat_bar_reimp = New System.Windows.Forms.Button()
        Me.c_mat_bar_svu = New System.Windows.Forms.Button()
        Me.c_mat_bar_dup = New System.Windows.Forms.Button()
        Me.c_mat_bar_eli = New System.Windows.Forms.Button()
        Me.c_mat_bar_agg = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c_mat_bar_tip = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.c_mat_bar = New OmniaIS.CtrNorNTC17gen18MatBar()
        Me.c_tab_acc = New System.Windows.Forms.TabPage()
        Me.c_mat_acc_leggimba = New System.Windows.Forms.Button()
        Me.c_mat_acc_reimp = New System.Windows.Forms.Button()
        Me.c_mat_acc_svu = New System.Windows.Forms.Button()
        Me.c_mat_acc_dup = New System.Windows.Forms.Button()
        Me.c_mat_acc_eli = New System.Windows.Forms.Button()
        Me.c_mat_acc_agg = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_mat_acc_tip = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.c_mat_acc = New OmniaIS.CtrNorNTC17gen18MatAcc()
        Me.c_il = New System.Windows.Forms.ImageList(Me.components)
        Me.c_bt_canc = New System.Windows.Forms.Button()
        Me.c_bt_ok = New System.Windows.Forms.Button()
        Me.c_mat_legmba = New System.Windows.Forms.Button()
        Me.c_aprifile = New System.Windows.Forms.OpenFileDialog()
        Me.c_tab.SuspendLayout()
        Me.c_tab_cls.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.c_tab_bar.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.c_tab_acc.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_tab
        '
        Me.c_tab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.c_tab.Controls.Add(Me.c_tab_cls)
        Me.c_tab.Controls.Add(Me.c_tab_bar)
        Me.c_tab.Controls.Add(Me.c_tab_acc)
        Me.c_tab.ImageList = Me.c_il
        Me.c_tab.Location = New System.Drawing.Point(12, 12)
        Me.c_tab.Name = "c_tab"
        Me.c_tab.SelectedIndex = 0
        Me.c_tab.Size = New System.Drawing.Size(531, 431)
        Me.c_tab.TabIndex = 0
        '
        'c_tab_cls
        '
        Me.c_tab_cls.Controls.Add(Me.c_mat_cls_leggimba)
        Me.c_tab_cls.Controls.Add(Me.c_mat_cls_reimp)
        Me.c_tab_cls.Controls.Add(Me.c_mat_cls_svu)
        Me.c_tab_cls.Controls.Add(Me.c_mat_cls_dup)
        Me.c_tab_cls.Controls.Add(Me.c_mat_cls_eli)
        Me.c_tab_cls.Controls.Add(Me.c_mat_cls_agg)
        Me.c_tab_cls.Controls.Add(Me.Label1)
        Me.c_tab_cls.Controls.Add(Me.c_mat_cls_tip)
        Me.c_tab_cls.Controls.Add(Me.GroupBox1)
        Me.c_tab_cls.ImageIndex = 0
        Me.c_tab_cls.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_cls.Name = "c_tab_cls"
        Me.c_tab_cls.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_cls.Size = New System.Drawing.Size(523, 404)
        Me.c_tab_cls.TabIndex = 0
        Me.c_tab_cls.Text = "Calcestruzzo"
        Me.c_tab_cls.UseVisualStyleBackColor = True
        '
        'c_mat_cls_leggimba
        '
        Me.c_mat_cls_leggimba.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_mat_cls_leggimba.Image = CType(resources.GetObject("c_mat_cls_leggimba.Image"), System.Drawing.Image)
        Me.c_mat_cls_leggimba.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_cls_leggimba.Location = New System.Drawing.Point(121, 111)
        Me.c_mat_cls_leggimba.Name = "c_mat_cls_leggimba"
        Me.c_mat_cls_leggimba.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_cls_leggimba.TabIndex = 28
        Me.c_mat_cls_leggimba.Text = "    Leggi MBA"
        Me.c_mat_cls_leggimba.UseVisualStyleBackColor = True
        '
        'c_mat_cls_reimp
        '
        Me.c_mat_cls_reimp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_mat_cls_reimp.Image = CType(resources.GetObject("c_mat_cls_reimp.Image"), System.Drawing.Image)
        Me.c_mat_cls_reimp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_cls_reimp.Location = New System.Drawing.Point(21, 111)
        Me.c_mat_cls_reimp.Name = "c_mat_cls_reimp"
        Me.c_mat_cls_reimp.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_cls_reimp.TabIndex = 26
        Me.c_mat_cls_reimp.Text = "    Reimposta"
        Me.c_mat_cls_reimp.UseVisualStyleBackColor = True
        '
        'c_mat_cls_svu
        '
        Me.c_mat_cls_svu.Image = CType(resources.GetObject("c_mat_cls_svu.Image"), System.Drawing.Image)
        Me.c_mat_cls_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_cls_svu.Location = New System.Drawing.Point(121, 82)
        Me.c_mat_cls_svu.Name = "c_mat_cls_svu"
        Me.c_mat_cls_svu.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_cls_svu.TabIndex = 24
        Me.c_mat_cls_svu.Text = "Svuota"
        Me.c_mat_cls_svu.UseVisualStyleBackColor = True
        '
        'c_mat_cls_dup
        '
        Me.c_mat_cls_dup.Image = CType(resources.GetObject("c_mat_cls_dup.Image"), System.Drawing.Image)
        Me.c_mat_cls_dup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_cls_dup.Location = New System.Drawing.Point(21, 82)
        Me.c_mat_cls_dup.Name = "c_mat_cls_dup"
        Me.c_mat_cls_dup.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_cls_dup.TabIndex = 23
        Me.c_mat_cls_dup.Text = "Duplica"
        Me.c_mat_cls_dup.UseVisualStyleBackColor = True
        '
        'c_mat_cls_eli
        '
        Me.c_mat_cls_eli.Image = CType(resources.GetObject("c_mat_cls_eli.Image"), System.Drawing.Image)
        Me.c_mat_cls_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_cls_eli.Location = New System.Drawing.Point(121, 53)
        Me.c_mat_cls_eli.Name = "c_mat_cls_eli"
        Me.c_mat_cls_eli.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_cls_eli.TabIndex = 22
        Me.c_mat_cls_eli.Text = "Elimina"
        Me.c_mat_cls_eli.UseVisualStyleBackColor = True
        '
        'c_mat_cls_agg
        '
        Me.c_mat_cls_agg.Image = CType(resources.GetObject("c_mat_cls_agg.Image"), System.Drawing.Image)
        Me.c_mat_cls_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_cls_agg.Location = New System.Drawing.Point(21, 53)
        Me.c_mat_cls_agg.Name = "c_mat_cls_agg"
        Me.c_mat_cls_agg.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_cls_agg.TabIndex = 21
        Me.c_mat_cls_agg.Text = "Aggiungi"
        Me.c_mat_cls_agg.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Indice del materiale"
        '
        'c_mat_cls_tip
        '
        Me.c_mat_cls_tip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_mat_cls_tip.FormattingEnabled = True
        Me.c_mat_cls_tip.Location = New System.Drawing.Point(6, 26)
        Me.c_mat_cls_tip.Name = "c_mat_cls_tip"
        Me.c_mat_cls_tip.Size = New System.Drawing.Size(209, 21)
        Me.c_mat_cls_tip.TabIndex = 19
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.c_mat_cls)
        Me.GroupBox1.Location = New System.Drawing.Point(221, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(296, 392)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Caratteristiche del materiale"
        '
        'c_mat_cls
        '
        Me.c_mat_cls.Location = New System.Drawing.Point(6, 19)
        Me.c_mat_cls.Name = "c_mat_cls"
        Me.c_mat_cls.Size = New System.Drawing.Size(284, 367)
        Me.c_mat_cls.TabIndex = 13
        '
        'c_tab_bar
        '
        Me.c_tab_bar.Controls.Add(Me.c_mat_bar_leggimba)
        Me.c_tab_bar.Controls.Add(Me.c_mat_bar_reimp)
        Me.c_tab_bar.Controls.Add(Me.c_mat_bar_svu)
        Me.c_tab_bar.Controls.Add(Me.c_mat_bar_dup)
        Me.c_tab_bar.Controls.Add(Me.c_mat_bar_eli)
        Me.c_tab_bar.Controls.Add(Me.c_mat_bar_agg)
        Me.c_tab_bar.Controls.Add(Me.Label2)
        Me.c_tab_bar.Controls.Add(Me.c_mat_bar_tip)
        Me.c_tab_bar.Controls.Add(Me.GroupBox2)
        Me.c_tab_bar.ImageIndex = 1
        Me.c_tab_bar.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_bar.Name = "c_tab_bar"
        Me.c_tab_bar.Size = New System.Drawing.Size(523, 404)
        Me.c_tab_bar.TabIndex = 2
        Me.c_tab_bar.Text = "Barre C.A."
        Me.c_tab_bar.UseVisualStyleBackColor = True
        '
        'c_mat_bar_leggimba
        '
        Me.c_mat_bar_leggimba.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_mat_bar_leggimba.Image = CType(resources.GetObject("c_mat_bar_leggimba.Image"), System.Drawing.Image)
        Me.c_mat_bar_leggimba.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_bar_leggimba.Location = New System.Drawing.Point(121, 111)
        Me.c_mat_bar_leggimba.Name = "c_mat_bar_leggimba"
        Me.c_mat_bar_leggimba.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_bar_leggimba.TabIndex = 31
        Me.c_mat_bar_leggimba.Text = "    Leggi MBA"
        Me.c_mat_bar_leggimba.UseVisualStyleBackColor = True
        '
        'c_mat_bar_reimp
        '
        Me.c_mat_bar_reimp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_mat_bar_reimp.Image = CType(resources.GetObject("c_mat_bar_reimp.Image"), System.Drawing.Image)
        Me.c_mat_bar_reimp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_bar_reimp.Location = New System.Drawing.Point(21, 111)
        Me.c_mat_bar_reimp.Name = "c_mat_bar_reimp"
        Me.c_mat_bar_reimp.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_bar_reimp.TabIndex = 30
        Me.c_mat_bar_reimp.Text = "    Reimposta"
        Me.c_mat_bar_reimp.UseVisualStyleBackColor = True
        '
        'c_mat_bar_svu
        '
        Me.c_mat_bar_svu.Image = CType(resources.GetObject("c_mat_bar_svu.Image"), System.Drawing.Image)
        Me.c_mat_bar_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_bar_svu.Location = New System.Drawing.Point(121, 82)
        Me.c_mat_bar_svu.Name = "c_mat_bar_svu"
        Me.c_mat_bar_svu.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_bar_svu.TabIndex = 29
        Me.c_mat_bar_svu.Text = "Svuota"
        Me.c_mat_bar_svu.UseVisualStyleBackColor = True
        '
        'c_mat_bar_dup
        '
        Me.c_mat_bar_dup.Image = CType(resources.GetObject("c_mat_bar_dup.Image"), System.Drawing.Image)
        Me.c_mat_bar_dup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_bar_dup.Location = New System.Drawing.Point(21, 82)
        Me.c_mat_bar_dup.Name = "c_mat_bar_dup"
        Me.c_mat_bar_dup.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_bar_dup.TabIndex = 28
        Me.c_mat_bar_dup.Text = "Duplica"
        Me.c_mat_bar_dup.UseVisualStyleBackColor = True
        '
        'c_mat_bar_eli
        '
        Me.c_mat_bar_eli.Image = CType(resources.GetObject("c_mat_bar_eli.Image"), System.Drawing.Image)
        Me.c_mat_bar_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_bar_eli.Location = New System.Drawing.Point(121, 53)
        Me.c_mat_bar_eli.Name = "c_mat_bar_eli"
        Me.c_mat_bar_eli.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_bar_eli.TabIndex = 27
        Me.c_mat_bar_eli.Text = "Elimina"
        Me.c_mat_bar_eli.UseVisualStyleBackColor = True
        '
        'c_mat_bar_agg
        '
        Me.c_mat_bar_agg.Image = CType(resources.GetObject("c_mat_bar_agg.Image"), System.Drawing.Image)
        Me.c_mat_bar_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_bar_agg.Location = New System.Drawing.Point(21, 53)
        Me.c_mat_bar_agg.Name = "c_mat_bar_agg"
        Me.c_mat_bar_agg.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_bar_agg.TabIndex = 26
        Me.c_mat_bar_agg.Text = "Aggiungi"
        Me.c_mat_bar_agg.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Indice del materiale"
        '
        'c_mat_bar_tip
        '
        Me.c_mat_bar_tip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_mat_bar_tip.FormattingEnabled = True
        Me.c_mat_bar_tip.Location = New System.Drawing.Point(6, 26)
        Me.c_mat_bar_tip.Name = "c_mat_bar_tip"
        Me.c_mat_bar_tip.Size = New System.Drawing.Size(209, 21)
        Me.c_mat_bar_tip.TabIndex = 24
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.c_mat_bar)
        Me.GroupBox2.Location = New System.Drawing.Point(221, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(299, 392)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Caratteristiche del materiale"
        '
        'c_mat_bar
        '
        Me.c_mat_bar.Location = New System.Drawing.Point(6, 19)
        Me.c_mat_bar.Name = "c_mat_bar"
        Me.c_mat_bar.Size = New System.Drawing.Size(287, 367)
        Me.c_mat_bar.TabIndex = 14
        '
        'c_tab_acc
        '
        Me.c_tab_acc.Controls.Add(Me.c_mat_acc_leggimba)
        Me.c_tab_acc.Controls.Add(Me.c_mat_acc_reimp)
        Me.c_tab_acc.Controls.Add(Me.c_mat_acc_svu)
        Me.c_tab_acc.Controls.Add(Me.c_mat_acc_dup)
        Me.c_tab_acc.Controls.Add(Me.c_mat_acc_eli)
        Me.c_tab_acc.Controls.Add(Me.c_mat_acc_agg)
        Me.c_tab_acc.Controls.Add(Me.Label3)
        Me.c_tab_acc.Controls.Add(Me.c_mat_acc_tip)
        Me.c_tab_acc.Controls.Add(Me.GroupBox3)
        Me.c_tab_acc.ImageIndex = 2
        Me.c_tab_acc.Location = New System.Drawing.Point(4, 23)
        Me.c_tab_acc.Name = "c_tab_acc"
        Me.c_tab_acc.Padding = New System.Windows.Forms.Padding(3)
        Me.c_tab_acc.Size = New System.Drawing.Size(523, 404)
        Me.c_tab_acc.TabIndex = 1
        Me.c_tab_acc.Text = "Acciaio Profili"
        Me.c_tab_acc.UseVisualStyleBackColor = True
        '
        'c_mat_acc_leggimba
        '
        Me.c_mat_acc_leggimba.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_mat_acc_leggimba.Image = CType(resources.GetObject("c_mat_acc_leggimba.Image"), System.Drawing.Image)
        Me.c_mat_acc_leggimba.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_acc_leggimba.Location = New System.Drawing.Point(121, 111)
        Me.c_mat_acc_leggimba.Name = "c_mat_acc_leggimba"
        Me.c_mat_acc_leggimba.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_acc_leggimba.TabIndex = 32
        Me.c_mat_acc_leggimba.Text = "    Leggi MBA"
        Me.c_mat_acc_leggimba.UseVisualStyleBackColor = True
        '
        'c_mat_acc_reimp
        '
        Me.c_mat_acc_reimp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_mat_acc_reimp.Image = CType(resources.GetObject("c_mat_acc_reimp.Image"), System.Drawing.Image)
        Me.c_mat_acc_reimp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_acc_reimp.Location = New System.Drawing.Point(21, 111)
        Me.c_mat_acc_reimp.Name = "c_mat_acc_reimp"
        Me.c_mat_acc_reimp.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_acc_reimp.TabIndex = 31
        Me.c_mat_acc_reimp.Text = "    Reimposta"
        Me.c_mat_acc_reimp.UseVisualStyleBackColor = True
        '
        'c_mat_acc_svu
        '
        Me.c_mat_acc_svu.Image = CType(resources.GetObject("c_mat_acc_svu.Image"), System.Drawing.Image)
        Me.c_mat_acc_svu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_acc_svu.Location = New System.Drawing.Point(121, 82)
        Me.c_mat_acc_svu.Name = "c_mat_acc_svu"
        Me.c_mat_acc_svu.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_acc_svu.TabIndex = 30
        Me.c_mat_acc_svu.Text = "Svuota"
        Me.c_mat_acc_svu.UseVisualStyleBackColor = True
        '
        'c_mat_acc_dup
        '
        Me.c_mat_acc_dup.Image = CType(resources.GetObject("c_mat_acc_dup.Image"), System.Drawing.Image)
        Me.c_mat_acc_dup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_acc_dup.Location = New System.Drawing.Point(21, 82)
        Me.c_mat_acc_dup.Name = "c_mat_acc_dup"
        Me.c_mat_acc_dup.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_acc_dup.TabIndex = 28
        Me.c_mat_acc_dup.Text = "Duplica"
        Me.c_mat_acc_dup.UseVisualStyleBackColor = True
        '
        'c_mat_acc_eli
        '
        Me.c_mat_acc_eli.Image = CType(resources.GetObject("c_mat_acc_eli.Image"), System.Drawing.Image)
        Me.c_mat_acc_eli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_acc_eli.Location = New System.Drawing.Point(121, 53)
        Me.c_mat_acc_eli.Name = "c_mat_acc_eli"
        Me.c_mat_acc_eli.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_acc_eli.TabIndex = 27
        Me.c_mat_acc_eli.Text = "Elimina"
        Me.c_mat_acc_eli.UseVisualStyleBackColor = True
        '
        'c_mat_acc_agg
        '
        Me.c_mat_acc_agg.Image = CType(resources.GetObject("c_mat_acc_agg.Image"), System.Drawing.Image)
        Me.c_mat_acc_agg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_acc_agg.Location = New System.Drawing.Point(21, 53)
        Me.c_mat_acc_agg.Name = "c_mat_acc_agg"
        Me.c_mat_acc_agg.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_acc_agg.TabIndex = 26
        Me.c_mat_acc_agg.Text = "Aggiungi"
        Me.c_mat_acc_agg.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 13)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Indice del materiale"
        '
        'c_mat_acc_tip
        '
        Me.c_mat_acc_tip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_mat_acc_tip.FormattingEnabled = True
        Me.c_mat_acc_tip.Location = New System.Drawing.Point(6, 26)
        Me.c_mat_acc_tip.Name = "c_mat_acc_tip"
        Me.c_mat_acc_tip.Size = New System.Drawing.Size(209, 21)
        Me.c_mat_acc_tip.TabIndex = 24
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.c_mat_acc)
        Me.GroupBox3.Location = New System.Drawing.Point(221, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(296, 392)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Caratteristiche del materiale"
        '
        'c_mat_acc
        '
        Me.c_mat_acc.Location = New System.Drawing.Point(6, 19)
        Me.c_mat_acc.Name = "c_mat_acc"
        Me.c_mat_acc.Size = New System.Drawing.Size(284, 370)
        Me.c_mat_acc.TabIndex = 15
        '
        'c_il
        '
        Me.c_il.ImageStream = CType(resources.GetObject("c_il.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.c_il.TransparentColor = System.Drawing.Color.Transparent
        Me.c_il.Images.SetKeyName(0, "cube_blue.png")
        Me.c_il.Images.SetKeyName(1, "cube_green.png")
        Me.c_il.Images.SetKeyName(2, "cube_yellow.png")
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(468, 449)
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
        Me.c_bt_ok.Location = New System.Drawing.Point(387, 449)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 13
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'c_mat_legmba
        '
        Me.c_mat_legmba.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_mat_legmba.Image = CType(resources.GetObject("c_mat_legmba.Image"), System.Drawing.Image)
        Me.c_mat_legmba.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_mat_legmba.Location = New System.Drawing.Point(287, 449)
        Me.c_mat_legmba.Name = "c_mat_legmba"
        Me.c_mat_legmba.Size = New System.Drawing.Size(94, 23)
        Me.c_mat_legmba.TabIndex = 27
        Me.c_mat_legmba.Text = "    Leggi MBA"
        Me.c_mat_legmba.UseVisualStyleBackColor = True
        '
        'c_aprifile
        '
        Me.c_aprifile.FileName = "OpenFileDialog1"
        '
        'DlgMaterialiNTC2018
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(555, 484)
        Me.Controls.Add(Me.c_mat_legmba)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.Controls.Add(Me.c_tab)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgMaterialiNTC2018"
        Me.ShowInTaskbar = False
        Me.Text = "Materiali per NTC 2018"
        Me.c_tab.ResumeLayout(False)
        Me.c_tab_cls.ResumeLayout(False)
        Me.c_tab_cls.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.c_tab_bar.ResumeLayout(False)
        Me.c_tab_bar.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.c_tab_acc.ResumeLayout(False)
        Me.c_tab_acc.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents c_tab As System.Windows.Forms.TabControl
    Friend WithEvents c_tab_cls As System.Windows.Forms.TabPage
    Friend WithEvents c_tab_acc As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents c_mat_cls As OmniaIS.CtrNorNTC17gen18MatCls
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents c_mat_bar As OmniaIS.CtrNorNTC17gen18MatBar
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents c_mat_acc As OmniaIS.CtrNorNTC17gen18MatAcc
    Friend WithEvents c_il As System.Windows.Forms.ImageList
    Friend WithEvents c_tab_bar As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_mat_cls_tip As System.Windows.Forms.ComboBox
    Friend WithEvents c_mat_cls_dup As System.Windows.Forms.Button
    Friend WithEvents c_mat_cls_eli As System.Windows.Forms.Button
    Friend WithEvents c_mat_cls_agg As System.Windows.Forms.Button
    Friend WithEvents c_mat_bar_dup As System.Windows.Forms.Button
    Friend WithEvents c_mat_bar_eli As System.Windows.Forms.Button
    Friend WithEvents c_mat_bar_agg As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents c_mat_bar_tip As System.Windows.Forms.ComboBox
    Friend WithEvents c_mat_acc_dup As System.Windows.Forms.Button
    Friend WithEvents c_mat_acc_eli As System.Windows.Forms.Button
    Friend WithEvents c_mat_acc_agg As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c_mat_acc_tip As System.Windows.Forms.ComboBox
    Friend WithEvents c_mat_cls_svu As System.Windows.Forms.Button
    Friend WithEvents c_mat_bar_svu As System.Windows.Forms.Button
    Friend WithEvents c_mat_acc_svu As System.Windows.Forms.Button
    Friend WithEvents c_mat_cls_reimp As System.Windows.Forms.Button
    Friend WithEvents c_mat_bar_reimp As System.Windows.Forms.Button
    Friend WithEvents c_mat_acc_reimp As System.Windows.Forms.Button
    Friend WithEvents c_mat_legmba As System.Windows.Forms.Button
    Friend WithEvents c_aprifile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents c_mat_cls_leggimba As System.Windows.Forms.Button
    Friend WithEvents c_mat_bar_leggimba As System.Windows.Forms.Button
    Friend WithEvents c_mat_acc_leggimba As System.Windows.Forms.Button
End Class
