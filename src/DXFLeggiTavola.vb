''' <summary>
''' This reader subclass hooks the base reader's callbacks to collect lines and circles from a DXF
''' drawing. Each candidate is then moved from block space into drawing space, scaled, rounded and
''' filtered with the settings of the shared dialog. Layers and blocks are stored as they are read,
''' and later entities look them up by name. For that lookup to work, layers and block definitions
''' have to be read before the entities and inserts that use them. Entities that pass the filters go
''' into CerchiPal and SegmentiPal. Svuota resets every list between reads.
''' </summary>
Friend NotInheritable Class DXFLeggiTavola
	Inherits Global.OmniaIS.DXFLettore
	'
	Private m_d As DlgImportaDxf
	'
	Private m_dl As List(Of Global.OmniaIS.Dxf.DXFLayer)
	''' <summary>
	''' Block definitions that can be looked up by name. This list stays empty while c_teb is
	''' checked.
	''' </summary>
	Private m_db As List(Of Global.OmniaIS.Dxf.DXFBlock)
	''' <summary>
	''' Circles that passed TestPalo, in reading order.
	''' </summary>
	Private m_cerp As List(Of Global.OmniaIS.G2dCerchio)
	Private m_segp As List(Of Global.OmniaIS.G2dSegmento)
	'
	Friend Sub New(ByVal d As DlgImportaDxf)
		m_d = d
		'
		m_dl = New List(Of Global.OmniaIS.Dxf.DXFLayer)
		m_db = New List(Of Global.OmniaIS.Dxf.DXFBlock)
		m_cerp = New List(Of Global.OmniaIS.G2dCerchio)
		m_segp = New List(Of Global.OmniaIS.G2dSegmento)
	End Sub
	'
	Friend ReadOnly Property CerchiPal() As List(Of Global.OmniaIS.G2dCerchio)
		Get
			' The property hands out the live list, so Svuota also empties what callers are
			' holding.
			Return (m_cerp)
		End Get
	End Property
	'
	Friend ReadOnly Property SegmentiPal() As List(Of Global.OmniaIS.G2dSegmento)
		Get
			Return (m_segp)
		End Get
	End Property
	'
	Friend Sub Svuota()
		' Clearing layers and blocks too stops names from a previous drawing from matching
		' entities in the next one.
		m_dl.Clear()
		m_db.Clear()
		m_cerp.Clear()
		m_segp.Clear()
	End Sub
	'
	Private Function ValoriUguali(ByVal v1 As Double, ByVal v2 As Double) As Boolean
		' The c_ndc value sets the number of decimals. With nd = 3, a Z of 0.0004 rounds to 0 and
		' counts as equal to 0, but 0.0006 rounds to 0.001 and does not.
		Dim nd As Integer = Global.System.Convert.ToInt32(m_d.c_ndc.Value)
		v1 = Global.System.Math.Round(v1, nd)
		v2 = Global.System.Math.Round(v2, nd)
		If v1 <> v2 Then
			Return (False)
		Else
			Return (True)
		End If
	End Function
	'
	Private Function ArrotondaEScala(ByVal v As Double) As Double
		Dim nd As Integer = Global.System.Convert.ToInt32(m_d.c_ndc.Value)
		Dim cs As Double = Global.System.Convert.ToDouble(m_d.c_csv.Value)
		' The value is scaled first and rounded afterwards. For example, 1234.5678 with a scale of
		' 0.001 and 3 decimals gives 1.235.
		Return (Global.System.Math.Round(v * cs, nd))
	End Function
	'
	Private Function RicavaColore(ByVal e As Global.OmniaIS.Dxf.DXFEntity, ByVal ins As Global.OmniaIS.Dxf.DXFEntInsert) As Global.System.Drawing.Color
		' White is the fallback when the layer name matches no stored layer.
		Dim sc As Global.System.Drawing.Color = Global.System.Drawing.Color.White
		' In DXF ACI codes, 0 means ByBlock and 256 means ByLayer. A ByBlock entity takes its
		' colour from the insert, which may itself be ByLayer. Outside a block, 0 falls through to
		' the last branch.
		If e.Color = 0 AndAlso ins IsNot Nothing Then
			If ins.Color = 256 Then
				For i As Integer = 0 To m_dl.Count - 1
					If m_dl.Item(i).Name = ins.LayerName Then
						sc = Global.OmniaIS.Dxf.ColoreACI(m_dl.Item(i).Color)
						Exit For
					End If
				Next
			Else
				sc = Global.OmniaIS.Dxf.ColoreACI(ins.Color)
			End If
		ElseIf e.Color = 256 Then
			For i As Integer = 0 To m_dl.Count - 1
				If m_dl.Item(i).Name = e.LayerName Then
					sc = Global.OmniaIS.Dxf.ColoreACI(m_dl.Item(i).Color)
					Exit For
				End If
			Next
		Else
			sc = Global.OmniaIS.Dxf.ColoreACI(e.Color)
		End If
		Return (sc)
	End Function
	'
	Private Function RicavaBlocco(ByVal e As Global.OmniaIS.Dxf.DXFEntInsert) As Global.OmniaIS.Dxf.DXFBlock
		' This is a linear search, so with duplicate names the first block read wins.
		For i As Integer = 0 To m_db.Count - 1
			If m_db.Item(i).Name = e.BlockHeaderName Then
				Return (m_db.Item(i))
			End If
		Next
		Return (Nothing)
	End Function
	'
	Private Function RicavaPuntoBlocco(ByVal x As Double, ByVal y As Double, ByVal bl As Global.OmniaIS.Dxf.DXFBlock, ByVal ins As Global.OmniaIS.Dxf.DXFEntInsert) As Global.OmniaIS.G2dPunto
		' Top-level entities pass Nothing, so their coordinates stay unchanged.
		If bl Is Nothing OrElse ins Is Nothing Then Return (New Global.OmniaIS.G2dPunto(x, y))
		' Scaling is applied about the block base point, and only for positive factors; the result
		' is then shifted onto the insert point. Example: base (1,1), insert at (10,5), XScale 2
		' and point (3,1) give x = (3-1)*2+1+9 = 14 and y = 1+4 = 5.
		Dim sx As Double = ins.Point0.X - bl.BasePoint.X
		Dim sy As Double = ins.Point0.Y - bl.BasePoint.Y
		If ins.XScale > 0 Then x = (x - bl.BasePoint.X) * ins.XScale + bl.BasePoint.X
		If ins.YScale > 0 Then y = (y - bl.BasePoint.Y) * ins.YScale + bl.BasePoint.Y
		Return (New Global.OmniaIS.G2dPunto(x + sx, y + sy))
	End Function
	'
	Private Function RicavaLunghezzaBlocco(ByVal l As Double, ByVal bl As Global.OmniaIS.Dxf.DXFBlock, ByVal ins As Global.OmniaIS.Dxf.DXFEntInsert) As Double
		If bl Is Nothing OrElse ins Is Nothing Then Return (l)
		If ins.XScale > 0 AndAlso ins.YScale > 0 Then
			' The radius is scaled by the mean of both factors. A radius of 2 with scales 1 and 3
			' becomes 4.
			l *= 0.5 * (ins.XScale + ins.YScale)
		End If
		Return (l)
	End Function
	'
	Private Function TestPalo( _
		ByVal e As Global.OmniaIS.Dxf.DXFEntity, _
		ByVal ins As Global.OmniaIS.Dxf.DXFEntInsert, _
		ByVal p As Global.System.Nullable(Of Global.OmniaIS.G2dPunto), _
		ByVal d As Global.System.Nullable(Of Double) _
		) As Boolean
		'
		If m_d.c_icuc.Checked = True Then
			' Each enabled filter must pass, and disabled ones are skipped. Colour is compared by
			' ARGB value, and the layer by exact name.
			Dim c As Global.System.Drawing.Color = RicavaColore(e, ins)
			Dim cv As Global.System.Drawing.Color = m_d.CtrColoreLeggi(m_d.c_icvc)
			If c.ToArgb <> cv.ToArgb Then Return (False)
		End If
		'
		If m_d.c_icul.Checked = True AndAlso m_d.c_icvl.SelectedIndex >= 0 Then
			If m_d.c_icvl.Items(m_d.c_icvl.SelectedIndex).ToString <> e.LayerName Then Return (False)
		End If
		'
		If d.HasValue = True AndAlso m_d.c_icfd.Checked = True Then
			' Bounds are inclusive. A null d skips this test, and a null p skips the area test
			' below.
			If d.Value < m_d.c_icfd_min.NumValore OrElse d.Value > m_d.c_icfd_max.NumValore Then Return (False)
		End If
		'
		If p.HasValue = True AndAlso m_d.c_icfl.Checked = True Then
			If p.Value.x < m_d.c_icflx0.NumValore OrElse p.Value.x > m_d.c_icflx1.NumValore OrElse _
				p.Value.y < m_d.c_icfly0.NumValore OrElse p.Value.y > m_d.c_icfly1.NumValore _
				Then Return (False)
		End If
		'
		Return (True)
	End Function
	'
	Private Sub Aggiungi( _
		ByVal e As Global.OmniaIS.Dxf.DXFEntLine, _
		ByVal bl As Global.OmniaIS.Dxf.DXFBlock, _
		ByVal ins As Global.OmniaIS.Dxf.DXFEntInsert _
		)
		' A line is dropped unless both Z values round to zero.
		Dim ok As Boolean = True
		If ValoriUguali(e.Point0.Z, 0) = False Then
			ok = False
		ElseIf ValoriUguali(e.Point1.Z, 0) = False Then
			ok = False
		End If
		If ok = False Then Return
		Dim p0 As Global.OmniaIS.G2dPunto = RicavaPuntoBlocco(e.Point0.X, e.Point0.Y, bl, ins)
		p0.x = ArrotondaEScala(p0.x)
		p0.y = ArrotondaEScala(p0.y)
		Dim p1 As Global.OmniaIS.G2dPunto = RicavaPuntoBlocco(e.Point1.X, e.Point1.Y, bl, ins)
		p1.x = ArrotondaEScala(p1.x)
		p1.y = ArrotondaEScala(p1.y)
		Dim sg As New Global.OmniaIS.G2dSegmento(p0, p1)
		' The length is measured after scaling. When c_ilad is checked, the fixed c_ilad_d value
		' replaces it, so the size filter tests that value instead.
		Dim d As Double = Global.OmniaIS.G2d.DistanzaPuntoPunto(p0, p1)
		If m_d.c_ilad.Checked = True Then d = m_d.c_ilad_d.NumValore
		' Lines are kept only while c_icsc1 is unchecked. The area filter tests their midpoint.
		If m_d.c_icsc1.Checked = False Then
			If TestPalo(e, ins, Global.OmniaIS.G2d.PuntoMedio(p0, p1, 0.5), d) = True Then
				m_segp.Add(sg)
			End If
		End If
	End Sub
	'
	Private Sub Aggiungi( _
		ByVal e As Global.OmniaIS.Dxf.DXFEntCircle, _
		ByVal bl As Global.OmniaIS.Dxf.DXFBlock, _
		ByVal ins As Global.OmniaIS.Dxf.DXFEntInsert _
		)
		' All circles are skipped while c_icsc0 is checked.
		If m_d.c_icsc0.Checked = True Then Return
		Dim ok As Boolean = True
		If ValoriUguali(e.Point0.Z, 0) = False Then
			ok = False
		End If
		If ok = False Then Return
		Dim p0 As Global.OmniaIS.G2dPunto = RicavaPuntoBlocco(e.Point0.X, e.Point0.Y, bl, ins)
		p0.x = ArrotondaEScala(p0.x)
		p0.y = ArrotondaEScala(p0.y)
		Dim r As Double = RicavaLunghezzaBlocco(e.Radius, bl, ins)
		r = ArrotondaEScala(r)
		Dim c As New Global.OmniaIS.G2dCerchio(p0.x, p0.y, 2 * r)
		' The size filter receives 2r. For example, a radius of 0.25 is tested as 0.5.
		If TestPalo(e, ins, c.Centro, 2 * r) = True Then
			m_cerp.Add(c)
		End If
	End Sub
	'
	Protected Overrides Sub LettoLayer(ByVal la As Global.OmniaIS.Dxf.DXFLayer)
		MyBase.LettoLayer(la)
		' The layer is stored so that RicavaColore can resolve ByLayer colours.
		m_dl.Add(la)
	End Sub
	'
	Protected Overrides Sub LettoBlock(ByVal bl As Global.OmniaIS.Dxf.DXFBlock)
		MyBase.LettoBlock(bl)
		' Without stored blocks, inserts find nothing to expand, so block contents produce no
		' entities.
		If m_d.c_teb.Checked = True Then Return
		m_db.Add(bl)
	End Sub
	'
	Protected Overrides Sub LettoEntInsert(ByVal e As Global.OmniaIS.Dxf.DXFEntInsert)
		MyBase.LettoEntInsert(e)
		If m_d.c_teb.Checked = True Then Return
		Dim b As Global.OmniaIS.Dxf.DXFBlock = RicavaBlocco(e)
		' An insert whose block has not been stored is ignored.
		If b Is Nothing Then Return
		' Each insert adds its own transformed copy of every line and circle in the block, so a
		' block inserted twice contributes twice.
		For i As Integer = 0 To b.Entities.NumeroEntLine - 1
			Aggiungi(b.Entities.EntLine(i), b, e)
		Next
		For i As Integer = 0 To b.Entities.NumeroEntCircle - 1
			Aggiungi(b.Entities.EntCircle(i), b, e)
		Next
	End Sub
	'
	Protected Overrides Sub LettoEntLine(ByVal e As Global.OmniaIS.Dxf.DXFEntLine)
		MyBase.LettoEntLine(e)
		Aggiungi(e, Nothing, Nothing)
	End Sub
	'
	Protected Overrides Sub LettoEntCircle(ByVal e As Global.OmniaIS.Dxf.DXFEntCircle)
		MyBase.LettoEntCircle(e)
		Aggiungi(e, Nothing, Nothing)
	End Sub
	'
End Class
