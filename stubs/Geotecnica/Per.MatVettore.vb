' Stand-in for the maker's library: the members of MatVettore (a numeric vector) that the
' geotechnical stand-in needs. Owned by the geometry part; merge there.
Namespace OmniaIS
    Partial Public Class MatVettore
        Private m_v As Double()
        Public Sub New(ByVal n As Integer)
            ReDim m_v(n - 1)
        End Sub
        Public Property Ele(ByVal i As Integer) As Double
            Get
                Return m_v(i)
            End Get
            Set(ByVal v As Double)
                m_v(i) = v
            End Set
        End Property
    End Class
End Namespace
