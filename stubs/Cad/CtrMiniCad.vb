' Stand-in for the maker's library (OmniaIS.CtrMiniCad): a UserControl that shows an ICadDisegno with GDI+.
' It maps the mouse to drawing coordinates (ISCadMouseEventArgs), zooms (wheel), pans (middle button),
' fits the view, shows and snaps to a grid and to element nodes, locks and moves nodes, and finds the
' element under the mouse. It is a plain stand-in, not a CAD system.
Namespace OmniaIS
    Partial Public Class CtrMiniCad
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        ' The Designer brackets its settings with BeginInit/EndInit: the view is drawn once they are all set.
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            CadSospendiDisegno = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            CadSospendiDisegno = False
        End Sub

        Partial Public Class ISCadMouseEventArgs
            Inherits EventArgs
            ' Drawing point under the mouse, and the same point after snapping (grid or node).
            Public ReadOnly PuntoReale As G2dPunto
            Public ReadOnly TrappolaPuntoReale As G2dPunto
            ' Sheet point (the control has no paper space: it equals PuntoReale) and mouse pixel.
            Public ReadOnly PuntoFoglio As G2dPunto
            Public ReadOnly PuntoMouse As Point
            Public ReadOnly Button As MouseButtons
            Public ReadOnly Clicks As Integer
            Public Sub New(ByVal pr As G2dPunto, ByVal pt As G2dPunto, ByVal pm As Point, ByVal b As MouseButtons, ByVal clicks As Integer)
                PuntoReale = pr : TrappolaPuntoReale = pt : PuntoFoglio = pr : PuntoMouse = pm : Button = b : Me.Clicks = clicks
            End Sub
        End Class

        Public Enum ModoMargini
            Per_finestra
            TuttoInterno
            TutteQuotaReale
            TermineLAUTZ
            Ridimensiona
            PercentualeRangePugno
            MarginiAdattiPixel
            GriglieTesto
        End Enum

        ' Rubber band shown while a command waits for its second point.
        Friend Enum TipoElastico
            Nessuno
            Segmento
            Finestra
        End Enum

        Public Event ISCadMouseClick(ByVal sender As Object, ByVal e As ISCadMouseEventArgs)
        Public Event ISCadMouseDoubleClick(ByVal sender As Object, ByVal e As ISCadMouseEventArgs)
        Public Event ISCadMouseMove(ByVal sender As Object, ByVal e As ISCadMouseEventArgs)

        Private WithEvents m_dis As New CadDisegno
        Private m_scala As Double = 1
        Private m_cx, m_cy As Double
        Private m_vistaValida As Boolean
        Private m_sospeso As Boolean
        Private m_trappole As New HashSet(Of Integer)
        Private m_nodiVisibili As Boolean
        Private m_bloccati As New List(Of KeyValuePair(Of CadElemento, Integer))
        Private m_pan As Boolean
        Private m_panDa As Point
        Private m_elastico As TipoElastico
        Private m_elasticoDa As G2dPunto
        Private m_mouse As G2dPunto

        Public Sub New()
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.Selectable, True)
            BackColor = Color.White
            m_trappole.Add(CInt(CadTipoTrappola.Griglia))
            m_trappole.Add(CInt(CadTipoTrappola.Nodo))
        End Sub

        ' The control is used wherever the program wants the drawing it shows.
        Public Shared Widening Operator CType(ByVal c As CtrMiniCad) As ICadDisegno
            If c Is Nothing Then Return Nothing
            Return c.m_dis
        End Operator

        Public ReadOnly Property CadDisegno As ICadDisegno
            Get
                Return m_dis
            End Get
        End Property

        Public ReadOnly Property CadLivelli As CadInsLivelli
            Get
                Return m_dis.Livelli
            End Get
        End Property

        Public ReadOnly Property CadStili As CadInsStili
            Get
                Return m_dis.Stili
            End Get
        End Property

        ' While True the control does not repaint; setting it back to False repaints once.
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property CadSospendiDisegno As Boolean
            Get
                Return m_sospeso
            End Get
            Set(ByVal value As Boolean)
                m_sospeso = value
                If Not value Then Invalidate()
            End Set
        End Property

        Public Property CadTrappolaAttiva As Boolean
        Public Property CadTrappolaGrigliaPassoX As Double = 100
        Public Property CadTrappolaGrigliaPassoY As Double = 100
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property CadTrappolaGrigliaOrigine As G2dPunto
        ' Snap and node distances are in pixels.
        Public Property CadTrappolaDistanza As Double = 10
        Public Property CadNodiDistanza As Double = 10
        Public Property CadNodiAttivi As Boolean
        Public Property CadSoloLimitiTZ As Boolean
        Public Property CadDisegnaLimiti As Boolean
        Public Property CadModoMargini As ModoMargini = ModoMargini.Per_finestra
        Public Property CadMarginiPixel As Integer = 12
        Public Property CadMarginiDisegnoPixel As Integer = 8
        Public Property CadMarginiTestoPixel As Integer = 10
        Public Property CadMarginiColoreSfondo As Color = Color.BurlyWood

        ' ------------------------------------------------------------ drawing content
        Public Sub CadSvuotaLivelliEStili()
            m_bloccati.Clear()
            m_dis.SvuotaTutto()
        End Sub

        Public Sub CadSvuotaLivelloAttivo()
            m_bloccati.Clear()
            m_dis.SvuotaLivelloAttivo()
        End Sub

        Public Sub CadAggiungiSegmento(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal nome As String, ByVal col As Color)
            m_dis.AggiungiSegmento(p0, p1, nome, col)
        End Sub

        Public Sub CadAggiungiCerchio(ByVal c As G2dPunto, ByVal diametro As Double, ByVal nome As String, ByVal col As Color)
            m_dis.AggiungiCerchio(c, diametro, nome, col)
        End Sub

        Public Sub CadAggiungiPoligono(ByVal pol As G2dPoligono, ByVal nome As String, ByVal col As Color)
            m_dis.AggiungiPoligono(pol, nome, col)
        End Sub

        Public Sub CadAggiungiTesto(ByVal p As G2dPunto, ByVal txt As String, ByVal rot As Double, ByVal all As G2d.Allineamento, ByVal nome As String, ByVal col As Color)
            m_dis.AggiungiTesto(p, txt, rot, all, nome, col)
        End Sub

        Private Sub m_dis_Modificato(ByVal sender As Object, ByVal e As EventArgs) Handles m_dis.Modificato
            If Not m_sospeso Then Invalidate()
        End Sub

        ' ------------------------------------------------------------ view
        Private ReadOnly Property Margine As Integer
            Get
                Return Math.Max(0, CadMarginiPixel)
            End Get
        End Property

        Private Function AreaDisegno() As Rectangle
            Dim m As Integer = Margine
            Return New Rectangle(m, m, Math.Max(1, ClientSize.Width - 2 * m), Math.Max(1, ClientSize.Height - 2 * m))
        End Function

        Private Function Disegnatore(ByVal g As Graphics) As WGdiDisegnatore
            Dim d As New WGdiDisegnatore(g)
            d.ImpostaVista(m_scala, m_cx, m_cy, 0.5 * ClientSize.Width, 0.5 * ClientSize.Height)
            Return d
        End Function

        ' Fits the whole drawing into the control.
        Public Sub CadVistaOttimizza()
            Dim d As New WGdiDisegnatore(Nothing)
            Dim r As Rectangle = AreaDisegno()
            d.Adatta(m_dis, r, Math.Max(0, CadMarginiDisegnoPixel))
            Dim c As G2dPunto = d.Reale(0.5 * ClientSize.Width, 0.5 * ClientSize.Height)
            m_scala = d.Scala : m_cx = c.x : m_cy = c.y
            m_vistaValida = True
            If Not m_sospeso Then Invalidate()
        End Sub

        ' Zooms by fattore (>1 enlarges) keeping the drawing point p where it is on screen.
        Public Sub CadZoom(ByVal fattore As Double, ByVal p As G2dPunto)
            If fattore <= 0 Then Return
            m_scala *= fattore
            m_cx = p.x + (m_cx - p.x) / fattore
            m_cy = p.y + (m_cy - p.y) / fattore
            m_vistaValida = True
            Invalidate()
        End Sub

        ' Moves the view so that the drawing point da ends up where a is.
        Public Sub CadPanVista(ByVal da As G2dPunto, ByVal a As G2dPunto)
            m_cx -= a.x - da.x
            m_cy -= a.y - da.y
            m_vistaValida = True
            Invalidate()
        End Sub

        Public Function CadPuntoRealeDaForm(ByVal x As Double, ByVal y As Double) As G2dPunto
            Return Disegnatore(Nothing).Reale(x, y)
        End Function

        Public Function CadPuntoFormDaReale(ByVal x As Double, ByVal y As Double) As Point
            Dim p As PointF = Disegnatore(Nothing).Dispositivo(New G2dPunto(x, y))
            Return New Point(CInt(Math.Round(p.X)), CInt(Math.Round(p.Y)))
        End Function

        Public Function CadPuntoFoglioDaReale(ByVal x As Double, ByVal y As Double) As G2dPunto
            Return New G2dPunto(x, y)
        End Function

        ' Saves the drawing as a picture (JPEG unless the extension says PNG or BMP).
        Public Sub CadSalvaImmagine(ByVal nomefile As String, ByVal dimpix As Integer)
            m_dis.SalvaImmagine(nomefile, dimpix)
        End Sub

        ' Saves the drawing as a DXF text file.
        Public Sub CadEsportaDxf(ByVal nomefile As String, ByVal opz As Cad.OpzEsportaDxf)
            m_dis.EsportaDxf(nomefile, opz)
        End Sub

        ' ------------------------------------------------------------ snapping
        Private Shared Function Gruppo(ByVal t As CadTipoTrappola) As Integer
            Select Case t
                Case CadTipoTrappola.Griglia, CadTipoTrappola.cdTrappola_Griglia : Return CInt(CadTipoTrappola.Griglia)
                Case CadTipoTrappola.Nodo, CadTipoTrappola.Nodi, CadTipoTrappola.cdTrappola_NodoDoc, CadTipoTrappola.ModificaVertice : Return CInt(CadTipoTrappola.Nodo)
                Case Else : Return CInt(t)
            End Select
        End Function

        Public Sub CadTrappolaAttivaTipo(ByVal t As CadTipoTrappola, ByVal att As Boolean)
            If att Then m_trappole.Add(Gruppo(t)) Else m_trappole.Remove(Gruppo(t))
            Invalidate()
        End Sub

        Public Function CadTrappolaTipoAttivo(ByVal t As CadTipoTrappola) As Boolean
            Return m_trappole.Contains(Gruppo(t))
        End Function

        Public Sub CadTrappolaAttivaTutti(ByVal att As Boolean)
            m_trappole.Clear()
            If att Then
                For Each t As CadTipoTrappola In [Enum].GetValues(GetType(CadTipoTrappola))
                    m_trappole.Add(Gruppo(t))
                Next
            End If
            Invalidate()
        End Sub

        Private ReadOnly Property GrigliaAttiva As Boolean
            Get
                Return CadTrappolaAttiva AndAlso CadTrappolaTipoAttivo(CadTipoTrappola.Griglia) AndAlso CadTrappolaGrigliaPassoX > 0 AndAlso CadTrappolaGrigliaPassoY > 0
            End Get
        End Property

        ' Nodes of the elements on layers that can be snapped to.
        Private Iterator Function Nodi() As IEnumerable(Of KeyValuePair(Of CadElemento, Integer))
            For Each kv As KeyValuePair(Of CadLivello, CadElemento) In m_dis.Elementi()
                If Not kv.Key.Intrappolabile Then Continue For
                Dim n As Integer = 0
                Try
                    n = kv.Value.PcNum
                Catch ex As Exception
                    n = 0
                End Try
                For i As Integer = 0 To n - 1
                    Yield New KeyValuePair(Of CadElemento, Integer)(kv.Value, i)
                Next
            Next
        End Function

        Private Function NodoVicino(ByVal p As G2dPunto, ByVal distpix As Double, ByRef trovato As G2dPunto) As Boolean
            Dim dmax As Double = distpix / m_scala
            Dim dmin As Double = Double.MaxValue
            For Each kv As KeyValuePair(Of CadElemento, Integer) In Nodi()
                Dim q As G2dPunto = kv.Key.PcVal(kv.Value)
                Dim d As Double = Math.Sqrt((q.x - p.x) ^ 2 + (q.y - p.y) ^ 2)
                If d <= dmax AndAlso d < dmin Then dmin = d : trovato = q
            Next
            Return dmin < Double.MaxValue
        End Function

        ' The point p after snapping: first to a node, then to the grid.
        Public Function CadPuntoTrappola(ByVal p As G2dPunto) As G2dPunto
            If Not CadTrappolaAttiva Then Return p
            Dim q As G2dPunto
            If CadTrappolaTipoAttivo(CadTipoTrappola.Nodo) AndAlso NodoVicino(p, CadTrappolaDistanza, q) Then Return q
            If GrigliaAttiva Then
                Dim o As G2dPunto = CadTrappolaGrigliaOrigine
                Return New G2dPunto(o.x + Math.Round((p.x - o.x) / CadTrappolaGrigliaPassoX) * CadTrappolaGrigliaPassoX,
                                    o.y + Math.Round((p.y - o.y) / CadTrappolaGrigliaPassoY) * CadTrappolaGrigliaPassoY)
            End If
            Return p
        End Function

        ' ------------------------------------------------------------ nodes
        Public Sub CadNodiAttivaTutti()
            m_nodiVisibili = True
            Invalidate()
        End Sub

        Public Sub CadNodiAttivaNessuno()
            m_nodiVisibili = False
            m_bloccati.Clear()
            Invalidate()
        End Sub

        Public ReadOnly Property CadNodiBloccati As Integer
            Get
                Return m_bloccati.Count
            End Get
        End Property

        ' Locks the nodes within CadNodiDistanza pixels of p and returns the nearest of them (p when none).
        Public Function CadNodiBlocca(ByVal p As G2dPunto) As G2dPunto
            m_bloccati.Clear()
            Dim dmax As Double = CadNodiDistanza / m_scala
            Dim dmin As Double = Double.MaxValue
            Dim res As G2dPunto = p
            For Each kv As KeyValuePair(Of CadElemento, Integer) In Nodi()
                Dim q As G2dPunto = kv.Key.PcVal(kv.Value)
                Dim d As Double = Math.Sqrt((q.x - p.x) ^ 2 + (q.y - p.y) ^ 2)
                If d <= dmax Then
                    m_bloccati.Add(kv)
                    If d < dmin Then dmin = d : res = q
                End If
            Next
            Invalidate()
            Return res
        End Function

        ' Moves the locked nodes by (dx, dy), confirms the change to their elements and unlocks them.
        Public Sub CadSpostaNodiBloccati(ByVal dx As Double, ByVal dy As Double)
            For Each kv As KeyValuePair(Of CadElemento, Integer) In m_bloccati
                Dim q As G2dPunto = kv.Key.PcVal(kv.Value)
                kv.Key.PcImposta(kv.Value, New G2dPunto(q.x + dx, q.y + dy), True)
            Next
            m_bloccati.Clear()
            m_dis.Cambiato()
        End Sub

        ' ------------------------------------------------------------ info
        ' Finds the element of a selectable layer nearest to the pixel (x, y), within dist pixels: tipo gets its
        ' name, sogg its layer, ogg its info text ("|key=value|..."), pf the drawing point.
        Public Function CadRicercaInfo(ByVal x As Double, ByVal y As Double, ByVal dist As Double, ByRef tipo As String, ByRef sogg As String, ByRef ogg As String, ByRef pf As G2dPunto) As Boolean
            Dim wd As WGdiDisegnatore = Disegnatore(Nothing)
            Dim p As G2dPunto = wd.Reale(x, y)
            pf = p
            tipo = String.Empty : sogg = String.Empty : ogg = String.Empty
            Dim dmax As Double = Math.Max(1, dist) / m_scala
            Dim best As KeyValuePair(Of CadLivello, CadElemento) = Nothing
            Dim dmin As Double = Double.MaxValue
            Dim id As New G2dTrasf
            For Each kv As KeyValuePair(Of CadLivello, CadElemento) In m_dis.Elementi()
                If Not kv.Key.Selezionabile Then Continue For
                Dim d As Double
                Try
                    d = kv.Value.Distanza(p, wd, id, m_dis.Stili)
                Catch ex As Exception
                    Continue For
                End Try
                If d <= dmax AndAlso d < dmin Then dmin = d : best = kv
            Next
            If best.Value Is Nothing Then Return False
            tipo = best.Value.Nome
            sogg = best.Key.Nome
            ogg = best.Value.InfoStringaPunto(p, wd, id, m_dis.Stili)
            Return True
        End Function

        ' ------------------------------------------------------------ rubber band (commands)
        Friend Sub ImpostaElastico(ByVal t As TipoElastico, ByVal da As G2dPunto)
            m_elastico = t
            m_elasticoDa = da
            Invalidate()
        End Sub

        ' ------------------------------------------------------------ painting
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If m_sospeso Then Return
            If Not m_vistaValida Then CadVistaOttimizza()
            Dim g As Graphics = e.Graphics
            Dim m As Integer = Margine
            If m > 0 Then g.Clear(CadMarginiColoreSfondo)
            Dim r As Rectangle = AreaDisegno()
            Using b As New SolidBrush(m_dis.ColoreSfondo)
                g.FillRectangle(b, r)
            End Using
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.SetClip(r)
            Dim wd As WGdiDisegnatore = Disegnatore(g)
            If GrigliaAttiva Then DisegnaGriglia(g, wd, r)
            m_dis.Disegna(wd)
            If CadDisegnaLimiti Then
                Dim lim As G2dRett = m_dis.LimitiTotali(wd)
                If Not lim.Vuoto Then
                    Dim a As PointF = wd.Dispositivo(New G2dPunto(lim.MinX, lim.MaxY)), b As PointF = wd.Dispositivo(New G2dPunto(lim.MaxX, lim.MinY))
                    Using pn As New Pen(Color.Gray, 1) With {.DashStyle = Drawing2D.DashStyle.Dot}
                        g.DrawRectangle(pn, a.X, a.Y, b.X - a.X, b.Y - a.Y)
                    End Using
                End If
            End If
            If m_nodiVisibili AndAlso CadNodiAttivi Then
                Using pn As New Pen(Color.Blue, 1), br As New SolidBrush(Color.Red)
                    For Each kv As KeyValuePair(Of CadElemento, Integer) In Nodi()
                        Dim q As PointF = wd.Dispositivo(kv.Key.PcVal(kv.Value))
                        g.DrawRectangle(pn, q.X - 3, q.Y - 3, 6, 6)
                    Next
                    For Each kv As KeyValuePair(Of CadElemento, Integer) In m_bloccati
                        Dim q As PointF = wd.Dispositivo(kv.Key.PcVal(kv.Value))
                        g.FillRectangle(br, q.X - 3, q.Y - 3, 6, 6)
                    Next
                End Using
            End If
            If m_elastico <> TipoElastico.Nessuno Then
                Dim a As PointF = wd.Dispositivo(m_elasticoDa), b As PointF = wd.Dispositivo(m_mouse)
                Using pn As New Pen(Color.DimGray, 1) With {.DashStyle = Drawing2D.DashStyle.Dash}
                    If m_elastico = TipoElastico.Segmento Then
                        g.DrawLine(pn, a, b)
                    Else
                        g.DrawRectangle(pn, Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Abs(b.X - a.X), Math.Abs(b.Y - a.Y))
                    End If
                End Using
            End If
            g.ResetClip()
            MyBase.OnPaint(e)
        End Sub

        Private Sub DisegnaGriglia(ByVal g As Graphics, ByVal wd As WGdiDisegnatore, ByVal r As Rectangle)
            Dim px As Double = CadTrappolaGrigliaPassoX * m_scala, py As Double = CadTrappolaGrigliaPassoY * m_scala
            If px < 6 OrElse py < 6 Then Return
            Dim p0 As G2dPunto = wd.Reale(r.Left, r.Bottom), p1 As G2dPunto = wd.Reale(r.Right, r.Top)
            Dim o As G2dPunto = CadTrappolaGrigliaOrigine
            Dim i0 As Long = CLng(Math.Floor((p0.x - o.x) / CadTrappolaGrigliaPassoX)), i1 As Long = CLng(Math.Ceiling((p1.x - o.x) / CadTrappolaGrigliaPassoX))
            Dim j0 As Long = CLng(Math.Floor((p0.y - o.y) / CadTrappolaGrigliaPassoY)), j1 As Long = CLng(Math.Ceiling((p1.y - o.y) / CadTrappolaGrigliaPassoY))
            If (i1 - i0) * (j1 - j0) > 40000 Then Return
            Using b As New SolidBrush(Color.DarkGray)
                For i As Long = i0 To i1
                    For j As Long = j0 To j1
                        Dim q As PointF = wd.Dispositivo(New G2dPunto(o.x + i * CadTrappolaGrigliaPassoX, o.y + j * CadTrappolaGrigliaPassoY))
                        g.FillRectangle(b, q.X - 1, q.Y - 1, 2, 2)
                    Next
                Next
            End Using
        End Sub

        ' ------------------------------------------------------------ mouse
        Private Function Argomenti(ByVal e As MouseEventArgs) As ISCadMouseEventArgs
            Dim pr As G2dPunto = CadPuntoRealeDaForm(e.X, e.Y)
            Return New ISCadMouseEventArgs(pr, CadPuntoTrappola(pr), e.Location, e.Button, e.Clicks)
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            If e.Button = MouseButtons.Middle Then
                m_pan = True
                m_panDa = e.Location
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Middle Then m_pan = False
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button = MouseButtons.Left Then RaiseEvent ISCadMouseClick(Me, Argomenti(e))
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If e.Button = MouseButtons.Left Then RaiseEvent ISCadMouseDoubleClick(Me, Argomenti(e))
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If m_pan Then
                m_cx -= (e.X - m_panDa.X) / m_scala
                m_cy += (e.Y - m_panDa.Y) / m_scala
                m_panDa = e.Location
                Invalidate()
            End If
            Dim a As ISCadMouseEventArgs = Argomenti(e)
            m_mouse = a.TrappolaPuntoReale
            If m_elastico <> TipoElastico.Nessuno Then Invalidate()
            RaiseEvent ISCadMouseMove(Me, a)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If e.Delta = 0 Then Return
            CadZoom(If(e.Delta > 0, 1.25, 0.8), CadPuntoRealeDaForm(e.X, e.Y))
        End Sub
    End Class
End Namespace
