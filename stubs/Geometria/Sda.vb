' Stand-in for the maker's library (OmniaIS): growable vectors (generic, integers, doubles with sort and
' de-duplication) and the list helper that drops consecutive repeats.
Namespace OmniaIS
    Public Module Sda
        ''' <summary>Removes every element equal to the one before it (a sorted list loses its duplicates).</summary>
        Public Sub VetEliminaUgualiConsecutivi(Of T)(ByVal l As List(Of T))
            If l Is Nothing Then Return
            Dim cmp As EqualityComparer(Of T) = EqualityComparer(Of T).Default
            For i As Integer = l.Count - 1 To 1 Step -1
                If cmp.Equals(l(i), l(i - 1)) Then l.RemoveAt(i)
            Next
        End Sub
    End Module

    Public Class SDaTVector(Of T)
        Protected m_l As New List(Of T)

        Public ReadOnly Property Numero As Integer
            Get
                Return m_l.Count
            End Get
        End Property
        Public Property Elemento(ByVal i As Integer) As T
            Get
                Return m_l(i)
            End Get
            Set(ByVal value As T)
                m_l(i) = value
            End Set
        End Property
        Public Sub Aggiungi(ByVal e As T)
            m_l.Add(e)
        End Sub
        ''' <summary>Inserts e at position i (at the end when i is past it).</summary>
        Public Sub Inserisci(ByVal e As T, ByVal i As Integer)
            m_l.Insert(Math.Max(0, Math.Min(i, m_l.Count)), e)
        End Sub
        Public Sub Elimina(ByVal i As Integer)
            If i >= 0 AndAlso i < m_l.Count Then m_l.RemoveAt(i)
        End Sub
        Public Sub Svuota()
            m_l.Clear()
        End Sub
    End Class

    Public Class SdaVetInteri
        Inherits SDaTVector(Of Integer)
    End Class

    Public Class SDaVetDouble
        Inherits SDaTVector(Of Double)
        ''' <summary>Sorts the values in increasing order.</summary>
        Public Sub OrdCrescente()
            m_l.Sort()
        End Sub
        ''' <summary>Drops values equal to the one before (use after sorting).</summary>
        Public Sub OrdEliminaDoppi()
            VetEliminaUgualiConsecutivi(m_l)
        End Sub
    End Class
End Namespace
