' Models a circular section edited through four control vertices: top, right, bottom and left. m_v
' is a working copy of the vertices stored in the base class as Me(0,i). Moving any vertex changes
' the radius evenly around a fixed centre, and the result is checked against the stored vertices.
' On a definitive edit that passes, the result is saved through ImpostaVertici; otherwise the copy
' is restored. Drawing and bounds use the same circle, the optional diameter dimension and the
' data block.
Imports OmniaIS

Friend Class PrxSezCircolare
    Inherits PrxSezione

    ''' <summary>
    ''' Indices 0 to 3 are top, right, bottom and left. The centre is the mean of right and left x
    ''' and of top and bottom y, and the diameter is right x minus left x.
    ''' </summary>
    Private m_v(3) As G2dPunto

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, _
                   ByVal dquo As Boolean, ByVal ddat As Boolean)
        MyBase.New(db, psez, dquo, ddat)
        For i As Integer = 0 To m_v.Length - 1
            m_v(i) = Me(0, i)
        Next i
    End Sub

    ''' <summary>
    ''' Only y counts for vertices 0 and 2, and only x for 1 and 3. The shift is applied outward or
    ''' inward to all four, so the centre stays put: top at (0,5) dragged to y=7 gives d=2, so right
    ''' x goes to 7, bottom y to -7 and left x to -7. Any other index returns False.
    ''' </summary>
    Private Function SpostaVertice(ByVal i As Integer, ByVal p As G2dPunto) As Boolean
        Select Case i
            Case 0
                Dim dx As Double = p.y - m_v(0).y
                m_v(0).y += dx
                m_v(1).x += dx
                m_v(2).y -= dx
                m_v(3).x -= dx
            Case 1
                Dim dy As Double = p.x - m_v(1).x
                m_v(0).y += dy
                m_v(1).x += dy
                m_v(2).y -= dy
                m_v(3).x -= dy
            Case 2
                Dim dx As Double = p.y - m_v(2).y
                m_v(0).y -= dx
                m_v(1).x -= dx
                m_v(2).y += dx
                m_v(3).x += dx
            Case 3
                Dim dy As Double = p.x - m_v(3).x
                m_v(0).y -= dy
                m_v(1).x -= dy
                m_v(2).y += dy
                m_v(3).x += dy
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Each edited vertex must keep its quadrant relation to the next stored vertex. Top must stay
    ''' up-left of right, right up-right of bottom, bottom down-right of left, and left down-left of
    ''' top. This rejects a radius dragged through zero or past the opposite side.
    ''' </summary>
    Private Function ControllaVertici() As Boolean
        Dim dok As Boolean = True
        If m_v(0).x >= Me(0, 1).x Then
            dok = False
        ElseIf m_v(0).y <= Me(0, 1).y Then
            dok = False
        End If
        If m_v(1).x <= Me(0, 2).x Then
            dok = False
        ElseIf m_v(1).y <= Me(0, 2).y Then
            dok = False
        End If
        If m_v(2).x <= Me(0, 3).x Then
            dok = False
        ElseIf m_v(2).y >= Me(0, 3).y Then
            dok = False
        End If
        If m_v(3).x >= Me(0, 0).x Then
            dok = False
        ElseIf m_v(3).y >= Me(0, 0).y Then
            dok = False
        End If
        Return dok
    End Function

#Region "Punti controllo"
    Public Overrides ReadOnly Property PcNum() As Integer
        Get
            Return m_v.Length
        End Get
    End Property

    Default Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As OmniaIS.G2dPunto
        Get
            ' Returns the stored vertex, not m_v, so the reported control point changes only after
            ' a definitive edit.
            Return Me(0, i)
        End Get
    End Property

    Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
        If Not SpostaVertice(i, pc.Arrotondato(2)) Then Return False
        Dim dok As Boolean = ControllaVertici()
        If pdef Then
            If dok Then
                ' On success the vertices are saved with the radius, half of right x minus left x.
                ImpostaVertici(0, m_v, 0.5 * (m_v(1).x - m_v(3).x))
            Else
                ' A rejected definitive edit resets m_v to the stored vertices. A provisional edit
                ' keeps m_v so the preview follows the cursor.
                For k As Integer = 0 To m_v.Length - 1
                    m_v(k) = Me(0, k)
                Next k
            End If
        End If
        Return dok
    End Function

#End Region

