Imports OmniaIS

''' <summary>
''' Free-shape section: any number of contours (solid or hollow), each vertex dragged on its own.
''' </summary>
Friend Class PrxSezPoligonale
    Inherits PrxSezione

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, _
                   ByVal dquo As Boolean, ByVal ddat As Boolean)
        MyBase.New(db, psez, dquo, ddat)
    End Sub

    Public Overrides Function Clone() As CadElemento
        Return New PrxSezPoligonale(m_db, m_psez, m_dquo, m_ddat)
    End Function

End Class
