' Turns pile-foundation data from the database object into CAD drawing content, bitmaps and JPEG
' files. It formats colour-map values as text, draws legend frames and colour swatches, and
' creates or resets named line and text styles for colour maps. It maps a soil layer's type and
' class to a hatch image and a colour, and draws the stratigraphy column. It lays penetrometer
' test plots (CPT, then SPT) side by side, scaling each plot's width against the others. Sizes,
' text heights and colours come from the shared global parameter set g_dp.ParGlo(0). Each img_
' function draws into a new drawing and rasterises it; each file_ function saves that bitmap and
' then disposes it.
Imports OmniaIS

Partial Module Disegni

#Region "Varie"                                'ませせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせ
    ''' <summary>
    ''' Picks a text format from the colour-map type. Force values use the default unit options with
    ''' rounding set to A4 and a default order of 2. The three settlement maps convert the value
    ''' into the unit, index and options the database stores for the vertical-settlement check, then
    ''' print it with full precision. Every other map, including the safety-factor one, uses "N2":
    ''' two decimals with group separators, per the current culture (1234.567 gives "1,234.57" in
    ''' en-US).
    ''' </summary>
    Private Function dis_prop_mapcol_testo_(ByVal db As DBPalificate, ByVal tmc As Module1.MappaColorata, ByVal v As Double) As String
        Dim s As String = String.Empty

        Select Case tmc
            Case Module1.MappaColorata.SforzoNormale
                Dim ot As UMis.OpzTesto = UMis.OpzTesto.Predefinito
                ot.OpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.A4
                ot.OpzioniNumero.OrdinePredefinito = 2
                s = g_dp.UnitaMisura.TestoNumero(v, UMisConvenzioni.Tipologia.Forza, ot.OpzioniNumero)

            Case Module1.MappaColorata.CedimentoVerticaleTotale, _
                    Module1.MappaColorata.CedimentoVerticalePaloIsolato, _
                    Module1.MappaColorata.CedimentoVerticaleInterazione
                Dim num As UMis.OpzTestoNumero
                Dim un As UMisGrandezza
                Dim ui As Integer

                ui = db.no3_umisind_valori_(TipoVerificaPalo.GeoCedimentoVerticale)
                un = db.no3_umis_valori_(TipoVerificaPalo.GeoCedimentoVerticale)
                num = db.no3_umisopn_valori_(TipoVerificaPalo.GeoCedimentoVerticale)
                Dim iv As Double = v
                ' An infinite value skips unit conversion and is printed as it is.
                If Not Double.IsInfinity(iv) Then iv = un.ValoreUnita(iv, ui, num)
                s = String.Format("{0}", iv)

            Case Module1.MappaColorata.FsCapacitaPortante
                s = String.Format("{0:N2}", v)

            Case Else
                s = String.Format("{0:N2}", v)
        End Select

        Return s
    End Function

    ''' <summary>
    ''' Draws the legend's light background rectangle. It reaches 0.1*lato beyond the legend width
    ''' on both sides, 1.2*lato above p0, and (nqua+1)*1.1*lato below it. With lato=1 and nqua=3 it
    ''' spans y from p0.y+1.2 down to p0.y-4.4, which allows for rows spaced 1.1*lato apart.
    ''' </summary>
    Private Sub dis_prop_mapcol_legenda_sfo(ByVal dis As ICadDisegno, ByVal p0 As G2dPunto, ByVal nqua As Integer, ByVal lato As Double, ByVal larle As Double, ByVal isttr As Integer)
        Dim p As New G2dPoligono(4)

        p.Vertice(0) = p0.Traslato(-0.1 * lato, +1.2 * lato)
        p.Vertice(1) = p0.Traslato(-0.1 * lato, -(nqua + 1) * 1.1 * lato)
        p.Vertice(2) = p0.Traslato(larle + 0.1 * lato, -(nqua + 1) * 1.1 * lato)
        p.Vertice(3) = p0.Traslato(larle + 0.1 * lato, +1.2 * lato)

        dis.AggiungiPoligono(p, String.Empty, Color.WhiteSmoke, isttr)
    End Sub

    ''' <summary>
    ''' Draws one legend row. It is a square of side lato, filled with colr, whose top-left corner
    ''' is p0, with a text box to its right. The box starts 0.1*lato past the square and is
    ''' larle-1.1*lato wide, so its right edge lands at p0.x+larle. This matches the background
    ''' drawn by dis_prop_mapcol_legenda_sfo.
    ''' </summary>
    Private Sub dis_prop_mapcol_legenda_riq(ByVal dis As ICadDisegno, ByVal tmc As Module1.MappaColorata, _
                                            ByVal p0 As G2dPunto, ByVal lato As Double, ByVal larle As Double, ByVal colr As Color, ByVal txt As String, _
                                            ByVal istte As Integer, ByVal isttr As Integer)
        Dim p As New G2dPoligono(4)

        p.Vertice(0) = New G2dPunto(p0.x, p0.y - lato)
        p.Vertice(1) = New G2dPunto(p0.x + lato, p0.y - lato)
        p.Vertice(2) = New G2dPunto(p0.x + lato, p0.y)
        p.Vertice(3) = New G2dPunto(p0.x, p0.y)

        Dim pm As G2dPunto = G2d.PuntoMedio(p.Vertice(1), p.Vertice(2))
        pm.x += 0.25 * lato

        dis.AggiungiPoligono(p, String.Empty, colr, isttr)
        ' The text is left-aligned and vertically centred in a box one lato high, fitted tightly,
        ' with horizontal margins of 0.1*lato and styled by istte.
        dis.AggiungiCasellaTesto(p.Vertice(1).Traslato(0.1 * lato, 0), _
                                 larle - 1.1 * lato, lato, _
                                 txt, , G2d.Allineamento.CentroSinistra, _
                                 Cad.MCAdattamento.Stretto, G2d.MarginiRett.ACoppie(0.1 * lato, 0), , , istte)

    End Sub

    ''' <summary>
    ''' Returns the index of the line style called nomest, creating it if absent. The properties
    ''' below are set on every call, so an existing style with that name is reset to a 0.1
    ''' in-drawing line with a solid black fill.
    ''' </summary>
    Private Function crea_sttr_mapcol_cerchi_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
        Dim sttr As CadStileTratto = Nothing

        If Not dis.Stili.ContieneStileTratto(nomest) Then
            sttr = dis.Stili.AggiungiStileTratto(nomest, 0.1, False)
        Else
            sttr = dis.Stili.StileTratto(nomest)
        End If

        sttr.Tratto.Spessore = 0.1
        sttr.DimensioniStile = Cad.DimensioniStile.INDISEGNO
        sttr.UsaRiempimento = True
        sttr.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
        sttr.Riempimento.Colore = Color.Black

        Return sttr.Indice
    End Function

    ''' <summary>
    ''' Returns the index of the text style called nomest, creating it if absent, and resets its
    ''' height and colours on every call. The height is global parameter 134 times cst, floored at
    ''' 0.001 so a zero or negative scale still gives a usable style. For example, 2.5 * 0.4 gives
    ''' 1.0. The text is black on a white background with a black border.
    ''' </summary>
    Private Function crea_stte_mapcol_cerchi_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer
        Dim altem As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(134) * cst), 0.001F)
        Dim stte As CadStileTesto = Nothing

        If Not dis.Stili.ContieneStileTesto(nomest) Then
            stte = dis.Stili.AggiungiStileTesto(nomest, altem, "Arial", False)
        Else
            stte = dis.Stili.StileTesto(nomest)
        End If

        stte.DimensioniStile = Cad.DimensioniStile.INDISEGNO
        stte.Testo.Altezza = altem
        stte.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
        stte.RiempimentoTesto.Colore = Color.Black

        stte.UsaSfondo = True
        stte.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Continuo
        stte.RiempimentoSfondo.Colore = Color.White

        stte.UsaBordo = True
        stte.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Continuo
        stte.RiempimentoBordo.Colore = Color.Black

        Return stte.Indice
    End Function

    ''' <summary>
    ''' Applies exactly the same settings as crea_sttr_mapcol_cerchi_; which style it changes
    ''' depends only on nomest.
    ''' </summary>
    Private Function crea_sttr_mapcol_legenda_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
        Dim sttr As CadStileTratto = Nothing

        If Not dis.Stili.ContieneStileTratto(nomest) Then
            sttr = dis.Stili.AggiungiStileTratto(nomest, 0.1, False)
        Else
            sttr = dis.Stili.StileTratto(nomest)
        End If

        sttr.Tratto.Spessore = 0.1
        sttr.DimensioniStile = Cad.DimensioniStile.INDISEGNO
        sttr.UsaRiempimento = True
        sttr.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
        sttr.Riempimento.Colore = Color.Black

        Return sttr.Indice
    End Function

    ''' <summary>
    ''' Applies exactly the same settings as crea_stte_mapcol_cerchi_, with the same height rule;
    ''' which style it changes depends only on nomest.
    ''' </summary>
    Private Function crea_stte_mapcol_legenda_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer
        Dim altem As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(134) * cst), 0.001F)
        Dim stte As CadStileTesto = Nothing

        If Not dis.Stili.ContieneStileTesto(nomest) Then
            stte = dis.Stili.AggiungiStileTesto(nomest, altem, "Arial", False)
        Else
            stte = dis.Stili.StileTesto(nomest)
        End If

        stte.DimensioniStile = Cad.DimensioniStile.INDISEGNO
        stte.Testo.Altezza = altem
        stte.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
        stte.RiempimentoTesto.Colore = Color.Black

        stte.UsaSfondo = True
        stte.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Continuo
        stte.RiempimentoSfondo.Colore = Color.White

        stte.UsaBordo = True
        stte.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Continuo
        stte.RiempimentoBordo.Colore = Color.Black

        Return stte.Indice
    End Function

