Imports OmniaIS.Cad
Imports OmniaIS

Partial Friend Module Disegni
#Region "Metodi Privati"
#Region "Armatura Palo"
#Region "Testata contesto"
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile quota se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile quota.</param>
  ''' <paramref name="cst">Insieme di parametri caratteristici dell'elemento.</paramref>
  Private Function crea_stqu_armaturapalo_quoteesplosibarre_tc_(dis As OmniaIS.ICadDisegno,
                                                                nomest As String, cst As Double) As Integer
    ' An existing style with this name is reused, but every property below is rewritten on each
    ' call. The style therefore always matches the current global settings, and earlier changes to
    ' it are overwritten. The index is returned whether the style was found or added.
    Dim sq As OmniaIS.CadStileQuota = Nothing
    If Not dis.Stili.ContieneStileQuota(nomest) = True Then
      sq = dis.Stili.AggiungiStileQuota(nomest, 1, "Arial", False)
    Else
      sq = dis.Stili.StileQuota(nomest)
    End If

    ' The clamp keeps the text height positive. A setting of zero or below, or a cst of zero,
    ' gives 0.001 instead. With setting 2.5 and cst 0.4 the height is 1.0. A NaN product passes
    ' through Math.Max unchanged, so the clamp does not cover it.
    Dim altezza_sq As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(38) * cst), 0.001F)
    With sq
      .DimensioniStile = Cad.DimensioniStile.Assolute
      ' Only the text is drawn, so this style sets no line or extension thickness or colour. The
      ' arrow size is still derived from the text height.
      .DisegnaSoloTesto = True
      .Testo.Altezza = altezza_sq
      .AdattaTesto = g_dp.ParGlo(0).ParBoolean(10)
      .RiempimentoTesto.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(26)
      ' This reads .Testo.Altezza, so it must stay after the height assignment in this With block.
      ' A height of 1.0 gives an arrow size of 0.2.
      .DimensioniPuntaFreccia = .Testo.Altezza * 0.2F
      .StilePuntaFreccia = OmniaIS.Cad.TipoPuntaFreccia.Quadrato
    End With

    Return sq.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_staffe_tc_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' Stirrups use thickness setting 39 and fill colour 30. The style is reused by name and fully
    ' rewritten each call.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    ' A thickness setting of zero or below becomes 0.001, so the stroke never has zero width.
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(39)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(30)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile quota se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile quota.</param>
  ''' <paramref name="cst">Insieme di parametri caratteristici dell'elemento.</paramref>
  Private Function crea_stqu_armaturapalo_quotecampistaffe_tc_(dis As OmniaIS.ICadDisegno,
                                                 nomest As String, cst As Double) As Integer
    ' The text height comes from setting 41 scaled by cst. Line and extension share thickness
    ' setting 40.
    Dim sq As OmniaIS.CadStileQuota = Nothing
    If Not dis.Stili.ContieneStileQuota(nomest) = True Then
      sq = dis.Stili.AggiungiStileQuota(nomest, 1, "Arial", False)
    Else
      sq = dis.Stili.StileQuota(nomest)
    End If

    ' With setting 3.0 and cst 0.5 the text height is 1.5. A zero result is raised to 0.001.
    Dim altezza_sq As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(41) * cst), 0.001F)
    Dim spess_sq As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(40)), 0.001F)
    With sq
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .Testo.Altezza = altezza_sq
      .AdattaTesto = g_dp.ParGlo(0).ParBoolean(12)
      .Linea.Spessore = spess_sq
      .Estensione.Spessore = spess_sq
      .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno
      .RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(28)
      .RiempimentoLinea.Tipo = CadDatiTinta.TipoRetino.Pieno
      ' Line and extension both use colour 27, and the text uses colour 28.
      .RiempimentoLinea.Colore = g_dp.ParGlo(0).ParColor(27)
      .RiempimentoEstensione.Tipo = CadDatiTinta.TipoRetino.Pieno
      .RiempimentoEstensione.Colore = g_dp.ParGlo(0).ParColor(27)
      ' This reads .Testo.Altezza, so it must follow the height assignment. A height of 2.5 gives
      ' an arrow size of 0.5 and, two lines below, a maximum extension length of 5.
      .DimensioniPuntaFreccia = .Testo.Altezza * 0.2F
      .StilePuntaFreccia = OmniaIS.Cad.TipoPuntaFreccia.Quadrato
      ' This is twice the text height. If the height assignment moved after this line, a reused
      ' style would be sized from its previous height.
      .LunghezzaMaxEstensione = 2 * .Testo.Altezza
    End With

    Return sq.Indice
  End Function
