Imports OmniaIS

''' <summary>
''' Rectangular section: one contour of four corners. Dragging a corner keeps the rectangle centred
''' where it is: the new half-sides are the distances of the point from the centre, so the opposite
''' corner moves by the same amount the other way.
''' </summary>
Friend Class PrxSezRettangolare
    Inherits PrxSezione

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, _
                   ByVal dquo As Boolean, ByVal ddat As Boolean)
        MyBase.New(db, psez, dquo, ddat)
    End Sub

    Protected Overrides Function SpostaPunto(ByVal ic As Integer, ByVal iv As Integer, ByVal p As G2dPunto) As Boolean
        Dim v() As G2dPunto = m_w(ic)
        If v.Length <> 4 Then Return MyBase.SpostaPunto(ic, iv, p)
        Dim cx As Double = 0.25 * (v(0).x + v(1).x + v(2).x + v(3).x)
        Dim cy As Double = 0.25 * (v(0).y + v(1).y + v(2).y + v(3).y)
        Dim a As Double = Math.Abs(p.x - cx)
        Dim b As Double = Math.Abs(p.y - cy)
        ' Corner order as stored by default: top-left, top-right, bottom-right, bottom-left.
        Dim sx() As Integer = {-1, 1, 1, -1}
        Dim sy() As Integer = {1, 1, -1, -1}
        For k As Integer = 0 To 3
            Dim kx As Integer = Math.Sign(v(k).x - cx) : If kx = 0 Then kx = sx(k)
            Dim ky As Integer = Math.Sign(v(k).y - cy) : If ky = 0 Then ky = sy(k)
            v(k) = New G2dPunto(cx + kx * a, cy + ky * b)
        Next k
        Return True
    End Function

    Public Overrides Function Clone() As CadElemento
        Return New PrxSezRettangolare(m_db, m_psez, m_dquo, m_ddat)
    End Function

End Class
