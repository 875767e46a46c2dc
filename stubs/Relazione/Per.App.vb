' Stand-in for the maker's library (OmniaIS): the report members of App (App itself belongs to the app part).
Namespace OmniaIS

    Public Partial Class App
        ''' <summary>Writes the report as an HTML page in the temporary folder and, if asked, opens it.</summary>
        Public Shared Function RelGeneraHtml(ByVal rel As RelRelazione, ByVal apri As Boolean) As String
            If rel Is Nothing Then Return Nothing
            Dim f As String = IO.Path.Combine(IO.Path.GetTempPath(), "Relazione_" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".htm")
            rel.Salva(f)
            If apri Then
                Try
                    Process.Start(f)
                Catch ex As Exception
                End Try
            End If
            Return f
        End Function

        ''' <summary>Shows the report in a browser control.</summary>
        Public Shared Sub RelApriWebCtr(ByVal rel As RelRelazione, ByVal web As WebBrowser)
            If rel Is Nothing OrElse web Is Nothing Then Return
            Try
                web.DocumentText = rel.TestoHtml()
            Catch ex As Exception
            End Try
        End Sub
    End Class

End Namespace
