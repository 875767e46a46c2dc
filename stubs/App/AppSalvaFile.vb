' Stand-in for the maker's library (OmniaIS.AppSalvaFile): writes a project file as plain UTF-8 text,
' one value a line (key, indices, type, value), between a header (program and release) and an end
' mark. AppApriFile reads it back value for value. The file is written beside the target and moved
' into place only by TerminaSalvataggio, so a save that fails half way leaves the old file intact.
'
' Format:
'   ObteRo-Dati<TAB>1
'   #Programma<TAB><title>
'   #Release<TAB><release>
'   <key><TAB><i1,i2,...><TAB><S|I|D|B|N><TAB><value with \\ \t \n \r escaped>
'   #Fine
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace OmniaIS

    Public NotInheritable Class AppSalvaFile

        Friend Const FIRMA As String = "ObteRo-Dati"
        Friend Const VERSIONE As String = "1"
        Friend Const FINE As String = "#Fine"

        Private Shared s_scrittore As StreamWriter
        Private Shared s_nomefile As String
        Private Shared s_nometemp As String

        Private Sub New()
        End Sub

        ''' <summary>Opens the file and writes the header. A save left open by an earlier failure is dropped.</summary>
        Public Shared Sub IniziaSalvataggio(ByVal nomefile As String, ByVal programma As String, ByVal release As Object)
            If String.IsNullOrEmpty(nomefile) Then Throw New ArgumentException("Nome del file mancante.", NameOf(nomefile))
            Abbandona()
            s_nomefile = Path.GetFullPath(nomefile)
            s_nometemp = s_nomefile & ".tmp"
            s_scrittore = New StreamWriter(s_nometemp, False, New UTF8Encoding(False))
            s_scrittore.WriteLine(FIRMA & vbTab & VERSIONE)
            s_scrittore.WriteLine("#Programma" & vbTab & Codifica(If(programma, String.Empty)))
            s_scrittore.WriteLine("#Release" & vbTab & Codifica(If(release Is Nothing, String.Empty, release.ToString())))
        End Sub

        ''' <summary>Writes one value under a key, with 0 to 3 (or more) array indices.</summary>
        Public Shared Sub SalvaValore(ByVal nome As String, ByVal valore As Object, ByVal ParamArray indici() As Integer)
            If s_scrittore Is Nothing Then Throw New InvalidOperationException("SalvaValore senza IniziaSalvataggio.")
            ' Callers align their keys with blanks ("qs2_gener_k1_pi  "): the key is the name without them.
            If nome IsNot Nothing Then nome = nome.Trim()
            If String.IsNullOrEmpty(nome) OrElse nome.IndexOfAny({ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}) >= 0 OrElse nome.StartsWith("#") Then
                Throw New ArgumentException("Nome di dato non valido: '" & nome & "'.", NameOf(nome))
            End If
            Dim tipo As String = Nothing
            Dim testo As String = Nothing
            Scrivi(valore, tipo, testo)
            Dim ind As String = String.Empty
            If indici IsNot Nothing AndAlso indici.Length > 0 Then
                ind = String.Join(",", indici.Select(Function(i) i.ToString(CultureInfo.InvariantCulture)))
            End If
            s_scrittore.WriteLine(nome & vbTab & ind & vbTab & tipo & vbTab & Codifica(testo))
        End Sub

        ''' <summary>Writes the end mark, closes the file and puts it in place of the old one.</summary>
        Public Shared Sub TerminaSalvataggio()
            If s_scrittore Is Nothing Then Return
            s_scrittore.WriteLine(FINE)
            s_scrittore.Close()
            s_scrittore = Nothing
            If File.Exists(s_nomefile) Then File.Delete(s_nomefile)
            File.Move(s_nometemp, s_nomefile)
            s_nometemp = Nothing
        End Sub

        Private Shared Sub Abbandona()
            If s_scrittore Is Nothing Then Return
            Try
                s_scrittore.Close()
                If s_nometemp IsNot Nothing AndAlso File.Exists(s_nometemp) Then File.Delete(s_nometemp)
            Catch ex As IOException
            End Try
            s_scrittore = Nothing
        End Sub

        ''' <summary>Type tag and invariant text of a value.</summary>
        Private Shared Sub Scrivi(ByVal valore As Object, ByRef tipo As String, ByRef testo As String)
            Dim inv As CultureInfo = CultureInfo.InvariantCulture
            If valore Is Nothing Then
                tipo = "N" : testo = String.Empty
            ElseIf TypeOf valore Is String OrElse TypeOf valore Is Char Then
                tipo = "S" : testo = valore.ToString()
            ElseIf TypeOf valore Is Boolean Then
                tipo = "B" : testo = If(CBool(valore), "1", "0")
            ElseIf TypeOf valore Is [Enum] Then
                tipo = "I" : testo = Convert.ToInt64(valore, inv).ToString(inv)
            ElseIf TypeOf valore Is Byte OrElse TypeOf valore Is SByte OrElse TypeOf valore Is Short OrElse
                   TypeOf valore Is UShort OrElse TypeOf valore Is Integer OrElse TypeOf valore Is UInteger OrElse
                   TypeOf valore Is Long Then
                tipo = "I" : testo = Convert.ToInt64(valore, inv).ToString(inv)
            ElseIf TypeOf valore Is Single Then
                tipo = "D" : testo = CSng(valore).ToString("R", inv)
            ElseIf TypeOf valore Is Double Then
                tipo = "D" : testo = CDbl(valore).ToString("R", inv)
            ElseIf TypeOf valore Is Decimal OrElse TypeOf valore Is ULong Then
                tipo = "D" : testo = Convert.ToDecimal(valore, inv).ToString(inv)
            ElseIf TypeOf valore Is Date Then
                tipo = "S" : testo = CDate(valore).ToString("o", inv)
            ElseIf TypeOf valore Is Color Then
                tipo = "I" : testo = CType(valore, Color).ToArgb().ToString(inv)
            Else
                tipo = "S" : testo = Convert.ToString(valore, inv)
            End If
        End Sub

        Friend Shared Function Codifica(ByVal s As String) As String
            Dim sb As New StringBuilder(s.Length + 8)
            For Each c As Char In s
                Select Case c
                    Case "\"c : sb.Append("\\")
                    Case ControlChars.Tab : sb.Append("\t")
                    Case ControlChars.Lf : sb.Append("\n")
                    Case ControlChars.Cr : sb.Append("\r")
                    Case Else : sb.Append(c)
                End Select
            Next
            Return sb.ToString()
        End Function

        Friend Shared Function Decodifica(ByVal s As String) As String
            If s.IndexOf("\"c) < 0 Then Return s
            Dim sb As New StringBuilder(s.Length)
            Dim i As Integer = 0
            While i < s.Length
                Dim c As Char = s(i)
                If c = "\"c AndAlso i + 1 < s.Length Then
                    i += 1
                    Select Case s(i)
                        Case "t"c : sb.Append(ControlChars.Tab)
                        Case "n"c : sb.Append(ControlChars.Lf)
                        Case "r"c : sb.Append(ControlChars.Cr)
                        Case Else : sb.Append(s(i))
                    End Select
                Else
                    sb.Append(c)
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function

    End Class

End Namespace
