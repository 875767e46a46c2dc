' Stand-in for the maker's library: vertex storage of G2dPoligono and G2dPolilinea as the CAD stand-in reads and builds them (the geometry part owns the types).
Namespace OmniaIS
    Partial Public Class G2dPoligono
        Private m_v As New List(Of G2dPunto)
        Public Sub New()
        End Sub
        Public Sub New(ByVal n As Integer)
            For i As Integer = 1 To n
                m_v.Add(New G2dPunto)
            Next
        End Sub
        Public ReadOnly Property NumVertici As Integer
            Get
                Return m_v.Count
            End Get
        End Property
        Public Property Vertice(ByVal i As Integer) As G2dPunto
            Get
                Return m_v(i)
            End Get
            Set(ByVal value As G2dPunto)
                m_v(i) = value
            End Set
        End Property
        Public Sub Aggiungi(ByVal p As G2dPunto)
            m_v.Add(p)
        End Sub
    End Class
    Partial Public Class G2dPolilinea
        Private m_v As New List(Of G2dPunto)
        Public Sub New()
        End Sub
        Public Sub New(ByVal n As Integer)
            For i As Integer = 1 To n
                m_v.Add(New G2dPunto)
            Next
        End Sub
        Public ReadOnly Property NumVertici As Integer
            Get
                Return m_v.Count
            End Get
        End Property
        Public Property Vertice(ByVal i As Integer) As G2dPunto
            Get
                Return m_v(i)
            End Get
            Set(ByVal value As G2dPunto)
                m_v(i) = value
            End Set
        End Property
        Public Sub Aggiungi(ByVal p As G2dPunto)
            m_v.Add(p)
        End Sub
    End Class
End Namespace
