' Stand-in for the maker's library: the G3dPunto and SdcSestettoSol members the 3D-model reader (p_leggi3D) fills (the geometry part owns the types).
Namespace OmniaIS
    Partial Public Class G3dPunto
        Public x As Double
        Public y As Double
        Public z As Double
        Public Sub New()
        End Sub
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            Me.x = x : Me.y = y : Me.z = z
        End Sub
    End Class
    Partial Public Class SdcSestettoSol
        Public NorX, NorY, NorZ, MomX, MomY, MomZ As Double
        Public Sub New()
        End Sub
        Public Sub New(ByVal nx As Double, ByVal ny As Double, ByVal nz As Double, ByVal mx As Double, ByVal my As Double, ByVal mz As Double)
            NorX = nx : NorY = ny : NorZ = nz : MomX = mx : MomY = my : MomZ = mz
        End Sub
    End Class
End Namespace
