' Stand-in for the maker's library (OmniaIS): 2D lines (segment, circle, open polyline), the line
' interface the CAD elements intersect with, and a set of points.
Namespace OmniaIS
    ''' <summary>A 2D line the CAD elements can be intersected with.</summary>
    Public Interface IG2dLinea
    End Interface

    ''' <summary>A set of 2D points (intersection results).</summary>
    Public Class G2dInsPunti
        Inherits List(Of G2dPunto)
    End Class

    Public Class G2dSegmento
        Implements IG2dLinea
        Public p0 As G2dPunto
        Public p1 As G2dPunto

        Public Sub New()
        End Sub
        Public Sub New(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto)
            Me.p0 = p0 : Me.p1 = p1
        End Sub
        Public Sub New(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double)
            p0 = New G2dPunto(x0, y0) : p1 = New G2dPunto(x1, y1)
        End Sub
        ''' <summary>Rotates in place by ang (radians, counter-clockwise) about (cx, cy).</summary>
        Public Sub Ruota(ByVal ang As Double, ByVal cx As Double, ByVal cy As Double)
            Dim tr As New G2dTrasf(ang, cx, cy)
            p0 = tr.Trasforma(p0) : p1 = tr.Trasforma(p1)
        End Sub
    End Class

    Public Class G2dCerchio
        Implements IG2dLinea
        Private m_c As G2dPunto
        Private m_d As Double

        Public Sub New()
        End Sub
        ''' <summary>Circle of centre c and diameter d.</summary>
        Public Sub New(ByVal c As G2dPunto, ByVal d As Double)
            m_c = c : m_d = d
        End Sub
        Public Sub New(ByVal xc As Double, ByVal yc As Double, ByVal d As Double)
            Me.New(New G2dPunto(xc, yc), d)
        End Sub
        Public Property Centro As G2dPunto
            Get
                Return m_c
            End Get
            Set(ByVal value As G2dPunto)
                m_c = value
            End Set
        End Property
        Public Property Diametro As Double
            Get
                Return m_d
            End Get
            Set(ByVal value As Double)
                m_d = value
            End Set
        End Property
        Public Property Raggio As Double
            Get
                Return 0.5 * m_d
            End Get
            Set(ByVal value As Double)
                m_d = 2 * value
            End Set
        End Property
        ''' <summary>The square that holds the circle.</summary>
        Public Function Limiti() As G2dRett
            Dim r As Double = Math.Abs(0.5 * m_d)
            Return New G2dRett(m_c.x - r, m_c.y - r, m_c.x + r, m_c.y + r)
        End Function
    End Class

    ''' <summary>The vertex list of a 2D or 3D polyline or polygon (vertex type T).</summary>
    Public MustInherit Class GVertici(Of T As Structure)
        Protected m_v As New List(Of T)

        Protected Sub New()
        End Sub
        ''' <summary>n vertices, all at the origin until set.</summary>
        Protected Sub New(ByVal n As Integer)
            For i As Integer = 1 To n
                m_v.Add(New T)
            Next
        End Sub
        Public Property Vertice(ByVal i As Integer) As T
            Get
                Return m_v(i)
            End Get
            Set(ByVal value As T)
                m_v(i) = value
            End Set
        End Property
        Public ReadOnly Property NumVertici As Integer
            Get
                Return m_v.Count
            End Get
        End Property
        Public Sub Aggiungi(ByVal p As T)
            m_v.Add(p)
        End Sub
        ''' <summary>Removes the last vertex.</summary>
        Public Sub Rimuovi()
            If m_v.Count > 0 Then m_v.RemoveAt(m_v.Count - 1)
        End Sub
    End Class

    ''' <summary>An open 2D polyline.</summary>
    Public Class G2dPolilinea
        Inherits GVertici(Of G2dPunto)
        Implements IG2dLinea

        Public Sub New()
        End Sub
        ''' <summary>A polyline of n vertices, all at the origin until set.</summary>
        Public Sub New(ByVal n As Integer)
            MyBase.New(n)
        End Sub
        Public Overloads Sub Aggiungi(ByVal x As Double, ByVal y As Double)
            m_v.Add(New G2dPunto(x, y))
        End Sub
    End Class
End Namespace
