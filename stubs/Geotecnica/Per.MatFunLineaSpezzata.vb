' Stand-in for the maker's library: the members of MatFunLineaSpezzata (a polyline function
' y(x)) that the geotechnical stand-in needs. Owned by the geometry part; merge there.
Namespace OmniaIS
    Partial Public Class MatFunLineaSpezzata
        Private m_x As New List(Of Double), m_y As New List(Of Double)
        Public Sub PuntoAggiungi(ByVal x As Double, ByVal y As Double)
            m_x.Add(x) : m_y.Add(y)
        End Sub
        Public ReadOnly Property Numero As Integer
            Get
                Return m_x.Count
            End Get
        End Property
    End Class
End Namespace
