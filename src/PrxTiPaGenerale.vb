' Represents a generic pile made of stacked segments, each with a height and a section index at
' its top and at its bottom, for drawing and interactive editing. The constructor copies the
' segment data from DBPalificate into local arrays that serve as a working copy. PcImposta edits
' that copy through SpostaPuntiNotevoli and checks it with ControllaPuntiNotevoli. On a final edit
' it then either commits the copy to the database or restores it from there. Drawing and extents
' stack the segments downward from level zero using the local heights, while control and mid
' points come from the database barycentres.
Imports IS_Risorse.giLang
Imports OmniaIS

Friend Class PrxTiPaGenerale
	Inherits PrxTipoPalo

	''' <summary>
	''' Number of segments in use; only that many leading entries of the three arrays are
	''' meaningful.
	''' </summary>
	Private m_tg2_connro As Integer
	''' <summary>
	''' Per-segment heights with indices 0 to 10, so at most 11 segments fit; a larger database
	''' count would make the constructor's copy loop throw IndexOutOfRangeException.
	''' </summary>
	Private m_tg2_conh(10) As Double
	''' <summary>
	''' Section index at the top of each segment, used with se2_zmiG and se2_zmaG for its horizontal
	''' extent.
	''' </summary>
	Private m_tg2_cons0(10) As Integer
	Private m_tg2_cons1(10) As Integer

	Friend Sub New(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dquo As Boolean, ByVal ddat As Boolean)
		MyBase.New(db, ppal, dquo, ddat)
		m_tg2_connro = db.tg2_connro(ppal)
		For i As Integer = 0 To db.tg2_connro(ppal) - 1
			m_tg2_conh(i) = db.tg2_conh(ppal, i)
			m_tg2_cons0(i) = db.tg2_cons0(ppal, i)
			m_tg2_cons1(i) = db.tg2_cons1(ppal, i)
		Next
	End Sub

	Friend Overrides ReadOnly Property Tipo As TipoPalo
		Get
			Return Module1.TipoPalo.PaloGenerico
		End Get
	End Property

	' Sposta un punto notevole del palo
	Private Function SpostaPuntiNotevoli(ByVal i As Integer, ByVal p As G2dPunto) As Boolean
		' The new height is the vertical distance from the segment's upper barycentre down to the
		' given point, so a point 2.5 below it sets height i to 2.5. An index outside 0 to count-1
		' is rejected with nothing changed.
		If i < 0 OrElse i > m_tg2_connro - 1 Then Return False
		Dim pb As G2dPunto = m_db.tg3_baricentro_sup_(m_ppal, i)
		m_tg2_conh(i) = pb.y - p.y
		Return True
	End Function

	' Controlla congruenza punti notevoli
	Private Function ControllaPuntiNotevoli() As Boolean
		For i As Integer = 0 To m_tg2_connro - 1
			' Every segment must keep a strictly positive height, so a point at or above the upper
			' barycentre fails the check.
			If m_tg2_conh(i) <= 0 Then Return False
		Next
		Return True
	End Function

#Region "Interfaccia PuntiControllo"

	Public Overrides ReadOnly Property PcNum() As Integer
		Get
			Return m_tg2_connro
		End Get
	End Property

	Default Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
		Get
			' Read from the database, so it reflects committed data rather than an uncommitted
			' local edit.
			Return m_db.tg3_baricentro_inf_(m_ppal, i)
		End Get
	End Property

	Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean

		' Rounding to two decimals means stored heights keep that precision.
		If Not SpostaPuntiNotevoli(i, pc.Arrotondato(2)) Then Return False

		Dim rc As Boolean = ControllaPuntiNotevoli()

		' With pdef False the edit stays only in the local arrays as a preview. With pdef True a
		' valid edit is written back and an invalid one is undone by reloading.
		If pdef Then
			If rc Then
				m_db.tg2_connro(m_ppal) = m_tg2_connro
				For k As Integer = 0 To m_db.tg2_connro(m_ppal) - 1
					m_db.tg2_conh(m_ppal, k) = m_tg2_conh(k)
					m_db.tg2_cons0(m_ppal, k) = m_tg2_cons0(k)
					m_db.tg2_cons1(m_ppal, k) = m_tg2_cons1(k)
				Next
			Else
				m_tg2_connro = m_db.tg2_connro(m_ppal)
				For k As Integer = 0 To m_db.tg2_connro(m_ppal) - 1
					m_tg2_conh(k) = m_db.tg2_conh(m_ppal, k)
					m_tg2_cons0(k) = m_db.tg2_cons0(m_ppal, k)
					m_tg2_cons1(k) = m_db.tg2_cons1(m_ppal, k)
				Next
			End If
		End If

		Return rc

	End Function
#End Region

#Region "Interfaccia PuntiMedi"

	Public Overrides ReadOnly Property PmNum() As Integer
		Get
			Return m_tg2_connro
		End Get
	End Property

	Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As OmniaIS.G2dPunto
		Get
			Dim pb As G2dPunto = m_db.tg3_baricentro_sup_(m_ppal, i)
			Dim ba As G2dPunto = m_db.tg3_baricentro_inf_(m_ppal, i)
			Return G2d.PuntoMedio(pb, ba, 0.5)
		End Get
	End Property
