Imports OmniaIS

''' <summary>
''' I section symmetric about a vertical axis: one contour of twelve vertices (two flanges, tapers, web). Dragging a vertex moves its mirror image across the axis with it, so the section stays
''' symmetric; a vertex on the axis slides along it.
''' </summary>
Friend Class PrxSezISimmetrica
    Inherits PrxSezione

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, _
                   ByVal dquo As Boolean, ByVal ddat As Boolean)
        MyBase.New(db, psez, dquo, ddat)
    End Sub

    Protected Overrides Function SpostaPunto(ByVal ic As Integer, ByVal iv As Integer, ByVal p As G2dPunto) As Boolean
        Return SpostaPuntoSimmetrico(ic, iv, p)
    End Function

    Public Overrides Function Clone() As CadElemento
        Return New PrxSezISimmetrica(m_db, m_psez, m_dquo, m_ddat)
    End Function

End Class