#End Region

    ''' <summary>
    ''' Reads layer ind's type, subgroup, strength class and continuity class from the database and
    ''' delegates to the overload below.
    ''' </summary>
    Friend Function RetinoTerreno(ByVal db As ObteRo.DBPalificate, ByVal ind As Integer) As Risorse.NomeImmagine
        Return RetinoTerreno(db.tt2_tip(ind), db.tt2_tecl(ind), db.tt2_rore(ind), db.tt2_roco(ind))
    End Function

    ''' <summary>
    ''' For soil, the hatch depends only on the category derived from the subgroup; a category
    ''' outside the three handled falls through to Nessuna. Rock gets one hatch whatever its
    ''' strength and continuity classes.
    ''' </summary>
    Friend Function RetinoTerreno(ByVal tip As Geo.TipoTerreno, ByVal tecl As GeoClasseTerreno.SUSottoGruppo, _
                                ByVal rore As GeoClasseRoccia.CRClasseResistenza, ByVal roco As GeoClasseRoccia.CRClasseContinuita) As Risorse.NomeImmagine
        Select Case tip
            Case Geo.TipoTerreno.Terreno
                Select Case GeoClasseTerreno.CategoriaDaSottogruppo(tecl)
                    Case GeoClasseTerreno.SUCategoria.NonCoesivo : Return AppImmaginiStandard.RetinoTerrenoNonCoesivo
                    Case GeoClasseTerreno.SUCategoria.Coesivo : Return AppImmaginiStandard.RetinoTerrenoCoesivo
                    Case GeoClasseTerreno.SUCategoria.Organico : Return AppImmaginiStandard.RetinoTerrenoOrganico
                End Select

            Case Geo.TipoTerreno.Roccia
                Return AppImmaginiStandard.RetinoRoccia
        End Select

        ' Any other type, or an unhandled soil category, yields no image name.
        Return Risorse.NomeImmagine.Nessuna
    End Function

    Friend Function ImmagineTerreno(ByVal db As ObteRo.DBPalificate, ByVal ind As Integer) As System.Drawing.Image
        Return ImmagineTerreno(db.tt2_tip(ind), db.tt2_tecl(ind), db.tt2_rore(ind), db.tt2_roco(ind))
    End Function

    ''' <summary>
    ''' Returns Nothing when RetinoTerreno finds no hatch; otherwise it returns the image loaded
    ''' from resources for that name.
    ''' </summary>
    Friend Function ImmagineTerreno(ByVal tip As Geo.TipoTerreno, ByVal tecl As GeoClasseTerreno.SUSottoGruppo, _
                                        ByVal rore As GeoClasseRoccia.CRClasseResistenza, ByVal roco As GeoClasseRoccia.CRClasseContinuita) As System.Drawing.Image
        Dim ni As Risorse.NomeImmagine = RetinoTerreno(tip, tecl, rore, roco)

        If ni = Risorse.NomeImmagine.Nessuna Then
            Return Nothing
        Else
            ImmagineTerreno = Risorse.CaricaImmagine(ni)
        End If

    End Function

    ''' <summary>
    ''' A user-chosen colour flag on the layer takes priority over the colour derived from its
    ''' classification.
    ''' </summary>
    Friend Function ColoreTerreno(ByVal db As ObteRo.DBPalificate, ByVal ind As Integer) As Color
        If db.tt2_ucol(ind) Then
            Return db.tt2_col(ind)
        Else
            Return ColoreTerreno(db.tt2_tip(ind), db.tt2_tecl(ind), db.tt2_rore(ind), db.tt2_roco(ind))
        End If
    End Function

    ''' <summary>
    ''' Follows the same branching as RetinoTerreno, and returns Transparent whenever no standard
    ''' colour applies.
    ''' </summary>
    Friend Function ColoreTerreno(ByVal tip As Geo.TipoTerreno, ByVal tecl As GeoClasseTerreno.SUSottoGruppo, _
                                        ByVal rore As GeoClasseRoccia.CRClasseResistenza, ByVal roco As GeoClasseRoccia.CRClasseContinuita) As Color
        Select Case tip
            Case Geo.TipoTerreno.Terreno
                Select Case GeoClasseTerreno.CategoriaDaSottogruppo(tecl)
                    Case GeoClasseTerreno.SUCategoria.NonCoesivo : Return AppColoriStandard.ColoreTerrenoNonCoesivo
                    Case GeoClasseTerreno.SUCategoria.Coesivo : Return AppColoriStandard.ColoreTerrenoCoesivo
                    Case GeoClasseTerreno.SUCategoria.Organico : Return AppColoriStandard.ColoreTerrenoOrganico
                End Select

            Case Geo.TipoTerreno.Roccia
                Return AppColoriStandard.ColoreRoccia
        End Select

        Return Color.Transparent
    End Function

#Region "Stratigrafia"                         'ませせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせ
    ''' <summary>
    ''' Adds one stratigraphy element, built from the database, the index pstr and the two display
    ''' flags; that element draws the column itself.
    ''' </summary>
    Friend Sub dis_prop_stratigrafia(ByVal db As DBPalificate, ByVal pstr As Integer, ByVal dis As ICadDisegno, ByVal quo As Boolean, ByVal dat As Boolean)
        dis.AggiungiElemento(New PrxStratigrafia(db, pstr, quo, dat))

    End Sub

    ''' <summary>
    ''' Builds a new drawing with the requested background colour, adds the stratigraphy element,
    ''' and rasterises it at dimpix.
    ''' </summary>
    Friend Function img_prop_stratigrafia(ByVal db As DBPalificate, ByVal pstr As Integer, ByVal quo As Boolean, ByVal dat As Boolean, _
                                        ByVal dimpix As Integer, ByVal colsf As Color) As Bitmap
        Dim dis As New CadDisegno

        dis.ColoreSfondo = colsf
        dis_prop_stratigrafia(db, pstr, dis, quo, dat)

        Return Cad.ImmagineBitmap(dis, dimpix)
    End Function

    ''' <summary>
    ''' Always writes JPEG, whatever extension nf has. The Finally block disposes the bitmap even if
    ''' Save throws.
    ''' </summary>
    Friend Sub file_prop_stratigrafia(ByVal nf As String, ByVal db As DBPalificate, ByVal pstr As Integer, ByVal quo As Boolean, ByVal dat As Boolean, _
                                        ByVal dimpix As Integer, ByVal colsf As Color)
        With img_prop_stratigrafia(db, pstr, quo, dat, dimpix, colsf)
            Try
                .Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
            Finally
                .Dispose()
            End Try
        End With
    End Sub

#End Region

#Region "Prove penetrometriche"                'ませせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせせ
    ''' <summary>
    ''' Places every CPT plot linked to ipm, then every SPT plot, left to right from vtr. Before
    ''' each plot, vp.u advances by 2.5 text heights; after it, vp.u advances by 1.1 times the plot
    ''' width plus another 2.5 text heights.
    ''' </summary>
    Friend Sub dis_prop_provepen_pm_(ByVal db As DBPalificate, ByVal ipm As Integer, ByVal dis As ICadDisegno, ByVal quo As Boolean, ByVal vtr As G2dVettore, ByVal cst As Double)
        Dim vp As G2dVettore = vtr
        Dim lsta As Double, lstb As Double
        db.tp3_estremi_z( _
            db.pm2_tpa(ipm), db.pm2_ipa(ipm), _
            0, 0, _
            lsta, lstb)

        ' This is the reference width: the depth extent (lsta-lstb), raised to at least 400, times
        ' 1.2. For example, lsta=10 and lstb=-20 give 30, which is raised to 400, then 480.
        Dim lst As Double = Math.Max(lsta - lstb, 400) * 1.2
        Dim lstpro As Double
        '------                             ---------
        '------                             cpt                             
        '------                             ---------
        Dim ilstpcpt() As Integer = db.pc3_lista_prove_da_pm_(ipm)

        If ilstpcpt.Length > 0 Then
            Dim imin As Double, imax As Double
            db.pc3_minmax_qc(ilstpcpt, imin, imax)

            Dim fmin As Double, fmax As Double
            db.pc3_minmax_fs(ilstpcpt, fmin, fmax)

            ' The widest span across all CPT tests, taking qc and fs values together. Each test's
            ' own span is measured against it.
            Dim delqcmax As Double = Math.Max(imax, fmax) - Math.Min(imin, fmin)

            For ipcpt As Integer = 0 To ilstpcpt.Length - 1
                Dim imin2 As Double, imax2 As Double, fmin2 As Double, fmax2 As Double
                db.pc3_minmax_qc(New Integer() {ilstpcpt(ipcpt)}, imin2, imax2)
                db.pc3_minmax_fs(New Integer() {ilstpcpt(ipcpt)}, fmin2, fmax2)

                Dim delqc As Double = Math.Max(imax2, fmax2) - Math.Min(imin2, fmin2)
                ' The full plot width is global parameter 14 times lst. It is shrunk in proportion
                ' to the test's own span, so with lst=480, a factor of 0.5, a test span of 50 and
                ' a maximum of 100, the width is 240*0.5=120.
                lstpro = Module1.g_dp.ParGlo(0).ParDouble(14) * lst

                ' If either span is zero, the test keeps the full width, which also avoids
                ' dividing by zero.
                If delqc > 0 AndAlso delqcmax > 0 Then
                    lstpro *= delqc / delqcmax
                End If

                Dim altxt As Single = Math.Max(CType(cst * Module1.g_dp.ParGlo(0).ParDouble(18), Single), 1)
                vp.u += 2.5 * altxt

                ' Passes True for the title so each plot is labelled with its test code.
                dis_prop_provacpt(db, db.pm2_icpt(ipm, ipcpt), dis, lstpro, quo, True, vp, cst)

                vp.u += 1.1 * lstpro + 2.5 * altxt
            Next
        End If
        '------                             ---------
        '------                             spt                             
        '------                             ---------
        Dim ilstpspt() As Integer = db.ps3_lista_prove_da_pm_(ipm)

        ' SPT plots follow the CPT pattern, using integer counts as values, parameter 15 for width
        ' and parameter 17 for text height.
        If ilstpspt.Length > 0 Then
            Dim nmin As Integer, nmax As Integer

            db.ps3_minmax_n(ilstpspt, nmin, nmax)
            Dim delnmax As Double = nmax - nmin

            For ipspt As Integer = 0 To ilstpspt.Length - 1
                Dim nmin2 As Integer, nmax2 As Integer

                db.ps3_minmax_n(New Integer() {ilstpspt(ipspt)}, nmin2, nmax2)

                Dim deln As Integer = nmax2 - nmin2
                lstpro = Module1.g_dp.ParGlo(0).ParDouble(15) * lst

                If deln > 0 AndAlso delnmax > 0 Then
                    lstpro *= deln / delnmax
                End If

                Dim altxt As Single = Math.Max(CType(cst * Module1.g_dp.ParGlo(0).ParDouble(17), Single), 1)
                vp.u += 2.5 * altxt

                dis_prop_provaspt(db, db.pm2_ispt(ipm, ipspt), dis, lstpro, quo, True, vp, cst)

                vp.u += 1.1 * lstpro + 2.5 * altxt
            Next
        End If

    End Sub

    ''' <summary>
    ''' Draws one CPT plot at offset vtr: an optional title, a vertical axis, a depth label per
    ''' point, then the qc and fs polylines with value labels. Depth is used directly as y. The x
    ''' position is fatx*value, where fatx = lpro / (largest - smallest of qc and fs). For example,
    ''' values from 0 to 20 with lpro 100 give fatx 5, so qc=8 lands at x=40. The x value is not
    ''' shifted by the minimum.
    ''' </summary>
    Friend Sub dis_prop_provacpt(ByVal db As DBPalificate, ByVal pcpt As Integer, ByVal dis As ICadDisegno, _
                                 ByVal lpro As Double, ByVal quo As Boolean, ByVal tit As Boolean, ByVal vtr As G2dVettore, _
                                 ByVal cst As Double)
        Dim pli As G2dPolilinea

        ' A width of zero or less draws nothing at all.
        If lpro <= 0 Then Exit Sub

        Dim aneva As Single = Math.Max(CType(cst * g_dp.ParGlo(0).ParDouble(18), Single), 1)
        Dim anntd As Single = Math.Max(CType(cst * g_dp.ParGlo(0).ParDouble(123), Single), 1)
        Dim fsmin As Double, fsmax As Double
        Dim isqc As Integer, nsqc As Integer, ifs As Integer, nfs As Integer
        Dim qcmin As Double, qcmax As Double, dlogm As Double, fm As Double
        Dim spes As Single
        spes = CType(g_dp.ParGlo(0).ParDouble(12), Single)

        Dim aqc As Single
        aqc = CType(g_dp.ParGlo(0).ParDouble(16), Single)

        ' These text and line styles are added as new, unnamed styles on every call, sized in
        ' drawing units.
        Dim steva As CadStileTesto = dis.Stili.AggiungiStileTesto(aneva, "Arial", False)
        steva.DimensioniStile = Cad.DimensioniStile.INDISEGNO
        Dim stntd As CadStileTesto = dis.Stili.AggiungiStileTesto(anntd, "Arial", False)
        stntd.DimensioniStile = Cad.DimensioniStile.INDISEGNO

        Dim sttr As CadStileTratto = dis.Stili.AggiungiStileTratto(spes, False)
        sttr.DimensioniStile = Cad.DimensioniStile.INDISEGNO
        Dim sqc As CadStileTratto = dis.Stili.AggiungiStileTratto(aqc, False)
        sqc.DimensioniStile = Cad.DimensioniStile.INDISEGNO
        Dim sltp As CadStileTratto = dis.Stili.AggiungiStileTratto(0.5 * spes, True)
        sltp.DimensioniStile = Cad.DimensioniStile.INDISEGNO

        ' The title sits at the depth of the first point, raised by half a label height and
        ' aligned above-right.
        If tit Then
            dis.Stili.AttivaStileTesto(stntd.Indice)
            Dim pz As New G2dPunto(0, db.pc2_ptz(pcpt, 0))
            Dim pt As G2dPunto = pz + vtr
            pt.y += 0.5 * aneva
            dis.AggiungiTesto(pt, db.pc3_sigla_prova_(pcpt), 0, G2d.Allineamento.SopraDestra)
        End If

        ' With no points, only the title, if requested, is drawn.
        If db.pc2_ptnro(pcpt) <= 0 Then Exit Sub

        ' The axis runs at x=0 from the first point's depth to the last point's depth.
        dis.AggiungiSegmento(New G2dPunto(0, db.pc2_ptz(pcpt, 0)) + vtr, _
                             New G2dPunto(0, db.pc2_ptz(pcpt, db.pc2_ptnro(pcpt) - 1)) + vtr _
                             )

        dis.Stili.AttivaStileTesto(steva.Indice)
        For ipt As Integer = 0 To db.pc2_ptnro(pcpt) - 1
            Dim stz As String = _
                g_dp.UnitaMisura.TestoNumero(db.pc2_ptz(pcpt, ipt), UMisConvenzioni.Tipologia.Quota)
            dis.AggiungiTesto(New G2dPunto(0, db.pc2_ptz(pcpt, ipt)) + vtr, _
                              stz, 0, G2d.Allineamento.CentroSinistra)
        Next

        ' Only the minimum and maximum are used here; the index and count outputs are ignored.
        db.pc3_minmax_qc(pcpt, qcmin, qcmax, isqc, nsqc)
        db.pc3_minmax_fs(pcpt, fsmin, fsmax, ifs, nfs)

        dlogm = Math.Min(qcmin, fsmin)
        fm = Math.Max(qcmax, fsmax)

        ' If all qc and fs values are equal, there is no horizontal scale, so the axis and depth
        ' labels are the only output.
        If fm - dlogm <= 0 Then Exit Sub

        Dim fatx As Double = lpro / (fm - dlogm)


        dis.Stili.AttivaStileTratto(sttr.Indice)
        pli = New G2dPolilinea(db.pc2_ptnro(pcpt))
        For ipt As Integer = 0 To db.pc2_ptnro(pcpt) - 1
            pli.Vertice(ipt) = New G2dPunto(fatx * db.pc2_ptqc(pcpt, ipt), db.pc2_ptz(pcpt, ipt)) + vtr
        Next
        ' Colour parameter 15 is used for the qc line and 17 for the fs line; each value label is
        ' right-aligned so it ends at its vertex.
        dis.AggiungiPolilinea(pli, String.Empty, g_dp.ParGlo(0).ParColor(15))

        dis.Stili.AttivaStileTesto(steva.Indice)
        For ipt As Integer = 0 To db.pc2_ptnro(pcpt) - 1
            Dim stz As String = g_dp.UnitaMisura.TestoNumero(db.pc2_ptqc(pcpt, ipt), _
                                                             UMisConvenzioni.Tipologia.Pressione)

            dis.AggiungiTesto(pli.Vertice(ipt), stz, 0, G2d.Allineamento.CentroDestra)
        Next

        dis.Stili.AttivaStileTratto(sqc.Indice)
        pli = New G2dPolilinea(db.pc2_ptnro(pcpt))
        For ipt As Integer = 0 To db.pc2_ptnro(pcpt) - 1
            pli.Vertice(ipt) = New G2dPunto(fatx * db.pc2_ptfs(pcpt, ipt), db.pc2_ptz(pcpt, ipt)) + vtr
        Next
        dis.AggiungiPolilinea(pli, String.Empty, g_dp.ParGlo(0).ParColor(17))

        dis.Stili.AttivaStileTesto(steva.Indice)
        For ipt As Integer = 0 To db.pc2_ptnro(pcpt) - 1
            Dim stz As String = g_dp.UnitaMisura.TestoNumero(db.pc2_ptfs(pcpt, ipt), _
                                                             UMisConvenzioni.Tipologia.Pressione)

            dis.AggiungiTesto(pli.Vertice(ipt), stz, 0, G2d.Allineamento.CentroDestra)
        Next

    End Sub

    ''' <summary>
    ''' Sizes the plot from this one test: global parameter 14 times its depth extent zs-zi, with no
    ''' title and no offset. If zs does not exceed zi, the width is zero or less, so a blank drawing
    ''' is rasterised.
    ''' </summary>
    Friend Function img_prop_provacpt(ByVal db As DBPalificate, ByVal pcpt As Integer, ByVal quo As Boolean, _
                                ByVal cst As Double, _
                                ByVal dimpix As Integer, ByVal colsf As Color) As Bitmap
        Dim spt As Double, zs As Double, zi As Double
        db.pc3_estremi_z(pcpt, zs, zi)
        spt = g_dp.ParGlo(0).ParDouble(14) * (zs - zi)

        Dim dis As New CadDisegno

        dis.ColoreSfondo = colsf
        dis_prop_provacpt(db, pcpt, dis, spt, quo, False, G2dVettore.Zero, cst)

        Return Cad.ImmagineBitmap(dis, dimpix)
    End Function

    ''' <summary>
    ''' Saves the CPT bitmap as JPEG and disposes it in Finally, so the image is released even if
    ''' saving fails.
    ''' </summary>
    Friend Sub file_prop_provacpt(ByVal nf As String, ByVal db As DBPalificate, ByVal pcpt As Integer, ByVal quo As Boolean, _
                                ByVal cst As Double, _
                                ByVal dimpix As Integer, ByVal colsf As Color)
        With img_prop_provacpt(db, pcpt, quo, cst, dimpix, colsf)
            Try
                .Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
            Finally
                .Dispose()
            End Try
        End With
    End Sub

#End Region

End Module
