' Stand-in for the maker's library: the members of G3dPunto (a 3D point) that the geotechnical
' stand-in needs. Owned by the geometry part; merge there.
Namespace OmniaIS
    Partial Public Class G3dPunto
        Public x, y, z As Double
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            Me.x = x : Me.y = y : Me.z = z
        End Sub
    End Class
End Namespace