#End Region

	Public Overrides Function Limiti() As OmniaIS.G2dRett
		Dim xmi, xma As Double
		m_db.tg3_estremi_x(m_ppal, xmi, xma)
		Dim zmi, zma As Double
		m_db.tg3_estremi_z(m_ppal, zmi, zma)
		Dim rett As New G2dRett(xmi, zma, xma, zmi)
		Return rett
	End Function

	Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As OmniaIS.G2dRett
		Dim rt1 As G2dRett = Limiti()
		Dim s As Double = 0.5 * (rt1.Base + rt1.Altezza)
		' A non-positive half-sum of width and height means a degenerate extent, so G2dRett.Nullo
		' is returned and no dimensions are measured.
		If s <= 0 Then Return G2dRett.Nullo
		Dim sqt0 As New CadStileQuota
		CadImpostaStileQuota(sqt0)
		rt1.Trasforma(tr_rf)

		Dim rett As G2dRett = rt1
		If m_dquo Then
			' Segments stack downward from zero: heights 3 and 2 give segment 0 from 0 to -3 and
			' segment 1 from -3 to -5.
			Dim zi As Double = 0
			For i As Integer = 0 To m_tg2_connro - 1
				Dim s1 As Double = zi - m_tg2_conh(i)

				Dim x0 As Double = m_db.se2_zmiG(m_tg2_cons0(i))
				Dim xa As Double = m_db.se2_zmaG(m_tg2_cons0(i))

				Dim x1 As Double = m_db.se2_zmiG(m_tg2_cons1(i))
				Dim xb As Double = m_db.se2_zmaG(m_tg2_cons1(i))

				Dim vh As Double = m_tg2_conh(i)
				Dim th As String = g_dp.UnitaMisura.TestoNumero(vh, UMisConvenzioni.Tipologia.Quota, UMis.OpzTesto.Predefinito.OpzioniNumero)

				rt1 = Cad.LimitiQuota(dis, New G2dPunto(x1, s1), New G2dPunto(x0, zi), New G2dPunto(x1, s1), Cad.TipoQuota.Verticale, _
					G2d.Allineamento.SopraCentro, th, tr_rf, sqt0)

				rett.Includi(rt1.PMin)
				rett.Includi(rt1.PMax)

				zi = s1
			Next
		End If

		If m_ddat Then
			' The data block uses half the dimension text height as offset, the same value
			' DisegnaElemento passes.
			LimitiDati(dis, tr_rf, ist, rett, 0.5 * sqt0.Testo.Altezza)
		End If

		Return rett
	End Function

	Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
		Dim rt1 As G2dRett = Limiti()
		Dim s As Double = 0.5 * (rt1.Base + rt1.Altezza)
		If s <= 0 Then Exit Sub

		Dim ste As New CadStileTratto
		CadImpostaStileTratto(ste)
		Dim sr1 As New CadStileRetino
		CadImpostaStileRetinoSezione(sr1)

		Dim sr0 As New CadStileRetino
		CadImpostaStileRetinoErrore(sr0)

		Dim sqt0 As New CadStileQuota
		CadImpostaStileQuota(sqt0)

		Dim zi As Double = 0
		For i As Integer = 0 To m_tg2_connro - 1
			Dim z1 As Double = zi - m_tg2_conh(i)

			Dim x0 As Double = m_db.se2_zmiG(m_tg2_cons0(i))
			Dim xa As Double = m_db.se2_zmaG(m_tg2_cons0(i))

			Dim x1 As Double = m_db.se2_zmiG(m_tg2_cons1(i))
			Dim xb As Double = m_db.se2_zmaG(m_tg2_cons1(i))

			' Trapezoid whose top edge spans the top section's width and whose bottom edge spans
			' the bottom section's.
			Dim pg1 As New G2dPoligono(4)
			pg1.Vertice(0) = New G2dPunto(x0, zi)
			pg1.Vertice(1) = New G2dPunto(xa, zi)
			pg1.Vertice(2) = New G2dPunto(xb, z1)
			pg1.Vertice(3) = New G2dPunto(x1, z1)

			' Incompatible section pairs get the error hatch instead of the section hatch.
			If m_db.se3_sezioni_compatibili_(m_tg2_cons0(i), m_tg2_cons1(i)) Then
				Cad.DisegnaPoligono(dis, pg1, tr_rf, tr_fd, Color.Black, ste, sr1, opzd)
			Else
				Cad.DisegnaPoligono(dis, pg1, tr_rf, tr_fd, Color.Black, ste, sr0, opzd)
			End If

			If m_dquo Then
				Dim vh As Double = m_tg2_conh(i)
				Dim th As String = g_dp.UnitaMisura.TestoNumero(vh, UMisConvenzioni.Tipologia.Quota, UMis.OpzTesto.Predefinito.OpzioniNumero)
				Cad.DisegnaQuota(dis, New G2dPunto(x1, z1), New G2dPunto(x0, zi), New G2dPunto(x1, z1), th, _
					Cad.TipoQuota.Verticale, G2d.Allineamento.SopraCentro, tr_rf, tr_fd, Color.Black, sqt0, opzd)
			End If

			zi = z1

		Next

		If m_ddat Then
			EseguiDisegnoDati(dis, tr_rf, tr_fd, ist, opzd, 0.5 * sqt0.Testo.Altezza)
		End If

	End Sub

	Public Overrides Function Clone() As CadElemento
		' The clone reloads from the database, so local edits not committed with pdef True are not
		' carried over.
		Return New PrxTiPaGenerale(m_db, m_ppal, m_dquo, m_ddat)
	End Function

End Class
