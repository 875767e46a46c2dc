' Represents a circular pile as an editable CAD element. At construction it copies the length and
' two diameters from DBPalificate. It draws the pile as a trapezoid, one diameter wide at level 0
' and the other at a depth equal to the length, with an optional vertical length dimension and
' data. A single control point at the tip lets the user drag the length. Edits change the cached
' fields first; only a definitive move writes them to the database, or reloads them from it when
' the length fails the check. Limiti and DisegnaElemento use the same geometry, so the bounds
' cover what is drawn.
Imports OmniaIS

Friend Class PrxTiPaCircolare
    Inherits PrxTipoPalo

    '===================================================================================================
    ' Variabili membro
    '===================================================================================================
    Private m_tc2_lun As Double
    ''' <summary>
    ''' These are local copies of tc2_lun, tc2_db0 and tc2_db1 for this pile. Drawing and dragging
    ''' use them, and they can differ from the database until PcImposta saves or restores them.
    ''' </summary>
    Private m_tc2_db0 As Double
    Private m_tc2_db1 As Double

    '===================================================================================================
    Friend Sub New(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dquo As Boolean, ByVal ddat As Boolean)
        MyBase.New(db, ppal, dquo, ddat)

        ' Values are read once here; later database changes show only after a restore in PcImposta
        ' or in a new instance.
        m_tc2_lun = db.tc2_lun(ppal)
        m_tc2_db0 = db.tc2_db0(ppal)
        m_tc2_db1 = db.tc2_db1(ppal)
    End Sub

    '===================================================================================================
    ' Proprieta'
    '===================================================================================================
    Friend Overrides ReadOnly Property Tipo() As Module1.TipoPalo
        Get
            Return Module1.TipoPalo.PaloCircolareCA
        End Get
    End Property

    '===================================================================================================
    ' Metodi
    '===================================================================================================
    Private Function SpostaPuntiNotevoli(ByVal i As Integer, ByVal p As G2dPunto) As Boolean
        ' Only point 0, the pile tip, can move. The tip lies at negative y, so the length is its
        ' negated y: dragging to y = -12 sets a length of 12.
        Select Case i
            Case 0
                m_tc2_lun = -p.y
            Case Else
                Return False
        End Select

        Return True
    End Function

    '===================================================================================================
    Private Function ControllaPuntiNotevoli() As Boolean
        ' A length above 10 is accepted; 10 or less is rejected.
        If m_tc2_lun > 10 Then Return True

        Return False
    End Function

    '===================================================================================================
    ' Metodi implementazione IGeometria2D
    '===================================================================================================
    Public Overrides ReadOnly Property PcNum() As Integer
        Get
            Return 1
        End Get
    End Property

    '===================================================================================================
    Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
        Get
            ' The only control point sits on the axis at the tip, at depth m_tc2_lun.
            Return New G2dPunto(0, -m_tc2_lun)
        End Get
    End Property

    '===================================================================================================
    Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
        ' Sposta punto notevole
        Dim esito As Boolean : esito = SpostaPuntiNotevoli(i, pc.Arrotondato(2))
        ' The point is rounded with Arrotondato(2) before it is applied; any index other than 0
        ' changes nothing and returns False.
        If Not esito Then Return False

        ' The check runs after the change, so a non-definitive move keeps even a rejected length
        ' in the cached fields.
        Dim res As Boolean : res = ControllaPuntiNotevoli()

        ' On a definitive move, a valid length is saved together with both diameters, and an
        ' invalid one is replaced by all three database values. For example, dropping the tip at y
        ' = -8 gives length 8, fails the check and restores the stored values.
        If pdef Then
            If res Then
                m_db.tc2_lun(m_ppal) = m_tc2_lun
                m_db.tc2_db0(m_ppal) = m_tc2_db0
                m_db.tc2_db1(m_ppal) = m_tc2_db1
            Else
                m_tc2_lun = m_db.tc2_lun(m_ppal)
                m_tc2_db0 = m_db.tc2_db0(m_ppal)
                m_tc2_db1 = m_db.tc2_db1(m_ppal)
            End If
        End If

        Return res
    End Function

    '===================================================================================================
    Public Overrides ReadOnly Property PmNum() As Integer
        Get
            Return 1
        End Get
    End Property

    '===================================================================================================
    Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As G2dPunto
        Get
            ' The middle point is halfway down the axis.
            Return New G2dPunto(0, -0.5 * m_tc2_lun)
        End Get
    End Property

    '===================================================================================================
    Public Overrides Function Limiti() As G2dRett
        ' diam is half the larger absolute diameter, so the box covers the wider end: db0 = 0.8,
        ' db1 = 0.6 and length 15 give (-0.4, -15) to (0.4, 0).
        Dim diam As Double : diam = 0.5 * Math.Max(Math.Abs(m_tc2_db0), Math.Abs(m_tc2_db1))
        ' A negative length puts the tip above the head, so the vertical corners are swapped to
        ' keep the minimum below the maximum.
        If m_tc2_lun < 0 Then
            Return New G2dRett(-diam, 0, diam, -m_tc2_lun)
        Else
            Return New G2dRett(-diam, -m_tc2_lun, diam, 0)
        End If
    End Function

    '===================================================================================================
    Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
        Dim diam As Double

        ' Recupera limiti
        Dim rx As G2dRett : rx = Limiti()

        ' The sum only detects an empty box; when width and length are both zero, there are no
        ' bounds.
        diam = 0.5 * (rx.Base + rx.Altezza)
        If diam <= 0 Then Return G2dRett.Nullo

        ' Crea gli stili
        Dim stqu As CadStileQuota : stqu = New CadStileQuota : CadImpostaStileQuota(stqu)

        ' Trasforma il riferimento
        rx.Trasforma(tr_rf)

        Dim rlim As G2dRett : rlim = rx

        If m_dquo Then
            Dim quo_lun As Double : quo_lun = m_tc2_lun
            Dim quo_txt As String : quo_txt = g_dp.UnitaMisura.TestoNumero(quo_lun, UMisConvenzioni.Tipologia.lunghezza, UMis.OpzTesto.Predefinito.OpzioniNumero)

            ' Calcola limiti
            rx = Cad.LimitiQuota(dis, New G2dPunto(-0.5 * m_tc2_db1, -m_tc2_lun), New G2dPunto(-0.5 * m_tc2_db0, 0), New G2dPunto(Math.Min(-0.5 * m_tc2_db0, -0.5 * m_tc2_db1), -0.5 * m_tc2_lun), Cad.TipoQuota.Verticale, G2d.Allineamento.SopraCentro, quo_txt, tr_rf, stqu)

            ' The vertical dimension runs from the left end of the tip to the left end of the head
            ' and is placed at the leftmost of the two, at mid depth. Its extents are merged into
            ' the bounds.
            rlim.Includi(rx.PMin)
            rlim.Includi(rx.PMax)
        End If

        If m_ddat Then
            ' LimitiDati adds the data area with a spacing of half the dimension text height, the
            ' same spacing EseguiDisegnoDati gets when drawing.
            LimitiDati(dis, tr_rf, ist, rlim, 0.5 * stqu.Testo.Altezza)
        End If

        Return rlim
    End Function

    '===================================================================================================
    Protected Overrides Sub DisegnaElemento(dis As WGdiDisegnatore, tr_rf As G2dTrasf, tr_fd As G2dTrasf, ist As CadInsStili, opzd As Cad.OpzDisegno)
        ' The trapezoid is m_tc2_db0 wide at the head (y = 0) and m_tc2_db1 wide at the tip (y =
        ' -length), so unequal diameters draw a tapered pile.
        Dim plin As G2dPoligono : plin = New G2dPoligono(4)
        plin.Vertice(0) = New G2dPunto(-0.5 * m_tc2_db0, 0)
        plin.Vertice(1) = New G2dPunto(0.5 * m_tc2_db0, 0)
        plin.Vertice(2) = New G2dPunto(0.5 * m_tc2_db1, -m_tc2_lun)
        plin.Vertice(3) = New G2dPunto(-0.5 * m_tc2_db1, -m_tc2_lun)

        ' Recupera limiti
        Dim rx As G2dRett : rx = Limiti()

        Dim diam As Double : diam = 0.5 * (rx.Base + rx.Altezza)
        ' Empty geometry draws nothing, using the same test as Limiti.
        If diam <= 0 Then Return

        ' Crea gli stili
        Dim sttr As CadStileTratto : sttr = New CadStileTratto : CadImpostaStileTratto(sttr)
        Dim stre As CadStileRetino : stre = New CadStileRetino : CadImpostaStileRetinoSezione(stre)
        Dim stqu As CadStileQuota : stqu = New CadStileQuota : CadImpostaStileQuota(stqu)

        ' Disegna il poligono
        Cad.DisegnaPoligono(dis, plin, tr_rf, tr_fd, Color.Black, sttr, stre, opzd)

        ' Disegna le quote se presenti
        If m_dquo Then
            ' The points and text match those in Limiti, so the drawn dimension stays inside the
            ' reported bounds.
            Dim quo_lun As Double : quo_lun = m_tc2_lun
            Dim quo_txt As String : quo_txt = g_dp.UnitaMisura.TestoNumero(quo_lun, UMisConvenzioni.Tipologia.lunghezza, UMis.OpzTesto.Predefinito.OpzioniNumero)

            ' Disegna le quote
            Cad.DisegnaQuota(dis, New G2dPunto(-0.5 * m_tc2_db1, -m_tc2_lun), New G2dPunto(-0.5 * m_tc2_db0, 0), New G2dPunto(Math.Min(-0.5 * m_tc2_db0, -0.5 * m_tc2_db1), -0.5 * m_tc2_lun), quo_txt, Cad.TipoQuota.Verticale, G2d.Allineamento.SopraCentro, tr_rf, tr_fd, Color.Black, stqu, opzd)
        End If

        If m_ddat Then
            EseguiDisegnoDati(dis, tr_rf, tr_fd, ist, opzd, 0.5 * stqu.Testo.Altezza)
        End If
    End Sub

    '===================================================================================================
    ' Metodi implementazione ICloneable
    '===================================================================================================
    Public Overrides Function Clone() As CadElemento
        ' The constructor reads the values again from the database, so edits held only in the
        ' cached fields are not copied to the clone.
        Return New PrxTiPaCircolare(m_db, m_ppal, m_dquo, m_ddat)
    End Function
End Class
