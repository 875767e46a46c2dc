' Stand-in for the maker's library: the few G2dPunto members the CAD stand-in needs (the geometry part owns the type).
Namespace OmniaIS
    Partial Public Structure G2dPunto
        Public x As Double
        Public y As Double
        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.x = x
            Me.y = y
        End Sub
    End Structure
End Namespace
