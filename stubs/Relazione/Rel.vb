' Stand-in for the maker's library (OmniaIS): report helpers (standard styles, standard cover page).
Namespace OmniaIS

    ''' <summary>Builds a report on request (the program's rel_crea).</summary>
    Public Delegate Function RelCreaRelazione() As RelRelazione

    Public Partial Class Rel
        ''' <summary>Font and size of the report's paragraphs and titles.</summary>
        Public Shared Sub AssegnaStileParagrafoStandard(ByVal rel As RelRelazione, ByVal dimensione As Integer, ByVal font As String)
            If rel Is Nothing Then Return
            If dimensione > 0 Then rel.DimParagrafo = dimensione
            If Not String.IsNullOrEmpty(font) Then rel.Font = font
        End Sub
        ''' <summary>Size of the text in tables.</summary>
        Public Shared Sub AssegnaStileTabellaStandard(ByVal rel As RelRelazione, ByVal dimensione As Integer, ByVal font As String)
            If rel Is Nothing Then Return
            If dimensione > 0 Then rel.DimTabella = dimensione
            If Not String.IsNullOrEmpty(font) Then rel.Font = font
        End Sub
        ''' <summary>Size of the image captions.</summary>
        Public Shared Sub AssegnaStileImmagineStandard(ByVal rel As RelRelazione, ByVal dimensione As Integer, ByVal font As String)
            If rel Is Nothing Then Return
            If dimensione > 0 Then rel.DimImmagine = dimensione
            If Not String.IsNullOrEmpty(font) Then rel.Font = font
        End Sub
        ''' <summary>Cover page: preamble lines, title lines, data lines, then "label TAB value" lines, page break.</summary>
        Public Shared Sub CreaCopertinaStandard(ByVal rel As RelRelazione, ByVal titolo As String(), ByVal preambolo As String(),
                                                ByVal logo As Object, ByVal dati As String(), ByVal colonna As String())
            If rel Is Nothing Then Return
            Dim c As New RelECopertina
            c.Titolo = titolo : c.Preambolo = preambolo : c.Dati = dati : c.Colonna = colonna
            c.Logo = If(logo Is Nothing, Nothing, logo.ToString())
            rel.Copertina = c
        End Sub
    End Class

End Namespace
