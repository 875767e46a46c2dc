' Stand-in for the maker's library: the members of SdcSestettoSol (six internal forces) that the
' frame solver returns. Owned by the geometry part; merge there.
Namespace OmniaIS
    Partial Public Class SdcSestettoSol
        Public NorX, NorY, NorZ, MomX, MomY, MomZ As Double
        Public Sub New(ByVal nx As Double, ByVal ny As Double, ByVal nz As Double, ByVal mx As Double, ByVal my As Double, ByVal mz As Double)
            NorX = nx : NorY = ny : NorZ = nz : MomX = mx : MomY = my : MomZ = mz
        End Sub
    End Class
End Namespace
