' Draws a test profile and a plan-and-section view of a foundation with piles into a CAD drawing,
' using sizes and colours from the global parameters in `g_dp`. `dis_prop_provaspt` plots the
' values `ps2_ptn` of one profile against the levels `ps2_ptz`. `img_prop_provaspt` and
' `file_prop_provaspt` render that profile alone to a bitmap or a JPEG file. `dis_prop_wz1` draws
' everything on layer "Macro01" in a fixed order. First come the outline, piles, dimensions and
' optional results in plan. Then, to the right of the plan, it draws the strata and pile section,
' followed by the profiles, all spaced by one derived size.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports OmniaPGeo
Imports OmniaIS
Imports OmniaIS.G2d
Imports OmniaIS._3D
Imports OmniaIS.Cad
Imports OmniaIS.Geotecnica

Partial Module Disegni

	'//==========================================================================
	'//===================================================== Prospetto provaspt
	'//==========================================================================

	Friend Sub dis_prop_provaspt(ByVal db As DBPalificate, ByVal pspt As Integer, ByVal dis As OmniaIS.ICadDisegno, ByVal lpro As Double, ByVal quo As Boolean, ByVal tit As Boolean, ByVal vtr As OmniaIS.G2dVettore, ByVal cst As Double)
		Dim dQta As Single, dNmr As Single
		Dim nz1 As Integer, nz2 As Integer, nn1 As Integer, nn2 As Integer
		Dim pl As OmniaIS.G2dPolilinea
		Dim pg As OmniaIS.G2dPoligono
        Dim snsc As Double, sqrt As String
        Dim spqta As Double, spqtz As Double
		Dim pp As OmniaIS.G2dPunto

		'//controllo e dimensioni degli elementi
		If (lpro <= 0) Then Return
		' Text heights are the global parameters scaled by `cst` and floored at 1, so a small
		' scale never yields unreadable text. For example, `cst` 0.5 with parameter 1.2 gives 0.6,
		' which is raised to 1.
		dQta = Math.Max(CSng(cst * g_dp.ParGlo(0).ParDouble(17)), 1)			'dimensioni dello stile
		dNmr = Math.Max(CSng(cst * g_dp.ParGlo(0).ParDouble(122)), 1)
		'//altre dimensioni
        Dim ssph As Single = CSng(g_dp.ParGlo(0).ParDouble(13))

		'//crea gli stili necessari
        Dim stQta As OmniaIS.CadStileTesto = dis.Stili.AggiungiStileTesto(dQta, "Arial", False)			'stile testo quote
        ' Impaginazione sizing is set on every style created here, so the sizes computed above are
        ' applied in layout units.
        stQta.DimensioniStile = OmniaIS.Cad.DimensioniStile.Impaginazione
        Dim stNmr As OmniaIS.CadStileTesto = dis.Stili.AggiungiStileTesto(dNmr, "Arial", False)			'stile testo numeri
        stNmr.DimensioniStile = OmniaIS.Cad.DimensioniStile.Impaginazione
        Dim stqu As OmniaIS.CadStileTratto = dis.Stili.AggiungiStileTratto(0.5F * ssph, True)			'stile quota
        stqu.DimensioniStile = OmniaIS.Cad.DimensioniStile.Impaginazione
		stqu.UsaRiempimento = True
        stqu.Riempimento.Colore = Color.Black
        Dim stde As OmniaIS.CadStileTratto

		'//disegna il titolo
		If (tit) Then
			' The title sits half a number-text height above the first level, offset by `vtr` like
			' every other entity in this routine.
			dis.Stili.AttivaStileTesto(stNmr.Indice)
			pp = New G2dPunto(0, db.ps2_ptz(pspt, 0))
			pp = pp + vtr
			pp.y += 0.5 * dNmr
			dis.AggiungiTesto(pp, db.ps3_sigla_prova_(pspt), 0, Allineamento.SopraDestra, "", System.Drawing.Color.Black)
		End If
		'//disegna il contorno
		If (db.ps2_ptnro(pspt) <= 0) Then Return
        ' The axis runs from the first to the last level at x = 0, and readings are taken in order
        ' of decreasing level.
        dis.AggiungiSegmento(New G2dPunto(0, db.ps2_ptz(pspt, 0)) + vtr, New G2dPunto(0, db.ps2_ptz(pspt, db.ps2_ptnro(pspt) - 1)) + vtr, "", System.Drawing.Color.Black)
		dis.Stili.AttivaStileTesto(stQta.Indice)
        ' Each level is written at the axis, formatted as a length by the global unit settings.
        For j As Integer = 0 To db.ps2_ptnro(pspt) - 1
            sqrt = g_dp.UnitaMisura.TestoNumero(db.ps2_ptz(pspt, j), UMisConvenzioni.Tipologia.Lunghezza, UMis.OpzTestoNumero.Predefinito)
            dis.AggiungiTesto(New G2dPunto(0, db.ps2_ptz(pspt, j)) + vtr, sqrt, 0, Allineamento.CentroSinistra, "", System.Drawing.Color.Black)
        Next

		' `ps3_minmax_n` returns the range of values in `nn1`..`nn2`. A zero or negative range
		' ends the drawing after the axis, which also keeps the division below from being by zero.
		db.ps3_minmax_n(pspt, nn1, nn2, nz1, nz2)		'escursione dei valori
		If (nn2 - nn1 <= 0) Then Return
		' The horizontal scale spreads `lpro` over the value range, but x is measured from zero,
		' not from `nn1`. For example, `lpro` 3 with a range of 5..35 gives 0.1, so a value of 20
		' is plotted 2.0 to the right of the axis.
		snsc = lpro / (nn2 - nn1)

		'//disegna la polilinea principale
		pl = New G2dPolilinea(db.ps2_ptnro(pspt))
		dis.Stili.AttivaStileRetino(0)
        For j As Integer = 0 To db.ps2_ptnro(pspt) - 1
            pl.Vertice(j) = New G2dPunto(snsc * db.ps2_ptn(pspt, j), db.ps2_ptz(pspt, j)) + vtr
        Next

		dis.Stili.AttivaStileTesto(stNmr.Indice)

		'//disegna le linee gialle
        For j As Integer = 0 To db.ps2_ptnro(pspt) - 1
            pg = New G2dPoligono(4)
            spqta = 0.5 * dQta
            ' Each band extends half a text height above its level, clipped to half the gap to the
            ' previous level, so adjacent bands meet instead of overlapping. With `dQta` 1 and
            ' levels 2.0 and 1.6, the gap is 0.4 and the band edge is 0.2 rather than 0.5.
            If (j > 0 AndAlso spqta > 0.5 * (db.ps2_ptz(pspt, j - 1) - db.ps2_ptz(pspt, j))) Then spqta = 0.5 * (db.ps2_ptz(pspt, j - 1) - db.ps2_ptz(pspt, j))
            spqtz = 0.5 * dQta
            ' The same clipping is applied below the level against the next reading. The last
            ' reading keeps the full half height.
            If (j < db.ps2_ptnro(pspt) - 1 AndAlso spqtz > 0.5 * (db.ps2_ptz(pspt, j) - db.ps2_ptz(pspt, j + 1))) Then spqtz = 0.5 * (db.ps2_ptz(pspt, j) - db.ps2_ptz(pspt, j + 1))
            ' `vtr.u` is the axis position after the offset, so each band spans from the axis to
            ' the plotted value.
            pg.Vertice(0) = New G2dPunto(vtr.u, pl.Vertice(j).y + spqta)
            pg.Vertice(1) = New G2dPunto(pl.Vertice(j).x, pl.Vertice(j).y + spqta)
            pg.Vertice(2) = New G2dPunto(pl.Vertice(j).x, pl.Vertice(j).y - spqtz)
            pg.Vertice(3) = New G2dPunto(vtr.u, pl.Vertice(j).y - spqtz)
            dis.AggiungiPoligono(pg, "", g_dp.ParGlo(0).ParColor(18))
        Next

		'//disegna la polilinea principale
		stde = dis.Stili.AggiungiStileTratto(ssph, True)			'stile dei vertici
        stde.DimensioniStile = OmniaIS.Cad.DimensioniStile.Impaginazione
		' The polyline is added after the bands, so it follows them in draw order.
		dis.AggiungiPolilinea(pl, "", g_dp.ParGlo(0).ParColor(16))

		'//disegna le testate ed i numeri
		dis.Stili.AttivaStileTesto(stQta.Indice)
        ' Each vertex gets its raw value as text, with a leading space separating it from the
        ' vertex.
        For j As Integer = 0 To db.ps2_ptnro(pspt) - 1
            sqrt = String.Format(" {0}", db.ps2_ptn(pspt, j))
            dis.AggiungiTesto(pl.Vertice(j), sqrt, 0, Allineamento.CentroDestra, "", Color.Black)
        Next

	End Sub

    ''' <summary>
    ''' The profile width is parameter 15 times the level extent returned by `ps3_estremi_z`. For
    ''' example, a parameter of 0.5 with levels 0 to -10 gives a width of 5. The title is omitted
    ''' and no offset is applied, so the drawing starts at the origin.
    ''' </summary>
    Friend Function img_prop_provaspt(ByVal db As DBPalificate, ByVal pspt As Integer, ByVal quo As Boolean, ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color) As Bitmap
        Dim lpro As Double, z1 As Double, z2 As Double
        db.ps3_estremi_z(pspt, z1, z2)
        lpro = g_dp.ParGlo(0).ParDouble(15) * (z1 - z2)

        Dim dis As OmniaIS.CadDisegno = New OmniaIS.CadDisegno
        dis.ColoreSfondo = colsf
        dis_prop_provaspt(db, pspt, dis, lpro, quo, False, OmniaIS.G2dVettore.Zero, cst)
        Return ImmagineBitmap(dis, dimpix)
    End Function

    Friend Sub file_prop_provaspt(ByVal nf As String, ByVal db As DBPalificate, ByVal pspt As Integer, ByVal quo As Boolean, ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color)
        Dim bm As Bitmap = img_prop_provaspt(db, pspt, quo, cst, dimpix, colsf)
        Try
            ' Writes the bitmap as JPEG to the path `nf`.
            bm.Save(nf, Imaging.ImageFormat.Jpeg)
        Finally
            ' Releases the GDI bitmap once it has been written, or if the write fails.
            bm.Dispose()
        End Try
    End Sub

    '//==========================================================================
    '//================================================= pianta proprietà Wz = 1
    '//==========================================================================

    Friend Sub dis_prop_wz1(ByVal mc As MacroFondazioneMista, ByVal ic As Integer, ByVal itpa As Integer, ByVal dis As OmniaIS.ICadDisegno, ByVal dris As Boolean, ByVal cst As Double)
        ' These hold indices of styles and layers in `dis`, which the drawing calls below take
        ' instead of style objects.
        Dim isLiv As Integer, isStrato As Integer, isStrePlatea As Integer, isStrePali As Integer, isStreTr As Integer, isStteTesto As Integer, isSqta As Integer

        '//crea un livello contenitore e disegna
        isLiv = dis.Livelli.IndiceDi("Macro01")
        If (isLiv < 0) Then
            dis.Livelli.Crea("Macro01", False)
            dis.Livelli.StatoIntrappolabile("Macro01") = False
            dis.Livelli.StatoSelezionabile("Macro01") = False
            dis.Livelli.StatoLeggibile("Macro01") = False
            ' A newly created layer is taken to be the last one in the list.
            isLiv = dis.Livelli.Numero - 1
        End If
        '//stili
        isStrePlatea = crea_sttr_wz1_platea_(dis, "Macro01_ContornoPlatea")
        isStrato = crea_stre_wz1_platea_(dis, "Macro01_Platea")
        isStteTesto = crea_stte_wz1_(dis, "Macro01_TestiPlatea", cst)
        isSqta = crea_stqu_wz1_(dis, "Macro01_QuotePlatea", cst)
        isStreTr = crea_sttr_wz1_palo_(dis, "Macro01_ContornoPali")
        isStrePali = crea_stre_wz1_palo_(dis, False, "Macro01_Pali")
        Dim isStrePltr As Integer = crea_stre_wz1_palo_(dis, True, "Macro01_PaliTr")
        Dim isStrato0 As Integer = crea_sttr_wz1_strato_(dis, "Macro01_ContornoStrati")

        '//disegna la pianta generale
        Dim pnv As G2dPunto					 'punto nel verso voluto
        Dim cng As Double						'dimensione "generica"
        Dim dxp As Double						'ascissa delle prove in sito
        Dim pnr As G2dPoligono = mc.ContornoFondazione		'poligono del profilo
        Dim rxy As G2dRett = pnr.Limiti				'limiti della pianta

        ' The layer is activated before any entity is added, so everything below lands on
        ' "Macro01".
        dis.Livelli.Attiva(isLiv)						'disegna sul livello corretto

        'platea
        dis.AggiungiPoligono(pnr, "", g_dp.ParGlo(0).ParColor(22), isStrePlatea, isStrato)

        'pali
        If (ic >= 0 AndAlso itpa >= 0) Then
            For ip As Integer = 0 To mc.Configurazione(ic).NumeroPali - 1
                dis_prop_wz1_palo_xy_(mc, ic, itpa, ip, dis, isStreTr, isStrePali)
            Next
        End If

        'quote
        dis_prop_wz1_quote_xy_(mc, ic, itpa, dis, cst, isSqta)

        'scrive i risultati
        If (dris AndAlso ic >= 0 AndAlso itpa >= 0) Then
            dis_prop_wz1_risultati_xy_(mc, ic, itpa, dis, cst, isStteTesto)
        End If

        '//disegna il profilo
        cng = 0
        ' `cng` starts as the largest plan size of the selected pile type. Unknown types and no
        ' selection leave it at 0.
        If (itpa >= 0) Then
            Select Case mc(itpa)
                Case Module1.TipoPalo.PaloCircolareCA : cng = Math.Max(mc.Dati.tc2_db0(mc.PaloIndice(itpa)), mc.Dati.tc2_db1(mc.PaloIndice(itpa)))
                Case Module1.TipoPalo.Micropalo : cng = mc.Dati.tm2_dpr(mc.PaloIndice(itpa))
                Case Module1.TipoPalo.PaloViteAcciaio : cng = mc.Dati.tv3_diametro_max_(mc.PaloIndice(itpa))
                Case Module1.TipoPalo.PaloGenerico : cng = mc.Dati.tg3_ingombro_x_(mc.PaloIndice(itpa))
            End Select
            
        End If
        ' The size is at least one fifteenth of the plan width. For a plan 30 wide and a pile of
        ' 0.2, `cng` becomes 2.
        cng = Math.Max(cng, rxy.Base / 15)
        ' The section origin is 4 × `cng` to the right of the plan's top right corner. The strata
        ' band is 3 × `cng` wide.
        pnv = rxy.PMax.Traslato(4 * cng, 0)
        dis_prop_wz1_strati_xz_(mc, dis, pnv, 3 * cng, isStrato0)
        If (itpa >= 0) Then
            dis_prop_wz1_palo_xz_(mc, dis, pnv, itpa, isStreTr, isStrePltr)
        End If
        ' The first profile starts 8 × `cng` from the section origin. When the first profile is
        ' drawn, the second moves a further 10 × `cng`. With `cng` 2, they sit at +16 and +36, or
        ' the second alone sits at +16.
        dxp = 8 * cng

        '//"prove in sito"
        If (mc.ProvaSptIndice >= 0 AndAlso mc.ProvaSptIndice < mc.Dati.ps2_nro) Then
            dis_prop_provaspt(mc.Dati, mc.ProvaSptIndice, dis, 3 * cng, True, True, New G2dVettore(pnv.x + dxp, pnv.y), cst)
            dxp += 10 * cng
        End If
        If (mc.ProvaCptIndice >= 0 AndAlso mc.ProvaCptIndice < mc.Dati.pc2_nro) Then
            dis_prop_provacpt(mc.Dati, mc.ProvaCptIndice, dis, 3 * cng, True, True, New G2dVettore(pnv.x + dxp, pnv.y), cst)
        End If

    End Sub

    ''' <summary>
    ''' Draws one pile at its plan position. The shape and size are chosen by pile type, with the
    ''' same contour and hatch style indices for every type.
    ''' </summary>
    Private Sub dis_prop_wz1_palo_xy_(ByVal mc As MacroFondazioneMista, ByVal ic As Integer, ByVal itpa As Integer, ByVal ip As Integer, _
    ByVal dis As OmniaIS.ICadDisegno, ByVal istr As Integer, ByVal isre As Integer)
        Dim p As G2dPunto
        Dim pb As G2dPunto
        Dim pg As G2dPoligono
        Dim v As G2dVettore
        p = mc.PosizionePalo(ic, itpa, ip)
        Select Case mc(itpa)
            Case Module1.TipoPalo.PaloCircolareCA
                dis.AggiungiCerchio(p, mc.Dati.tc2_db0(mc.PaloIndice(itpa)), "", Color.Black, istr, isre)
            Case Module1.TipoPalo.Micropalo
                dis.AggiungiCerchio(p, mc.Dati.tm2_dpr(mc.PaloIndice(itpa)), "", Color.Black, istr, isre)
            Case Module1.TipoPalo.PaloViteAcciaio
                dis.AggiungiCerchio(p, mc.Dati.tv2_conds(mc.PaloIndice(itpa), 0), "", Color.Black, istr, isre)
            Case Module1.TipoPalo.PaloGenerico
                ' For the generic type, the stored section polygon is translated so its centroid
                ' lands on the pile position.
                pg = mc.Dati.se3_poligono2d_(mc.Dati.tg2_cons0(mc.PaloIndice(itpa), 0), 0)
                pb = pg.Baricentro
                v = New G2dVettore(pb, p)
                pg.Trasla(v)
                dis.AggiungiPoligono(pg, "", Color.Black, istr, isre)
        End Select
    End Sub
    ''' <summary>
    ''' Draws the overall width and height dimensions at an offset `cqt` from the plan. When a pile
    ''' layout exists, it also draws chains through the pile rows and columns.
    ''' </summary>
    Private Sub dis_prop_wz1_quote_xy_(ByVal mc As MacroFondazioneMista, ByVal ic As Integer, ByVal itpa As Integer, _
    ByVal dis As OmniaIS.ICadDisegno, ByVal cst As Double, ByVal isqu As Integer)
        Dim cqt As Double, snr As Boolean
        cqt = 2 * cst * g_dp.ParGlo(0).ParDouble(24)
        snr = (ic >= 0)
        ' With a configuration selected, the offset is doubled, so the detail chains at half of it
        ' fit between the plan and the overall dimensions. For example, a parameter of 1 with
        ' `cst` 1 gives overall dimensions at 4 and chains at 2.
        If snr Then cqt *= 2
        Dim pnr As G2dPoligono = mc.ContornoFondazione		'poligono del profilo
        Dim rxy As G2dRett = pnr.Limiti				'limiti della pianta
        With dis
            .AggiungiQuota(New G2dPunto(rxy.MinX, rxy.MinY), New G2dPunto(rxy.MinX, rxy.MaxY), New G2dPunto(rxy.MinX - cqt, rxy.MinY), _
            TipoQuota.Verticale, Allineamento.SopraCentro, "", Color.Black, isqu)
            .AggiungiQuota(New G2dPunto(rxy.MinX, rxy.MaxY), New G2dPunto(rxy.MaxX, rxy.MaxY), New G2dPunto(rxy.MinX, rxy.MaxY + cqt), _
            TipoQuota.Orizzontale, Allineamento.SopraCentro, "", Color.Black, isqu)
            'dettagli
            If (ic >= 0 AndAlso itpa >= 0 AndAlso mc.Configurazione(ic).NumeroPali > 0) Then
                'sulla x: crescente x, elimina doppi
                Dim vqt As New SDaVetDouble, iqx As Integer, iqy As Integer
                vqt.Aggiungi(rxy.MinX)
                vqt.Aggiungi(rxy.MaxX)
                For iqx = 0 To mc.Configurazione(ic).NumCol - 1
                    ' Only the first row's columns give x positions, and only the first column's
                    ' rows give y positions below.
                    vqt.Aggiungi(mc.PosizionePalo(ic, itpa, 0, iqx).x)
                Next
                vqt.OrdCrescente()
                ' Sorting and removing duplicates prevents zero-length dimensions when a pile lies
                ' on a plan edge.
                vqt.OrdEliminaDoppi()
                ' Each consecutive pair of values gets one dimension, so n distinct values give n
                ' − 1 dimensions.
                For iqx = 0 To vqt.Numero - 2
                    .AggiungiQuota(New G2dPunto(vqt.Elemento(iqx), rxy.MaxY), New G2dPunto(vqt.Elemento(iqx + 1), rxy.MaxY), New G2dPunto(vqt.Elemento(iqx), rxy.MaxY + 0.5 * cqt), _
                    TipoQuota.Orizzontale, Allineamento.SopraCentro, "", Color.Black, isqu)
                Next
                'sulla y: crescente y, elimina doppi
                Dim vqz As New SDaVetDouble
                vqz.Aggiungi(rxy.MinY)
                vqz.Aggiungi(rxy.MaxY)
                For iqy = 0 To mc.Configurazione(ic).NumRig - 1
                    vqz.Aggiungi(mc.PosizionePalo(ic, itpa, iqy, 0).y)
                Next
                vqz.OrdCrescente()
                vqz.OrdEliminaDoppi()
                For iqy = 0 To vqz.Numero - 2
                    .AggiungiQuota(New G2dPunto(rxy.MinX, vqz.Elemento(iqy)), New G2dPunto(rxy.MinX, vqz.Elemento(iqy + 1)), New G2dPunto(rxy.MinX - 0.5 * cqt, vqz.Elemento(iqy)), _
                    TipoQuota.Verticale, Allineamento.SopraCentro, "", Color.Black, isqu)
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' Writes the pile type, configuration and result values as a text block below the plan's
    ''' bottom left corner.
    ''' </summary>
    Private Sub dis_prop_wz1_risultati_xy_(ByVal mc As MacroFondazioneMista, ByVal ic As Integer, ByVal itpa As Integer, ByVal dis As OmniaIS.ICadDisegno, ByVal cst As Double, ByVal iste As Integer)
        Dim osc As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito
        ' The block starts `cqt` below the plan, lines are `ccf` apart, and groups are 1.5 × `ccf`
        ' apart. With parameter 1 and `cst` 1, the lines fall at MinY minus 4, 5.5, 7.75, 9.25,
        ' 11.5 and 13.
        Dim cqt As Double = 4 * cst * g_dp.ParGlo(0).ParDouble(29)
        Dim pnr As G2dPoligono = mc.ContornoFondazione		'poligono del profilo
        Dim rxy As G2dRett = pnr.Limiti				'limiti della pianta
        Dim p0 As New G2dPunto(rxy.MinX, rxy.MinY - cqt)
        Dim ccf As Double = 1.5 * cst * g_dp.ParGlo(0).ParDouble(29)
        ' The pile type and configuration are shown numbered from one, while indices here are
        ' zero-based.
        Dim sng As String = String.Format("Tipologia di palo {0}: {1}", itpa + 1, mc.Dati.tp3_nome_palo_(mc(itpa), mc.PaloIndice(itpa), True, False))
        dis.AggiungiTesto(p0, sng, 0, Allineamento.SopraDestra, "", Color.Black, iste)
        p0.y -= ccf
        sng = String.Format("Configurazione {0}", ic + 1)
        ' The configuration name is appended only when it is not empty.
        If (Not String.IsNullOrEmpty(mc.Configurazione(ic).Nome)) Then sng &= String.Format(": {0}", mc.Configurazione(ic).Nome)
        dis.AggiungiTesto(p0, sng, 0, Allineamento.SopraDestra, "", Color.Black, iste)
        p0.y -= 1.5 * ccf
        sng = "f.s. platea SLU: "
        ' Safety factors are shown with two decimals in the current culture's number format.
        sng &= String.Format("{0:N2}", mc.Configurazione(ic).RisSluFsCapPortPlatea)
        dis.AggiungiTesto(p0, sng, 0, Allineamento.SopraDestra, "", Color.Black, iste)
        p0.y -= ccf
        sng = "ced. platea SLE: "
        ' Settlements go through the global unit settings as lengths.
        sng &= g_dp.UnitaMisura.TestoMisura(mc.Configurazione(ic).RisSleCedPlatea, UMisConvenzioni.Tipologia.Lunghezza, osc)
        dis.AggiungiTesto(p0, sng, 0, Allineamento.SopraDestra, "", Color.Black, iste)
        p0.y -= 1.5 * ccf
        sng = "f.s. pali SLU: "
        sng &= String.Format("{0:N2}", mc.Configurazione(ic).RisSluFsCapPortPali(itpa))
        dis.AggiungiTesto(p0, sng, 0, Allineamento.SopraDestra, "", Color.Black, iste)
        p0.y -= ccf
        sng = "ced. pali SLE: "
        sng &= g_dp.UnitaMisura.TestoMisura(mc.Configurazione(ic).RisSleCedPaliTot(itpa), UMisConvenzioni.Tipologia.Lunghezza, osc)
        dis.AggiungiTesto(p0, sng, 0, Allineamento.SopraDestra, "", Color.Black, iste)
        p0.y -= ccf
    End Sub
    ''' <summary>
    ''' Draws the selected pile in section below the foundation level. Each shape is a rectangle or
    ''' a trapezoid centred on `p0.x` and hanging downward.
    ''' </summary>
    Private Sub dis_prop_wz1_palo_xz_(ByVal mc As MacroFondazioneMista, ByVal dis As OmniaIS.ICadDisegno, ByVal p0 As G2dPunto, ByVal itpa As Integer, ByVal istr As Integer, ByVal isre As Integer)
        ' The section origin is raised to the foundation level, so every pile shape starts from
        ' there.
        p0.y += mc.FondazioneQuotaZ
        Select Case mc(itpa)
            Case Module1.TipoPalo.PaloCircolareCA
                Dim pgc As New G2dPoligono(4)
                ' A rectangle of width `tc2_db1` and depth `tc2_lun` hangs below the origin.
                pgc.Vertice(0) = New G2dPunto(p0.x - 0.5 * mc.Dati.tc2_db1(mc.PaloIndice(itpa)), p0.y - mc.Dati.tc2_lun(mc.PaloIndice(itpa)))
                pgc.Vertice(1) = New G2dPunto(p0.x + 0.5 * mc.Dati.tc2_db1(mc.PaloIndice(itpa)), p0.y - mc.Dati.tc2_lun(mc.PaloIndice(itpa)))
                pgc.Vertice(2) = New G2dPunto(p0.x + 0.5 * mc.Dati.tc2_db1(mc.PaloIndice(itpa)), p0.y)
                pgc.Vertice(3) = New G2dPunto(p0.x - 0.5 * mc.Dati.tc2_db1(mc.PaloIndice(itpa)), p0.y)
                dis.AggiungiPoligono(pgc, "", Color.Black, istr, isre)
            Case Module1.TipoPalo.Micropalo
                Dim pgc As New G2dPoligono(4)
                ' A rectangle of width `tm2_dpr` and depth `tm3_lunghezza_interra_` hangs below
                ' the origin.
                pgc.Vertice(0) = New G2dPunto(p0.x - 0.5 * mc.Dati.tm2_dpr(mc.PaloIndice(itpa)), p0.y - mc.Dati.tm3_lunghezza_interra_(mc.PaloIndice(itpa)))
                pgc.Vertice(1) = New G2dPunto(p0.x + 0.5 * mc.Dati.tm2_dpr(mc.PaloIndice(itpa)), p0.y - mc.Dati.tm3_lunghezza_interra_(mc.PaloIndice(itpa)))
                pgc.Vertice(2) = New G2dPunto(p0.x + 0.5 * mc.Dati.tm2_dpr(mc.PaloIndice(itpa)), p0.y)
                pgc.Vertice(3) = New G2dPunto(p0.x - 0.5 * mc.Dati.tm2_dpr(mc.PaloIndice(itpa)), p0.y)
                dis.AggiungiPoligono(pgc, "", Color.Black, istr, isre)
            Case Module1.TipoPalo.PaloViteAcciaio
                Dim pgc As G2dPoligono
                Dim pqt As New G2dPunto(p0.x, p0.y)
                ' Each stored segment is drawn with its own width and height. `pqt` steps down by
                ' each height so the segments stack without gaps.
                For ic As Integer = 0 To mc.Dati.tv2_connro(mc.PaloIndice(itpa)) - 1
                    pgc = New G2dPoligono(4)
                    pgc.Vertice(0) = New G2dPunto(pqt.x - 0.5 * mc.Dati.tv2_conds(mc.PaloIndice(itpa), ic), pqt.y - mc.Dati.tv2_conh(mc.PaloIndice(itpa), ic))
                    pgc.Vertice(1) = New G2dPunto(pqt.x + 0.5 * mc.Dati.tv2_conds(mc.PaloIndice(itpa), ic), pqt.y - mc.Dati.tv2_conh(mc.PaloIndice(itpa), ic))
                    pgc.Vertice(2) = New G2dPunto(pqt.x + 0.5 * mc.Dati.tv2_conds(mc.PaloIndice(itpa), ic), pqt.y)
                    pgc.Vertice(3) = New G2dPunto(pqt.x - 0.5 * mc.Dati.tv2_conds(mc.PaloIndice(itpa), ic), pqt.y)
                    dis.AggiungiPoligono(pgc, "", Color.Black, istr, isre)
                    pqt.y -= mc.Dati.tv2_conh(mc.PaloIndice(itpa), ic)
                Next
            Case Module1.TipoPalo.PaloGenerico
                Dim pgc As G2dPoligono
                Dim pqt As New G2dPunto(p0.x, p0.y)
                ' Each segment is a trapezoid, with the top width from column 0 and the bottom
                ' width from column 1 of `tg3_ingombro_x_`, stacked as in the case above.
                For ic As Integer = 0 To mc.Dati.tg2_connro(mc.PaloIndice(itpa)) - 1
                    pgc = New G2dPoligono(4)
                    pgc.Vertice(0) = New G2dPunto(pqt.x - 0.5 * mc.Dati.tg3_ingombro_x_(mc.PaloIndice(itpa), ic, 1), pqt.y - mc.Dati.tg2_conh(mc.PaloIndice(itpa), ic))
                    pgc.Vertice(1) = New G2dPunto(pqt.x + 0.5 * mc.Dati.tg3_ingombro_x_(mc.PaloIndice(itpa), ic, 1), pqt.y - mc.Dati.tg2_conh(mc.PaloIndice(itpa), ic))
                    pgc.Vertice(2) = New G2dPunto(pqt.x + 0.5 * mc.Dati.tg3_ingombro_x_(mc.PaloIndice(itpa), ic, 0), pqt.y)
                    pgc.Vertice(3) = New G2dPunto(pqt.x - 0.5 * mc.Dati.tg3_ingombro_x_(mc.PaloIndice(itpa), ic, 0), pqt.y)
                    dis.AggiungiPoligono(pgc, "", Color.Black, istr, isre)
                    pqt.y -= mc.Dati.tg2_conh(mc.PaloIndice(itpa), ic)
                Next
        End Select
    End Sub

End Module
