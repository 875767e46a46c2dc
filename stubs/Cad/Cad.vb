' Stand-in for the maker's library (OmniaIS.Cad): the drawing options, enums and the shared primitives
' (draw with GDI+, bounds, DXF export) that the drawings and the program's CAD elements (Prx*) call.
Imports System.Drawing.Drawing2D

Namespace OmniaIS

    ' Snap kinds of the CAD control.
    Public Enum CadTipoTrappola
        Griglia
        cdTrappola_Griglia
        Nodo
        Nodi
        cdTrappola_NodoDoc
        PrimitivaGeo
        ModificaVertice
    End Enum

    Partial Public Class Cad

        ' Units of the sizes held by a style: drawing units, or millimetres on the sheet/screen.
        Public Enum DimensioniStile
            Normali
            Assolute
            Verdadero
            Modello
            INDISEGNO
            Inscalato
            StiliDisegnoNellaScala
            Grafiche
            Grafico
            Carta
            mm
            Assolute_mm
            In_mm
            InCm
            Impaginazione
            Frazionabili
            Unificato
            Spessore1
            Piccola
            NoDim
            Ingombro
        End Enum

        ' Dimension kinds; the numeric values 0 (aligned) and 2 (vertical) are used by the drawings.
        Public Enum TipoQuota
            Allineata = 0
            Orizzontale = 1
            Verticale = 2
            Obliqua = 3
            Monodirezionale = 4
            LineareOrizzontale = 5
        End Enum

        Public Enum TipoPuntaFreccia
            punta_freccia_chiusa
            Barretta
            Barra_Obliqua_45
            Tick
            Pallino
            PuntoPieno
            Quadrato
        End Enum

        ' How a text fits its box: Fisso keeps the style height, the others shrink it to fit.
        Public Enum MCAdattamento
            Fisso
            Riduci
            Stretto
            FitS
            Completo
            Forza
        End Enum

        Partial Public Class OpzDisegno
        End Class

        Partial Public Class OpzEsportaDxf
            ' Hatch fills are written as closed outlines on their own layer when True.
            Public EsportaRetini As Boolean = True
        End Class

        ' True when sizes of this kind are in drawing units (they zoom with the drawing). The control has no
        ' paper space (its sheet is the drawing), so sheet sizes (Carta, mm, In_mm) are drawing units too: the
        ' detail view gives its texts 40 and 25 beside a pile 800 long, and the result diagrams (In_mm,
        ' Frazionabili, Grafico) a text height of a fraction of the diagram's length. The reinforcement views
        ' (Grafiche, Assolute_mm) and the SPT profile (Impaginazione) size their texts by length settings
        ' times cst and leave room for them in drawing units, as the micropile and CPT views do with Assolute
        ' and INDISEGNO.
        Friend Shared Function InUnitaDisegno(ByVal d As DimensioniStile) As Boolean
            Select Case d
                Case DimensioniStile.Normali, DimensioniStile.Assolute, DimensioniStile.Verdadero, DimensioniStile.Modello,
                     DimensioniStile.INDISEGNO, DimensioniStile.Inscalato, DimensioniStile.StiliDisegnoNellaScala, DimensioniStile.Carta,
                     DimensioniStile.mm, DimensioniStile.In_mm, DimensioniStile.Frazionabili, DimensioniStile.Grafico,
                     DimensioniStile.Grafiche, DimensioniStile.Assolute_mm, DimensioniStile.Impaginazione
                    Return True
            End Select
            Return False
        End Function

        Private Shared Function Tr(ByVal p As G2dPunto, ByVal t As G2dTrasf) As G2dPunto
            If t Is Nothing Then Return p
            Return t.Trasforma(p)
        End Function

        ' Element point -> drawing point (tr_rf) -> sheet point (tr_fd).
        Private Shared Function Tr2(ByVal p As G2dPunto, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf) As G2dPunto
            Return Tr(Tr(p, tr_rf), tr_fd)
        End Function

        Private Shared Function Rett(ByVal pts As IEnumerable(Of G2dPunto)) As G2dRett
            Dim r As G2dRett = G2dRett.Nullo
            For Each p As G2dPunto In pts
                r.Includi(p)
            Next
            Return r
        End Function

        ' ---------------------------------------------------------------- drawing
        Public Shared Sub DisegnaSegmento(ByVal dis As WGdiDisegnatore, ByVal seg As G2dSegmento, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf,
                                          ByVal col As Color, ByVal sttr As CadStileTratto, ByVal opzd As OpzDisegno)
            If dis Is Nothing OrElse seg Is Nothing Then Return
            dis.Linee(New G2dPunto() {Tr2(seg.p0, tr_rf, tr_fd), Tr2(seg.p1, tr_rf, tr_fd)}, False, col, sttr)
        End Sub

        Public Shared Sub DisegnaPoligono(ByVal dis As WGdiDisegnatore, ByVal pol As G2dPoligono, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf,
                                          ByVal col As Color, ByVal sttr As CadStileTratto, ByVal stre As CadStileRetino, ByVal opzd As OpzDisegno)
            If dis Is Nothing OrElse pol Is Nothing OrElse pol.NumVertici < 2 Then Return
            Dim pts(pol.NumVertici - 1) As G2dPunto
            For i As Integer = 0 To pts.Length - 1
                pts(i) = Tr2(pol.Vertice(i), tr_rf, tr_fd)
            Next
            dis.Area(pts, stre, col)
            dis.Linee(pts, True, col, sttr)
        End Sub

        Public Shared Sub DisegnaCerchio(ByVal dis As WGdiDisegnatore, ByVal cer As G2dCerchio, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf,
                                         ByVal col As Color, ByVal sttr As CadStileTratto, ByVal stre As CadStileRetino, ByVal opzd As OpzDisegno)
            If dis Is Nothing OrElse cer Is Nothing Then Return
            Dim pts As G2dPunto() = PuntiCerchio(cer.Centro, cer.Raggio)
            For i As Integer = 0 To pts.Length - 1
                pts(i) = Tr2(pts(i), tr_rf, tr_fd)
            Next
            dis.Area(pts, stre, col)
            dis.Linee(pts, True, col, sttr)
        End Sub

        ' A circle as a 72-side polygon, so that any transformation maps it exactly like the other shapes.
        Friend Shared Function PuntiCerchio(ByVal c As G2dPunto, ByVal r As Double) As G2dPunto()
            Dim n As Integer = 72
            Dim pts(n - 1) As G2dPunto
            For i As Integer = 0 To n - 1
                Dim a As Double = 2 * Math.PI * i / n
                pts(i) = New G2dPunto(c.x + r * Math.Cos(a), c.y + r * Math.Sin(a))
            Next
            Return pts
        End Function

        Public Shared Sub DisegnaTesto(ByVal dis As WGdiDisegnatore, ByVal p As G2dPunto, ByVal txt As String, ByVal rot As Double, ByVal all As G2d.Allineamento,
                                       ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal col As Color, ByVal stte As CadStileTesto, ByVal opzd As OpzDisegno)
            If dis Is Nothing OrElse String.IsNullOrEmpty(txt) Then Return
            dis.Testo(Tr2(p, tr_rf, tr_fd), txt, rot, all, col, stte)
        End Sub

        Public Shared Sub DisegnaCasellaTesto(ByVal dis As WGdiDisegnatore, ByVal p As G2dPunto, ByVal lb As Double, ByVal ha As Double, ByVal txt As String,
                                              ByVal rot As Double, ByVal all As G2d.Allineamento, ByVal adatt As MCAdattamento, ByVal marg As G2d.MarginiRett,
                                              ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal col As Color, ByVal stte As CadStileTesto, ByVal opzd As OpzDisegno)
            If dis Is Nothing Then Return
            Dim c(3) As G2dPunto
            c(0) = Tr2(p, tr_rf, tr_fd)
            c(1) = Tr2(New G2dPunto(p.x + lb, p.y), tr_rf, tr_fd)
            c(2) = Tr2(New G2dPunto(p.x + lb, p.y + ha), tr_rf, tr_fd)
            c(3) = Tr2(New G2dPunto(p.x, p.y + ha), tr_rf, tr_fd)
            dis.Casella(c, lb, ha, txt, rot, all, adatt, marg, col, stte)
        End Sub

        Public Shared Sub DisegnaQuota(ByVal dis As WGdiDisegnatore, ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal txt As String,
                                       ByVal tipo As TipoQuota, ByVal all As G2d.Allineamento, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf,
                                       ByVal col As Color, ByVal stqu As CadStileQuota, ByVal opzd As OpzDisegno)
            If dis Is Nothing Then Return
            Dim g As GeometriaQuota = GeometriaQuota.Calcola(p0, p1, pq, tipo)
            If String.IsNullOrEmpty(txt) Then txt = g.TestoMisura(stqu)
            Dim a As G2dPunto = Tr2(g.A, tr_rf, tr_fd), b As G2dPunto = Tr2(g.B, tr_rf, tr_fd)
            Dim stl As CadStileQuota = If(stqu, New CadStileQuota)
            If Not stl.DisegnaSoloTesto Then
                Dim ste As New CadStileTratto With {.DimensioniStile = stl.DimensioniStile, .Tratto = stl.Estensione, .Riempimento = stl.RiempimentoEstensione}
                dis.Linee(New G2dPunto() {Tr2(g.E0, tr_rf, tr_fd), a}, False, col, ste)
                dis.Linee(New G2dPunto() {Tr2(g.E1, tr_rf, tr_fd), b}, False, col, ste)
                Dim stl2 As New CadStileTratto With {.DimensioniStile = stl.DimensioniStile, .Tratto = stl.Linea, .Riempimento = stl.RiempimentoLinea}
                dis.Linee(New G2dPunto() {a, b}, False, col, stl2)
                dis.Frecce(a, b, col, stl)
            End If
            Dim ang As Double = Math.Atan2(b.y - a.y, b.x - a.x)
            If ang > Math.PI / 2 + 0.000001 Then ang -= Math.PI
            If ang < -Math.PI / 2 + 0.000001 Then ang += Math.PI
            Dim stt As New CadStileTesto With {.DimensioniStile = stl.DimensioniStile, .Testo = stl.Testo, .UsaRiempimentoTesto = True, .RiempimentoTesto = stl.RiempimentoTesto}
            dis.Testo(New G2dPunto(0.5 * (a.x + b.x), 0.5 * (a.y + b.y)), txt, ang, all, col, stt)
        End Sub

        ' ---------------------------------------------------------------- bounds (drawing coordinates, after tr_rf)
        Public Shared Function LimitiSegmento(ByVal dis As WGdiDisegnatore, ByVal seg As G2dSegmento, ByVal tr_rf As G2dTrasf, ByVal sttr As CadStileTratto) As G2dRett
            Return Rett(New G2dPunto() {Tr(seg.p0, tr_rf), Tr(seg.p1, tr_rf)})
        End Function

        Public Shared Function LimitiTesto(ByVal dis As WGdiDisegnatore, ByVal p As G2dPunto, ByVal txt As String, ByVal all As G2d.Allineamento,
                                           ByVal rot As Double, ByVal tr_rf As G2dTrasf, ByVal stte As CadStileTesto) As G2dRett
            Dim q As G2dPunto = Tr(p, tr_rf)
            Dim w, h As Double
            WGdiDisegnatore.MisuraTesto(dis, txt, stte, w, h)
            Dim ox, oy As Double
            WGdiDisegnatore.Scostamento(all, w, h, ox, oy)
            Dim c As Double = Math.Cos(rot), s As Double = Math.Sin(rot)
            Dim pts As New List(Of G2dPunto)
            For Each xy As Double() In New Double()() {New Double() {ox, oy}, New Double() {ox + w, oy}, New Double() {ox + w, oy + h}, New Double() {ox, oy + h}}
                pts.Add(New G2dPunto(q.x + c * xy(0) - s * xy(1), q.y + s * xy(0) + c * xy(1)))
            Next
            Return Rett(pts)
        End Function

        Public Shared Function LimitiQuota(ByVal dis As WGdiDisegnatore, ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal tipo As TipoQuota,
                                           ByVal all As G2d.Allineamento, ByVal txt As String, ByVal tr_rf As G2dTrasf, ByVal stqu As CadStileQuota) As G2dRett
            Dim g As GeometriaQuota = GeometriaQuota.Calcola(p0, p1, pq, tipo)
            If String.IsNullOrEmpty(txt) Then txt = g.TestoMisura(stqu)
            Dim r As G2dRett = Rett(New G2dPunto() {Tr(g.E0, tr_rf), Tr(g.E1, tr_rf), Tr(g.A, tr_rf), Tr(g.B, tr_rf)})
            Dim stl As CadStileQuota = If(stqu, New CadStileQuota)
            Dim stt As New CadStileTesto With {.DimensioniStile = stl.DimensioniStile, .Testo = stl.Testo}
            Dim a As G2dPunto = Tr(g.A, tr_rf), b As G2dPunto = Tr(g.B, tr_rf)
            Dim rt As G2dRett = LimitiTesto(dis, New G2dPunto(0.5 * (a.x + b.x), 0.5 * (a.y + b.y)), txt, all, Math.Atan2(b.y - a.y, b.x - a.x), Nothing, stt)
            r.Includi(New G2dPunto(rt.MinX, rt.MinY))
            r.Includi(New G2dPunto(rt.MaxX, rt.MaxY))
            Return r
        End Function

        ' ---------------------------------------------------------------- DXF export (drawing coordinates, after tr_rf)
        Private Shared Function ColoreTratto(ByVal col As Color, ByVal sttr As CadStileTratto) As Color
            If sttr Is Nothing Then Return col
            Return sttr.ColoreLinea(col)
        End Function

        Public Shared Sub EsportaSegmento(ByVal sc As ICadDxfDisegno, ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal tr_rf As G2dTrasf, ByVal col As Color, ByVal sttr As CadStileTratto)
            If sc Is Nothing Then Return
            Dim a As G2dPunto = Tr(p0, tr_rf), b As G2dPunto = Tr(p1, tr_rf)
            sc.Linea(a.x, a.y, b.x, b.y, ColoreTratto(col, sttr))
        End Sub

        Private Shared Sub EsportaRetino(ByVal sc As ICadDxfDisegno, ByVal pts As G2dPunto(), ByVal stre As CadStileRetino, ByVal col As Color)
            If stre Is Nothing OrElse Not stre.Riempie Then Return
            sc.Retino(pts, If(stre.Riempimento.Colore.IsEmpty, col, stre.Riempimento.ColorePrincipale))
        End Sub

        Public Shared Sub EsportaPoligono(ByVal sc As ICadDxfDisegno, ByVal pol As G2dPoligono, ByVal tr_rf As G2dTrasf, ByVal col As Color, ByVal sttr As CadStileTratto, ByVal stre As CadStileRetino)
            If sc Is Nothing OrElse pol Is Nothing OrElse pol.NumVertici < 2 Then Return
            Dim pts(pol.NumVertici - 1) As G2dPunto
            For i As Integer = 0 To pts.Length - 1
                pts(i) = Tr(pol.Vertice(i), tr_rf)
            Next
            EsportaRetino(sc, pts, stre, col)
            sc.Polilinea(pts, True, ColoreTratto(col, sttr))
        End Sub

        Public Shared Sub EsportaCerchio(ByVal sc As ICadDxfDisegno, ByVal c As G2dPunto, ByVal r As Double, ByVal tr_rf As G2dTrasf, ByVal col As Color, ByVal sttr As CadStileTratto, ByVal stre As CadStileRetino)
            If sc Is Nothing Then Return
            Dim q As G2dPunto = Tr(c, tr_rf)
            If stre IsNot Nothing AndAlso stre.Riempie Then
                Dim pts As G2dPunto() = PuntiCerchio(c, r)
                For i As Integer = 0 To pts.Length - 1 : pts(i) = Tr(pts(i), tr_rf) : Next
                EsportaRetino(sc, pts, stre, col)
            End If
            sc.Cerchio(q.x, q.y, r, ColoreTratto(col, sttr))
        End Sub

        Public Shared Sub EsportaTesto(ByVal sc As ICadDxfDisegno, ByVal p As G2dPunto, ByVal txt As String, ByVal rot As Double, ByVal all As G2d.Allineamento,
                                       ByVal tr_rf As G2dTrasf, ByVal col As Color, ByVal stte As CadStileTesto)
            If sc Is Nothing OrElse String.IsNullOrEmpty(txt) Then Return
            Dim q As G2dPunto = Tr(p, tr_rf)
            Dim h As Double = 1
            If stte IsNot Nothing Then
                h = stte.Testo.Altezza
                If stte.UsaRiempimentoTesto AndAlso Not stte.RiempimentoTesto.Vuota Then col = stte.RiempimentoTesto.ColorePrincipale
            End If
            sc.Testo(q.x, q.y, h, txt, rot * 180 / Math.PI, all, col)
        End Sub

        Public Shared Sub EsportaQuota(ByVal sc As ICadDxfDisegno, ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal solotesto As Boolean,
                                       ByVal txt As String, ByVal tipo As TipoQuota, ByVal all As G2d.Allineamento, ByVal tr_rf As G2dTrasf,
                                       ByVal col As Color, ByVal stqu As CadStileQuota)
            If sc Is Nothing Then Return
            Dim g As GeometriaQuota = GeometriaQuota.Calcola(p0, p1, pq, tipo)
            If String.IsNullOrEmpty(txt) Then txt = g.TestoMisura(stqu)
            Dim stl As CadStileQuota = If(stqu, New CadStileQuota)
            Dim a As G2dPunto = Tr(g.A, tr_rf), b As G2dPunto = Tr(g.B, tr_rf)
            If Not (solotesto OrElse stl.DisegnaSoloTesto) Then
                Dim e0 As G2dPunto = Tr(g.E0, tr_rf), e1 As G2dPunto = Tr(g.E1, tr_rf)
                sc.Linea(e0.x, e0.y, a.x, a.y, col)
                sc.Linea(e1.x, e1.y, b.x, b.y, col)
                sc.Linea(a.x, a.y, b.x, b.y, col)
            End If
            sc.Testo(0.5 * (a.x + b.x), 0.5 * (a.y + b.y), stl.Testo.Altezza, txt, Math.Atan2(b.y - a.y, b.x - a.x) * 180 / Math.PI, all, col)
        End Sub

        ' ---------------------------------------------------------------- picture of a whole drawing
        ' Draws the drawing fitted into a bitmap whose longer side is dimpix pixels, on its background colour.
        Public Shared Function ImmagineBitmap(ByVal dis As ICadDisegno, ByVal dimpix As Integer) As Bitmap
            If dimpix < 16 Then dimpix = 16
            Dim w As Integer = dimpix, h As Integer = dimpix
            Dim lim As G2dRett = G2dRett.Nullo
            If dis IsNot Nothing Then lim = dis.LimitiTotali(Nothing)
            If Not lim.Vuoto Then
                Dim bx As Double = lim.MaxX - lim.MinX, by As Double = lim.MaxY - lim.MinY
                If bx > 0 AndAlso by > 0 Then
                    If bx >= by Then h = Math.Max(16, CInt(dimpix * by / bx)) Else w = Math.Max(16, CInt(dimpix * bx / by))
                End If
            End If
            Dim bmp As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(If(dis Is Nothing, Color.White, dis.ColoreSfondo))
                If dis IsNot Nothing Then
                    Dim wd As New WGdiDisegnatore(g)
                    wd.Adatta(dis, New Rectangle(0, 0, w, h), Math.Max(4, dimpix \ 50))
                    dis.Disegna(wd)
                End If
            End Using
            Return bmp
        End Function
    End Class

    ' Geometry of a dimension: measured points, extension-line feet (E0, E1) and dimension-line ends (A, B).
    Friend Class GeometriaQuota
        Public E0, E1, A, B As G2dPunto
        Public Misura As Double

        Public Shared Function Calcola(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal tipo As Cad.TipoQuota) As GeometriaQuota
            Dim g As New GeometriaQuota With {.E0 = p0, .E1 = p1}
            Select Case tipo
                Case Cad.TipoQuota.Verticale
                    g.A = New G2dPunto(pq.x, p0.y) : g.B = New G2dPunto(pq.x, p1.y)
                    g.Misura = Math.Abs(p1.y - p0.y)
                Case Cad.TipoQuota.Orizzontale, Cad.TipoQuota.LineareOrizzontale
                    g.A = New G2dPunto(p0.x, pq.y) : g.B = New G2dPunto(p1.x, pq.y)
                    g.Misura = Math.Abs(p1.x - p0.x)
                Case Else
                    ' Aligned: the dimension line is parallel to p0-p1 and passes through pq.
                    Dim dx As Double = p1.x - p0.x, dy As Double = p1.y - p0.y
                    Dim l As Double = Math.Sqrt(dx * dx + dy * dy)
                    g.Misura = l
                    If l <= 0 Then
                        g.A = p0 : g.B = p1
                    Else
                        Dim nx As Double = -dy / l, ny As Double = dx / l
                        Dim d As Double = (pq.x - p0.x) * nx + (pq.y - p0.y) * ny
                        g.A = New G2dPunto(p0.x + d * nx, p0.y + d * ny)
                        g.B = New G2dPunto(p1.x + d * nx, p1.y + d * ny)
                    End If
            End Select
            Return g
        End Function

        Public Function TestoMisura(ByVal stqu As CadStileQuota) As String
            Dim nd As Integer = 2
            If stqu IsNot Nothing Then nd = Math.Max(0, stqu.NumeroDecimali)
            Return Misura.ToString("F" & nd)
        End Function
    End Class
End Namespace