#Region "Punti medi"
    Public Overrides ReadOnly Property PmNum() As Integer
        Get
            Return 4
        End Get
    End Property

    Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As OmniaIS.G2dPunto
        Get
            ' The top vertex is turned about the centre by -45, -135, -225 and -315 degrees. This
            ' gives the four points on the circle halfway between the control vertices, for
            ' example near (3.54,3.54) for radius 5 at the origin.
            Dim c As New G2dPunto(0.5 * (m_v(1).x + m_v(3).x), 0.5 * (m_v(0).y + m_v(2).y))
            Dim v0 As G2dPunto = m_v(0)
            Select Case i
                Case 0
                    Return (New G2dTrasf(-Math.PI / 4, c.x, c.y)).Trasforma(v0)
                Case 1
                    Return (New G2dTrasf(-3 * Math.PI / 4, c.x, c.y)).Trasforma(v0)
                Case 2
                    Return (New G2dTrasf(-5 * Math.PI / 4, c.x, c.y)).Trasforma(v0)
                Case 3
                    Return (New G2dTrasf(-7 * Math.PI / 4, c.x, c.y)).Trasforma(v0)
                Case Else
                    Return G2dPunto.Zero
            End Select
        End Get
    End Property

#End Region

    Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As OmniaIS.G2dRett
        Dim r As G2dRett = Ingombro()
        Dim ldpm As Double = 0.5 * (r.Base + r.Altezza)
        ' A section with no size has no bounds and, in DisegnaElemento, is not drawn.
        If ldpm <= 0 Then Return G2dRett.Nullo
        Dim stq As CadStileQuota = New CadStileQuota
        CadImpostaStileQuota(stq)
        r.Trasforma(tr_rf)
        Dim rf As G2dRett = r
        If m_dquo Then
            Dim ldq As Double = m_v(1).x - m_v(3).x
            Dim sdq As String = g_dp.UnitaMisura.TestoNumero(ldq, UMisConvenzioni.Tipologia.Quota, UMis.OpzTesto.Predefinito.OpzioniNumero)
            ' The diameter dimension runs from right to left vertex, offset towards the bottom
            ' vertex. Its text is the diameter formatted in the current unit settings, matching
            ' DisegnaQuota below.
            r = Cad.LimitiQuota(dis, m_v(1), m_v(3), m_v(2), Cad.TipoQuota.Allineata, G2d.Allineamento.SopraCentro, sdq, tr_rf, stq)
            rf.Includi(r.PMin)
            rf.Includi(r.PMax)
        End If
        If m_ddat Then
            ' The data block is placed two dimension-text heights away, the same offset
            ' EseguiDisegnoDati uses in drawing.
            LimitiDati(dis, tr_rf, ist, rf, 2 * stq.Testo.Altezza)
        End If
        Return rf
    End Function

    Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, _
                              ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, _
                              ByVal ist As CadInsStili, _
                              ByVal opzd As Cad.OpzDisegno)
        Dim r As G2dRett = Ingombro()
        Dim c As New G2dCerchio
        c.Centro = New G2dPunto(0.5 * (m_v(1).x + m_v(3).x), 0.5 * (m_v(0).y + m_v(2).y))
        c.Diametro = m_v(1).x - m_v(3).x
        Dim ldpm As Double = 0.5 * (r.Base + r.Altezza)
        If ldpm <= 0 Then Return
        Dim sts As CadStileTratto = New CadStileTratto
        CadImpostaStileTratto(sts)
        Dim str As CadStileRetino = New CadStileRetino
        CadImpostaStileRetinoSezione(str)
        Dim stq As CadStileQuota = New CadStileQuota
        CadImpostaStileQuota(stq)
        Cad.DisegnaCerchio(dis, c, tr_rf, tr_fd, Color.Black, sts, str, opzd)
        If m_dquo Then
            Dim ldq As Double = m_v(1).x - m_v(3).x
            Dim sdq As String = g_dp.UnitaMisura.TestoNumero(ldq, UMisConvenzioni.Tipologia.Quota, UMis.OpzTesto.Predefinito.OpzioniNumero)
            Cad.DisegnaQuota(dis, m_v(1), m_v(3), m_v(2), sdq, Cad.TipoQuota.Allineata, G2d.Allineamento.SopraCentro, tr_rf, tr_fd, Color.Black, stq, opzd)
        End If
        If m_ddat Then
            EseguiDisegnoDati(dis, tr_rf, tr_fd, ist, opzd, 2 * stq.Testo.Altezza)
        End If
    End Sub

#Region "Copia"
    Public Overrides Function Clone() As CadElemento
        ' The copy is built from the database record, so it starts from the stored vertices and
        ' not from a provisional m_v.
        Return New PrxSezCircolare(m_db, m_psez, m_dquo, m_ddat)
    End Function
#End Region


End Class
