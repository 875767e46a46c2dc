Imports OmniaIS
Imports System.Text

''' <summary>
''' One grid point of a pile layout drawn in plan view. Apart from the working position m_p and the
''' random micropile outline, every geometric value is read from the shared DBPalificate through the
''' index m_ppm each time it is needed, so changes made in the database show up at the next draw,
''' export or bounds call without rebuilding the element. Drawing and DXF export go through matching
''' private Disegna and Esporta pairs, and the flags passed to New choose which of them run.
''' </summary>
Friend Class PrxPuntoMagliaPianoXY
    Inherits CadElemento

    '*****************************************************************
    Friend ReadOnly Property DataBase() As DBPalificate
        '*****************************************************************
        Get
            Return m_db
        End Get
    End Property
    ''' <summary>
    ''' Shared database that holds all the pm2_*, tp3_*, tc2_*, tm2_*, tv*, tg* and se* tables this
    ''' element reads. The element never owns it, and only PcImposta writes to it.
    ''' </summary>
    Protected m_db As DBPalificate
    '*****************************************************************
    Friend ReadOnly Property Puntatore() As Integer
        '*****************************************************************
        Get
            Return m_ppm
        End Get
    End Property
    ''' <summary>
    ''' Index of this point in the pm2_* tables. It is fixed for the element's lifetime, and Clone
    ''' passes it on unchanged.
    ''' </summary>
    Protected m_ppm As Integer

    'Tipi di dettaglio
    '**********************
    Private m_dpm As Boolean
    ''' <summary>
    ''' Each flag gates one layer in drawing, export and bounds: m_dpm the marker, m_dpal the pile,
    ''' m_diii the interaction circles, m_dsrl the axes. Any one of m_dind, m_dnom and m_dndw turns
    ''' on the label.
    ''' </summary>
    Private m_dpal As Boolean
    Private m_diii As Boolean
    Private m_dind As Boolean
    Private m_dnom As Boolean
    Private m_dndw As Boolean
    Private m_dsrl As Boolean

    ''' <summary>
    ''' Scales the label height and the local axes (length and stroke).
    ''' </summary>
    Private m_cst As Double   'coefficiente size dei testi

    ''' <summary>
    ''' Moves with PcImposta even when nothing is committed, so it can differ from the stored
    ''' pm2_xpm/pm2_ypm until a definitive move passes the spacing check.
    ''' </summary>
    Private m_p As G2dPunto 'punto maglia
    ''' <summary>
    ''' Nothing unless the point was a micropile when this element was built.
    ''' </summary>
    Private m_pomc As G2dPoligono    'poligono modello circolare

    '****************************************************************************
    Friend Sub New(ByVal db As DBPalificate, ByVal ppm As Integer, _
                    ByVal dpm As Boolean, ByVal dpal As Boolean, _
                    ByVal diii As Boolean, ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dndw As Boolean, _
                    ByVal dsrl As Boolean, ByVal cst As Double)
        '****************************************************************************
        m_db = db
        ' m_ppm must be set before the first database read, because every pm2_* and pm3_* lookup
        ' below is indexed by it.
        m_ppm = ppm

        m_dpm = dpm

        Dim tipo As TipoPalo
        Dim ipa As Integer

        ' Working copy of the point position. The drawing and the bounds use it, while PcVal
        ' and the spacing check of other points read the database.
        m_p = m_db.pm3_punto2d_(m_ppm)
        m_dpal = dpal
        m_diii = diii
        m_dind = dind
        m_dnom = dnom
        m_dndw = dndw
        m_dsrl = dsrl
        m_cst = cst

        'Punto maglia
        tipo = m_db.pm2_tpa(m_ppm)
        ' ipa is the row of the pile type table for this point. In the micropile branch it indexes
        ' tm2_dpr and tm2_des.
        ipa = m_db.pm2_ipa(m_ppm)

        ' The micropile test reads pm2_tpa directly instead of the local tipo, with the same
        ' result at this moment.
        If (m_db.pm2_tpa(m_ppm) = TipoPalo.Micropalo) Then

            ' The outline has 36 vertices at 10 degree steps, relative to the origin. The radii
            ' are random, so every construction, including Clone, produces a different outline.
            m_pomc = New G2dPoligono(36)
            ' Both generator values scale with tm2_dpr. For example, tm2_dpr = 0.2 and
            ' ParDouble(59) = 1.5 give 0.15 and 0.01. Each GeneraValore call in the loop yields
            ' one vertex radius.
            Dim matcas As New MatCasualeGaussiano(0.5 * m_db.tm2_dpr(ipa) * g_dp.ParGlo(0).ParDouble(59), 0.05 * m_db.tm2_dpr(ipa))
            ' One pass per vertex, indices 0 to 35, filling every slot of the 36-vertex polygon
            ' created above.
            For i As Integer = 0 To 35
                ' The radius is never below 0.51 * tm2_des. So the outline always lies just
                ' outside a circle of diameter tm2_des, whatever the random draw returns.
                Dim x As Double = Math.Max(0.51 * m_db.tm2_des(ipa), matcas.GeneraValore)
                ' The radius starts on the x axis and is rotated into place, so vertex i lies at
                ' distance x from the origin along angle i * 10 degrees.
                Dim v As New G2dVettore(x, 0.0)
                ' i * 10 degrees in radians; vertex 35 sits at 350 degrees, closing the ring
                ' before 360.
                v.Ruota(i * Math.PI * 10.0 / 180.0)
                ' The vertex is stored relative to the origin, not to m_p, so the outline can be
                ' placed at whatever position m_p holds when drawn.
                m_pomc.Vertice(i) = New G2dPunto(v.u, v.v)
            Next i
        Else
            ' m_pomc is built only if the point was a micropile at construction. The pile type is
            ' read again on every draw, so the Micropalo branches must handle Nothing.
            m_pomc = Nothing
        End If

    End Sub

    '*****************************************************************
    Private Function PuntoSuperiore() As G2dPunto
        '*****************************************************************
        If (m_db.pm2_tpa(m_ppm) = TipoPalo.Nessuno) OrElse (m_db.pm2_ipa(m_ppm) < 0) Then
            ' With no pile, or a negative type index, the upper end collapses onto the point. The
            ' axis segment in DisegnaPuntoMaglia then has zero length.
            Return m_p
        End If

        Dim sx As Double, sy As Double, sz As Double
        Dim l As Double
        ' Length of the part of the axis above the point, looked up by pile type and type index.
        l = m_db.tp3_lunghezza_sup_(m_db.pm2_tpa(m_ppm), m_db.pm2_ipa(m_ppm))
        ' Only the plan components are kept and sz is discarded. A positive distance gives the
        ' upper end; PuntoInferiore passes a negative one for the lower end.
        DBPalificate.tp3_punto_asse_3d(l, m_db.pm2_beta(m_ppm), m_db.pm2_teta(m_ppm), sx, sy, sz)
        ' The plan offset is added to the working point. For example, m_p = (2, 5) with sx = 0.3
        ' and sy = -0.1 gives (2.3, 4.9).
        PuntoSuperiore = New G2dPunto(m_p.x + sx, m_p.y + sy)
    End Function

    '*****************************************************************
    Private Function PuntoInferiore() As G2dPunto
        '*****************************************************************
        If (m_db.pm2_tpa(m_ppm) = TipoPalo.Nessuno) OrElse (m_db.pm2_ipa(m_ppm) < 0) Then
            ' Same fallback as PuntoSuperiore: no pile, or no valid type row, returns the point
            ' itself.
            Return m_p
        End If

        Dim sx As Double, sy As Double, sz As Double
        Dim l As Double
        ' Length of the part of the axis below the point. The next line negates it to reach the
        ' lower end.
        l = m_db.tp3_lunghezza_inf_(m_db.pm2_tpa(m_ppm), m_db.pm2_ipa(m_ppm))
        DBPalificate.tp3_punto_asse_3d(-l, m_db.pm2_beta(m_ppm), m_db.pm2_teta(m_ppm), sx, sy, sz)
        PuntoInferiore = New G2dPunto(m_p.x + sx, m_p.y + sy)
    End Function
    '*****************************************************************
    Private Function PuntoAsse(ByVal d As Double) As G2dPunto
        '*****************************************************************
        If (m_db.pm2_tpa(m_ppm) = TipoPalo.Nessuno) OrElse (m_db.pm2_ipa(m_ppm) < 0) Then
            ' d is the signed distance along the pile axis passed to tp3_punto_asse_3d. The steel
            ' and generic branches pass negative values to reach points below the grid point.
            Return m_p
        End If

        Dim sx As Double, sy As Double, sz As Double
        ' beta and teta give the axis direction. Only sx and sy are used below, and sz is
        ' discarded.
        DBPalificate.tp3_punto_asse_3d(d, m_db.pm2_beta(m_ppm), m_db.pm2_teta(m_ppm), sx, sy, sz)
        ' Offsets from m_p, like PuntoSuperiore and PuntoInferiore, so the steel and generic
        ' pile outlines follow the point also after a PcImposta call that did not write back.
        PuntoAsse = New G2dPunto(m_p.x + sx, m_p.y + sy)
    End Function


    '***********************************************************************
    Private Function ControllaPunto() As Boolean
        '***********************************************************************
        For i As Integer = 0 To m_db.pm2_nro - 1
            ' The point is compared with the stored positions of all the others, skipping itself
            ' by index. With no other points in the grid the check always passes.
            If (i <> m_ppm) Then
                ' The other points are read from their stored coordinates, so only this point's
                ' own candidate position, m_p, is the moving side of the comparison.
                Dim p As New G2dPunto(m_db.pm2_xpm(i), m_db.pm2_ypm(i))
                ' Plan distance between the candidate position of this point and point i.
                Dim d As Double = G2d.DistanzaPuntoPunto(m_p, p)
                ' The minimum spacing is the same parameter used as the marker diameter in
                ' DisegnaPuntoMaglia. Two accepted points are therefore never closer than one
                ' diameter, and their marker circles cannot overlap.
                If (d < g_dp.ParGlo(0).ParDouble(4)) Then
                    ' Returns at the first point found too close, so the remaining points are not
                    ' examined.
                    Return False
                End If

            End If
        Next
        ' Reached only when no other point is nearer than ParDouble(4). This includes a grid with
        ' a single point.
        Return True

    End Function

