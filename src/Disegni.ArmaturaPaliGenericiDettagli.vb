' Draws the reinforcement details of one element ppal from a DBPalificate into an ICadDisegno. The
' details are stirrups or a spiral along each field pcam, vertical dimensions beside the outline,
' bars laid out side by side with their lengths, and cross-sections at chosen depths with bar and
' stirrup labels. Each drawing routine reads field limits through tg3_estremi_z and section limits
' through the field's cons0 and cons1 sections. It places everything relative to vtr, with offsets
' scaled by cst and by values in g_dp.ParGlo(0). The crea_ functions fetch or add a named style,
' overwrite its settings from the same parameters and return its Indice.
Imports OmniaIS
Imports OmniaIS.G2d
Imports OmniaIS.Cad
Imports OmniaIS.UMis
Imports OmniaIS.MatCoordLim
Imports OmniaIS.ICadDisegno
Imports Microsoft.VisualBasic.ApplicationServices

Partial Module Disegni


#Region "Vista Armatura"

#Region "Vista armatura Tipo Giocattolo 01"

#Region "Funzioni private"


    ''' <summary>
    ''' Draws the stirrups of field pcam between its top zma and bottom zmi. The side limits are
    ''' interpolated linearly from the top section cons0 to the bottom section cons1 and pulled
    ''' inward by the cover pc.
    ''' </summary>
    Private Sub dis_prop_armatura_tg_staffe(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal pcam As Integer, ByVal dis As ICadDisegno, ByVal isttr_sta As Integer, ByVal vtr As G2dVettore)
        Dim pc, ps, fi As Double
        Dim zmaG0, zmiG0, zbaG0 As Double
        Dim zmaG1, zmiG1, zbaG1 As Double
        Dim zma, zmi As Double
        Dim pln0 As G2dPolilinea
        Dim z, dz As Double

        zma = 0 : zmi = 0
        ' zma and zmi are reset first so that they hold defined values before tg3_estremi_z writes
        ' the field extremes into them.
        db.tg3_estremi_z(ppal, pcam, zma, zmi)
        ps = db.tg2_at_ps(ppal, pcam)
        fi = db.tg2_at_fi(ppal, pcam)
        pc = db.tg3_at_copriferro_(ppal, pcam)
        ' A zero or negative step or diameter would stop the z loops below from advancing, so the
        ' field is skipped.
        If ps <= 0 OrElse fi <= 0 Then Exit Sub
        ' The step is never smaller than the bar diameter, so the descending loops always move
        ' down by a positive amount.
        ps = Math.Max(ps, fi)
        zmiG0 = db.se2_zmiG(db.tg2_cons0(ppal, pcam))
        zmaG0 = db.se2_zmaG(db.tg2_cons0(ppal, pcam))
        zbaG0 = db.se2_zbaG(db.tg2_cons0(ppal, pcam))
        zmiG1 = db.se2_zmiG(db.tg2_cons1(ppal, pcam))
        zmaG1 = db.se2_zmaG(db.tg2_cons1(ppal, pcam))
        zbaG1 = db.se2_zbaG(db.tg2_cons1(ppal, pcam))
        ' Subtracting each section's zbaG makes both limits relative to that section's own base,
        ' so they can be used directly as horizontal offsets from vtr.
        zmiG0 -= zbaG0 : zmaG0 -= zbaG0
        zmiG1 -= zbaG1 : zmaG1 -= zbaG1

        Select Case db.tg2_at_ts(ppal, pcam)
            Case TipoStaffe.Spirale
                pln0 = New G2dPolilinea
                z = zma
                While z > zmi
                    Dim zSup, ls, lsup, ldx As Double
                    zSup = Math.Max(z - ps, zmi)
                    dz = 0.5 * (z + zSup)
                    ' This is linear interpolation between the two sections along z. For example,
                    ' with zma=0, zmi=-1000, zmiG0=-40 and zmiG1=-30, at z=-500 ls = -40 +
                    ' 10*(-500)/(-1000) = -35.
                    ls = zmiG0 + (zmiG1 - zmiG0) * (z - zma) / (zmi - zma)
                    lsup = zmaG0 + (zmaG1 - zmaG0) * (z - zma) / (zmi - zma)
                    ' The exact comparison holds on the first pass only, because z starts equal to
                    ' zma. There, the first field gets a left starting point so that the spiral
                    ' begins on the opposite side.
                    If pcam = 0 AndAlso z = zma Then
                        Dim pt As G2dPunto
                        pt = New G2dPunto(ls + pc, z) + vtr
                        pln0.Aggiungi(pt)
                    End If
                    Dim dmn As G2dPunto
                    dmn = New G2dPunto(lsup - pc, z) + vtr
                    pln0.Aggiungi(dmn)
                    ' Each turn goes from the right side at z to the left side at the mid height
                    ' dz, so the polyline zigzags with one right point and one left point per step
                    ' ps.
                    ldx = zmiG0 + (zmiG1 - zmiG0) * (dz - zma) / (zmi - zma)
                    Dim sxmd As G2dPunto
                    sxmd = New G2dPunto(ldx + pc, dz) + vtr
                    pln0.Aggiungi(sxmd)
                    z -= ps
                    ' Once the step passes the bottom, the spiral ends on the right at zSup, which
                    ' is clamped to zmi, using the bottom section's limit. Only the last field of
                    ' the element, tg2_connro-1, also gets a closing left point.
                    If z <= zmi Then
                        Dim dxi As G2dPunto
                        dxi = New G2dPunto(zmaG1 - pc, zSup) + vtr
                        pln0.Aggiungi(dxi)
                        If pcam = db.tg2_connro(ppal) - 1 Then
                            Dim sxsp As G2dPunto
                            sxsp = New G2dPunto(zmiG1 + pc, zSup) + vtr
                            pln0.Aggiungi(sxsp)
                        End If
                    End If
                End While
                ' The whole spiral is added as a single polyline, so it is added only after the
                ' loop has collected every vertex.
                dis.AggiungiPolilinea(pln0, String.Empty, g_dp.ParGlo(0).ParColor(29), isttr_sta)
            Case Else
                z = zma
                ' Straight stirrups are drawn every ps from the top while more than two diameters
                ' remain above the bottom. With zma=0, zmi=-100, ps=20 and fi=1, segments are
                ' drawn at 0, -20, -40, -60 and -80, and -100 fails the test.
                While z > zmi + 2 * fi
                    Dim ls, lsup As Double
                    Dim sn, dp As G2dPunto
                    ls = zmiG0 + (zmiG1 - zmiG0) * (z - zma) / (zmi - zma)
                    lsup = zmaG0 + (zmaG1 - zmaG0) * (z - zma) / (zmi - zma)
                    sn = New G2dPunto(ls + pc, z) + vtr
                    dp = New G2dPunto(lsup - pc, z) + vtr
                    dis.AggiungiSegmento(sn, dp, String.Empty, g_dp.ParGlo(0).ParColor(29), isttr_sta)
                    z -= ps
                End While
                ' Only the last field closes with a stirrup exactly at its bottom, using the
                ' bottom section's limits.
                If pcam = db.tg2_connro(ppal) - 1 Then
                    Dim sn, dp As G2dPunto
                    sn = New G2dPunto(zmiG1 + pc, zmi) + vtr
                    dp = New G2dPunto(zmaG1 - pc, zmi) + vtr
                    dis.AggiungiSegmento(sn, dp, String.Empty, g_dp.ParGlo(0).ParColor(29), isttr_sta)
                End If

        End Select


    End Sub


    ''' <summary>
    ''' Adds a vertical dimension along the left edge of field pcam. Its label has the stirrup kind,
    ''' the diameter times 10 and the step on one line, and the field height on the next.
    ''' </summary>
    Private Sub dis_prop_armatura_tg_quotecampostaffe(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal pcam As Integer, ByVal dis As ICadDisegno, ByVal istqu_cst As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)

        Dim fi, ps, dz, ix As Double
        Dim ott As OpzTesto = OpzTesto.Predefinito
        ott.OpzioniNumero.Arrotondamento = 4
        ott.OpzioniNumero.OrdinePredefinito = 0

        ' The offset from the left edge is 0.75 of the width, raised to at least 50 and at least
        ' twice ParDouble(69)*cst, then increased by 2*ParDouble(41)*cst.
        dz = 0.75 * db.tg3_ingombro_x_(ppal)
        dz = Math.Max(dz, 50)
        dz = Math.Max(dz, 2 * g_dp.ParGlo(0).ParDouble(69) * cst)
        dz += 2 * g_dp.ParGlo(0).ParDouble(41) * cst

        Dim zma, zmi As Double
        zma = 0 : zmi = 0
        db.tg3_estremi_z(ppal, pcam, zma, zmi)
        ps = db.tg2_at_ps(ppal, pcam)
        fi = db.tg2_at_fi(ppal, pcam)
        ix = db.tg3_ingombro_x_(ppal)
        Dim p0, p1, p2 As G2dPunto
        p0 = New G2dPunto(-0.5 * ix, zma) + vtr
        p1 = New G2dPunto(-0.5 * ix, zmi) + vtr
        ' The dimension line is placed dz to the left of the field's top-left corner, and the
        ' measured points run from bottom p1 to top p0.
        p2 = p0.Traslato(-dz, 0)
        Dim txt As String = String.Empty
        Select Case db.tg2_at_ts(ppal, pcam)
            Case TipoStaffe.Spirale
                txt = "spirale Ø"
            Case Else
                txt = "staffe Ø"
        End Select
        ' With fi=1 and ps=20 the label reads "staffe Ø10/20", followed by the height zma-zmi
        ' rounded to an integer.
        txt &= String.Format("{0:N0}/{1:N0}", fi * 10, ps)
        txt &= Environment.NewLine & String.Format("{0:N0}", zma - zmi)
        dis.AggiungiQuota(p1, p0, p2, TipoQuota.Verticale, txt, Allineamento.SopraCentro, String.Empty, Drawing.Color.Black, istqu_cst)
    End Sub

    ''' <summary>
    ''' Adds the overall vertical dimension from z=0 down to -tg3_lunghezza_ along the left edge. A
    ''' second dimension above zero is added when eo2_hstr is positive.
    ''' </summary>
    Private Sub dis_prop_armatura_tg_quotepalo(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dis As ICadDisegno, ByVal isttr_quo As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)
        Dim dz, ix As Double
        Dim ott As OpzTesto = OpzTesto.Predefinito
        ott.OpzioniNumero.Arrotondamento = 4
        ott.OpzioniNumero.OrdinePredefinito = 0

        dz = 0.75 * db.tg3_ingombro_x_(ppal)
        dz = Math.Max(dz, 50)
        dz = Math.Max(dz, 2 * g_dp.ParGlo(0).ParDouble(69) * cst)
        ' The offset adds 4*ParDouble(35)*cst to the field dimensions' offset. ParDouble(35)*cst
        ' is the text height set in crea_stqu_armaturapalo_quotepalo_tc_, so this dimension sits
        ' four text heights further out than the per-field ones.
        dz += 2 * g_dp.ParGlo(0).ParDouble(41) * cst + 4 * g_dp.ParGlo(0).ParDouble(35) * cst
        ix = db.tg3_ingombro_x_(ppal)
        Dim p0, p1, p2 As G2dPunto
        p0 = New G2dPunto(-0.5 * ix, 0) + vtr
        p1 = New G2dPunto(-0.5 * ix, -db.tg3_lunghezza_(ppal)) + vtr
        p2 = p0.Traslato(-dz, 0)
        ' The text comes from the unit conversion in g_dp.UnitaMisura, unlike the field labels,
        ' which format raw numbers.
        Dim txt As String = g_dp.UnitaMisura.TestoMisura(p0.y - p1.y, UMisConvenzioni.Tipologia.Lunghezza, ott)
        dis.AggiungiQuota(p1, p0, p2, TipoQuota.Verticale, txt, Allineamento.SopraCentro, String.Empty, Drawing.Color.Black, isttr_quo)
        If db.eo2_hstr > 0 Then
            txt = g_dp.UnitaMisura.TestoMisura(db.eo2_hstr, UMisConvenzioni.Tipologia.Lunghezza, ott)
            ' The upper dimension starts at p0 and goes up by eo2_hstr on the same offset line p2,
            ' so the two dimensions stack end to end.
            dis.AggiungiQuota(p0, p0.Traslato(0, db.eo2_hstr), p2.Traslato(0, db.eo2_hstr), TipoQuota.Verticale, txt, Allineamento.SopraCentro, String.Empty, Drawing.Color.Black, isttr_quo)
        End If
    End Sub

    ''' <summary>
    ''' Draws the longitudinal bars of field pcam laid out to the right of the element. Each entry
    ''' from the bar list gets one polyline, a total-length label and a measured dimension on each
    ''' segment.
    ''' </summary>
    Private Sub dis_prop_armatura_tg_esplosobarre(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal pcam As Integer, ByVal dis As ICadDisegno, ByVal isttr_bar As Integer, ByVal istqu_bar As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)
        Dim ix, dz, ms0, ms1, alp, ali As Double
        Dim ott As OpzTesto = OpzTesto.Predefinito
        ott.OpzioniNumero.Arrotondamento = 4
        ott.OpzioniNumero.OrdinePredefinito = 0
        Dim p0, p1 As G2dPunto


        Dim c0, c1, ibar1 As Integer
        c0 = db.tg2_cons0(ppal, pcam)
        c1 = db.tg2_cons1(ppal, pcam)
        ' Only bars present in both end sections are drawn. If either section has none, nothing is
        ' drawn.
        ibar1 = Math.Min(db.se2_nrofer(c0), db.se2_nrofer(c1))
        If ibar1 <= 0 Then Exit Sub

        Dim q0, w0, q1, w1 As Double
        q0 = db.se2_zmiG(c0)
        w0 = db.se2_zmaG(c0)
        q1 = db.se2_zmiG(c1)
        w1 = db.se2_zmaG(c1)
        alp = db.tg3_al_ferriripresa_allung_(ppal, pcam)
        ali = db.tg3_al_ferriripresa_piego_(ppal, pcam)

        dz = 0.75 * db.tg3_ingombro_x_(ppal)
        dz = Math.Max(dz, 50)
        dz += 2 * g_dp.ParGlo(0).ParDouble(38) * cst
        ' Odd fields are pushed a further ParDouble(38)*cst to the right, so bars of adjacent
        ' fields are staggered.
        If pcam Mod 2 <> 0 Then dz += g_dp.ParGlo(0).ParDouble(38) * cst

        Dim zma, zmi As Double
        zma = 0 : zmi = 0
        db.tg3_estremi_z(ppal, pcam, zma, zmi)
        ix = db.tg3_ingombro_x_(ppal)
        ms0 = w0 - q0
        ms1 = w1 - q1
        p0 = New G2dPunto(0.5 * ix, zma) + vtr
        p0.Somma(dz, 0)
        ' The end at the wider section is moved right by half the width difference. With ms0=80
        ' and ms1=60, p0 moves 10 further than p1, so the bar leans as the section narrows.
        If ms0 > ms1 Then p0.Somma(0.5 * (ms0 - ms1), 0)
        p1 = New G2dPunto(0.5 * ix, zmi) + vtr
        p1.Somma(dz, 0)
        If ms1 > ms0 Then p1.Somma(0.5 * (ms1 - ms0), 0)


        Dim tb As Tuple(Of Double, Integer)()
        ' Each entry of the returned list pairs a diameter with a count, taken from the first
        ' ibar1 bars of the top section.
        tb = db.se3_fer_elenco_fi_(c0, 0, ibar1 - 1, 1)
        Dim i, j As Integer
        For i = 0 To tb.Length - 1
            Dim pln As G2dPolilinea
            Dim stb As String, lun As Double

            pln = New G2dPolilinea(2)
            pln.Vertice(0) = p1
            pln.Vertice(1) = p0
            ' Optional extensions are added in order from the current last vertex: first upward by
            ' alp, then to the left by ali. The bar therefore has two, three or four vertices.
            If alp > 0 OrElse ali > 0 Then
                If alp > 0 Then pln.Aggiungi(pln.Vertice(pln.NumVertici - 1).Traslato(0, alp))
                If ali > 0 Then pln.Aggiungi(pln.Vertice(pln.NumVertici - 1).Traslato(-ali, 0))
            End If

            dis.AggiungiPolilinea(pln, String.Empty, g_dp.ParGlo(0).ParColor(25), isttr_bar)
            stb = String.Format("{0}Ø{1:N0} L=", tb(i).Item2, tb(i).Item1 * 10)
            ' The L value in the label is the stored total length from tg3_al_campo_luntot_, not
            ' the drawn polyline length, while the per-segment dimensions below measure the
            ' drawing.
            lun = db.tg3_al_campo_luntot_(ppal, pcam)
            stb &= String.Format("{0:N0}", lun)
            dis.AggiungiQuota(pln.Vertice(0), pln.Vertice(1), PuntoMedio(pln.Vertice(0), pln.Vertice(1), 0.5), TipoQuota.Obliqua, stb, Allineamento.SopraCentro, String.Empty, Drawing.Color.Black, istqu_bar)
            For j = 0 To pln.NumVertici - 2
                stb = String.Format("{0:N0}", DistanzaPuntoPunto(pln.Vertice(j), pln.Vertice(j + 1)))
                dis.AggiungiQuota(pln.Vertice(j), pln.Vertice(j + 1), PuntoMedio(pln.Vertice(j), pln.Vertice(j + 1), 0.5), TipoQuota.Obliqua, stb, Allineamento.SottoCentro, String.Empty, Drawing.Color.Black, istqu_bar)
            Next
            ' Each further diameter group is drawn dz to the right of the previous one.
            p0.Somma(dz, 0)
            p1.Somma(dz, 0)
        Next

    End Sub

    ''' <summary>
    ''' Returns one depth per field, taken a third of the way from the first extreme z0 toward the
    ''' second z1. For example, z0=0 and z1=-900 give -297. With no fields, ReDim r(-1) yields an
    ''' empty array.
    ''' </summary>
    Private Function dis_prop_armatura_tg_sezioni_scegli_(ByVal db As DBPalificate, ByVal ppal As Integer) As Double()
        Dim nc, i As Integer
        Dim z0, z1 As Double
        Dim r() As Double
        nc = db.tg2_connro(ppal)
        ReDim r(nc - 1)
        For i = 0 To r.Length - 1
            db.tg3_estremi_z(ppal, i, z0, z1)
            r(i) = z0 + 0.33 * (z1 - z0)
        Next
        Return r
    End Function
    ''' <summary>
    ''' Draws the cross-section at depth z. This covers the outlines, each bar as a circle with a
    ''' cross, an optional title above, a bar label on the right and the stirrup outline inset by
    ''' the cover.
    ''' </summary>
    Private Sub dis_prop_armatura_tg_sezione(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal z As Double, ByVal tit As String, ByVal dis As ICadDisegno, ByVal istr_palo As Integer, ByVal istr_barre_spe As Integer, ByVal istr_barre_sot As Integer, ByVal istr_staffe As Integer, ByVal iste_seztes1 As Integer, ByVal iste_seztes2 As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)
        Dim ic As Integer
        ' Both lookups use -z. Section index 30 is passed to tg3_sezione_da_z_ and then to every
        ' se2_ and se3_ read below, so they all refer to that section.
        ic = db.tg3_campo_da_s_(ppal, -z)
        If ic < 0 Then Exit Sub
        If Not db.tg3_sezione_da_z_(ppal, -z, 30) Then Exit Sub

        Dim r0 As G2dRett
        Dim cnt, inm, spo As G2dPunto
        Dim poli As G2dPoligono = Nothing
        Dim i As Integer
        For i = 0 To db.se2_ncon(30) - 1
            Dim pol As G2dPoligono
            Dim j As Integer
            pol = db.se3_poligono2d_(30, i)
            For j = 0 To pol.NumVertici - 1
                ' Every coordinate is scaled by ParDouble(140). The bar points below get the same
                ' scale, so bars and outlines stay aligned.
                pol.Vertice(j) = New G2dPunto(pol.Vertice(j).x * g_dp.ParGlo(0).ParDouble(140), pol.Vertice(j).y * g_dp.ParGlo(0).ParDouble(140))
            Next
            ' The first outline fixes the layout. Its centroid is subtracted from vtr so that this
            ' centroid lands on the incoming vtr. Its top-middle and right-middle points anchor
            ' the title and the label.
            If i = 0 Then
                poli = pol
                cnt = pol.Baricentro
                r0 = pol.Limiti
                spo = New G2dPunto(0.5 * (r0.MinX + r0.MaxX), r0.MaxY)
                inm = New G2dPunto(r0.MaxX, 0.5 * (r0.MinY + r0.MaxY))
                vtr.u -= cnt.x : vtr.v -= cnt.y
                cnt += vtr : spo += vtr : inm += vtr
            End If
            pol.Trasla(vtr)
            dis.AggiungiPoligono(pol, String.Empty, g_dp.ParGlo(0).ParColor(35), istr_palo, 1)
        Next

        Dim stb As String = String.Empty
        Dim q As Integer
        For q = 0 To db.se2_nrofer(30) - 1
            Dim spt As G2dPunto
            Dim dfe, rcr As Double
            Dim vx, vy As G2dVettore
            spt = db.se3_fer_punto2d_(30, q)
            spt.x = spt.x * g_dp.ParGlo(0).ParDouble(140)
            spt.y = spt.y * g_dp.ParGlo(0).ParDouble(140)
            spt += vtr
            dfe = db.se2_Dfer(30, q)
            ' On circular sections each bar's cross is aligned radially from the centroid.
            ' Otherwise it uses the x axis, with its arm length set to half the diameter times
            ' ParDouble(65).
            If db.se2_tipo(30) = FormaSezione.Circolare Then
                vx = New G2dVettore(cnt, spt)
            Else
                vx = G2dVettore.VersoreIx
            End If
            rcr = 0.5 * dfe * g_dp.ParGlo(0).ParDouble(65)
            vx.Modulo = rcr
            vy = vx.Ruotato90a
            dis.AggiungiCerchio(spt, dfe, String.Empty, g_dp.ParGlo(0).ParColor(37), istr_barre_spe, 1)
            dis.AggiungiSegmento(spt + vx, spt - vx, String.Empty, g_dp.ParGlo(0).ParColor(36), istr_barre_sot)
            dis.AggiungiSegmento(spt + vy, spt - vy, String.Empty, g_dp.ParGlo(0).ParColor(36), istr_barre_sot)
        Next

        Dim sbf() As Tuple(Of Double, Integer)
        ' The label lists the bars of the field's top section. Entries are joined with " +" and a
        ' line break, and each entry repeats the same field total length lnz.
        sbf = db.se3_fer_elenco_fi_(db.tg2_cons0(ppal, ic), 1)
        Dim lnz As Double
        lnz = db.tg3_al_campo_luntot_(ppal, ic)

        For i = 0 To sbf.Length - 1
            Dim stm As String
            stm = String.Format("{0}Ø{1:N0} L={2:N0}", sbf(i).Item2, sbf(i).Item1 * 10, lnz)
            If String.IsNullOrEmpty(stb) Then
                stb = stm
            Else
                stb &= " +" & Environment.NewLine & stm
            End If
        Next
        If Not String.IsNullOrEmpty(tit) Then _
        dis.AggiungiTesto(spo.Traslato(0, 0.15 * g_dp.ParGlo(0).ParDouble(69) * cst), tit, 0, Allineamento.SopraCentro, String.Empty, g_dp.ParGlo(0).ParColor(40), iste_seztes1)

        If Not String.IsNullOrEmpty(stb) Then
            dis.AggiungiTesto(inm.Traslato(g_dp.ParGlo(0).ParDouble(70) * cst, 0), stb, 0, Allineamento.CentroDestra, String.Empty, g_dp.ParGlo(0).ParColor(41), iste_seztes2)
        End If

        Dim pc As Double
        pc = db.tg3_at_copriferro_(ppal, ic)
        ' The stirrup outline is the first outline offset by the cover, scaled like the geometry.
        poli = poli.Trasportato(pc * g_dp.ParGlo(0).ParDouble(140), True)
        dis.AggiungiPoligono(poli, String.Empty, g_dp.ParGlo(0).ParColor(38), istr_staffe, 1)
    End Sub

    ''' <summary>
    ''' Draws the stirrup outline of the section at depth z on its own, with a label giving kind,
    ''' diameter times 10 and step. Non-spiral stirrups also get a length.
    ''' </summary>
    Private Sub dis_prop_armatura_tg_sezione_esploso(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal z As Double, ByVal dis As ICadDisegno, ByVal istr_staffe_esp As Integer, ByVal iste_seztes2 As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)
        Dim ic As Integer
        ic = db.tg3_campo_da_s_(ppal, -z)
        If ic < 0 Then Exit Sub
        If Not db.tg3_sezione_da_z_(ppal, -z, 30) Then Exit Sub

        Dim r0 As G2dRett
        Dim cnt, inm As G2dPunto
        Dim poli As G2dPoligono
        poli = db.se3_poligono2d_(30, 0)
        Dim j As Integer
        For j = 0 To poli.NumVertici - 1
            poli.Vertice(j) = New G2dPunto(poli.Vertice(j).x * g_dp.ParGlo(0).ParDouble(140), poli.Vertice(j).y * g_dp.ParGlo(0).ParDouble(140))
        Next
        cnt = poli.Baricentro
        r0 = poli.Limiti
        inm = New G2dPunto(r0.MaxX, 0.5 * (r0.MinY + r0.MaxY))
        ' Same centring as in the section view: the first outline's centroid is moved onto the
        ' incoming vtr.
        vtr.u -= cnt.x : vtr.v -= cnt.y
        cnt += vtr : inm += vtr
        poli.Trasla(vtr)

        Dim pc As Double
        pc = db.tg3_at_copriferro_(ppal, ic)
        poli = poli.Trasportato(pc * g_dp.ParGlo(0).ParDouble(140), True)
        dis.AggiungiPoligono(poli, String.Empty, g_dp.ParGlo(0).ParColor(38), istr_staffe_esp, 1)

        Dim stb As String
        stb = String.Empty
        Select Case db.tg2_at_ts(ppal, ic)
            Case TipoStaffe.Spirale
                stb = String.Format("spirale Ø{0:N0}/{1:N0}", 10 * db.tg2_at_fi(ppal, ic), db.tg2_at_ps(ppal, ic))
            Case Else
                ' The perimeter is measured on the scaled outline and divided by ParDouble(140) to
                ' return to section units. For example, a drawn perimeter of 150 at scale 0.5
                ' gives L=300.
                stb = String.Format("staffe Ø{0:N0}/{1:N0} L={2:N0}", 10 * db.tg2_at_fi(ppal, ic), db.tg2_at_ps(ppal, ic), poli.Perimetro / g_dp.ParGlo(0).ParDouble(140))
        End Select
        If Not String.IsNullOrEmpty(stb) Then
            dis.AggiungiTesto(inm.Traslato(g_dp.ParGlo(0).ParDouble(70) * cst, 0), stb, 0, Allineamento.CentroDestra, String.Empty, g_dp.ParGlo(0).ParColor(41), iste_seztes2)
        End If
    End Sub


