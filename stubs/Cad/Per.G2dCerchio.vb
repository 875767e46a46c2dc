' Stand-in for the maker's library: centre and size of G2dCerchio, and the ends of G2dSegmento, as the CAD stand-in needs them (the geometry part owns the types).
Namespace OmniaIS
    Partial Public Class G2dCerchio
        Public Centro As G2dPunto
        Public Raggio As Double
        ' Centre x, y and diameter, as DXFLeggiTavola builds its circles.
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal diametro As Double)
            Centro = New G2dPunto(x, y)
            Raggio = 0.5 * diametro
        End Sub
        Public ReadOnly Property Diametro As Double
            Get
                Return 2 * Raggio
            End Get
        End Property
    End Class
    Partial Public Class G2dSegmento
        Public p0 As G2dPunto
        Public p1 As G2dPunto
        Public Sub New(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto)
            Me.p0 = p0 : Me.p1 = p1
        End Sub
    End Class
    Partial Public Class G2d
        ' Free space kept inside a text box, on each side.
        Public Structure MarginiRett
            Public Sinistro As Double
            Public Destro As Double
            Public Superiore As Double
            Public Inferiore As Double
        End Structure
    End Class
End Namespace
