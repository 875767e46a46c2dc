''' <summary>
''' Dialog built around the c_csv control for importing CSV data. OK and Cancel close it with the
''' matching DialogResult, and a change notice from c_csv reads its CsvDatiLetti flag into a local
''' variable.
''' </summary>
Public Class DlgImportaCsv

    Private m_DisattivaEvento As Boolean = True

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_DisattivaEvento = False
    End Sub

    Private Sub c_csv_ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_csv.ISDatoCambiato
        'Gestione CSV
        Dim csvVerifica As Boolean = c_csv.CsvDatiLetti
    End Sub


    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        Dim Ascoltatore As OmniaIS.IErrAscoltatore
        Ascoltatore = New OmniaIS.AppMsgMessageBox

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub c_bt_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_annulla.Click
        ' Returns Cancel from ShowDialog.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


End Class
