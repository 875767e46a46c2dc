' Stand-in for the maker's library (OmniaIS): type declarations written from the program's callers.
Namespace OmniaIS
    Public Partial Class G2d
        Public Enum Allineamento
            Centrato
            CentroDestra
            CentroSinistra
            SopraCentro
            SopraDestra
            SopraSinistra
            SottoCentro
        End Enum
    End Class
    Public Partial Class G2dCerchio
    End Class
    Public Partial Class G2dInsPunti
    End Class
    Public Partial Class G2dPoligono
    End Class
    Public Partial Class G2dPolilinea
    End Class
    Public Partial Structure G2dPunto
    End Structure
    Public Partial Class G2dRett
    End Class
    Public Partial Class G2dSegmento
    End Class
    Public Partial Class G2dTrasf
    End Class
    Public Partial Class G2dVettore
    End Class
    Public Partial Class G3dPolilinea
    End Class
    Public Partial Class G3dPunto
    End Class
    Public Partial Class G3dVettore
    End Class
    Public Partial Interface IG2dLinea
    End Interface
    Public Partial Class Mat
        Public Enum Segno
            Negativo
            Positivo
        End Enum
    End Class
    Public Partial Class MatCoordLim
    End Class
    Public Partial Class MatFunLineaSpezzata
    End Class
    Public Partial Class SDaTVector(Of T)
    End Class
    Public Partial Class SdaVetInteri
    End Class
    Public Partial Class SdcSestettoSol
    End Class
End Namespace
