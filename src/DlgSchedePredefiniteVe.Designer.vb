<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgSchedePredefiniteVe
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DlgSchedePredefiniteVe))
        Me.Label1 = New System.Windows.Forms.Label
        Me.c_qb_inf_nco = New System.Windows.Forms.ComboBox
        Me.c_qb_inf_coe = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.c_qb_inf_roc = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.c_qs_inf_nco = New System.Windows.Forms.ComboBox
        Me.c_qs_inf_roc = New System.Windows.Forms.ComboBox
        Me.c_qs_inf_coe = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.c_qs_tri_nco = New System.Windows.Forms.ComboBox
        Me.c_qs_tri_roc = New System.Windows.Forms.ComboBox
        Me.c_qs_tri_coe = New System.Windows.Forms.ComboBox
        Me.c_qb_tri_nco = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.c_qb_tri_roc = New System.Windows.Forms.ComboBox
        Me.c_qb_tri_coe = New System.Windows.Forms.ComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.c_qs_eli_nco = New System.Windows.Forms.ComboBox
        Me.c_qs_eli_roc = New System.Windows.Forms.ComboBox
        Me.c_qs_eli_coe = New System.Windows.Forms.ComboBox
        Me.c_qb_eli_nco = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.c_qb_eli_roc = New System.Windows.Forms.ComboBox
        Me.c_qb_eli_coe = New System.Windows.Forms.ComboBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.c_qs_mic_nco = New System.Windows.Forms.ComboBox
        Me.c_qs_mic_roc = New System.Windows.Forms.ComboBox
        Me.c_qs_mic_coe = New System.Windows.Forms.ComboBox
        Me.c_qb_mic_nco = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.c_qb_mic_roc = New System.Windows.Forms.ComboBox
        Me.c_qb_mic_coe = New System.Windows.Forms.ComboBox
        Me.c_bt_canc = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.c_qs_avv_nco = New System.Windows.Forms.ComboBox
        Me.c_qs_avv_roc = New System.Windows.Forms.ComboBox
        Me.c_qs_avv_coe = New System.Windows.Forms.ComboBox
        Me.c_qb_avv_nco = New System.Windows.Forms.ComboBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.c_qb_avv_roc = New System.Windows.Forms.ComboBox
        Me.c_qb_avv_coe = New System.Windows.Forms.ComboBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.c_ra_inf_nco = New System.Windows.Forms.ComboBox
        Me.c_ra_inf_roc = New System.Windows.Forms.ComboBox
        Me.c_ra_inf_coe = New System.Windows.Forms.ComboBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.c_ra_tri_nco = New System.Windows.Forms.ComboBox
        Me.c_ra_tri_roc = New System.Windows.Forms.ComboBox
        Me.c_ra_tri_coe = New System.Windows.Forms.ComboBox
        Me.c_ra_eli_nco = New System.Windows.Forms.ComboBox
        Me.c_ra_eli_roc = New System.Windows.Forms.ComboBox
        Me.c_ra_eli_coe = New System.Windows.Forms.ComboBox
        Me.c_ra_mic_nco = New System.Windows.Forms.ComboBox
        Me.c_ra_mic_roc = New System.Windows.Forms.ComboBox
        Me.c_ra_mic_coe = New System.Windows.Forms.ComboBox
        Me.c_ra_avv_nco = New System.Windows.Forms.ComboBox
        Me.c_ra_avv_roc = New System.Windows.Forms.ComboBox
        Me.c_ra_avv_coe = New System.Windows.Forms.ComboBox
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "      Terreno non coesivo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_qb_inf_nco
        '
        Me.c_qb_inf_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_inf_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_inf_nco.FormattingEnabled = True
        Me.c_qb_inf_nco.Location = New System.Drawing.Point(177, 5)
        Me.c_qb_inf_nco.Name = "c_qb_inf_nco"
        Me.c_qb_inf_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_inf_nco.TabIndex = 0
        '
        'c_qb_inf_coe
        '
        Me.c_qb_inf_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_inf_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_inf_coe.FormattingEnabled = True
        Me.c_qb_inf_coe.Location = New System.Drawing.Point(177, 32)
        Me.c_qb_inf_coe.Name = "c_qb_inf_coe"
        Me.c_qb_inf_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_inf_coe.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(3, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 21)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "      Terreno coesivo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_qb_inf_roc
        '
        Me.c_qb_inf_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_inf_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_inf_roc.FormattingEnabled = True
        Me.c_qb_inf_roc.Location = New System.Drawing.Point(177, 59)
        Me.c_qb_inf_roc.Name = "c_qb_inf_roc"
        Me.c_qb_inf_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_inf_roc.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Location = New System.Drawing.Point(3, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 21)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "      Roccia"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(5, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 21)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "      Palo infisso"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(609, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Di seguito sono elencate le schede di calcolo normalmente utilizzate per la capa" & _
            "cità portante, secondo il tipo di palo e di terreno."
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.c_ra_inf_nco)
        Me.Panel1.Controls.Add(Me.c_ra_inf_roc)
        Me.Panel1.Controls.Add(Me.c_ra_inf_coe)
        Me.Panel1.Controls.Add(Me.c_qs_inf_nco)
        Me.Panel1.Controls.Add(Me.c_qs_inf_roc)
        Me.Panel1.Controls.Add(Me.c_qs_inf_coe)
        Me.Panel1.Controls.Add(Me.c_qb_inf_nco)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.c_qb_inf_roc)
        Me.Panel1.Controls.Add(Me.c_qb_inf_coe)
        Me.Panel1.Location = New System.Drawing.Point(12, 66)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1034, 90)
        Me.Panel1.TabIndex = 9
        '
        'c_qs_inf_nco
        '
        Me.c_qs_inf_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_inf_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_inf_nco.FormattingEnabled = True
        Me.c_qs_inf_nco.Location = New System.Drawing.Point(460, 6)
        Me.c_qs_inf_nco.Name = "c_qs_inf_nco"
        Me.c_qs_inf_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_inf_nco.TabIndex = 3
        '
        'c_qs_inf_roc
        '
        Me.c_qs_inf_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_inf_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_inf_roc.FormattingEnabled = True
        Me.c_qs_inf_roc.Location = New System.Drawing.Point(460, 59)
        Me.c_qs_inf_roc.Name = "c_qs_inf_roc"
        Me.c_qs_inf_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_inf_roc.TabIndex = 5
        '
        'c_qs_inf_coe
        '
        Me.c_qs_inf_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_inf_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_inf_coe.FormattingEnabled = True
        Me.c_qs_inf_coe.Location = New System.Drawing.Point(460, 32)
        Me.c_qs_inf_coe.Name = "c_qs_inf_coe"
        Me.c_qs_inf_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_inf_coe.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(184, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(277, 21)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Portata di base"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Location = New System.Drawing.Point(467, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(277, 21)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Portata per attrito laterale"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.Info
        Me.Panel2.Controls.Add(Me.Label32)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Location = New System.Drawing.Point(12, 38)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1034, 26)
        Me.Panel2.TabIndex = 12
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.SystemColors.Info
        Me.Panel3.Controls.Add(Me.Label33)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Location = New System.Drawing.Point(12, 162)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1034, 26)
        Me.Panel3.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.Image = CType(resources.GetObject("Label8.Image"), System.Drawing.Image)
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8.Location = New System.Drawing.Point(5, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(168, 21)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "      Palo trivellato"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.Location = New System.Drawing.Point(467, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(277, 21)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Portata per attrito laterale"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Location = New System.Drawing.Point(184, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(277, 21)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Portata di base"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.SystemColors.Window
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.c_ra_tri_nco)
        Me.Panel4.Controls.Add(Me.c_ra_tri_roc)
        Me.Panel4.Controls.Add(Me.c_ra_tri_coe)
        Me.Panel4.Controls.Add(Me.c_qs_tri_nco)
        Me.Panel4.Controls.Add(Me.c_qs_tri_roc)
        Me.Panel4.Controls.Add(Me.c_qs_tri_coe)
        Me.Panel4.Controls.Add(Me.c_qb_tri_nco)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Controls.Add(Me.c_qb_tri_roc)
        Me.Panel4.Controls.Add(Me.c_qb_tri_coe)
        Me.Panel4.Location = New System.Drawing.Point(12, 190)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1034, 90)
        Me.Panel4.TabIndex = 13
        '
        'c_qs_tri_nco
        '
        Me.c_qs_tri_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_tri_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_tri_nco.FormattingEnabled = True
        Me.c_qs_tri_nco.Location = New System.Drawing.Point(460, 5)
        Me.c_qs_tri_nco.Name = "c_qs_tri_nco"
        Me.c_qs_tri_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_tri_nco.TabIndex = 3
        '
        'c_qs_tri_roc
        '
        Me.c_qs_tri_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_tri_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_tri_roc.FormattingEnabled = True
        Me.c_qs_tri_roc.Location = New System.Drawing.Point(460, 59)
        Me.c_qs_tri_roc.Name = "c_qs_tri_roc"
        Me.c_qs_tri_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_tri_roc.TabIndex = 5
        '
        'c_qs_tri_coe
        '
        Me.c_qs_tri_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_tri_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_tri_coe.FormattingEnabled = True
        Me.c_qs_tri_coe.Location = New System.Drawing.Point(460, 32)
        Me.c_qs_tri_coe.Name = "c_qs_tri_coe"
        Me.c_qs_tri_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_tri_coe.TabIndex = 4
        '
        'c_qb_tri_nco
        '
        Me.c_qb_tri_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_tri_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_tri_nco.FormattingEnabled = True
        Me.c_qb_tri_nco.Location = New System.Drawing.Point(177, 5)
        Me.c_qb_tri_nco.Name = "c_qb_tri_nco"
        Me.c_qb_tri_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_tri_nco.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Image = CType(resources.GetObject("Label11.Image"), System.Drawing.Image)
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.Location = New System.Drawing.Point(3, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(168, 21)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "      Terreno non coesivo"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Image = CType(resources.GetObject("Label12.Image"), System.Drawing.Image)
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label12.Location = New System.Drawing.Point(3, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(168, 21)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "      Terreno coesivo"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Image = CType(resources.GetObject("Label13.Image"), System.Drawing.Image)
        Me.Label13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label13.Location = New System.Drawing.Point(3, 59)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(168, 21)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "      Roccia"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_qb_tri_roc
        '
        Me.c_qb_tri_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_tri_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_tri_roc.FormattingEnabled = True
        Me.c_qb_tri_roc.Location = New System.Drawing.Point(177, 59)
        Me.c_qb_tri_roc.Name = "c_qb_tri_roc"
        Me.c_qb_tri_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_tri_roc.TabIndex = 2
        '
        'c_qb_tri_coe
        '
        Me.c_qb_tri_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_tri_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_tri_coe.FormattingEnabled = True
        Me.c_qb_tri_coe.Location = New System.Drawing.Point(177, 32)
        Me.c_qb_tri_coe.Name = "c_qb_tri_coe"
        Me.c_qb_tri_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_tri_coe.TabIndex = 1
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.SystemColors.Info
        Me.Panel5.Controls.Add(Me.Label34)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Controls.Add(Me.Label15)
        Me.Panel5.Controls.Add(Me.Label16)
        Me.Panel5.Location = New System.Drawing.Point(12, 286)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1034, 26)
        Me.Panel5.TabIndex = 16
        '
        'Label14
        '
        Me.Label14.Image = CType(resources.GetObject("Label14.Image"), System.Drawing.Image)
        Me.Label14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label14.Location = New System.Drawing.Point(5, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(168, 21)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "      Palo a elica continua"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.Location = New System.Drawing.Point(467, 1)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(277, 21)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "Portata per attrito laterale"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.Location = New System.Drawing.Point(184, 1)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(277, 21)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Portata di base"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.BackColor = System.Drawing.SystemColors.Window
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.c_ra_eli_nco)
        Me.Panel6.Controls.Add(Me.c_ra_eli_roc)
        Me.Panel6.Controls.Add(Me.c_ra_eli_coe)
        Me.Panel6.Controls.Add(Me.c_qs_eli_nco)
        Me.Panel6.Controls.Add(Me.c_qs_eli_roc)
        Me.Panel6.Controls.Add(Me.c_qs_eli_coe)
        Me.Panel6.Controls.Add(Me.c_qb_eli_nco)
        Me.Panel6.Controls.Add(Me.Label17)
        Me.Panel6.Controls.Add(Me.Label18)
        Me.Panel6.Controls.Add(Me.Label19)
        Me.Panel6.Controls.Add(Me.c_qb_eli_roc)
        Me.Panel6.Controls.Add(Me.c_qb_eli_coe)
        Me.Panel6.Location = New System.Drawing.Point(12, 314)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1034, 90)
        Me.Panel6.TabIndex = 15
        '
        'c_qs_eli_nco
        '
        Me.c_qs_eli_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_eli_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_eli_nco.FormattingEnabled = True
        Me.c_qs_eli_nco.Location = New System.Drawing.Point(460, 6)
        Me.c_qs_eli_nco.Name = "c_qs_eli_nco"
        Me.c_qs_eli_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_eli_nco.TabIndex = 3
        '
        'c_qs_eli_roc
        '
        Me.c_qs_eli_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_eli_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_eli_roc.FormattingEnabled = True
        Me.c_qs_eli_roc.Location = New System.Drawing.Point(460, 60)
        Me.c_qs_eli_roc.Name = "c_qs_eli_roc"
        Me.c_qs_eli_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_eli_roc.TabIndex = 5
        '
        'c_qs_eli_coe
        '
        Me.c_qs_eli_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_eli_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_eli_coe.FormattingEnabled = True
        Me.c_qs_eli_coe.Location = New System.Drawing.Point(460, 33)
        Me.c_qs_eli_coe.Name = "c_qs_eli_coe"
        Me.c_qs_eli_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_eli_coe.TabIndex = 4
        '
        'c_qb_eli_nco
        '
        Me.c_qb_eli_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_eli_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_eli_nco.FormattingEnabled = True
        Me.c_qb_eli_nco.Location = New System.Drawing.Point(177, 6)
        Me.c_qb_eli_nco.Name = "c_qb_eli_nco"
        Me.c_qb_eli_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_eli_nco.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.Image = CType(resources.GetObject("Label17.Image"), System.Drawing.Image)
        Me.Label17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label17.Location = New System.Drawing.Point(3, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(168, 21)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "      Terreno non coesivo"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Image = CType(resources.GetObject("Label18.Image"), System.Drawing.Image)
        Me.Label18.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label18.Location = New System.Drawing.Point(3, 32)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(168, 21)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "      Terreno coesivo"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Image = CType(resources.GetObject("Label19.Image"), System.Drawing.Image)
        Me.Label19.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label19.Location = New System.Drawing.Point(3, 59)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(168, 21)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "      Roccia"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_qb_eli_roc
        '
        Me.c_qb_eli_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_eli_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_eli_roc.FormattingEnabled = True
        Me.c_qb_eli_roc.Location = New System.Drawing.Point(177, 60)
        Me.c_qb_eli_roc.Name = "c_qb_eli_roc"
        Me.c_qb_eli_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_eli_roc.TabIndex = 2
        '
        'c_qb_eli_coe
        '
        Me.c_qb_eli_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_eli_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_eli_coe.FormattingEnabled = True
        Me.c_qb_eli_coe.Location = New System.Drawing.Point(177, 33)
        Me.c_qb_eli_coe.Name = "c_qb_eli_coe"
        Me.c_qb_eli_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_eli_coe.TabIndex = 1
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.BackColor = System.Drawing.SystemColors.Info
        Me.Panel7.Controls.Add(Me.Label35)
        Me.Panel7.Controls.Add(Me.Label20)
        Me.Panel7.Controls.Add(Me.Label21)
        Me.Panel7.Controls.Add(Me.Label22)
        Me.Panel7.Location = New System.Drawing.Point(12, 410)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1034, 26)
        Me.Panel7.TabIndex = 18
        '
        'Label20
        '
        Me.Label20.Image = CType(resources.GetObject("Label20.Image"), System.Drawing.Image)
        Me.Label20.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label20.Location = New System.Drawing.Point(5, 1)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(168, 21)
        Me.Label20.TabIndex = 6
        Me.Label20.Text = "      Micropalo"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.Location = New System.Drawing.Point(467, 1)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(277, 21)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "Portata per attrito laterale"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.Location = New System.Drawing.Point(184, 1)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(277, 21)
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "Portata di base"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel8.BackColor = System.Drawing.SystemColors.Window
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel8.Controls.Add(Me.c_ra_mic_nco)
        Me.Panel8.Controls.Add(Me.c_ra_mic_roc)
        Me.Panel8.Controls.Add(Me.c_ra_mic_coe)
        Me.Panel8.Controls.Add(Me.c_qs_mic_nco)
        Me.Panel8.Controls.Add(Me.c_qs_mic_roc)
        Me.Panel8.Controls.Add(Me.c_qs_mic_coe)
        Me.Panel8.Controls.Add(Me.c_qb_mic_nco)
        Me.Panel8.Controls.Add(Me.Label23)
        Me.Panel8.Controls.Add(Me.Label24)
        Me.Panel8.Controls.Add(Me.Label25)
        Me.Panel8.Controls.Add(Me.c_qb_mic_roc)
        Me.Panel8.Controls.Add(Me.c_qb_mic_coe)
        Me.Panel8.Location = New System.Drawing.Point(12, 438)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1034, 90)
        Me.Panel8.TabIndex = 17
        '
        'c_qs_mic_nco
        '
        Me.c_qs_mic_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_mic_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_mic_nco.FormattingEnabled = True
        Me.c_qs_mic_nco.Location = New System.Drawing.Point(460, 5)
        Me.c_qs_mic_nco.Name = "c_qs_mic_nco"
        Me.c_qs_mic_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_mic_nco.TabIndex = 3
        '
        'c_qs_mic_roc
        '
        Me.c_qs_mic_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_mic_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_mic_roc.FormattingEnabled = True
        Me.c_qs_mic_roc.Location = New System.Drawing.Point(460, 59)
        Me.c_qs_mic_roc.Name = "c_qs_mic_roc"
        Me.c_qs_mic_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_mic_roc.TabIndex = 5
        '
        'c_qs_mic_coe
        '
        Me.c_qs_mic_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_mic_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_mic_coe.FormattingEnabled = True
        Me.c_qs_mic_coe.Location = New System.Drawing.Point(460, 32)
        Me.c_qs_mic_coe.Name = "c_qs_mic_coe"
        Me.c_qs_mic_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_mic_coe.TabIndex = 4
        '
        'c_qb_mic_nco
        '
        Me.c_qb_mic_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_mic_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_mic_nco.FormattingEnabled = True
        Me.c_qb_mic_nco.Location = New System.Drawing.Point(177, 5)
        Me.c_qb_mic_nco.Name = "c_qb_mic_nco"
        Me.c_qb_mic_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_mic_nco.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.Image = CType(resources.GetObject("Label23.Image"), System.Drawing.Image)
        Me.Label23.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label23.Location = New System.Drawing.Point(3, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(168, 21)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "      Terreno non coesivo"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Image = CType(resources.GetObject("Label24.Image"), System.Drawing.Image)
        Me.Label24.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label24.Location = New System.Drawing.Point(3, 32)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(168, 21)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "      Terreno coesivo"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Image = CType(resources.GetObject("Label25.Image"), System.Drawing.Image)
        Me.Label25.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label25.Location = New System.Drawing.Point(3, 59)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(168, 21)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "      Roccia"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_qb_mic_roc
        '
        Me.c_qb_mic_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_mic_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_mic_roc.FormattingEnabled = True
        Me.c_qb_mic_roc.Location = New System.Drawing.Point(177, 59)
        Me.c_qb_mic_roc.Name = "c_qb_mic_roc"
        Me.c_qb_mic_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_mic_roc.TabIndex = 2
        '
        'c_qb_mic_coe
        '
        Me.c_qb_mic_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_mic_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_mic_coe.FormattingEnabled = True
        Me.c_qb_mic_coe.Location = New System.Drawing.Point(177, 32)
        Me.c_qb_mic_coe.Name = "c_qb_mic_coe"
        Me.c_qb_mic_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_mic_coe.TabIndex = 1
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(972, 660)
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
        Me.c_bt_ok.Location = New System.Drawing.Point(891, 660)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 19
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel9.BackColor = System.Drawing.SystemColors.Info
        Me.Panel9.Controls.Add(Me.Label36)
        Me.Panel9.Controls.Add(Me.Label26)
        Me.Panel9.Controls.Add(Me.Label27)
        Me.Panel9.Controls.Add(Me.Label28)
        Me.Panel9.Location = New System.Drawing.Point(12, 534)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1034, 26)
        Me.Panel9.TabIndex = 22
        '
        'Label26
        '
        Me.Label26.Image = CType(resources.GetObject("Label26.Image"), System.Drawing.Image)
        Me.Label26.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label26.Location = New System.Drawing.Point(5, 1)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(168, 21)
        Me.Label26.TabIndex = 6
        Me.Label26.Text = "      Palo avvitato"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.Location = New System.Drawing.Point(467, 1)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(277, 21)
        Me.Label27.TabIndex = 11
        Me.Label27.Text = "Portata per attrito laterale"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.Location = New System.Drawing.Point(184, 1)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(277, 21)
        Me.Label28.TabIndex = 10
        Me.Label28.Text = "Portata di base"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel10
        '
        Me.Panel10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel10.BackColor = System.Drawing.SystemColors.Window
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel10.Controls.Add(Me.c_ra_avv_nco)
        Me.Panel10.Controls.Add(Me.c_ra_avv_roc)
        Me.Panel10.Controls.Add(Me.c_ra_avv_coe)
        Me.Panel10.Controls.Add(Me.c_qs_avv_nco)
        Me.Panel10.Controls.Add(Me.c_qs_avv_roc)
        Me.Panel10.Controls.Add(Me.c_qs_avv_coe)
        Me.Panel10.Controls.Add(Me.c_qb_avv_nco)
        Me.Panel10.Controls.Add(Me.Label29)
        Me.Panel10.Controls.Add(Me.Label30)
        Me.Panel10.Controls.Add(Me.Label31)
        Me.Panel10.Controls.Add(Me.c_qb_avv_roc)
        Me.Panel10.Controls.Add(Me.c_qb_avv_coe)
        Me.Panel10.Location = New System.Drawing.Point(12, 562)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1034, 90)
        Me.Panel10.TabIndex = 21
        '
        'c_qs_avv_nco
        '
        Me.c_qs_avv_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_avv_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_avv_nco.FormattingEnabled = True
        Me.c_qs_avv_nco.Location = New System.Drawing.Point(460, 5)
        Me.c_qs_avv_nco.Name = "c_qs_avv_nco"
        Me.c_qs_avv_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_avv_nco.TabIndex = 3
        '
        'c_qs_avv_roc
        '
        Me.c_qs_avv_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_avv_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_avv_roc.FormattingEnabled = True
        Me.c_qs_avv_roc.Location = New System.Drawing.Point(460, 59)
        Me.c_qs_avv_roc.Name = "c_qs_avv_roc"
        Me.c_qs_avv_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_avv_roc.TabIndex = 5
        '
        'c_qs_avv_coe
        '
        Me.c_qs_avv_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qs_avv_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qs_avv_coe.FormattingEnabled = True
        Me.c_qs_avv_coe.Location = New System.Drawing.Point(460, 32)
        Me.c_qs_avv_coe.Name = "c_qs_avv_coe"
        Me.c_qs_avv_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_qs_avv_coe.TabIndex = 4
        '
        'c_qb_avv_nco
        '
        Me.c_qb_avv_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_avv_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_avv_nco.FormattingEnabled = True
        Me.c_qb_avv_nco.Location = New System.Drawing.Point(177, 5)
        Me.c_qb_avv_nco.Name = "c_qb_avv_nco"
        Me.c_qb_avv_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_avv_nco.TabIndex = 0
        '
        'Label29
        '
        Me.Label29.Image = CType(resources.GetObject("Label29.Image"), System.Drawing.Image)
        Me.Label29.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label29.Location = New System.Drawing.Point(3, 5)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(168, 21)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "      Terreno non coesivo"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.Image = CType(resources.GetObject("Label30.Image"), System.Drawing.Image)
        Me.Label30.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label30.Location = New System.Drawing.Point(3, 32)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(168, 21)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "      Terreno coesivo"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.Image = CType(resources.GetObject("Label31.Image"), System.Drawing.Image)
        Me.Label31.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label31.Location = New System.Drawing.Point(3, 59)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(168, 21)
        Me.Label31.TabIndex = 4
        Me.Label31.Text = "      Roccia"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_qb_avv_roc
        '
        Me.c_qb_avv_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_avv_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_avv_roc.FormattingEnabled = True
        Me.c_qb_avv_roc.Location = New System.Drawing.Point(177, 59)
        Me.c_qb_avv_roc.Name = "c_qb_avv_roc"
        Me.c_qb_avv_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_avv_roc.TabIndex = 2
        '
        'c_qb_avv_coe
        '
        Me.c_qb_avv_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_qb_avv_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_qb_avv_coe.FormattingEnabled = True
        Me.c_qb_avv_coe.Location = New System.Drawing.Point(177, 32)
        Me.c_qb_avv_coe.Name = "c_qb_avv_coe"
        Me.c_qb_avv_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_qb_avv_coe.TabIndex = 1
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.Location = New System.Drawing.Point(750, 1)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(277, 21)
        Me.Label32.TabIndex = 12
        Me.Label32.Text = "Resistenza ancoraggi"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_ra_inf_nco
        '
        Me.c_ra_inf_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_inf_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_inf_nco.FormattingEnabled = True
        Me.c_ra_inf_nco.Location = New System.Drawing.Point(743, 6)
        Me.c_ra_inf_nco.Name = "c_ra_inf_nco"
        Me.c_ra_inf_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_inf_nco.TabIndex = 6
        '
        'c_ra_inf_roc
        '
        Me.c_ra_inf_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_inf_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_inf_roc.FormattingEnabled = True
        Me.c_ra_inf_roc.Location = New System.Drawing.Point(743, 59)
        Me.c_ra_inf_roc.Name = "c_ra_inf_roc"
        Me.c_ra_inf_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_inf_roc.TabIndex = 8
        '
        'c_ra_inf_coe
        '
        Me.c_ra_inf_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_inf_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_inf_coe.FormattingEnabled = True
        Me.c_ra_inf_coe.Location = New System.Drawing.Point(743, 32)
        Me.c_ra_inf_coe.Name = "c_ra_inf_coe"
        Me.c_ra_inf_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_inf_coe.TabIndex = 7
        '
        'Label33
        '
        Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label33.Location = New System.Drawing.Point(750, 1)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(277, 21)
        Me.Label33.TabIndex = 13
        Me.Label33.Text = "Resistenza ancoraggi"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label34.Location = New System.Drawing.Point(750, 1)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(277, 21)
        Me.Label34.TabIndex = 13
        Me.Label34.Text = "Resistenza ancoraggi"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label35.Location = New System.Drawing.Point(750, 1)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(277, 21)
        Me.Label35.TabIndex = 13
        Me.Label35.Text = "Resistenza ancoraggi"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label36.Location = New System.Drawing.Point(750, 1)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(277, 21)
        Me.Label36.TabIndex = 13
        Me.Label36.Text = "Resistenza ancoraggi"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'c_ra_tri_nco
        '
        Me.c_ra_tri_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_tri_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_tri_nco.FormattingEnabled = True
        Me.c_ra_tri_nco.Location = New System.Drawing.Point(743, 5)
        Me.c_ra_tri_nco.Name = "c_ra_tri_nco"
        Me.c_ra_tri_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_tri_nco.TabIndex = 6
        '
        'c_ra_tri_roc
        '
        Me.c_ra_tri_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_tri_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_tri_roc.FormattingEnabled = True
        Me.c_ra_tri_roc.Location = New System.Drawing.Point(743, 59)
        Me.c_ra_tri_roc.Name = "c_ra_tri_roc"
        Me.c_ra_tri_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_tri_roc.TabIndex = 8
        '
        'c_ra_tri_coe
        '
        Me.c_ra_tri_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_tri_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_tri_coe.FormattingEnabled = True
        Me.c_ra_tri_coe.Location = New System.Drawing.Point(743, 32)
        Me.c_ra_tri_coe.Name = "c_ra_tri_coe"
        Me.c_ra_tri_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_tri_coe.TabIndex = 7
        '
        'c_ra_eli_nco
        '
        Me.c_ra_eli_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_eli_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_eli_nco.FormattingEnabled = True
        Me.c_ra_eli_nco.Location = New System.Drawing.Point(743, 6)
        Me.c_ra_eli_nco.Name = "c_ra_eli_nco"
        Me.c_ra_eli_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_eli_nco.TabIndex = 6
        '
        'c_ra_eli_roc
        '
        Me.c_ra_eli_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_eli_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_eli_roc.FormattingEnabled = True
        Me.c_ra_eli_roc.Location = New System.Drawing.Point(743, 60)
        Me.c_ra_eli_roc.Name = "c_ra_eli_roc"
        Me.c_ra_eli_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_eli_roc.TabIndex = 8
        '
        'c_ra_eli_coe
        '
        Me.c_ra_eli_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_eli_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_eli_coe.FormattingEnabled = True
        Me.c_ra_eli_coe.Location = New System.Drawing.Point(743, 33)
        Me.c_ra_eli_coe.Name = "c_ra_eli_coe"
        Me.c_ra_eli_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_eli_coe.TabIndex = 7
        '
        'c_ra_mic_nco
        '
        Me.c_ra_mic_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_mic_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_mic_nco.FormattingEnabled = True
        Me.c_ra_mic_nco.Location = New System.Drawing.Point(743, 5)
        Me.c_ra_mic_nco.Name = "c_ra_mic_nco"
        Me.c_ra_mic_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_mic_nco.TabIndex = 6
        '
        'c_ra_mic_roc
        '
        Me.c_ra_mic_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_mic_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_mic_roc.FormattingEnabled = True
        Me.c_ra_mic_roc.Location = New System.Drawing.Point(743, 59)
        Me.c_ra_mic_roc.Name = "c_ra_mic_roc"
        Me.c_ra_mic_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_mic_roc.TabIndex = 8
        '
        'c_ra_mic_coe
        '
        Me.c_ra_mic_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_mic_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_mic_coe.FormattingEnabled = True
        Me.c_ra_mic_coe.Location = New System.Drawing.Point(743, 32)
        Me.c_ra_mic_coe.Name = "c_ra_mic_coe"
        Me.c_ra_mic_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_mic_coe.TabIndex = 7
        '
        'c_ra_avv_nco
        '
        Me.c_ra_avv_nco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_avv_nco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_avv_nco.FormattingEnabled = True
        Me.c_ra_avv_nco.Location = New System.Drawing.Point(743, 5)
        Me.c_ra_avv_nco.Name = "c_ra_avv_nco"
        Me.c_ra_avv_nco.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_avv_nco.TabIndex = 6
        '
        'c_ra_avv_roc
        '
        Me.c_ra_avv_roc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_avv_roc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_avv_roc.FormattingEnabled = True
        Me.c_ra_avv_roc.Location = New System.Drawing.Point(743, 59)
        Me.c_ra_avv_roc.Name = "c_ra_avv_roc"
        Me.c_ra_avv_roc.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_avv_roc.TabIndex = 8
        '
        'c_ra_avv_coe
        '
        Me.c_ra_avv_coe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_ra_avv_coe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_ra_avv_coe.FormattingEnabled = True
        Me.c_ra_avv_coe.Location = New System.Drawing.Point(743, 32)
        Me.c_ra_avv_coe.Name = "c_ra_avv_coe"
        Me.c_ra_avv_coe.Size = New System.Drawing.Size(277, 21)
        Me.c_ra_avv_coe.TabIndex = 7
        '
        'DlgSchedePredefiniteVe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1059, 695)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgSchedePredefiniteVe"
        Me.ShowInTaskbar = False
        Me.Text = "Opzioni per schede predefinite"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents c_qb_inf_roc As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c_qb_inf_coe As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents c_qb_inf_nco As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents c_qs_inf_nco As System.Windows.Forms.ComboBox
    Friend WithEvents c_qs_inf_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_qs_inf_coe As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents c_qs_tri_nco As System.Windows.Forms.ComboBox
    Friend WithEvents c_qs_tri_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_qs_tri_coe As System.Windows.Forms.ComboBox
    Friend WithEvents c_qb_tri_nco As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents c_qb_tri_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_qb_tri_coe As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents c_qs_eli_nco As System.Windows.Forms.ComboBox
    Friend WithEvents c_qs_eli_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_qs_eli_coe As System.Windows.Forms.ComboBox
    Friend WithEvents c_qb_eli_nco As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents c_qb_eli_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_qb_eli_coe As System.Windows.Forms.ComboBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents c_qs_mic_nco As System.Windows.Forms.ComboBox
    Friend WithEvents c_qs_mic_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_qs_mic_coe As System.Windows.Forms.ComboBox
    Friend WithEvents c_qb_mic_nco As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents c_qb_mic_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_qb_mic_coe As System.Windows.Forms.ComboBox
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents c_qs_avv_nco As System.Windows.Forms.ComboBox
    Friend WithEvents c_qs_avv_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_qs_avv_coe As System.Windows.Forms.ComboBox
    Friend WithEvents c_qb_avv_nco As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents c_qb_avv_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_qb_avv_coe As System.Windows.Forms.ComboBox
    Friend WithEvents c_ra_inf_nco As System.Windows.Forms.ComboBox
    Friend WithEvents c_ra_inf_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_ra_inf_coe As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents c_ra_tri_nco As System.Windows.Forms.ComboBox
    Friend WithEvents c_ra_tri_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_ra_tri_coe As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents c_ra_eli_nco As System.Windows.Forms.ComboBox
    Friend WithEvents c_ra_eli_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_ra_eli_coe As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents c_ra_mic_nco As System.Windows.Forms.ComboBox
    Friend WithEvents c_ra_mic_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_ra_mic_coe As System.Windows.Forms.ComboBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents c_ra_avv_nco As System.Windows.Forms.ComboBox
    Friend WithEvents c_ra_avv_roc As System.Windows.Forms.ComboBox
    Friend WithEvents c_ra_avv_coe As System.Windows.Forms.ComboBox
End Class