#End Region

#Region "Funzioni di creazione stile"

    ''' <summary>
    ''' Fetches the line style named nomest, or adds it if absent, and overwrites its thickness and
    ''' fill from the global parameters on every call. The returned Indice is what the drawing
    ''' routines take as a style argument.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_palo_tc_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
        Dim str As CadStileTratto = Nothing
        Dim spe As Single
        If dis.Stili.ContieneStileTratto(nomest) = False Then
            str = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            str = dis.Stili.StileTratto(nomest)
        End If
        ' The thickness is kept at least 0.001 even when the parameter is zero or negative.
        spe = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
        str.Tratto.Spessore = spe
        str.DimensioniStile = DimensioniStile.Grafiche
        str.UsaRiempimento = True
        str.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
        str.Riempimento.Colore = g_dp.ParGlo(0).ParColor(22)
        Return str.Indice
    End Function


    Private Function crea_sttr_armaturapalo_palotratteggio_tc_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
        Dim str As CadStileTratto = Nothing
        Dim spe As Single
        If dis.Stili.ContieneStileTratto(nomest) = False Then
            str = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            str = dis.Stili.StileTratto(nomest)
        End If
        spe = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
        str.Tratto.Spessore = spe
        str.DimensioniStile = DimensioniStile.Grafiche
        With str.Tratto
            ' The dash pattern is proportional to the thickness: a dash of five thicknesses and a
            ' gap of two and a half.
            .Tratteggio = {5 * spe, 2.5F * spe}
        End With
        str.UsaRiempimento = True
        str.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
        str.Riempimento.Colore = g_dp.ParGlo(0).ParColor(22)
        Return str.Indice
    End Function


    Private Function crea_sttr_armaturapalo_assepalo_tc_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
        Dim str As CadStileTratto = Nothing
        Dim spe As Single
        If dis.Stili.ContieneStileTratto(nomest) = False Then
            str = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            str = dis.Stili.StileTratto(nomest)
        End If
        spe = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
        str.Tratto.Spessore = spe
        str.DimensioniStile = DimensioniStile.Grafiche
        With str.Tratto
            ' The pattern alternates a long dash, a gap, a short dash and a gap (5, 1, 2, 1
            ' thicknesses), giving a dash-dot line.
            .Tratteggio = {5 * spe, spe, 2 * spe, spe}
        End With
        str.UsaRiempimento = True
        str.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
        str.Riempimento.Colore = g_dp.ParGlo(0).ParColor(31)
        Return str.Indice
    End Function

    ''' <summary>
    ''' Fetches or adds the dimension style nomest and sets its sizes from the global parameters.
    ''' The text height ParDouble(35)*cst also drives the arrowhead and extension sizes below.
    ''' </summary>
    Private Function crea_stqu_armaturapalo_quotepalo_tc_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer
        Dim str As CadStileQuota = Nothing
        Dim alt, spe As Single
        If dis.Stili.ContieneStileQuota(nomest) = False Then
            str = dis.Stili.AggiungiStileQuota(nomest, 1.0F, "Arial", False)
        Else
            str = dis.Stili.StileQuota(nomest)
        End If
        alt = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(35) * cst), 0.001F)
        spe = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(42)), 0.001F)
        str.DimensioniStile = DimensioniStile.Grafiche
        str.Testo.Altezza = alt
        str.AdattaTesto = g_dp.ParGlo(0).ParBoolean(9)
        str.Linea.Spessore = spe
        str.Estensione.Spessore = spe
        str.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
        str.RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(24)
        str.RiempimentoLinea.Tipo = CadDatiTinta.TipoRetino.Continuo
        str.RiempimentoLinea.Colore = g_dp.ParGlo(0).ParColor(23)
        str.RiempimentoEstensione.Tipo = CadDatiTinta.TipoRetino.Continuo
        str.RiempimentoEstensione.Colore = g_dp.ParGlo(0).ParColor(23)
        ' The dot arrowhead is a fifth of the text height, and extension lines are capped at two
        ' text heights. Both follow the height just set.
        str.DimensioniPuntaFreccia = str.Testo.Altezza * 0.2F
        str.StilePuntaFreccia = TipoPuntaFreccia.Pallino
        str.LunghezzaMaxEstensione = 2 * str.Testo.Altezza
        Return str.Indice
    End Function

    ''' <summary>
    ''' Same get-or-add pattern, with thickness from ParDouble(36) and fill ParColor(29), the colour
    ''' the stirrup routine uses for its lines.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_barre_tc_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
        Dim str As CadStileTratto = Nothing
        Dim spe As Single
        If dis.Stili.ContieneStileTratto(nomest) = False Then
            str = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            str = dis.Stili.StileTratto(nomest)
        End If
        spe = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(36)), 0.001F)
        str.Tratto.Spessore = spe
        str.DimensioniStile = DimensioniStile.Grafiche
        str.UsaRiempimento = True
        str.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
        str.Riempimento.Colore = g_dp.ParGlo(0).ParColor(29)
        Return str.Indice
    End Function

    ''' <summary>
    ''' Same get-or-add pattern, with thickness from ParDouble(37) and fill ParColor(25), the colour
    ''' the bar layout routine uses for its polylines.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_esplosibarre_tc_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
        Dim str As CadStileTratto = Nothing
        Dim spe As Single
        If dis.Stili.ContieneStileTratto(nomest) = False Then
            str = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            str = dis.Stili.StileTratto(nomest)
        End If
        spe = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(37)), 0.001F)
        str.Tratto.Spessore = spe
        str.DimensioniStile = DimensioniStile.Grafiche
        str.UsaRiempimento = True
        str.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
        str.Riempimento.Colore = g_dp.ParGlo(0).ParColor(25)
        Return str.Indice
    End Function

#End Region

#End Region

#End Region

End Module
