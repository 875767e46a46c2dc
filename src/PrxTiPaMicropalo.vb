' Represents a micropile as a vertical shaft of set width, described by a length, a top level and
' three further values copied from DBPalificate into local fields. Its two control points are the
' top and bottom of the shaft. PcImposta moves one of them through SpostaPuntiNotevoli and checks
' the result with ControllaPuntiNotevoli. On a final edit it then commits all five fields to the
' database or reloads them. Drawing fills the shaft, overlays alternating hatched strips whose
' heights come from the database, and can add the overall and per-strip length dimensions.
Imports IS_Risorse.giLang
Imports OmniaIS

Friend Class PrxTiPaMicropalo
	Inherits PrxTipoPalo

	''' <summary>
	''' Shaft length, measured downward from the top level.
	''' </summary>
	Private m_tm2_lun As Double
	''' <summary>
	''' Top level of the shaft; the bottom lies at m_tm2_lta - m_tm2_lun.
	''' </summary>
	Private m_tm2_lta As Double
	Private m_tm2_din As Double
	Private m_tm2_des As Double
	''' <summary>
	''' Used as the shaft width: the outline runs from minus half to plus half of this value around
	''' x = 0.
	''' </summary>
	Private m_tm2_dpr As Double

	Friend Sub New(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dquo As Boolean, ByVal ddat As Boolean)
		MyBase.New(db, ppal, dquo, ddat)
		m_tm2_lun = db.tm2_lun(ppal)
		m_tm2_lta = db.tm2_lta(ppal)
		m_tm2_din = db.tm2_din(ppal)
		m_tm2_des = db.tm2_des(ppal)
		m_tm2_dpr = db.tm2_dpr(ppal)
	End Sub

	Friend Overrides ReadOnly Property Tipo As TipoPalo
		Get
			Return Module1.TipoPalo.Micropalo
		End Get
	End Property


	Private Function SpostaPuntiNotevoli(ByVal i As Integer, ByVal p As G2dPunto) As Boolean
		' Moving point 0 changes only the top level, so the whole shaft shifts with its length
		' kept. Moving point 1 keeps the top and sets the length, e.g. top 2 and a point at -10
		' give length 12.
		Select Case i
			Case 0
				m_tm2_lta = p.y
			Case 1
				m_tm2_lun = m_tm2_lta - p.y
			Case Else
				Return False
		End Select
		Return True
	End Function

	Private Function ControllaPuntiNotevoli() As Boolean
		' Valid only when the length exceeds 10 and the top is not below zero, so a length of
		' exactly 10 fails.
		If (m_tm2_lun > 10) AndAlso (m_tm2_lta >= 0) Then Return True
		Return False
	End Function

#Region "Interfaccia PuntiControllo"

	Public Overrides ReadOnly Property PcNum() As Integer
		Get
			Return 2
		End Get
	End Property

	Default Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As OmniaIS.G2dPunto
		Get
			Select Case i
				Case 0
					Return New G2dPunto(0, m_tm2_lta)
				Case 1
					Return New G2dPunto(0, m_tm2_lta - m_tm2_lun)
			End Select
			' Any index other than 0 or 1 yields the origin.
			Return OmniaIS.G2dPunto.Zero
		End Get
	End Property

	Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean

		If Not SpostaPuntiNotevoli(i, pc.Arrotondato(2)) Then Return False

		Dim rc As Boolean = ControllaPuntiNotevoli()

		' With pdef False the moved point stays only in the local fields as a preview. With pdef
		' True a valid state is saved and an invalid one is reverted from the database.
		If pdef Then
			If rc Then
				m_db.tm2_lun(m_ppal) = m_tm2_lun
				m_db.tm2_lta(m_ppal) = m_tm2_lta
				m_db.tm2_din(m_ppal) = m_tm2_din
				m_db.tm2_des(m_ppal) = m_tm2_des
				m_db.tm2_dpr(m_ppal) = m_tm2_dpr
			Else
				m_tm2_lun = m_db.tm2_lun(m_ppal)
				m_tm2_lta = m_db.tm2_lta(m_ppal)
				m_tm2_din = m_db.tm2_din(m_ppal)
				m_tm2_des = m_db.tm2_des(m_ppal)
				m_tm2_dpr = m_db.tm2_dpr(m_ppal)
			End If
		End If

		Return rc

	End Function
