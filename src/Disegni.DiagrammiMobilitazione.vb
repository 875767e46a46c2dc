' Draws two kinds of per-pile chart into a CAD drawing from the analysis results. The first is a
' mobilisation curve, load Qt against settlement s, with optional check markers. The second is a
' settlement-interaction curve, extra settlement against distance measured in steps of the mean
' pile diameter, with optional markers for the other piles. Each draw routine makes sure its own
' layer exists and is active, and creates or reuses named styles. It then lays one chart per load
' case that has data side by side, perpendicular to the pile, passing series and marker points to
' CadDisegniStandard.DisegnaGrafico. The img_ wrappers render into a fresh drawing and rasterise
' it, and the file_ wrappers save that bitmap as JPEG.
Imports OmniaIS
Partial Module Disegni
  '
  '-----------------------------------------------------------------------------------------------------------------------------
  '
  '
  Friend Function dis_prop_diag_cumo_pm_( _
    ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, _
    ByVal dis As ICadDisegno, ByVal vtr As OmniaIS.G2dVettore, ByVal dispt As Boolean, ByVal cst As Double, ByVal csld As Double) _
    As Boolean
    '
    If ri.pm2_itp(ipm) < 0 Then Return False
    '
    Dim disegnato As Boolean
    '
    ' check on layer
    ' ----------------------------------------------------------------------------------------------------------------------------
    Dim ilay As Integer = dis.Livelli.IndiceDi("MobilitazionePalo")
    ' The layer is created only the first time. Its index is then taken as Numero - 1, so the code
    ' relies on Crea appending the new layer at the end. The new layer is made non-snappable,
    ' non-selectable and not readable.
    If (ilay < 0) Then
      dis.Livelli.Crea("MobilitazionePalo", False)
      dis.Livelli.StatoIntrappolabile("MobilitazionePalo") = False
      dis.Livelli.StatoSelezionabile("MobilitazionePalo") = False
      dis.Livelli.StatoLeggibile("MobilitazionePalo") = False
      ilay = dis.Livelli.Numero - 1
    End If
    ' Activating the layer before any style or chart is created makes every entity drawn below
    ' land on it.
    dis.Livelli.Attiva(ilay)
    '
    ' dati
    ' ----------------------------------------------------------------------------------------------------------------------------
    Dim str_h As Double = db.tp3_lunghezza_str_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
    ' The chart height is 80% of the pile length. The width is that height divided by global
    ' parameter 91, but never below 1. lrd_lrif, their mean, is the reference length for text
    ' sizes and spacing. Example: str_h = 20 gives csl_loc = 16; if parameter 91 were 2, cs_loc =
    ' 8 and lrd_lrif = 12.
    Dim csl_loc As Double = 0.8 * str_h
    Dim cs_loc As Double = Math.Max(csl_loc / g_dp.ParGlo(0).ParDouble(91), 1.0#)
    Dim lrd_lrif As Double = 0.5 * (cs_loc + csl_loc)
    '
    ' estremi
    ' ----------------------------------------------------------------------------------------------------------------------------
    Dim delta_xx, delta_yy As Double
    ' delta_xx and delta_yy receive the offset of the point lying str_h back along the pile axis
    ' at inclination teta. pt1 sits at (0, eo2_zppo) and pt2 at that offset from it, both shifted
    ' by vtr.
    DBPalificate.tp3_punto_asse_2d(-str_h, db.pm2_teta(ipm), delta_xx, delta_yy)
    Dim pt1 As OmniaIS.G2dPunto = New OmniaIS.G2dPunto(0.0#, db.eo2_zppo)
    pt1 += vtr
    Dim pt2 As OmniaIS.G2dPunto = New OmniaIS.G2dPunto(0.0# + delta_xx, db.eo2_zppo + delta_yy)
    pt2 += vtr
    Dim vx_grafico, vy_grafico As G2dVettore
    ' vy_grafico is the unit vector along the pile between pt2 and pt1. vx_grafico is vy_grafico
    ' rotated, and it gives the direction in which successive charts are laid out.
    vy_grafico = New G2dVettore(pt2, pt1)
    vy_grafico.Versore()
    vx_grafico = vy_grafico.Ruotato270a

    '
    ' stili e livelli
    ' ----------------------------------------------------------------------------------------------------------------------------
    ' mobilitazione
    Dim istrotr_mgram As Integer = crea_sttr_cumo_grafico_(dis, "Mobilitazione_Grafico", csld)
    ' Styles are created or refreshed once, before the case loop, so every chart in this call
    ' shares the same style indices.
    Dim ststxt_mgram As Integer = crea_stte_cumo_grafico_(dis, "Mobilitazione_Grafico", lrd_lrif, cst)
    Dim istrotr_mlin0 As Integer = crea_sttr_cumo_linea0_(dis, "Mobilitazione_Linea0")
    Dim istrotr_mlini As Integer = crea_sttr_cumo_lineai_(dis, "Mobilitazione_LineaI")
    Dim ststxt_mtit1 As Integer = crea_stte_cumo_titoli1_(dis, "Mobilitazione_Titoli1", lrd_lrif, cst)
    Dim ststxt_mtit2 As Integer = crea_stte_cumo_titoli2_(dis, "Mobilitazione_Titoli2", lrd_lrif, cst)
    Dim ststxt_mtit3 As Integer = crea_stte_cumo_titoli3_(dis, "Mobilitazione_Titoli3", lrd_lrif, cst)
    Dim istrotr_msfondo As Integer = crea_sttr_cumo_sfondo_(dis, "Mobilitazione_Sfondo")
    Dim istrore_msfondo As Integer = crea_stre_cumo_sfondo_(dis, "Mobilitazione_Sfondo")
    '
    'icas range
    ' ----------------------------------------------------------------------------------------------------------------------------
    Dim icasi As Integer = icas
    ' A negative icas means every load case from 0 to cc2_nro - 1; otherwise only the given case
    ' is drawn. The loop below reuses the icas parameter as its counter.
    Dim icasf As Integer = icas
    If icas < 0 Then
      icasi = 0
      icasf = db.cc2_nro - 1
    End If
    '
    ' loop caso
    ' ----------------------------------------------------------------------------------------------------------------------------
    disegnato = False
    '
    Dim vs_loc As G2dVettore = vx_grafico * cs_loc
    Dim vz_loc As G2dVettore = vy_grafico * csl_loc
    ' The first origin is moved from pt2 along the pile by half the unused length, which centres
    ' the 0.8·str_h chart height on the pile. With str_h = 20, the move is 0.5·(20 - 16) = 2,
    ' leaving 2 free at each end.
    Dim pt0 As G2dPunto = pt2 + vy_grafico * 0.5 * (str_h - csl_loc)
    '
    For icas = icasi To icasf
      ' Cases whose abscissa list is empty, or whose ordinate list is Nothing or empty, produce no
      ' chart and do not move pt0.
      Dim lista_qt() As Double = ri.tp3_mob_lista_x_(icas, ri.pm2_itp(ipm))
      If lista_qt.Length > 0 Then
        '
        Dim lista_s() As Double = ri.tp3_mob_lista_y_(icas, ri.pm2_itp(ipm), 0.0001)
        '
        If Not (lista_s Is Nothing) AndAlso lista_s.Length > 0 Then
          '
          Dim datigrf As New CadDisegniStandard.DatiGrafico
          ' There is a single curve per case, labelled one-based as "cas.N", using global colour
          ' 63 for both of its colour arguments.
          Dim datiserie(0 To 0) As CadDisegniStandard.DatiSerie
          datiserie(0) = New CadDisegniStandard.DatiSerie( _
            lista_qt, lista_s, _
            g_dp.ParGlo(0).ParColor(63), g_dp.ParGlo(0).ParColor(63), _
            String.Format("cas.{0}", icas + 1), 3)
          '
          Dim npti As Integer = Math.Min(lista_qt.Length, lista_s.Length)
          ' Each curve point also gets a numbered dot labelled from 1. npti is the shorter of the
          ' two list lengths, so lists of different length never index past either end.
          Dim listap As New List(Of OmniaIS.CadDisegniStandard.DatiPallino)(npti)
          For ip As Integer = 0 To npti - 1
            listap.Add(New OmniaIS.CadDisegniStandard.DatiPallino( _
              lista_qt(ip), lista_s(ip), g_dp.ParGlo(0).ParColor(64), String.Format("{0}", ip + 1), False, False))
          Next ip
          ' Check markers are added only when dispt is set and ises does not exceed the last
          ' section of this case. A negative ises expands to all sections of the case.
          If dispt AndAlso ises <= db.cc2_nses(icas) - 1 Then
            Dim isesi, isesf As Integer
            isesi = ises : isesf = ises
            If ises < 0 Then
              isesi = 0
              isesf = db.cc2_nses(icas) - 1
            End If
            ' A negative index means this pile has no vertical-settlement check for the case, so
            ' no check markers are added.
            Dim icase As Integer = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.GeoCedimentoVerticale)
            If icase >= 0 Then
            '
            For ises2 As Integer = isesi To isesf
              Dim dv3 As Double = ri.pm3_ver_dv3_(icas, ises2, ipm, icase)
              Dim dv1 As Double = ri.pm3_ver_dv1_(icas, ises2, ipm, icase)
              ' When dv1 is finite, the marker goes at (dv1, dv3). It is green if the check
              ' passed, red if it failed, and light grey for any other outcome, including the
              ' Nessuno default.
              If Not Double.IsNaN(dv1) AndAlso Not Double.IsInfinity(dv1) Then
                Dim esito As RisultatoVerificaPalo = ri.pm3_ver_ok_(db, icas, ises2, ipm, TipoVerificaPalo.GeoCedimentoVerticale, RisultatoVerificaPalo.Nessuno)
                ' The label gives the one-based section, then dv1 to two decimals and dv3 with
                ' none. Example: section index 0, dv1 = 1.234 and dv3 = 56 give "1 (1.23|56)",
                ' with separators following the current culture.
                Dim stringa As String = String.Format("{0} ({1:N2}|{2:N0})", ises2 + 1, dv1, dv3)
                Dim col As Drawing.Color = Drawing.Color.LightGray
                If esito = RisultatoVerificaPalo.Superata Then
                  col = Drawing.Color.Green
                ElseIf esito = RisultatoVerificaPalo.NonSuperata Then
                  col = Drawing.Color.Red
                End If
                '
                listap.Add(New OmniaIS.CadDisegniStandard.DatiPallino( _
                  dv1, dv3, col, stringa, False, False))
              Else
                ' When dv1 is NaN or infinite, a red marker labelled only with the section number
                ' is pinned to a curve point. It goes on the last curve point if dv3 is positive,
                ' and on the first one otherwise.
                Dim stringa As String = String.Format("{0}", ises2 + 1)
                If dv3 > 0 Then
                  listap.Add(New OmniaIS.CadDisegniStandard.DatiPallino( _
                    lista_qt(npti - 1), lista_s(npti - 1), Drawing.Color.Red, stringa, False, False))
                Else
                  listap.Add(New OmniaIS.CadDisegniStandard.DatiPallino( _
                    lista_qt(0), lista_s(0), Drawing.Color.Red, stringa, False, False))
                End If
              End If
            Next ises2
            End If
          End If
          '
          pt0 += vs_loc * (2.4 * g_dp.ParGlo(0).ParDouble(96) * lrd_lrif * cst / vs_loc.Modulo)
          ' Just above, the origin was advanced by 2.4·parameter 96·lrd_lrif·cst in drawing units;
          ' dividing by Modulo turns vs_loc into a unit direction. Parameter 96 is also the factor
          ' used for the third-level title height, so the gap grows with that text.
          datigrf.Origine = pt0
          datigrf.AsseX = vs_loc : datigrf.AsseY = vz_loc
          datigrf.NumeroDecimaliX = 2 : datigrf.ValoriIntermediX = True
          datigrf.NumeroDecimaliY = 1 : datigrf.ValoriIntermediY = True
          ' The title shows the one-based case number followed by the short text for the case
          ' type.
          datigrf.Titolo = String.Format("Curva di mobilitazione (caso {0} {1})", icas + 1, db.cc3_testo_ristretto_tipo_(db.cc2_tipo(icas)))
          datigrf.TitoloX = "s[cm]"
          datigrf.TitoloY = "Qt[daN]"
          datigrf.PuntiNotevoli = False
          CadDisegniStandard.DisegnaGrafico( _
            datigrf, datiserie, listap.ToArray, _
            dis, istrotr_mgram, ststxt_mgram, 1, ststxt_mgram, ststxt_mtit1, ststxt_mtit2, ststxt_mtit3, istrotr_mlin0, istrotr_mlini, _
            istrotr_msfondo, istrore_msfondo)
          ' The flag becomes True as soon as one chart is drawn. If every case lacks data, the
          ' function returns False and the drawing is left with only the layer and styles.
          disegnato = True
          '
          pt0 += vs_loc
          ' After a chart, the origin moves by one full chart width plus a gap of half the leading
          ' one. Each further chart therefore starts 3.6·parameter 96·lrd_lrif·cst beyond the
          ' previous chart's end.
          pt0 += vs_loc * (1.2 * g_dp.ParGlo(0).ParDouble(96) * lrd_lrif * cst / vs_loc.Modulo)
        End If
      End If
    Next icas
    '
    Return disegnato
  End Function
  ''' <summary>
  ''' The chart is drawn into a new drawing with the requested background and a zero offset, then
  ''' rasterised at dimpix. The Boolean result is ignored, so a pile without data yields a bitmap
  ''' with no chart on it.
  ''' </summary>
  Friend Function img_prop_diag_cumo_pm_( _
      ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, _
      ByVal dispt As Boolean, ByVal cst As Double, ByVal csld As Double, _
      ByVal dimpix As Integer, ByVal colsf As Drawing.Color) _
      As System.Drawing.Bitmap
    '
    Dim newcad As New CadDisegno
    newcad.ColoreSfondo = colsf
    dis_prop_diag_cumo_pm_(db, ri, ipm, icas, ises, newcad, OmniaIS.G2dVettore.Zero, dispt, cst, csld)
    Dim immb As Drawing.Bitmap = OmniaIS.Cad.ImmagineBitmap(newcad, dimpix)
    Return immb
  End Function
  Friend Sub file_prop_diag_cumo_pm_( _
      ByVal nf As String, ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, _
      ByVal dispt As Boolean, ByVal cst As Double, ByVal csld As Double, _
      ByVal dimpix As Integer, ByVal colsf As Drawing.Color)
    '
    Dim immb As Drawing.Bitmap = img_prop_diag_cumo_pm_(db, ri, ipm, icas, ises, dispt, cst, csld, dimpix, colsf)
    ' Finally releases the bitmap even when Save fails; the exception still reaches the caller.
    Try
      immb.Save(nf, Drawing.Imaging.ImageFormat.Jpeg)
    Finally
      immb.Dispose()
    End Try
    '
  End Sub

  '-----------------------------------------------------------------------------------------------------------------------------
  Private Function crea_sttr_cumo_grafico_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal csld As Double) As Integer
    ' Like every style helper below, this looks the style up by name and creates it with
    ' placeholder values if it is absent. It then always overwrites the settings, so repeated
    ' calls refresh them from the global parameters and return the same index. Here the stroke is
    ' parameter 93 times csld, floored at 0.001.
    Dim newst As CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) Then
      newst = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
    Else
      newst = dis.Stili.StileTratto(nomest)
    End If
    Dim spes As Single = Math.Max( _
      CSng(g_dp.ParGlo(0).ParDouble(93) * csld), 0.001F)
    newst.Tratto.Spessore = spes
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.UsaRiempimento = False
    Return newst.Indice
  End Function
  ''' <summary>
  ''' The text height is parameter 94·lrif·cst, floored at 0.001, with solid black fill. Example: a
  ''' factor of 0.05 with lrif = 12 and cst = 1 gives a height of 0.6.
  ''' </summary>
  Private Function crea_stte_cumo_grafico_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double) As Integer
    Dim newst As CadStileTesto = Nothing
    If Not dis.Stili.ContieneStileTesto(nomest) Then
      newst = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
    Else
      newst = dis.Stili.StileTesto(nomest)
    End If
    Dim h As Single = Math.Max( _
      CSng(g_dp.ParGlo(0).ParDouble(94) * lrif * cst), 0.001F)
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.Testo.Altezza = h
    newst.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
    newst.RiempimentoTesto.Colore = Drawing.Color.Black
    Return newst.Indice
  End Function
  ''' <summary>
  ''' This dashed line is not scaled by csld, unlike the curve stroke. Its dash and gap are 5 and
  ''' 2.5 times the thickness, so a thickness of 0.2 gives the pattern {1.0, 0.5}.
  ''' </summary>
  Private Function crea_sttr_cumo_linea0_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
    Dim newst As CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) Then
      newst = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
    Else
      newst = dis.Stili.StileTratto(nomest)
    End If
    Dim spes As Single = Math.Max( _
      CSng(g_dp.ParGlo(0).ParDouble(93)), 0.001F)
    newst.Tratto.Spessore = spes
    newst.Tratto.Tratteggio = New Single() {5.0F * spes, 2.5F * spes}
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.UsaRiempimento = False
    Return newst.Indice
  End Function
  ''' <summary>
  ''' This has the same dashed pattern as linea0, but its thickness comes from parameter 121.
  ''' </summary>
  Private Function crea_sttr_cumo_lineai_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
    Dim newst As CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) Then
      newst = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
    Else
      newst = dis.Stili.StileTratto(nomest)
    End If
    Dim spes As Single = Math.Max( _
      CSng(g_dp.ParGlo(0).ParDouble(121)), 0.001F)
    newst.Tratto.Spessore = spes
    newst.Tratto.Tratteggio = New Single() {5.0F * spes, 2.5F * spes}
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.UsaRiempimento = False
    Return newst.Indice
  End Function
  ''' <summary>
  ''' The three title styles differ only in their height factor: parameter 97 here, then 95 and 96.
  ''' Each is multiplied by lrif·cst and floored at 0.001.
  ''' </summary>
  Private Function crea_stte_cumo_titoli1_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double) As Integer
    Dim newst As CadStileTesto = Nothing
    If Not dis.Stili.ContieneStileTesto(nomest) Then
      newst = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
    Else
      newst = dis.Stili.StileTesto(nomest)
    End If
    Dim h As Single = Math.Max( _
      CSng(g_dp.ParGlo(0).ParDouble(97) * lrif * cst), 0.001F)
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.Testo.Altezza = h
    newst.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
    newst.RiempimentoTesto.Colore = Drawing.Color.Black
    Return newst.Indice
  End Function
  Private Function crea_stte_cumo_titoli2_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double) As Integer
    Dim newst As CadStileTesto = Nothing
    If Not dis.Stili.ContieneStileTesto(nomest) Then
      newst = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
    Else
      newst = dis.Stili.StileTesto(nomest)
    End If
    Dim h As Single = Math.Max( _
      CSng(g_dp.ParGlo(0).ParDouble(95) * lrif * cst), 0.001F)
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.Testo.Altezza = h
    newst.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
    newst.RiempimentoTesto.Colore = Drawing.Color.Black
    Return newst.Indice
  End Function
  Private Function crea_stte_cumo_titoli3_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double) As Integer
    Dim newst As CadStileTesto = Nothing
    If Not dis.Stili.ContieneStileTesto(nomest) Then
      newst = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
    Else
      newst = dis.Stili.StileTesto(nomest)
    End If
    Dim h As Single = Math.Max( _
      CSng(g_dp.ParGlo(0).ParDouble(96) * lrif * cst), 0.001F)
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.Testo.Altezza = h
    newst.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
    newst.RiempimentoTesto.Colore = Drawing.Color.Black
    Return newst.Indice
  End Function
  ''' <summary>
  ''' The background outline thickness is parameter 98, with a solid fill in global colour 62's
  ''' neighbour, colour 61.
  ''' </summary>
  Private Function crea_sttr_cumo_sfondo_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
    Dim newst As CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) Then
      newst = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
    Else
      newst = dis.Stili.StileTratto(nomest)
    End If
    Dim spes As Single = Math.Max( _
      CSng(g_dp.ParGlo(0).ParDouble(98)), 0.001F)
    newst.Tratto.Spessore = spes
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.UsaRiempimento = True
    newst.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo
    newst.Riempimento.Colore = g_dp.ParGlo(0).ParColor(61)
    Return newst.Indice
  End Function
  ''' <summary>
  ''' The background hatch is a linear gradient at 90 degrees, running from white to global colour
  ''' 62.
  ''' </summary>
  Private Function crea_stre_cumo_sfondo_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
    Dim newst As CadStileRetino = Nothing
    If Not dis.Stili.ContieneStileRetino(nomest) Then
      newst = dis.Stili.AggiungiStileRetino(nomest, False)
    Else
      newst = dis.Stili.StileRetino(nomest)
    End If
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.UsaRiempimento = True
    newst.Riempimento.Tipo = CadDatiTinta.TipoRetino.Graduato_lineare
    newst.Riempimento.GradLinAngolo = 90.0F
    newst.Riempimento.GradLinColore0 = Drawing.Color.White
    newst.Riempimento.GradLinColore1 = g_dp.ParGlo(0).ParColor(62)
    Return newst.Indice
  End Function
  '
  '-----------------------------------------------------------------------------------------------------------------------------
  '
  '
  Friend Function dis_prop_diag_incv_pm_( _
    ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, _
    ByVal dis As ICadDisegno, ByVal vtr As OmniaIS.G2dVettore, ByVal dispt As Boolean, ByVal cst As Double, ByVal csld As Double) _
    As Boolean
    '
    If ri.pm2_itp(ipm) < 0 Then Return False
    '
    ' check on layer
    ' ----------------------------------------------------------------------------------------------------------------------------
    Dim ilay As Integer = dis.Livelli.IndiceDi("InterazioneCedimentoPalo")
    ' The interaction chart uses its own layer, set up and activated the same way as the
    ' mobilisation layer.
    If (ilay < 0) Then
      dis.Livelli.Crea("InterazioneCedimentoPalo", False)
      dis.Livelli.StatoIntrappolabile("InterazioneCedimentoPalo") = False
      dis.Livelli.StatoSelezionabile("InterazioneCedimentoPalo") = False
      dis.Livelli.StatoLeggibile("InterazioneCedimentoPalo") = False
      ilay = dis.Livelli.Numero - 1
    End If
    dis.Livelli.Attiva(ilay)
    '
    ' dati
    ' ----------------------------------------------------------------------------------------------------------------------------
    Dim str_h As Double = db.tp3_lunghezza_str_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
    Dim csl_loc As Double = 0.8 * str_h
    ' As before, the chart height is 0.8·str_h, but the width ratio comes from parameter 124.
    Dim cs_loc As Double = Math.Max(csl_loc / g_dp.ParGlo(0).ParDouble(124), 1.0#)
    Dim lrd_lrif As Double = 0.5 * (cs_loc + csl_loc)
    '
    ' estremi
    ' ----------------------------------------------------------------------------------------------------------------------------
    Dim delta_xx, delta_yy As Double
    DBPalificate.tp3_punto_asse_2d(-str_h, db.pm2_teta(ipm), delta_xx, delta_yy)
    Dim pt1 As OmniaIS.G2dPunto = New OmniaIS.G2dPunto(0.0#, db.eo2_zppo)
    pt1 += vtr
    Dim pt2 As OmniaIS.G2dPunto = New OmniaIS.G2dPunto(0.0# + delta_xx, db.eo2_zppo + delta_yy)
    pt2 += vtr
    Dim vx_grafico, vy_grafico As G2dVettore
    vy_grafico = New G2dVettore(pt2, pt1)
    vy_grafico.Versore()
    vx_grafico = vy_grafico.Ruotato270a

    '
    ' stili e livelli
    ' ----------------------------------------------------------------------------------------------------------------------------
    Dim istrotr_mgram As Integer = crea_sttr_incv_grafico_(dis, "InterazioneCedimento_Grafico", csld)
    Dim ststxt_mgram As Integer = crea_stte_incv_grafico_(dis, "InterazioneCedimento_Grafico", lrd_lrif, cst)
    Dim istrotr_mlin0 As Integer = crea_sttr_incv_linea0_(dis, "InterazioneCedimento_Linea0")
    Dim istrotr_mlini As Integer = crea_sttr_incv_lineai_(dis, "InterazioneCedimento_LineaI")
    Dim ststxt_mtit1 As Integer = crea_stte_incv_titoli1_(dis, "InterazioneCedimento_Titoli1", lrd_lrif, cst)
    Dim ststxt_mtit2 As Integer = crea_stte_incv_titoli2_(dis, "InterazioneCedimento_Titoli2", lrd_lrif, cst)
    Dim ststxt_mtit3 As Integer = crea_stte_incv_titoli3_(dis, "InterazioneCedimento_Titoli3", lrd_lrif, cst)
    Dim istrotr_msfondo As Integer = crea_sttr_incv_sfondo_(dis, "InterazioneCedimento_Sfondo")
    Dim istrore_msfondo As Integer = crea_stre_incv_sfondo_(dis, "InterazioneCedimento_Sfondo")
    '
    'icas range
    ' ----------------------------------------------------------------------------------------------------------------------------
    Dim icasi As Integer = icas
    Dim icasf As Integer = icas
    If icas < 0 Then
      icasi = 0
      icasf = db.cc2_nro - 1
    End If
    '
    ' loop caso
    ' ----------------------------------------------------------------------------------------------------------------------------
    Dim disegnato As Boolean = False
    '
    Dim vs_loc As G2dVettore = vx_grafico * cs_loc
    Dim vz_loc As G2dVettore = vy_grafico * csl_loc
    Dim pt0 As G2dPunto = pt2 + vy_grafico * 0.5 * (str_h - csl_loc)
    '
    Dim listad() As Double = dis_prop_diag_incv_pm_x_(db, ri, ipm)
    If Not (listad Is Nothing) AndAlso listad.Length > 0 Then
      '
      For icas = icasi To icasf
        '
        Dim isesi, isesf As Integer
        isesi = ises : isesf = ises
        ' A negative ises means every section of the current case; the count is read per case, so
        ' it may differ between cases.
        If ises < 0 Then
          isesi = 0
          isesf = db.cc2_nses(icas) - 1
        End If
        '
        Dim listas As New List(Of Double())
        Dim listases As New List(Of Integer)
        ' Only sections whose settlement list is not Nothing are kept, and listases remembers
        ' their section numbers for the labels. ymin collects the first ordinates and becomes the
        ' height of the other-pile markers.
        Dim ymin As Double = 0
        For ises2 As Integer = isesi To isesf
          Dim lista_s() As Double = dis_prop_diag_incv_pm_y_(db, ri, ipm, icas, ises2, 0.0001)
          If Not (lista_s Is Nothing) AndAlso lista_s.Length > 0 Then
            listas.Add(lista_s)
            listases.Add(ises2)
            If ymin = 0 Then
              ymin = lista_s(0)
            Else
              ymin = Math.Min(ymin, lista_s(0))
            End If
          End If
        Next ises2
        If listas.Count > 0 Then
          '
          Dim datigrf As New CadDisegniStandard.DatiGrafico
          ' There is one curve per kept section, labelled "ses.N" with colour 77. Because distance
          ' i is i·dmed, the zero-based dot labels "0D", "1D" and so on name that multiple of the
          ' diameter.
          Dim datiserie(0 To listas.Count - 1) As CadDisegniStandard.DatiSerie
          Dim listap As New List(Of OmniaIS.CadDisegniStandard.DatiPallino)(listas.Count * listad.Length)
          For iser As Integer = 0 To listas.Count - 1
            datiserie(iser) = New CadDisegniStandard.DatiSerie( _
              listad, listas(iser), _
              g_dp.ParGlo(0).ParColor(77), g_dp.ParGlo(0).ParColor(77), _
              String.Format("ses.{0}", listases(iser) + 1), 1)
            '
            Dim npti As Integer = Math.Min(listad.Length, listas(iser).Length)
            For ip As Integer = 0 To npti - 1
              listap.Add(New OmniaIS.CadDisegniStandard.DatiPallino( _
                listad(ip), listas(iser)(ip), g_dp.ParGlo(0).ParColor(78), String.Format("{0}D", ip), False, False))
            Next ip
          Next iser
          ' With dispt set and more than one pile, every other pile gets a red marker at x = its
          ' plan distance from this pile and y = ymin. The marker is labelled with that pile's
          ' sigla, and its last flag is True, unlike the other dots.
          If dispt Then
            If db.pm2_nro > 1 Then
              For ipm2 As Integer = 0 To db.pm2_nro - 1
                If ipm2 = ipm Then Continue For
                Dim dd As Double = OmniaIS.G2d.DistanzaPuntoPunto(db.pm3_punto2d_(ipm), db.pm3_punto2d_(ipm2))
                listap.Add(New OmniaIS.CadDisegniStandard.DatiPallino( _
                  dd, ymin, Drawing.Color.Red, db.pm3_sigla_punto_(ipm2), False, True))
              Next ipm2
            End If
          End If
          '
          pt0 += vs_loc * (2.4 * g_dp.ParGlo(0).ParDouble(130) * lrd_lrif * cst / vs_loc.Modulo)
          ' Spacing follows the same 2.4 before and 1 + 1.2 after rule as the mobilisation charts,
          ' scaled by parameter 130.
          datigrf.Origine = pt0
          datigrf.AsseX = vs_loc : datigrf.AsseY = vz_loc
          ' The x axis shows one decimal here, against two for the mobilisation chart.
          datigrf.NumeroDecimaliX = 1 : datigrf.ValoriIntermediX = True
          datigrf.NumeroDecimaliY = 1 : datigrf.ValoriIntermediY = True
          datigrf.Titolo = String.Format("Interazione cedimenti (caso {0} {1})", icas + 1, db.cc3_testo_ristretto_tipo_(db.cc2_tipo(icas)))
          datigrf.TitoloX = "d[cm]"
          datigrf.TitoloY = "s[mm]"
          datigrf.PuntiNotevoli = False
          CadDisegniStandard.DisegnaGrafico( _
            datigrf, datiserie, listap.ToArray, _
            dis, istrotr_mgram, ststxt_mgram, istrotr_mlin0, ststxt_mgram, ststxt_mtit1, ststxt_mtit2, ststxt_mtit3, istrotr_mlin0, istrotr_mlini, _
            istrotr_msfondo, istrore_msfondo)
          disegnato = True
          '
          pt0 += vs_loc
          pt0 += vs_loc * (1.2 * g_dp.ParGlo(0).ParDouble(130) * lrd_lrif * cst / vs_loc.Modulo)
        End If
      Next icas
    End If
    '
    Return disegnato
  End Function

  '
  Private Function dis_prop_diag_incv_pm_x_( _
      ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer) As Double()
    '
    Dim dmed As Double = db.tp3_diametro_med_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), False)
    ' There are nl = 1 + floor(parameter 133) points at 0, dmed, 2·dmed and so on. For example, a
    ' parameter of 5.7 with dmed = 0.6 gives 6 points, from 0 to 3.0. nl is 0 or less only when
    ' the parameter is below 0, which returns Nothing.
    Dim nl As Integer = 1 + CType(Math.Floor( _
      g_dp.ParGlo(0).ParDouble(133)), Integer)
    If nl <= 0 Then Return Nothing
    Dim prof(0 To nl - 1) As Double
    For il As Integer = 0 To nl - 1
      prof(il) = il * dmed
    Next il
    Return prof
    '
  End Function
  ''' <summary>
  ''' This builds its array with the same nl and step as the distance list, so the two line up index
  ''' by index.
  ''' </summary>
  Private Function dis_prop_diag_incv_pm_y_( _
      ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, _
      ByVal toll As Double) As Double()
    '
    Dim dmed As Double = db.tp3_diametro_med_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), False)
    Dim nl As Integer = 1 + CType(Math.Floor( _
      g_dp.ParGlo(0).ParDouble(133)), Integer)
    If nl <= 0 Then Return Nothing
    Dim cedi(0 To nl - 1) As Double
    Dim ZeroError As Boolean = True
    Dim cedp As Double
    Dim cedx As Double
    For il As Integer = 0 To nl - 1
      cedx = il * dmed
      ' Extra settlement is computed at each distance. Values within toll are forced to 0 and the
      ' others are multiplied by 10 before plotting, the axis being titled s[mm]. Example: with
      ' toll = 0.0001, a cedp of 0.00005 becomes 0 and 0.02 becomes 0.2.
      cedp = Calcoli.cedimento_aggiuntivo_(db, ri, ipm, icas, ises, cedx)
      If Math.Abs(cedp) <= toll Then
        cedi(il) = 0.0#
      Else
        cedi(il) = cedp * 10
        ZeroError = False
      End If
    Next il
    ' If every point fell within tolerance, the section returns Nothing and gets no curve.
    If ZeroError Then Return Nothing
    Return cedi
    '
  End Function

  Friend Function img_prop_diag_incv_pm_( _
        ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, _
        ByVal dispt As Boolean, ByVal cst As Double, ByVal csld As Double, _
        ByVal dimpix As Integer, ByVal colsf As Drawing.Color) _
        As System.Drawing.Bitmap
    '
    Dim newcad As New CadDisegno
    newcad.ColoreSfondo = colsf
    ' As with the mobilisation image, the drawing gets a zero offset and the Boolean result is not
    ' checked.
    dis_prop_diag_incv_pm_(db, ri, ipm, icas, ises, newcad, OmniaIS.G2dVettore.Zero, dispt, cst, csld)
    Dim immb As Drawing.Bitmap = OmniaIS.Cad.ImmagineBitmap(newcad, dimpix)
    Return immb
  End Function
  Friend Sub file_prop_diag_incv_pm_( _
      ByVal nf As String, ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, _
      ByVal dispt As Boolean, ByVal cst As Double, ByVal csld As Double, _
      ByVal dimpix As Integer, ByVal colsf As Drawing.Color)
    '
    Dim immb As Drawing.Bitmap = img_prop_diag_incv_pm_(db, ri, ipm, icas, ises, dispt, cst, csld, dimpix, colsf)
    ' The bitmap is disposed even if saving the JPEG throws.
    Try
      immb.Save(nf, Drawing.Imaging.ImageFormat.Jpeg)
    Finally
      immb.Dispose()
    End Try
    '
  End Sub

  ''' <summary>
  ''' The interaction curve's stroke is parameter 126 times csld, floored at 0.001.
  ''' </summary>
  Private Function crea_sttr_incv_grafico_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal csld As Double) As Integer
    Dim newst As CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) Then
      newst = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
    Else
      newst = dis.Stili.StileTratto(nomest)
    End If
    Dim spes As Single = Math.Max( _
      CSng(g_dp.ParGlo(0).ParDouble(126) * csld), 0.001F)
    newst.Tratto.Spessore = spes
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.UsaRiempimento = False
    Return newst.Indice
  End Function
  ''' <summary>
  ''' The label text height is parameter 128·lrif·cst, floored at 0.001.
  ''' </summary>
  Private Function crea_stte_incv_grafico_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double) As Integer
    Dim newst As CadStileTesto = Nothing
    If Not dis.Stili.ContieneStileTesto(nomest) Then
      newst = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
    Else
      newst = dis.Stili.StileTesto(nomest)
    End If
    Dim h As Single = Math.Max( _
      CSng(g_dp.ParGlo(0).ParDouble(128) * lrif * cst), 0.001F)
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.Testo.Altezza = h
    newst.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Continuo
    newst.RiempimentoTesto.Colore = Drawing.Color.Black
    Return newst.Indice
  End Function
  ''' <summary>
  ''' This uses the same unscaled parameter 126 thickness as the curve, dashed at 5 and 2.5 times
  ''' that thickness.
  ''' </summary>
  Private Function crea_sttr_incv_linea0_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
    Dim newst As CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) Then
      newst = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
    Else
      newst = dis.Stili.StileTratto(nomest)
    End If
    Dim spes As Single = Math.Max( _
      CSng(g_dp.ParGlo(0).ParDouble(126)), 0.001F)
    newst.Tratto.Spessore = spes
    newst.Tratto.Tratteggio = New Single() {5.0F * spes, 2.5F * spes}
    newst.DimensioniStile = Cad.DimensioniStile.Grafico
    newst.UsaRiempimento = False
    Return newst.Indice
  End Function
  '
  '----------------------------------------------------------------------------------------------------------------------------
  '
End Module
