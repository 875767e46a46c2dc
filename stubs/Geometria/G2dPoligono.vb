' Stand-in for the maker's library (OmniaIS): closed 2D polygon (area, centroid, perimeter, bounds,
' offset, rotation, simplicity test, orientation, convex hull, chaining of segments into outlines).
Namespace OmniaIS
    Public Class G2dPoligono
        Inherits GVertici(Of G2dPunto)
        Private Const EPS As Double = 0.000000001

        Public Sub New()
        End Sub
        ''' <summary>A polygon of n vertices, all at the origin until set.</summary>
        Public Sub New(ByVal n As Integer)
            MyBase.New(n)
        End Sub

        Public Overloads Sub Aggiungi(ByVal x As Double, ByVal y As Double)
            m_v.Add(New G2dPunto(x, y))
        End Sub
        Public Function Clone() As G2dPoligono
            Dim p As New G2dPoligono
            p.m_v.AddRange(m_v)
            Return p
        End Function

#Region "Misure"
        ''' <summary>Shoelace area: positive when the vertices run counter-clockwise.</summary>
        Private Function AreaConSegno() As Double
            Dim a As Double = 0
            Dim n As Integer = m_v.Count
            For i As Integer = 0 To n - 1
                Dim p As G2dPunto = m_v(i), q As G2dPunto = m_v((i + 1) Mod n)
                a += p.x * q.y - q.x * p.y
            Next
            Return 0.5 * a
        End Function
        Public Function Area() As Double
            Return Math.Abs(AreaConSegno())
        End Function
        ''' <summary>Area centroid (the mean of the vertices when the area is nil).</summary>
        Public Function Baricentro() As G2dPunto
            Dim n As Integer = m_v.Count
            If n = 0 Then Return G2dPunto.Zero
            Dim a As Double = AreaConSegno()
            If Math.Abs(a) <= EPS * Math.Max(1.0, Limiti().Diagonale ^ 2) Then
                Dim sx As Double = 0, sy As Double = 0
                For Each p As G2dPunto In m_v
                    sx += p.x : sy += p.y
                Next
                Return New G2dPunto(sx / n, sy / n)
            End If
            Dim cx As Double = 0, cy As Double = 0
            For i As Integer = 0 To n - 1
                Dim p As G2dPunto = m_v(i), q As G2dPunto = m_v((i + 1) Mod n)
                Dim f As Double = p.x * q.y - q.x * p.y
                cx += (p.x + q.x) * f : cy += (p.y + q.y) * f
            Next
            Return New G2dPunto(cx / (6 * a), cy / (6 * a))
        End Function
        Public Function Perimetro() As Double
            Dim l As Double = 0
            Dim n As Integer = m_v.Count
            If n < 2 Then Return 0
            For i As Integer = 0 To n - 1
                l += G2d.DistanzaPuntoPunto(m_v(i), m_v((i + 1) Mod n))
            Next
            Return l
        End Function
        ''' <summary>
        ''' Length of the part of the line through p with direction dir that lies inside the polygon
        ''' (sum of the chords).
        ''' </summary>
        Public Function Larghezza(ByVal p As G2dPunto, ByVal dir As G2dVettore) As Double
            Dim n As Integer = m_v.Count
            If n < 3 OrElse dir.Modulo <= 0 Then Return 0
            dir.Versore()
            Dim ts As New List(Of Double)
            For i As Integer = 0 To n - 1
                Dim a As G2dPunto = m_v(i), b As G2dPunto = m_v((i + 1) Mod n)
                ' Signed distances of the ends from the line; a vertex on the line counts as above it.
                Dim da As Double = dir.u * (a.y - p.y) - dir.v * (a.x - p.x)
                Dim db As Double = dir.u * (b.y - p.y) - dir.v * (b.x - p.x)
                If (da >= 0) <> (db >= 0) Then
                    Dim f As Double = da / (da - db)
                    Dim q As New G2dPunto(a.x + f * (b.x - a.x), a.y + f * (b.y - a.y))
                    ts.Add((q.x - p.x) * dir.u + (q.y - p.y) * dir.v)
                End If
            Next
            ts.Sort()
            Dim l As Double = 0
            For k As Integer = 0 To ts.Count - 2 Step 2
                l += ts(k + 1) - ts(k)
            Next
            Return l
        End Function
        Public Function Limiti() As G2dRett
            Dim r As G2dRett = G2dRett.Nullo
            For Each p As G2dPunto In m_v
                r.Includi(p)
            Next
            Return r
        End Function
#End Region

#Region "Trasformazioni"
        Public Sub Trasla(ByVal v As G2dVettore)
            For i As Integer = 0 To m_v.Count - 1
                m_v(i) = m_v(i) + v
            Next
        End Sub
        ''' <summary>Rotates in place by ang (radians, counter-clockwise) about (cx, cy).</summary>
        Public Sub Ruota(ByVal ang As Double, ByVal cx As Double, ByVal cy As Double)
            Dim tr As New G2dTrasf(ang, cx, cy)
            For i As Integer = 0 To m_v.Count - 1
                m_v(i) = tr.Trasforma(m_v(i))
            Next
        End Sub
        ''' <summary>
        ''' The polygon offset by d: each side moves parallel to itself by d, inwards when interno is
        ''' True, outwards otherwise; the new vertices are where the moved sides meet.
        ''' </summary>
        Public Function Trasportato(ByVal d As Double, ByVal interno As Boolean) As G2dPoligono
            Dim v As New List(Of G2dPunto)
            For Each p As G2dPunto In m_v
                If v.Count = 0 OrElse G2d.DistanzaPuntoPunto2(v(v.Count - 1), p) > EPS * EPS Then v.Add(p)
            Next
            If v.Count > 1 AndAlso G2d.DistanzaPuntoPunto2(v(0), v(v.Count - 1)) <= EPS * EPS Then v.RemoveAt(v.Count - 1)
            Dim res As New G2dPoligono
            Dim n As Integer = v.Count
            If n < 3 Then
                res.m_v.AddRange(v)
                Return res
            End If
            ' The left normal points inside a counter-clockwise outline.
            Dim verso As Double = If(AreaConSegno() >= 0, 1.0, -1.0) * If(interno, 1.0, -1.0)
            Dim nrm(n - 1) As G2dVettore
            For i As Integer = 0 To n - 1
                Dim e As New G2dVettore(v(i), v((i + 1) Mod n)) : e.Versore()
                nrm(i) = e.Ruotato90a() * verso
            Next
            For j As Integer = 0 To n - 1
                Dim na As G2dVettore = nrm((j + n - 1) Mod n), nb As G2dVettore = nrm(j)
                Dim den As Double = 1.0 + na.u * nb.u + na.v * nb.v
                If den <= 0.000001 Then
                    res.m_v.Add(v(j) + na * d)
                Else
                    res.m_v.Add(v(j) + (na + nb) * (d / den))
                End If
            Next
            Return res
        End Function
#End Region

#Region "Forma e orientamento"
        ''' <summary>
        ''' True for a simple polygon: at least three vertices, a non-zero area, no zero-length side
        ''' and no two sides crossing or touching except adjacent sides at their shared vertex.
        ''' </summary>
        Public Function Semplice() As Boolean
            Dim n As Integer = m_v.Count
            If n < 3 Then Return False
            Dim scala As Double = Math.Max(1.0, Limiti().Diagonale)
            If Area() <= EPS * scala * scala Then Return False
            Dim q0 As G2dPunto, q1 As G2dPunto
            For i As Integer = 0 To n - 1
                Dim a0 As G2dPunto = m_v(i), a1 As G2dPunto = m_v((i + 1) Mod n)
                If G2d.DistanzaPuntoPunto(a0, a1) <= EPS * scala Then Return False
                For j As Integer = i + 1 To n - 1
                    Dim b0 As G2dPunto = m_v(j), b1 As G2dPunto = m_v((j + 1) Mod n)
                    Dim k As Integer = G2d.IntersecaSegmenti(a0, a1, b0, b1, q0, q1)
                    Dim adiacenti As Boolean = (j = i + 1) OrElse (i = 0 AndAlso j = n - 1)
                    If adiacenti Then
                        If k = 2 Then Return False
                    ElseIf k <> 0 Then
                        Return False
                    End If
                Next
            Next
            Return True
        End Function
        ''' <summary>True when the vertices run counter-clockwise; setting it reverses them if needed.</summary>
        Public Property Antiorario As Boolean
            Get
                Return AreaConSegno() > 0
            End Get
            Set(ByVal value As Boolean)
                If m_v.Count > 2 AndAlso (AreaConSegno() > 0) <> value Then m_v.Reverse()
            End Set
        End Property
        ''' <summary>Removes repeated vertices and vertices lying on the line of their neighbours.</summary>
        Public Sub EliminaVerticiAllineati()
            Dim cambiato As Boolean = True
            While cambiato AndAlso m_v.Count > 2
                cambiato = False
                Dim n As Integer = m_v.Count
                For i As Integer = 0 To n - 1
                    Dim p0 As G2dPunto = m_v((i + n - 1) Mod n), p1 As G2dPunto = m_v(i), p2 As G2dPunto = m_v((i + 1) Mod n)
                    Dim e1 As New G2dVettore(p0, p1), e2 As New G2dVettore(p1, p2)
                    Dim cr As Double = e1.u * e2.v - e1.v * e2.u
                    If Math.Abs(cr) <= EPS * Math.Max(EPS, e1.Modulo * e2.Modulo) Then
                        m_v.RemoveAt(i)
                        cambiato = True
                        Exit For
                    End If
                Next
            End While
        End Sub
        ''' <summary>Index of the top vertex (the leftmost among equally high ones); -1 when empty.</summary>
        Public Function VerticeSupSin() As Integer
            Dim ib As Integer = -1
            For i As Integer = 0 To m_v.Count - 1
                If ib < 0 Then
                    ib = i
                Else
                    Dim p As G2dPunto = m_v(i), b As G2dPunto = m_v(ib)
                    If p.y > b.y + EPS OrElse (Math.Abs(p.y - b.y) <= EPS AndAlso p.x < b.x) Then ib = i
                End If
            Next
            Return ib
        End Function
        ''' <summary>Renumbers the vertices so that vertex i becomes vertex 0, keeping their order.</summary>
        Public Sub CambiaIndiceIniziale(ByVal i As Integer)
            Dim n As Integer = m_v.Count
            If n = 0 OrElse i <= 0 OrElse i >= n Then Return
            Dim nv As New List(Of G2dPunto)
            For k As Integer = 0 To n - 1
                nv.Add(m_v((i + k) Mod n))
            Next
            m_v = nv
        End Sub
#End Region

#Region "Costruzioni"
        ''' <summary>Regular polygon of n vertices centred at c, with its first vertex at p, counter-clockwise.</summary>
        Public Shared Function RegolareInscritto(ByVal n As Integer, ByVal c As G2dPunto, ByVal p As G2dPunto) As G2dPoligono
            Dim pol As New G2dPoligono
            Dim r As Double = G2d.DistanzaPuntoPunto(c, p)
            Dim a0 As Double = Math.Atan2(p.y - c.y, p.x - c.x)
            For k As Integer = 0 To n - 1
                Dim a As Double = a0 + 2 * Math.PI * k / n
                pol.m_v.Add(New G2dPunto(c.x + r * Math.Cos(a), c.y + r * Math.Sin(a)))
            Next
            If n > 0 Then pol.m_v(0) = p
            Return pol
        End Function
        ''' <summary>
        ''' Convex hull of the points (monotone chain), running counter-clockwise when antiorario is
        ''' True and clockwise otherwise; points lying on the hull sides are left out.
        ''' </summary>
        Public Shared Function ConvessoCircoscritto(ByVal punti As IEnumerable(Of G2dPunto), ByVal antiorario As Boolean) As G2dPoligono
            Dim pol As New G2dPoligono
            If punti Is Nothing Then Return pol
            Dim pts As List(Of G2dPunto) = punti.Distinct().OrderBy(Function(q) q.x).ThenBy(Function(q) q.y).ToList()
            If pts.Count < 3 Then
                pol.m_v.AddRange(pts)
                Return pol
            End If
            Dim scarta = Function(o As G2dPunto, a As G2dPunto, b As G2dPunto) As Boolean
                             Dim cr As Double = (a.x - o.x) * (b.y - o.y) - (a.y - o.y) * (b.x - o.x)
                             Dim tol As Double = EPS * G2d.DistanzaPuntoPunto(o, a) * G2d.DistanzaPuntoPunto(o, b)
                             Return cr <= tol
                         End Function
            Dim h As New List(Of G2dPunto)
            For Each p As G2dPunto In pts
                While h.Count >= 2 AndAlso scarta(h(h.Count - 2), h(h.Count - 1), p)
                    h.RemoveAt(h.Count - 1)
                End While
                h.Add(p)
            Next
            Dim basso As Integer = h.Count + 1
            For i As Integer = pts.Count - 2 To 0 Step -1
                Dim p As G2dPunto = pts(i)
                While h.Count >= basso AndAlso scarta(h(h.Count - 2), h(h.Count - 1), p)
                    h.RemoveAt(h.Count - 1)
                End While
                h.Add(p)
            Next
            h.RemoveAt(h.Count - 1)
            If Not antiorario Then h.Reverse()
            pol.m_v.AddRange(h)
            Return pol
        End Function
        ''' <summary>
        ''' Chains segments whose ends meet within tol into closed outlines; chains that do not
        ''' close are dropped.
        ''' </summary>
        Public Shared Function SegmentiConnessi(ByVal segmenti As IEnumerable(Of G2dSegmento), ByVal tol As Double) As G2dPoligono()
            Dim ris As New List(Of G2dPoligono)
            If segmenti Is Nothing Then Return ris.ToArray()
            Dim segs As List(Of G2dSegmento) = segmenti.Where(Function(s) s IsNot Nothing AndAlso G2d.DistanzaPuntoPunto(s.p0, s.p1) > tol).ToList()
            Dim usato(segs.Count - 1) As Boolean
            Dim t2 As Double = tol * tol
            For i As Integer = 0 To segs.Count - 1
                If usato(i) Then Continue For
                usato(i) = True
                Dim catena As New List(Of Integer) From {i}
                Dim vert As New List(Of G2dPunto) From {segs(i).p0}
                Dim inizio As G2dPunto = segs(i).p0, cur As G2dPunto = segs(i).p1
                Dim chiuso As Boolean = False
                Do
                    If G2d.DistanzaPuntoPunto2(cur, inizio) <= t2 Then chiuso = True : Exit Do
                    vert.Add(cur)
                    Dim trovato As Integer = -1
                    For j As Integer = 0 To segs.Count - 1
                        If usato(j) Then Continue For
                        If G2d.DistanzaPuntoPunto2(segs(j).p0, cur) <= t2 Then
                            trovato = j : cur = segs(j).p1 : Exit For
                        ElseIf G2d.DistanzaPuntoPunto2(segs(j).p1, cur) <= t2 Then
                            trovato = j : cur = segs(j).p0 : Exit For
                        End If
                    Next
                    If trovato < 0 Then Exit Do
                    usato(trovato) = True
                    catena.Add(trovato)
                Loop
                If chiuso AndAlso vert.Count >= 3 Then
                    Dim pol As New G2dPoligono
                    pol.m_v.AddRange(vert)
                    ris.Add(pol)
                Else
                    ' The segments of an open chain are left free for other chains.
                    For Each k As Integer In catena
                        If k <> i Then usato(k) = False
                    Next
                End If
            Next
            Return ris.ToArray()
        End Function
#End Region
    End Class
End Namespace
