' Stand-in for the maker's geotechnical library: in-situ tests. An SPT profile holds, at each
' level Z, the blows of the three 15 cm steps (N = N2 + N3); a CPT profile holds the cone
' resistance Qc and the sleeve friction Fs. Values between readings are interpolated linearly.
Namespace OmniaIS

    Partial Public Interface IGeoProvaSPT
        ReadOnly Property NumeroSondaggi As Integer
    End Interface

    Partial Public Interface IGeoProvaCPT
        ReadOnly Property NumeroSondaggi As Integer
    End Interface

    ''' <summary>Readings by level, kept in the order given.</summary>
    Public MustInherit Class GeoProvaBase
        Protected m_z As New List(Of Double)
        Protected m_a As New List(Of Double)
        Protected m_b As New List(Of Double)
        Protected m_c As New List(Of Double)

        Public Property NumeroSondaggi As Integer
            Get
                Return m_z.Count
            End Get
            Set(ByVal n As Integer)
                For Each l In {m_z, m_a, m_b, m_c}
                    While l.Count < n : l.Add(0) : End While
                    If n >= 0 AndAlso l.Count > n Then l.RemoveRange(n, l.Count - n)
                Next
            End Set
        End Property
        Protected Sub Imposta(ByVal l As List(Of Double), ByVal i As Integer, ByVal v As Double)
            If i >= m_z.Count Then NumeroSondaggi = i + 1
            l(i) = v
        End Sub
        Public Property Z(ByVal i As Integer) As Double
            Get
                Return m_z(i)
            End Get
            Set(ByVal v As Double)
                Imposta(m_z, i, v)
            End Set
        End Property
        ''' <summary>Value of the reading list l at level zq, interpolated, held constant beyond the ends.</summary>
        Protected Function Interpola(ByVal l As List(Of Double), ByVal zq As Double) As Double
            Dim n As Integer = m_z.Count
            If n = 0 Then Return 0
            Dim idx = Enumerable.Range(0, n).OrderByDescending(Function(k) m_z(k)).ToList()
            If zq >= m_z(idx(0)) Then Return l(idx(0))
            For k = 1 To n - 1
                Dim a As Integer = idx(k - 1), b As Integer = idx(k)
                If zq >= m_z(b) Then
                    Dim dz As Double = m_z(a) - m_z(b)
                    If dz <= 0 Then Return l(b)
                    Return l(b) + (l(a) - l(b)) * (zq - m_z(b)) / dz
                End If
            Next
            Return l(idx(n - 1))
        End Function
        ''' <summary>Mean of the reading list l between levels za and zb.</summary>
        Protected Function Media(ByVal l As List(Of Double), ByVal za As Double, ByVal zb As Double) As Double
            Dim z0 As Double = Math.Max(za, zb), z1 As Double = Math.Min(za, zb)
            If z0 - z1 <= 0.000001 Then Return Interpola(l, z0)
            Const n As Integer = 20
            Dim s As Double = 0
            For k = 0 To n
                s += Interpola(l, z0 - (z0 - z1) * k / n) * If(k = 0 OrElse k = n, 0.5, 1)
            Next
            Return s / n
        End Function
        Friend ReadOnly Property ZMin As Double
            Get
                Return If(m_z.Count > 0, m_z.Min(), 0)
            End Get
        End Property
    End Class

    Partial Public Class GeoProvaSPT
        Inherits GeoProvaBase
        Implements IGeoProvaSPT
        Public Property N1(ByVal i As Integer) As Double
            Get
                Return m_a(i)
            End Get
            Set(ByVal v As Double)
                Imposta(m_a, i, v)
            End Set
        End Property
        Public Property N2(ByVal i As Integer) As Double
            Get
                Return m_b(i)
            End Get
            Set(ByVal v As Double)
                Imposta(m_b, i, v)
            End Set
        End Property
        Public Property N3(ByVal i As Integer) As Double
            Get
                Return m_c(i)
            End Get
            Set(ByVal v As Double)
                Imposta(m_c, i, v)
            End Set
        End Property
        Private ReadOnly Property NumeroSondaggiI As Integer Implements IGeoProvaSPT.NumeroSondaggi
            Get
                Return NumeroSondaggi
            End Get
        End Property
        ''' <summary>Blow count N (second plus third step) at level z.</summary>
        Friend Function NSpt(ByVal z As Double) As Double
            Return Interpola(ListaN(), z)
        End Function
        Friend Function NSptMedio(ByVal za As Double, ByVal zb As Double) As Double
            Return Media(ListaN(), za, zb)
        End Function
        Private Function ListaN() As List(Of Double)
            Dim l As New List(Of Double)
            For i = 0 To m_z.Count - 1 : l.Add(m_b(i) + m_c(i)) : Next
            Return l
        End Function
        ''' <summary>Copies the readings from the SPT control.</summary>
        Public Sub CopiaDatiDaCtl(ByVal ctl As CtlProvaSpt)
            Dim c As Object = ctl
            Dim n As Integer = c.SptNumero
            NumeroSondaggi = n
            For i = 0 To n - 1
                Dim d As Object = c.Dato(i)
                Z(i) = d.z : N1(i) = 0 : N2(i) = 0 : N3(i) = d.Nspt
            Next
        End Sub
    End Class

    Partial Public Class GeoProvaCPT
        Inherits GeoProvaBase
        Implements IGeoProvaCPT
        Public Property Qc(ByVal i As Integer) As Double
            Get
                Return m_a(i)
            End Get
            Set(ByVal v As Double)
                Imposta(m_a, i, v)
            End Set
        End Property
        Public Property Fs(ByVal i As Integer) As Double
            Get
                Return m_b(i)
            End Get
            Set(ByVal v As Double)
                Imposta(m_b, i, v)
            End Set
        End Property
        Private ReadOnly Property NumeroSondaggiI As Integer Implements IGeoProvaCPT.NumeroSondaggi
            Get
                Return NumeroSondaggi
            End Get
        End Property
        Friend Function QcZ(ByVal z As Double) As Double
            Return Interpola(m_a, z)
        End Function
        Friend Function FsZ(ByVal z As Double) As Double
            Return Interpola(m_b, z)
        End Function
        Friend Function QcMedio(ByVal za As Double, ByVal zb As Double) As Double
            Return Media(m_a, za, zb)
        End Function
        ''' <summary>Copies the readings from the CPT control.</summary>
        Public Sub CopiaDatiDaCtl(ByVal ctl As CtlProvaCpt)
            Dim c As Object = ctl
            Dim n As Integer = c.CptNumero
            NumeroSondaggi = n
            For i = 0 To n - 1
                Dim d As Object = c.Dato(i)
                Z(i) = d.z : Qc(i) = d.Qc : Fs(i) = d.Fs
            Next
        End Sub
    End Class
End Namespace