#End Region

#Region "Interfaccia PuntiMedi"

	Public Overrides ReadOnly Property PmNum() As Integer
		Get
			Return 1
		End Get
	End Property

	Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As OmniaIS.G2dPunto
		Get
			Dim pt As New G2dPunto(0, m_tm2_lta - 0.5 * m_tm2_lun)
			Return pt
		End Get
	End Property
#End Region

	Public Overrides Function Limiti() As OmniaIS.G2dRett
		' Math.Abs keeps the half-width positive even when the stored width is negative.
		Dim w As Double = 0.5 * Math.Abs(m_tm2_dpr)
		If (m_tm2_lun - m_tm2_lta) < 0 Then
			Dim prt As New G2dRett(-w, 0, w, -(m_tm2_lun - m_tm2_lta))
			Return prt
		Else
			' With length 12, top 2 and width 0.3 the rectangle spans x from -0.15 to 0.15 and y
			' from -10 to 2.
			Dim prt As New G2dRett(-w, -(m_tm2_lun - m_tm2_lta), w, m_tm2_lta)
			Return prt
		End If

	End Function

	Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As OmniaIS.G2dRett
		Dim rt1 As G2dRett = Limiti()
		Dim s As Double = 0.5 * (rt1.Base + rt1.Altezza)
		' A non-positive half-sum of width and height means an empty shaft, so G2dRett.Nullo is
		' returned.
		If s <= 0 Then Return G2dRett.Nullo
		Dim sqt0 As New CadStileQuota
		CadImpostaStileQuota(sqt0)
		rt1.Trasforma(tr_rf)

		Dim rett As G2dRett = rt1
		If m_dquo Then
			Dim vh As Double = m_tm2_lun
			Dim th As String = g_dp.UnitaMisura.TestoNumero(vh, UMisConvenzioni.Tipologia.Quota, UMis.OpzTesto.Predefinito.OpzioniNumero)
			' The overall length dimension sits at the left edge of the shaft, and its label
			' extent is added to the result.
			rt1 = Cad.LimitiQuota(dis, New G2dPunto(0, m_tm2_lta), New G2dPunto(0, m_tm2_lta - m_tm2_lun), New G2dPunto(-0.5 * m_tm2_dpr, 0), _
				Cad.TipoQuota.Verticale, G2d.Allineamento.SopraCentro, th, tr_rf, sqt0)
			rett.Includi(rt1.PMin)
			rett.Includi(rt1.PMax)
		End If

		If m_ddat Then
			LimitiDati(dis, tr_rf, ist, rett, 0.5 * sqt0.Testo.Altezza)
		End If

		Return rett
	End Function

	Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
		Dim rt1 As G2dRett = Limiti()

		' Corners in order top-left, top-right, bottom-right, bottom-left; vertices 1 and 2 are
		' reused below to set the strip direction.
		Dim pgr As New G2dPoligono(4)
		pgr.Vertice(0) = New G2dPunto(-0.5 * m_tm2_dpr, m_tm2_lta)
		pgr.Vertice(1) = New G2dPunto(0.5 * m_tm2_dpr, m_tm2_lta)
		pgr.Vertice(2) = New G2dPunto(0.5 * m_tm2_dpr, -(m_tm2_lun - m_tm2_lta))
		pgr.Vertice(3) = New G2dPunto(-0.5 * m_tm2_dpr, -(m_tm2_lun - m_tm2_lta))

		Dim s As Double = 0.5 * (rt1.Base + rt1.Altezza)
		If s <= 0 Then Exit Sub

		Dim ste As New CadStileTratto
		CadImpostaStileTratto(ste)

		Dim sr1 As New CadStileRetino
		CadImpostaStileRetinoSezione(sr1)
		Dim sr2 As New CadStileRetino
		CadImpostaStileRetinoDiag1(sr2)
		Dim sr3 As New CadStileRetino
		CadImpostaStileRetinoDiag2(sr3)
		Dim sqt0 As New CadStileQuota
		CadImpostaStileQuota(sqt0)

		Cad.DisegnaPoligono(dis, pgr, tr_rf, tr_fd, Color.Black, ste, sr1, opzd)

		' vs runs from the bottom-right corner to the top-right one, so strips are stacked upward
		' from the bottom.
		Dim vs As G2dVettore = New G2dVettore(pgr.Vertice(2), pgr.Vertice(1))
		vs.Versore()

		Dim pi As G2dPunto = pgr.Vertice(2)
		' Each strip starts where the previous one ended and advances along vs by its tm2_trih
		' height. It spans the full shaft width leftward from the right edge. Even-indexed strips
		' take the Diag2 hatch and odd ones Diag1, giving alternating bands.
		For i As Integer = 0 To m_db.tm2_ntri(m_ppal) - 1
			Dim pk As G2dPunto = pi
			pi = pk + vs * m_db.tm2_trih(m_ppal, i)

			Dim pgr1 As New G2dPoligono(4)
			pgr1.Vertice(0) = pk
			pgr1.Vertice(1) = pi
			pgr1.Vertice(2) = pi.Traslato(-m_tm2_dpr, 0)
			pgr1.Vertice(3) = pk.Traslato(-m_tm2_dpr, 0)

			If i Mod 2 = 0 Then
				Cad.DisegnaPoligono(dis, pgr1, tr_rf, tr_fd, Color.Black, ste, sr3, opzd)
			Else
				Cad.DisegnaPoligono(dis, pgr1, tr_rf, tr_fd, Color.Black, ste, sr2, opzd)
			End If

		Next

		If m_dquo Then
			Dim vh As Double = m_tm2_lun
			Dim th As String = g_dp.UnitaMisura.TestoNumero(vh, UMisConvenzioni.Tipologia.Quota, UMis.OpzTesto.Predefinito.OpzioniNumero)
			Cad.DisegnaQuota(dis, New G2dPunto(0, m_tm2_lta), New G2dPunto(0, m_tm2_lta - m_tm2_lun), _
				New G2dPunto(-0.5 * m_tm2_dpr, 0), th, Cad.TipoQuota.Verticale, G2d.Allineamento.SopraCentro, tr_rf, tr_fd, Color.Black, sqt0, opzd)

			' Restarts from the bottom corner to dimension each strip with the measured distance
			' between its ends, labelled at its midpoint.
			pi = pgr.Vertice(2)
			For i As Integer = 0 To m_db.tm2_ntri(m_ppal) - 1
				Dim pk As G2dPunto = pi
				pi = pk + vs * m_db.tm2_trih(m_ppal, i)
				th = g_dp.UnitaMisura.TestoNumero(G2d.DistanzaPuntoPunto(pk, pi), UMisConvenzioni.Tipologia.Quota, UMis.OpzTesto.Predefinito.OpzioniNumero)
				Cad.DisegnaQuota(dis, pk, pi, G2d.PuntoMedio(pk, pi, 0.5), _
					th, Cad.TipoQuota.Verticale, G2d.Allineamento.SottoCentro, tr_rf, tr_fd, Color.Black, sqt0, opzd)
			Next
		End If

		If m_ddat Then
			EseguiDisegnoDati(dis, tr_rf, tr_fd, ist, opzd, 0.5 * sqt0.Testo.Altezza)
		End If

	End Sub

	Public Overrides Function Clone() As CadElemento
		' The clone reloads from the database, so a preview edit made with pdef False is not
		' carried over.
		Return New PrxTiPaMicropalo(m_db, m_ppal, m_dquo, m_ddat)
	End Function

End Class