#Region "Disegno Esportazione"
    '***************************************************************************************************************************************
    Private Sub DisegnaPuntoMaglia(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
        '***************************************************************************************************************************************
        Dim cercm As New G2dCerchio : cercm.Centro = m_p : cercm.Diametro = g_dp.ParGlo(0).ParDouble(4)
        ' The dashed segment runs from the upper end to the lower end of the axis in plan. With
        ' TipoPalo.Nessuno both ends are m_p.
        Dim sp As New G2dSegmento : sp.p0 = PuntoSuperiore() : sp.p1 = PuntoInferiore()
        ' ParDouble(9) is the stroke width for both the marker outline and the dashed axis. It is
        ' narrowed to Single for the style.
        Dim spes As Single = g_dp.ParGlo(0).ParDouble(9)

        ' ssp is the solid outline of the marker circle.
        Dim ssp As New CadStileTratto : ssp.DimensioniStile = Cad.DimensioniStile.Verdadero : ssp.Tratto.Spessore = spes
        ' sre fills the marker circle with ParColor(7).
        Dim sre As New CadStileRetino : sre.DimensioniStile = Cad.DimensioniStile.Verdadero : sre.UsaRiempimento = True : sre.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno : sre.Riempimento.Colore = g_dp.ParGlo(0).ParColor(7)

        ' The dash pattern is scaled by the stroke width. For example, with spes = 0.5 the pattern
        ' is 2.5 on, 0.5 off, 1.0 on, 0.5 off.
        Dim ssp2 As New CadStileTratto : ssp2.DimensioniStile = Cad.DimensioniStile.Verdadero : ssp2.Tratto.Spessore = spes : ssp2.Tratto.Tratteggio = {5.0F * spes, spes, 2.0F * spes, spes} : ssp2.UsaRiempimento = True : ssp2.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno : ssp2.Riempimento.Colore = g_dp.ParGlo(0).ParColor(7)

        ' The axis is drawn before the marker, so the filled circle is painted over the stretch of
        ' axis that passes through the point.
        Cad.DisegnaSegmento(dis, sp, tr_rf, tr_fd, Color.Black, ssp2, opzd)
        ' The marker circle is centred on m_p with diameter ParDouble(4), the same value
        ' ControllaPunto uses as the minimum spacing.
        Cad.DisegnaCerchio(dis, cercm, tr_rf, tr_fd, Color.Black, ssp, sre, opzd)

    End Sub
    ''' <summary>
    ''' DXF counterpart of DisegnaPuntoMaglia. It builds the same circle, segment and styles, but
    ''' writes through ICadDxfDisegno without the tr_fd transform.
    ''' </summary>
    Private Sub EsportaPuntoMaglia(ByVal sc As ICadDxfDisegno, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili, ByVal opz As Cad.OpzEsportaDxf)
        Dim cercm As New G2dCerchio : cercm.Centro = m_p : cercm.Diametro = g_dp.ParGlo(0).ParDouble(4)
        Dim sp As New G2dSegmento : sp.p0 = PuntoSuperiore() : sp.p1 = PuntoInferiore()
        Dim spes As Single = g_dp.ParGlo(0).ParDouble(9)

        Dim ssp As New CadStileTratto : ssp.DimensioniStile = Cad.DimensioniStile.Verdadero : ssp.Tratto.Spessore = spes
        Dim sre As New CadStileRetino : sre.DimensioniStile = Cad.DimensioniStile.Verdadero : sre.UsaRiempimento = True : sre.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno : sre.Riempimento.Colore = g_dp.ParGlo(0).ParColor(7)

        Dim ssp2 As New CadStileTratto : ssp2.DimensioniStile = Cad.DimensioniStile.Verdadero : ssp2.Tratto.Spessore = spes : ssp2.Tratto.Tratteggio = {5.0F * spes, spes, 2.0F * spes, spes} : ssp2.UsaRiempimento = True : ssp2.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno : ssp2.Riempimento.Colore = g_dp.ParGlo(0).ParColor(7)

        ' The segment is written before the circle, in the same order as on screen.
        Cad.EsportaSegmento(sc, sp.p0, sp.p1, tr_rf, Color.Black, ssp2)
        ' On screen the marker is always filled; in DXF the fill follows the hatch export option.
        sre.Visibile = opz.EsportaRetini
        ' The circle is exported by centre and radius. Raggio comes from the Diametro set on cercm
        ' above.
        Cad.EsportaCerchio(sc, cercm.Centro, cercm.Raggio, tr_rf, Color.Black, ssp, sre)
    End Sub

    '****************************************************************************************************************************
    Private Sub DisegnaPalo(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
        '****************************************************************************************************************************

        Dim spes As Single = g_dp.ParGlo(0).ParDouble(8)
        ' ssp (solid) and sre (filled with ParColor(0)) mark the visible head of each pile shape.
        ' ParDouble(8) sets the stroke width for all the pile outlines.
        Dim ssp As New CadStileTratto : ssp.DimensioniStile = Cad.DimensioniStile.Verdadero : ssp.Tratto.Spessore = spes
        Dim sre As New CadStileRetino : sre.DimensioniStile = Cad.DimensioniStile.Verdadero : sre.UsaRiempimento = True : sre.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno : sre.Riempimento.Colore = g_dp.ParGlo(0).ParColor(0)

        ' ssp2 is dashed, with a dash of 5 and a gap of 2.5 stroke widths. For example, spes = 0.4
        ' gives 2.0 on, 1.0 off. It is used for the parts below the head.
        Dim ssp2 As New CadStileTratto : ssp2.DimensioniStile = Cad.DimensioniStile.Verdadero : ssp2.Tratto.Spessore = spes : ssp2.Tratto.Tratteggio = {5.0F * spes, 2.5F * spes}
        ' ParInteger(0) is a percentage turned into an alpha of 0 to 255. For example, 40 gives
        ' CInt(102.0) = 102, and 100 gives 255.
        Dim sre2 As New CadStileRetino : sre2.DimensioniStile = Cad.DimensioniStile.Verdadero : sre2.UsaRiempimento = True : sre2.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno : sre2.Riempimento.Colore = Col.AssegnaAlpha(g_dp.ParGlo(0).ParColor(0), CInt(g_dp.ParGlo(0).ParInteger(0) * 255.0F / 100.0F))

        ' Type and row are read again on every draw. With no matching Case, for example
        ' TipoPalo.Nessuno, nothing is drawn.
        Dim tipo As TipoPalo = m_db.pm2_tpa(m_ppm)
        Dim ipa As Integer = m_db.pm2_ipa(m_ppm)
        Select Case tipo

            ' Reinforced concrete circular pile: base circle at the lower end, two side lines and
            ' the head circle at the point. The diameters come from tc2_db1 (base) and tc2_db0
            ' (head).
            Case TipoPalo.PaloCircolareCA
                Dim ce As New G2dCerchio
                Dim se As New G2dSegmento

                ' The half-diameter vector is (0, r) rotated by beta. It is perpendicular to the
                ' beta direction and offsets the two side lines tangent to the head and base
                ' circles.
                Dim vd1 As New G2dVettore(0.0, 0.5 * m_db.tc2_db1(ipa))
                Dim vd0 As New G2dVettore(0.0, 0.5 * m_db.tc2_db0(ipa))

                ' beta is stored in degrees and converted to radians for Ruota. The same
                ' conversion is used in every branch.
                vd1.Ruota(m_db.pm2_beta(m_ppm) * Math.PI / 180.0)
                vd0.Ruota(m_db.pm2_beta(m_ppm) * Math.PI / 180.0)

                ' The base circle is drawn first, dashed and translucent.
                ce.Centro = PuntoInferiore()
                ce.Diametro = m_db.tc2_db1(ipa)
                Cad.DisegnaCerchio(dis, ce, tr_rf, tr_fd, Color.Black, ssp2, sre2, opzd)

                ' This side line runs from the edge of the head at m_p to the edge of the base at
                ' the lower end. When tc2_db0 and tc2_db1 differ, the outline tapers.
                se.p0 = m_p + vd0
                se.p1 = PuntoInferiore() + vd1
                Cad.DisegnaSegmento(dis, se, tr_rf, tr_fd, Color.Black, ssp2, opzd)

                ' The opposite side is traced in the reverse direction, from the base back to the
                ' head.
                se.p0 = PuntoInferiore() - vd1
                se.p1 = m_p - vd0
                Cad.DisegnaSegmento(dis, se, tr_rf, tr_fd, Color.Black, ssp2, opzd)

                ' The head circle is drawn last with the solid style, so it covers the ends of the
                ' side lines and the base circle.
                ce.Centro = m_p
                ce.Diametro = m_db.tc2_db0(ipa)
                Cad.DisegnaCerchio(dis, ce, tr_rf, tr_fd, Color.Black, ssp, sre, opzd)

            ' Micropile: dashed circles of diameter tm2_dpr at both axis ends, joined by two side
            ' lines, with the head drawn at the point.
            Case TipoPalo.Micropalo

                Dim ce As New G2dCerchio
                Dim se As New G2dSegmento
                Dim vd As New G2dVettore(0.0, 0.5 * m_db.tm2_dpr(ipa))
                vd.Ruota(m_db.pm2_beta(m_ppm) * Math.PI / 180.0)

                ce.Centro = PuntoSuperiore()
                ce.Diametro = m_db.tm2_dpr(ipa)
                ' Upper end circle. PuntoSuperiore is recomputed on each call here.
                Cad.DisegnaCerchio(dis, ce, tr_rf, tr_fd, Color.Black, ssp2, sre2, opzd)

                ce.Centro = PuntoInferiore()
                ce.Diametro = m_db.tm2_dpr(ipa)
                ' Lower end circle, same diameter as the upper one.
                Cad.DisegnaCerchio(dis, ce, tr_rf, tr_fd, Color.Black, ssp2, sre2, opzd)

                ' The side lines are offset by vd on both ends, so they stay parallel at distance
                ' tm2_dpr apart.
                se.p0 = PuntoSuperiore() + vd
                se.p1 = PuntoInferiore() + vd
                Cad.DisegnaSegmento(dis, se, tr_rf, tr_fd, Color.Black, ssp2, opzd)

                se.p0 = PuntoInferiore() - vd
                se.p1 = PuntoSuperiore() - vd
                Cad.DisegnaSegmento(dis, se, tr_rf, tr_fd, Color.Black, ssp2, opzd)

                If (Not m_pomc Is Nothing) Then
                    ' m_pomc stays relative to the origin. The translation to m_p is applied to
                    ' the clone, never to m_pomc itself.
                    Dim pom As G2dPoligono = m_pomc.Clone()
                    pom.Trasla(New G2dVettore(m_p.x, m_p.y))
                    Cad.DisegnaPoligono(dis, pom, tr_rf, tr_fd, Color.Black, ssp, sre, opzd)
                    ' A dashed translucent circle of diameter tm2_dpr is drawn over the random
                    ' outline, so the nominal size stays visible on top of it.
                    ce.Centro = m_p : ce.Diametro = m_db.tm2_dpr(ipa) : Cad.DisegnaCerchio(dis, ce, tr_rf, tr_fd, Color.Black, ssp2, sre2, opzd)
                Else
                    ce.Centro = m_p
                    ce.Diametro = m_db.tm2_dpr(ipa)
                    ' Without the stored outline, the head falls back to a solid filled circle of
                    ' diameter tm2_dpr.
                    Cad.DisegnaCerchio(dis, ce, tr_rf, tr_fd, Color.Black, ssp, sre, opzd)
                End If


            ' Steel screw pile: an optional tip triangle, then one tapered or straight segment per
            ' tv2_conh entry, from the bottom up to the point.
            Case TipoPalo.PaloViteAcciaio

                Dim ce As New G2dCerchio
                Dim se As New G2dSegmento

                ' sx is the running position along the axis. It starts at the bottom, minus the
                ' total length, and grows toward 0 as segments are added.
                Dim sx As Double = -m_db.tv3_lunghezza_(ipa, False, False)
                If (m_db.tv3_ha_punta_(ipa)) Then
                    ' Half the tip base width, turned to lie across the pile direction.
                    Dim vd As New G2dVettore(0.0, 0.5 * m_db.tv2_ptl(ipa))
                    vd.Ruota(m_db.pm2_beta(m_ppm) * Math.PI / 180.0)
                    ' The tip triangle extends tv2_pth below the lowest segment. Its base is
                    ' tv2_ptl wide, perpendicular to the plan direction beta.
                    Dim p0 As G2dPunto = PuntoAsse(sx - m_db.tv2_pth(ipa))
                    ' p1 is the bottom of the lowest segment, where the tip base sits. p0, above,
                    ' is the apex lying tv2_pth further down.
                    Dim p1 As G2dPunto = PuntoAsse(sx)
                    Dim pol As New G2dPoligono(3)
                    pol.Vertice(0) = p1 + vd
                    pol.Vertice(1) = p1 - vd
                    pol.Vertice(2) = p0

                    ' The tip is drawn before the segments, so the lowest segment's circle
                    ' overlaps its base.
                    Cad.DisegnaPoligono(dis, pol, tr_rf, tr_fd, Color.Black, ssp2, sre2, opzd)
                End If


                ' Walks the segments from the last index to index 0, starting at -length and
                ' adding each height. For example, with length 10 and heights (4, 6), i = 1 spans
                ' -10 to -4 and i = 0 spans -4 to 0. When the heights sum to that length, the walk
                ' ends at the grid point.
                For i As Integer = m_db.tv2_connro(ipa) - 1 To 0 Step -1
                    Dim p0 As G2dPunto = PuntoAsse(sx)
                    sx += m_db.tv2_conh(ipa, i)
                    Dim p1 As G2dPunto = PuntoAsse(sx)
                    ' Half-width vector for segment i, from its own diameter tv2_conds, so each
                    ' segment can have a different width.
                    Dim vd As New G2dVettore(0.0, 0.5 * m_db.tv2_conds(ipa, i))
                    vd.Ruota(m_db.pm2_beta(m_ppm) * Math.PI / 180.0)

                    ' The lower circle of each segment is always dashed. It coincides with the
                    ' upper circle of the previous segment in the walk.
                    ce.Centro = p0 : ce.Diametro = m_db.tv2_conds(ipa, i)
                    Cad.DisegnaCerchio(dis, ce, tr_rf, tr_fd, Color.Black, ssp2, sre2, opzd)

                    ' Two side lines join the segment's lower and upper circles at the same
                    ' half-width, giving a straight band per segment.
                    se.p0 = p1 + vd
                    se.p1 = p0 + vd
                    Cad.DisegnaSegmento(dis, se, tr_rf, tr_fd, Color.Black, ssp2, opzd)

                    se.p0 = p0 - vd
                    se.p1 = p1 - vd
                    Cad.DisegnaSegmento(dis, se, tr_rf, tr_fd, Color.Black, ssp2, opzd)

                    ce.Centro = p1 : ce.Diametro = m_db.tv2_conds(ipa, i)
                    ' Only segment 0, the last one drawn, closes with the solid head style. All
                    ' the inner joints use the dashed, translucent style.
                    If (i <> 0) Then
                        Cad.DisegnaCerchio(dis, ce, tr_rf, tr_fd, Color.Black, ssp2, sre2, opzd)
                    Else
                        Cad.DisegnaCerchio(dis, ce, tr_rf, tr_fd, Color.Black, ssp, sre, opzd)
                    End If

                Next

            ' Generic pile: each segment joins a bottom section polygon to a top section polygon,
            ' placed on the axis at its lower and upper positions.
            Case TipoPalo.PaloGenerico

                Dim se As New G2dSegmento

                ' Same bottom-up walk as the steel pile, starting at minus tg3_lunghezza_. For
                ' example, length 8 with heights (3, 5) gives i = 1 from -8 to -3 and i = 0 from
                ' -3 to 0.
                Dim sx As Double = -m_db.tg3_lunghezza_(ipa)
                For i As Integer = m_db.tg2_connro(ipa) - 1 To 0 Step -1
                    Dim p0 As G2dPunto = PuntoAsse(sx)
                    sx += m_db.tg2_conh(ipa, i)
                    Dim p1 As G2dPunto = PuntoAsse(sx)

                    ' Each segment's bottom face uses section cons1 placed at p0, and its top face
                    ' uses cons0 placed at p1.
                    Dim pol0 As G2dPoligono = m_db.se3_poligono2d_(m_db.tg2_cons1(ipa, i), 0)
                    ' The section polygon is moved from its local origin to the axis point p0
                    ' before drawing.
                    pol0.Trasla(New G2dVettore(p0.x, p0.y))

                    ' Bottom faces are always dashed and translucent.
                    Cad.DisegnaPoligono(dis, pol0, tr_rf, tr_fd, Color.Black, ssp2, sre2, opzd)

                    Dim ns As Integer = m_db.se2_nver(m_db.tg2_cons0(ipa, i), 0)
                    ' Vertex j of the top section is joined to vertex j of the bottom section. The
                    ' count comes from cons0 only.
                    For j As Integer = 0 To ns - 1
                        se.p0 = m_db.se3_punto2d_(m_db.tg2_cons0(ipa, i), 0, j)
                        ' Section vertices are relative, so they are shifted by the axis point of
                        ' their own face.
                        se.p0 = New G2dPunto(se.p0.x + p1.x, se.p0.y + p1.y)
                        se.p1 = m_db.se3_punto2d_(m_db.tg2_cons1(ipa, i), 0, j)
                        se.p1 = New G2dPunto(se.p1.x + p0.x, se.p1.y + p0.y)

                        ' The edges joining matching vertices of the two faces are drawn dashed,
                        ' like the hidden parts of the other types.
                        Cad.DisegnaSegmento(dis, se, tr_rf, tr_fd, Color.Black, ssp2, opzd)
                    Next

                    ' Top face of segment i, placed at p1.
                    Dim pol1 As G2dPoligono = m_db.se3_poligono2d_(m_db.tg2_cons0(ipa, i), 0)
                    pol1.Trasla(New G2dVettore(p1.x, p1.y))
                    ' Inner joints stay dashed. Only segment 0, whose top is at the point, gets
                    ' the solid filled head style.
                    If (i <> 0) Then
                        Cad.DisegnaPoligono(dis, pol1, tr_rf, tr_fd, Color.Black, ssp2, sre2, opzd)
                    Else
                        Cad.DisegnaPoligono(dis, pol1, tr_rf, tr_fd, Color.Black, ssp, sre, opzd)
                    End If
                Next


        End Select

    End Sub

    '*******************************************************************************************************************************
    Private Sub EsportaPalo(ByVal sc As ICadDxfDisegno, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili, ByVal opz As Cad.OpzEsportaDxf)
        '*******************************************************************************************************************************

        Dim spes As Single = g_dp.ParGlo(0).ParDouble(8)
        Dim ssp As New CadStileTratto : ssp.DimensioniStile = Cad.DimensioniStile.Verdadero : ssp.Tratto.Spessore = spes
        Dim sre As New CadStileRetino : sre.DimensioniStile = Cad.DimensioniStile.Verdadero : sre.UsaRiempimento = True : sre.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno : sre.Riempimento.Colore = g_dp.ParGlo(0).ParColor(0)

        Dim ssp2 As New CadStileTratto : ssp2.DimensioniStile = Cad.DimensioniStile.Verdadero : ssp2.Tratto.Spessore = spes : ssp2.Tratto.Tratteggio = {5.0F * spes, 2.5F * spes}
        ' Same dashed style and alpha rule as DisegnaPalo, so the exported layer matches the
        ' screen.
        Dim sre2 As New CadStileRetino : sre2.DimensioniStile = Cad.DimensioniStile.Verdadero : sre2.UsaRiempimento = True : sre2.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno : sre2.Riempimento.Colore = Col.AssegnaAlpha(g_dp.ParGlo(0).ParColor(0), CInt(g_dp.ParGlo(0).ParInteger(0) * 255.0F / 100.0F))

        ' Type and row are read live. An unmatched type exports nothing.
        Dim tipo As TipoPalo = m_db.pm2_tpa(m_ppm)
        Dim ipa As Integer = m_db.pm2_ipa(m_ppm)
        Select Case tipo

            ' Same geometry and order as the concrete branch of DisegnaPalo, with each fill's
            ' visibility taken from the DXF option before writing.
            Case TipoPalo.PaloCircolareCA
                Dim ce As New G2dCerchio
                Dim se As New G2dSegmento

                Dim vd1 As New G2dVettore(0.0, 0.5 * m_db.tc2_db1(ipa))
                Dim vd0 As New G2dVettore(0.0, 0.5 * m_db.tc2_db0(ipa))

                vd1.Ruota(m_db.pm2_beta(m_ppm) * Math.PI / 180.0)
                vd0.Ruota(m_db.pm2_beta(m_ppm) * Math.PI / 180.0)

                ce.Centro = PuntoInferiore()
                ce.Diametro = m_db.tc2_db1(ipa)
                ' sre2 is shared by several calls, so its visibility is set from EsportaRetini
                ' right before each export that uses it.
                sre2.Visibile = opz.EsportaRetini
                Cad.EsportaCerchio(sc, ce.Centro, ce.Raggio, tr_rf, Color.Black, ssp2, sre2)

                se.p0 = m_p + vd0
                se.p1 = PuntoInferiore() + vd1
                Cad.EsportaSegmento(sc, se.p0, se.p1, tr_rf, Color.Black, ssp2)

                se.p0 = PuntoInferiore() - vd1
                se.p1 = m_p - vd0
                Cad.EsportaSegmento(sc, se.p0, se.p1, tr_rf, Color.Black, ssp2)

                ce.Centro = m_p
                ce.Diametro = m_db.tc2_db0(ipa)
                ' The solid head fill obeys the same hatch option as the translucent ones.
                sre.Visibile = opz.EsportaRetini
                Cad.EsportaCerchio(sc, ce.Centro, ce.Raggio, tr_rf, Color.Black, ssp, sre)

            ' Micropile export mirrors the drawing: both end circles, two side lines, then the
            ' head.
            Case TipoPalo.Micropalo

                Dim ce As New G2dCerchio
                Dim se As New G2dSegmento
                Dim vd As New G2dVettore(0.0, 0.5 * m_db.tm2_dpr(ipa))
                vd.Ruota(m_db.pm2_beta(m_ppm) * Math.PI / 180.0)

                ce.Centro = PuntoSuperiore()
                ce.Diametro = m_db.tm2_dpr(ipa)
                sre2.Visibile = opz.EsportaRetini
                Cad.EsportaCerchio(sc, ce.Centro, ce.Raggio, tr_rf, Color.Black, ssp2, sre2)
                ce.Centro = PuntoInferiore()
                ce.Diametro = m_db.tm2_dpr(ipa)
                ' Same value as set three lines above. Reassigning it keeps every export call
                ' paired with its own visibility setting.
                sre2.Visibile = opz.EsportaRetini
                Cad.EsportaCerchio(sc, ce.Centro, ce.Raggio, tr_rf, Color.Black, ssp2, sre2)

                se.p0 = PuntoSuperiore() + vd
                se.p1 = PuntoInferiore() + vd
                Cad.EsportaSegmento(sc, se.p0, se.p1, tr_rf, Color.Black, ssp2)

                se.p0 = PuntoInferiore() - vd
                se.p1 = PuntoSuperiore() - vd
                Cad.EsportaSegmento(sc, se.p0, se.p1, tr_rf, Color.Black, ssp2)


                ' The random outline, when present, is translated on a clone and written as a
                ' polygon with the solid style.
                If (Not m_pomc Is Nothing) Then
                    Dim pom As G2dPoligono = m_pomc.Clone()
                    pom.Trasla(New G2dVettore(m_p.x, m_p.y))
                    sre.Visibile = opz.EsportaRetini
                    Cad.EsportaPoligono(sc, pom, tr_rf, Color.Black, ssp, sre)
                    ce.Centro = m_p : ce.Diametro = m_db.tm2_dpr(ipa)
                    sre2.Visibile = opz.EsportaRetini
                    ' The nominal dashed circle is written after the outline, in the same order as
                    ' on screen.
                    Cad.EsportaCerchio(sc, ce.Centro, ce.Raggio, tr_rf, Color.Black, ssp2, sre2)
                Else
                    ce.Centro = m_p
                    ce.Diametro = m_db.tm2_dpr(ipa)
                    sre.Visibile = opz.EsportaRetini
                    Cad.EsportaCerchio(sc, ce.Centro, ce.Raggio, tr_rf, Color.Black, ssp, sre)
                End If


            ' Steel screw pile export, following the same tip-then-segments walk as DisegnaPalo.
            Case TipoPalo.PaloViteAcciaio

                Dim ce As New G2dCerchio
                Dim se As New G2dSegmento

                ' Running axis position, starting at the bottom as in the drawing code.
                Dim sx As Double = -m_db.tv3_lunghezza_(ipa, False, False)
                If (m_db.tv3_ha_punta_(ipa)) Then
                    Dim vd As New G2dVettore(0.0, 0.5 * m_db.tv2_ptl(ipa))
                    vd.Ruota(m_db.pm2_beta(m_ppm) * Math.PI / 180.0)
                    Dim p0 As G2dPunto = PuntoAsse(sx - m_db.tv2_pth(ipa))
                    Dim p1 As G2dPunto = PuntoAsse(sx)
                    Dim pol As New G2dPoligono(3)
                    pol.Vertice(0) = p1 + vd
                    pol.Vertice(1) = p1 - vd
                    pol.Vertice(2) = p0
                    sre2.Visibile = opz.EsportaRetini
                    ' The tip triangle is written first, with its fill following the hatch option.
                    Cad.EsportaPoligono(sc, pol, tr_rf, Color.Black, ssp2, sre2)

                End If


                ' Segments from the deepest index up to 0. Each one writes its lower circle, two
                ' side lines and upper circle.
                For i As Integer = m_db.tv2_connro(ipa) - 1 To 0 Step -1
                    Dim p0 As G2dPunto = PuntoAsse(sx)
                    sx += m_db.tv2_conh(ipa, i)
                    Dim p1 As G2dPunto = PuntoAsse(sx)
                    Dim vd As New G2dVettore(0.0, 0.5 * m_db.tv2_conds(ipa, i))
                    vd.Ruota(m_db.pm2_beta(m_ppm) * Math.PI / 180.0)

                    ce.Centro = p0 : ce.Diametro = m_db.tv2_conds(ipa, i)
                    sre2.Visibile = opz.EsportaRetini
                    Cad.EsportaCerchio(sc, ce.Centro, ce.Raggio, tr_rf, Color.Black, ssp2, sre2)

                    se.p0 = p1 + vd
                    se.p1 = p0 + vd
                    Cad.EsportaSegmento(sc, se.p0, se.p1, tr_rf, Color.Black, ssp2)

                    se.p0 = p0 - vd
                    se.p1 = p1 - vd
                    Cad.EsportaSegmento(sc, se.p0, se.p1, tr_rf, Color.Black, ssp2)

                    ce.Centro = p1 : ce.Diametro = m_db.tv2_conds(ipa, i)
                    ' Segment 0's upper circle sits at the point and uses the solid head style.
                    ' The others use the dashed style.
                    If (i <> 0) Then
                        sre2.Visibile = opz.EsportaRetini
                        Cad.EsportaCerchio(sc, ce.Centro, ce.Raggio, tr_rf, Color.Black, ssp2, sre2)
                    Else
                        sre.Visibile = opz.EsportaRetini
                        Cad.EsportaCerchio(sc, ce.Centro, ce.Raggio, tr_rf, Color.Black, ssp, sre)
                    End If
                Next

            ' Generic pile export, with the same section placement rules as in DisegnaPalo.
            Case TipoPalo.PaloGenerico

                Dim se As New G2dSegmento

                Dim sx As Double = -m_db.tg3_lunghezza_(ipa)
                For i As Integer = m_db.tg2_connro(ipa) - 1 To 0 Step -1
                    Dim p0 As G2dPunto = PuntoAsse(sx)
                    sx += m_db.tg2_conh(ipa, i)
                    Dim p1 As G2dPunto = PuntoAsse(sx)

                    Dim pol0 As G2dPoligono = m_db.se3_poligono2d_(m_db.tg2_cons1(ipa, i), 0)
                    pol0.Trasla(New G2dVettore(p0.x, p0.y))

                    ' Bottom face fill visibility follows the hatch option.
                    sre2.Visibile = opz.EsportaRetini
                    Cad.EsportaPoligono(sc, pol0, tr_rf, Color.Black, ssp2, sre2)
                    ' The vertex count comes from the cons0 section only, as in the drawing code.
                    Dim ns As Integer = m_db.se2_nver(m_db.tg2_cons0(ipa, i), 0)
                    For j As Integer = 0 To ns - 1
                        se.p0 = m_db.se3_punto2d_(m_db.tg2_cons0(ipa, i), 0, j)
                        se.p0 = New G2dPunto(se.p0.x + p1.x, se.p0.y + p1.y)
                        se.p1 = m_db.se3_punto2d_(m_db.tg2_cons1(ipa, i), 0, j)
                        se.p1 = New G2dPunto(se.p1.x + p0.x, se.p1.y + p0.y)
                        Cad.EsportaSegmento(sc, se.p0, se.p1, tr_rf, Color.Black, ssp2)
                    Next

                    Dim pol1 As G2dPoligono = m_db.se3_poligono2d_(m_db.tg2_cons0(ipa, i), 0)
                    pol1.Trasla(New G2dVettore(p1.x, p1.y))
                    ' Only the top face of segment 0 is written with the solid head style.
                    If (i <> 0) Then
                        sre2.Visibile = opz.EsportaRetini
                        Cad.EsportaPoligono(sc, pol1, tr_rf, Color.Black, ssp2, sre2)
                    Else
                        sre.Visibile = opz.EsportaRetini
                        Cad.EsportaPoligono(sc, pol1, tr_rf, Color.Black, ssp, sre)
                    End If
                Next


        End Select

    End Sub
    '*******************************************************************************************************************************
    Private Sub DisegnaInterazione(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
        '*******************************************************************************************************************************
        Dim spes As Single = g_dp.ParGlo(0).ParDouble(20)
        ' Interaction circles are outlines only: dashed, with the pattern scaled by ParDouble(20).
        Dim ssp As New CadStileTratto : ssp.DimensioniStile = Cad.DimensioniStile.Verdadero : ssp.Tratto.Spessore = spes : ssp.Tratto.Tratteggio = {5.0F * spes, 2.5F * spes}
        Dim sre As New CadStileRetino : sre.DimensioniStile = Cad.DimensioniStile.Verdadero : sre.Visibile = False

        Dim tipo As TipoPalo = m_db.pm2_tpa(m_ppm)
        Dim ipa As Integer = m_db.pm2_ipa(m_ppm)
        ' Every circle scales one mean diameter per pile type and row. For example, dia = 0.6 with
        ' ParDouble(43) = 3 gives a 1.8 diameter for the first circle.
        Dim dia As Double = m_db.tp3_diametro_med_(tipo, ipa, False)

        ' The circles are centred on the grid point, not on the lower end of an inclined pile.
        Dim cer As New G2dCerchio : cer.Centro = m_p
        ' The three circles are concentric at m_p, with alpha 150, 100 and 50 for the three
        ' factors. Fill stays hidden on screen.
        cer.Diametro = dia * g_dp.ParGlo(0).ParDouble(43) : Cad.DisegnaCerchio(dis, cer, tr_rf, tr_fd, Col.AssegnaAlpha(g_dp.ParGlo(0).ParColor(32), 150), ssp, sre, opzd)
        ' The second factor uses ParColor(33) at alpha 100.
        cer.Diametro = dia * g_dp.ParGlo(0).ParDouble(44) : Cad.DisegnaCerchio(dis, cer, tr_rf, tr_fd, Col.AssegnaAlpha(g_dp.ParGlo(0).ParColor(33), 100), ssp, sre, opzd)
        ' The third factor uses ParColor(34) at alpha 50, the most transparent of the three.
        cer.Diametro = dia * g_dp.ParGlo(0).ParDouble(45) : Cad.DisegnaCerchio(dis, cer, tr_rf, tr_fd, Col.AssegnaAlpha(g_dp.ParGlo(0).ParColor(34), 50), ssp, sre, opzd)

    End Sub
    '***************************************************************************************************************************************
    Private Sub EsportaInterazione(ByVal sc As ICadDxfDisegno, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili, ByVal opz As Cad.OpzEsportaDxf)
        '***************************************************************************************************************************************
        Dim spes As Single = g_dp.ParGlo(0).ParDouble(20)
        ' The same dashed outline style as the screen version.
        Dim ssp As New CadStileTratto : ssp.DimensioniStile = Cad.DimensioniStile.Verdadero : ssp.Tratto.Spessore = spes : ssp.Tratto.Tratteggio = {5.0F * spes, 2.5F * spes}
        Dim sre As New CadStileRetino : sre.DimensioniStile = Cad.DimensioniStile.Verdadero : sre.Visibile = False

        Dim tipo As TipoPalo = m_db.pm2_tpa(m_ppm)
        Dim ipa As Integer = m_db.pm2_ipa(m_ppm)
        Dim dia As Double = m_db.tp3_diametro_med_(tipo, ipa, False)

        Dim cer As New G2dCerchio : cer.Centro = m_p
        cer.Diametro = dia * g_dp.ParGlo(0).ParDouble(43)
        ' Unlike the screen version, where the fill is always hidden, here the fill visibility
        ' follows the hatch option.
        sre.Visibile = opz.EsportaRetini
        ' Each circle is written by centre and radius, with the same colour and alpha as on
        ' screen.
        Cad.EsportaCerchio(sc, cer.Centro, cer.Raggio, tr_rf, Col.AssegnaAlpha(g_dp.ParGlo(0).ParColor(32), 150), ssp, sre)
        cer.Diametro = dia * g_dp.ParGlo(0).ParDouble(44)
        sre.Visibile = opz.EsportaRetini
        Cad.EsportaCerchio(sc, cer.Centro, cer.Raggio, tr_rf, Col.AssegnaAlpha(g_dp.ParGlo(0).ParColor(33), 100), ssp, sre)
        cer.Diametro = dia * g_dp.ParGlo(0).ParDouble(45)
        sre.Visibile = opz.EsportaRetini
        Cad.EsportaCerchio(sc, cer.Centro, cer.Raggio, tr_rf, Col.AssegnaAlpha(g_dp.ParGlo(0).ParColor(34), 50), ssp, sre)
    End Sub
    '***************************************************************************************************************************************
    Private Sub DisegnaTesto(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
        '***************************************************************************************************************************************
        Dim stile As New CadStileTesto : stile.DimensioniStile = Cad.DimensioniStile.Verdadero : stile.Testo.Altezza = g_dp.ParGlo(0).ParDouble(23) * m_cst : stile.UsaRiempimentoTesto = False : stile.UsaBordo = False : stile.UsaSfondo = False

        ' Testo_puntomaglia receives the three label flags, so the text content depends on which
        ' of them are set.
        Dim s As String = StringaTesto()
        ' The label is always horizontal (angle 0) and anchored at m_p, whatever the pile
        ' direction.
        Cad.DisegnaTesto(dis, m_p, s, 0.0, G2d.Allineamento.SopraDestra, tr_rf, tr_fd, Color.Black, stile, opzd)
    End Sub
    '***************************************************************************************************************************************
    Private Sub EsportaTesto(ByVal sc As ICadDxfDisegno, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili, ByVal opz As Cad.OpzEsportaDxf)
        '***************************************************************************************************************************************
        Dim stile As New CadStileTesto : stile.DimensioniStile = Cad.DimensioniStile.Verdadero : stile.Testo.Altezza = g_dp.ParGlo(0).ParDouble(23) * m_cst : stile.UsaRiempimentoTesto = False : stile.UsaBordo = False : stile.UsaSfondo = False

        ' Same text and anchor as DisegnaTesto, with a height of ParDouble(23) times m_cst.
        Dim s As String = StringaTesto()
        ' Written horizontally at m_p with top-right alignment, matching the screen layout.
        Cad.EsportaTesto(sc, m_p, s, 0.0, G2d.Allineamento.SopraDestra, tr_rf, Color.Black, stile)
    End Sub
    '****************************************************************************************************************************
    Private Sub DisegnaSisRif(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
        '****************************************************************************************************************************

        Dim sp As New CadStileTratto : sp.DimensioniStile = Cad.DimensioniStile.Verdadero : sp.Tratto.Spessore = g_dp.ParGlo(0).ParDouble(25) * m_cst * 0.1
        ' The axis labels use ParDouble(25) times m_cst as their height, which is also the unit
        ' for the axis length and stroke.
        Dim stile As New CadStileTesto : stile.DimensioniStile = Cad.DimensioniStile.Verdadero : stile.Testo.Altezza = g_dp.ParGlo(0).ParDouble(25) * m_cst : stile.UsaRiempimentoTesto = False : stile.UsaBordo = False : stile.UsaSfondo = False

        Dim b As Double = m_db.pm2_beta(m_ppm) * Math.PI / 180.0
        ' The axis length is 2.5 times the label height, and the stroke width in the line above is
        ' 0.1 times it. For example, ParDouble(25) = 0.2 and m_cst = 2 give a height of 0.4, axes
        ' of 1.0 and a stroke of 0.04.
        Dim u As New G2dVettore(2.5 * g_dp.ParGlo(0).ParDouble(25) * m_cst, 0.0) : u.Ruota(b)
        ' The Y axis is u turned by a right angle, so the pair stays perpendicular at any beta.
        Dim v As G2dVettore = u.Ruotato90a()

        ' Both axes start at m_p and use ParColor(19).
        Cad.DisegnaSegmento(dis, New G2dSegmento(m_p, m_p + u), tr_rf, tr_fd, g_dp.ParGlo(0).ParColor(19), sp, opzd)
        Cad.DisegnaSegmento(dis, New G2dSegmento(m_p, m_p + v), tr_rf, tr_fd, g_dp.ParGlo(0).ParColor(19), sp, opzd)

        ' Labels are rotated by the same beta as the axes, in radians.
        Cad.DisegnaTesto(dis, m_p + u, "X", b, G2d.Allineamento.CentroDestra, tr_rf, tr_fd, g_dp.ParGlo(0).ParColor(19), stile, opzd)
        ' The Y label sits at the tip of v, aligned top-centre.
        Cad.DisegnaTesto(dis, m_p + v, "Y", b, G2d.Allineamento.SopraCentro, tr_rf, tr_fd, g_dp.ParGlo(0).ParColor(19), stile, opzd)

    End Sub
    '****************************************************************************************************************************
    Private Sub EsportaSisRif(ByVal sc As ICadDxfDisegno, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili, ByVal opz As Cad.OpzEsportaDxf)
        '****************************************************************************************************************************

        Dim sp As New CadStileTratto : sp.DimensioniStile = Cad.DimensioniStile.Verdadero : sp.Tratto.Spessore = g_dp.ParGlo(0).ParDouble(25) * m_cst * 0.1
        Dim stile As New CadStileTesto : stile.DimensioniStile = Cad.DimensioniStile.Verdadero : stile.Testo.Altezza = g_dp.ParGlo(0).ParDouble(25) * m_cst : stile.UsaRiempimentoTesto = False : stile.UsaBordo = False : stile.UsaSfondo = False

        ' Same beta conversion and axis sizes as DisegnaSisRif, so export and screen match.
        Dim b As Double = m_db.pm2_beta(m_ppm) * Math.PI / 180.0
        Dim u As New G2dVettore(2.5 * g_dp.ParGlo(0).ParDouble(25) * m_cst, 0.0) : u.Ruota(b)
        Dim v As G2dVettore = u.Ruotato90a()

        ' Axes are written as plain segments from m_p to each tip.
        Cad.EsportaSegmento(sc, m_p, m_p + u, tr_rf, g_dp.ParGlo(0).ParColor(19), sp)
        Cad.EsportaSegmento(sc, m_p, m_p + v, tr_rf, g_dp.ParGlo(0).ParColor(19), sp)

        ' The labels carry the rotation b, as on screen.
        Cad.EsportaTesto(sc, m_p + u, "X", b, G2d.Allineamento.CentroDestra, tr_rf, g_dp.ParGlo(0).ParColor(19), stile)
        Cad.EsportaTesto(sc, m_p + v, "Y", b, G2d.Allineamento.SopraCentro, tr_rf, g_dp.ParGlo(0).ParColor(19), stile)

    End Sub
    '*******************************************************************************
    Private Function StringaTesto() As String
        '*******************************************************************************
        Return Disegni.testo_puntomaglia(m_db, m_ppm, m_dind, m_dnom, m_dndw)
    End Function

#End Region

    '*****************************************************************
    Public Overrides Property Colore() As System.Drawing.Color
        '*****************************************************************
        Get
            ' Fixed at black; the setter discards the value.
            Return Color.Black
        End Get
        Set(ByVal value As System.Drawing.Color)
        End Set
    End Property

    '*****************************************************************
    Public Overrides Property Allineamento() As G2d.Allineamento
        '*****************************************************************
        Get
            ' Alignment is fixed, and the setter ignores assignments.
            Return G2d.Allineamento.Centrato
        End Get
        Set(ByVal value As G2d.Allineamento)
        End Set
    End Property

    '*****************************************************************
    Public Overrides ReadOnly Property Nome() As String
        '*****************************************************************
        Get
            ' Fixed display name, the same for every grid point.
            Return "Punto maglia"
        End Get
    End Property

    '*****************************************************************
    Public Overrides ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
        '*****************************************************************
        Get
            ' Always True, whatever fog is.
            Return True
        End Get

    End Property

    '*****************************************************************
    Public Overrides Function StileUsa(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
        '*****************************************************************
        Return False
    End Function
    '*****************************************************************
    Public Overrides Sub StileSostituisci(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
        '*****************************************************************
    End Sub
    '*****************************************************************
    Public Overrides Sub StileAssegna(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer)
        '*****************************************************************
    End Sub

    '*****************************************************************
    Public Overrides ReadOnly Property PcNum() As Integer
        '*****************************************************************
        Get
            ' A single control point, index 0, which is the grid point itself. PcVal and PcImposta
            ' both work with it.
            Return 1
        End Get
    End Property
    '*****************************************************************
    Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
        '*****************************************************************
        Get
            ' Reads the database, not m_p, so during an uncommitted move it reports the stored
            ' position.
            Return m_db.pm3_punto2d_(m_ppm)
        End Get

    End Property
    '*****************************************************************
    Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
        '*****************************************************************
        If (i <> 0) Then
            ' Any index other than 0 is refused before m_p or the database is touched.
            Return False
        End If

        ' m_p follows every call, including a failed spacing check and a non-definitive one. The
        ' database is written only when pdef is set and the check passes. Both the check and the
        ' stored coordinates use the rounded point.
        m_p = pc.Arrotondato(2)
        ' The spacing check runs on every call, so a non-definitive call still tells the caller
        ' whether the position would be accepted.
        Dim r = ControllaPunto()
        ' Only a definitive call whose check passed writes to the database. A rejected definitive
        ' move leaves the database unchanged, while m_p keeps the rejected position.
        If (pdef) Then
            If (r) Then
                m_db.pm2_xpm(m_ppm) = m_p.x
                m_db.pm2_ypm(m_ppm) = m_p.y
            End If
        End If

        ' The result is the spacing check alone, whatever pdef is.
        Return r
    End Function

    '*****************************************************************
    Public Overrides ReadOnly Property PmNum() As Integer
        '*****************************************************************
        Get
            ' No midpoint handles are offered.
            Return 0
        End Get
    End Property
    '*****************************************************************
    Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As G2dPunto
        '*****************************************************************
        Get
            ' Never queried in practice, since PmNum is 0.
            Return G2dPunto.Zero
        End Get

    End Property

    '*****************************************************************
    Public Overrides ReadOnly Property PtRot() As G2dPunto
        '*****************************************************************
        Get
            ' Rotation is not supported. PtRotAttivo is False and PtRotImposta always refuses.
            Return G2dPunto.Zero
        End Get
    End Property
    '*****************************************************************
    Public Overrides ReadOnly Property PtRotAttivo() As Boolean
        '*****************************************************************
        Get
            Return False
        End Get
    End Property
    '*****************************************************************
    Public Overrides Function PtRotImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
        '*****************************************************************
        Return False
    End Function
    '*****************************************************************
    Public Overrides ReadOnly Property PtTra() As G2dPunto
        '*****************************************************************
        Get
            ' Translation handles are likewise unsupported.
            Return G2dPunto.Zero
        End Get
    End Property
    '*****************************************************************
    Public Overrides ReadOnly Property PtTraAttivo() As Boolean
        '*****************************************************************
        Get
            Return False
        End Get
    End Property
    '*****************************************************************
    Public Overrides Function PtTraImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
        '*****************************************************************
        Return False
    End Function

    '*****************************************************************
    Public Overrides Function Limiti() As G2dRett
        '*****************************************************************
        Dim r As New G2dRett(m_p, m_p)

        'Limiti Elemento
        '************************

        'Palo
        '------------------
        Dim tipo As TipoPalo = m_db.pm2_tpa(m_ppm)
        ' Type and row are read live, so the bounds follow database changes without rebuilding.
        Dim ipa As Integer = m_db.pm2_ipa(m_ppm)

        ' Pile extents are included only when the pile layer is on.
        If (m_dpal) Then
            Dim b As Double = m_db.pm2_beta(m_ppm)
            Dim t As Double = m_db.pm2_teta(m_ppm)
            Dim xpmin As Double, xpmax As Double, ypmin As Double, ypmax As Double
            ' The database gives the x and y extremes of the pile for its type, row, beta and
            ' teta, relative to the point.
            m_db.tp3_estremi_x(tipo, ipa, b, t, xpmin, xpmax)
            m_db.tp3_estremi_y(tipo, ipa, b, t, ypmin, ypmax)
            ' The pile extremes are relative to the point, so they are shifted by m_p before being
            ' included.
            xpmin += m_p.x : xpmax += m_p.x : ypmin += m_p.y : ypmax += m_p.y
            ' Including the two opposite corners is enough to cover the pile's x and y range.
            r.Includi(xpmin, ypmin) : r.Includi(xpmax, ypmax)
        End If


        'ZonaInterazione
        '------------------
        If (m_diii) Then
            ' Uses the same mean diameter as the interaction drawing, so the box matches the
            ' circles.
            Dim dia As Double = m_db.tp3_diametro_med_(tipo, ipa, False)
            ' Takes the largest of the three interaction factors and halves it to a radius for a
            ' square box. For example, dia 0.6 with factors 3, 5 and 8 gives q = 2.4.
            Dim q As Double = dia * g_dp.ParGlo(0).ParDouble(43)
            q = Math.Max(q, dia * g_dp.ParGlo(0).ParDouble(44))
            q = Math.Max(q, dia * g_dp.ParGlo(0).ParDouble(45))

            ' The largest diameter is turned into a half-width, and the box spans m_p plus and
            ' minus q.
            q *= 0.5
            Dim p As New G2dPunto(m_p.x - q, m_p.y - q) : r.Includi(p)
            p = New G2dPunto(m_p.x + q, m_p.y + q) : r.Includi(p)
        End If


        'Punto Maglia
        '------------------
        If (m_dpm) Then
            ' Half the marker diameter. For example, ParDouble(4) = 0.5 gives a box from m_p -
            ' 0.25 to m_p + 0.25.
            Dim q As Double = 0.5 * g_dp.ParGlo(0).ParDouble(4)
            Dim p As New G2dPunto(m_p.x - q, m_p.y - q) : r.Includi(p)
            p = New G2dPunto(m_p.x + q, m_p.y + q) : r.Includi(p)
        End If

        ' The rectangle starts degenerate at m_p, so with every layer off it is the single point.
        ' Text and axes are added only by the overload that takes a drawer.
        Return r
    End Function


    '*****************************************************************
    Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
        '*****************************************************************
        Dim r As G2dRett = Limiti()
        ' From here on r is in tr_rf coordinates, so the text and axis extents below are merged in
        ' that space.
        r.Trasforma(tr_rf)

        'Limiti Stili
        '------------------
        If (m_dind OrElse m_dnom OrElse m_dndw) Then
            ' The text style is rebuilt with the same height as DisegnaTesto, so the measured box
            ' matches the drawn label.
            Dim ste As New CadStileTesto : ste.DimensioniStile = Cad.DimensioniStile.Verdadero : ste.Testo.Altezza = g_dp.ParGlo(0).ParDouble(23) * m_cst : ste.UsaRiempimentoTesto = False : ste.UsaBordo = False : ste.UsaSfondo = False
            Dim s As String = StringaTesto()
            ' LimitiTesto takes the alignment before the angle, in reverse order from
            ' DisegnaTesto.
            Dim rt As G2dRett = Cad.LimitiTesto(dis, m_p, s, G2d.Allineamento.SopraDestra, 0.0, tr_rf, ste)
            r.Includi(rt.PMin) : r.Includi(rt.PMax)
        End If

        ' The axis extents include the stroke width through spr, and both labels.
        If (m_dsrl) Then
            Dim spr As New CadStileTratto : spr.DimensioniStile = Cad.DimensioniStile.Verdadero : spr.Tratto.Spessore = g_dp.ParGlo(0).ParDouble(25) * m_cst * 0.1
            Dim sre As New CadStileTesto : sre.DimensioniStile = Cad.DimensioniStile.Verdadero : sre.Testo.Altezza = g_dp.ParGlo(0).ParDouble(25) * m_cst : sre.UsaRiempimentoTesto = False : sre.UsaBordo = False : sre.UsaSfondo = False

            ' The same vectors as DisegnaSisRif, recomputed so the bounds track the current beta.
            Dim b As Double = m_db.pm2_beta(m_ppm) * Math.PI / 180.0
            Dim u As New G2dVettore(2.5 * g_dp.ParGlo(0).ParDouble(25) * m_cst, 0.0) : u.Ruota(b)
            Dim v As G2dVettore = u.Ruotato90a()
            Dim rs As G2dRett

            ' Each segment's extent is merged by its two corners, like the text boxes.
            rs = Cad.LimitiSegmento(dis, New G2dSegmento(m_p, m_p + u), tr_rf, spr)
            r.Includi(rs.PMin) : r.Includi(rs.PMax)
            rs = Cad.LimitiSegmento(dis, New G2dSegmento(m_p, m_p + v), tr_rf, spr)
            r.Includi(rs.PMin) : r.Includi(rs.PMax)

            ' Label boxes are measured with the rotation b, as drawn.
            rs = Cad.LimitiTesto(dis, m_p + u, "X", G2d.Allineamento.CentroDestra, b, tr_rf, sre)
            r.Includi(rs.PMin) : r.Includi(rs.PMax)
            rs = Cad.LimitiTesto(dis, m_p + v, "Y", G2d.Allineamento.SopraCentro, b, tr_rf, sre)
            r.Includi(rs.PMin) : r.Includi(rs.PMax)
        End If
        Return r
    End Function

    '*****************************************************************
    Public Overrides ReadOnly Property InfoStringa() As String
        '*****************************************************************
        Get
            ' The record carries only the element kind and the point index.
            Dim sb As New StringBuilder
            ' Pipe-delimited key=value record, with a leading and trailing pipe; ipma is the point
            ' index.
            sb.AppendFormat("|elemento=puntomaglia|ipma={0}|", m_ppm)
            ' For example, m_ppm = 7 gives "|elemento=puntomaglia|ipma=7|".
            Return sb.ToString
        End Get
    End Property

    '*****************************************************************
    Public Overrides Function InfoStringaPunto(ByRef pf As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As String
        '*****************************************************************
        Dim tr_fr As New G2dTrasf : tr_rf.Inversa(tr_fr)
        ' The pick point pf is brought back to model coordinates with the inverse of tr_rf.
        Dim pt As G2dPunto = tr_fr.Trasforma(pf)
        ' Distance in model units from the database. Unlike Distanza, it is reported without
        ' converting back through tr_rf.
        Dim d As Double = m_db.pm3_distanza_puntomaglia_(m_ppm, pt.x, pt.y)

        Dim sb As New StringBuilder
        ' No pipe after the index here. The next AppendFormat starts with one, so the record stays
        ' well formed.
        sb.AppendFormat("|elemento=puntomaglia|ipma={0}", m_ppm)
        ' d is formatted with the current culture, so the decimal separator follows the system
        ' settings.
        sb.AppendFormat("|dist={0}|", d)
        Return sb.ToString
    End Function

    '*****************************************************************
    Public Overrides Function Distanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As Double
        '*****************************************************************
        Dim tr_fr As New G2dTrasf : tr_rf.Inversa(tr_fr)
        ' Pick point brought back to model coordinates with the inverse of tr_rf.
        Dim pt As G2dPunto = tr_fr.Trasforma(p0)
        ' Same model-unit distance as in InfoStringaPunto, computed by the database from the
        ' stored point.
        Dim d As Double = m_db.pm3_distanza_puntomaglia_(m_ppm, pt.x, pt.y)
        ' The distance is computed in model units after inverting tr_rf. It is then taken back
        ' through tr_rf, into the same space as p0.
        Return tr_rf.Trasforma(d)
    End Function

    '*****************************************************************
    Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
        '*****************************************************************
        If (m_diii) Then DisegnaInterazione(dis, tr_rf, tr_fd, ist, opzd)

        ' The layers are painted back to front: interaction circles, pile, marker, label, axes.
        ' Each later layer covers the earlier ones.
        If (m_dpal) Then DisegnaPalo(dis, tr_rf, tr_fd, ist, opzd)

        ' The marker is drawn after the pile, so it sits on top of the pile head.
        If (m_dpm) Then DisegnaPuntoMaglia(dis, tr_rf, tr_fd, ist, opzd)

        ' One label call covers all three text flags. Their combination only changes the string.
        If (m_dind OrElse m_dnom OrElse m_dndw) Then DisegnaTesto(dis, tr_rf, tr_fd, ist, opzd)

        ' The axes are drawn last, on top of everything else.
        If (m_dsrl) Then DisegnaSisRif(dis, tr_rf, tr_fd, ist, opzd)
    End Sub
    '*****************************************************************
    Public Overrides Sub Esporta(ByVal sc As ICadDxfDisegno, ByVal opz As Cad.OpzEsportaDxf, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili)
        '*****************************************************************
        MyBase.Esporta(sc, opz, tr_rf, ist)
        ' After the base export, the layers are written in the same order as on screen.
        If (m_diii) Then EsportaInterazione(sc, tr_rf, ist, opz)

        ' The pile is exported after the interaction circles, matching the screen order.
        If (m_dpal) Then EsportaPalo(sc, tr_rf, ist, opz)

        ' Marker after the pile, as on screen.
        If (m_dpm) Then EsportaPuntoMaglia(sc, tr_rf, ist, opz)

        ' The label is written if any of the three text flags is set.
        If (m_dind OrElse m_dnom OrElse m_dndw) Then EsportaTesto(sc, tr_rf, ist, opz)

        ' The axes are written last.
        If (m_dsrl) Then EsportaSisRif(sc, tr_rf, ist, opz)
    End Sub
    '***************************************************************
    Public Overrides Function Interseca(ByVal lin As IG2dLinea) As Boolean
        '***************************************************************
        Return False
    End Function

    '***************************************************************
    Public Overrides Function Interseca(ByVal lin As IG2dLinea, ByVal ip As G2dInsPunti) As Integer
        '***************************************************************
        Return 0
    End Function

    '***************************************************************
    Public Overrides Function Interseca(ByVal ele As CadElemento) As Boolean
        '***************************************************************
        Return False
    End Function

    '***************************************************************
    Public Overrides Function Interseca(ByVal ele As CadElemento, ByVal ip As G2dInsPunti) As Integer
        '***************************************************************
        Return 0
    End Function

    '***************************************************************
    Public Overrides Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Boolean
        '***************************************************************
        Return False
    End Function

    '***************************************************************
    Public Overrides Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal ip As G2dInsPunti, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Integer
        '***************************************************************
        Return 0
    End Function

    '*****************************************************************
    Public Overrides Function Proietta(ByVal p As G2dPunto, ByRef ppr As G2dPunto) As Boolean
        '*****************************************************************
        Return False
    End Function

    '***************************************************************
    Public Overrides Sub Trasforma(ByVal tr As G2dTrasf)
        '***************************************************************
    End Sub


    '***************************************************************
    Public Overrides Function Clone() As CadElemento
        '***************************************************************
        Return New PrxPuntoMagliaPianoXY(m_db, m_ppm, m_dpm, m_dpal, m_diii, m_dind, m_dnom, m_dndw, m_dsrl, m_cst)
    End Function

End Class
