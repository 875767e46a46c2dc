' Stand-in for the maker's library: the bounding-box members of G2dRett the CAD stand-in needs (the geometry part owns the type).
Namespace OmniaIS
    Partial Public Class G2dRett
        Private m_x0, m_y0, m_x1, m_y1 As Double
        Public Sub New(ByVal xmin As Double, ByVal ymin As Double, ByVal xmax As Double, ByVal ymax As Double)
            m_x0 = Math.Min(xmin, xmax) : m_x1 = Math.Max(xmin, xmax)
            m_y0 = Math.Min(ymin, ymax) : m_y1 = Math.Max(ymin, ymax)
        End Sub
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
        ' Widens the box so that it holds p.
        Public Sub Includi(ByVal p As G2dPunto)
            m_x0 = Math.Min(m_x0, p.x) : m_x1 = Math.Max(m_x1, p.x)
            m_y0 = Math.Min(m_y0, p.y) : m_y1 = Math.Max(m_y1, p.y)
        End Sub
    End Class
End Namespace
