' Draws the geotechnical result charts for one pile into a CAD drawing. For the chosen load case,
' or for all of them, it collects per-depth profiles from the results store and places up to six
' charts side by side next to the pile. In each chart, depth runs along the pile axis and values
' run across it. The drawing routine does the work; the image routine runs it on a new empty
' drawing and rasterises it, and the file routine saves that image as JPEG. The private helpers
' get or create the named line, text and hatch styles the charts use, return their indices, and
' rewrite their sizes and colours from the global parameters on every call.
Imports OmniaIS
Imports COE = OmniaIS.ElementoOmniaIS
Partial Module Disegni

    '---------------------------------------------------------------------------
    Friend Function dis_prop_diag_geot_pm_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, ByVal icas As Integer, _
                                            ByVal dis As ICadDisegno, ByVal vtr As G2dVettore, _
                                            ByVal dissigvt As Boolean, ByVal dispn As Boolean, ByVal dissigv1 As Boolean, ByVal disfsc As Boolean, ByVal disfst As Boolean, _
                                            ByVal displc As Boolean, _
                                            ByVal diskso As Boolean, _
                                            ByVal disliqr As Boolean, ByVal disliqfs As Boolean, _
                                            ByVal cst As Double, ByVal csld As Double) As Boolean

        ' Draws the enabled charts for pile ipm, starting at the pile head shifted by vtr. Returns
        ' True once at least one chart has been drawn, and False when every flag is off or every
        ' matching profile list is empty. cst scales text heights and the gaps between charts,
        ' csld scales the series line width, and each dis* flag turns one quantity on.
        Dim ilvgeot As Integer
        Dim sttgr, sttp1, sttp2, sttp3 As Integer
        Dim sttl0, sttli, sttsf As Integer
        Dim sttgsr, strgsf As Integer
        Dim vx_x, vx_y As Double
        Dim pori As G2dPunto
        Dim scordrif, c As Double
        Dim spal As Double
        Dim udx, udy As G2dVettore

        Dim d As Double
        Dim c0 As G2dPunto
        Dim pzsca As G2dPunto

        Dim bp0, bp1 As Integer

        ' The charts go on their own layer, made when missing (not readable, not selectable, not
        ' snappable). Crea appends it, so its index is the last one.
        ilvgeot = dis.Livelli.IndiceDi("GeotecnicaPalo")
        If ilvgeot < 0 Then
            dis.Livelli.Crea("GeotecnicaPalo", False)
            dis.Livelli.StatoIntrappolabile("GeotecnicaPalo") = False
            dis.Livelli.StatoSelezionabile("GeotecnicaPalo") = False
            dis.Livelli.StatoLeggibile("GeotecnicaPalo") = False
            ilvgeot = dis.Livelli.Numero - 1
        End If
        ' Activating the layer first means every entity the chart routine creates below lands on
        ' it.
        dis.Livelli.Attiva(ilvgeot)

        ' d is the pile length and sets the depth-axis length. c is the value-axis length: d times
        ' global parameter 83, but never less than 1. For example, d=1000 with parameter 0.3 gives
        ' c=300 and scordrif=650, while d=2 with 0.3 gives c=1.
        d = db.tp3_lunghezza_str_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
        spal = d
        c = Math.Max(d * Module1.g_dp.ParGlo(0).ParDouble(83), 1.0)

        ' scordrif, the mean of the two axis lengths, is the reference size for every text height
        ' and every gap between charts, so these grow with the pile.
        scordrif = 0.5 * (d + c)

        ' vx_x and vx_y receive the 2D offset of the point at distance -d along the pile axis
        ' tilted by teta. Added to the head point, this offset gives the other end of the depth
        ' axis.
        DBPalificate.tp3_punto_asse_2d(-d, db.pm2_teta(ipm), vx_x, vx_y)

        ' c0 is the pile head at elevation eo2_zppo, moved by vtr. pzsca is the same point moved
        ' along the axis, so c0 to pzsca spans the pile in drawing space.
        c0 = New G2dPunto(0.0, db.eo2_zppo)
        c0 += vtr
        pzsca = New G2dPunto(0.0 + vx_x, db.eo2_zppo + vx_y)
        pzsca += vtr

        ' udy is the unit vector along the pile and udx is udy turned by 90 degrees. Depth uses
        ' udy and values use udx, so the charts follow a tilted pile.
        udy = New G2dVettore(c0, pzsca)
        udy.Versore()
        udx = udy.Ruotato90a()

        ' Text styles are sized from scordrif and cst, and only the series line style depends on
        ' csld.
        sttgr = crea_sttr_geot_grafico_(dis, "Geotecnica_Grafico", csld)
        sttgsr = crea_stte_geot_grafico_(dis, "Geotecnica_Grafico", scordrif, cst)

        ' The Sfondo name is used twice, once for a stroke style and once for a hatch style; they
        ' are kept in separate style sets, so the names do not clash.
        sttl0 = crea_sttr_geot_linea0_(dis, "Geotecnica_Linea0")
        sttli = crea_sttr_geot_lineai_(dis, "Geotecnica_LineaI")

        sttp1 = crea_stte_geot_titoli1_(dis, "Geotecnica_Titoli1", scordrif, cst)
        sttp2 = crea_stte_geot_titoli2_(dis, "Geotecnica_Titoli2", scordrif, cst)
        sttp3 = crea_stte_geot_titoli3_(dis, "Geotecnica_Titoli3", scordrif, cst)

        sttsf = crea_sttr_geot_sfondo_(dis, "Geotecnica_Sfondo")
        strgsf = crea_stre_geot_sfondo_(dis, "Geotecnica_Sfondo")

        ' Each list holds one array per collected load case, with the values at the depths in
        ' prg_z.
        Dim sigvt_prf, pn_prf, sigv1_prf As Collections.Generic.List(Of Double())
        Dim fs_prf, fst_prf As Collections.Generic.List(Of Double())
        Dim plc_prf, kso_prf As Collections.Generic.List(Of Double())
        Dim liqcrr_prf, liqcsr_prf As Collections.Generic.List(Of Double())
        Dim liqfs_prf As Collections.Generic.List(Of Double())

        Dim naggg As Boolean

        Dim vprf As Double()

        naggg = False

        Dim n1, ic As Integer
        Dim udxca As G2dVettore
        Dim udxcp As G2dVettore

        Dim prg_z As Double()

        ' prg_z holds the depths used as X values by every series; each profile array is paired
        ' with it point by point.
        prg_z = ri.tp3_lista_prg_z_(ri.pm2_itp(ipm), True)


        sigvt_prf = New Collections.Generic.List(Of Double())
        pn_prf = New Collections.Generic.List(Of Double())
        sigv1_prf = New Collections.Generic.List(Of Double())
        fs_prf = New Collections.Generic.List(Of Double())
        fst_prf = New Collections.Generic.List(Of Double())
        plc_prf = New Collections.Generic.List(Of Double())
        kso_prf = New Collections.Generic.List(Of Double())
        liqcrr_prf = New Collections.Generic.List(Of Double())
        liqcsr_prf = New Collections.Generic.List(Of Double())
        liqfs_prf = New Collections.Generic.List(Of Double())

        ' A non-negative icas draws only that load case; a negative one selects every case from 0
        ' to cc2_nro-1.
        bp0 = icas
        bp1 = icas

        If icas < 0 Then
            bp0 = 0
            bp1 = db.cc2_nro - 1
        End If


        '--siccome si riduce a un loop fra bp0 e bp1 non serve if

        For ic = bp0 To bp1

            ' Each fetch may return Nothing, which drops that case from that quantity only, so the
            ' lists can end up with different counts. The third argument is passed to the results
            ' store unchanged.
            vprf = ri.tp3_prg_lista_svt_(ic, ipm, 0.0001)
            If vprf IsNot Nothing Then _
            sigvt_prf.Add(vprf)

            vprf = ri.tp3_prg_lista_pne_(ic, ipm, 0.0001)
            If vprf IsNot Nothing Then _
            pn_prf.Add(vprf)

            vprf = ri.tp3_prg_lista_sv1_(ic, ipm, 0.0001)
            If vprf IsNot Nothing Then _
            sigv1_prf.Add(vprf)

            vprf = ri.tp3_prg_lista_fsc_(ic, ipm, 0.0001)
            If vprf IsNot Nothing Then _
            fs_prf.Add(vprf)

            vprf = ri.tp3_prg_lista_fst_(ic, ipm, 0.0001)
            If vprf IsNot Nothing Then _
            fst_prf.Add(vprf)

            vprf = ri.tp3_prg_lista_plc_(ic, ipm, 0.0001)
            If vprf IsNot Nothing Then _
            plc_prf.Add(vprf)

            vprf = ri.tp3_prg_lista_kso_(ic, ipm, 0.0001)
            If vprf IsNot Nothing Then _
            kso_prf.Add(vprf)

            ' Liquefaction profiles are fetched only for cases flagged cc2_sism. When no case is
            ' flagged, the two liquefaction charts stay empty and are skipped.
            If db.cc2_sism(ic) Then

                vprf = ri.tp3_prg_lista_liqcrr_(ic, ipm, 0.000001)
                If vprf IsNot Nothing Then _
                liqcrr_prf.Add(vprf)

                vprf = ri.tp3_prg_lista_liqcsr_(ic, ipm, 0.000001)
                If vprf IsNot Nothing Then _
                liqcsr_prf.Add(vprf)

                ' The safety-factor profile is fetched with VER_FS_MAX as its third argument
                ' instead of a small number.
                vprf = ri.tp3_prg_lista_liqfs_(ic, ipm, VER_FS_MAX)
                If vprf IsNot Nothing Then _
                liqfs_prf.Add(vprf)

            End If

        Next


        ' naggg now records whether a chart has already been drawn. It adds a leading gap before
        ' every chart except the first, and it becomes the return value.
        naggg = False

        ' udxca spans the pile length along the axis and udxcp spans c across it. udxcp.Modulo
        ' equals c because udx has unit length.
        udxca = udy * spal
        udxcp = udx * c

        ' pori is the origin of the next chart and moves sideways along udx after each one. gr is
        ' reused for every chart, so each block must set every field it relies on.
        pori = c0
        Dim gr As CadDisegniStandard.DatiGrafico
        gr = New CadDisegniStandard.DatiGrafico

        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '--grafico pressione verticale
        If (dissigvt AndAlso sigvt_prf.Count > 0) OrElse (dispn AndAlso pn_prf.Count > 0) OrElse (dissigv1 AndAlso sigv1_prf.Count > 0) Then

            ' A first pass counts the series to size the array; n1 is then reset and reused as the
            ' write offset. For example, two Sv profiles and three Pn profiles with Sv' off give
            ' five slots: Sv in 0-1 and Pn in 2-4.
            n1 = 0
            If dissigvt Then n1 += sigvt_prf.Count
            If dispn Then n1 += pn_prf.Count
            If dissigv1 Then n1 += sigv1_prf.Count

            Dim ser(n1 - 1) As CadDisegniStandard.DatiSerie

            n1 = 0

            If dissigvt Then
                For i1 = 0 To sigvt_prf.Count - 1
                    ' The legend label counts collected profiles starting from 1, not from the
                    ' case index ic, so with icas=3 the single series is labelled cas.1.
                    ser(n1 + i1) = New CadDisegniStandard.DatiSerie(prg_z, sigvt_prf(i1), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(54), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(54), _
                                                                    String.Format("cas.{0}", i1 + 1), 2)
                Next
                n1 += sigvt_prf.Count
            End If

            If dispn Then
                For i1 = 0 To pn_prf.Count - 1
                    ser(n1 + i1) = New CadDisegniStandard.DatiSerie(prg_z, pn_prf(i1), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(55), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(55), _
                                                                    String.Format("cas.{0}", i1 + 1), 2)
                Next
                n1 += pn_prf.Count
            End If

            If dissigv1 Then
                For i1 = 0 To sigv1_prf.Count - 1
                    ser(n1 + i1) = New CadDisegniStandard.DatiSerie(prg_z, sigv1_prf(i1), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(56), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(56), _
                                                                    String.Format("cas.{0}", i1 + 1), 2)
                Next
                n1 += sigv1_prf.Count
            End If

            ' The leading gap is 2.4 times the Titoli2 text height (parameter 87 × scordrif ×
            ' cst). Dividing by udxcp.Modulo turns that length into a multiple of udxcp.
            If naggg Then _
            pori += udxcp * (2.4 * g_dp.ParGlo(0).ParDouble(87) * scordrif * cst / udxcp.Modulo)

            gr.Origine = pori
            gr.AsseX = udxca
            gr.AsseY = udxcp

            ' The depth axis uses one decimal in every chart.
            gr.NumeroDecimaliX = 1
            gr.ValoriIntermediX = True

            gr.NumeroDecimaliY = 2
            gr.ValoriIntermediY = True

            gr.Titolo = "Pressioni verticali"
            gr.TitoloX = "z[cm]"

            ' The Y title lists only quantities that are both enabled and have data, separated by
            ' commas, followed by the unit. For example, Sv plus Sv' alone gives Sv, Sv'
            ' [daN/cm2].
            If dissigvt AndAlso sigvt_prf.Count > 0 Then
                gr.TitoloY = "Sv"
            End If

            If dispn AndAlso pn_prf.Count > 0 Then
                If gr.TitoloY.Length > 0 Then
                    gr.TitoloY &= ", Pn"
                Else
                    gr.TitoloY &= "Pn"
                End If
            End If

            If dissigv1 AndAlso sigv1_prf.Count > 0 Then
                If gr.TitoloY.Length > 0 Then
                    gr.TitoloY &= ", Sv'"
                Else
                    gr.TitoloY &= "Sv'"
                End If
            End If

            ' If no quantity was added, the title stays empty instead of showing a bare unit.
            If gr.TitoloY.Length > 0 Then
                gr.TitoloY &= " [daN/cm2]"
            Else
                gr.TitoloY = String.Empty
            End If

            ' The empty DatiPallino array passes no markers. The same style indices made above are
            ' passed, in the same order, to every chart.
            CadDisegniStandard.DisegnaGrafico(gr, ser, _
                                              New CadDisegniStandard.DatiPallino() {}, dis, _
                                              sttgr, sttgsr, 1, 1, sttp1, sttp2, sttp3, sttl0, sttli, sttsf, strgsf)

            ' After drawing, pori moves past the chart width c plus a gap of 1.2 times the Titoli1
            ' height (parameter 89). For example, with c=300, parameter 0.02, scordrif=650 and
            ' cst=1, the shift is 300+15.6=315.6.
            naggg = True
            pori += udxcp
            pori += udxcp * (1.2 * g_dp.ParGlo(0).ParDouble(89) * scordrif * cst / udxcp.Modulo)

        End If

        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '--grafico fsc
        If (disfsc AndAlso fs_prf.Count > 0) OrElse (disfst AndAlso fst_prf.Count > 0) Then

            ' Uses the same counting and offset scheme as the pressure chart, with fs_prf series
            ' first and fst_prf series after them.
            n1 = 0
            If disfsc Then n1 += fs_prf.Count
            If disfst Then n1 += fst_prf.Count

            Dim ser(n1 - 1) As CadDisegniStandard.DatiSerie

            n1 = 0

            If disfsc Then
                For i1 = 0 To fs_prf.Count - 1
                    ser(n1 + i1) = New CadDisegniStandard.DatiSerie(prg_z, fs_prf(i1), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(57), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(57), _
                                                                    String.Format("cas.{0}", i1 + 1), 3)
                Next
                n1 += fs_prf.Count
            End If

            If disfst Then
                For i1 = 0 To fst_prf.Count - 1
                    ser(n1 + i1) = New CadDisegniStandard.DatiSerie(prg_z, fst_prf(i1), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(58), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(58), _
                                                                    String.Format("cas.{0}", i1 + 1), 3)
                Next
                n1 += fst_prf.Count
            End If

            ' Each chart repeats the same placement steps: a leading gap unless it is the first,
            ' then origin and axes, then drawing, then the advance.
            If naggg Then _
            pori += udxcp * (2.4 * g_dp.ParGlo(0).ParDouble(87) * scordrif * cst / udxcp.Modulo)

            gr.Origine = pori
            gr.AsseX = udxca
            gr.AsseY = udxcp

            gr.NumeroDecimaliX = 1
            gr.ValoriIntermediX = True

            ' Three decimals on the value axis; this is the only chart that uses three.
            gr.NumeroDecimaliY = 3
            gr.ValoriIntermediY = True

            gr.Titolo = "Attrito laterale * Perimetro max."
            gr.TitoloX = "z[cm]"
            ' TitoloY is cleared first because gr still carries the previous chart's title.
            gr.TitoloY = String.Empty
            If disfsc AndAlso fs_prf.Count > 0 Then
                gr.TitoloY = "Flc*Cc"
            End If
            If disfst AndAlso fst_prf.Count > 0 Then
                If gr.TitoloY.Length > 0 Then
                    gr.TitoloY &= ", Flt*Ct"
                Else
                    gr.TitoloY &= "Flt*Ct"
                End If
            End If
            If gr.TitoloY.Length > 0 Then
                gr.TitoloY &= " [daN/cm]"
            Else
                gr.TitoloY = String.Empty
            End If

            CadDisegniStandard.DisegnaGrafico(gr, ser, _
                                              New CadDisegniStandard.DatiPallino() {}, dis, _
                                              sttgr, sttgsr, 1, 1, sttp1, sttp2, sttp3, sttl0, sttli, sttsf, strgsf)

            naggg = True
            pori += udxcp
            pori += udxcp * (1.2 * g_dp.ParGlo(0).ParDouble(89) * scordrif * cst / udxcp.Modulo)

        End If


        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '--grafico plc
        If displc AndAlso plc_prf.Count > 0 Then

            ' Single-quantity charts size the array directly from one list and need no offset.
            Dim ser(plc_prf.Count - 1) As CadDisegniStandard.DatiSerie
            For i1 = 0 To plc_prf.Count - 1
                ser(i1) = New CadDisegniStandard.DatiSerie(prg_z, plc_prf(i1), _
                                                                Module1.g_dp.ParGlo(0).ParColor(59), _
                                                                Module1.g_dp.ParGlo(0).ParColor(59), _
                                                               String.Format("cas.{0}", i1 + 1), 1)
            Next

            If naggg Then _
            pori += udxcp * (2.4 * g_dp.ParGlo(0).ParDouble(87) * scordrif * cst / udxcp.Modulo)

            gr.Origine = pori
            gr.AsseX = udxca
            gr.AsseY = udxcp

            gr.NumeroDecimaliX = 1
            gr.ValoriIntermediX = True

            gr.NumeroDecimaliY = 2
            gr.ValoriIntermediY = True

            gr.Titolo = "Pressione laterale max."
            gr.TitoloX = "z[cm]"
            gr.TitoloY = "Plc[daN/cm2]"

            CadDisegniStandard.DisegnaGrafico(gr, ser, _
                                              New CadDisegniStandard.DatiPallino() {}, dis, _
                                              sttgr, sttgsr, 1, 1, sttp1, sttp2, sttp3, sttl0, sttli, sttsf, strgsf)

            naggg = True
            pori += udxcp
            pori += udxcp * (1.2 * g_dp.ParGlo(0).ParDouble(89) * scordrif * cst / udxcp.Modulo)

        End If


        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '--grafico kso
        If diskso AndAlso kso_prf.Count > 0 Then

            Dim ser(kso_prf.Count - 1) As CadDisegniStandard.DatiSerie
            For i1 = 0 To kso_prf.Count - 1
                ser(i1) = New CadDisegniStandard.DatiSerie(prg_z, kso_prf(i1), _
                                                                Module1.g_dp.ParGlo(0).ParColor(60), _
                                                                Module1.g_dp.ParGlo(0).ParColor(60), _
                                                               String.Format("cas.{0}", i1 + 1), 1)
            Next

            ' The leading gap applies only when an earlier chart in this call was drawn, whichever
            ' one that was.
            If naggg Then _
            pori += udxcp * (2.4 * g_dp.ParGlo(0).ParDouble(87) * scordrif * cst / udxcp.Modulo)

            gr.Origine = pori
            gr.AsseX = udxca
            gr.AsseY = udxcp

            gr.NumeroDecimaliX = 1
            gr.ValoriIntermediX = True

            gr.NumeroDecimaliY = 2
            gr.ValoriIntermediY = True
            gr.Titolo = "Modulo di reazione orizzontale"
            gr.TitoloX = "z[cm]"
            gr.TitoloY = "Kso[daN/cm3]"

            CadDisegniStandard.DisegnaGrafico(gr, ser, _
                                              New CadDisegniStandard.DatiPallino() {}, dis, _
                                              sttgr, sttgsr, 1, 1, sttp1, sttp2, sttp3, sttl0, sttli, sttsf, strgsf)

            naggg = True
            pori += udxcp
            pori += udxcp * (1.2 * g_dp.ParGlo(0).ParDouble(89) * scordrif * cst / udxcp.Modulo)

        End If


        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '--grafico crr e csr
        If (disliqr AndAlso liqcrr_prf.Count > 0) OrElse (disliqr AndAlso liqcsr_prf.Count > 0) Then

            ' Both the CRR and the CSR series are governed by disliqr alone; disliqfs controls
            ' only the safety-factor chart below. CRR profiles take the slots first, then CSR.
            n1 = 0
            If disliqr Then n1 += liqcrr_prf.Count
            If disliqr Then n1 += liqcsr_prf.Count

            Dim ser(n1 - 1) As CadDisegniStandard.DatiSerie

            n1 = 0

            If disliqr Then
                For i1 = 0 To liqcrr_prf.Count - 1
                    ser(n1 + i1) = New CadDisegniStandard.DatiSerie(prg_z, liqcrr_prf(i1), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(72), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(72), _
                                                                    String.Format("cas.{0}", i1 + 1), 2)
                Next
                n1 += liqcrr_prf.Count
            End If

            If disliqr Then
                For i1 = 0 To liqcsr_prf.Count - 1
                    ser(n1 + i1) = New CadDisegniStandard.DatiSerie(prg_z, liqcsr_prf(i1), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(71), _
                                                                    Module1.g_dp.ParGlo(0).ParColor(71), _
                                                                    String.Format("cas.{0}", i1 + 1), 2)
                Next
                n1 += liqcsr_prf.Count
            End If

            If naggg Then _
            pori += udxcp * (2.4 * g_dp.ParGlo(0).ParDouble(87) * scordrif * cst / udxcp.Modulo)

            gr.Origine = pori
            gr.AsseX = udxca
            gr.AsseY = udxcp

            gr.NumeroDecimaliX = 1
            gr.ValoriIntermediX = True

            gr.NumeroDecimaliY = 2
            gr.ValoriIntermediY = True

            gr.Titolo = "Liquefazione - rapporti"
            gr.TitoloX = "z[cm]"
            gr.TitoloY = String.Empty
            If disliqr AndAlso liqcrr_prf.Count > 0 Then
                gr.TitoloY = "CRR"
            End If
            If disliqr AndAlso liqcsr_prf.Count > 0 Then
                If gr.TitoloY.Length > 0 Then
                    gr.TitoloY &= ", CSR"
                Else
                    gr.TitoloY &= "CSR"
                End If
            End If
            If gr.TitoloY.Length > 0 Then
                gr.TitoloY &= " [-]"
            Else
                gr.TitoloY = String.Empty
            End If

            CadDisegniStandard.DisegnaGrafico(gr, ser, _
                                              New CadDisegniStandard.DatiPallino() {}, dis, _
                                              sttgr, sttgsr, 1, 1, sttp1, sttp2, sttp3, sttl0, sttli, sttsf, strgsf)

            naggg = True
            pori += udxcp
            pori += udxcp * (1.2 * g_dp.ParGlo(0).ParDouble(89) * scordrif * cst / udxcp.Modulo)

        End If

        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '-------------------------------------------------------------------
        '--grafico fs liquef
        If disliqfs AndAlso liqfs_prf.Count > 0 Then

            ' Each fs series passes two different colours (parameters 74 and 73), while the other
            ' charts repeat a single colour.
            Dim ser(liqfs_prf.Count - 1) As CadDisegniStandard.DatiSerie
            For i1 = 0 To liqfs_prf.Count - 1
                ser(i1) = New CadDisegniStandard.DatiSerie(prg_z, liqfs_prf(i1), _
                                                                g_dp.ParGlo(0).ParColor(74), _
                                                                g_dp.ParGlo(0).ParColor(73), _
                                                               String.Format("cas.{0}", i1 + 1), 2)
            Next

            If naggg Then _
            pori += udxcp * (2.4 * g_dp.ParGlo(0).ParDouble(87) * scordrif * cst / udxcp.Modulo)

            gr.Origine = pori
            gr.AsseX = udxca
            gr.AsseY = udxcp

            gr.NumeroDecimaliX = 1
            gr.ValoriIntermediX = True

            gr.NumeroDecimaliY = 2
            gr.ValoriIntermediY = True

            ' Turns on a Y reference value of 1.0. It is set only here, and because gr is reused,
            ' it would carry over to any chart drawn after this last one.
            gr.UsaValoreMedioY = True
            gr.ValoreMedioY = 1.0
            gr.Titolo = "Liquefazione - Fattore di sicurezza"
            gr.TitoloX = "z[cm]"
            gr.TitoloY = "fs[-]"

            CadDisegniStandard.DisegnaGrafico(gr, ser, _
                                              New CadDisegniStandard.DatiPallino() {}, dis, _
                                              sttgr, sttgsr, 1, 1, sttp1, sttp2, sttp3, sttl0, sttli, sttsf, strgsf)

            ' The final advance of pori is not used afterwards, but it keeps every chart block
            ' identical.
            naggg = True
            pori += udxcp
            pori += udxcp * (1.2 * g_dp.ParGlo(0).ParDouble(89) * scordrif * cst / udxcp.Modulo)

        End If

        Return naggg

    End Function

    '---------------------------------------------------------------------------
    Friend Function img_prop_diag_geot_pm_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, ByVal icas As Integer, _
                                          ByVal dissigvt As Boolean, ByVal dispn As Boolean, ByVal dissigv1 As Boolean, ByVal disfsc As Boolean, ByVal disfst As Boolean, _
                                          ByVal displc As Boolean, _
                                          ByVal diskso As Boolean, _
                                          ByVal disliqr As Boolean, ByVal disliqfs As Boolean, _
                                          ByVal cst As Double, _
                                          ByVal csld As Double, _
                                          ByVal dimpix As Integer, ByVal colsf As System.Drawing.Color) As System.Drawing.Bitmap

        ' Builds a new drawing with background colsf, draws the charts at zero offset, and
        ' rasterises it at size dimpix. The Boolean from the drawing routine is not checked, so
        ' with nothing enabled the image shows only the background.
        Dim dis As New CadDisegno

        dis.ColoreSfondo = colsf

        dis_prop_diag_geot_pm_(db, ri, ipm, icas, dis, G2dVettore.Zero, _
                               dissigvt, dispn, dissigv1, disfsc, disfst, _
                               displc, diskso, disliqr, disliqfs, _
                               cst, csld)
        img_prop_diag_geot_pm_ = Cad.ImmagineBitmap(dis, dimpix)

    End Function

    '-----------------------------------------------------------------------
    Friend Sub file_prop_diag_geot_pm_(ByVal nf As String, ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, ByVal icas As Integer, _
                                       ByVal dissigvt As Boolean, ByVal dispn As Boolean, ByVal dissigv1 As Boolean, ByVal disfsc As Boolean, ByVal disfst As Boolean, _
                                       ByVal displc As Boolean, _
                                       ByVal diskso As Boolean, _
                                       ByVal disliqr As Boolean, ByVal disliqfs As Boolean, _
                                       ByVal cst As Double, _
                                       ByVal csld As Double, _
                                       ByVal dimpix As Integer, ByVal colsf As System.Drawing.Color)
        ' Renders the charts to a bitmap and writes it to path nf as JPEG. The Finally block
        ' disposes of the bitmap even when Save throws, for example on an invalid path.
        Dim b As System.Drawing.Bitmap

        b = img_prop_diag_geot_pm_(db, ri, ipm, icas, dissigvt, dispn, dissigv1, disfsc, disfst, displc, diskso, disliqr, disliqfs, cst, csld, dimpix, colsf)
        Try
            b.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            b.Dispose()
        End Try

    End Sub


    '*******************************************************************
    '--Geotecnica

    '-----------------------------------------------------------------------
    Private Function crea_sttr_geot_grafico_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal csld As Double) As Integer

        ' Stroke style for the series lines. Its width is parameter 85 times csld, floored at
        ' 0.001 so that a zero or negative setting still gives a positive width; for example, 0.02
        ' × 2 gives 0.04.
        Dim st As CadStileTratto = Nothing
        Dim sp As Single

        ' An existing style with the same name is reused and its properties are overwritten, so
        ' repeated calls keep one style per name that reflects the latest parameters.
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        sp = Math.Max(Convert.ToSingle(Module1.g_dp.ParGlo(0).ParDouble(85) * csld), 0.001F)


        st.Tratto.Spessore = sp
        st.DimensioniStile = Cad.DimensioniStile.Frazionabili

        With st
            .UsaRiempimento = False
        End With

        Return st.Indice

    End Function

    '-----------------------------------------------------------------------
    Private Function crea_stte_geot_grafico_(ByVal dis As ICadDisegno, ByVal nomest As String, _
                                             ByVal lrif As Double, ByVal cst As Double) As Integer

        ' Text style for general chart text. Its height is parameter 86 × lrif × cst with the same
        ' 0.001 floor; for example, 0.01 × 650 × 1 gives 6.5. The text is filled solid black.
        Dim st As CadStileTesto = Nothing
        Dim h As Single

        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If

        h = Math.Max(Convert.ToSingle(Module1.g_dp.ParGlo(0).ParDouble(86) * lrif * cst), 0.001F)
        st.DimensioniStile = Cad.DimensioniStile.Frazionabili
        st.Testo.Altezza = h

        With st
            .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
            .RiempimentoTesto.Colore = Color.Black
        End With

        Return st.Indice

    End Function

    '-----------------------------------------------------------------------
    Private Function crea_sttr_geot_linea0_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        ' Dashed style whose width comes from parameter 85 alone, without the csld factor. The
        ' dash pattern scales with the width: a width of 0.02 gives a 0.1 dash and a 0.05 gap.
        Dim st As CadStileTratto = Nothing
        Dim sp As Single

        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        sp = Math.Max(Convert.ToSingle(Module1.g_dp.ParGlo(0).ParDouble(85)), 0.001F)

        st.Tratto.Spessore = sp
        st.Tratto.Tratteggio = New Single() {5 * sp, 2.5F * sp}
        st.DimensioniStile = Cad.DimensioniStile.Frazionabili

        With st
            .UsaRiempimento = False
        End With

        Return st.Indice

    End Function

    '-----------------------------------------------------------------------
    Private Function crea_sttr_geot_lineai_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        ' Same dashed layout as the previous helper, but the width comes from parameter 118.
        Dim st As CadStileTratto = Nothing
        Dim sp As Single

        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        sp = Math.Max(Convert.ToSingle(Module1.g_dp.ParGlo(0).ParDouble(118)), 0.001F)

        st.Tratto.Spessore = sp
        st.Tratto.Tratteggio = New Single() {5 * sp, 2.5F * sp}
        st.DimensioniStile = Cad.DimensioniStile.Frazionabili

        With st
            .UsaRiempimento = False
        End With

        Return st.Indice

    End Function

    '-----------------------------------------------------------------------
    Private Function crea_stte_geot_titoli1_(ByVal dis As ICadDisegno, ByVal nomest As String, _
                                             ByVal lrif As Double, ByVal cst As Double) As Integer

        ' The three title text styles differ only in the parameter that sets their height: 89
        ' here, 87 and 88 in the next two. The drawing routine sizes its gaps from parameters 89
        ' and 87, so chart spacing follows these heights.
        Dim st As CadStileTesto = Nothing
        Dim h As Single

        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If

        h = Math.Max(Convert.ToSingle(Module1.g_dp.ParGlo(0).ParDouble(89) * lrif * cst), 0.001F)
        st.DimensioniStile = Cad.DimensioniStile.Frazionabili
        st.Testo.Altezza = h

        With st
            .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
            .RiempimentoTesto.Colore = Color.Black
        End With

        Return st.Indice

    End Function

    '-----------------------------------------------------------------------
    Private Function crea_stte_geot_titoli2_(ByVal dis As ICadDisegno, ByVal nomest As String, _
                                             ByVal lrif As Double, ByVal cst As Double) As Integer

        ' The height of this style sets the unit of the leading gap placed before each chart after
        ' the first.
        Dim st As CadStileTesto = Nothing
        Dim h As Single

        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If

        h = Math.Max(Convert.ToSingle(Module1.g_dp.ParGlo(0).ParDouble(87) * lrif * cst), 0.001F)
        st.DimensioniStile = Cad.DimensioniStile.Frazionabili
        st.Testo.Altezza = h

        With st
            .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
            .RiempimentoTesto.Colore = Color.Black
        End With

        Return st.Indice

    End Function

    '-----------------------------------------------------------------------
    Private Function crea_stte_geot_titoli3_(ByVal dis As ICadDisegno, ByVal nomest As String, _
                                             ByVal lrif As Double, ByVal cst As Double) As Integer

        ' Same construction as the other title styles, with its height from parameter 88.
        Dim st As CadStileTesto = Nothing
        Dim h As Single

        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If

        h = Math.Max(Convert.ToSingle(Module1.g_dp.ParGlo(0).ParDouble(88) * lrif * cst), 0.001F)
        st.DimensioniStile = Cad.DimensioniStile.Frazionabili
        st.Testo.Altezza = h

        With st
            .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
            .RiempimentoTesto.Colore = Color.Black
        End With

        Return st.Indice

    End Function

    '-----------------------------------------------------------------------
    Private Function crea_sttr_geot_sfondo_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        ' Background stroke style with width from parameter 90 and a solid fill in colour
        ' parameter 52. It is the only stroke style here with fill turned on.
        Dim st As CadStileTratto = Nothing
        Dim sp As Single

        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        sp = Math.Max(Convert.ToSingle(Module1.g_dp.ParGlo(0).ParDouble(90)), 0.001F)


        st.Tratto.Spessore = sp
        st.DimensioniStile = Cad.DimensioniStile.Frazionabili

        With st
            .UsaRiempimento = True
            .Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
            .Riempimento.Colore = Module1.g_dp.ParGlo(0).ParColor(52)
        End With

        Return st.Indice

    End Function

    '-----------------------------------------------------------------------
    Private Function crea_stre_geot_sfondo_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        ' Hatch style for the chart background: a blend from white to colour parameter 53 at a 90
        ' degree gradient angle. Unlike the other helpers, it has no size to compute.
        Dim st As CadStileRetino = Nothing

        If Not dis.Stili.ContieneStileRetino(nomest) Then
            st = dis.Stili.AggiungiStileRetino(nomest, False)
        Else
            st = dis.Stili.StileRetino(nomest)
        End If

        st.DimensioniStile = Cad.DimensioniStile.Frazionabili

        With st
            .UsaRiempimento = True
            .Riempimento.Tipo = CadDatiTinta.TipoRetino.UnisceColori
            .Riempimento.GradLinAngolo = 90
            .Riempimento.GradLinColore0 = Color.White
            .Riempimento.GradLinColore1 = Module1.g_dp.ParGlo(0).ParColor(53)
        End With

        Return st.Indice

    End Function

End Module
