' Draws the reinforcement elevation of a tapered bored concrete pile into an ICadDisegno. It
' covers the outline and axis, lettered section marks, longitudinal bars and stirrups or spiral
' per field, dimension lines, and an exploded view of each bar field. Geometry is built in local
' coordinates, with y = 0 at the pile head (width tc2_db0) and y = -tc2_lun at the tip (width
' tc2_db1), and each point is then shifted by vtr. Sizes read from g_dp.ParGlo(0).ParDouble are
' multiplied by cst. The methods share no state beyond db and g_dp, so each can be called on its
' own with the same vtr to overlay its entities.
Imports OmniaIS
Imports OmniaIS.G2d
Imports OmniaIS.UMis
Imports OmniaIS.Cad

Partial Module Disegni
#Region "Armatura"
#Region "Palo Trivellato e Cemento Armato"
    ''' <summary>
    ''' Draws the pile outline and axis, then a horizontal section mark for each level in qzs,
    ''' labelled A, B, C and so on at both ends.
    ''' </summary>
    Private Sub dis_prop_armatura_tc_palo(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal qzs() As Double, _
                                          ByVal dis As ICadDisegno, _
                                          ByVal istr_palo As Integer, ByVal istr_palo_tr As Integer, ByVal istr_palo_asse As Integer, _
                                          ByVal iste_seztes1 As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)
        Dim ip, fp As G2dPunto
        Dim sem As G2dPolilinea
        Dim lc As Double
        Dim p1, p2, p3, p4 As G2dPunto
        Dim p1c, p4c As G2dPunto
        Dim p1tr, p4tr As G2dPunto
        Dim p1m, p4m, p1mtr, p4mtr As G2dPunto
        Dim ia, fa As G2dPunto
        Dim dtr As Double
        Dim i As Integer
        Dim z1, z2 As G2dPunto
        Dim stz As String

        ' With no positive eo2_hstr, the outline is a closed trapezoid and the axis overhangs both
        ' ends by lc.
        If db.eo2_hstr <= 0 Then
            ' Overhang used for the axis and the side stubs, e.g. db0 = 80 and db1 = 60 give lc =
            ' 60.
            lc = 0.75 * Math.Max(db.tc2_db0(ppal), db.tc2_db1(ppal))
            sem = New G2dPolilinea(5)
            sem.Vertice(0) = (New G2dPunto(-0.5 * db.tc2_db1(ppal), -db.tc2_lun(ppal))).Traslato(vtr)
            sem.Vertice(1) = (New G2dPunto(0.5 * db.tc2_db1(ppal), -db.tc2_lun(ppal))).Traslato(vtr)
            sem.Vertice(2) = (New G2dPunto(0.5 * db.tc2_db0(ppal), 0)).Traslato(vtr)
            sem.Vertice(3) = (New G2dPunto(-0.5 * db.tc2_db0(ppal), 0)).Traslato(vtr)
            ' Repeating the first vertex closes the five-vertex polyline.
            sem.Vertice(4) = sem.Vertice(0)
            dis.AggiungiPolilinea(sem, "", g_dp.ParGlo(0).ParColor(22), istr_palo)
            ip = G2d.PuntoMedio(sem.Vertice(0), sem.Vertice(1))
            ip.Somma(0, -lc)
            fp = G2d.PuntoMedio(sem.Vertice(2), sem.Vertice(3))
            fp.Somma(0, lc)
            dis.AggiungiSegmento(ip, fp, "", g_dp.ParGlo(0).ParColor(31), istr_palo_asse)
        Else
            ' With eo2_hstr > 0 the top edge is left open. Stubs of length lc run outward from
            ' both top corners, and a full-width line is drawn at height eo2_hstr (width db0 +
            ' 2·lc).
            lc = 0.75 * Math.Max(db.tc2_db0(ppal), db.tc2_db1(ppal))
            p1 = New G2dPunto(-0.5 * db.tc2_db1(ppal), -db.tc2_lun(ppal))
            p1 += vtr
            p2 = New G2dPunto(0.5 * db.tc2_db1(ppal), -db.tc2_lun(ppal))
            p2 += vtr
            p3 = New G2dPunto(0.5 * db.tc2_db0(ppal), 0)
            p3 += vtr
            p4 = New G2dPunto(-0.5 * db.tc2_db0(ppal), 0)
            p4 += vtr
            p4c = p4.Traslato(-lc, 0)
            p4tr = p4.Traslato(-lc, db.eo2_hstr)

            p1c = p3.Traslato(lc, 0)
            p1tr = p3.Traslato(lc, db.eo2_hstr)

            dis.AggiungiSegmento(p1, p2, "", g_dp.ParGlo(0).ParColor(22), istr_palo)
            dis.AggiungiSegmento(p1, p4, "", g_dp.ParGlo(0).ParColor(22), istr_palo)
            dis.AggiungiSegmento(p2, p3, "", g_dp.ParGlo(0).ParColor(22), istr_palo)
            dis.AggiungiSegmento(p4, p4c, "", g_dp.ParGlo(0).ParColor(22), istr_palo)
            dis.AggiungiSegmento(p3, p1c, "", g_dp.ParGlo(0).ParColor(22), istr_palo)
            dis.AggiungiSegmento(p4tr, p1tr, "", g_dp.ParGlo(0).ParColor(22), istr_palo)
            ' A positive eo2_hmag adds a second pair of stubs eo2_hmag below the head. The
            ' vertical segments on istr_palo_tr then start from those stubs instead of from the
            ' head-level ones.
            If db.eo2_hmag > 0 Then
                p4m = p4.Traslato(0, -db.eo2_hmag)
                p4mtr = p4m.Traslato(-lc, 0)
                p1m = p3.Traslato(0, -db.eo2_hmag)
                p1mtr = p1m.Traslato(lc, 0)
                dis.AggiungiSegmento(p1m, p1mtr, "", g_dp.ParGlo(0).ParColor(22), istr_palo)
                dis.AggiungiSegmento(p4m, p4mtr, "", g_dp.ParGlo(0).ParColor(22), istr_palo)
                ' Each vertical runs from half an lc below the lower stub to half an lc above the
                ' eo2_hstr line, so it overshoots both ends.
                dis.AggiungiSegmento(p4mtr.Traslato(0, -0.5 * lc), p4tr.Traslato(0, 0.5 * lc), "", g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
                dis.AggiungiSegmento(p1mtr.Traslato(0, -0.5 * lc), p1tr.Traslato(0, 0.5 * lc), "", g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
            Else
                dis.AggiungiSegmento(p4c.Traslato(0, -0.5 * lc), p4tr.Traslato(0, 0.5 * lc), "", g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
                dis.AggiungiSegmento(p1c.Traslato(0, -0.5 * lc), p1tr.Traslato(0, 0.5 * lc), "", g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
            End If
            ' Here the axis runs from lc below the tip to lc above the eo2_hstr line.
            ia = New G2dPunto(0, -db.tc2_lun(ppal) - lc)
            ia += vtr
            fa = New G2dPunto(0, db.eo2_hstr + lc)
            fa += vtr
            dis.AggiungiSegmento(ia, fa, "", g_dp.ParGlo(0).ParColor(31), istr_palo_asse)
        End If
        For i = 0 To qzs.Length - 1
            ' Labels come from the character code, so index 0 gives "A" and index 2 gives "C".
            stz = ChrW(Asc("A") + i)
            ' The diameter is queried with the negated level, the same sign convention used
            ' everywhere tc3_diametro_ is called in this module.
            dtr = db.tc3_diametro_(ppal, -qzs(i))
            ' The mark extends ParDouble(69)·cst beyond each face, e.g. dtr = 70 with 5·cst = 5
            ' gives a mark from x = -40 to 40.
            z1 = New G2dPunto(-0.5 * dtr - g_dp.ParGlo(0).ParDouble(69) * cst, qzs(i))
            z2 = New G2dPunto(0.5 * dtr + g_dp.ParGlo(0).ParDouble(69) * cst, qzs(i))
            z1 += vtr
            z2 += vtr
            dis.AggiungiSegmento(z1, z2, "", g_dp.ParGlo(0).ParColor(40), istr_palo_tr)
            dis.AggiungiTesto(z1, stz, 0, Allineamento.SopraCentro, "", g_dp.ParGlo(0).ParColor(40), iste_seztes1)
            dis.AggiungiTesto(z2, stz, 0, Allineamento.SopraCentro, "", g_dp.ParGlo(0).ParColor(40), iste_seztes1)
        Next
    End Sub
    ''' <summary>
    ''' Draws the longitudinal bars of field pcam as polylines from zt to za. The first field can
    ''' get an extension and a bend at its za end.
    ''' </summary>
    Private Sub dis_prop_armatura_tc_barre(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal pcam As Integer, _
                            ByVal dis As ICadDisegno, ByVal isttr_bar As Integer, ByVal vtr As G2dVettore)
        Dim nferri As Integer = db.tc3_al_campo_numero_ferri_(ppal, pcam)
        Dim za As Double = 0
        Dim zt As Double = 0
        ' The out parameters come back in the order za, zt. The field extremes are read before the
        ' bar-count check, so the early exit still happens after this query.
        db.tc3_al_campo_estremi_z(ppal, pcam, za, zt)
        If nferri <= 0 Then Exit Sub
        Dim ip, fp As G2dPunto
        Dim l As G2dPolilinea
        ' A single bar is drawn on the axis, x = 0.
        If nferri = 1 Then
            ip = New G2dPunto(0, zt)
            ip += vtr
            fp = New G2dPunto(0, za)
            fp += vtr
            l = New G2dPolilinea(2)
            l.Vertice(0) = ip
            l.Vertice(1) = fp
            ' Only field 0 can carry this tail, and the tc2_al_frt lookup uses pcam, which is 0
            ' here. The extension goes up from the last vertex (the za end), then the bend runs
            ' toward -x.
            If pcam = 0 Then
                If db.tc2_al_frt(pcam) <> TipoFerriRipresa.Nessuno Then
                    Dim al_frt As Double = db.tc3_al_ferriripresa_allung_(ppal)
                    Dim pi_frt As Double = db.tc3_al_ferriripresa_piego_(ppal)
                    If al_frt > 0 Then l.Aggiungi(l.Vertice(l.NumVertici - 1).Traslato(0, al_frt))
                    If pi_frt > 0 Then l.Aggiungi(l.Vertice(l.NumVertici - 1).Traslato(-pi_frt, 0))
                End If
            End If
            dis.AggiungiPolilinea(l, "", g_dp.ParGlo(0).ParColor(29), isttr_bar)
        Else
            ' The number of lines drawn is either fixed at 2 by ParBoolean(13) or nferri \ 2 + 1.
            ' For example, 8 bars give 5 lines and 5 bars give 3.
            Dim nfi As Integer = 0
            If g_dp.ParGlo(0).ParBoolean(13) Then
                nfi = 2
            Else
                nfi = nferri \ 2 + 1
            End If
            Dim dtt As Double = db.tc3_diametro_(ppal, -zt)
            ' Usable width inside the cover at the zt end, clamped at 0 if the cover exceeds the
            ' radius.
            Dim ipt As Double = Math.Max(dtt - 2 * db.tc2_al_cf(ppal), 0)
            ' The leftmost bar starts at the inner cover line, or at 0 when the cover is larger
            ' than the radius.
            Dim minx_t = Math.Min(-0.5 * dtt + db.tc2_al_cf(ppal), 0)
            Dim dta As Double = db.tc3_diametro_(ppal, -za)
            Dim ipa As Double = Math.Max(dta - 2 * db.tc2_al_cf(ppal), 0)
            Dim minx_a = Math.Min(-0.5 * dta + db.tc2_al_cf(ppal), 0)
            ' nfi is at least 2 in both branches, so these divisions are safe. Example: dtt = 80,
            ' cover = 5, nfi = 5 give ipt = 70, minx = -35, spacing 17.5, so the bars sit at x =
            ' -35, -17.5, 0, 17.5 and 35.
            Dim dit As Double = ipt / (nfi - 1)
            Dim dia As Double = ipa / (nfi - 1)
            Dim i As Integer
            For i = 0 To nfi - 1
                ip = New G2dPunto(minx_t + i * dit, zt)
                ip += vtr
                fp = New G2dPunto(minx_a + i * dia, za)
                fp += vtr
                l = New G2dPolilinea(2)
                l.Vertice(0) = ip
                l.Vertice(1) = fp
                If pcam = 0 Then
                    If db.tc2_al_frt(pcam) <> TipoFerriRipresa.Nessuno Then
                        Dim al_frt As Double = db.tc3_al_ferriripresa_allung_(ppal)
                        Dim pi_frt As Double = db.tc3_al_ferriripresa_piego_(ppal)
                        If al_frt > 0 Then l.Aggiungi(l.Vertice(l.NumVertici - 1).Traslato(0, al_frt))
                        If pi_frt > 0 Then
                            If i < (nfi \ 2) Then
                                l.Aggiungi(l.Vertice(l.NumVertici - 1).Traslato(pi_frt, 0))
                            Else
                                l.Aggiungi(l.Vertice(l.NumVertici - 1).Traslato(-pi_frt, 0))
                            End If
                        End If
                    End If
                End If
                dis.AggiungiPolilinea(l, "", g_dp.ParGlo(0).ParColor(29), isttr_bar)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Draws the transverse reinforcement of field pcam, either as one zig-zag spiral polyline or
    ''' as separate horizontal hoops, inset by the field's cover on both sides.
    ''' </summary>
    Private Sub dis_prop_armatura_tc_staffe(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal pcam As Integer, _
                        ByVal dis As ICadDisegno, ByVal isttr_sta As Integer, ByVal vtr As G2dVettore)
        Dim zt As Double = 0
        Dim za As Double = 0
        ' Unlike the bar-field query, this one returns zt first and za second. The loops below
        ' walk z down from zt to za.
        db.tc3_at_campo_estremi_z(ppal, pcam, zt, za)
        Dim passo_sta As Double = db.tc3_at_campo_passo_(ppal, pcam)
        Dim fi_sta As Double = db.tc3_at_campo_fi_(ppal, pcam)
        Dim copf_sta As Double = db.tc3_at_campo_copriferro_(ppal, pcam)
        If passo_sta <= 0 Then Exit Sub
        If fi_sta <= 0 Then Exit Sub
        ' The pitch is never allowed to be smaller than the bar diameter.
        passo_sta = Math.Max(passo_sta, fi_sta)
        Dim ts As TipoStaffe = db.tc2_at_ts(ppal)
        Select Case ts
            ' Each turn adds a right point at z and a left point at the mid-level zm, both using
            ' the diameter at their own level, so the spiral follows the taper.
            Case TipoStaffe.Spirale
                Dim p As New G2dPolilinea
                Dim z As Double = zt

                ' Example: zt = 0, za = -25, pitch 10. Right points are placed at 0, -10 and -20,
                ' and left points at -5, -15 and -22.5 (the last zc is clamped to -25). A closing
                ' right point is then added at -25.
                Do While (z > za)
                    Dim zc As Double = Math.Max(z - passo_sta, za)
                    Dim zm As Double = 0.5 * (z + zc)
                    Dim dt As Double = db.tc3_diametro_(ppal, -z)
                    Dim dm As Double = db.tc3_diametro_(ppal, -zm)
                    ' Only the first field starts the spiral with a left point at its top. Later
                    ' fields continue from a right point.
                    If pcam = 0 AndAlso z = zt Then
                        Dim p1 As G2dPunto = New G2dPunto(-0.5 * dt + copf_sta, z)
                        p1 += vtr
                        p.Aggiungi(p1)
                    End If
                    Dim p2 As G2dPunto = New G2dPunto(0.5 * dt - copf_sta, z)
                    p2 += vtr
                    p.Aggiungi(p2)
                    Dim p3 As G2dPunto = New G2dPunto(-0.5 * dm + copf_sta, zm)
                    p3 += vtr
                    p.Aggiungi(p3)
                    z -= passo_sta
                    If z <= za Then
                        Dim d As Double = db.tc3_diametro_(ppal, -za)
                        Dim p4 As G2dPunto = New G2dPunto(0.5 * d - copf_sta, zc)
                        p4 += vtr
                        p.Aggiungi(p4)
                        ' Only the last field closes the spiral with a final left point.
                        If pcam = db.tc3_at_numero_campi_(ppal) - 1 Then
                            Dim p5 As G2dPunto = New G2dPunto(-0.5 * d + copf_sta, zc)
                            p5 += vtr
                            p.Aggiungi(p5)
                        End If
                    End If
                Loop
                dis.AggiungiPolilinea(p, "", g_dp.ParGlo(0).ParColor(29), isttr_sta)
            Case Else
                Dim z As Double = zt
                ' Hoops stop once z comes within 2·fi of za. For example, zt = 0, za = -25, pitch
                ' 10 and fi = 1 give hoops at 0, -10 and -20.
                Do While (z > za + (2 * fi_sta))
                    Dim dt As Double = db.tc3_diametro_(ppal, -z)
                    Dim p1 As G2dPunto = New G2dPunto(-0.5 * dt + copf_sta, z)
                    p1 += vtr
                    Dim p3 As G2dPunto = New G2dPunto(0.5 * dt - copf_sta, z)
                    p3 += vtr
                    dis.AggiungiSegmento(p1, p3, "", g_dp.ParGlo(0).ParColor(29), isttr_sta)
                    z -= passo_sta
                Loop
                ' The last field gets an extra hoop exactly at za.
                If pcam = db.tc3_at_numero_campi_(ppal) - 1 Then
                    Dim d As Double = db.tc3_diametro_(ppal, -za)
                    Dim p1 As G2dPunto = New G2dPunto(-0.5 * d + copf_sta, za)
                    p1 += vtr
                    Dim p3 As G2dPunto = New G2dPunto(0.5 * d - copf_sta, za)
                    p3 += vtr
                    dis.AggiungiSegmento(p1, p3, "", g_dp.ParGlo(0).ParColor(29), isttr_sta)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Adds a vertical dimension on the left of the pile, spanning field pcam, with the stirrup
    ''' type, diameter, pitch and field length as text.
    ''' </summary>
    Private Sub dis_prop_armatura_tc_quotecampostaffe(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal pcam As Integer, _
                                   ByVal dis As ICadDisegno, ByVal istqu_cst As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)
        Dim astq As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        astq.OpzioniNumero.Arrotondamento = CType(4, OpzTestoNumero.MetodoArrotondamento)
        astq.OpzioniNumero.OrdinePredefinito = 0
        ' The offset from the widest face is the largest of 0.75 × max diameter, 50 and
        ' 2·ParDouble(69)·cst, plus 2·ParDouble(41)·cst.
        Dim lmin As Double = 0.75 * Math.Max(db.tc2_db0(ppal), db.tc2_db1(ppal))
        lmin = Math.Max(lmin, 50)
        lmin = Math.Max(lmin, 2 * g_dp.ParGlo(0).ParDouble(69) * cst)
        lmin += 2 * g_dp.ParGlo(0).ParDouble(41) * cst
        Dim zt As Double = 0
        Dim za As Double = 0
        db.tc3_at_campo_estremi_z(ppal, pcam, zt, za)
        Dim passo_sta As Double = db.tc3_at_campo_passo_(ppal, pcam)
        Dim fi_sta As Double = db.tc3_at_campo_fi_(ppal, pcam)
        Dim x0 As Double = Math.Max(db.tc2_db0(ppal), db.tc2_db1(ppal))
        Dim p1a As G2dPunto = New G2dPunto(-0.5 * x0, zt)
        p1a += vtr
        Dim p1b As G2dPunto = New G2dPunto(-0.5 * x0, za)
        p1b += vtr
        Dim q As G2dPunto = p1a.Traslato(-lmin, 0)
        Dim t As String
        t = ""
        Select Case db.tc2_at_ts(ppal)
            Case TipoStaffe.Spirale
                t = "spirale Ø"
            Case Else
                t = "staffe Ø"
        End Select
        ' The diameter is multiplied by 10 before formatting, and N0 rounds to whole numbers. For
        ' example, fi = 1.2, pitch 15 and a 300-long field give "staffe Ø12/15" over "300".
        t &= String.Format("{0:N0}/{1:N0}", fi_sta * 10, passo_sta)
        t &= Environment.NewLine
        t &= String.Format("{0:N0}", zt - za)

        dis.AggiungiQuota(p1b, p1a, q, CType(2, Cad.TipoQuota), t, G2d.Allineamento.SopraCentro, "", Color.Black, istqu_cst)
    End Sub
    ''' <summary>
    ''' Dimensions the pile length on the left side, plus the eo2_hstr height above the head when it
    ''' is positive.
    ''' </summary>
    Private Sub dis_prop_armatura_tc_quotepalo(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dis As ICadDisegno, _
                                   ByVal isttr_quo As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)
        Dim astq As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        astq.OpzioniNumero.Arrotondamento = CType(4, OpzTestoNumero.MetodoArrotondamento)
        astq.OpzioniNumero.OrdinePredefinito = 0
        Dim lmin, nqu As Double
        lmin = 0.75 * Math.Max(db.tc2_db0(ppal), db.tc2_db1(ppal))
        lmin = Math.Max(lmin, 50)
        lmin = Math.Max(lmin, 2 * g_dp.ParGlo(0).ParDouble(69) * cst)
        ' The extra 4·ParDouble(35)·cst puts this dimension farther out than the stirrup-field
        ' dimensions, which use the same base offset without it.
        lmin += 2 * g_dp.ParGlo(0).ParDouble(41) * cst + 4 * g_dp.ParGlo(0).ParDouble(35) * cst
        nqu = Math.Max(db.tc2_db0(ppal), db.tc2_db1(ppal))
        Dim p2 As G2dPunto = New G2dPunto(-0.5 * nqu, 0)
        p2 += vtr
        Dim p1 As G2dPunto = New G2dPunto(-0.5 * nqu, -db.tc2_lun(ppal))
        p1 += vtr
        Dim q As G2dPunto = p2.Traslato(-lmin, 0)
        ' The measured length is head minus tip, i.e. tc2_lun, formatted through the unit settings
        ' with the rounding options set just above.
        Dim t As String = g_dp.UnitaMisura.TestoMisura(p2.y - p1.y, CType(1, UMisConvenzioni.Tipologia), astq)
        dis.AggiungiQuota(p1, p2, q, CType(2, Cad.TipoQuota), t, G2d.Allineamento.SopraCentro, "", Color.Black, isttr_quo)
        If db.eo2_hstr > 0 Then
            t = g_dp.UnitaMisura.TestoMisura(db.eo2_hstr, CType(1, UMisConvenzioni.Tipologia), astq)
            ' The second dimension is stacked directly on top of the first, with its dimension
            ' line shifted up by eo2_hstr.
            dis.AggiungiQuota(p2, p2.Traslato(0, db.eo2_hstr), q.Traslato(0, db.eo2_hstr), CType(2, Cad.TipoQuota), t, G2d.Allineamento.SopraCentro, "", Color.Black, isttr_quo)
        End If
    End Sub
    ''' <summary>
    ''' Draws an exploded copy of the field's bar to the right of the pile. It is labelled with the
    ''' count, diameter and total length, and each straight segment is dimensioned separately.
    ''' </summary>
    Private Sub dis_prop_armatura_tc_esplosobarre(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal pcam As Integer, _
                             ByVal dis As ICadDisegno, ByVal isttr_bar As Integer, ByVal istqu_bar As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)
        Dim lmin, da, dt, x0, nqu, ld As Double
        Dim nf As Integer
        Dim astq As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        astq.OpzioniNumero.Arrotondamento = CType(4, OpzTestoNumero.MetodoArrotondamento)
        astq.OpzioniNumero.OrdinePredefinito = 0
        lmin = 0.75 * Math.Max(db.tc2_db0(ppal), db.tc2_db1(ppal))
        lmin = Math.Max(lmin, 50)
        lmin += 2 * g_dp.ParGlo(0).ParDouble(38) * cst
        ' Odd fields are pushed out by a further ParDouble(38)·cst, so consecutive fields
        ' alternate between two distances.
        If pcam Mod 2 <> 0 Then
            lmin += g_dp.ParGlo(0).ParDouble(38) * cst
        End If
        nf = db.tc3_al_campo_numero_ferri_(ppal, pcam)
        ld = db.tc3_al_campo_fi_(ppal, pcam)
        Dim za As Double = 0
        Dim zt As Double = 0
        db.tc3_al_campo_estremi_z(ppal, pcam, za, zt)
        If nf <= 0 Then Exit Sub
        x0 = Math.Max(db.tc2_db0(ppal), db.tc2_db1(ppal))
        da = db.tc3_diametro_(ppal, -za)
        dt = db.tc3_diametro_(ppal, -zt)
        Dim p1 As G2dPunto = New G2dPunto(0.5 * x0, za)
        p1 += vtr
        p1.Somma(lmin, 0)
        ' Only the wider end is shifted, by half the diameter difference, so the copy keeps the
        ' slope of the outer bar. Example: x0 = 100, lmin = 80, da = 100 and dt = 80 give x = 140
        ' at za and 130 at zt.
        If da > dt Then p1.Somma(0.5 * (da - dt), 0)
        Dim p2 As G2dPunto = New G2dPunto(0.5 * x0, zt)
        p2 += vtr
        p2.Somma(lmin, 0)
        If dt > da Then p2.Somma(0.5 * (dt - da), 0)
        Dim pl As New G2dPolilinea(2)
        pl.Vertice(0) = p2
        pl.Vertice(1) = p1
        ' Same starter-bar tail as in the bar-field drawing, added from the za end.
        If pcam = 0 Then
            If db.tc2_al_frt(pcam) <> TipoFerriRipresa.Nessuno Then
                Dim al_frt As Double = db.tc3_al_ferriripresa_allung_(ppal)
                Dim pi_frt As Double = db.tc3_al_ferriripresa_piego_(ppal)
                If al_frt > 0 Then pl.Aggiungi(pl.Vertice(pl.NumVertici - 1).Traslato(0, al_frt))
                If pi_frt > 0 Then pl.Aggiungi(pl.Vertice(pl.NumVertici - 1).Traslato(-pi_frt, 0))
            End If
        End If
        dis.AggiungiPolilinea(pl, "", g_dp.ParGlo(0).ParColor(25), isttr_bar)
        ' Example: 8 bars with ld = 1.6 and a total length of 1250 give "8Ø16 L=1250". It is
        ' placed above the first segment.
        Dim t As String = String.Format("{0}Ø{1:N0} L=", nf, ld * 10)
        nqu = db.tc3_al_campo_luntot_(ppal, pcam)
        t &= String.Format("{0:N0}", nqu)
        dis.AggiungiQuota(pl.Vertice(0), pl.Vertice(1), G2d.PuntoMedio(pl.Vertice(0), pl.Vertice(1)), CType(0, Cad.TipoQuota), t, G2d.Allineamento.SopraCentro, "", Color.Black, istqu_bar)
        ' Every segment, including the tail pieces, gets its own length below it.
        For i As Integer = 0 To pl.NumVertici - 2
            t = String.Format("{0:N0}", G2d.DistanzaPuntoPunto(pl.Vertice(i), pl.Vertice(i + 1)))
            dis.AggiungiQuota(pl.Vertice(i), pl.Vertice(i + 1), G2d.PuntoMedio(pl.Vertice(i), pl.Vertice(i + 1)), CType(0, Cad.TipoQuota), t, G2d.Allineamento.SottoCentro, "", Color.Black, istqu_bar)
        Next
    End Sub
    ''' <summary>
    ''' Returns one level per longitudinal field, in field order, taken a third of the way from ta
    ''' toward tt.
    ''' </summary>
    Private Function dis_prop_armatura_tc_sezioni_scegli_(ByVal db As DBPalificate, ByVal ppal As Integer) As Double()
        Dim nc As Integer = db.tc3_al_numero_campi_(ppal)
        ' With zero fields this declares an empty array, and the loop does not run.
        Dim zv(nc - 1) As Double
        Dim i As Integer
        For i = 0 To zv.Length - 1
            Dim ta, tt As Double
            db.tc3_al_campo_estremi_z(ppal, i, ta, tt)
            ' Example: ta = 0 and tt = -600 give -198.
            zv(i) = ta + 0.33 * (tt - ta)
        Next
        dis_prop_armatura_tc_sezioni_scegli_ = zv
    End Function

#End Region
#End Region


End Module
