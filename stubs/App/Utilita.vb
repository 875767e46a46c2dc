' Stand-in for the maker's library (OmniaIS): general helpers: colours (Col), integer lists and
' numbers (Util), window helpers (WGui), swap and value pair (Gen, GenCoppiaStr), XML files (XmlConv).
Imports System.Drawing.Drawing2D
Imports System.Globalization

Namespace OmniaIS

    ''' <summary>Colour helpers.</summary>
    Public Module Col
        ''' <summary>The colour c with opacity alfa (0 transparent .. 255 opaque; values are limited to that range).</summary>
        <System.Runtime.CompilerServices.Extension()>
        Public Function AssegnaAlpha(ByVal c As Color, ByVal alfa As Integer) As Color
            Return Color.FromArgb(Math.Max(0, Math.Min(255, alfa)), c.R, c.G, c.B)
        End Function

        ''' <summary>The colour c with its opacity multiplied by k.</summary>
        Public Function MoltiplicaAlpha(ByVal c As Color, ByVal k As Double) As Color
            Return AssegnaAlpha(c, CInt(Math.Round(c.A * k)))
        End Function

        ''' <summary>Colour between c0 (t = 0) and c1 (t = 1), channel by channel; t is limited to 0..1.</summary>
        Public Function ColoreMedio(ByVal c0 As Color, ByVal c1 As Color, ByVal t As Double) As Color
            If Double.IsNaN(t) Then t = 0
            t = Math.Max(0.0, Math.Min(1.0, t))
            Return Color.FromArgb(CInt(Math.Round(c0.A + (CInt(c1.A) - c0.A) * t)),
                                  CInt(Math.Round(c0.R + (CInt(c1.R) - c0.R) * t)),
                                  CInt(Math.Round(c0.G + (CInt(c1.G) - c0.G) * t)),
                                  CInt(Math.Round(c0.B + (CInt(c1.B) - c0.B) * t)))
        End Function
    End Module

    ''' <summary>Lists of integers and numbers.</summary>
    Public Module Util
        ''' <summary>
        ''' Writes a list of integers in short form: runs of three or more consecutive numbers become
        ''' "first&lt;sepint&gt;last" ("1,2,3,5" gives "1-3,5" with sepint "-"). The list is sorted
        ''' and repeated numbers dropped first. With spazi, a blank follows each separator.
        ''' </summary>
        Public Function StringaDaElencoInteriOrdinato(ByVal elenco As IEnumerable(Of Integer), ByVal sep As String, ByVal sepint As String, ByVal spazi As Boolean) As String
            If elenco Is Nothing Then Return String.Empty
            Dim v As List(Of Integer) = elenco.Distinct().OrderBy(Function(n) n).ToList()
            Dim s As New System.Text.StringBuilder()
            Dim sp As String = If(spazi, sep & " ", sep)
            Dim i As Integer = 0
            While i < v.Count
                Dim j As Integer = i
                While j + 1 < v.Count AndAlso v(j + 1) = v(j) + 1
                    j += 1
                End While
                If s.Length > 0 Then s.Append(sp)
                If j - i >= 2 Then
                    s.Append(v(i)).Append(sepint).Append(v(j))
                    i = j + 1
                Else
                    s.Append(v(i))
                    i += 1
                End If
            End While
            Return s.ToString()
        End Function

        ''' <summary>
        ''' Reads a list written as by StringaDaElencoInteriOrdinato ("1-3,5"): numbers and ranges
        ''' (either order) separated by sep. Blanks are ignored. Throws FormatException on bad text.
        ''' </summary>
        Public Function ParseListaInteri(ByVal testo As String, ByVal sep As String, ByVal sepint As String) As Integer()
            Dim r As New List(Of Integer)
            If String.IsNullOrWhiteSpace(testo) Then Return r.ToArray()
            For Each voce As String In testo.Split(New String() {sep}, StringSplitOptions.RemoveEmptyEntries)
                Dim t As String = voce.Trim()
                If t.Length = 0 Then Continue For
                Dim p As Integer = t.IndexOf(sepint, 1, StringComparison.Ordinal)
                If p > 0 Then
                    Dim a As Integer = LeggiIntero(t.Substring(0, p))
                    Dim b As Integer = LeggiIntero(t.Substring(p + sepint.Length))
                    For n As Integer = Math.Min(a, b) To Math.Max(a, b)
                        r.Add(n)
                    Next
                Else
                    r.Add(LeggiIntero(t))
                End If
            Next
            Return r.ToArray()
        End Function

        Private Function LeggiIntero(ByVal s As String) As Integer
            Dim n As Integer
            If Not Integer.TryParse(s.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then
                Throw New FormatException(String.Format("""{0}"" non è un numero intero.", s.Trim()))
            End If
            Return n
        End Function

        ''' <summary>Relative level of valore between minimo (0) and massimo (1), limited to 0..1.</summary>
        Public Function CalcolaLivello(ByVal minimo As Double, ByVal valore As Double, ByVal massimo As Double) As Double
            If massimo = minimo Then Return 0
            Return Math.Max(0.0, Math.Min(1.0, (valore - minimo) / (massimo - minimo)))
        End Function

        ''' <summary>A Double as Single, limited to the Single range (NaN stays NaN).</summary>
        Public Function Val2Single(ByVal v As Double) As Single
            If Double.IsNaN(v) Then Return Single.NaN
            If v > Single.MaxValue Then Return Single.MaxValue
            If v < Single.MinValue Then Return Single.MinValue
            Return CSng(v)
        End Function
    End Module

    ''' <summary>Window and drawing helpers.</summary>
    Public Module WGui
        ''' <summary>
        ''' Scales the fonts of a form and its controls by the screen DPI over dpiRif (96 is the
        ''' 100% screen). Nothing changes at that DPI.
        ''' </summary>
        Public Sub ScalaFontDpi(ByVal ctl As Control, ByVal dpiRif As Single)
            If ctl Is Nothing OrElse dpiRif <= 0 Then Return
            Dim dpi As Single
            Using g As Graphics = ctl.CreateGraphics()
                dpi = g.DpiY
            End Using
            Dim k As Single = dpi / dpiRif
            If Math.Abs(k - 1.0F) < 0.01F Then Return
            ScalaFont(ctl, k)
        End Sub

        Private Sub ScalaFont(ByVal ctl As Control, ByVal k As Single)
            ' Only fonts set on the control itself are changed; children that inherit it follow.
            Dim f As Font = ctl.Font
            If ctl.Parent Is Nothing OrElse Not ctl.Font.Equals(ctl.Parent.Font) Then
                ctl.Font = New Font(f.FontFamily, f.Size * k, f.Style, f.Unit, f.GdiCharSet)
            End If
            For Each c As Control In ctl.Controls
                ScalaFont(c, k)
            Next
        End Sub

        ''' <summary>
        ''' The control on which a context menu was opened, from the sender of a menu event (the
        ''' menu itself, or one of its items at any depth). Nothing when it cannot be found.
        ''' </summary>
        Public Function ControlloDaMenuContestuale(ByVal sender As Object) As Control
            Dim o As Object = sender
            While o IsNot Nothing
                If TypeOf o Is ContextMenuStrip Then Return DirectCast(o, ContextMenuStrip).SourceControl
                If TypeOf o Is ToolStripItem Then
                    Dim it As ToolStripItem = DirectCast(o, ToolStripItem)
                    o = If(it.Owner IsNot Nothing, CObj(it.Owner), CObj(it.OwnerItem))
                ElseIf TypeOf o Is ToolStripDropDown Then
                    o = DirectCast(o, ToolStripDropDown).OwnerItem
                Else
                    Return Nothing
                End If
            End While
            Return Nothing
        End Function

        ''' <summary>
        ''' The outline of text s written with font fd inside rectangle r (layout sf), as a path to
        ''' draw or fill.
        ''' </summary>
        Public Function PathDaString(ByVal s As String, ByVal gr As Graphics, ByVal r As RectangleF, ByVal fd As Font, ByVal sf As StringFormat) As GraphicsPath
            Dim gp As New GraphicsPath()
            Dim em As Single
            If fd.Unit = GraphicsUnit.Pixel Then
                em = fd.Size
            Else
                em = fd.SizeInPoints * gr.DpiY / 72.0F
            End If
            gp.AddString(If(s, String.Empty), fd.FontFamily, CInt(fd.Style), em, r, sf)
            Return gp
        End Function

        ''' <summary>Draws im centred in r, scaled to fit with its proportions kept.</summary>
        Public Sub ImmagineCentrataMm(ByVal gr As Graphics, ByVal im As Image, ByVal r As RectangleF)
            If im Is Nothing OrElse im.Width <= 0 OrElse im.Height <= 0 OrElse r.Width <= 0 OrElse r.Height <= 0 Then Return
            Dim k As Single = Math.Min(r.Width / im.Width, r.Height / im.Height)
            Dim w As Single = im.Width * k
            Dim h As Single = im.Height * k
            gr.DrawImage(im, r.X + (r.Width - w) / 2, r.Y + (r.Height - h) / 2, w, h)
        End Sub
    End Module

    ''' <summary>Generic helpers.</summary>
    Public NotInheritable Class Gen
        Private Sub New()
        End Sub

        ''' <summary>Swaps a and b.</summary>
        Public Shared Sub Scambia(Of T)(ByRef a As T, ByRef b As T)
            Dim c As T = a
            a = b
            b = c
        End Sub
    End Class

    ''' <summary>A pair of values (for example the x and y of a point of a function).</summary>
    Public Structure GenCoppiaStr(Of T1, T2)
        Public Primo As T1
        Public Secondo As T2

        Public Sub New(ByVal primo As T1, ByVal secondo As T2)
            Me.Primo = primo
            Me.Secondo = secondo
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("({0}; {1})", Primo, Secondo)
        End Function
    End Structure

    ''' <summary>Objects kept as XML files.</summary>
    Public NotInheritable Class XmlConv
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Reads the object kept in file nf (XML of its fields, see ObjFile) into obj, which gives
        ''' the type and gets the values.
        ''' </summary>
        Public Shared Sub XmlFileApriOggetto(ByVal nf As String, ByVal obj As Object)
            ObjFile.LeggiIn(nf, obj)
        End Sub
    End Class

End Namespace
