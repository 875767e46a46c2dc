' Stand-in for the maker's library (OmniaIS.UMisConvenzioni): the user's unit conventions
' (g_dp.UnitaMisura). Each Tipologia of value (length, level, section size, force, moment, pressure,
' unit weight...) has a dimension and the unit the user sees it in; the conventions write internal
' values as text in that unit and give the unit index to the numeric fields.
Namespace OmniaIS

    Public Class UMisConvenzioni

        ''' <summary>Kinds of value that have a unit convention of their own.</summary>
        Public Enum Tipologia
            ConvenzionaleDiUtente = 0
            Lunghezza = 1
            Quota = 2
            LunghezzaS = 3
            LunghezzaSezione = 4
            Lunghezzamm = 5
            PaloCalibro = 6
            Diametro = 7
            PaloLunghezza = 8
            DimensioneLineare = 9
            misura = 10
            LunghezzaRidotta = 11
            Estensione_Lunghezza_SpessoreSezione = 12
            Gen = 13
            Generica3 = 14
            Forza = 15
            F = 16
            ConvenzionaleDiForza = 17
            Peso = 18
            PaloPeso = 19
            Momento = 20
            M = 21
            Coppia = 22
            ConvenzionaleDiCoppia = 23
            ForzaLunghezza = 24
            Pressione = 25
            GeoCoesione = 26
            TerrenoPRT = 27
            TensioneMPa = 28
            Densita = 29
            GeoPeso = 30
            TerrenoPesoSpecifico = 31
            AreaSpecifica = 32
            ForzaSpecifica = 33
            ModuloMatriceAree = 34
            ModuloMatriceAree1 = 35
        End Enum

        Private ReadOnly m_indice As New Dictionary(Of Tipologia, Integer)

        ''' <summary>The usual conventions: m for geometry, cm for sections, mm for bars, kN, kN·m, kN/m², MPa for stresses, kN/m³.</summary>
        Public Sub New()
            For Each t As Tipologia In [Enum].GetValues(GetType(Tipologia))
                m_indice(t) = IndicePredefinito(t)
            Next
        End Sub

        Private Shared Function IndicePredefinito(ByVal t As Tipologia) As Integer
            Select Case t
                Case Tipologia.LunghezzaS, Tipologia.LunghezzaSezione, Tipologia.PaloCalibro, Tipologia.Diametro,
                     Tipologia.Estensione_Lunghezza_SpessoreSezione, Tipologia.AreaSpecifica
                    Return 0 ' cm, cm²
                Case Tipologia.Lunghezzamm
                    Return 2 ' mm
                Case Tipologia.TensioneMPa
                    Return 2 ' MPa
                Case Else
                    Return 1 ' m, kN, kN·m, kN/m², kN/m³, m², m³
            End Select
        End Function

        ''' <summary>The dimension of a kind of value.</summary>
        Public Shared Function Dimensione(ByVal t As Tipologia) As UMis.Dimensione
            Select Case t
                Case Tipologia.Forza, Tipologia.F, Tipologia.ConvenzionaleDiForza, Tipologia.Peso, Tipologia.PaloPeso
                    Return UMis.Dimensione.Forza
                Case Tipologia.Momento, Tipologia.M, Tipologia.Coppia, Tipologia.ConvenzionaleDiCoppia, Tipologia.ForzaLunghezza
                    Return UMis.Dimensione.Coppia
                Case Tipologia.Pressione, Tipologia.GeoCoesione, Tipologia.TerrenoPRT, Tipologia.TensioneMPa, Tipologia.ForzaSpecifica
                    Return UMis.Dimensione.Pressione
                Case Tipologia.Densita, Tipologia.GeoPeso, Tipologia.TerrenoPesoSpecifico
                    Return UMis.Dimensione.PesoDiVolume
                Case Tipologia.AreaSpecifica, Tipologia.ModuloMatriceAree
                    Return UMis.Dimensione.Superficie
                Case Tipologia.ModuloMatriceAree1
                    Return UMis.Dimensione.Volume
                Case Else
                    Return UMis.Dimensione.Lunghezza
            End Select
        End Function

        ''' <summary>Index, in the unit list of the value's dimension, of the unit the user sees it in.</summary>
        Public Function IndiceTipologia(ByVal t As Tipologia) As Integer
            Dim i As Integer
            If m_indice.TryGetValue(t, i) Then Return i
            Return 0
        End Function

        ''' <summary>The acceleration unit of the project (seismic ag): multiples of g.</summary>
        Public ReadOnly Property IndiceSistemaAccelerazione As UMis.UnitaAccelerazione
            Get
                Return UMis.UnitaAccelerazione.Gg
            End Get
        End Property

        ''' <summary>The time unit of the project (nominal life): years.</summary>
        Public ReadOnly Property IndiceSistemaTempo As UMis.UnitaTempo
            Get
                Return UMis.UnitaTempo.anni
            End Get
        End Property

        Private Function Grandezza(ByVal t As Tipologia) As UMisGrandezza
            Return New UMisGrandezza(t.ToString(), Dimensione(t))
        End Function

        ''' <summary>An internal value written as a number in the user's unit (no symbol unless the options ask).</summary>
        Public Function TestoNumero(ByVal valore As Double, ByVal t As Tipologia, Optional ByVal opz As UMis.OpzTestoNumero = Nothing) As String
            Return Grandezza(t).TestoNumero(valore, IndiceTipologia(t), opz)
        End Function

        ''' <summary>An internal value written as number and unit symbol, e.g. "12.5 m".</summary>
        Public Function TestoMisura(ByVal valore As Double, ByVal t As Tipologia, Optional ByVal opz As UMis.OpzTesto = Nothing) As String
            If opz Is Nothing Then opz = UMis.OpzTesto.Predefinito
            Dim n As String = Grandezza(t).TestoNumero(valore, IndiceTipologia(t), opz.OpzioniNumero)
            Dim s As String = TestoSimbolo(t, opz.OpzioniSimbolo)
            If s = String.Empty OrElse n.EndsWith(s, StringComparison.Ordinal) Then Return n
            Return n & " " & s
        End Function

        ''' <summary>The symbol of the user's unit for a kind of value.</summary>
        Public Function TestoSimbolo(ByVal t As Tipologia, Optional ByVal opz As UMis.OpzTestoSimbolo = Nothing) As String
            Return Grandezza(t).Simbolo(IndiceTipologia(t))
        End Function

    End Class

End Namespace
