''' <summary>
''' Records, for one point and one case index, a list of load types each paired with a sign, kept as
''' two parallel arrays read together through TipoSol and SegnoSol at the same index. Contiene looks
''' up a type and sign pair, and Aggiungi appends one without checking for repeats, so calling
''' Contiene first avoids duplicates. The default constructor sets both indices to -1 with an empty
''' list.
''' </summary>
Friend Class IndiciMaxSoll
    Private m_ipm As Integer
    Private m_icas As Integer
    Private m_lts() As TipoSollecitazionePalo
    Private m_sts() As OmniaIS.Mat.Segno

    Friend Sub New()
        ' Zero-length arrays rather than Nothing, so NumeroTipoSol returns 0 and Contiene's loop
        ' does not run.
        ReDim m_lts(-1)
        ReDim m_sts(-1)
        m_ipm = -1
        m_icas = -1
    End Sub

    Friend Sub New(ByVal ipm As Integer, ByVal icas As Integer, ByVal ts As TipoSollecitazionePalo, ByVal ss As OmniaIS.Mat.Segno)
        ReDim m_lts(-1)
        ReDim m_sts(-1)
        m_ipm = ipm
        m_icas = icas
        ReDim m_lts(0)
        m_lts(0) = ts

        ReDim m_sts(0)
        m_sts(0) = ss
    End Sub

    Friend ReadOnly Property PuntoMaglia() As Integer
        Get
            Return m_ipm
        End Get
    End Property

    Friend ReadOnly Property Caso() As Integer
        Get
            Return m_icas
        End Get
    End Property

    Friend ReadOnly Property NumeroTipoSol() As Integer
        Get
            Return m_lts.Length
        End Get
    End Property

    Default Friend ReadOnly Property TipoSol(ByVal i As Integer) As TipoSollecitazionePalo
        Get
            Return m_lts(i)
        End Get
    End Property

    Friend ReadOnly Property SegnoSol(ByVal i As Integer) As OmniaIS.Mat.Segno
        Get
            Return m_sts(i)
        End Get
    End Property

    ''' <summary>
    ''' Type and sign must match at the same position, so a type stored only with the other sign
    ''' returns False.
    ''' </summary>
    Friend Function Contiene(ByVal ts As TipoSollecitazionePalo, ByVal ss As OmniaIS.Mat.Segno) As Boolean
        For i As Integer = 0 To m_lts.Length - 1
            If m_lts(i) = ts AndAlso m_sts(i) = ss Then Return True
        Next
        Return False
    End Function

    Friend Sub Aggiungi(ByVal ts As TipoSollecitazionePalo, ByVal ss As OmniaIS.Mat.Segno)
        ' An upper bound equal to the current length gives one extra slot; both arrays are sized
        ' from m_lts, which works because every constructor and this method keep the two lengths
        ' equal.
        Dim lts(m_lts.Length + 0) As TipoSollecitazionePalo
        Dim lss(m_lts.Length + 0) As OmniaIS.Mat.Segno
        For i As Integer = 0 To m_lts.Length - 1
            lts(i) = m_lts(i)
            lss(i) = m_sts(i)
        Next
        lts(m_lts.Length) = ts
        lss(m_lts.Length) = ss
        m_lts = lts
        m_sts = lss
    End Sub

End Class
