' Stand-in for the maker's library (OmniaIS.UMisGrandezza, UMisLunghezza, UMisSistema): a quantity
' (a dimension with its unit list) that converts internal values to a chosen unit and back, writes
' them as text and reads typed text. Numeric fields and grid columns hold one of these
' (NumGrandezza / TipoDatoGrandezza) with a unit index (NumIndiceUnita / TipoDatoIndiceUnita).
Namespace OmniaIS

    ''' <summary>Systems of units the report can ask for regardless of the user's conventions.</summary>
    Public Enum UMisSistema
        SistemaSI = 0
    End Enum

    Public Class UMisGrandezza

        Private ReadOnly m_nome As String
        Private ReadOnly m_dim As UMis.Dimensione
        Private ReadOnly m_fattore As Double

        ''' <param name="nome">Name of the quantity (may be empty).</param>
        ''' <param name="dimensione">Physical dimension, which gives the unit list.</param>
        ''' <param name="tipo">Kind of quantity.</param>
        ''' <param name="fattore">Size of the stored value in the dimension's internal unit (1 = stored in the internal unit).</param>
        Public Sub New(ByVal nome As String, ByVal dimensione As UMis.Dimensione, Optional ByVal tipo As UMis.TipoDimensione = UMis.TipoDimensione.Generico, Optional ByVal fattore As Double = 1.0)
            m_nome = If(nome, String.Empty)
            m_dim = dimensione
            m_fattore = If(fattore = 0, 1.0, fattore)
        End Sub

        Public Shared ReadOnly Nessuna As New UMisGrandezza("Nessuna", UMis.Dimensione.Nessuna)
        Public Shared ReadOnly Lunghezza As New UMisGrandezza("Lunghezza", UMis.Dimensione.Lunghezza)
        Public Shared ReadOnly Superficie As New UMisGrandezza("Superficie", UMis.Dimensione.Superficie)
        Public Shared ReadOnly Forza As New UMisGrandezza("Forza", UMis.Dimensione.Forza)
        Public Shared ReadOnly Coppia As New UMisGrandezza("Coppia", UMis.Dimensione.Coppia)
        Public Shared ReadOnly Pressione As New UMisGrandezza("Pressione", UMis.Dimensione.Pressione)
        Public Shared ReadOnly PesoDiVolume As New UMisGrandezza("PesoDiVolume", UMis.Dimensione.PesoDiVolume)
        Public Shared ReadOnly AngoloPiano As New UMisGrandezza("AngoloPiano", UMis.Dimensione.Angolo)
        Public Shared ReadOnly Velocita As New UMisGrandezza("Velocita", UMis.Dimensione.Velocita)

        Public ReadOnly Property Nome As String
            Get
                Return m_nome
            End Get
        End Property

        Public ReadOnly Property Dimensione As UMis.Dimensione
            Get
                Return m_dim
            End Get
        End Property

        ''' <summary>Symbol of the unit at <paramref name="indice"/> (an unknown index gives the internal unit).</summary>
        Public Function Simbolo(ByVal indice As Integer) As String
            Return UMis.UnitaDi(m_dim, indice).Simbolo
        End Function

        ''' <summary>The unit index that a system of units uses for this quantity.</summary>
        Public Function IndiceSistema(ByVal sistema As UMisSistema) As Integer
            Select Case m_dim
                Case UMis.Dimensione.Lunghezza, UMis.Dimensione.Superficie, UMis.Dimensione.Volume,
                     UMis.Dimensione.Forza, UMis.Dimensione.Coppia, UMis.Dimensione.Pressione,
                     UMis.Dimensione.PesoDiVolume
                    Return 1 ' m, m², m³, kN, kN·m, kN/m², kN/m³
                Case UMis.Dimensione.Tempo
                    Return UMis.UnitaTempo.secondi
                Case UMis.Dimensione.Accelerazione
                    Return UMis.UnitaAccelerazione.m_s2
                Case UMis.Dimensione.Velocita
                    Return UMis.UnitaVelocita.m_s
                Case Else
                    Return 0 ' °, dimensionless
            End Select
        End Function

        ''' <summary>Stored value <paramref name="v"/> expressed in unit <paramref name="indice"/> (not rounded).</summary>
        Public Function ValoreInUnita(ByVal v As Double, ByVal indice As Integer) As Double
            Return v * m_fattore / UMis.UnitaDi(m_dim, indice).Fattore
        End Function

        ''' <summary>Stored value expressed in unit <paramref name="indice"/> and rounded as <paramref name="opz"/> says.</summary>
        Public Function ValoreUnita(ByVal v As Double, ByVal indice As Integer, ByVal opz As UMis.OpzTestoNumero) As Double
            Dim u As Double = ValoreInUnita(v, indice)
            If opz Is Nothing Then Return u
            Return opz.Arrotonda(u)
        End Function

        ''' <summary>A value given in unit <paramref name="indice"/> brought back to the stored unit.</summary>
        Public Function ValoreBase(ByVal valoreunita As Double, ByVal indice As Integer) As Double
            Return valoreunita * UMis.UnitaDi(m_dim, indice).Fattore / m_fattore
        End Function

        ''' <summary>Text of a stored value in unit <paramref name="indice"/>; the symbol follows when the options ask for it.</summary>
        Public Function TestoNumero(ByVal v As Double, ByVal indice As Integer, ByVal opz As UMis.OpzTestoNumero) As String
            If opz Is Nothing Then opz = UMis.OpzTestoNumero.Predefinito
            Dim t As String = opz.Testo(ValoreInUnita(v, indice))
            Dim s As String = Simbolo(indice)
            If opz.Simboli = UMis.SimboliUnita.Accodato AndAlso s <> String.Empty Then t &= " " & s
            Return t
        End Function

        ''' <summary>Text of a stored value in the unit that <paramref name="sistema"/> uses.</summary>
        Public Function TestoNumero(ByVal v As Double, ByVal sistema As UMisSistema, ByVal opz As UMis.OpzTestoNumero) As String
            Return TestoNumero(v, IndiceSistema(sistema), opz)
        End Function

        ''' <summary>
        ''' Reads a number typed in unit <paramref name="indice"/> and gives it back in the stored unit.
        ''' A trailing unit symbol of this quantity, if typed, is accepted and used instead.
        ''' </summary>
        Public Function LeggiValore(ByVal testo As String, ByVal indice As Integer, ByRef valore As Double) As Boolean
            If testo Is Nothing Then Return False
            Dim t As String = testo.Trim()
            Dim ind As Integer = indice
            For i As Integer = 0 To UMis.NumeroUnita(m_dim) - 1
                Dim s As String = UMis.UnitaDi(m_dim, i).Simbolo
                If s <> String.Empty AndAlso t.EndsWith(s, StringComparison.Ordinal) AndAlso t.Length > s.Length Then
                    Dim resto As String = t.Substring(0, t.Length - s.Length)
                    ' "cm" must not be taken for "m": the character before the symbol may not be a letter.
                    If Not Char.IsLetter(resto(resto.Length - 1)) Then
                        t = resto.Trim()
                        ind = i
                        Exit For
                    End If
                End If
            Next
            Dim u As Double
            If Not UMis.LeggiNumero(t, u) Then Return False
            valore = ValoreBase(u, ind)
            Return True
        End Function

        Public Overrides Function ToString() As String
            Return m_nome
        End Function

    End Class

    ''' <summary>The length quantity as a type of its own (the program uses its type name).</summary>
    Public Class UMisLunghezza
        Inherits UMisGrandezza
        Public Sub New()
            MyBase.New(GetType(UMisLunghezza).Name, UMis.Dimensione.Lunghezza)
        End Sub
    End Class

End Namespace
