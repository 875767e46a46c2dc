' Stand-in for the maker's library: the report elements the geotechnical stand-in writes (a
' title and a paragraph of text added to a report container). Owned by the report part; merge
' there.
Namespace OmniaIS
    Partial Public Class RelETitolo
        Public ReadOnly Testo As String
        Public Sub New(ByVal testo As String, ByVal livello As Integer, ByVal cont As IRelInsElementi)
            Me.Testo = testo
        End Sub
    End Class
    Partial Public Class RelEParagrafo
        Private ReadOnly m_sb As New System.Text.StringBuilder
        Public Sub New(ByVal cont As IRelInsElementi)
        End Sub
        Public Sub Inserisci(ByVal testo As String)
            m_sb.Append(testo)
        End Sub
    End Class
End Namespace
