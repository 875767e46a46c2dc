''' <summary>
''' Holds three numeric limits that DiametroRidotto applies to a diameter fi against a length dde,
''' returning either zero or fi capped by dde times CoefLun; all three default to zero, which
''' disables the first and last checks.
''' </summary>
Friend Class DatiAncoraggio
    Private m_nd As Double
    Private m_lf As Double
    Private m_cd As Double

    Friend Sub New()
        m_nd = 0
        m_lf = 0
        m_cd = 0
    End Sub

    Friend Sub New(ByVal nd As Double, ByVal lf As Double, ByVal cd As Double)
        m_nd = nd
        m_lf = lf
        m_cd = cd
    End Sub

    Friend Property NumeroDiametri() As Double
        Get
            Return m_nd
        End Get
        Set(ByVal value As Double)
            m_nd = value
        End Set
    End Property

    Friend Property Lunghezza() As Double
        Get
            Return m_lf
        End Get
        Set(ByVal value As Double)
            m_lf = value
        End Set
    End Property

    Friend Property CoefLun() As Double
        Get
            Return m_cd
        End Get
        Set(ByVal value As Double)
            m_cd = value
        End Set
    End Property


    ''' <summary>
    ''' A zero result means a limit is exceeded: with nd=10, fi=2 and dde=15, 10*2=20 &gt; 15, so 0
    ''' is returned.
    ''' </summary>
    Friend Function DiametroRidotto(ByVal dde As Double, ByVal fi As Double) As Double
        If m_nd > 0 AndAlso m_nd * fi > dde Then Return 0.0R
        If m_lf > dde Then Return 0.0R

        ' With cd=0.1 and dde=15, dr=1.5, so fi=2 becomes 1.5, while fi=1 passes unchanged.
        If m_cd > 0 Then
            Dim dr As Double = dde * m_cd
            fi = Math.Min(fi, dr)
        End If
        Return fi
    End Function
End Class
