' Stand-in for the maker's library (OmniaIS): the building code D.M. 17/01/2018 (NTC 2018). It keeps the
' structure of NTC 2008 (same enums, materials and tables, inherited so that both names mean the same
' types) and changes what the 2018 edition changed: default table values and ag given in m/s2.
Namespace OmniaIS

    Public Partial Class NorNTC17gen18
        Inherits NorNTC14gen08

        Private Const g As Double = 9.80665

        ''' <summary>Peak ground acceleration at the site amax = SS ST ag (7.11.3.3); ag and amax in m/s2.</summary>
        Public Shared Shadows Function AccelerazioneAmaxCap7p11(ByVal ct As CategoriaTopografica, ByVal cs As CategoriaSottosuolo,
                                                                ByVal f0 As Double, ByVal ag As Double) As Double
            Return CoefficienteSS(cs, f0, ag / g) * CoefficienteST(ct) * ag
        End Function

        Public Shared Shadows ReadOnly Property TabCap6p2pI As TabellaCap6p2pI
            Get
                Return New TabellaCap6p2pI(2018)
            End Get
        End Property
        Public Shared Shadows ReadOnly Property TabCap6p2pII As TabellaCap6p2pII
            Get
                Return New TabellaCap6p2pII(2018)
            End Get
        End Property
        Public Shared Shadows ReadOnly Property TabCap6p4pII As TabellaCap6p4pII
            Get
                Return New TabellaCap6p4pII(2018)
            End Get
        End Property
        Public Shared Shadows ReadOnly Property TabCap6p4pIV As TabellaCap6p4pIV
            Get
                Return New TabellaCap6p4pIV(2018)
            End Get
        End Property
        Public Shared Shadows ReadOnly Property TabCap6p4pVI As TabellaCap6p4pVI
            Get
                Return New TabellaCap6p4pVI(2018)
            End Get
        End Property
        Public Shared Shadows ReadOnly Property TabCap6p6pI As TabellaCap6p6pI
            Get
                Return New TabellaCap6p6pI(2018)
            End Get
        End Property
        Public Shared Shadows ReadOnly Property TabCap6p6pIII As TabellaCap6p6pIII
            Get
                Return New TabellaCap6p6pIII(2018)
            End Get
        End Property
    End Class

End Namespace
