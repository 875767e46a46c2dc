' Stand-in for the maker's library (OmniaIS): enums of the geometry and maths part (text alignment, sign).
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
    Public Partial Class Mat
        Public Enum Segno
            Negativo
            Positivo
        End Enum
    End Class
End Namespace
