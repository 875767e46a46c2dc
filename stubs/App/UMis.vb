' Stand-in for the maker's library (OmniaIS.UMis): physical dimensions, their units (symbol and size
' in the program's internal unit), number formatting options and the fixed-unit conversions
' (acceleration, time, velocity) that the program calls.
'
' Internal units of the program (what DBPalificate stores): cm, daN, daN*cm, daN/cm2, daN/cm3,
' degrees; acceleration in multiples of g. The program's own conversions fix two more: time in days and
' velocity in mm/s (it turns the years and m/s it stores into these before filling a field, and back).
' Each dimension has a list of units; index 0 is the internal unit (factor 1) except where the
' Unita* enums fix the order. A value v (internal) shown in unit i is v / Fattore(i).
Imports System.Globalization

Namespace OmniaIS

    Public Class UMis

        ''' <summary>Physical dimension of a quantity. The numbers are the ones the Designer files store.</summary>
        Public Enum Dimensione
            Nessuna = 0
            Adimensionale = 0
            Niente = 0
            Numero = 0
            Generica = 0
            Angolo = 1
            Lunghezza = 2
            glung = 2
            Superficie = 3
            Volume = 4
            Forza = 5
            Coppia = 6
            Pressione = 9
            PesoDiVolume = 10
            Tempo = 11
            Velocita = 12
            Accelerazione = 13
            FatturaAccelerazione = 13
        End Enum

        ''' <summary>Kind of quantity within a dimension; the program uses only the generic kind.</summary>
        Public Enum TipoDimensione
            Generico = 0
            Generica = 0
            TipoGenerico = 0
            Normale = 0
            Standard = 0
            NonSpecificato = 0
            Nessuna = 0
            Unico = 0
            dlung = 0
        End Enum

        ''' <summary>Whether a formatted number carries its unit symbol.</summary>
        Public Enum SimboliUnita
            Nessuno = 0
            Accodato = 1
        End Enum

        ''' <summary>Acceleration units: the value is the index in the acceleration unit list.</summary>
        Public Enum UnitaAccelerazione
            Gg = 0
            RapportoAccelGravita = 0
            Multipli_g = 0
            ms2 = 1
            m_s2 = 1
            ms = 1
            cm_s2 = 2
            ms2_10 = 3
            cdg = 4
        End Enum

        ''' <summary>Time units: the value is the index in the time unit list.</summary>
        Public Enum UnitaTempo
            secondi = 0
            Giorni = 1
            anni = 2
        End Enum

        ''' <summary>Velocity units: the value is the index in the velocity unit list. Mp_d is the unit
        ''' the project data keep (m/s, as tt2_vs) and index 2 of the fields, Mp_s the program's internal unit (mm/s).</summary>
        Public Enum UnitaVelocita
            mm_s = 0
            Mp_s = 0
            CentimetriAlSecondo = 1
            m_s = 2
            MetriAlSecondo = 2
            Mp_d = 2
        End Enum

        ''' <summary>One unit of a dimension: its symbol and its size in the internal unit.</summary>
        Friend Class Unita
            Friend ReadOnly Simbolo As String
            Friend ReadOnly Fattore As Double
            Friend Sub New(ByVal simbolo As String, ByVal fattore As Double)
                Me.Simbolo = simbolo
                Me.Fattore = fattore
            End Sub
        End Class

        Private Shared ReadOnly s_unita As Dictionary(Of Dimensione, Unita()) = CreaTabella()

        Private Shared Function CreaTabella() As Dictionary(Of Dimensione, Unita())
            Const G As Double = 9.80665 ' m/s2
            Dim t As New Dictionary(Of Dimensione, Unita())
            t(Dimensione.Nessuna) = {New Unita("", 1)}
            t(Dimensione.Angolo) = {New Unita("°", 1), New Unita("rad", 180.0 / Math.PI)}
            t(Dimensione.Lunghezza) = {New Unita("cm", 1), New Unita("m", 100), New Unita("mm", 0.1), New Unita("dm", 10)}
            t(Dimensione.Superficie) = {New Unita("cm²", 1), New Unita("m²", 10000.0), New Unita("mm²", 0.01)}
            t(Dimensione.Volume) = {New Unita("cm³", 1), New Unita("m³", 1000000.0), New Unita("dm³", 1000.0)}
            t(Dimensione.Forza) = {New Unita("daN", 1), New Unita("kN", 100), New Unita("N", 0.1), New Unita("kg", 0.980665), New Unita("t", 980.665)}
            t(Dimensione.Coppia) = {New Unita("daN·cm", 1), New Unita("kN·m", 10000.0), New Unita("daN·m", 100), New Unita("N·m", 10), New Unita("kN·cm", 100)}
            t(Dimensione.Pressione) = {New Unita("daN/cm²", 1), New Unita("kN/m²", 0.01), New Unita("MPa", 10), New Unita("kg/cm²", 0.980665), New Unita("kPa", 0.01)}
            t(Dimensione.PesoDiVolume) = {New Unita("daN/cm³", 1), New Unita("kN/m³", 0.0001), New Unita("daN/m³", 0.000001), New Unita("t/m³", 0.000980665)}
            ' Time: internal unit is the day; order fixed by UnitaTempo.
            t(Dimensione.Tempo) = {New Unita("s", 1 / 86400.0), New Unita("giorni", 1), New Unita("anni", 365.25)}
            ' Velocity: internal unit mm/s; order fixed by UnitaVelocita.
            t(Dimensione.Velocita) = {New Unita("mm/s", 1), New Unita("cm/s", 10), New Unita("m/s", 1000)}
            ' Acceleration: internal unit g; order fixed by UnitaAccelerazione.
            t(Dimensione.Accelerazione) = {New Unita("g", 1), New Unita("m/s²", 1 / G), New Unita("cm/s²", 0.01 / G), New Unita("dm/s²", 0.1 / G), New Unita("%g", 0.01)}
            Return t
        End Function

        ''' <summary>The unit at index i of dimension d; an unknown index gives the internal unit.</summary>
        Friend Shared Function UnitaDi(ByVal d As Dimensione, ByVal i As Integer) As Unita
            Dim l As Unita() = Nothing
            If Not s_unita.TryGetValue(d, l) Then l = s_unita(Dimensione.Nessuna)
            If i < 0 OrElse i >= l.Length Then i = 0
            Return l(i)
        End Function

        ''' <summary>How many units dimension d has.</summary>
        Friend Shared Function NumeroUnita(ByVal d As Dimensione) As Integer
            Dim l As Unita() = Nothing
            If Not s_unita.TryGetValue(d, l) Then Return 1
            Return l.Length
        End Function

        Private Shared Function Converti(ByVal d As Dimensione, ByVal v As Double, ByVal da As Integer, ByVal a As Integer) As Double
            Return v * UnitaDi(d, da).Fattore / UnitaDi(d, a).Fattore
        End Function

        Public Shared Function ConvertiAccelerazione(ByVal valore As Double, ByVal da As UnitaAccelerazione, ByVal a As UnitaAccelerazione) As Double
            Return Converti(Dimensione.Accelerazione, valore, da, a)
        End Function

        Public Shared Function ConvertiTempo(ByVal valore As Double, ByVal da As UnitaTempo, ByVal a As UnitaTempo) As Double
            Return Converti(Dimensione.Tempo, valore, da, a)
        End Function

        Public Shared Function ConvertiVelocita(ByVal valore As Double, ByVal da As UnitaVelocita, ByVal a As UnitaVelocita) As Double
            Return Converti(Dimensione.Velocita, valore, da, a)
        End Function

        ''' <summary>
        ''' Symbol of unit <paramref name="indice"/> of a dimension, raised to <paramref name="potenza"/>
        ''' (1 = the plain symbol), e.g. (Lunghezza, 1, 1) gives "m".
        ''' </summary>
        Public Shared Function TestoSimboloDaIndice(ByVal d As Dimensione, ByVal tipo As TipoDimensione, ByVal indice As Integer, ByVal potenza As Integer, ByVal opz As OpzTestoSimbolo) As String
            Dim s As String = UnitaDi(d, indice).Simbolo
            If potenza <> 1 AndAlso s <> String.Empty Then s = "(" & s & ")^" & potenza.ToString(CultureInfo.InvariantCulture)
            Return s
        End Function

        ''' <summary>Reads a typed number, with a point or a comma as decimal separator.</summary>
        Public Shared Function LeggiNumero(ByVal testo As String, ByRef valore As Double) As Boolean
            If testo Is Nothing Then Return False
            Dim t As String = testo.Trim()
            If t = String.Empty Then Return False
            ' A comma with no point is a decimal comma (Italian input), never a thousands separator.
            If t.IndexOf("."c) < 0 Then t = t.Replace(","c, "."c)
            Return Double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, valore)
        End Function

        ''' <summary>Options for writing a number: rounding method, decimals, significant digits, base order, symbol.</summary>
        Public Class OpzTestoNumero

            ''' <summary>Rounding methods. Names that the program spells in several ways share one value.</summary>
            Public Enum MetodoArrotondamento
                ''' <summary>Round to Decimali decimals, drop trailing zeros, keep at least CifreSignificative digits of small numbers.</summary>
                Normale = 0
                ''' <summary>Round to a multiple of 10^OrdineBase.</summary>
                Decimali = 1
                OrdineBase = 1
                OrdineUnita = 1
                ''' <summary>Exactly Decimali decimals.</summary>
                Fisso = 2
                ConDecimali = 2
                VirgolaStd = 2
                ArrNumCifreDec = 2
                ''' <summary>CifreSignificative significant digits, trailing zeros dropped.</summary>
                Libero = 3
                Passante = 3
                menoLibera = 3
                Estensivo = 3
                Semplificato = 3
                Intelligente = 3
                ''' <summary>Exactly OrdinePredefinito decimals.</summary>
                Numero = 4
                NumeroCifre = 4
                A4 = 4
                Automatico = 4
                ConvenzionaleSecondoTipo = 4
                ''' <summary>Cut (not round) to Decimali decimals.</summary>
                Troncamento = 5
                TroncamentoNumero = 5
                ''' <summary>Whole numbers.</summary>
                Intero = 6
                EliminaDecimali = 6
                ''' <summary>Full precision.</summary>
                NonArrotondare = 7
                NessunArrot = 7
                Nessuno = 7
                MantieniReale = 7
            End Enum

            Public Property Arrotondamento As MetodoArrotondamento
            Public Property Decimali As Integer
            Public Property CifreSignificative As Integer
            Public Property OrdineBase As Integer
            Public Property OrdinePredefinito As Integer
            Public Property Simboli As SimboliUnita

            Public Sub New(ByVal metodo As MetodoArrotondamento, ByVal decimali As Integer, ByVal cifre As Integer, ByVal ordinebase As Integer, ByVal simboli As SimboliUnita)
                Me.Arrotondamento = metodo
                Me.Decimali = decimali
                Me.CifreSignificative = cifre
                Me.OrdineBase = ordinebase
                Me.OrdinePredefinito = decimali
                Me.Simboli = simboli
            End Sub

            ''' <summary>A new copy of the default options (normal rounding, 2 decimals, 6 digits).</summary>
            Public Shared ReadOnly Property Predefinito As OpzTestoNumero
                Get
                    Return New OpzTestoNumero(MetodoArrotondamento.Normale, 2, 6, -1, SimboliUnita.Nessuno)
                End Get
            End Property

            Private Shared Function Lim(ByVal n As Integer) As Integer
                Return Math.Max(0, Math.Min(15, n))
            End Function

            ''' <summary>The value rounded as these options say (no text).</summary>
            Public Function Arrotonda(ByVal v As Double) As Double
                If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Return v
                Select Case Arrotondamento
                    Case MetodoArrotondamento.Normale
                        Dim r As Double = Math.Round(v, Lim(Decimali), MidpointRounding.AwayFromZero)
                        If r = 0 AndAlso v <> 0 Then r = Significative(v)
                        Return r
                    Case MetodoArrotondamento.Decimali
                        Dim passo As Double = Math.Pow(10, OrdineBase)
                        If OrdineBase < 0 Then Return Math.Round(v, Lim(-OrdineBase), MidpointRounding.AwayFromZero)
                        Return Math.Round(v / passo, MidpointRounding.AwayFromZero) * passo
                    Case MetodoArrotondamento.Fisso
                        Return Math.Round(v, Lim(Decimali), MidpointRounding.AwayFromZero)
                    Case MetodoArrotondamento.Libero
                        Return Significative(v)
                    Case MetodoArrotondamento.Numero
                        Return Math.Round(v, Lim(OrdinePredefinito), MidpointRounding.AwayFromZero)
                    Case MetodoArrotondamento.Troncamento
                        Dim f As Double = Math.Pow(10, Lim(Decimali))
                        Return Math.Truncate(v * f) / f
                    Case MetodoArrotondamento.Intero
                        Return Math.Round(v, 0, MidpointRounding.AwayFromZero)
                    Case Else
                        Return v
                End Select
            End Function

            Private Function Significative(ByVal v As Double) As Double
                Dim n As Integer = If(CifreSignificative > 0, CifreSignificative, 6)
                If v = 0 Then Return 0
                Dim ord As Integer = CInt(Math.Floor(Math.Log10(Math.Abs(v)))) + 1
                Dim dec As Integer = n - ord
                If dec >= 0 Then Return Math.Round(v, Lim(dec), MidpointRounding.AwayFromZero)
                Dim f As Double = Math.Pow(10, -dec)
                Return Math.Round(v / f, MidpointRounding.AwayFromZero) * f
            End Function

            ''' <summary>The value rounded and written in the user's culture.</summary>
            Public Function Testo(ByVal v As Double) As String
                Dim c As CultureInfo = CultureInfo.CurrentCulture
                If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Return v.ToString(c)
                Dim r As Double = Arrotonda(v)
                Select Case Arrotondamento
                    Case MetodoArrotondamento.Decimali
                        Return r.ToString("F" & Lim(-OrdineBase), c)
                    Case MetodoArrotondamento.Fisso, MetodoArrotondamento.Troncamento
                        Return r.ToString("F" & Lim(Decimali), c)
                    Case MetodoArrotondamento.Numero
                        Return r.ToString("F" & Lim(OrdinePredefinito), c)
                    Case MetodoArrotondamento.Intero
                        Return r.ToString("F0", c)
                    Case MetodoArrotondamento.NonArrotondare
                        Return r.ToString("R", c)
                    Case Else
                        Return r.ToString("0.###############", c)
                End Select
            End Function
        End Class

        ''' <summary>Options for writing a unit symbol (the program uses only the default).</summary>
        Public Class OpzTestoSimbolo
            Public Shared ReadOnly Property Predefinito As OpzTestoSimbolo
                Get
                    Return New OpzTestoSimbolo()
                End Get
            End Property
        End Class

        ''' <summary>Options for writing a measure: the number options and the symbol options.</summary>
        Public Class OpzTesto
            Public Property OpzioniNumero As OpzTestoNumero = OpzTestoNumero.Predefinito
            Public Property OpzioniSimbolo As OpzTestoSimbolo = OpzTestoSimbolo.Predefinito

            ''' <summary>A new copy of the default options, which the caller may change.</summary>
            Public Shared ReadOnly Property Predefinito As OpzTesto
                Get
                    Return New OpzTesto()
                End Get
            End Property
        End Class

    End Class

End Namespace
