' Stand-in for the maker's library: the G2dVettore components the CAD stand-in reads (the geometry part owns the type).
Namespace OmniaIS
    Partial Public Class G2dVettore
        Public u As Double
        Public v As Double
    End Class
End Namespace
