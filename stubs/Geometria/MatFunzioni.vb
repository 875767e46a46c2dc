' Stand-in for the maker's library (OmniaIS): piecewise-linear function through points (value and
' inverse), Gaussian random numbers and a numeric vector.
Namespace OmniaIS
    ''' <summary>y(x) through the points (x, y) in the order given, linear between them.</summary>
    Public Class MatFunLineaSpezzata
        ''' <summary>Value beyond the first or last point: none (NaN), the end value, or the end side extended.</summary>
        Public Enum OpzioniEstremo
            NoEstremo
            Costante
            Lineare
        End Enum

        Private m_x As New List(Of Double)
        Private m_y As New List(Of Double)
        Private m_inf As OpzioniEstremo = OpzioniEstremo.NoEstremo
        Private m_sup As OpzioniEstremo = OpzioniEstremo.NoEstremo

        Public Sub New()
        End Sub
        ''' <summary>n points at (0, 0) until set.</summary>
        Public Sub New(ByVal n As Integer)
            For i As Integer = 1 To n
                m_x.Add(0) : m_y.Add(0)
            Next
        End Sub

        Public Property OpzEstremoInferiore As OpzioniEstremo
            Get
                Return m_inf
            End Get
            Set(ByVal value As OpzioniEstremo)
                m_inf = value
            End Set
        End Property
        Public Property OpzEstremoSuperiore As OpzioniEstremo
            Get
                Return m_sup
            End Get
            Set(ByVal value As OpzioniEstremo)
                m_sup = value
            End Set
        End Property
        Public ReadOnly Property Numero As Integer
            Get
                Return m_x.Count
            End Get
        End Property
        Public Property Punto(ByVal i As Integer) As GenCoppiaStr(Of Double, Double)
            Get
                Return New GenCoppiaStr(Of Double, Double)(m_x(i), m_y(i))
            End Get
            Set(ByVal value As GenCoppiaStr(Of Double, Double))
                m_x(i) = value.Primo : m_y(i) = value.Secondo
            End Set
        End Property
        Public ReadOnly Property PuntoX(ByVal i As Integer) As Double
            Get
                Return m_x(i)
            End Get
        End Property
        Public ReadOnly Property PuntoY(ByVal i As Integer) As Double
            Get
                Return m_y(i)
            End Get
        End Property
        Public Sub PuntoAggiungi(ByVal x As Double, ByVal y As Double)
            m_x.Add(x) : m_y.Add(y)
        End Sub
        ''' <summary>A copy with its own points and the same end options.</summary>
        Public Function Clone() As MatFunLineaSpezzata
            Dim c As New MatFunLineaSpezzata
            c.m_x.AddRange(m_x) : c.m_y.AddRange(m_y)
            c.m_inf = m_inf : c.m_sup = m_sup
            Return c
        End Function
        Public Sub Svuota()
            m_x.Clear() : m_y.Clear()
        End Sub

        ''' <summary>y at x (NaN with fewer than two points, or beyond the ends with NoEstremo).</summary>
        Public Function CalcolaY(ByVal x As Double) As Double
            Return Interpola(m_x, m_y, x)
        End Function
        ''' <summary>x where the function takes the value y, first match from the first point (NaN when none).</summary>
        Public Function CalcolaX(ByVal y As Double) As Double
            Return Interpola(m_y, m_x, y)
        End Function

        Private Function Interpola(ByVal a As List(Of Double), ByVal b As List(Of Double), ByVal t As Double) As Double
            Dim n As Integer = a.Count
            If n < 2 OrElse Double.IsNaN(t) Then Return Double.NaN
            For i As Integer = 0 To n - 2
                Dim a0 As Double = a(i), a1 As Double = a(i + 1)
                If (t >= Math.Min(a0, a1)) AndAlso (t <= Math.Max(a0, a1)) Then
                    If a1 = a0 Then Return b(i)
                    Return b(i) + (b(i + 1) - b(i)) * (t - a0) / (a1 - a0)
                End If
            Next
            ' Beyond the ends: the side of the first point is the lower end.
            Dim crescente As Boolean = a(n - 1) >= a(0)
            Dim primaDelPrimo As Boolean = If(crescente, t < a(0), t > a(0))
            Dim i0 As Integer, i1 As Integer, opz As OpzioniEstremo
            If primaDelPrimo Then
                i0 = 0 : i1 = 1 : opz = m_inf
            Else
                i0 = n - 1 : i1 = n - 2 : opz = m_sup
            End If
            Select Case opz
                Case OpzioniEstremo.Costante
                    Return b(i0)
                Case OpzioniEstremo.Lineare
                    If a(i1) = a(i0) Then Return b(i0)
                    Return b(i0) + (b(i1) - b(i0)) * (t - a(i0)) / (a(i1) - a(i0))
                Case Else
                    Return Double.NaN
            End Select
        End Function
    End Class

    ''' <summary>Normally distributed random numbers (Box-Muller).</summary>
    Public Class MatCasualeGaussiano
        Private Shared ReadOnly s_rnd As New Random()
        Private ReadOnly m_media As Double
        Private ReadOnly m_dev As Double

        Public Sub New(ByVal media As Double, ByVal deviazioneStandard As Double)
            m_media = media : m_dev = deviazioneStandard
        End Sub
        Public Function GeneraValore() As Double
            Dim u1 As Double, u2 As Double
            SyncLock s_rnd
                u1 = 1.0 - s_rnd.NextDouble()
                u2 = s_rnd.NextDouble()
            End SyncLock
            Return m_media + m_dev * Math.Sqrt(-2.0 * Math.Log(u1)) * Math.Cos(2.0 * Math.PI * u2)
        End Function
    End Class

    ''' <summary>A vector of n numbers, Ele(0) to Ele(n - 1).</summary>
    Public Class MatVettore
        Private m_e() As Double
        Public Sub New(ByVal n As Integer)
            ReDim m_e(Math.Max(n, 0) - 1)
        End Sub
        Public Property Ele(ByVal i As Integer) As Double
            Get
                Return m_e(i)
            End Get
            Set(ByVal value As Double)
                m_e(i) = value
            End Set
        End Property
    End Class
End Namespace
