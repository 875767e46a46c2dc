' Stand-in for the maker's library (MideVan): its variant of the numeric field and the small unit and
' text-option classes it takes (a quantity with a symbol, rounding options with a number of decimals).
Imports System.Globalization

Namespace MideVan

    ''' <summary>Numeric field of the MideVan library: OmniaIS.CtrNumero with MideVan's own quantity and options.</summary>
    Public Class CtrNumero
        Inherits OmniaIS.CtrNumero

        Private m_grandezzaMv As UMisGrandezza
        Private m_opzioniMv As New UMis.OpzTestoNumero(UMis.OpzTestoNumero.MetodoArrotondamento.Libero, 2, 6, -1, 0)

        Public Shadows Property NumGrandezza As UMisGrandezza
            Get
                Return m_grandezzaMv
            End Get
            Set(ByVal value As UMisGrandezza)
                m_grandezzaMv = value
                AggiornaUnita()
            End Set
        End Property

        Public Shadows Property NumOpzioni As UMis.OpzTestoNumero
            Get
                Return m_opzioniMv
            End Get
            Set(ByVal value As UMis.OpzTestoNumero)
                m_opzioniMv = value
                NumValore = NumValore
            End Set
        End Property

        Protected Overrides Function SimboloUnita() As String
            If m_grandezzaMv Is Nothing Then Return String.Empty
            Return m_grandezzaMv.Simbolo
        End Function

        Protected Overrides Function TestoValore(ByVal v As Double) As String
            If m_opzioniMv Is Nothing Then Return MyBase.TestoValore(v)
            Return m_opzioniMv.Testo(v)
        End Function
    End Class

    ''' <summary>A physical quantity: its name, dimension and the symbol shown beside a value.</summary>
    Public Class UMisGrandezza
        Private ReadOnly m_simbolo As String
        Private ReadOnly m_dim As UMis.Dimensione
        Private ReadOnly m_tipo As UMis.TipoDimensione
        Private ReadOnly m_fattore As Double

        Public Sub New(ByVal simbolo As String, ByVal dimensione As UMis.Dimensione, ByVal tipo As UMis.TipoDimensione, ByVal fattore As Double)
            m_simbolo = If(simbolo, String.Empty)
            m_dim = dimensione
            m_tipo = tipo
            m_fattore = fattore
        End Sub

        ''' <summary>A pure number (no unit).</summary>
        Public Shared ReadOnly Property Nessuna As UMisGrandezza
            Get
                Return New UMisGrandezza(String.Empty, UMis.Dimensione.Nessuna, UMis.TipoDimensione.Nessuna, 1.0)
            End Get
        End Property

        Public ReadOnly Property Simbolo As String
            Get
                Return m_simbolo
            End Get
        End Property
    End Class

    Public Class UMis
        Public Enum Dimensione
            Nessuna = 0
        End Enum

        Public Enum TipoDimensione
            Nessuna = 0
        End Enum

        ''' <summary>How a number becomes text: rounding method and number of decimals.</summary>
        Public Class OpzTestoNumero
            Public Enum MetodoArrotondamento
                Libero = 0
                Decimali = 1
                TroncamentoNumero = 2
            End Enum

            Public Property Arrotondamento As MetodoArrotondamento
            Private ReadOnly Decimali As Integer
            Private ReadOnly CifreSignificative As Integer

            Public Sub New(ByVal metodo As MetodoArrotondamento, ByVal decimali As Integer, ByVal cifre As Integer, ByVal ordine As Integer, ByVal simboli As Integer)
                Arrotondamento = metodo
                Me.Decimali = Math.Max(0, decimali)
                CifreSignificative = Math.Max(1, cifre)
            End Sub

            ''' <summary>Text of v: Decimali fixed decimals (rounded or truncated), or up to CifreSignificative digits when free.</summary>
            Public Function Testo(ByVal v As Double) As String
                Dim c As CultureInfo = CultureInfo.CurrentCulture
                Select Case Arrotondamento
                    Case MetodoArrotondamento.Decimali
                        Return Math.Round(v, Decimali).ToString("F" & Decimali, c)
                    Case MetodoArrotondamento.TroncamentoNumero
                        Dim f As Double = Math.Pow(10, Decimali)
                        Return (Math.Truncate(v * f) / f).ToString("0." & New String("#"c, Math.Max(1, Decimali)), c)
                    Case Else
                        Return v.ToString("G" & CifreSignificative, c)
                End Select
            End Function
        End Class
    End Class

End Namespace
