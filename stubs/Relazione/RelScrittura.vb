' Stand-in for the maker's library (OmniaIS): writes a report (RelRelazione) as an RTF document that
' word processors open, or as an HTML page (for the program's browser panels).
Imports System.Text

Namespace OmniaIS

    ''' <summary>Walks the report and writes its elements; numbers the titles (1, 1.1, 1.1.1...).</summary>
    Public MustInherit Class RelScrittore
        Protected ReadOnly Rel As RelRelazione
        Protected ReadOnly Sb As New StringBuilder
        Private ReadOnly m_num(9) As Integer
        Private m_ultimo As Integer = 0

        Protected Sub New(ByVal rel As RelRelazione)
            Me.Rel = rel
        End Sub

        Friend MustOverride Sub Titolo(ByVal pezzi As List(Of RelPezzo), ByVal livello As Integer)
        Friend MustOverride Sub Paragrafo(ByVal pezzi As List(Of RelPezzo))
        Friend MustOverride Sub Tabella(ByVal tab As RelETabella)
        Friend MustOverride Sub Immagine(ByVal img As RelEImmagine)
        Friend MustOverride Sub Copertina(ByVal cop As RelECopertina)
        Protected MustOverride Function Documento() As String

        ''' <summary>Writes the whole report and returns the document text.</summary>
        Public Function Scrivi() As String
            Sb.Clear()
            If Rel.Copertina IsNot Nothing Then Copertina(Rel.Copertina)
            If Not String.IsNullOrEmpty(Rel.Avviso) Then
                Dim p As New List(Of RelPezzo)
                p.Add(New RelPezzo(Rel.Avviso, New RelStileTes(Color.Red)))
                Paragrafo(p)
            End If
            For Each e As RelElemento In Rel.Elementi
                e.Scrivi(Me, 0)
            Next
            Return Documento()
        End Function

        ''' <summary>Level actually used (no jump of more than one level) and the title's number.</summary>
        Protected Function Numera(ByVal livello As Integer, ByRef numero As String) As Integer
            Dim liv As Integer = Math.Max(1, Math.Min(Math.Min(livello, m_ultimo + 1), 9))
            m_num(liv) += 1
            For k As Integer = liv + 1 To 9
                m_num(k) = 0
            Next
            Dim parti As New List(Of String)
            For k As Integer = 1 To liv
                parti.Add(Math.Max(1, m_num(k)).ToString())
            Next
            numero = String.Join(".", parti) & "."
            m_ultimo = liv
            Return liv
        End Function
    End Class

    ''' <summary>RTF (Rich Text Format) writer.</summary>
    Public Class RelScrittoreRtf
        Inherits RelScrittore
        Private ReadOnly m_colori As New List(Of Color)
        Private Const LarghezzaTw As Integer = 9638   ' 17 cm of text width

        Public Sub New(ByVal rel As RelRelazione)
            MyBase.New(rel)
        End Sub

        Private Function IndiceColore(ByVal c As Color) As Integer
            For i As Integer = 0 To m_colori.Count - 1
                If m_colori(i).ToArgb() = c.ToArgb() Then Return i + 1
            Next
            m_colori.Add(c)
            Return m_colori.Count
        End Function

        Friend Shared Function Escape(ByVal t As String) As String
            Dim sb As New StringBuilder
            For Each ch As Char In t
                Select Case ch
                    Case "\"c, "{"c, "}"c : sb.Append("\"c).Append(ch)
                    Case ControlChars.Tab : sb.Append("\tab ")
                    Case ControlChars.Lf : sb.Append("\line ")
                    Case ControlChars.Cr
                    Case Else
                        If AscW(ch) < 128 Then
                            sb.Append(ch)
                        Else
                            Dim v As Integer = AscW(ch)
                            If v > 32767 Then v -= 65536
                            sb.Append("\u").Append(v).Append("?")
                        End If
                End Select
            Next
            Return sb.ToString()
        End Function

        Private Sub Pezzi(ByVal pz As List(Of RelPezzo))
            For Each p As RelPezzo In pz
                If p.ACapo Then Sb.Append("\line ") : Continue For
                Dim s As RelStileTes = p.Stile
                If s Is Nothing Then
                    Sb.Append(Escape(p.TestoReso))
                Else
                    Dim cw As New StringBuilder
                    If s.Grassetto Then cw.Append("\b")
                    If s.InCorsivo Then cw.Append("\i")
                    If Not s.Colore.IsEmpty Then cw.Append("\cf").Append(IndiceColore(s.Colore))
                    If s.Posizione = RelStileTes.RelPosTesto.Apice Then
                        cw.Append("\super")
                    ElseIf s.InPedice Then
                        cw.Append("\sub")
                    End If
                    ' a space ends the last control word; without control words it would be text
                    If cw.Length > 0 Then cw.Append(" ")
                    Sb.Append("{").Append(cw.ToString()).Append(Escape(p.TestoReso)).Append("}")
                End If
            Next
        End Sub

        Friend Overrides Sub Titolo(ByVal pz As List(Of RelPezzo), ByVal livello As Integer)
            Dim num As String = ""
            Dim liv As Integer = Numera(livello, num)
            Dim dim2 As Integer = 2 * (Rel.DimParagrafo + Math.Max(0, 8 - 2 * liv))
            Sb.AppendFormat("\pard\plain\keepn\sb240\sa120\outlinelevel{0}\b\fs{1} ", liv - 1, dim2)
            Sb.Append(Escape(num)).Append(" ")
            Pezzi(pz)
            Sb.AppendFormat("\b0\par{0}", vbCrLf)
        End Sub

        Friend Overrides Sub Paragrafo(ByVal pz As List(Of RelPezzo))
            Sb.AppendFormat("\pard\plain\sa120\fs{0} ", 2 * Rel.DimParagrafo)
            Pezzi(pz)
            Sb.Append("\par" & vbCrLf)
        End Sub

        Friend Overrides Sub Tabella(ByVal tab As RelETabella)
            Dim ncol As Integer = tab.NumeroColonne()
            Dim lcol As Integer = LarghezzaTw \ ncol
            For ir As Integer = 0 To tab.Righe.Count - 1
                Dim r As RelTabRiga = tab.Righe(ir)
                If r.Celle.Count = 0 Then Continue For
                Sb.Append("\trowd\trgaph60\trleft0")
                If ir = 0 Then Sb.Append("\trhdr")
                Dim x As Integer = 0
                For ic As Integer = 0 To r.Celle.Count - 1
                    Dim c As RelTabCella = r.Celle(ic)
                    x += lcol * Math.Max(1, c.IntervalloColonne)
                    If ic = r.Celle.Count - 1 Then x = Math.Max(x, lcol * ncol)
                    Dim st As RelStileCella = c.StileAssegnato
                    If st Is Nothing OrElse st.RigaSup Then Sb.Append("\clbrdrt\brdrs\brdrw10")
                    If st Is Nothing OrElse st.RigaInf Then Sb.Append("\clbrdrb\brdrs\brdrw10")
                    Sb.Append("\clbrdrl\brdrs\brdrw10\clbrdrr\brdrs\brdrw10")
                    If Not c.Sfondo.IsEmpty Then Sb.Append("\clcbpat").Append(IndiceColore(c.Sfondo))
                    Sb.Append("\cellx").Append(x)
                Next
                Sb.Append(vbCrLf)
                For Each c As RelTabCella In r.Celle
                    Sb.AppendFormat("\pard\plain\intbl\qc\fs{0}", 2 * Rel.DimTabella)
                    If ir = 0 Then Sb.Append("\b")
                    Sb.Append(" ")
                    Pezzi(c.Pezzi)
                    Sb.Append("\cell ")
                Next
                Sb.Append("\row" & vbCrLf)
            Next
            Sb.Append("\pard\plain\par" & vbCrLf)
        End Sub

        Friend Overrides Sub Immagine(ByVal img As RelEImmagine)
            Dim l As Double, a As Double
            img.DimensioniCm(l, a)
            Sb.Append("\pard\plain\qc\sb120 ")
            If img.Dati Is Nothing Then
                Sb.Append(Escape("[immagine non disponibile: " & img.NomeFile & "]"))
            Else
                Sb.AppendFormat("{{\pict\{0}blip\picw{1}\pich{2}\picwgoal{3}\pichgoal{4}" & vbCrLf,
                                img.Tipo, img.PixelL, img.PixelA, CInt(l * 567), CInt(a * 567))
                For i As Integer = 0 To img.Dati.Length - 1
                    Sb.Append(img.Dati(i).ToString("x2"))
                    If i Mod 64 = 63 Then Sb.Append(vbCrLf)
                Next
                Sb.Append("}")
            End If
            Sb.Append("\par" & vbCrLf)
            If img.Pezzi.Count > 0 Then
                Sb.AppendFormat("\pard\plain\qc\sa120\i\fs{0} ", 2 * Rel.DimImmagine)
                Pezzi(img.Pezzi)
                Sb.Append("\i0\par" & vbCrLf)
            End If
        End Sub

        Friend Overrides Sub Copertina(ByVal cop As RelECopertina)
            Sb.Append("\pard\plain\qc\sb1200\fs28 ")
            For Each s As String In If(cop.Preambolo, New String() {})
                If Not String.IsNullOrEmpty(s) Then Sb.Append(Escape(s)).Append("\par ")
            Next
            Sb.Append("\pard\plain\qc\sb1200\sa1200\b\fs48 ")
            For Each s As String In If(cop.Titolo, New String() {})
                Sb.Append(Escape(If(s, ""))).Append("\par ")
            Next
            Sb.Append("\pard\plain\qc\fs22 ")
            For Each s As String In If(cop.Dati, New String() {})
                Sb.Append(Escape(If(s, ""))).Append("\par ")
            Next
            Sb.Append("\pard\plain\ql\sb600\tx4500\fs22 ")
            For Each s As String In If(cop.Colonna, New String() {})
                Sb.Append(Escape(If(s, ""))).Append("\par ")
            Next
            Sb.Append("\page" & vbCrLf)
        End Sub

        Protected Overrides Function Documento() As String
            Dim t As New StringBuilder
            t.Append("{\rtf1\ansi\ansicpg1252\deff0\deflang1040")
            t.Append("{\fonttbl{\f0\froman\fcharset0 ").Append(Escape(Rel.Font)).Append(";}}")
            t.Append("{\colortbl;")
            For Each c As Color In m_colori
                t.AppendFormat("\red{0}\green{1}\blue{2};", c.R, c.G, c.B)
            Next
            t.Append("}" & vbCrLf)
            t.Append("\paperw11906\paperh16838\margl1134\margr1134\margt1134\margb1134" & vbCrLf)
            t.Append(Sb.ToString())
            t.Append("}")
            Return t.ToString()
        End Function
    End Class

    ''' <summary>HTML writer (images inline as data URIs).</summary>
    Public Class RelScrittoreHtml
        Inherits RelScrittore

        Public Sub New(ByVal rel As RelRelazione)
            MyBase.New(rel)
        End Sub

        Private Shared Function Esc(ByVal t As String) As String
            Return Net.WebUtility.HtmlEncode(t).Replace(vbTab, "&emsp;")
        End Function

        Private Shared Function Colore(ByVal c As Color) As String
            Return String.Format("#{0:x2}{1:x2}{2:x2}", c.R, c.G, c.B)
        End Function

        Private Sub Pezzi(ByVal pz As List(Of RelPezzo))
            For Each p As RelPezzo In pz
                If p.ACapo Then Sb.Append("<br>") : Continue For
                Dim s As RelStileTes = p.Stile
                Dim t As String = Esc(p.TestoReso)
                If s IsNot Nothing Then
                    If s.Grassetto Then t = "<b>" & t & "</b>"
                    If s.InCorsivo Then t = "<i>" & t & "</i>"
                    If s.Posizione = RelStileTes.RelPosTesto.Apice Then
                        t = "<sup>" & t & "</sup>"
                    ElseIf s.InPedice Then
                        t = "<sub>" & t & "</sub>"
                    End If
                    If Not s.Colore.IsEmpty Then t = "<span style=""color:" & Colore(s.Colore) & """>" & t & "</span>"
                End If
                Sb.Append(t)
            Next
        End Sub

        Friend Overrides Sub Titolo(ByVal pz As List(Of RelPezzo), ByVal livello As Integer)
            Dim num As String = ""
            Dim liv As Integer = Numera(livello, num)
            Dim h As Integer = Math.Min(liv, 6)
            Sb.AppendFormat("<h{0}>{1} ", h, Esc(num))
            Pezzi(pz)
            Sb.AppendFormat("</h{0}>{1}", h, vbCrLf)
        End Sub

        Friend Overrides Sub Paragrafo(ByVal pz As List(Of RelPezzo))
            Sb.Append("<p>")
            Pezzi(pz)
            Sb.Append("</p>" & vbCrLf)
        End Sub

        Friend Overrides Sub Tabella(ByVal tab As RelETabella)
            Sb.Append("<table>" & vbCrLf)
            For ir As Integer = 0 To tab.Righe.Count - 1
                Sb.Append("<tr>")
                Dim tag As String = If(ir = 0, "th", "td")
                For Each c As RelTabCella In tab.Righe(ir).Celle
                    Sb.Append("<").Append(tag)
                    If c.IntervalloColonne > 1 Then Sb.AppendFormat(" colspan=""{0}""", c.IntervalloColonne)
                    Dim st As RelStileCella = c.StileAssegnato
                    Dim css As String = ""
                    If Not c.Sfondo.IsEmpty Then css &= "background:" & Colore(c.Sfondo) & ";"
                    If st IsNot Nothing AndAlso Not st.RigaSup Then css &= "border-top:none;"
                    If st IsNot Nothing AndAlso Not st.RigaInf Then css &= "border-bottom:none;"
                    If css.Length > 0 Then Sb.AppendFormat(" style=""{0}""", css)
                    Sb.Append(">")
                    Pezzi(c.Pezzi)
                    Sb.Append("</").Append(tag).Append(">")
                Next
                Sb.Append("</tr>" & vbCrLf)
            Next
            Sb.Append("</table>" & vbCrLf)
        End Sub

        Friend Overrides Sub Immagine(ByVal img As RelEImmagine)
            Dim l As Double, a As Double
            img.DimensioniCm(l, a)
            Sb.Append("<div class=""img"">")
            If img.Dati Is Nothing Then
                Sb.Append(Esc("[immagine non disponibile: " & img.NomeFile & "]"))
            Else
                Sb.AppendFormat(Globalization.CultureInfo.InvariantCulture,
                                "<img src=""data:image/{0};base64,{1}"" style=""width:{2:0.0}cm;height:{3:0.0}cm"">",
                                img.Tipo, Convert.ToBase64String(img.Dati), l, a)
            End If
            If img.Pezzi.Count > 0 Then
                Sb.Append("<div class=""did"">")
                Pezzi(img.Pezzi)
                Sb.Append("</div>")
            End If
            Sb.Append("</div>" & vbCrLf)
        End Sub

        Friend Overrides Sub Copertina(ByVal cop As RelECopertina)
            Sb.Append("<div class=""cop"">")
            For Each s As String In If(cop.Preambolo, New String() {})
                If Not String.IsNullOrEmpty(s) Then Sb.Append("<p>").Append(Esc(s)).Append("</p>")
            Next
            For Each s As String In If(cop.Titolo, New String() {})
                Sb.Append("<h1>").Append(Esc(If(s, ""))).Append("</h1>")
            Next
            For Each s As String In If(cop.Dati, New String() {})
                Sb.Append("<p>").Append(Esc(If(s, ""))).Append("</p>")
            Next
            Sb.Append("</div><div>")
            For Each s As String In If(cop.Colonna, New String() {})
                Sb.Append("<p>").Append(Esc(If(s, ""))).Append("</p>")
            Next
            Sb.Append("</div><hr>" & vbCrLf)
        End Sub

        Protected Overrides Function Documento() As String
            Dim t As New StringBuilder
            t.Append("<!DOCTYPE html><html><head><meta charset=""utf-8""><title>Relazione</title><style>")
            t.AppendFormat("body{{font-family:'{0}',serif;font-size:{1}pt}}", Rel.Font, Rel.DimParagrafo)
            t.AppendFormat("table{{border-collapse:collapse;margin:6px 0}}td,th{{border:1px solid #000;padding:2px 5px;text-align:center;font-size:{0}pt}}", Rel.DimTabella)
            t.AppendFormat(".img{{text-align:center;margin:8px 0}}.did{{font-style:italic;font-size:{0}pt}}.cop{{text-align:center}}", Rel.DimImmagine)
            t.Append("</style></head><body>" & vbCrLf)
            t.Append(Sb.ToString())
            t.Append("</body></html>")
            Return t.ToString()
        End Function
    End Class

    Partial Class RelRelazione
        ''' <summary>The report as an RTF document.</summary>
        Public Function TestoRtf() As String
            Return New RelScrittoreRtf(Me).Scrivi()
        End Function
        ''' <summary>The report as an HTML page.</summary>
        Public Function TestoHtml() As String
            Return New RelScrittoreHtml(Me).Scrivi()
        End Function
        ''' <summary>Writes the report to a file: HTML for .htm/.html, RTF otherwise.</summary>
        Public Sub Salva(ByVal file As String)
            Dim ext As String = IO.Path.GetExtension(file).ToLowerInvariant()
            If ext = ".htm" OrElse ext = ".html" Then
                IO.File.WriteAllText(file, TestoHtml(), New UTF8Encoding(False))
            Else
                IO.File.WriteAllText(file, TestoRtf(), Encoding.ASCII)
            End If
        End Sub
    End Class

End Namespace
