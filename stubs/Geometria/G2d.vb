' Stand-in for the maker's library (OmniaIS): shared 2D geometry helpers (circle and ring section
' properties, distances, mid points, side of a line, bisector offsets, arcs, segment intersection)
' and the text-box margins.
Namespace OmniaIS
    Public Partial Class G2d
        Private Const EPS As Double = 0.000000001

        Public Enum Forma
            Rettangolo
            Cerchio
        End Enum

        ''' <summary>Margins of a text box: left, right, top, bottom.</summary>
        Public Structure MarginiRett
            Public Sinistro As Double
            Public Destro As Double
            Public Superiore As Double
            Public Inferiore As Double
            Public Shared ReadOnly Property Zero As MarginiRett
                Get
                    Return New MarginiRett()
                End Get
            End Property
            ''' <summary>Same margin on left and right (orizz) and on top and bottom (vert).</summary>
            Public Shared Function ACoppie(ByVal orizz As Double, ByVal vert As Double) As MarginiRett
                Dim m As New MarginiRett
                m.Sinistro = orizz : m.Destro = orizz
                m.Superiore = vert : m.Inferiore = vert
                Return m
            End Function
        End Structure

#Region "Sezioni circolari"
        ''' <summary>Area of a circle of diameter d.</summary>
        Public Shared Function AreaCerchio(ByVal d As Double) As Double
            Return Math.PI * d * d / 4.0
        End Function
        ''' <summary>Area of the ring between diameters d1 and d2 (either order).</summary>
        Public Shared Function AreaCorona(ByVal d1 As Double, ByVal d2 As Double) As Double
            Return Math.Abs(AreaCerchio(d2) - AreaCerchio(d1))
        End Function
        ''' <summary>Second moment of area of a circle of diameter d about a diameter.</summary>
        Public Shared Function MomJCerchio(ByVal d As Double) As Double
            Return Math.PI * d ^ 4 / 64.0
        End Function
        ''' <summary>Second moment of area of a ring (diameters d1, d2) about a diameter.</summary>
        Public Shared Function MomJCorona(ByVal d1 As Double, ByVal d2 As Double) As Double
            Return Math.Abs(MomJCerchio(d2) - MomJCerchio(d1))
        End Function
        ''' <summary>Polar moment of a circle of diameter d.</summary>
        Public Shared Function MomJpCerchio(ByVal d As Double) As Double
            Return Math.PI * d ^ 4 / 32.0
        End Function
#End Region

#Region "Punti e distanze"
        Public Shared Function DistanzaPuntoPunto(ByVal p As G2dPunto, ByVal q As G2dPunto) As Double
            Return Math.Sqrt(DistanzaPuntoPunto2(p, q))
        End Function
        ''' <summary>Squared distance.</summary>
        Public Shared Function DistanzaPuntoPunto2(ByVal p As G2dPunto, ByVal q As G2dPunto) As Double
            Dim dx As Double = q.x - p.x, dy As Double = q.y - p.y
            Return dx * dx + dy * dy
        End Function
        ''' <summary>Squared distance of p from the segment a-b.</summary>
        Public Shared Function DistanzaPuntoSegmento2(ByVal p As G2dPunto, ByVal a As G2dPunto, ByVal b As G2dPunto) As Double
            Dim dx As Double = b.x - a.x, dy As Double = b.y - a.y
            Dim l2 As Double = dx * dx + dy * dy
            If l2 <= 0 Then Return DistanzaPuntoPunto2(p, a)
            Dim t As Double = ((p.x - a.x) * dx + (p.y - a.y) * dy) / l2
            If t < 0 Then t = 0
            If t > 1 Then t = 1
            Return DistanzaPuntoPunto2(p, New G2dPunto(a.x + t * dx, a.y + t * dy))
        End Function
        ''' <summary>The point at fraction t of the way from p0 to p1 (0.5 = mid point).</summary>
        Public Shared Function PuntoMedio(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, Optional ByVal t As Double = 0.5) As G2dPunto
            Return New G2dPunto(p0.x + t * (p1.x - p0.x), p0.y + t * (p1.y - p0.y))
        End Function
        ''' <summary>+1 when p lies left of the line a→b, -1 when right, 0 when on it.</summary>
        Public Shared Function PosizionePuntoRetta(ByVal a As G2dPunto, ByVal b As G2dPunto, ByVal p As G2dPunto) As Integer
            Dim cr As Double = (b.x - a.x) * (p.y - a.y) - (b.y - a.y) * (p.x - a.x)
            Dim scala As Double = DistanzaPuntoPunto(a, b) * DistanzaPuntoPunto(a, p)
            If Math.Abs(cr) <= EPS * scala Then Return 0
            Return If(cr > 0, 1, -1)
        End Function
        ''' <summary>
        ''' Point on the bisector of the corner p0-p1-p2 lying at distance d from both side lines.
        ''' interno True takes it inside the corner angle, False on the opposite side. For a straight
        ''' corner the inside is on the right of p0→p2.
        ''' </summary>
        Public Shared Function PuntoBisettrice(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal p2 As G2dPunto, ByVal d As Double, ByVal interno As Boolean) As G2dPunto
            Dim a As New G2dVettore(p1, p0) : a.Versore()
            Dim b As New G2dVettore(p1, p2) : b.Versore()
            Dim w As G2dVettore = a + b
            Dim sinmezzo As Double
            If w.Modulo <= EPS Then
                ' Straight corner: the bisector is the normal, sin(90°) = 1.
                w = b.Ruotato270a()
                sinmezzo = 1.0
            Else
                Dim cosang As Double = Math.Max(-1.0, Math.Min(1.0, a.u * b.u + a.v * b.v))
                sinmezzo = Math.Sqrt((1.0 - cosang) / 2.0)
                w.Versore()
            End If
            If sinmezzo < 0.001 Then sinmezzo = 0.001
            If Not interno Then w = -w
            Return p1 + w * (d / sinmezzo)
        End Function
#End Region

#Region "Archi e intersezioni"
        ''' <summary>
        ''' Centre of the arc of radius |r| through p1 and p2: on the left of p1→p2 for r &gt; 0, on
        ''' the right for r &lt; 0. False when the points coincide or are farther apart than 2|r|.
        ''' </summary>
        Public Shared Function CentroArco2PtR(ByVal p1 As G2dPunto, ByVal p2 As G2dPunto, ByVal r As Double, ByRef cen As G2dPunto) As Boolean
            Dim c As Double = DistanzaPuntoPunto(p1, p2)
            If c <= EPS OrElse Math.Abs(r) <= EPS Then Return False
            Dim h2 As Double = r * r - c * c / 4.0
            If h2 < -EPS * r * r Then Return False
            Dim h As Double = Math.Sqrt(Math.Max(0.0, h2))
            Dim n As New G2dVettore(-(p2.y - p1.y) / c, (p2.x - p1.x) / c)   ' left normal
            If r < 0 Then n = -n
            cen = PuntoMedio(p1, p2) + n * h
            Return True
        End Function
        ''' <summary>
        ''' Points on the arc of centre cen running counter-clockwise from pa to pb, ends included.
        ''' Adjacent points subtend at most the angle whose cosine is cosmin; at most nmax points.
        ''' </summary>
        Public Shared Function PuntiSuArco(ByVal cen As G2dPunto, ByVal pa As G2dPunto, ByVal pb As G2dPunto, ByVal cosmin As Double, ByVal nmax As Integer) As G2dPunto()
            Dim r As Double = DistanzaPuntoPunto(cen, pa)
            If r <= EPS OrElse nmax < 2 Then Return New G2dPunto() {}
            Dim ta As Double = Math.Atan2(pa.y - cen.y, pa.x - cen.x)
            Dim tb As Double = Math.Atan2(pb.y - cen.y, pb.x - cen.x)
            Dim sweep As Double = tb - ta
            While sweep <= 0 : sweep += 2 * Math.PI : End While
            While sweep > 2 * Math.PI : sweep -= 2 * Math.PI : End While
            Dim passo As Double = If(cosmin > -1 AndAlso cosmin < 1, Math.Acos(cosmin), Math.PI / 18)
            Dim n As Integer = CInt(Math.Ceiling(sweep / passo - EPS))
            If n < 1 Then n = 1
            If n > nmax - 1 Then n = nmax - 1
            Dim pts(n) As G2dPunto
            For k As Integer = 0 To n
                Dim t As Double = ta + sweep * k / n
                pts(k) = New G2dPunto(cen.x + r * Math.Cos(t), cen.y + r * Math.Sin(t))
            Next
            pts(0) = pa : pts(n) = pb
            Return pts
        End Function
        ''' <summary>
        ''' Intersection of segments a0-a1 and b0-b1. Returns 0 (none), 1 (one point, in pi0) or 2
        ''' (collinear overlap from pi0 to pi1).
        ''' </summary>
        Public Shared Function IntersecaSegmenti(ByVal a0 As G2dPunto, ByVal a1 As G2dPunto, ByVal b0 As G2dPunto, ByVal b1 As G2dPunto, ByRef pi0 As G2dPunto, ByRef pi1 As G2dPunto) As Integer
            Dim d1 As New G2dVettore(a0, a1), d2 As New G2dVettore(a0, b0), d3 As New G2dVettore(b0, b1)
            Dim l1 As Double = d1.Modulo, l3 As Double = d3.Modulo
            Dim den As Double = d1.u * d3.v - d1.v * d3.u
            Dim tol As Double = EPS * Math.Max(1.0, Math.Max(l1, l3))
            If Math.Abs(den) > EPS * Math.Max(l1 * l3, EPS) Then
                Dim t As Double = (d2.u * d3.v - d2.v * d3.u) / den
                Dim s As Double = (d2.u * d1.v - d2.v * d1.u) / den
                Dim tt As Double = If(l1 > 0, tol / l1, 0), ts As Double = If(l3 > 0, tol / l3, 0)
                If t < -tt OrElse t > 1 + tt OrElse s < -ts OrElse s > 1 + ts Then Return 0
                pi0 = New G2dPunto(a0.x + t * d1.u, a0.y + t * d1.v)
                Return 1
            End If
            ' Parallel: only collinear segments can meet.
            If l1 <= EPS Then
                If DistanzaPuntoSegmento2(a0, b0, b1) <= tol * tol Then pi0 = a0 : Return 1
                Return 0
            End If
            If Math.Abs(d2.u * d1.v - d2.v * d1.u) / l1 > tol Then Return 0
            Dim tb0 As Double = (d2.u * d1.u + d2.v * d1.v) / (l1 * l1)
            Dim tb1 As Double = ((b1.x - a0.x) * d1.u + (b1.y - a0.y) * d1.v) / (l1 * l1)
            Dim t0 As Double = Math.Max(0.0, Math.Min(tb0, tb1))
            Dim t1 As Double = Math.Min(1.0, Math.Max(tb0, tb1))
            If t1 < t0 - tol / l1 Then Return 0
            pi0 = New G2dPunto(a0.x + t0 * d1.u, a0.y + t0 * d1.v)
            If (t1 - t0) * l1 <= tol Then Return 1
            pi1 = New G2dPunto(a0.x + t1 * d1.u, a0.y + t1 * d1.v)
            Return 2
        End Function
#End Region
    End Class
End Namespace
