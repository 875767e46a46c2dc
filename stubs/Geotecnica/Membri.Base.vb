' Stand-in for the maker's library: members that the program's classes override, implement or handle.
Namespace OmniaIS
Public Partial Interface IGeoPalo
ReadOnly Property Tipo() As Geo.ModEsecPalo
ReadOnly Property P0() As G3dPunto
ReadOnly Property P1() As G3dPunto
ReadOnly Property QnNum() As Integer
ReadOnly Property QnVal(ByVal i As Integer) As Double
ReadOnly Property Lunghezza() As Double
Function Diametro() As Double
Function QbDiametro() As Double
Function QsMatAttrito(ByVal s As MatCoordLim) As Geo.TipoMatAttrito
Function QscDiametro(ByVal s As MatCoordLim) As Double
Function QstDiametro(ByVal s As MatCoordLim) As Double
Function PlDiametro(ByVal s As MatCoordLim) As Double
ReadOnly Property QaacNum() As Integer
Function QaacZ(ByVal i As Integer) As Double
Function QaacDi(ByVal i As Integer) As Double
Function QaacDe(ByVal i As Integer) As Double
ReadOnly Property QaatNum() As Integer
Function QaatZ(ByVal i As Integer) As Double
Function QaatDi(ByVal i As Integer) As Double
Function QaatDe(ByVal i As Integer) As Double
Function Peso() As Double
End Interface
End Namespace
Namespace OmniaIS
Public Partial Interface IGeoStratigrafia
Function FluidoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoFluido
Function SondaggioVerticale(ByVal x As Double, ByVal y As Double) As IGeoSondaggioVerticale
Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double
Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double
Function TerrenoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoTerreno
End Interface
End Namespace
