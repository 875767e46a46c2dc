' Stand-in for the maker's library (OmniaIS.WGdiDisegnatore): draws on a GDI+ Graphics. It holds the view
' (pixels per drawing unit and offset; drawing y goes up, device y down) and turns styles into pens and brushes.
Imports System.Drawing.Drawing2D

Namespace OmniaIS
    Partial Public Class WGdiDisegnatore
        Private m_g As Graphics
        Private m_scala As Double = 1
        Private m_tx As Double
        Private m_ty As Double
        Private Shared s_misura As Graphics

        Public Sub New(ByVal g As Graphics)
            m_g = g
        End Sub

        Public ReadOnly Property Grafica As Graphics
            Get
                Return m_g
            End Get
        End Property

        ' Pixels per drawing unit.
        Public ReadOnly Property Scala As Double
            Get
                Return m_scala
            End Get
        End Property

        ' Puts the drawing point (cx, cy) at the device point (px, py) with the given scale.
        Public Sub ImpostaVista(ByVal scala As Double, ByVal cx As Double, ByVal cy As Double, ByVal px As Double, ByVal py As Double)
            If scala <= 0 OrElse Double.IsNaN(scala) OrElse Double.IsInfinity(scala) Then scala = 1
            m_scala = scala
            m_tx = px - cx * scala
            m_ty = py + cy * scala
        End Sub

        ' Fits the whole drawing into the device rectangle r, keeping marg pixels free on each side.
        Public Sub Adatta(ByVal dis As ICadDisegno, ByVal r As Rectangle, ByVal marg As Integer)
            Dim w As Double = Math.Max(1, r.Width - 2 * marg), h As Double = Math.Max(1, r.Height - 2 * marg)
            ImpostaVista(1, 0, 0, r.Left + 0.5 * r.Width, r.Top + 0.5 * r.Height)
            ' Two passes: sizes given in millimetres change the bounds with the scale.
            For pass As Integer = 1 To 2
                Dim lim As G2dRett = dis.LimitiTotali(Me)
                If lim.Vuoto Then Return
                Dim bx As Double = lim.MaxX - lim.MinX, by As Double = lim.MaxY - lim.MinY
                Dim s As Double
                If bx <= 0 AndAlso by <= 0 Then
                    s = m_scala
                ElseIf bx <= 0 Then
                    s = h / by
                ElseIf by <= 0 Then
                    s = w / bx
                Else
                    s = Math.Min(w / bx, h / by)
                End If
                ImpostaVista(s, 0.5 * (lim.MinX + lim.MaxX), 0.5 * (lim.MinY + lim.MaxY), r.Left + 0.5 * r.Width, r.Top + 0.5 * r.Height)
            Next
        End Sub

        Public Function Dispositivo(ByVal p As G2dPunto) As PointF
            Return New PointF(CSng(p.x * m_scala + m_tx), CSng(-p.y * m_scala + m_ty))
        End Function

        Public Function Reale(ByVal px As Double, ByVal py As Double) As G2dPunto
            Return New G2dPunto((px - m_tx) / m_scala, (m_ty - py) / m_scala)
        End Function

        ' Pixels of a style size: drawing units zoom with the view, millimetres are fixed on screen.
        Public Function Pixel(ByVal v As Double, ByVal d As Cad.DimensioniStile) As Double
            If Cad.InUnitaDisegno(d) Then Return v * m_scala
            Return v * 96.0 / 25.4
        End Function

        Private Function Punti(ByVal pts As G2dPunto()) As PointF()
            Dim r(pts.Length - 1) As PointF
            For i As Integer = 0 To pts.Length - 1
                r(i) = Dispositivo(pts(i))
            Next
            Return r
        End Function

        Private Function Penna(ByVal col As Color, ByVal sttr As CadStileTratto) As Pen
            If sttr Is Nothing Then Return New Pen(col, 1)
            Dim w As Double = Math.Min(60, Math.Max(1, Pixel(sttr.Tratto.Spessore, sttr.DimensioniStile)))
            Dim p As New Pen(sttr.ColoreLinea(col), CSng(w))
            Dim tt As Single() = sttr.Tratto.Tratteggio
            If tt IsNot Nothing AndAlso tt.Length >= 2 AndAlso sttr.Tratto.Spessore > 0 Then
                Dim dp(tt.Length - 1) As Single
                For i As Integer = 0 To tt.Length - 1
                    dp(i) = Math.Max(0.5F, Math.Abs(tt(i)) / sttr.Tratto.Spessore)
                Next
                p.DashPattern = dp
            End If
            Return p
        End Function

        Public Sub Linee(ByVal pts As G2dPunto(), ByVal chiusa As Boolean, ByVal col As Color, ByVal sttr As CadStileTratto)
            If m_g Is Nothing OrElse pts Is Nothing OrElse pts.Length < 2 Then Return
            Using p As Pen = Penna(col, sttr)
                Dim d As PointF() = Punti(pts)
                If chiusa Then m_g.DrawPolygon(p, d) Else m_g.DrawLines(p, d)
            End Using
        End Sub

        ' Fills the shape with its hatch style; a style without a colour of its own fills with the element's colour col.
        Public Sub Area(ByVal pts As G2dPunto(), ByVal stre As CadStileRetino, ByVal col As Color)
            If m_g Is Nothing OrElse stre Is Nothing OrElse Not stre.Riempie OrElse pts Is Nothing OrElse pts.Length < 3 Then Return
            Dim d As PointF() = Punti(pts)
            Using gp As New GraphicsPath
                gp.AddPolygon(d)
                Using b As Brush = If(stre.Riempimento.Colore.IsEmpty, New SolidBrush(col), stre.Riempimento.CreaPennello(gp.GetBounds()))
                    If b IsNot Nothing Then m_g.FillPath(b, gp)
                End Using
            End Using
        End Sub

        ' Size of a text in drawing units (width w, height h).
        Public Shared Sub MisuraTesto(ByVal dis As WGdiDisegnatore, ByVal txt As String, ByVal stte As CadStileTesto, ByRef w As Double, ByRef h As Double)
            If stte Is Nothing Then stte = New CadStileTesto
            If txt Is Nothing Then txt = String.Empty
            Dim sc As Double = 1
            Dim hpx As Double
            If dis Is Nothing Then
                hpx = stte.Testo.Altezza
            Else
                sc = dis.m_scala
                hpx = dis.Pixel(stte.Testo.Altezza, stte.DimensioniStile)
            End If
            Dim wpx As Double = LarghezzaPixel(txt, stte.Testo.NomeFont, hpx)
            w = wpx / sc
            h = hpx / sc
        End Sub

        Private Shared Function LarghezzaPixel(ByVal txt As String, ByVal font As String, ByVal hpx As Double) As Double
            If hpx <= 0 OrElse txt.Length = 0 Then Return 0
            Try
                If s_misura Is Nothing Then s_misura = Graphics.FromImage(New Bitmap(1, 1))
                Dim fs As Single = CSng(Math.Min(Math.Max(hpx, 1), 2000))
                Using f As New Font(If(String.IsNullOrEmpty(font), "Arial", font), fs, GraphicsUnit.Pixel)
                    Return s_misura.MeasureString(txt, f, PointF.Empty, StringFormat.GenericTypographic).Width * hpx / fs
                End Using
            Catch ex As Exception
                Return 0.6 * hpx * txt.Length
            End Try
        End Function

        ' Offset of the lower-left corner of a w x h text from its point: Sopra/Sotto put the text above/below
        ' the point, Destra/Sinistra to its right/left, Centro centres it.
        Public Shared Sub Scostamento(ByVal all As G2d.Allineamento, ByVal w As Double, ByVal h As Double, ByRef ox As Double, ByRef oy As Double)
            Dim n As String = all.ToString()
            If n.StartsWith("Sopra") Then
                oy = 0.15 * h
            ElseIf n.StartsWith("Sotto") Then
                oy = -1.15 * h
            Else
                oy = -0.5 * h
            End If
            If n.EndsWith("Destra") Then
                ox = 0.1 * h
            ElseIf n.EndsWith("Sinistra") Then
                ox = -w - 0.1 * h
            Else
                ox = -0.5 * w
            End If
        End Sub

        Private Function ColoreTesto(ByVal col As Color, ByVal stte As CadStileTesto) As Color
            If stte IsNot Nothing AndAlso stte.UsaRiempimentoTesto AndAlso Not stte.RiempimentoTesto.Vuota Then Return stte.RiempimentoTesto.ColorePrincipale
            Return col
        End Function

        ' Draws txt at p (already in sheet coordinates); rot in radians, counter-clockwise.
        Public Sub Testo(ByVal p As G2dPunto, ByVal txt As String, ByVal rot As Double, ByVal all As G2d.Allineamento, ByVal col As Color, ByVal stte As CadStileTesto)
            If m_g Is Nothing OrElse String.IsNullOrEmpty(txt) Then Return
            If stte Is Nothing Then stte = New CadStileTesto
            Dim hpx As Double = Pixel(stte.Testo.Altezza, stte.DimensioniStile)
            If hpx < 2 OrElse hpx > 5000 Then Return
            Dim wpx As Double = LarghezzaPixel(txt, stte.Testo.NomeFont, hpx)
            Dim ox, oy As Double
            Scostamento(all, wpx, hpx, ox, oy)
            Dim d As PointF = Dispositivo(p)
            Dim st As GraphicsState = m_g.Save()
            Try
                m_g.TranslateTransform(d.X, d.Y)
                m_g.RotateTransform(CSng(-rot * 180 / Math.PI))
                Dim box As New RectangleF(CSng(ox), CSng(-oy - hpx), CSng(wpx), CSng(hpx))
                DisegnaTestoInRett(box, txt, hpx, col, stte, StringAlignment.Near)
            Finally
                m_g.Restore(st)
            End Try
        End Sub

        Private Sub DisegnaTestoInRett(ByVal box As RectangleF, ByVal txt As String, ByVal hpx As Double, ByVal col As Color, ByVal stte As CadStileTesto, ByVal oriz As StringAlignment)
            Dim fondo As RectangleF = RectangleF.Inflate(box, CSng(0.1 * hpx), CSng(0.05 * hpx))
            If stte.UsaSfondo Then
                Using b As Brush = stte.RiempimentoSfondo.CreaPennello(fondo)
                    If b IsNot Nothing Then m_g.FillRectangle(b, fondo)
                End Using
            End If
            If stte.UsaBordo Then
                Dim w As Single = CSng(Math.Min(20, Math.Max(1, Pixel(stte.TrattoBordo.Spessore, stte.DimensioniStile))))
                Using pn As New Pen(stte.RiempimentoBordo.ColorePrincipale, w)
                    m_g.DrawRectangle(pn, fondo.X, fondo.Y, fondo.Width, fondo.Height)
                End Using
            End If
            Using f As New Font(If(String.IsNullOrEmpty(stte.Testo.NomeFont), "Arial", stte.Testo.NomeFont), CSng(hpx), GraphicsUnit.Pixel)
                Using b As New SolidBrush(ColoreTesto(col, stte))
                    ' Placed by hand from the measured size (drawing into a layout rectangle is unreliable on Mono).
                    Dim sz As SizeF = m_g.MeasureString(txt, f, PointF.Empty, StringFormat.GenericTypographic)
                    Dim x As Single = box.X
                    If oriz = StringAlignment.Center Then x = box.X + 0.5F * (box.Width - sz.Width)
                    If oriz = StringAlignment.Far Then x = box.Right - sz.Width
                    Dim y As Single = box.Y + 0.5F * (box.Height - sz.Height)
                    m_g.DrawString(txt, f, b, x, y, StringFormat.GenericTypographic)
                End Using
            End Using
        End Sub

        ' Draws a text box whose corners c() are in sheet coordinates; the box is lb x ha drawing units.
        Public Sub Casella(ByVal c As G2dPunto(), ByVal lb As Double, ByVal ha As Double, ByVal txt As String, ByVal rot As Double, ByVal all As G2d.Allineamento,
                           ByVal adatt As Cad.MCAdattamento, ByVal marg As G2d.MarginiRett, ByVal col As Color, ByVal stte As CadStileTesto)
            If m_g Is Nothing Then Return
            If stte Is Nothing Then stte = New CadStileTesto
            Dim d As PointF() = Punti(c)
            Dim x0 As Single = d.Min(Function(q) q.X), x1 As Single = d.Max(Function(q) q.X)
            Dim y0 As Single = d.Min(Function(q) q.Y), y1 As Single = d.Max(Function(q) q.Y)
            Dim box As New RectangleF(x0, y0, x1 - x0, y1 - y0)
            If stte.UsaSfondo Then
                Using b As Brush = stte.RiempimentoSfondo.CreaPennello(box)
                    If b IsNot Nothing Then m_g.FillRectangle(b, box)
                End Using
            End If
            If stte.UsaBordo Then
                Dim w As Single = CSng(Math.Min(20, Math.Max(1, Pixel(stte.TrattoBordo.Spessore, stte.DimensioniStile))))
                Using pn As New Pen(stte.RiempimentoBordo.ColorePrincipale, w)
                    m_g.DrawRectangle(pn, box.X, box.Y, box.Width, box.Height)
                End Using
            End If
            If String.IsNullOrEmpty(txt) Then Return
            ' Margins are in drawing units, like the box.
            Dim kx As Double = If(lb > 0, box.Width / lb, m_scala), ky As Double = If(ha > 0, box.Height / ha, m_scala)
            Dim inner As New RectangleF(CSng(box.X + marg.Sinistro * kx), CSng(box.Y + marg.Superiore * ky),
                                        CSng(Math.Max(1, box.Width - (marg.Sinistro + marg.Destro) * kx)), CSng(Math.Max(1, box.Height - (marg.Superiore + marg.Inferiore) * ky)))
            Dim righe As String() = txt.Replace(vbCr, "").Split(CChar(vbLf))
            Dim hpx As Double = Pixel(stte.Testo.Altezza, stte.DimensioniStile)
            If adatt <> Cad.MCAdattamento.Fisso Then
                Dim wmax As Double = righe.Max(Function(r) LarghezzaPixel(r, stte.Testo.NomeFont, 100)) / 100
                If wmax > 0 Then hpx = Math.Min(hpx, inner.Width / wmax)
                hpx = Math.Min(hpx, inner.Height / (1.2 * righe.Length))
                If adatt = Cad.MCAdattamento.Forza OrElse adatt = Cad.MCAdattamento.Completo Then
                    hpx = Math.Min(inner.Height / (1.2 * righe.Length), If(wmax > 0, inner.Width / wmax, inner.Height))
                End If
            End If
            If hpx < 2 Then Return
            Dim n As String = all.ToString()
            Dim oriz As StringAlignment = StringAlignment.Center
            If n.EndsWith("Sinistra") Then oriz = StringAlignment.Near
            If n.EndsWith("Destra") Then oriz = StringAlignment.Far
            Dim altot As Double = 1.2 * hpx * righe.Length
            Dim ytop As Double = inner.Y + 0.5 * (inner.Height - altot)
            If n.StartsWith("Sopra") Then ytop = inner.Y
            If n.StartsWith("Sotto") Then ytop = inner.Bottom - altot
            Dim st As New CadStileTesto With {.Testo = stte.Testo, .UsaRiempimentoTesto = stte.UsaRiempimentoTesto, .RiempimentoTesto = stte.RiempimentoTesto}
            For i As Integer = 0 To righe.Length - 1
                Dim r As New RectangleF(inner.X, CSng(ytop + i * 1.2 * hpx + 0.1 * hpx), inner.Width, CSng(hpx))
                DisegnaTestoInRett(r, righe(i), hpx, col, st, oriz)
            Next
        End Sub

        ' Arrow heads of a dimension line a-b (sheet coordinates).
        Public Sub Frecce(ByVal a As G2dPunto, ByVal b As G2dPunto, ByVal col As Color, ByVal stqu As CadStileQuota)
            If m_g Is Nothing Then Return
            Dim da As PointF = Dispositivo(a), db As PointF = Dispositivo(b)
            Dim dx As Double = db.X - da.X, dy As Double = db.Y - da.Y
            Dim l As Double = Math.Sqrt(dx * dx + dy * dy)
            If l < 1 Then Return
            dx /= l : dy /= l
            Dim s As Double = Math.Min(40, Math.Max(3, Pixel(stqu.DimensioniPuntaFreccia, stqu.DimensioniStile)))
            Dim c As Color = If(stqu.RiempimentoLinea.Vuota, col, stqu.RiempimentoLinea.ColorePrincipale)
            Using br As New SolidBrush(c), pn As New Pen(c, 1)
                For Each e As Object() In New Object()() {New Object() {da, 1.0}, New Object() {db, -1.0}}
                    Dim p As PointF = DirectCast(e(0), PointF)
                    Dim sg As Double = CDbl(e(1))
                    Dim ux As Double = dx * sg, uy As Double = dy * sg
                    Select Case stqu.StilePuntaFreccia
                        Case Cad.TipoPuntaFreccia.Pallino, Cad.TipoPuntaFreccia.PuntoPieno
                            m_g.FillEllipse(br, CSng(p.X - 0.5 * s), CSng(p.Y - 0.5 * s), CSng(s), CSng(s))
                        Case Cad.TipoPuntaFreccia.Quadrato
                            m_g.FillRectangle(br, CSng(p.X - 0.5 * s), CSng(p.Y - 0.5 * s), CSng(s), CSng(s))
                        Case Cad.TipoPuntaFreccia.Barretta, Cad.TipoPuntaFreccia.Tick, Cad.TipoPuntaFreccia.Barra_Obliqua_45
                            Dim k As Double = 0.5 * s * 0.7071
                            m_g.DrawLine(pn, CSng(p.X - k * (ux - uy)), CSng(p.Y - k * (uy + ux)), CSng(p.X + k * (ux - uy)), CSng(p.Y + k * (uy + ux)))
                        Case Else
                            Dim q1 As New PointF(CSng(p.X + s * ux - 0.3 * s * uy), CSng(p.Y + s * uy + 0.3 * s * ux))
                            Dim q2 As New PointF(CSng(p.X + s * ux + 0.3 * s * uy), CSng(p.Y + s * uy - 0.3 * s * ux))
                            m_g.FillPolygon(br, New PointF() {p, q1, q2})
                    End Select
                Next
            End Using
        End Sub
    End Class
End Namespace
