' Stand-in for the maker's library: a rotation plus translation, as far as the CAD stand-in needs it (the geometry part owns the type).
Namespace OmniaIS
    Partial Public Class G2dTrasf
        Private m_rot As Double
        Private m_tx As Double
        Private m_ty As Double
        Public Sub New()
        End Sub
        Public Sub New(ByVal rot As Double, ByVal tx As Double, ByVal ty As Double)
            m_rot = rot : m_tx = tx : m_ty = ty
        End Sub
        ' Rotates p about the origin by the angle (radians) and then moves it.
        Public Function Trasforma(ByVal p As G2dPunto) As G2dPunto
            Dim c As Double = Math.Cos(m_rot), s As Double = Math.Sin(m_rot)
            Return New G2dPunto(c * p.x - s * p.y + m_tx, s * p.x + c * p.y + m_ty)
        End Function
    End Class
End Namespace
