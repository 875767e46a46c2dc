' Draws, into a CAD drawing, the verification charts for one pile. For each verification type it
' can draw a safety-factor chart and a chart of acting and resisting values against z, with one
' curve per section. dis_prop_diag_veri_pm_ does the work in four steps: it prepares a layer,
' builds named styles through the crea_ helpers, gathers per-type data from the results, and
' stacks the charts one after another along the direction perpendicular to the pile axis.
' img_prop_diag_veri_pm_ renders those charts into a fresh drawing and returns a bitmap, and
' file_prop_diag_veri_pm_ writes that bitmap to disk as JPEG. Styles are looked up by name, so a
' drawing that already has them gets them reused and reconfigured rather than duplicated.
Imports System.Drawing
Imports OmniaIS
Imports OmniaIS.Cad
Partial Module Disegni
    ''' <summary>
    ''' Draws the charts for pile ipm into dis, shifted by vtr, and returns True only when at least
    ''' one chart was drawn. icas and ises select one load case and one section, and a negative
    ''' value selects all of them. disfs turns on the safety-factor charts, and dissd and disrd turn
    ''' on the acting and resisting curves. cst scales text heights and gaps, and csld scales the
    ''' chart line thickness.
    ''' </summary>
    Friend Function dis_prop_diag_veri_pm_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal stv() As TipoVerificaPalo, ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, ByVal dis As ICadDisegno, ByVal vtr As G2dVettore, ByVal disfs As Boolean, ByVal dissd As Boolean, ByVal disrd As Boolean, ByVal cst As Double, ByVal csld As Double) As Boolean
        ' With no verification types, nothing is drawn and the layer is left untouched.
        If stv.Length <= 0 Then Return False
        ' The layer is created once per drawing and hidden from snapping, selection and reading. A
        ' newly created layer is the last one, so its index is Numero - 1.
        Dim ilvp As Integer = dis.Livelli.IndiceDi("VerifichePalo")
        If ilvp < 0 Then
            dis.Livelli.Crea("VerifichePalo", False)
            dis.Livelli.StatoIntrappolabile("VerifichePalo") = False
            dis.Livelli.StatoSelezionabile("VerifichePalo") = False
            dis.Livelli.StatoLeggibile("VerifichePalo") = False
            ilvp = dis.Livelli.Numero - 1
        End If
        dis.Livelli.Attiva(ilvp)
        ' lartes is the pile length, and it becomes the length of every chart's X axis.
        Dim lartes As Double = db.tp3_lunghezza_str_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
        ' Chart height is a global fraction of the length, never below 1.0. For example, lartes
        ' 800 with a factor of 0.25 gives lrif 200, while lartes 2 with the same factor gives 0.5,
        ' which is raised to 1.0.
        Dim lrif As Double = Math.Max(lartes * g_dp.ParGlo(0).ParDouble(110), 1.0)
        ' lmaxtes is the mean of length and height (500 in the 800/200 example). It is the base
        ' for every text height and for the spacing between charts.
        Dim lmaxtes As Double = 0.5 * (lartes + lrif)
        Dim disx As Double, disy As Double
        ' p1 is the pile head at elevation eo2_zppo and p2 is the point at distance lartes along
        ' the axis at angle pm2_teta, both shifted by vtr.
        DBPalificate.tp3_punto_asse_2d(-lartes, db.pm2_teta(ipm), disx, disy)
        Dim p1 As New G2dPunto(0.0, db.eo2_zppo)
        p1 += vtr
        Dim p2 As New G2dPunto(0.0 + disx, db.eo2_zppo + disy)
        p2 += vtr
        ' vr is the unit direction of the pile axis and vp is its perpendicular; together they
        ' orient the X and Y axes of every chart.
        Dim vr As New G2dVettore(p1, p2)
        vr.Versore()
        Dim vp As G2dVettore = vr.Ruotato90a

        ' All styles are built before drawing, and each helper returns the style index that
        ' DisegnaGrafico expects. The three title-1 styles differ only by colour, so the title can
        ' show the verification outcome.
        Dim istr_veri_grafico As Integer = crea_sttr_veri_grafico_(dis, "Verifiche_Grafico", csld)
        Dim iste_veri_grafico As Integer = crea_stte_veri_grafico_(dis, "Verifiche_Grafico", lmaxtes, cst)
        Dim istr_veri_linea0 As Integer = crea_sttr_veri_linea0_(dis, "Verifiche_Linea0")
        Dim istr_veri_lineai As Integer = crea_sttr_veri_lineai_(dis, "Verifiche_LineaI")
        Dim iste_veri_titoli1ok As Integer = crea_stte_veri_titoli1_(dis, "Verifiche_Titoli1_ok", lmaxtes, cst, RisultatoVerificaPalo.Superata)
        Dim iste_veri_titoli1ko As Integer = crea_stte_veri_titoli1_(dis, "Verifiche_Titoli1_ko", lmaxtes, cst, RisultatoVerificaPalo.NonSuperata)
        Dim iste_veri_titoli1np As Integer = crea_stte_veri_titoli1_(dis, "Verifiche_Titoli1_np", lmaxtes, cst, RisultatoVerificaPalo.Nessuno)
        Dim iste_veri_titoli2 As Integer = crea_stte_veri_titoli2_(dis, "Verifiche_Titoli2", lmaxtes, cst)
        Dim iste_veri_titoli3 As Integer = crea_stte_veri_titoli3_(dis, "Verifiche_Titoli3", lmaxtes, cst)
        Dim istr_veri_sfondo As Integer = crea_sttr_veri_sfondo_(dis, "Verifiche_Sfondo")
        Dim istre_veri_sfondo As Integer = crea_stre_veri_sfondo_(dis, "Verifiche_Sfondo")

        ' prgz holds the z values that every series shares as its X data.
        Dim prgz() As Double = ri.tp3_lista_prg_z_(ri.pm2_itp(ipm), True)
        ' For each verification type there are parallel lists: each data array is paired with the
        ' index of the section it came from, which is used later for its ses.N label.
        Dim dfssez(stv.Length - 1) As List(Of Double())
        Dim lisestfssez(stv.Length - 1) As List(Of Integer)
        Dim dsdssez(stv.Length - 1) As List(Of Double())
        Dim lisestsdssez(stv.Length - 1) As List(Of Integer)
        Dim drdssez(stv.Length - 1) As List(Of Double())
        Dim lisestrdssez(stv.Length - 1) As List(Of Integer)
        For istp As Integer = 0 To stv.Length - 1
            dfssez(istp) = New List(Of Double())
            lisestfssez(istp) = New List(Of Integer)
            dsdssez(istp) = New List(Of Double())
            lisestsdssez(istp) = New List(Of Integer)
            drdssez(istp) = New List(Of Double())
            lisestrdssez(istp) = New List(Of Integer)
            ' A negative icas widens the case range to every case from 0 to cc2_nro - 1.
            Dim icas0 As Integer = icas
            Dim icas1 As Integer = icas
            If icas < 0 Then
                icas0 = 0
                icas1 = db.cc2_nro - 1
            End If
            For icas2 As Integer = icas0 To icas1
                ' A section index past the last section of this case skips the case. A negative
                ' ises always passes and then spans every section of the case.
                If ises <= db.cc2_nses(icas2) - 1 Then
                    Dim ises0 As Integer = ises
                    Dim ises1 As Integer = ises
                    If ises < 0 Then
                        ises0 = 0
                        ises1 = db.cc2_nses(icas2) - 1
                    End If
                    ' A negative index means this verification type has no results for this case
                    ' and pile, so it contributes nothing.
                    Dim ivre As Integer = ri.pm3_ver_ind_(icas2, ipm, stv(istp))
                    If ivre >= 0 Then
                        For ises2 As Integer = ises0 To ises1
                            Dim datifs() As Double = Nothing
                            ' A Nothing result only leaves this section out of the safety-factor
                            ' chart; the acting and resisting data are fetched independently.
                            datifs = ri.dv3_lista_fs_(icas2, ises2, ivre, ipm, VER_FS_MAX)
                            If datifs IsNot Nothing Then
                                dfssez(istp).Add(datifs)
                                lisestfssez(istp).Add(ises2)
                            End If
                            Dim datisd() As Double = ri.dv3_lista_sd_(icas2, ises2, ivre, ipm)
                            If datisd IsNot Nothing Then
                                dsdssez(istp).Add(datisd)
                                lisestsdssez(istp).Add(ises2)
                                Dim iuind As Integer = db.no3_umisind_valori_(stv(istp))
                                Dim umis As OmniaIS.UMisGrandezza = db.no3_umis_valori_(stv(istp))
                                Dim amis As OmniaIS.UMis.OpzTestoNumero = db.no3_umisopn_valori_(stv(istp))
                                ' Acting values are converted in place into the display unit of
                                ' this verification type; infinite entries are skipped and stay
                                ' infinite.
                                For iv As Integer = 0 To datisd.Length - 1
                                    If Not Double.IsInfinity(datisd(iv)) Then datisd(iv) = umis.ValoreUnita(datisd(iv), iuind, amis)
                                Next
                            End If
                            ' Resisting values get the same in-place unit conversion as the acting
                            ' ones.
                            Dim datird() As Double = ri.dv3_lista_rd_(icas2, ises2, ivre, ipm)
                            If datird IsNot Nothing Then
                                drdssez(istp).Add(datird)
                                lisestrdssez(istp).Add(ises2)
                                Dim iuind As Integer = db.no3_umisind_valori_(stv(istp))
                                Dim umis As OmniaIS.UMisGrandezza = db.no3_umis_valori_(stv(istp))
                                Dim amis As OmniaIS.UMis.OpzTestoNumero = db.no3_umisopn_valori_(stv(istp))
                                For iv As Integer = 0 To datird.Length - 1
                                    If Not Double.IsInfinity(datird(iv)) Then datird(iv) = umis.ValoreUnita(datird(iv), iuind, amis)
                                Next
                            End If
                        Next

                    End If
                End If
            Next
        Next
        ' presfs records whether a chart has already been drawn. It decides the gap before the
        ' next chart and is also the return value.
        Dim presfs As Boolean = False
        ' The X axis spans the whole pile length and the Y axis the chart height lrif. pinis is
        ' the origin of the next chart and moves only along vp.
        Dim vrif As G2dVettore = vr * lartes
        Dim vprif As G2dVettore = vp * lrif
        Dim pinis As G2dPunto = p1
        Dim sttr As New CadDisegniStandard.DatiGrafico
        For istp As Integer = 0 To stv.Length - 1
            ' The outcome is evaluated over the same case and section selection. It picks the
            ' green or red title style, and any other outcome keeps the black one.
            Dim riso As RisultatoVerificaPalo = ri.pm3_ver_ok_(db, icas, ises, ipm, stv(istp), RisultatoVerificaPalo.Nessuno)
            Dim isteseriez As Integer = iste_veri_titoli1np
            Select Case riso
                Case RisultatoVerificaPalo.NonSuperata : isteseriez = iste_veri_titoli1ko
                Case RisultatoVerificaPalo.Superata : isteseriez = iste_veri_titoli1ok
            End Select
            If disfs AndAlso dfssez(istp).Count > 0 Then
                Dim ssz(dfssez(istp).Count - 1) As CadDisegniStandard.DatiSerie
                For iss As Integer = 0 To dfssez(istp).Count - 1
                    ' Each series has prgz as X and one section's safety factors as Y, with
                    ' colours from global parameters 68 and 67 and a 1-based section label.
                    ssz(iss) = New CadDisegniStandard.DatiSerie(prgz, dfssez(istp)(iss), g_dp.ParGlo(0).ParColor(68), g_dp.ParGlo(0).ParColor(67), String.Format("ses.{0}", lisestfssez(istp)(iss) + 1), 2)
                Next

                ' Between charts, a gap of 2.4 times the title-2 text height is added. Dividing by
                ' vprif.Modulo makes the step exactly that length along vp.
                If presfs Then
                    pinis += vprif * (2.4 * g_dp.ParGlo(0).ParDouble(114) * lmaxtes * cst / vprif.Modulo)
                End If
                ' sttr is reused for every chart, so each property is set again here.
                With sttr
                    .Origine = pinis
                    .AsseX = vrif
                    .AsseY = vprif
                    .NumeroDecimaliX = 1
                    .ValoriIntermediX = True
                    .NumeroDecimaliY = 2
                    .ValoriIntermediY = True
                    ' Safety-factor charts enable ValoreMedioY with the value 1.0; the value
                    ' charts below disable it.
                    .UsaValoreMedioY = True
                    .ValoreMedioY = 1.0
                    .Titolo = String.Format("{0} - Fattore di sicurezza", db.no3_testo_esteso_tipo_(stv(istp)))
                    .TitoloX = "z[cm]"
                    .TitoloY = "fs[-]"
                End With
                CadDisegniStandard.DisegnaGrafico(sttr, ssz, {}, dis, istr_veri_grafico, iste_veri_grafico, 1, 1, isteseriez, iste_veri_titoli2, iste_veri_titoli3, istr_veri_linea0, istr_veri_lineai, istr_veri_sfondo, istre_veri_sfondo)
                presfs = True
                ' After drawing, the origin moves past the chart height and then by 1.2 times the
                ' title-1 text height. For example, with lmaxtes 500, cst 1 and parameter 116 at
                ' 0.02, the title height is 10 and the extra step is 12.
                pinis += vprif
                pinis += vprif * (1.2 * g_dp.ParGlo(0).ParDouble(116) * lmaxtes * cst / vprif.Modulo)
            End If
            ' Acting and resisting curves share one chart, which is drawn when at least one
            ' enabled kind has data.
            If (dissd AndAlso dsdssez(istp).Count > 0) OrElse (disrd AndAlso drdssez(istp).Count > 0) Then
                Dim liscurve As New List(Of CadDisegniStandard.DatiSerie)
                ' Acting curves use colour parameter 69 and resisting curves use parameter 70, so
                ' the two kinds are told apart by colour while the labels carry only the section
                ' number.
                If dissd AndAlso dsdssez(istp).Count > 0 Then
                    For iss As Integer = 0 To dsdssez(istp).Count - 1
                        liscurve.Add(New CadDisegniStandard.DatiSerie(prgz, dsdssez(istp)(iss), g_dp.ParGlo(0).ParColor(69), g_dp.ParGlo(0).ParColor(69), String.Format("ses.{0}", lisestsdssez(istp)(iss) + 1), 2))
                    Next
                End If
                If disrd AndAlso drdssez(istp).Count > 0 Then
                    For iss As Integer = 0 To drdssez(istp).Count - 1
                        liscurve.Add(New CadDisegniStandard.DatiSerie(prgz, drdssez(istp)(iss), g_dp.ParGlo(0).ParColor(70), g_dp.ParGlo(0).ParColor(70), String.Format("ses.{0}", lisestrdssez(istp)(iss) + 1), 2))
                    Next
                End If

                If presfs Then
                    pinis += vprif * (2.4 * g_dp.ParGlo(0).ParDouble(114) * lmaxtes * cst / vprif.Modulo)
                End If
                With sttr
                    .Origine = pinis
                    .AsseX = vrif
                    .AsseY = vprif
                    .NumeroDecimaliX = 1
                    .ValoriIntermediX = True
                    .NumeroDecimaliY = 2
                    .ValoriIntermediY = True
                    .UsaValoreMedioY = False
                    ' The title names which kinds are present; when only resisting curves were
                    ' gathered, the Else branch applies.
                    If dissd AndAlso dsdssez(istp).Count > 0 AndAlso disrd AndAlso drdssez(istp).Count > 0 Then
                        .Titolo = String.Format("{0} - Valore agente e resistente", db.no3_testo_esteso_tipo_(stv(istp)))
                    ElseIf dissd AndAlso dsdssez(istp).Count > 0 Then
                        .Titolo = String.Format("{0} - Valore agente", db.no3_testo_esteso_tipo_(stv(istp)))
                    Else
                        .Titolo = String.Format("{0} - Valore resistente", db.no3_testo_esteso_tipo_(stv(istp)))
                    End If
                    .TitoloX = "z[cm]"
                    ' The Y title joins the type's symbol with the symbol of the same unit used to
                    ' convert the values.
                    .TitoloY = String.Format("{0}[{1}]", db.no3_sigla_valori_(stv(istp)), db.no3_umis_valori_(stv(istp)).Simbolo(db.no3_umisind_valori_(stv(istp))))
                End With
                CadDisegniStandard.DisegnaGrafico(sttr, liscurve.ToArray, {}, dis, istr_veri_grafico, iste_veri_grafico, 1, 1, isteseriez, iste_veri_titoli2, iste_veri_titoli3, istr_veri_linea0, istr_veri_lineai, istr_veri_sfondo, istre_veri_sfondo)
                presfs = True
                pinis += vprif
                pinis += vprif * (1.2 * g_dp.ParGlo(0).ParDouble(116) * lmaxtes * cst / vprif.Modulo)
            End If
        Next
        ' The result is False when every selection was empty or every chart kind was disabled.
        Return presfs
    End Function

    ''' <summary>
    ''' Renders the charts into a new drawing with background colsf and no offset, then converts it
    ''' to a bitmap of pixel size dimpix. The Boolean from the drawing call is ignored, so a bitmap
    ''' is produced even when no chart was drawn.
    ''' </summary>
    Friend Function img_prop_diag_veri_pm_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal stv() As TipoVerificaPalo, ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, ByVal disfs As Boolean, ByVal dissd As Boolean, ByVal disrd As Boolean, ByVal cst As Double, ByVal csld As Double, ByVal dimpix As Integer, ByVal colsf As System.Drawing.Color) As System.Drawing.Bitmap
        Dim dis As New CadDisegno
        dis.ColoreSfondo = colsf
        dis_prop_diag_veri_pm_(db, ri, stv, ipm, icas, ises, dis, G2dVettore.Zero, disfs, dissd, disrd, cst, csld)
        Return Cad.ImmagineBitmap(dis, dimpix)
    End Function

    ''' <summary>
    ''' Saves the rendered charts to path nf as JPEG. The bitmap is disposed in Finally, so it is
    ''' released even when Save throws.
    ''' </summary>
    Friend Sub file_prop_diag_veri_pm_(ByVal nf As String, ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal stv() As TipoVerificaPalo, ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, ByVal disfs As Boolean, ByVal dissd As Boolean, ByVal disrd As Boolean, ByVal cst As Double, ByVal csld As Double, ByVal dimpix As Integer, ByVal colsf As System.Drawing.Color)
        Dim img As System.Drawing.Bitmap = img_prop_diag_veri_pm_(db, ri, stv, ipm, icas, ises, disfs, dissd, disrd, cst, csld, dimpix, colsf)
        Try
            img.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            img.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Every helper below follows the same rule: fetch the named style or create it, then overwrite
    ''' its settings, so a repeated call on the same drawing re-applies the current global
    ''' parameters. This one sets the chart line thickness from parameter 112 scaled by csld, with a
    ''' minimum of 0.001.
    ''' </summary>
    Private Function crea_sttr_veri_grafico_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal csld As Double) As Integer
        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If
        Dim spo As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(112) * csld), 0.001F)
        st.Tratto.Spessore = spo
        st.DimensioniStile = DimensioniStile.Assolute
        st.UsaRiempimento = False
        Return st.Indice
    End Function

    ''' <summary>
    ''' This is the base text style for the chart. Its height is parameter 113 times lrif (the
    ''' caller passes lmaxtes) times cst, with a minimum of 0.001.
    ''' </summary>
    Private Function crea_stte_veri_grafico_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double) As Integer
        Dim st As CadStileTesto = Nothing
        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If
        Dim dte As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(113) * lrif * cst), 0.001F)
        st.DimensioniStile = DimensioniStile.Assolute
        st.Testo.Altezza = dte
        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno
        st.RiempimentoTesto.Colore = Color.Black
        Return st.Indice
    End Function

    Private Function crea_sttr_veri_linea0_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If
        ' The thickness comes from parameter 112 but, unlike the chart line style, it is not
        ' scaled by csld.
        Dim spo As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(112)), 0.001F)
        st.Tratto.Spessore = spo
        ' Dashes are 5 thicknesses long with gaps of 2.5 thicknesses; for example, a thickness of
        ' 0.5 gives 2.5 and 1.25.
        st.Tratto.Tratteggio = New Single() {5 * spo, 2.5F * spo}
        st.DimensioniStile = DimensioniStile.Assolute
        st.UsaRiempimento = False
        Return st.Indice
    End Function

    Private Function crea_sttr_veri_lineai_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If
        ' This style uses the same dash pattern as the Linea0 style but takes its thickness from
        ' parameter 120.
        Dim spo As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(120)), 0.001F)
        st.Tratto.Spessore = spo
        st.Tratto.Tratteggio = New Single() {5 * spo, 2.5F * spo}
        st.DimensioniStile = DimensioniStile.Assolute
        st.UsaRiempimento = False
        Return st.Indice
    End Function

    ''' <summary>
    ''' The title-1 fill colour encodes rv: green for passed, red for failed, black otherwise. Its
    ''' height, parameter 116 times lrif times cst, is also the unit of the 1.2 gap after each
    ''' chart.
    ''' </summary>
    Private Function crea_stte_veri_titoli1_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double, ByVal rv As RisultatoVerificaPalo) As Integer
        Dim st As CadStileTesto = Nothing
        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If
        Dim dte As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(116) * lrif * cst), 0.001F)
        st.DimensioniStile = DimensioniStile.Assolute
        st.Testo.Altezza = dte
        ' Among these text styles, only this one switches text fill on explicitly.
        st.UsaRiempimentoTesto = True
        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno
        Select Case rv
            Case RisultatoVerificaPalo.Superata
                st.RiempimentoTesto.Colore = Color.Green
            Case RisultatoVerificaPalo.NonSuperata
                st.RiempimentoTesto.Colore = Color.Red
            Case Else
                st.RiempimentoTesto.Colore = Color.Black
        End Select
        Return st.Indice
    End Function

    Private Function crea_stte_veri_titoli2_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double) As Integer
        Dim st As CadStileTesto = Nothing
        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If
        ' The title-2 height comes from parameter 114, and the same product sets the 2.4 gap
        ' before each chart after the first.
        Dim dte As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(114) * lrif * cst), 0.001F)
        st.DimensioniStile = DimensioniStile.Assolute
        st.Testo.Altezza = dte
        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno
        st.RiempimentoTesto.Colore = Color.Black
        Return st.Indice
    End Function

    Private Function crea_stte_veri_titoli3_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal lrif As Double, ByVal cst As Double) As Integer
        Dim st As CadStileTesto = Nothing
        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If
        ' The title-3 height comes from parameter 115 times lrif times cst.
        Dim dte As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(115) * lrif * cst), 0.001F)
        st.DimensioniStile = DimensioniStile.Assolute
        st.Testo.Altezza = dte
        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno
        st.RiempimentoTesto.Colore = Color.Black
        Return st.Indice
    End Function

    Private Function crea_sttr_veri_sfondo_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If
        ' The background outline thickness comes from parameter 117, and the fill is solid with
        ' colour parameter 65.
        Dim spo As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(117)), 0.001F)
        st.Tratto.Spessore = spo
        st.DimensioniStile = DimensioniStile.Assolute
        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(65)
        Return st.Indice
    End Function

    Private Function crea_stre_veri_sfondo_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer
        Dim st As CadStileRetino = Nothing
        If Not dis.Stili.ContieneStileRetino(nomest) Then
            st = dis.Stili.AggiungiStileRetino(nomest, False)
        Else
            st = dis.Stili.StileRetino(nomest)
        End If
        st.DimensioniStile = DimensioniStile.Assolute
        st.UsaRiempimento = True
        ' The background hatch is a linear gradient at 90 degrees from white to colour parameter
        ' 66.
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Gradiente_Lineare
        st.Riempimento.GradLinAngolo = 90
        st.Riempimento.GradLinColore0 = Color.White
        st.Riempimento.GradLinColore1 = g_dp.ParGlo(0).ParColor(66)
        Return st.Indice
    End Function

End Module
