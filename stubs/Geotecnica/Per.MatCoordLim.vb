' Stand-in for the maker's library: the members of MatCoordLim (a coordinate with the side it is
' taken from) that the geotechnical stand-in needs. Owned by the geometry part; merge there.
Namespace OmniaIS
    Partial Public Class MatCoordLim
        Public Enum TipoPosizione
            Intermedio = 0
            Alto
            Basso
        End Enum
        Public Coordinata As Double
        Public Posizione As TipoPosizione
        Public Sub New(ByVal c As Double, ByVal p As TipoPosizione)
            Coordinata = c : Posizione = p
        End Sub
    End Class
End Namespace