#End Region
#Region "Prospetto"
#Region "stile tratto"
#Region "Testata minimezzata"
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_palosezione_tc_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' The pile section outline uses thickness setting 60 and colour 35. It reads the same settings
    ' as crea_sttr_armaturapalo_palosezione_tm_, so the two give identical styles.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(60)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(35)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_barresezione1_tc_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' The first set of section bars uses thickness setting 61 and colour 36.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(61)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(36)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_barresezione2_tc_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' The second set of section bars uses thickness setting 62 and colour 37.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(62)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(37)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_staffesezione_tc_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' Section stirrups use thickness setting 63 and colour 38.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(63)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(38)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_esplosistaffesezione_tc_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' Exploded section stirrups use thickness setting 68 and colour 39.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(68)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(39)
    End With

    Return st.Indice
  End Function
#End Region
#End Region
#Region "stile testo"
#Region "Testata minimezzata"
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile testo se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile testo.</param>
  ''' <param name="cst">Insieme di parametri caratteristici dell'elemento.</param>
  Private Function crea_stte_armaturapalo_testisezione1_tc_(dis As OmniaIS.ICadDisegno,
                                                         nomest As String, cst As Double) As Integer
    ' This reads text height setting 69 and colour 40, the same as
    ' crea_stte_armaturapalo_testisezione1_tm_. For an equal cst both give identical styles.
    Dim ste As OmniaIS.CadStileTesto = Nothing
    If Not dis.Stili.ContieneStileTesto(nomest) = True Then
      ste = dis.Stili.AggiungiStileTesto(nomest, 1, "Arial", False)
    Else
      ste = dis.Stili.StileTesto(nomest)
    End If
    ' The height is setting 69 times cst, clamped to 0.001. For example, 2.0 times 0.25 gives 0.5.
    Dim altezza_ste As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(69) * cst), 0.001F)

    With ste
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .Testo.Altezza = altezza_ste
      .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno
      .RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(40)
    End With

    Return ste.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile testo se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile testo.</param>
  ''' <param name="cst">Insieme di parametri caratteristici dell'elemento.</param>
  Private Function crea_stte_armaturapalo_testisezione2_tc_(dis As OmniaIS.ICadDisegno,
                                                         nomest As String, cst As Double) As Integer
    ' This reads text height setting 70 and colour 41, the same as
    ' crea_stte_armaturapalo_testisezione2_tm_.
    Dim ste As OmniaIS.CadStileTesto = Nothing
    If Not dis.Stili.ContieneStileTesto(nomest) = True Then
      ste = dis.Stili.AggiungiStileTesto(nomest, 1, "Arial", False)
    Else
      ste = dis.Stili.StileTesto(nomest)
    End If
    ' The height is setting 70 times cst. A result of zero or below becomes 0.001.
    Dim altezza_ste As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(70) * cst), 0.001F)

    With ste
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .Testo.Altezza = altezza_ste
      .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno
      .RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(41)
    End With

    Return ste.Indice
  End Function
