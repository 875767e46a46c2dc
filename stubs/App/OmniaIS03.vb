' Stand-in for the maker's library (OmniaIS03, IS_Risorse): module key index, small text helpers for
' "key=value" strings and data files, the program title shared with the message boxes.
Namespace OmniaIS03

    ''' <summary>Licence key data. No key can be had: only the module index list is kept.</summary>
    Public NotInheritable Class Chiave
        Public Enum IndiceModulo
            ObteRo = 1
        End Enum
    End Class

    ''' <summary>Folders and names shared by the whole program (set by EstDatiProgramma).</summary>
    Public Module Direttori
        ''' <summary>Program title used as caption of message boxes.</summary>
        Public titoloprog As String = "ObteRo"
    End Module

    ''' <summary>Tools namespace of the maker's library (imported by the program, nothing called).</summary>
    Public Module Strumenti
    End Module

    Public Module FunzioniBanali

        ''' <summary>
        ''' Finds "chiave=valore" in testo and returns the value in valore. Entries are separated by
        ''' '|' (object descriptions such as "|ipma=3|ilat=1|"), or by blanks and ';' when the text
        ''' has no '|' (command line "fileinp=obtero_3d.tmp"). A key given with its separator
        ''' ("noerrori=") is accepted. The match ignores case; quotes around the value are removed.
        ''' </summary>
        Public Function EstraiStringaDaTesto(ByVal testo As String, ByVal chiave As String, ByRef valore As String, ByVal separatore As String) As Boolean
            If String.IsNullOrEmpty(testo) OrElse String.IsNullOrEmpty(chiave) Then Return False
            If String.IsNullOrEmpty(separatore) Then separatore = "="
            Dim k As String = chiave.Trim()
            If k.EndsWith(separatore) Then k = k.Substring(0, k.Length - separatore.Length).Trim()
            Dim seps() As Char
            If testo.IndexOf("|"c) >= 0 Then
                seps = New Char() {"|"c, ControlChars.Cr, ControlChars.Lf}
            Else
                seps = New Char() {" "c, ";"c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}
            End If
            For Each voce As String In testo.Split(seps, StringSplitOptions.RemoveEmptyEntries)
                Dim p As Integer = voce.IndexOf(separatore, StringComparison.Ordinal)
                If p <= 0 Then Continue For
                If String.Compare(voce.Substring(0, p).Trim().Trim(""""c), k, True) = 0 Then
                    valore = voce.Substring(p + separatore.Length).Trim().Trim(""""c)
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Reads the heading line of an exchange file: "Nome = versione" (for example
        ''' "ObteRo = 1.0"). Returns the name in valore and the version in versione.
        ''' </summary>
        Public Function VersioneFileDati(ByVal riga As String, ByRef valore As String, ByRef versione As String) As Boolean
            If riga Is Nothing Then Return False
            Dim p As Integer = riga.IndexOf("="c)
            If p <= 0 Then Return False
            Dim nome As String = riga.Substring(0, p).Trim()
            Dim ver As String = riga.Substring(p + 1).Trim()
            If nome.Length = 0 OrElse ver.Length = 0 Then Return False
            valore = nome
            versione = ver
            Return True
        End Function

        ''' <summary>
        ''' Reads one record "chiave(i,j,...) = valore" of an exchange file. True when the line holds
        ''' the key asked (case ignored); valore gets the text after '=', vet the indices (as many as
        ''' written; the array is enlarged when needed, unused places are left as they were).
        ''' </summary>
        Public Function RecordFileDati(ByVal riga As String, ByVal chiave As String, ByRef valore As String, ByRef vet() As Integer) As Boolean
            If riga Is Nothing OrElse String.IsNullOrEmpty(chiave) Then Return False
            Dim p As Integer = riga.IndexOf("="c)
            If p <= 0 Then Return False
            Dim sx As String = riga.Substring(0, p).Trim()
            Dim nome As String = sx
            Dim ind() As String = New String() {}
            Dim pa As Integer = sx.IndexOf("("c)
            If pa > 0 Then
                Dim pc As Integer = sx.LastIndexOf(")"c)
                If pc < pa Then Return False
                nome = sx.Substring(0, pa).Trim()
                ind = sx.Substring(pa + 1, pc - pa - 1).Split(","c)
            End If
            If String.Compare(nome, chiave.Trim(), True) <> 0 Then Return False
            If ind.Length > 0 Then
                If vet Is Nothing OrElse vet.Length < ind.Length Then ReDim Preserve vet(ind.Length - 1)
                For i As Integer = 0 To ind.Length - 1
                    Dim n As Integer
                    If Not Integer.TryParse(ind(i).Trim(), n) Then Return False
                    vet(i) = n
                Next
            End If
            valore = riga.Substring(p + 1).Trim()
            Return True
        End Function

    End Module
End Namespace

Namespace IS_Risorse
    ''' <summary>Language resources of the maker's library (imported by the program, nothing called).</summary>
    Public NotInheritable Class giLang
    End Class
End Namespace
