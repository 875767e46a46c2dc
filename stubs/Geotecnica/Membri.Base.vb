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