#End Region
#End Region
#Region "Pianta con Tratteggio Semplice"
#Region "stile tratto"
#Region "Palo"
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_palo_tm_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' The pile outline uses thickness setting 34 and colour 22, the same settings as
    ' crea_sttr_armaturapalo_palo_tv_.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(22)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile retino se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile retino.</param>
  Private Function crea_stre_armaturapalo_palo_tm_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' Hatch styles have no thickness or height, so nothing here is clamped. The fill type, pattern
    ' and pattern colour are rewritten on every call.
    Dim sr As OmniaIS.CadStileRetino = Nothing
    If Not dis.Stili.ContieneStileRetino(nomest) = True Then
      sr = dis.Stili.AggiungiStileRetino(nomest, False)
    Else
      sr = dis.Stili.StileRetino(nomest)
    End If
    With sr
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Motivo
      .Riempimento.MotivoStile = OmniaIS.CadDatiTinta.StileMotivo.Incrociati
      ' Pattern colour 22 is the fill colour of the pile outline styles, so the hatch and the
      ' outline share one colour.
      .Riempimento.MotivoColore = g_dp.ParGlo(0).ParColor(22)
    End With

    Return sr.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_palotratteggio_tm_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' Thickness 34 and colour 22 match the plain pile outline. Only the dash pattern differs.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      ' The pattern values are multiples of the clamped thickness, so the pattern scales with the
      ' line weight and no entry is zero. With thickness 0.4 the values are 2.0 and 1.0.
      .Tratto.Tratteggio = {5 * spess_st, 2.5F * spess_st}
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(22)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_assepalo_tm_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' The axis shares thickness setting 34 with the pile outline. It takes fill colour 31 instead
    ' of 22.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      ' This four-entry pattern is also proportional to the clamped thickness. With thickness 0.4
      ' the values are 2.0, 0.4, 0.8 and 0.4.
      .Tratto.Tratteggio = {5 * spess_st, spess_st,
                            2 * spess_st, spess_st}
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(31)
    End With

    Return st.Indice
  End Function
#End Region
#Region "Tubolare"
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_tubolare_tm_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' The tube outline uses thickness setting 36 and colour 29. Colour 29 is also the tube hatch
    ' pattern colour.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(36)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(29)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_tubolaretratteggio_tm_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(36)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      ' The pattern is built as in the pile dashed style, from tube thickness setting 36. With
      ' thickness 0.5 the values are 2.5 and 1.25.
      .Tratto.Tratteggio = {5 * spess_st, 2.5F * spess_st}
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(29)
    End With

    Return st.Indice
  End Function
#End Region
#End Region
#Region "stile retino"
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile retino se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile retino.</param>
  Private Function crea_stre_armaturapalo_tubolare_tm_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' The pattern colour is 29, the same as the tube outline. The pattern here is diagonal, while
    ' the pile hatch uses a crossed pattern.
    Dim sr As OmniaIS.CadStileRetino = Nothing
    If Not dis.Stili.ContieneStileRetino(nomest) = True Then
      sr = dis.Stili.AggiungiStileRetino(nomest, False)
    Else
      sr = dis.Stili.StileRetino(nomest)
    End If
    With sr
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Motivo
      .Riempimento.MotivoStile = OmniaIS.CadDatiTinta.StileMotivo.Diagonale
      .Riempimento.MotivoColore = g_dp.ParGlo(0).ParColor(29)
    End With

    Return sr.Indice
  End Function
