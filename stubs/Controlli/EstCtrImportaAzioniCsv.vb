' Stand-in for the maker's library (OmniaIS): EstCtrImportaAzioniCsv, the panel that reads a CSV file
' of actions (one row a load, fields split by ';' or ','), shows it in a table and says whether data
' was read; every read raises ISDatoCambiato.
Imports System.IO

Namespace OmniaIS

    Public Class EstCtrImportaAzioniCsv
        Inherits UserControl

        Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As EventArgs)

        Private ReadOnly m_apri As New Button()
        Private ReadOnly m_file As New Label()
        Private ReadOnly m_tab As New DataGridView()
        Private m_letti As Boolean

        Public Sub New()
            Dim barra As New Panel() With {.Dock = DockStyle.Top, .Height = 30}
            m_apri.Text = "Apri CSV..."
            m_apri.Location = New Point(3, 3)
            m_apri.Width = 100
            m_file.AutoSize = True
            m_file.Location = New Point(110, 8)
            barra.Controls.Add(m_apri)
            barra.Controls.Add(m_file)
            m_tab.Dock = DockStyle.Fill
            m_tab.ReadOnly = True
            m_tab.AllowUserToAddRows = False
            m_tab.AllowUserToDeleteRows = False
            Controls.Add(m_tab)
            Controls.Add(barra)
            AddHandler m_apri.Click, AddressOf Apri_Click
        End Sub

        ''' <summary>True once a file with at least one row of data has been read.</summary>
        Public ReadOnly Property CsvDatiLetti As Boolean
            Get
                Return m_letti
            End Get
        End Property

        Private Sub Apri_Click(ByVal sender As Object, ByVal e As EventArgs)
            Using dlg As New OpenFileDialog()
                dlg.Filter = "File CSV (*.csv)|*.csv|Tutti i file (*.*)|*.*"
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                Try
                    Leggi(dlg.FileName)
                Catch ex As IOException
                    MessageBox.Show(ex.Message, "CSV", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End Using
        End Sub

        ''' <summary>Reads the file: the first row names the columns, the others are the actions.</summary>
        Private Sub Leggi(ByVal nome As String)
            Dim righe As String() = File.ReadAllLines(nome)
            m_tab.Rows.Clear()
            m_tab.Columns.Clear()
            m_letti = False
            Dim intest As String() = Nothing
            For Each r As String In righe
                If r.Trim().Length = 0 Then Continue For
                Dim sep As Char = If(r.IndexOf(";"c) >= 0, ";"c, ","c)
                Dim campi As String() = r.Split(sep)
                If intest Is Nothing Then
                    intest = campi
                    For Each c As String In campi
                        m_tab.Columns.Add("c" & m_tab.ColumnCount, c.Trim())
                    Next
                    Continue For
                End If
                While m_tab.ColumnCount < campi.Length
                    m_tab.Columns.Add("c" & m_tab.ColumnCount, String.Empty)
                End While
                m_tab.Rows.Add(campi.Select(Function(c) CObj(c.Trim())).ToArray())
                m_letti = True
            Next
            m_file.Text = Path.GetFileName(nome) & " (" & m_tab.RowCount & " righe)"
            RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
