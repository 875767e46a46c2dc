' Stand-in for the maker's library (OmniaIS): axis-aligned rectangle (bounds) with union, containment
' and transformation, and the 2D affine transformation (rotation about a point, inverse).
Namespace OmniaIS
    Public Structure G2dRett
        Private m_x0 As Double, m_y0 As Double, m_x1 As Double, m_y1 As Double

        Public Sub New(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double)
            m_x0 = Math.Min(x0, x1) : m_x1 = Math.Max(x0, x1)
            m_y0 = Math.Min(y0, y1) : m_y1 = Math.Max(y0, y1)
        End Sub
        Public Sub New(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto)
            Me.New(p0.x, p0.y, p1.x, p1.y)
        End Sub

        ''' <summary>The empty rectangle: it contains nothing and the first point included fills it.</summary>
        Public Shared ReadOnly Property Nullo As G2dRett
            Get
                Dim r As New G2dRett
                r.m_x0 = Double.PositiveInfinity : r.m_y0 = Double.PositiveInfinity
                r.m_x1 = Double.NegativeInfinity : r.m_y1 = Double.NegativeInfinity
                Return r
            End Get
        End Property
        Public ReadOnly Property Vuoto As Boolean
            Get
                Return Not (m_x0 <= m_x1 AndAlso m_y0 <= m_y1)
            End Get
        End Property

        Public ReadOnly Property MinX As Double
            Get
                Return m_x0
            End Get
        End Property
        Public ReadOnly Property MinY As Double
            Get
                Return m_y0
            End Get
        End Property
        Public ReadOnly Property MaxX As Double
            Get
                Return m_x1
            End Get
        End Property
        Public ReadOnly Property MaxY As Double
            Get
                Return m_y1
            End Get
        End Property
        Public Property PMin As G2dPunto
            Get
                Return New G2dPunto(m_x0, m_y0)
            End Get
            Set(ByVal value As G2dPunto)
                m_x0 = value.x : m_y0 = value.y
            End Set
        End Property
        Public Property PMax As G2dPunto
            Get
                Return New G2dPunto(m_x1, m_y1)
            End Get
            Set(ByVal value As G2dPunto)
                m_x1 = value.x : m_y1 = value.y
            End Set
        End Property
        Public ReadOnly Property PMed As G2dPunto
            Get
                Return New G2dPunto(0.5 * (m_x0 + m_x1), 0.5 * (m_y0 + m_y1))
            End Get
        End Property
        ''' <summary>Width (0 when empty).</summary>
        Public ReadOnly Property Base As Double
            Get
                Return If(Vuoto, 0.0, m_x1 - m_x0)
            End Get
        End Property
        ''' <summary>Height (0 when empty).</summary>
        Public ReadOnly Property Altezza As Double
            Get
                Return If(Vuoto, 0.0, m_y1 - m_y0)
            End Get
        End Property
        Public ReadOnly Property Diagonale As Double
            Get
                Return Math.Sqrt(Base * Base + Altezza * Altezza)
            End Get
        End Property
        ''' <summary>Corners counter-clockwise from the lower left: 0 (MinX, MinY), 1 (MaxX, MinY), 2 (MaxX, MaxY), 3 (MinX, MaxY).</summary>
        Public ReadOnly Property Vertice(ByVal i As Integer) As G2dPunto
            Get
                Select Case ((i Mod 4) + 4) Mod 4
                    Case 0 : Return New G2dPunto(m_x0, m_y0)
                    Case 1 : Return New G2dPunto(m_x1, m_y0)
                    Case 2 : Return New G2dPunto(m_x1, m_y1)
                    Case Else : Return New G2dPunto(m_x0, m_y1)
                End Select
            End Get
        End Property

        ''' <summary>Grows the rectangle to hold p (points with non-finite coordinates are ignored).</summary>
        Public Sub Includi(ByVal p As G2dPunto)
            If Double.IsNaN(p.x) OrElse Double.IsNaN(p.y) OrElse Double.IsInfinity(p.x) OrElse Double.IsInfinity(p.y) Then Return
            m_x0 = Math.Min(m_x0, p.x) : m_x1 = Math.Max(m_x1, p.x)
            m_y0 = Math.Min(m_y0, p.y) : m_y1 = Math.Max(m_y1, p.y)
        End Sub
        Public Sub Includi(ByVal x As Double, ByVal y As Double)
            Includi(New G2dPunto(x, y))
        End Sub
        ''' <summary>True when p lies inside or on the border.</summary>
        Public Function Contiene(ByVal p As G2dPunto) As Boolean
            Return p.x >= m_x0 AndAlso p.x <= m_x1 AndAlso p.y >= m_y0 AndAlso p.y <= m_y1
        End Function
        ''' <summary>Replaces the rectangle with the bounds of its transformed corners.</summary>
        Public Sub Trasforma(ByVal tr As G2dTrasf)
            If Vuoto OrElse tr Is Nothing Then Return
            Dim r As G2dRett = Nullo
            For i As Integer = 0 To 3
                r.Includi(tr.Trasforma(Vertice(i)))
            Next
            m_x0 = r.m_x0 : m_y0 = r.m_y0 : m_x1 = r.m_x1 : m_y1 = r.m_y1
        End Sub
        Public Overrides Function ToString() As String
            Return String.Format("[{0}; {1}]-[{2}; {3}]", m_x0, m_y0, m_x1, m_y1)
        End Function
    End Structure

    ''' <summary>Affine map x' = m11·x + m12·y + tx, y' = m21·x + m22·y + ty.</summary>
    Public Class G2dTrasf
        Friend m11 As Double = 1, m12 As Double = 0, m21 As Double = 0, m22 As Double = 1
        Friend tx As Double = 0, ty As Double = 0

        ''' <summary>The identity.</summary>
        Public Sub New()
        End Sub
        ''' <summary>Rotation by ang (radians, counter-clockwise) about the point (cx, cy).</summary>
        Public Sub New(ByVal ang As Double, ByVal cx As Double, ByVal cy As Double)
            Dim c As Double = Math.Cos(ang), s As Double = Math.Sin(ang)
            m11 = c : m12 = -s : m21 = s : m22 = c
            tx = cx - (c * cx - s * cy)
            ty = cy - (s * cx + c * cy)
        End Sub

        Public Function Trasforma(ByVal p As G2dPunto) As G2dPunto
            Return New G2dPunto(m11 * p.x + m12 * p.y + tx, m21 * p.x + m22 * p.y + ty)
        End Function
        ''' <summary>A length mapped by the transformation's scale (square root of the determinant).</summary>
        Public Function Trasforma(ByVal d As Double) As Double
            Return d * Math.Sqrt(Math.Abs(m11 * m22 - m12 * m21))
        End Function
        ''' <summary>Puts the inverse transformation in tr; False (tr untouched) when not invertible.</summary>
        Public Function Inversa(ByVal tr As G2dTrasf) As Boolean
            Dim det As Double = m11 * m22 - m12 * m21
            If tr Is Nothing OrElse det = 0 OrElse Double.IsNaN(det) Then Return False
            Dim a As Double = m22 / det, b As Double = -m12 / det
            Dim c As Double = -m21 / det, d As Double = m11 / det
            Dim ex As Double = -(a * tx + b * ty), ey As Double = -(c * tx + d * ty)
            tr.m11 = a : tr.m12 = b : tr.m21 = c : tr.m22 = d : tr.tx = ex : tr.ty = ey
            Return True
        End Function
    End Class
End Namespace
