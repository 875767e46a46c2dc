' Draws colour maps of pile results into a CAD drawing: normal force, vertical settlement and the
' Rd/Sd bearing-capacity ratio. Each public routine follows the same path. It creates or reuses
' the "MappeColoratePali" layer, finds the extreme values over all piles, prepares the circle
' styles, activates the layer, draws one circle or two half-circles per pile, and can then add a
' legend. dis_prop_mapcol_cerchio and dis_prop_mapcol_legenda colour values the same way. Each
' colour is a blend from the zero colour (ParColor 79) towards ParColor 80 for positive values or
' ParColor 81 for negative ones. The crea_* helpers share one pattern: fetch a named style or add
' it, overwrite its properties, and return its index.
Imports OmniaIS
Imports OmniaIS.G2d
Imports OmniaIS.G2dVettore

Partial Module Disegni
  '
  Private Function crea_sttr_incv_lineai_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
    '
    ' dimensiona lo stile di tratto
    '
    Dim st As CadStileTratto = Nothing
    ' The style is looked up by name, so calling this again reuses the existing style instead of
    ' adding a duplicate, and the With block below overwrites its settings with the current global
    ' parameters.
    If (dis.Stili.ContieneStileTratto(nomest) = False) Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1.0, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    ' The thickness is clamped to at least 0.001, so a zero or negative parameter still gives a
    ' visible line.
    Dim sp As Single = Math.Max(g_dp.ParGlo(0).ParDouble(127), 0.001)
    With st
      .Tratto.Spessore = sp
      ' The dash lengths scale with the thickness: with sp = 0.2 the pattern is {1.0, 0.5}.
      .Tratto.Tratteggio = {5 * sp, 2.5 * sp}
      .DimensioniStile = Cad.DimensioniStile.Modello
      .UsaRiempimento = False
    End With
    '
    crea_sttr_incv_lineai_ = st.Indice
    '
  End Function
  ''' <summary>
  ''' Builds a black text style in model units; its height is global parameter 131 scaled by lrif
  ''' and cst and clamped to at least 0.001.
  ''' </summary>
  Private Function crea_stte_incv_titoli1_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double) As Integer
    '
    ' dimensiona lo stile di testo
    '
    Dim st As CadStileTesto = Nothing
    If (dis.Stili.ContieneStileTesto(nomest) = False) Then
      st = dis.Stili.AggiungiStileTesto(nomest, 1.0, "Arial", False)
    Else
      st = dis.Stili.StileTesto(nomest)
    End If
    ' Worked value: with parameter 131 = 0.05, lrif = 10 and cst = 2, the height is 0.05 * 10 * 2
    ' = 1.0.
    Dim se As Single = Math.Max(g_dp.ParGlo(0).ParDouble(131) * lrif * cst, 0.001)
    With st
      .DimensioniStile = cad.DimensioniStile.Modello
      '
      .Testo.Altezza = se
      '
      .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.SingoloColore
      .RiempimentoTesto.Colore = Color.Black
    End With
    '
    crea_stte_incv_titoli1_ = st.Indice
    '
  End Function
  ''' <summary>
  ''' Same construction as crea_stte_incv_titoli1_, but the height comes from global parameter 129.
  ''' </summary>
  Private Function crea_stte_incv_titoli2_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double) As Integer
    '
    ' dimensiona lo stile di testo
    '
    Dim st As CadStileTesto = Nothing
    If (dis.Stili.ContieneStileTesto(nomest) = False) Then
      st = dis.Stili.AggiungiStileTesto(nomest, 1.0, "Arial", False)
    Else
      st = dis.Stili.StileTesto(nomest)
    End If
    Dim se As Single = Math.Max(g_dp.ParGlo(0).ParDouble(129) * lrif * cst, 0.001)
    With st
      .DimensioniStile = Cad.DimensioniStile.Modello
      '
      .Testo.Altezza = se
      '
      .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.SingoloColore
      .RiempimentoTesto.Colore = Color.Black
    End With
    '
    crea_stte_incv_titoli2_ = st.Indice
    '
  End Function
  ''' <summary>
  ''' Same construction as crea_stte_incv_titoli1_, but the height comes from global parameter 130.
  ''' </summary>
  Private Function crea_stte_incv_titoli3_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double) As Integer
    '
    ' dimensiona lo stile di testo
    '
    Dim st As CadStileTesto = Nothing
    If (dis.Stili.ContieneStileTesto(nomest) = False) Then
      st = dis.Stili.AggiungiStileTesto(nomest, 1.0, "Arial", False)
    Else
      st = dis.Stili.StileTesto(nomest)
    End If
    Dim se As Single = Math.Max(g_dp.ParGlo(0).ParDouble(130) * lrif * cst, 0.001)
    With st
      .DimensioniStile = Cad.DimensioniStile.Modello
      '
      .Testo.Altezza = se
      '
      .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.SingoloColore
      .RiempimentoTesto.Colore = Color.Black
    End With
    '
    crea_stte_incv_titoli3_ = st.Indice
    '
  End Function
  ''' <summary>
  ''' Builds a stroke style that also fills its shapes with a solid colour taken from the global
  ''' parameters.
  ''' </summary>
  Private Function crea_sttr_incv_sfondo_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
    '
    ' dimensiona lo stile di tratto per sfondo
    '
    Dim st As CadStileTratto = Nothing
    If (dis.Stili.ContieneStileTratto(nomest) = False) Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1.0, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim sp As Single = Math.Max(g_dp.ParGlo(0).ParDouble(132), 0.001)
    With st
      .Tratto.Spessore = sp
      .DimensioniStile = Cad.DimensioniStile.Modello
      .UsaRiempimento = True
      .Riempimento.Tipo = CadDatiTinta.TipoRetino.SingoloColore
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(75)
    End With
    '
    crea_sttr_incv_sfondo_ = st.Indice
    '
  End Function
  ''' <summary>
  ''' Builds a hatch style whose fill is a linear gradient, so shapes drawn with it fade from white
  ''' to the configured colour.
  ''' </summary>
  Private Function crea_stre_incv_sfondo_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
    '
    ' dimensiona lo stile di retino per sfondo
    '
    Dim st As CadStileRetino = Nothing
    If (dis.Stili.ContieneStileRetino(nomest) = False) Then
      st = dis.Stili.AggiungiStileRetino(nomest, False)
    Else
      st = dis.Stili.StileRetino(nomest)
    End If
    With st
      .DimensioniStile = Cad.DimensioniStile.Modello
      .UsaRiempimento = True
      .Riempimento.Tipo = CadDatiTinta.TipoRetino.SfumaturaLineare
      ' An angle of 90 orients the gradient vertically rather than along x.
      .Riempimento.GradLinAngolo = 90
      .Riempimento.GradLinColore0 = Color.White
      .Riempimento.GradLinColore1 = g_dp.ParGlo(0).ParColor(76)
    End With
    '
    crea_stre_incv_sfondo_ = st.Indice
    '
  End Function
  '
  Friend Sub dis_prop_mapcol_norz(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal dis As ICadDisegno,
                                 ByVal icas As Integer, ByVal ises As Integer,
                                 ByVal disleg As Boolean, ByVal cst As Double)
    '
    ' disegna le mappe colorate dello sforzo normale
    '
    If db.pm2_nro <= 0 Then Exit Sub
    ' With no piles or no result sets there is nothing to map, so the routine returns before
    ' creating layers or styles.
    If ri.pm2_snro <= 0 Then Exit Sub
    '
    ' prepara i livelli ed individua il minimo e massimo sforzo normale
    '
    Dim ile As Integer = dis.Livelli.IndiceDi("MappeColoratePali")
    ' A missing layer is created with its trappable, selectable and readable states switched off.
    ' Its index is taken as Numero - 1, which relies on Crea appending the new layer at the end of
    ' the list.
    If (ile < 0) Then
      dis.Livelli.Crea("MappeColoratePali", False)
      dis.Livelli.StatoIntrappolabile("MappeColoratePali") = False
      dis.Livelli.StatoSelezionabile("MappeColoratePali") = False
      dis.Livelli.StatoLeggibile("MappeColoratePali") = False
      ile = dis.Livelli.Numero - 1
    End If
    '
    Dim imi As Integer = -1
    Dim ima As Integer = -1
    Dim iia As Integer = -1
    Dim iib As Integer = -1
    Dim ill As Integer = -1
    Dim imm As Integer = -1
    Dim sfmi As Double = 0
    Dim sfma As Double = 0
    ' Passing ipm = -1 asks for the extremes over all piles: sfmi and sfma receive the global
    ' minimum and maximum, and the six index variables receive where they occur.
    ri.pm3_soll_Nz_minmax(db, icas, ises, -1, sfmi, imi, iia, ill, sfma, ima, iib, imm)
    ' Every index starts at -1, so any index still negative after the search means no valid
    ' result, and nothing is drawn.
    If imi < 0 Then Exit Sub
    If ima < 0 Then Exit Sub
    If iia < 0 Then Exit Sub
    If iib < 0 Then Exit Sub
    If ill < 0 Then Exit Sub
    If imm < 0 Then Exit Sub
    '
    ' prepara gli stili
    '
    Dim se As Integer = crea_sttr_mapcol_cerchi_(dis, "MappeColorate_Cerchi")
    Dim st As Integer = crea_stte_mapcol_cerchi_(dis, "MappeColorate_Cerchi", cst)
    '
    ' disegna le mappe colorate sui pali
    '
    dis.Livelli.Attiva(ile)
    Dim ipm As Integer
    Dim iimi As Integer
    Dim iima As Integer
    Dim iill As Integer
    Dim iimm As Integer
    Dim sfmip As Double
    Dim sfmap As Double
    ' Each pile gets its own minimum and maximum, but the colours are scaled against the global
    ' sfmi and sfma, so all circles share one scale.
    For ipm = 0 To db.pm2_nro - 1
      ri.pm3_soll_Nz_minmax(db, icas, ises, ipm, sfmip, 0, iimi, iimm, sfmap, 0, iima, iill)
      dis_prop_mapcol_cerchio(db, dis, MappaColorata.SforzoNormale, ipm, sfmip, sfmap, sfmi, sfma, se, st)
    Next
    '
    ' disegna la legenda
    '
    If disleg Then dis_prop_mapcol_legenda(db, dis, MappaColorata.SforzoNormale, sfmi, sfma, cst)
    '
  End Sub
  '
  Friend Sub dis_prop_mapcol_cedver(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal dis As ICadDisegno,
                                    ByVal icas As Integer, ByVal ises As Integer, ByVal indced As Integer,
                                    ByVal disleg As Boolean, ByVal cst As Double)
    '
    ' disegna le mappe colorate dei cedimenti verticali
    '
    If db.pm2_nro <= 0 Then Exit Sub
    If ri.pm2_snro <= 0 Then Exit Sub
    '
    ' prepara i livelli ed individua il minimo e massimo cedimento verticale
    '
    Dim ile As Integer = dis.Livelli.IndiceDi("MappeColoratePali")
    ' Same layer set-up as in dis_prop_mapcol_norz; all three map routines draw on the same layer.
    If (ile < 0) Then
      dis.Livelli.Crea("MappeColoratePali", False)
      dis.Livelli.StatoIntrappolabile("MappeColoratePali") = False
      dis.Livelli.StatoSelezionabile("MappeColoratePali") = False
      dis.Livelli.StatoLeggibile("MappeColoratePali") = False
      ile = dis.Livelli.Numero - 1
    End If
    '
    Dim imi As Integer = -1
    Dim ima As Integer = -1
    Dim iia As Integer = -1
    Dim iib As Integer = -1
    Dim ill As Integer = -1
    Dim imm As Integer = -1
    Dim snmi As Double = 0
    Dim snma As Double = 0
    '
    If indced = 1 Then
      ' indced selects the result family: 1 is the isolated-pile settlement, 2 the interaction
      ' settlement, and any other value the total settlement. The same choice is repeated in the
      ' per-pile loop and in the legend, so all three must stay in step.
      ri.pm3_ver_dv1_minmax(db, icas, ises, -1, TipoVerificaPalo.GeoCedimentoVerticale, snmi, imi, iia, ill, snma, ima, iib, imm)
    ElseIf indced = 2 Then
      ri.pm3_ver_dv2_minmax(db, icas, ises, -1, TipoVerificaPalo.GeoCedimentoVerticale, snmi, imi, iia, ill, snma, ima, iib, imm)
    Else
      ri.pm3_ver_sd_minmax(db, icas, ises, -1, TipoVerificaPalo.GeoCedimentoVerticale, snmi, imi, iia, ill, snma, ima, iib, imm)
    End If
    '
    If imi < 0 Then Exit Sub
    If ima < 0 Then Exit Sub
    If iia < 0 Then Exit Sub
    If iib < 0 Then Exit Sub
    If ill < 0 Then Exit Sub
    If imm < 0 Then Exit Sub
    '
    ' prepara gli stili
    '
    Dim se As Integer = crea_sttr_mapcol_cerchi_(dis, "MappeColorate_Cerchi")
    Dim st As Integer = crea_stte_mapcol_cerchi_(dis, "MappeColorate_Cerchi", cst)
    '
    ' disegna le mappe colorate sui pali
    '
    dis.Livelli.Attiva(ile)
    Dim ipm As Integer
    Dim iimi As Integer
    Dim iima As Integer
    Dim iill As Integer
    Dim iimm As Integer
    Dim mppmi As Double
    Dim mppma As Double
    For ipm = 0 To db.pm2_nro - 1
      '
      If indced = 1 Then
        ' The per-pile extremes are scaled against snmi and snma from the global search, and the
        ' MappaColorata value passed here selects the title and text formatting for the same
        ' result family.
        ri.pm3_ver_dv1_minmax(db, icas, ises, ipm, TipoVerificaPalo.GeoCedimentoVerticale, mppmi, 0, iimi, iimm, mppma, 0, iima, iill)
        dis_prop_mapcol_cerchio(db, dis, MappaColorata.CedimentoVerticalePaloIsolato, ipm, mppmi, mppma, snmi, snma, se, st)
      ElseIf indced = 2 Then
        ri.pm3_ver_dv2_minmax(db, icas, ises, ipm, TipoVerificaPalo.GeoCedimentoVerticale, mppmi, 0, iimi, iimm, mppma, 0, iima, iill)
        dis_prop_mapcol_cerchio(db, dis, MappaColorata.CedimentoVerticaleInterazione, ipm, mppmi, mppma, snmi, snma, se, st)
      Else
        ri.pm3_ver_sd_minmax(db, icas, ises, ipm, TipoVerificaPalo.GeoCedimentoVerticale, mppmi, 0, iimi, iimm, mppma, 0, iima, iill)
        dis_prop_mapcol_cerchio(db, dis, MappaColorata.CedimentoVerticaleTotale, ipm, mppmi, mppma, snmi, snma, se, st)
      End If
      '
    Next
    '
    ' disegna la legenda
    '
    If disleg Then
      ' The legend receives the same global range used for the circles, so legend colours match
      ' the drawing.
      If indced = 1 Then
        dis_prop_mapcol_legenda(db, dis, MappaColorata.CedimentoVerticalePaloIsolato, snmi, snma, cst)
      ElseIf indced = 2 Then
        dis_prop_mapcol_legenda(db, dis, MappaColorata.CedimentoVerticaleInterazione, snmi, snma, cst)
      Else
        dis_prop_mapcol_legenda(db, dis, MappaColorata.CedimentoVerticaleTotale, snmi, snma, cst)
      End If
    End If
    '
  End Sub
  '
  Friend Sub dis_prop_mapcol_fscappor(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal dis As ICadDisegno,
                                      ByVal icas As Integer, ByVal ises As Integer,
                                      ByVal disleg As Boolean, ByVal cst As Double)
    '
    ' disegna le mappe colorate dei fattori di sicurezza
    '
    If db.pm2_nro <= 0 Then Exit Sub
    If ri.pm2_snro <= 0 Then Exit Sub
    '
    ' prepara i livelli ed individua il minimo e massimo fattore di sicurezza
    '
    Dim ile As Integer = dis.Livelli.IndiceDi("MappeColoratePali")
    If (ile < 0) Then
      dis.Livelli.Crea("MappeColoratePali", False)
      dis.Livelli.StatoIntrappolabile("MappeColoratePali") = False
      dis.Livelli.StatoSelezionabile("MappeColoratePali") = False
      dis.Livelli.StatoLeggibile("MappeColoratePali") = False
      ile = dis.Livelli.Numero - 1
    End If
    '
    Dim imi As Integer = -1
    Dim ima As Integer = -1
    Dim iia As Integer = -1
    Dim iib As Integer = -1
    Dim ill As Integer = -1
    Dim imm As Integer = -1
    Dim snmi As Double = 0
    Dim snma As Double = 0
    '
    Dim ipm As Integer
    Dim iimi As Integer
    Dim iima As Integer
    Dim iill As Integer
    Dim iimm As Integer
    Dim iiap As Integer
    Dim iimp As Integer
    Dim mppmi As Double
    Dim mppma As Double
    '
    For ipm = 0 To db.pm2_nro - 1
      ' The outputs are reset on every pass, so a pile whose search fails leaves its indices at -1
      ' instead of keeping values from the previous pile.
      mppmi = 0 : iimi = -1 : iill = -1 : iimm = -1
      mppma = 0 : iima = -1 : iiap = -1 : iimp = -1
      ri.pm3_ver_fs_minmax(db, icas, ises, ipm, TipoVerificaPalo.GeoCapacitaPortante, mppmi, iimi, iill, iimm, mppma, iima, iiap, iimp)
      ' The first pile always sets the starting values because imi is still -1. After that snmi
      ' keeps the smallest mppmi seen, together with its pile and sub-indices.
      If imi < 0 OrElse mppmi < snmi Then
        snmi = mppmi : imi = ipm : iia = iill : ill = iimm
      End If
      ' Same pattern for the upper end: snma keeps the largest mppmi, which is compared here
      ' rather than mppma.
      If ima < 0 OrElse mppmi > snma Then
        snma = mppmi : ima = ipm : iib = iill : imm = iimm
      End If
      '
    Next
    '
    If imi < 0 Then Exit Sub
    If ima < 0 Then Exit Sub
    If iia < 0 Then Exit Sub
    If iib < 0 Then Exit Sub
    If ill < 0 Then Exit Sub
    If imm < 0 Then Exit Sub
    '
    ' prepara gli stili
    '
    Dim se As Integer = crea_sttr_mapcol_cerchi_(dis, "MappeColorate_Cerchi")
    Dim st As Integer = crea_stte_mapcol_cerchi_(dis, "MappeColorate_Cerchi", cst)
    '
    ' disegna le mappe colorate sui pali
    '
    dis.Livelli.Attiva(ile)
    Dim iimic As Integer
    Dim iimac As Integer
    Dim iialc As Integer
    Dim iibmc As Integer
    Dim supmc As Double
    Dim ilimc As Double
    For ipm = 0 To db.pm2_nro - 1
      '
      ri.pm3_ver_fs_minmax(db, icas, ises, ipm, TipoVerificaPalo.GeoCapacitaPortante, supmc, 0, iialc, iibmc, ilimc, 0, iimic, iimac)
      ' supmc is passed as both the pile minimum and the pile maximum, so dis_prop_mapcol_cerchio
      ' takes one of its single-value branches. For example, supmc = 2.5 satisfies vminp >= 0 and
      ' vmaxp > 0 and is coloured at 2.5 / snma towards ParColor 80.
      dis_prop_mapcol_cerchio(db, dis, MappaColorata.FsCapacitaPortante, ipm, supmc, supmc, snmi, snma, se, st)
      '
    Next
    '
    ' disegna la legenda
    '
    If disleg Then dis_prop_mapcol_legenda(db, dis, MappaColorata.FsCapacitaPortante, snmi, snma, cst)
    '
  End Sub
  '
  Private Sub dis_prop_mapcol_cerchio(ByVal db As DBPalificate, ByVal dis As ICadDisegno, ByVal tmc As MappaColorata,
                                      ByVal ipm As Integer, ByVal vminp As Double, ByVal vmaxp As Double, ByVal vmintot As Double, ByVal vmaxtot As Double,
                                      ByVal istr_ce As Integer, ByVal iste_ce As Integer)
    '
    ' disegna un palo della mappa colorata
    '
    Dim cp As G2dPunto = db.pm3_punto2d_(ipm)
    ' The symbol size is global parameter 135 times the pile's mean diameter, and the circle
    ' radius is half of it. The branches below choose the drawing: only negative values give a
    ' full circle in the negative colour, only positive values give a full circle in the positive
    ' colour, and anything else gives two half-circles. Both values being zero also falls into the
    ' half-circle case.
    Dim dp As Double = g_dp.ParGlo(0).ParDouble(135) * db.tp3_diametro_med_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), False)
    '
    ' draws the pali cerchio
    '
    If (vminp < 0.0# AndAlso vmaxp <= 0.0#) Then
      '
      ' only minimum is present
      '
      Dim co As Color = g_dp.ParGlo(0).ParColor(81)
      ' The ratio vminp / vmintot places the pile between the zero colour and the extreme colour:
      ' vminp = -50 with vmintot = -200 gives 0.25. Infinite inputs skip the blend and keep the
      ' pure extreme colour.
      If Not Double.IsInfinity(vminp) AndAlso Not Double.IsInfinity(vmintot) Then
        co = Col.ColoreMedio(g_dp.ParGlo(0).ParColor(79), g_dp.ParGlo(0).ParColor(81), vminp / vmintot)
      End If
      ' An alpha of 200 out of 255 leaves the filled circles slightly transparent.
      co = Col.AssegnaAlpha(co, 200)
      Dim pol As G2dPoligono = dis_prop_mapcol_poli_(cp, dp)
      dis.AggiungiPoligono(pol, String.Empty, co, istr_ce, 0)
      Dim t As String = dis_prop_mapcol_testo_(db, tmc, vminp)
      ' The label is anchored at the top of the circle (centre moved up by the radius) and aligned
      ' above and centred, so it sits just outside the symbol.
      dis.AggiungiTesto(cp.Traslato(0, 0.5 * dp), t, 0, G2d.Allineamento.SopraCentro, String.Empty, Color.Black, iste_ce)
      '
    ElseIf (vminp >= 0.0# AndAlso vmaxp > 0.0#) Then
      '
      ' only maximum is present
      '
      Dim co As Color = g_dp.ParGlo(0).ParColor(80)
      ' Mirror of the negative case: the ratio is vmaxp / vmaxtot, blending towards ParColor 80.
      If Not Double.IsInfinity(vmaxp) AndAlso Not Double.IsInfinity(vmaxtot) Then
        co = Col.ColoreMedio(g_dp.ParGlo(0).ParColor(79), g_dp.ParGlo(0).ParColor(80), vmaxp / vmaxtot)
      End If
      co = Col.AssegnaAlpha(co, 200)
      Dim pol As G2dPoligono = dis_prop_mapcol_poli_(cp, dp)
      dis.AggiungiPoligono(pol, String.Empty, co, istr_ce, 0)
      Dim t As String = dis_prop_mapcol_testo_(db, tmc, vmaxp)
      dis.AggiungiTesto(cp.Traslato(0, 0.5 * dp), t, 0, G2d.Allineamento.SopraCentro, String.Empty, Color.Black, iste_ce)
      '
    Else
      '
      ' both minimum and maximum value are present
      '
      '
      ' defines the left and right polygons
      '
      Dim pols As G2dPoligono = dis_prop_mapcol_poli_sx_(cp, dp)
      ' Both half-polygons share the circle's centre and radius, so together they fill the same
      ' footprint as the full circle.
      Dim pold As G2dPoligono = dis_prop_mapcol_poli_dx_(cp, dp)
      '
      ' draws the left and right semicircles
      '
      Dim co As Color = Color.Black
      ' The left half shows the minimum. When the minimum is not negative, it is drawn in the
      ' plain zero colour with stroke style 1 instead of the circle style, so that half reads as
      ' zero.
      If (vminp < 0.0#) Then
        co = g_dp.ParGlo(0).ParColor(81)
        If Not Double.IsInfinity(vminp) AndAlso Not Double.IsInfinity(vmintot) Then
          co = Col.ColoreMedio(g_dp.ParGlo(0).ParColor(79), g_dp.ParGlo(0).ParColor(81), vminp / vmintot)
        End If
        co = Col.AssegnaAlpha(co, 200)
        dis.AggiungiPoligono(pols, String.Empty, co, istr_ce, 0)
      Else
        co = g_dp.ParGlo(0).ParColor(79)
        dis.AggiungiPoligono(pols, String.Empty, co, 1, 0)
      End If
      ' title for the left semicircle
      Dim t As String = dis_prop_mapcol_testo_(db, tmc, vminp)
      ' Both labels use the same anchor at the top of the circle; the above-left and above-right
      ' alignments keep the minimum and maximum texts from overlapping.
      dis.AggiungiTesto(cp.Traslato(0, 0.5 * dp), t, 0, G2d.Allineamento.SopraSinistra, String.Empty, Color.Black, iste_ce)
      '
      ' The same for the right polygon
      '
      If (vmaxp > 0.0#) Then
        ' The right half shows the maximum and follows the same rules as the left half, with
        ' ParColor 80 and vmaxtot.
        co = g_dp.ParGlo(0).ParColor(80)
        If Not Double.IsInfinity(vmaxp) AndAlso Not Double.IsInfinity(vmaxtot) Then
          co = Col.ColoreMedio(g_dp.ParGlo(0).ParColor(79), g_dp.ParGlo(0).ParColor(80), vmaxp / vmaxtot)
        End If
        co = Col.AssegnaAlpha(co, 200)
        dis.AggiungiPoligono(pold, String.Empty, co, istr_ce, 0)
      Else
        co = g_dp.ParGlo(0).ParColor(79)
        dis.AggiungiPoligono(pold, String.Empty, co, 1, 0)
      End If
      '
      t = dis_prop_mapcol_testo_(db, tmc, vmaxp)
      dis.AggiungiTesto(cp.Traslato(0, 0.5 * dp), t, 0, G2d.Allineamento.SopraDestra, String.Empty, Color.Black, iste_ce)
      '
    End If
  End Sub
  ''' <summary>
  ''' Approximates the circle with a regular 16-sided polygon inscribed in the circle of radius 0.5
  ''' * dp.
  ''' </summary>
  Private Function dis_prop_mapcol_poli_(ByVal cp As G2dPunto, ByVal dp As Double) As G2dPoligono
    '
    ' definisce il poligono circolare di una mappa colorata
    '
    Dim poli_ As G2dPoligono = G2dPoligono.RegolareInscritto(16, cp, cp.Traslato(0.5 * dp, 0))
    '
    Return poli_
    '
  End Function
  ''' <summary>
  ''' Builds the left half-circle from ten vertices. Each pass places the current radius vector and
  ''' then turns it by PI / 9, so nine turns sweep exactly half a revolution from the top point to
  ''' the bottom point.
  ''' </summary>
  Private Function dis_prop_mapcol_poli_sx_(ByVal cp As G2dPunto, ByVal dp As Double) As G2dPoligono
    '
    ' definisce il poligono semicircolare sinistro di una mappa colorata
    '
    Dim vs As New G2dVettore(0, 0.5 * dp)
    Dim pols As New G2dPoligono(10)
    Dim i As Integer
    For i = 0 To pols.NumVertici - 1
      pols.Vertice(i) = cp + vs
      vs.Ruota(Math.PI / (pols.NumVertici - 1))
    Next
    '
    Return pols
    '
  End Function
  ''' <summary>
  ''' Same construction as the left half, but it starts from the bottom point, so the ten vertices
  ''' sweep the other half-revolution back to the top.
  ''' </summary>
  Private Function dis_prop_mapcol_poli_dx_(ByVal cp As G2dPunto, ByVal dp As Double) As G2dPoligono
    '
    ' definisce il poligono semicircolare destro di una mappa colorata
    '
    Dim vs As G2dVettore = New G2dVettore(0, -0.5 * dp)
    Dim pold As New G2dPoligono(10)
    Dim i As Integer
    For i = 0 To pold.NumVertici - 1
      pold.Vertice(i) = cp + vs
      vs.Ruota(Math.PI / (pold.NumVertici - 1))
    Next
    '
    Return pold
    '
  End Function
  Private Sub dis_prop_mapcol_legenda(ByVal db As DBPalificate, ByVal dis As ICadDisegno, ByVal tmc As MappaColorata,
                                      ByVal vmintot As Double, ByVal vmaxtot As Double, ByVal cst As Double)
    '
    ' disegna la legenda della mappa colorata
    '
    Dim nlege As Integer = Math.Max(8, g_dp.ParGlo(0).ParInteger(5))
    ' dieg is the row height, built from two global parameters and the scale cst; the row width
    ' lreg is a multiple of that height.
    Dim dieg As Double = g_dp.ParGlo(0).ParDouble(136) * g_dp.ParGlo(0).ParDouble(134) * cst
    Dim lreg As Double = g_dp.ParGlo(0).ParDouble(137) * dieg
    Dim se As Integer = crea_sttr_mapcol_legenda_(dis, "MappeColorate_Legenda")
    Dim st As Integer = crea_stte_mapcol_legenda_(dis, "MappeColorate_Legenda", cst)
    '
    ' definisce il punto di inserimento della mappa
    '
    Dim cp As G2dPunto
    ' The legend is placed beyond the combined extent of the piles and the eo vertices. Its column
    ' starts at the PMax corner and is moved half a row height along x so it clears the drawing.
    Dim dx As G2dRett = db.pm3_punti2d_ingombro_()
    Dim ivert As Integer
    For ivert = 0 To db.eo2_nver - 1
      dx.Includi(db.eo3_punto2d_(ivert, True))
    Next
    cp = dx.PMax
    cp.x += 0.5 * dieg
    '
    ' disegna l'asse verticale sul quale sono misurati i valori
    '
    dis_prop_mapcol_legenda_sfo(dis, cp, nlege, dieg, lreg, se)
    '
    ' disegna il titolo
    '
    Dim titp As String = dis_prop_mapcol_titolo_(db, tmc)
    If Not String.IsNullOrEmpty(titp) Then
      dis.AggiungiCasellaTesto(cp.Traslato(0, 0.1 * dieg), lreg, dieg, titp, 0, G2d.Allineamento.CentroSinistra,
                               Cad.MCAdattamento.Fisso, G2d.MarginiRett.Zero, String.Empty, Color.Black, st)
    End If
    '
    ' draws the values in the legend
    '
    Dim irie As Integer
    ' The rows follow the same sign cases as the circles, and each row lies 1.1 * dieg below the
    ' previous one. With nlege = 8 and only negative values, there is a zero row followed by rows
    ' at ratios 0.125, 0.25, ..., 1.0 times vmintot.
    If vmintot < 0.0# AndAlso vmaxtot <= 0.0# Then
      '
      ' if only the minimum is present
      '
      ' retino dello zero
      dis_prop_mapcol_legenda_riq(dis, tmc, cp, dieg, lreg, g_dp.ParGlo(0).ParColor(79), "0.0", st, se)
      cp.y -= 1.1 * dieg
      ' The loop runs from 1 so that the zero row drawn above is not repeated, and the last row
      ' reaches exactly vmintot.
      For irie = 1 To nlege
        Dim rag As Double = irie * 1.0# / nlege
        Dim co As Color = Col.ColoreMedio(g_dp.ParGlo(0).ParColor(79), g_dp.ParGlo(0).ParColor(81), rag)
        Dim t As String = dis_prop_mapcol_testo_(db, tmc, rag * vmintot)
        dis_prop_mapcol_legenda_riq(dis, tmc, cp, dieg, lreg, co, t, st, se)
        cp.y -= 1.1 * dieg
      Next irie
    ElseIf vmintot >= 0.0# AndAlso vmaxtot > 0.0# Then
      '
      ' if only the maximum is present
      '
      For irie = 0 To nlege - 1
        ' In the positive-only case the rows run from 1.0 down to 1/nlege times vmaxtot, and the
        ' zero row comes last, so larger values are always higher in the legend.
        Dim rag As Double = 1.0# - irie * 1.0# / nlege
        Dim co As Color = Col.ColoreMedio(g_dp.ParGlo(0).ParColor(79), g_dp.ParGlo(0).ParColor(80), rag)
        Dim t As String = dis_prop_mapcol_testo_(db, tmc, rag * vmaxtot)
        dis_prop_mapcol_legenda_riq(dis, tmc, cp, dieg, lreg, co, t, st, se)
        cp.y -= 1.1 * dieg
      Next irie
      '
      ' retino dello zero
      '
      dis_prop_mapcol_legenda_riq(dis, tmc, cp, dieg, lreg, g_dp.ParGlo(0).ParColor(79), "0.0", st, se)
      cp.y -= 1.1 * dieg
      '
    Else
      '
      ' if both the minimum and the maximum are present
      '
      For irie = 0 To nlege \ 2 - 1
        ' With both signs, each side gets nlege \ 2 rows. With nlege = 8 the rows are 1.0, 0.75,
        ' 0.5, 0.25 times vmaxtot, then zero, then 0.25 up to 1.0 times vmintot: 9 rows in all. An
        ' odd nlege loses one band to the integer division.
        Dim rag As Double = 1.0# - irie * 1.0# / (nlege \ 2)
        Dim co As Color = Col.ColoreMedio(g_dp.ParGlo(0).ParColor(79), g_dp.ParGlo(0).ParColor(80), rag)
        Dim t As String = dis_prop_mapcol_testo_(db, tmc, rag * vmaxtot)
        dis_prop_mapcol_legenda_riq(dis, tmc, cp, dieg, lreg, co, t, st, se)
        cp.y -= 1.1 * dieg
      Next irie
      '
      ' retino dello zero
      dis_prop_mapcol_legenda_riq(dis, tmc, cp, dieg, lreg, g_dp.ParGlo(0).ParColor(79), "0.0", st, se)
      cp.y -= 1.1 * dieg
      '
      For irie = 1 To nlege \ 2
        ' The negative half counts up from 1, so the most negative value ends up at the bottom of
        ' the column.
        Dim rag As Double = irie * 1.0# / (nlege \ 2)
        Dim co As Color = Col.ColoreMedio(g_dp.ParGlo(0).ParColor(79), g_dp.ParGlo(0).ParColor(81), rag)
        Dim t As String = dis_prop_mapcol_testo_(db, tmc, rag * vmintot)
        dis_prop_mapcol_legenda_riq(dis, tmc, cp, dieg, lreg, co, t, st, se)
        cp.y -= 1.1 * dieg
      Next irie
      '
    End If
    '
  End Sub
  ''' <summary>
  ''' Builds the legend title with its unit symbol. The settlement titles take their unit from the
  ''' data's settings for the vertical-settlement check, and the normal-force title uses the current
  ''' force unit.
  ''' </summary>
  Private Function dis_prop_mapcol_titolo_(ByVal db As DBPalificate, ByVal tmc As MappaColorata) As String
    Dim titp As String = String.Empty
    Select Case tmc
      Case MappaColorata.SforzoNormale
        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        opz.OpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ConvenzionaleSecondoTipo
        opz.OpzioniNumero.OrdinePredefinito = 2
        titp = "Sforzo Normale " & g_dp.UnitaMisura.TestoSimbolo(UMisConvenzioni.Tipologia.Forza, opz.OpzioniSimbolo)
      Case MappaColorata.CedimentoVerticalePaloIsolato
        Dim umind As Integer = db.no3_umisind_valori_(TipoVerificaPalo.GeoCedimentoVerticale)
        Dim umisg As UMisGrandezza = db.no3_umis_valori_(TipoVerificaPalo.GeoCedimentoVerticale)
        titp = "Ced. vert. isolato [" & umisg.Simbolo(umind) & "]"
      Case MappaColorata.CedimentoVerticaleInterazione
        Dim umind As Integer = db.no3_umisind_valori_(TipoVerificaPalo.GeoCedimentoVerticale)
        Dim umisg As UMisGrandezza = db.no3_umis_valori_(TipoVerificaPalo.GeoCedimentoVerticale)
        titp = "Ced. vert. interazione [" & umisg.Simbolo(umind) & "]"
      Case MappaColorata.CedimentoVerticaleTotale
        Dim umind As Integer = db.no3_umisind_valori_(TipoVerificaPalo.GeoCedimentoVerticale)
        Dim umisg As UMisGrandezza = db.no3_umis_valori_(TipoVerificaPalo.GeoCedimentoVerticale)
        titp = "Ced. vert. totale [" & umisg.Simbolo(umind) & "]"
      Case MappaColorata.FsCapacitaPortante
        ' The bearing-capacity ratio Rd/Sd has no unit, so the unit shown is [-].
        titp = "Cap. portante Rd/Sd [-]"
    End Select
    ' Any other map type returns an empty string, and dis_prop_mapcol_legenda then skips the title
    ' box.
    Return titp
  End Function
  '
End Module
