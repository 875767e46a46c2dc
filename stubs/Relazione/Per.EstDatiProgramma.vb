' Stand-in for the maker's library (OmniaIS): the report-saving member of EstDatiProgramma (the class
' itself belongs to the app part).
Namespace OmniaIS

    Public Partial Class EstDatiProgramma
        ''' <summary>
        ''' Asks where to save the report, builds it with crea and writes it (RTF, or HTML for .htm).
        ''' In demo mode the report carries a notice. Returns True when a file was written.
        ''' </summary>
        Public Function ProgSalvaRelazione(ByVal dlg As SaveFileDialog, ByVal crea As RelCreaRelazione, ByVal apri As Boolean,
                                           ByVal demo As Boolean, ByVal nomeFile As String) As Boolean
            If crea Is Nothing Then Return False
            If dlg Is Nothing Then dlg = New SaveFileDialog
            dlg.Title = "Salva relazione"
            dlg.Filter = "Documento RTF (*.rtf)|*.rtf|Pagina HTML (*.htm)|*.htm"
            dlg.FilterIndex = 1
            dlg.DefaultExt = "rtf"
            dlg.AddExtension = True
            dlg.OverwritePrompt = True
            If Not String.IsNullOrEmpty(nomeFile) Then
                dlg.FileName = IO.Path.GetFileName(nomeFile)
                Dim dir As String = IO.Path.GetDirectoryName(nomeFile)
                If Not String.IsNullOrEmpty(dir) Then dlg.InitialDirectory = dir
            Else
                dlg.FileName = "Relazione.rtf"
                If Not String.IsNullOrEmpty(Me.NomeFile) Then dlg.InitialDirectory = IO.Path.GetDirectoryName(Me.NomeFile)
            End If
            If dlg.ShowDialog() <> DialogResult.OK OrElse String.IsNullOrEmpty(dlg.FileName) Then Return False
            Return SalvaRelazione(dlg.FileName, crea, apri, demo)
        End Function

        ''' <summary>Builds the report and writes it to file (the part of ProgSalvaRelazione after the dialog).</summary>
        Public Function SalvaRelazione(ByVal file As String, ByVal crea As RelCreaRelazione, ByVal apri As Boolean, ByVal demo As Boolean) As Boolean
            Dim rel As RelRelazione
            Cursor.Current = Cursors.WaitCursor
            Try
                rel = crea()
                If rel Is Nothing Then Return False
                If demo Then rel.Avviso = "Versione dimostrativa: relazione prodotta senza chiave di licenza."
                rel.Salva(file)
            Catch ex As Exception
                MessageBox.Show("Impossibile scrivere la relazione: " & ex.Message, "Relazione", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Finally
                Cursor.Current = Cursors.Default
            End Try
            If apri Then
                Try
                    Process.Start(file)
                Catch ex As Exception
                End Try
            End If
            Return True
        End Function
    End Class

End Namespace