#End Region
#Region "stile quota"
#Region "Palo"
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile quota se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile quota.</param>
  ''' <paramref name="cst">Insieme di parametri caratteristici dell'elemento.</paramref>
  Private Function crea_stqu_armaturapalo_quotepalo_tm_(dis As OmniaIS.ICadDisegno,
                                                 nomest As String, cst As Double) As Integer
    ' The text height is setting 35 times cst, the line and extension thickness is setting 42, and
    ' the text colour is 24.
    Dim sq As OmniaIS.CadStileQuota = Nothing
    If Not dis.Stili.ContieneStileQuota(nomest) = True Then
      sq = dis.Stili.AggiungiStileQuota(nomest, 1, "Arial", False)
    Else
      sq = dis.Stili.StileQuota(nomest)
    End If

    ' With setting 2.0 and cst 1.0 the height is 2.0. The thickness ignores cst.
    Dim altezza_sq As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(35) * cst), 0.001F)
    Dim spess_sq As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(42)), 0.001F)
    With sq
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .Testo.Altezza = altezza_sq
      .AdattaTesto = g_dp.ParGlo(0).ParBoolean(9)
      .Linea.Spessore = spess_sq
      .Estensione.Spessore = spess_sq
      .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno
      .RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(24)
      .RiempimentoLinea.Tipo = CadDatiTinta.TipoRetino.Pieno
      ' Line and extension share colour 23. This differs from text colour 24.
      .RiempimentoLinea.Colore = g_dp.ParGlo(0).ParColor(23)
      .RiempimentoEstensione.Tipo = CadDatiTinta.TipoRetino.Pieno
      .RiempimentoEstensione.Colore = g_dp.ParGlo(0).ParColor(23)
      ' This depends on the height set above. A height of 2.0 gives an arrow size of 0.4.
      .DimensioniPuntaFreccia = .Testo.Altezza * 0.2F
      .StilePuntaFreccia = OmniaIS.Cad.TipoPuntaFreccia.Quadrato
      ' The extension is capped at twice the text height, for example 4.0 for a height of 2.0. It
      ' has to stay after the height assignment.
      .LunghezzaMaxEstensione = 2 * .Testo.Altezza
    End With

    Return sq.Indice
  End Function
#End Region
#End Region
#End Region
#End Region
#End Region
#End Region
#Region "Metodi Friend"
#Region "Prospetto"
#Region "Testata minimezzata"
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile testo se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile testo.</param>
  ''' <param name="cst">Insieme di parametri caratteristici dell'elemento.</param>
  Private Function crea_stte_armaturapalo_testisezione1_tm_(dis As OmniaIS.ICadDisegno,
                                                         nomest As String, cst As Double) As Integer
    ' This reads the same settings, 69 and 40, as crea_stte_armaturapalo_testisezione1_tc_.
    Dim ste As OmniaIS.CadStileTesto = Nothing
    If Not dis.Stili.ContieneStileTesto(nomest) = True Then
      ste = dis.Stili.AggiungiStileTesto(nomest, 1, "Arial", False)
    Else
      ste = dis.Stili.StileTesto(nomest)
    End If
    Dim altezza_ste As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(69) * cst), 0.001F)

    With ste
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .Testo.Altezza = altezza_ste
      .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno
      .RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(40)
    End With

    Return ste.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile testo se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile testo.</param>
  ''' <param name="cst">Insieme di parametri caratteristici dell'elemento.</param>
  Private Function crea_stte_armaturapalo_testisezione2_tm_(dis As OmniaIS.ICadDisegno,
                                                         nomest As String, cst As Double) As Integer
    ' This reads the same settings, 70 and 41, as crea_stte_armaturapalo_testisezione2_tc_.
    Dim ste As OmniaIS.CadStileTesto = Nothing
    If Not dis.Stili.ContieneStileTesto(nomest) = True Then
      ste = dis.Stili.AggiungiStileTesto(nomest, 1, "Arial", False)
    Else
      ste = dis.Stili.StileTesto(nomest)
    End If
    ' The height is setting 70 times cst, clamped to 0.001.
    Dim altezza_ste As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(70) * cst), 0.001F)

    With ste
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .Testo.Altezza = altezza_ste
      .RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno
      .RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(41)
    End With

    Return ste.Indice
  End Function
#End Region
#End Region
#Region "Pianta con tratteggio semplice"
#Region "stile tratto"
#Region "Palo"
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_palosezione_tm_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' This uses thickness setting 60 and colour 35, the same as
    ' crea_sttr_armaturapalo_palosezione_tc_.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(60)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(35)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile retino se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile retino.</param>
  Private Function crea_stre_armaturapalo_palosezione_tm_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' The pattern colour comes from setting 22. The background colour is fixed in code.
    Dim sr As OmniaIS.CadStileRetino = Nothing
    If Not dis.Stili.ContieneStileRetino(nomest) = True Then
      sr = dis.Stili.AggiungiStileRetino(nomest, False)
    Else
      sr = dis.Stili.StileRetino(nomest)
    End If
    With sr
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Motivo_Trasparente
      .Riempimento.MotivoStile = OmniaIS.CadDatiTinta.StileMotivo.Croce
      .Riempimento.MotivoColore = g_dp.ParGlo(0).ParColor(22)
      ' The background colour is always WhiteSmoke and is not taken from the global settings.
      .Riempimento.Colore = Color.WhiteSmoke
    End With

    Return sr.Indice
  End Function
#End Region
#Region "Tubolare"
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_tubolaresezione_tm_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' This uses the tube settings 36 and 29, the same as crea_sttr_armaturapalo_tubolare_tm_.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(36)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(29)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile retino se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile retino.</param>
  Private Function crea_stre_armaturapalo_tubolaresezione_tm_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' The diagonal pattern uses colour 29, matching the tube outline.
    Dim sr As OmniaIS.CadStileRetino = Nothing
    If Not dis.Stili.ContieneStileRetino(nomest) = True Then
      sr = dis.Stili.AggiungiStileRetino(nomest, False)
    Else
      sr = dis.Stili.StileRetino(nomest)
    End If
    With sr
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Motivo_Trasparente
      .Riempimento.MotivoStile = OmniaIS.CadDatiTinta.StileMotivo.Diagonale
      .Riempimento.MotivoColore = g_dp.ParGlo(0).ParColor(29)
      ' The background is fixed to WhiteSmoke, as in the pile section hatch.
      .Riempimento.Colore = Color.WhiteSmoke
    End With

    Return sr.Indice
  End Function
#End Region
#End Region
#End Region
#Region "Pianta"
#Region "Palo"
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_palo_tv_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' This reads thickness setting 34 and colour 22, the same as crea_sttr_armaturapalo_palo_tm_.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(22)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile retino se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile retino.</param>
  Private Function crea_stre_armaturapalo_palo_tv_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' This uses a crossed pattern in colour 22, the same settings as
    ' crea_stre_armaturapalo_palo_tm_.
    Dim sr As OmniaIS.CadStileRetino = Nothing
    If Not dis.Stili.ContieneStileRetino(nomest) = True Then
      sr = dis.Stili.AggiungiStileRetino(nomest, False)
    Else
      sr = dis.Stili.StileRetino(nomest)
    End If
    With sr
      .DimensioniStile = Cad.DimensioniStile.Assolute
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Motivo
      .Riempimento.MotivoStile = OmniaIS.CadDatiTinta.StileMotivo.Incrociati
      .Riempimento.MotivoColore = g_dp.ParGlo(0).ParColor(22)
    End With

    Return sr.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_palotratteggio_tv_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' This uses thickness 34 and colour 22, with the dashed pattern also used by
    ' crea_sttr_armaturapalo_palotratteggio_tm_.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      ' The pattern is proportional to thickness setting 34. With thickness 0.4 the values are 2.0
      ' and 1.0.
      .Tratto.Tratteggio = {5 * spess_st, 2.5F * spess_st}
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(22)
    End With

    Return st.Indice
  End Function
  ''' <summary>
  ''' Impedisce la generazione di un nuovo stile tratto se ne esiste uno
  ''' con lo stesso nome.
  ''' </summary>
  ''' <param name="dis">Disegno cad in cui l'oggetto deve essere creato.</param>
  ''' <param name="nomest">Nome dello stile tratto.</param>
  Private Function crea_sttr_armaturapalo_assepalo_tv_(dis As OmniaIS.ICadDisegno, nomest As String) As Integer
    ' The axis uses thickness setting 34 and colour 31, the same as
    ' crea_sttr_armaturapalo_assepalo_tm_.
    Dim st As OmniaIS.CadStileTratto = Nothing
    If Not dis.Stili.ContieneStileTratto(nomest) = True Then
      st = dis.Stili.AggiungiStileTratto(nomest, 1, False)
    Else
      st = dis.Stili.StileTratto(nomest)
    End If
    ' A thickness setting of zero or below becomes 0.001. The dash pattern below is derived from
    ' that clamped value.
    Dim spess_st As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
    With st
      .Tratto.Spessore = spess_st
      .DimensioniStile = Cad.DimensioniStile.Assolute
      ' The pattern is the same four-entry pattern as the _tm_ axis style. With thickness 0.5 the
      ' values are 2.5, 0.5, 1.0 and 0.5.
      .Tratto.Tratteggio = {5 * spess_st, spess_st,
                            2 * spess_st, spess_st}
      .UsaRiempimento = True
      .Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
      .Riempimento.Colore = g_dp.ParGlo(0).ParColor(31)
    End With

    Return st.Indice
  End Function
#End Region
#End Region
#End Region
End Module
