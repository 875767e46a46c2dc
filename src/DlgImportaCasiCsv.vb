''' <summary>
''' Modal dialog that collects the options for importing cases from a CSV file: whether to create
''' cases, the field separator and three numeric coefficients. The constructor builds the designer
''' controls, then sets their defaults, and only afterwards clears m_DisattivaEvento. The caller
''' reads the choices through the read-only properties once ShowDialog returns OK.
''' </summary>
Public Class DlgImportaCasiCsv

    Private m_DisattivaEvento As Boolean = True

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must follow InitializeComponent, because it configures controls that the designer code
        ' creates.
        Call CtrImposta()

        ' Add any initialization after the InitializeComponent() call.
        m_DisattivaEvento = False
    End Sub

    Private Sub CtrImposta()

        ' Each coefficient box is set to no physical quantity, unit index 0 and no rounding, so it
        ' holds a plain number.
        c_coe_N.NumGrandezza = OmniaIS.UMisGrandezza.Nessuna
        c_coe_N.NumIndiceUnita = 0
        c_coe_N.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.NessunArrot
        c_coe_T.NumGrandezza = OmniaIS.UMisGrandezza.Nessuna
        c_coe_T.NumIndiceUnita = 0
        c_coe_T.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.NessunArrot
        c_coe_M.NumGrandezza = OmniaIS.UMisGrandezza.Nessuna
        c_coe_M.NumIndiceUnita = 0
        c_coe_M.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.NessunArrot

        ' Defaults are a semicolon separator with case creation turned on.
        c_sep.Text = ";"
        c_defcas.Checked = True


    End Sub

    Public ReadOnly Property CsvCreaCasi() As Boolean
        Get
            Return c_defcas.Checked
        End Get
    End Property

    Public ReadOnly Property CsvSeparatore() As String
        Get
            Return c_sep.Text
        End Get
    End Property

    ''' <summary>
    ''' Each coefficient property reads the box's current value at call time.
    ''' </summary>
    Public ReadOnly Property CsvCoefN() As Double
        Get
            Return c_coe_N.NumValore
        End Get
    End Property

    Public ReadOnly Property CsvCoefT() As Double
        Get
            Return c_coe_T.NumValore
        End Get
    End Property

    Public ReadOnly Property CsvCoefM() As Double
        Get
            Return c_coe_M.NumValore
        End Get
    End Property

    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        Dim Ascoltatore As OmniaIS.IErrAscoltatore
        Ascoltatore = New OmniaIS.AppMsgMessageBox

        ' Setting DialogResult before closing makes ShowDialog return OK to the caller.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub c_bt_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_annulla.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
