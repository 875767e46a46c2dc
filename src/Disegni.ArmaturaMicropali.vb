' Draws pile reinforcement on an ICadDisegno: cross-sections of the tc pile type at a depth z, and
' a longitudinal view of a micropile (tm) with optional stacked sections below it.
' dis_prop_armatura_tm is the entry point. It makes sure its layers and styles exist, activates
' the pile layer, then draws the grouted body, the tube and the dimensions, and finally places one
' section per depth in qzs. Every routine takes integer style indices created beforehand, plus the
' offset vtr and the scale cst. Sizes and colours come from the shared g_dp.ParGlo(0) parameters.
' Depth z is 0 at the pile head and negative downward.
Imports OmniaIS

Partial Module Disegni

    '
    ' sezione trasversale
    '
    Private Sub dis_prop_armatura_tc_sezione(db As DBPalificate, ppal As Integer, z As Double, ByVal tit As String,
                                             dis As ICadDisegno,
                                             istr_palo As Integer, istr_barre_spe As Integer, istr_barre_sot As Integer,
                                             istr_staffe As Integer, iste_seztes1 As Integer, iste_seztes2 As Integer,
                                             vtr As G2dVettore, cst As Double)

        ' A section above the head (z > 0) or below the pile length draws nothing, so callers may
        ' pass any depth.
        If (z > 0.0) OrElse (z < -db.tc2_lun(ppal)) Then
            Exit Sub
        End If

        Dim dest1, dinsa, cop As Double
        Dim cg As G2dPunto
        ' The diameter is looked up by positive depth -z; zero or less means there is no shaft at
        ' that depth, so nothing is drawn.
        dest1 = db.tc3_diametro_(ppal, -z)
        If dest1 <= 0.0 Then
            Exit Sub
        End If
        ' The section centre is the origin moved by vtr; every item below is placed relative to
        ' cg.
        cg = New G2dPunto(G2dPunto.Zero, vtr)
        ' ParDouble(71) scales the drawn diameters; the stirrup circles use the same factor, so
        ' they stay concentric with the outline.
        dis.AggiungiCerchio(cg, dest1 * g_dp.ParGlo(0).ParDouble(71), String.Empty, g_dp.ParGlo(0).ParColor(35), istr_palo, 1)

        Dim i As Integer
        Dim vdj, vpj As G2dVettore, dj As Double

        ' dinsa collects the largest scaled bar diameter over all longitudinal fields; the stirrup
        ' hook angle below depends on it, so this loop must run first.
        dinsa = 0.0
        Dim ali() As Integer = db.tc3_al_campi_da_z_(ppal, z)
        Dim su As String = String.Empty
        Dim t As String
        Dim k As Integer
        For i = 0 To ali.Length - 1
            ' The loop index i is the field's position in ali, while the field data is read
            ' through ali(i).
            Dim pm() As G2dPunto = db.tc3_al_ferri_da_z_(ppal, z, i, cg, _
                                                         g_dp.ParGlo(0).ParDouble(71), _
                                                         g_dp.ParGlo(0).ParDouble(64))
            For Each pmj In pm
                vdj = New G2dVettore(cg, pmj)
                ' Each bar gets a circle of diameter dj plus a cross whose half-arm is
                ' 0.5*dj*ParDouble(65). Example: fi 2.5 and both factors 1 give a 2.5 circle
                ' crossed by two segments 2.5 long.
                dj = db.tc3_al_campo_fi_(ppal, ali(i)) * g_dp.ParGlo(0).ParDouble(64)
                dinsa = Math.Max(dinsa, dj)
                dj = 0.5 * dj * g_dp.ParGlo(0).ParDouble(65)
                vdj.Modulo = dj
                ' The perpendicular vector makes the second segment, so the two segments form a
                ' cross through the bar centre.
                vpj = vdj.Ruotato90a()
                dis.AggiungiCerchio(pmj, _
                                    db.tc3_al_campo_fi_(ppal, ali(i)) * g_dp.ParGlo(0).ParDouble(64), _
                                    String.Empty, g_dp.ParGlo(0).ParColor(37), _
                                    istr_barre_spe, 1)
                dis.AggiungiSegmento(pmj + vdj, pmj - vdj, _
                                     String.Empty, g_dp.ParGlo(0).ParColor(36), _
                                     istr_barre_sot)
                dis.AggiungiSegmento(pmj + vpj, pmj - vpj, _
                                     String.Empty, g_dp.ParGlo(0).ParColor(36), _
                                     istr_barre_sot)
            Next

            ' The label gives bar count, 10*fi with no decimals, and total length, e.g. 6 bars of
            ' fi 1.6 give "6Ø16 L=...". Fields are joined in ali order with " +" and a line break.
            t = _
            String.Format("{0}Ø{1:N0} L={2:N0}", db.tc3_al_campo_numero_ferri_(ppal, ali(i)), 10.0 * db.tc3_al_campo_fi_(ppal, ali(i)), db.tc3_al_campo_luntot_(ppal, ali(i)))
            If String.IsNullOrEmpty(su) Then
                su = t
            Else
                su = su & " +" & Environment.NewLine & t
            End If
        Next

        If Not String.IsNullOrEmpty(tit) Then
            ' The title sits above the outline, at the scaled radius plus 0.15*ParDouble(69)*cst,
            ' centred horizontally.
            dis.AggiungiTesto(cg.Traslato(0.0, 0.5 * dest1 * g_dp.ParGlo(0).ParDouble(71) + 0.15 * g_dp.ParGlo(0).ParDouble(69) * cst), _
                              tit, _
                                 0.0, G2d.Allineamento.SopraCentro, _
                                 String.Empty, g_dp.ParGlo(0).ParColor(40), iste_seztes1)

        End If

        If Not String.IsNullOrEmpty(su) Then
            ' The bar summary is placed to the right of the circle, one scaled radius plus
            ' ParDouble(70)*cst from the centre.
            dis.AggiungiTesto(cg.Traslato(0.5 * dest1 * g_dp.ParGlo(0).ParDouble(71) + _
                                          g_dp.ParGlo(0).ParDouble(70) * cst, 0), _
                              su, _
                              0.0, G2d.Allineamento.CentroDestra, _
                              String.Empty, g_dp.ParGlo(0).ParColor(41), iste_seztes2)
        End If

        Dim ats() As Integer = db.tc3_at_campi_da_z_(ppal, z)
        Dim ds1, ar, pg As Double
        Dim vpg As G2dVettore
        For Each k In ats
            ' Each transverse field draws a circle whose diameter is the shaft diameter minus
            ' twice that field's cover.
            cop = db.tc3_at_campo_copriferro_(ppal, k)
            ds1 = dest1 - 2.0 * cop
            ar = db.tc3_at_staffe_piego_(ppal, k)
            dis.AggiungiCerchio(cg, _
                                ds1 * g_dp.ParGlo(0).ParDouble(71), _
                                String.Empty, g_dp.ParGlo(0).ParColor(38), _
                                istr_staffe, 1)
            ' The hooks are drawn only when the bend length ar is positive.
            If ar > 0.0 Then
                ' The default angle is π/45 (4°). It is kept when ds1 does not exceed dinsa, or
                ' when dinsa is 0 because no longitudinal bars exist here. Otherwise pg =
                ' 1.2*atan(dinsa/(ds1-dinsa)); e.g. dinsa 2 and ds1 20 give 1.2*atan(2/18) ≈ 0.133
                ' rad.
                pg = Math.PI / 45.0
                If (ds1 - dinsa) > 0 AndAlso (dinsa / (ds1 - dinsa)) > 0 Then
                    pg = 1.2 * Math.Atan(dinsa / (ds1 - dinsa))
                End If
                ' Rotating the up vector by -pg and then by +2pg places the two hooks
                ' symmetrically about the vertical, each running inward from the stirrup radius by
                ' ar/2 scaled.
                vpg = New G2dVettore(0.0, 1.0)
                vpg.Ruota(-pg)
                dis.AggiungiSegmento(cg + vpg * 0.5 * ds1 * g_dp.ParGlo(0).ParDouble(71), _
                                     cg + vpg * 0.5 * (ds1 - ar) * g_dp.ParGlo(0).ParDouble(71), _
                                     String.Empty, g_dp.ParGlo(0).ParColor(38), _
                                     istr_staffe)

                vpg.Ruota(2.0 * pg)
                dis.AggiungiSegmento(cg + vpg * 0.5 * ds1 * g_dp.ParGlo(0).ParDouble(71), _
                                     cg + vpg * 0.5 * (ds1 - ar) * g_dp.ParGlo(0).ParDouble(71), _
                                     String.Empty, g_dp.ParGlo(0).ParColor(38), _
                                     istr_staffe)
            End If
        Next

    End Sub

    '
    ' sezione trasversale
    '
    Private Sub dis_prop_armatura_tc_sezione_esploso(db As DBPalificate, ppal As Integer, z As Double,
                                             dis As ICadDisegno,
                                             istr_staffe_esp As Integer, iste_seztes2 As Integer,
                                             vtr As G2dVettore, cst As Double)
        ' This routine uses the same depth range and diameter checks as the normal section, so
        ' both views appear or vanish together.
        If (z > 0) OrElse (z < -db.tc2_lun(ppal)) Then
            Exit Sub
        End If
        Dim dest1, dinsa, fi, dinc, cop As Double
        Dim cg As G2dPunto
        dest1 = db.tc3_diametro_(ppal, -z)
        If dest1 <= 0.0 Then
            Exit Sub
        End If
        cg = New G2dPunto(G2dPunto.Zero, vtr)

        Dim i As Integer
        Dim pg, ar, ds1 As Double
        Dim vpg As G2dVettore


        ' Bars are not drawn in this view; the loop only computes dinsa, so the hook angles match
        ' the normal section.
        dinsa = 0.0
        Dim ali() As Integer = db.tc3_al_campi_da_z_(ppal, z)
        Dim su As String = String.Empty
        Dim k As Integer
        For Each i In ali
            fi = db.tc3_al_campo_fi_(ppal, i)
            dinc = fi * g_dp.ParGlo(0).ParDouble(64)
            dinsa = Math.Max(dinsa, dinc)
        Next

        Dim sus As String
        Dim ats() As Integer = db.tc3_at_campi_da_z_(ppal, z)
        su = String.Empty
        For Each k In ats
            cop = db.tc3_at_campo_copriferro_(ppal, k)
            ds1 = dest1 - 2.0 * cop
            ar = db.tc3_at_staffe_piego_(ppal, k)
            ' This circle uses the exploded stirrup style, but its geometry is the same as in the
            ' normal section.
            dis.AggiungiCerchio(cg, _
                                ds1 * g_dp.ParGlo(0).ParDouble(71), _
                                String.Empty, g_dp.ParGlo(0).ParColor(38), _
                                istr_staffe_esp, 1)
            If ar > 0.0 Then
                pg = Math.PI / 45.0
                If (ds1 - dinsa) > 0 AndAlso (dinsa / (ds1 - dinsa)) > 0 Then
                    pg = 1.2 * Math.Atan(dinsa / (ds1 - dinsa))
                End If
                vpg = New G2dVettore(0.0, 1.0)
                vpg.Ruota(-pg)
                dis.AggiungiSegmento(cg + vpg * 0.5 * ds1 * g_dp.ParGlo(0).ParDouble(71), _
                                     cg + vpg * 0.5 * (ds1 - ar) * g_dp.ParGlo(0).ParDouble(71), _
                                     String.Empty, g_dp.ParGlo(0).ParColor(38), _
                                     istr_staffe_esp)

                vpg.Ruota(2.0 * pg)
                dis.AggiungiSegmento(cg + vpg * 0.5 * ds1 * g_dp.ParGlo(0).ParDouble(71), _
                                     cg + vpg * 0.5 * (ds1 - ar) * g_dp.ParGlo(0).ParDouble(71), _
                                     String.Empty, g_dp.ParGlo(0).ParColor(38), _
                                     istr_staffe_esp)
            End If
            sus = String.Empty
            ' The stirrup type is read per field k without ppal.
            Dim tsta As TipoStaffe = db.tc2_at_ts(k)
            If tsta = TipoStaffe.Spirale Then
                ' The spiral label has diameter and pitch only.
                sus = String.Format("spirale Ø{0:N0}/{1:N0}", 10.0 * db.tc3_at_campo_fi_(ppal, k), db.tc3_at_campo_passo_(ppal, k))
            Else
                ' The stirrup length is the circumference plus both bends, e.g. ds1 50 and ar 10
                ' give 157.08 + 20 → "L=177".
                sus = String.Format("staffe Ø{0:N0}/{1:N0} L={2:N0}", 10.0 * db.tc3_at_campo_fi_(ppal, k), db.tc3_at_campo_passo_(ppal, k), Math.PI * ds1 + 2.0 * ar)
            End If
            If String.IsNullOrEmpty(su) Then
                su = sus
            Else
                su = su & " +" & Environment.NewLine & sus
            End If
        Next

        ' The summary uses the same position and alignment as the bar summary in the normal
        ' section.
        If Not String.IsNullOrEmpty(su) Then
            dis.AggiungiTesto(cg.Traslato(0.5 * dest1 * g_dp.ParGlo(0).ParDouble(71) + _
                                          g_dp.ParGlo(0).ParDouble(70) * cst, 0), _
                              su, _
                              0.0, G2d.Allineamento.CentroDestra, _
                              String.Empty, g_dp.ParGlo(0).ParColor(41), iste_seztes2)
        End If


    End Sub


    ''' <summary>
    ''' ppal selects the micropile. When dis_espl is True, cross-sections are also drawn stacked
    ''' below the pile.
    ''' </summary>
    Friend Sub dis_prop_armatura_tm(db As DBPalificate, ppal As Integer, dis As ICadDisegno,
                                    vtr As G2dVettore, cst As Double, dis_espl As Boolean)
        Dim sa, sbep, sbem, ss, stub, stubt, sbet, se, se_r, se_s, sezp, sezp_r, sezt, sezt_r As Integer

        ' IndiceDi returns a negative index for a missing layer. In that case it is created with
        ' StatoIntrappolabile, StatoSelezionabile and StatoLeggibile set to False. The new index
        ' is taken as Numero - 1, so this relies on Crea appending the layer last.
        Dim ils_palo_s As Integer = dis.Livelli.IndiceDi("ArmaturePalo_Palo")
        If ils_palo_s < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Palo", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Palo") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Palo") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Palo") = False
            ils_palo_s = dis.Livelli.Numero - 1
        End If

        Dim ils_armatura_s As Integer = dis.Livelli.IndiceDi("ArmaturePalo_Armature")
        If ils_armatura_s < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Armature", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Armature") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Armature") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Armature") = False
            ils_armatura_s = dis.Livelli.Numero - 1
        End If

        Dim ils_quote_s As Integer = dis.Livelli.IndiceDi("ArmaturePalo_Quote")
        If ils_quote_s < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Quote", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Quote") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Quote") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Quote") = False
            ils_quote_s = dis.Livelli.Numero - 1
        End If

        Dim ils_sezioni_s As Integer = dis.Livelli.IndiceDi("ArmaturePalo_Sezioni")
        ' The sections layer is created only for the exploded view. Without it, ils_sezioni_s
        ' stays negative, but it is used only under dis_espl.
        If dis_espl AndAlso ils_sezioni_s < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Sezioni", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Sezioni") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Sezioni") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Sezioni") = False
            ils_sezioni_s = dis.Livelli.Numero - 1
        End If

        ' The style indices are created before any drawing because the drawing routines receive
        ' only these integers. Some style kinds share a name, such as ArmaturePalo_Palo and
        ' ArmaturePalo_Tubolare.
        sa = crea_sttr_armaturapalo_palo_tm_(dis, "ArmaturePalo_ContornoPalo")
        sbep = crea_stre_armaturapalo_palo_tm_(dis, "ArmaturePalo_Palo")
        sbem = crea_sttr_armaturapalo_palotratteggio_tm_(dis, "ArmaturePalo_TratteggioPalo")
        ss = crea_sttr_armaturapalo_assepalo_tm_(dis, "ArmaturePalo_AssePalo")

        stub = crea_sttr_armaturapalo_tubolare_tm_(dis, "ArmaturePalo_Tubolare")
        stubt = crea_sttr_armaturapalo_tubolaretratteggio_tm_(dis, "ArmaturePalo_TratteggioTubolare")
        sbet = crea_stre_armaturapalo_tubolare_tm_(dis, "ArmaturePalo_Tubolare")
        se_s = crea_stqu_armaturapalo_quotepalo_tm_(dis, "ArmaturePalo_QuotePalo", cst)
        se_r = crea_stte_armaturapalo_testisezione1_tm_(dis, "ArmaturePalo_SezioneTesti1", cst)
        se = crea_stte_armaturapalo_testisezione2_tm_(dis, "ArmaturePalo_SezioneTesti2", cst)
        sezp = crea_sttr_armaturapalo_palosezione_tm_(dis, "ArmaturePalo_SezionePalo")
        sezp_r = crea_stre_armaturapalo_palosezione_tm_(dis, "ArmaturePalo_SezionePalo")
        sezt = crea_sttr_armaturapalo_tubolaresezione_tm_(dis, "ArmaturePalo_SezioneTubolare")
        sezt_r = crea_stre_armaturapalo_tubolaresezione_tm_(dis, "ArmaturePalo_SezioneTubolare")

        ' Only one section is defined, at 30% of the embedded length; e.g. 20 gives z = -6 and the
        ' title "Sezione A-A z=6".
        Dim qzs() As Double = New Double() {-0.3 * db.tm3_lunghezza_interra_(ppal)}

        ' The pile body, tube and dimensions are all drawn on the pile layer; sections switch to
        ' their own layer inside the loop.
        dis.Livelli.Attiva(ils_palo_s)
        dis_prop_armatura_tm_palo(db, ppal, qzs, dis, _
                                  sa, sbem, ss, sbep, se_r, vtr, cst)
        dis_prop_armatura_tm_tubo(db, ppal, dis, stub, stubt, sbet, vtr)
        dis_prop_armatura_tm_quotepalo(db, ppal, dis, se_s, vtr, cst)

        If dis_espl Then
            ' The first section centre is placed below the pile toe by 2 +
            ' 0.5*ParDouble(59)*ParDouble(72) pile diameters, plus ParDouble(69)*cst.
            Dim z As Double = -db.tm3_lunghezza_interra_(ppal) - (2.0 + 0.5 * g_dp.ParGlo(0).ParDouble(59) * g_dp.ParGlo(0).ParDouble(72)) * db.tm2_dpr(ppal) - g_dp.ParGlo(0).ParDouble(69) * cst
            Dim iz As Integer
            Dim ts As String
            For iz = 0 To qzs.Length - 1
                dis.Livelli.Attiva(ils_sezioni_s)
                ' Letters start at A for index 0, matching the marks that
                ' dis_prop_armatura_tm_palo draws at the same depths.
                ts = String.Format("Sezione {0}-{0} z={1:N0}", ChrW(Asc("A") + iz), -qzs(iz))
                dis_prop_armatura_tm_sezione(db, ppal, qzs(iz), ts, dis, _
                                  sezp, sezp_r, sezt, sezt_r, se_r, se, vtr + New G2dVettore(0.0, z), cst)
                ' Each later section is moved down by 1.1 scaled diameters plus
                ' 1.5*ParDouble(69)*cst, so the sections do not overlap.
                z -= 1.1 * db.tm2_dpr(ppal) * g_dp.ParGlo(0).ParDouble(59) * g_dp.ParGlo(0).ParDouble(72) + 1.5 * g_dp.ParGlo(0).ParDouble(69) * cst

            Next
        End If


    End Sub

    '
    ' punta e testa palo
    '
    Private Sub dis_prop_armatura_tm_palo(db As DBPalificate, ppal As Integer, qzs() As Double,
                        dis As ICadDisegno, istr_palo As Integer, istr_palo_tr As Integer, istr_palo_asse As Integer, isre_palo As Integer, iste_seztes1 As Integer,
                        vtr As G2dVettore, cst As Double)

        ' ssenza, 1.5 pile diameters, is how far the ground ticks reach sideways and how far the
        ' axis overshoots both ends.
        Dim ssenza As Double = 1.5 * db.tm2_dpr(ppal)
        ' ri supplies the random radii that give the grouted outline its irregular edge. Each
        ' GeneraValore call gives a new vertex radius.
        Dim ri As MatCasualeGaussiano = New MatCasualeGaussiano(0.5 * db.tm2_dpr(ppal) * g_dp.ParGlo(0).ParDouble(59),
                                                                0.05 * db.tm2_dpr(ppal))
        ' The vertical spacing between outline vertices is 1% of the embedded length but never
        ' below 5; e.g. 300 gives 5 and 1200 gives 12.
        Dim dziniez As Double = Math.Max(db.tm3_lunghezza_interra_(ppal) / 100.0, 5.0)
        Dim lint As Double = db.tm3_lunghezza_interra_(ppal)
        Dim cg1, cg2 As G2dPunto

        ' With no defined stretches, one injection type covers the whole embedded length.
        If db.tm2_ntri(ppal) <= 0 Then
            Dim dinie As Double = 1.0
            ' The injection type multiplies the random radius: 1.0 by default, 1.5 for IGU, 2.0
            ' for IRS.
            If db.tm2_tinr(ppal) = TipoIniezioneMicropalo.IniezioneIGU Then
                dinie = 1.5
            ElseIf db.tm2_tinr(ppal) = TipoIniezioneMicropalo.IniezioneIRS Then
                dinie = 2.0
            End If
            Dim pgs1, pgs2 As G2dPoligono

            Dim z, rn As Double
            pgs1 = New G2dPoligono()
            ' Each side polyline starts with the straight inner edge at half the steel diameter,
            ' then walks down the rough outer edge from the head.
            pgs1.Aggiungi(-0.5 * db.tm2_des(ppal), -lint)
            pgs1.Aggiungi(-0.5 * db.tm2_des(ppal), 0.0)
            z = 0.0
            rn = db.tm2_des(ppal)
            Do While z > -lint
                rn = dinie * ri.GeneraValore()
                ' The radius is clamped to 0.51*des, so the rough edge never crosses the inner
                ' edge at 0.5*des.
                rn = Math.Max(rn, 0.51 * db.tm2_des(ppal))
                pgs1.Aggiungi(-rn, z)
                z -= dziniez
            Loop
            ' A closing vertex is added exactly at the toe, because the step may not divide the
            ' length; e.g. length 12 with step 5 gives vertices at 0, -5, -10 and -12.
            z = -lint
            rn = dinie * ri.GeneraValore()
            rn = Math.Max(rn, 0.51 * db.tm2_des(ppal))

            pgs1.Aggiungi(-rn, z)
            pgs1.Trasla(vtr)

            ' The right side repeats the left with positive x and new random radii, so the two
            ' sides are not mirror images.
            pgs2 = New G2dPoligono()
            pgs2.Aggiungi(0.5 * db.tm2_des(ppal), -lint)
            pgs2.Aggiungi(0.5 * db.tm2_des(ppal), 0.0)
            z = 0.0
            rn = db.tm2_des(ppal)
            Do While z > -lint
                rn = dinie * ri.GeneraValore()
                rn = Math.Max(rn, 0.51 * db.tm2_des(ppal))
                pgs2.Aggiungi(rn, z)
                z -= dziniez
            Loop
            z = -lint
            rn = dinie * ri.GeneraValore()
            rn = Math.Max(rn, 0.51 * db.tm2_des(ppal))

            pgs2.Aggiungi(rn, z)
            pgs2.Trasla(vtr)
            dis.AggiungiPoligono(pgs1,
                                 String.Empty, _
                                 g_dp.ParGlo(0).ParColor(22), istr_palo, isre_palo)
            dis.AggiungiPoligono(pgs2, _
                                 String.Empty, _
                                 g_dp.ParGlo(0).ParColor(22), istr_palo, isre_palo)


        Else
            ' Each stretch is drawn separately from its top zt down to its bottom zb, using that
            ' stretch's own injection type.
            Dim dinie, zmax, zt, zb, rb, z As Double
            Dim i As Integer
            Dim pgs1, pgs2 As G2dPoligono
            zmax = -lint
            For i = 0 To db.tm2_ntri(ppal) - 1
                ' zt and zb come back as outputs. zmax records the highest stretch top, including
                ' empty stretches, starting from the toe.
                db.tm3_estremi_z(ppal, i, zt, zb)
                zmax = Math.Max(zmax, zt)
                ' Stretches with zt <= zb are skipped, so they add no polygons.
                If zt > zb Then
                    dinie = 1.0
                    If db.tm2_trit(ppal, i) = TipoIniezioneMicropalo.IniezioneIGU Then
                        dinie = 1.5
                    ElseIf db.tm2_trit(ppal, i) = TipoIniezioneMicropalo.IniezioneIRS Then
                        dinie = 2.0
                    End If

                    pgs1 = New G2dPoligono()
                    pgs1.Aggiungi(-0.5 * db.tm2_des(ppal), zb)
                    pgs1.Aggiungi(-0.5 * db.tm2_des(ppal), zt)
                    z = zt
                    rb = db.tm2_des(ppal)
                    Do While z > zb
                        rb = dinie * ri.GeneraValore()
                        rb = Math.Max(rb, 0.51 * db.tm2_des(ppal))
                        pgs1.Aggiungi(-rb, z)
                        z = z - dziniez
                    Loop
                    z = zb
                    rb = dinie * ri.GeneraValore()
                    rb = Math.Max(rb, 0.51 * db.tm2_des(ppal))
                    pgs1.Aggiungi(-rb, z)
                    pgs1.Trasla(vtr)

                    pgs2 = New G2dPoligono()
                    pgs2.Aggiungi(0.5 * db.tm2_des(ppal), zb)
                    pgs2.Aggiungi(0.5 * db.tm2_des(ppal), zt)
                    z = zt
                    rb = db.tm2_des(ppal)
                    Do While z > zb
                        rb = dinie * ri.GeneraValore()
                        rb = Math.Max(rb, 0.51 * db.tm2_des(ppal))
                        pgs2.Aggiungi(rb, z)
                        z = z - dziniez
                    Loop
                    z = zb
                    rb = dinie * ri.GeneraValore()
                    rb = Math.Max(rb, 0.51 * db.tm2_des(ppal))
                    pgs2.Aggiungi(rb, z)
                    pgs2.Trasla(vtr)

                    dis.AggiungiPoligono(pgs1,
                                         String.Empty, _
                                         g_dp.ParGlo(0).ParColor(22), istr_palo, isre_palo)
                    dis.AggiungiPoligono(pgs2, _
                                         String.Empty, _
                                         g_dp.ParGlo(0).ParColor(22), istr_palo, isre_palo)
                    ' Once a stretch reaches the head (zmax >= 0), any later stretches are not
                    ' drawn.
                    If zmax >= 0 Then Exit For
                End If
            Next

            ' If the stretches stop below the head, the gap from zmax up to 0 is filled using the
            ' pile-level injection type. With no usable stretches, zmax stays at -lint, so the
            ' whole length is filled.
            If zmax < 0.0 Then
                Dim rn As Double
                dinie = 1.0
                If db.tm2_tinr(ppal) = TipoIniezioneMicropalo.IniezioneIGU Then
                    dinie = 1.5
                ElseIf db.tm2_tinr(ppal) = TipoIniezioneMicropalo.IniezioneIRS Then
                    dinie = 2.0
                End If
                pgs1 = New G2dPoligono()
                pgs1.Aggiungi(-0.5 * db.tm2_des(ppal), zmax)
                pgs1.Aggiungi(-0.5 * db.tm2_des(ppal), 0.0)
                z = 0.0
                rn = db.tm2_des(ppal)
                Do While z > zmax
                    rn = dinie * ri.GeneraValore()
                    rn = Math.Max(rn, 0.51 * db.tm2_des(ppal))
                    pgs1.Aggiungi(-rn, z)
                    z -= dziniez
                Loop
                z = zmax
                rn = dinie * ri.GeneraValore()
                rn = Math.Max(rn, 0.51 * db.tm2_des(ppal))

                pgs1.Aggiungi(-rn, z)
                pgs1.Trasla(vtr)

                pgs2 = New G2dPoligono()
                pgs2.Aggiungi(0.5 * db.tm2_des(ppal), zmax)
                pgs2.Aggiungi(0.5 * db.tm2_des(ppal), 0.0)
                z = 0.0
                rn = db.tm2_des(ppal)
                Do While z > zmax
                    rn = dinie * ri.GeneraValore()
                    rn = Math.Max(rn, 0.51 * db.tm2_des(ppal))
                    pgs2.Aggiungi(rn, z)
                    z -= dziniez
                Loop
                z = zmax
                rn = dinie * ri.GeneraValore()
                rn = Math.Max(rn, 0.51 * db.tm2_des(ppal))

                pgs2.Aggiungi(rn, z)
                pgs2.Trasla(vtr)

                dis.AggiungiPoligono(pgs1,
                                     String.Empty, _
                                     g_dp.ParGlo(0).ParColor(22), istr_palo, isre_palo)
                dis.AggiungiPoligono(pgs2, _
                                     String.Empty, _
                                     g_dp.ParGlo(0).ParColor(22), istr_palo, isre_palo)
            End If

        End If

        ' The optional structure outline is drawn only when eo2_hstr is positive: ground ticks at
        ' z = 0 moved out by ssenza, and a top line at height hstr joining the outer points.
        If db.eo2_hstr > 0.0 Then

            Dim p1, pt1, p2, pt2, p1b, p2b As G2dPunto
            p1 = New G2dPunto(-0.5 * db.tm2_des(ppal), 0.0)
            p1.Somma(vtr)
            p2 = New G2dPunto(0.5 * db.tm2_des(ppal), 0.0)
            p2.Somma(vtr)
            p1b = p1.Traslato(-ssenza, 0.0)
            pt1 = p1.Traslato(-ssenza, db.eo2_hstr)
            p2b = p2.Traslato(+ssenza, 0.0)
            pt2 = p2.Traslato(+ssenza, db.eo2_hstr)
            dis.AggiungiSegmento(p1, p1b, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
            dis.AggiungiSegmento(p2, p2b, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
            dis.AggiungiSegmento(pt1, pt2, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
            ' When hmag is positive, a second pair of ticks is drawn at depth -hmag. The vertical
            ' lines then run from there, not from ground level.
            If db.eo2_hmag > 0 Then
                Dim p1c, p1d, pt1c, pt1d As G2dPunto
                p1c = p1.Traslato(0.0, -db.eo2_hmag)
                p1d = p1c.Traslato(-ssenza, 0.0)
                pt1c = p2.Traslato(0.0, -db.eo2_hmag)
                pt1d = pt1c.Traslato(+ssenza, 0.0)
                dis.AggiungiSegmento(pt1c, pt1d, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                dis.AggiungiSegmento(p1c, p1d, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                ' The vertical lines use the istr_palo_tr style and extend 0.5*ssenza past both
                ' ends.
                dis.AggiungiSegmento(p1d.Traslato(0.0, -0.5 * ssenza), pt1.Traslato(0.0, +0.5 * ssenza), String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
                dis.AggiungiSegmento(pt1d.Traslato(0.0, -0.5 * ssenza), pt2.Traslato(0.0, +0.5 * ssenza), String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
            Else
                dis.AggiungiSegmento(p1b.Traslato(0.0, -0.5 * ssenza), pt1.Traslato(0.0, +0.5 * ssenza), String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
                dis.AggiungiSegmento(p2b.Traslato(0.0, -0.5 * ssenza), pt2.Traslato(0.0, +0.5 * ssenza), String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
            End If

        End If

        ' The axis runs from ssenza below the toe to ssenza above the higher of tm2_lta and
        ' eo2_hstr; e.g. ssenza 30, toe at -1000 and top 50 give -1030 to 80.
        cg1 = New G2dPunto(0.0, -lint)
        cg1.Somma(0.0, -ssenza)
        cg1.Somma(vtr)
        cg2 = New G2dPunto(0.0, Math.Max(db.tm2_lta(ppal), db.eo2_hstr))
        cg2.Somma(0.0, +ssenza)
        cg2.Somma(vtr)
        dis.AggiungiSegmento(cg1, cg2,
                             String.Empty, g_dp.ParGlo(0).ParColor(31),
                             istr_palo_asse)

        Dim isez As Integer
        Dim ss As String
        Dim dp As Double
        Dim ter1, ter2 As G2dPunto
        ' Each section depth gets a horizontal cut line that reaches ParDouble(69)*cst beyond the
        ' pile diameter on each side, with the section letter above both ends.
        For isez = 0 To qzs.Length - 1
            ss = ChrW(Asc("A") + isez)
            dp = db.tm2_dpr(ppal)
            ter1 = New G2dPunto(-0.5 * dp - g_dp.ParGlo(0).ParDouble(69) * cst, qzs(isez))
            ter2 = New G2dPunto(0.5 * dp + g_dp.ParGlo(0).ParDouble(69) * cst, qzs(isez))
            ter1.Somma(vtr)
            ter2.Somma(vtr)
            dis.AggiungiSegmento(ter1, ter2,
                                 String.Empty, g_dp.ParGlo(0).ParColor(40),
                                 istr_palo_tr)
            dis.AggiungiTesto(ter1, ss,
                              0.0, G2d.Allineamento.SopraCentro,
                              String.Empty, g_dp.ParGlo(0).ParColor(40),
                              iste_seztes1)
            dis.AggiungiTesto(ter2, ss,
                             0.0, G2d.Allineamento.SopraCentro,
                             String.Empty, g_dp.ParGlo(0).ParColor(40),
                             iste_seztes1)

        Next
    End Sub

End Module
