' Draws temporary highlight markers and a detail view into CAD controls, turns the checked nodes
' of an options tree into a drawing-options object, runs the calculation inside a modal progress
' window, and handles the project commands. The drawing methods share the c_cad and c_cad_det
' controls and the g_db, g_ri and g_dp globals. Each highlight method clears its own named layer
' before drawing, so a new call replaces the previous marker. The project commands follow one
' order: close any pending command in c_cmd_coda, call the matching g_dp routine, then refresh the
' title, controls and drawings. During that refresh m_DisattivaEvento is True, so a handler in
' this group that is re-entered exits at once.
Imports OmniaIS
Imports OmniaIS.Cad

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "controllo: disegno in cad"

    ''' <summary>
    ''' Draws the polygon from g_db.eo3_poligono2d_ and a circle at vertex iver on layer
    ''' "TemporaneoEntitaOscura". Styles are created on first use and found by name later. When sd
    ''' is True, drawing in c_cad is suspended for the call and resumed on both exit paths.
    ''' </summary>
    Private Sub CtrDisegnaCadAggiungiEntita(ByVal iver As Integer,
                                            ByVal sd As Boolean)
        If sd Then c_cad.CadSospendiDisegno = True
        'devo spostarmi al livello temporaneo e cancellare l'eventuale disegno
        c_cad.CadLivelli.Attiva("TemporaneoEntitaOscura")
        ' Clearing comes before the range check, so an out-of-range iver such as -1 still empties
        ' the layer and removes the previous highlight.
        c_cad.CadSvuotaLivelloAttivo()

        ' Valid indices run from 0 to eo2_nver - 1. When eo2_nver is 0, every index takes this
        ' exit.
        If iver < 0 OrElse iver >= g_db.eo2_nver Then
            If sd Then c_cad.CadSospendiDisegno = False
            Exit Sub
        End If

        ' The style is built only once, with width ParDouble(5) and a solid fill of ParColor(10).
        ' Later calls just activate it by name, so later changes to those parameters do not reach
        ' a style that already exists.
        If Not c_cad.CadStili.ContieneStileTratto("SelezioneTemporaneaEntitaOscura") Then
            Dim st As CadStileTratto
            st = c_cad.CadStili.AggiungiStileTratto("SelezioneTemporaneaEntitaOscura", CSng(g_dp.ParGlo(0).ParDouble(5)), True)
            st.DimensioniStile = DimensioniStile.Ingombro
            st.UsaRiempimento = True
            st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(10)
        Else
            c_cad.CadStili.AttivaStileTratto("SelezioneTemporaneaEntitaOscura")
        End If
        c_cad.CadStili.AttivaStileRetino(1)
        Dim poligono As G2dPoligono
        poligono = g_db.eo3_poligono2d_(False)
        c_cad.CadAggiungiPoligono(poligono, String.Empty, Color.Black)
        c_cad.CadStili.AttivaStileTratto(1)

        If Not c_cad.CadStili.ContieneStileRetino("SelezioneTemporaneaEntitaOscura") Then
            Dim st As CadStileRetino
            st = c_cad.CadStili.AggiungiStileRetino("SelezioneTemporaneaEntitaOscura", True)
            st.DimensioniStile = DimensioniStile.Ingombro
            st.UsaRiempimento = True
            st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(10)
        Else
            c_cad.CadStili.AttivaStileRetino("SelezioneTemporaneaEntitaOscura")
        End If
        ' The circle is centred on vertex iver, and its radius is ParDouble(6).
        c_cad.CadAggiungiCerchio(g_db.eo3_punto2d_(iver, False), g_dp.ParGlo(0).ParDouble(6), String.Empty, Color.Black)

        If sd Then c_cad.CadSospendiDisegno = False
    End Sub

    ''' <summary>
    ''' Draws an X marker on layer "TemporaneoPuntiSoll" at point ipas, rotated by eo2_rpas. It uses
    ''' the same clear, range-check and suspend pattern as CtrDisegnaCadAggiungiEntita.
    ''' </summary>
    Private Sub CtrDisegnaCadAggiungiPuntoSoll(ByVal ipas As Integer,
                                               ByVal sd As Boolean)
        If sd Then c_cad.CadSospendiDisegno = True
        'devo spostarmi al livello temporaneo e cancellare l'eventuale disegno
        c_cad.CadLivelli.Attiva("TemporaneoPuntiSoll")
        c_cad.CadSvuotaLivelloAttivo()

        If ipas < 0 OrElse ipas >= g_db.eo2_npas Then
            If sd Then c_cad.CadSospendiDisegno = False
            Exit Sub
        End If

        c_cad.CadStili.AttivaStileRetino(1)

        If Not c_cad.CadStili.ContieneStileTratto("SelezioneTemporaneaPuntiSoll") Then
            Dim st As CadStileTratto
            ' The width argument is 0 here. The visible thickness comes from Tratto.Spessore,
            ' which is set from ParDouble(21).
            st = c_cad.CadStili.AggiungiStileTratto("SelezioneTemporaneaPuntiSoll", 0, True)
            st.DimensioniStile = DimensioniStile.Ingombro
            st.Tratto.Spessore = g_dp.ParGlo(0).ParDouble(21)
            st.UsaRiempimento = True
            st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(10)
        Else
            c_cad.CadStili.AttivaStileTratto("SelezioneTemporaneaPuntiSoll")
        End If
        ' d is half of ParDouble(7), so each arm spans 2d on both axes. For example, ParDouble(7)
        ' = 1 gives d = 0.5, and s1 runs from (x-0.5, y+0.5) to (x+0.5, y-0.5).
        Dim d As Double = 0.5 * g_dp.ParGlo(0).ParDouble(7)
        Dim p As G2dPunto
        Dim s1, s2 As G2dSegmento
        p = g_db.eo3_punto2d_puntosoll_(ipas)
        s1 = New G2dSegmento(p.x - d, p.y + d, p.x + d, p.y - d)
        ' eo2_rpas is in degrees and is converted to radians. Rotation is about p, so the centre
        ' stays put; a 45° value turns the X into a plus. Values of 0 and 360 skip rotation
        ' because they leave the segment unchanged.
        If g_db.eo2_rpas(ipas) <> 0.0# AndAlso g_db.eo2_rpas(ipas) <> 360.0# Then
            s1.Ruota(g_db.eo2_rpas(ipas) * Math.PI / 180.0#, p.x, p.y)
        End If
        s2 = New G2dSegmento(p.x - d, p.y - d, p.x + d, p.y + d)
        If g_db.eo2_rpas(ipas) <> 0.0# AndAlso g_db.eo2_rpas(ipas) <> 360.0# Then
            s2.Ruota(g_db.eo2_rpas(ipas) * Math.PI / 180.0#, p.x, p.y)
        End If
        c_cad.CadAggiungiSegmento(s1.p0, s1.p1, String.Empty, Color.Black)
        c_cad.CadAggiungiSegmento(s2.p0, s2.p1, String.Empty, Color.Black)

        If sd Then c_cad.CadSospendiDisegno = False
    End Sub

    ''' <summary>
    ''' When the CAD tab is selected, rebuilds c_cad_det for the row selected in c_pma. When the
    ''' report tab is selected, builds a verification table into c_web_det instead. ott requests
    ''' view optimisation, and only in the CAD branch.
    ''' </summary>
    Private Sub CtrDisegnaCadDet(ByVal ott As Boolean)
        If c_tab1.SelectedTab Is c_tab1_cad Then
            c_cad_det.CadSospendiDisegno = True
            ' Every layer and style is cleared, so each drawing routine below must recreate
            ' whatever styles it needs on every redraw.
            c_cad_det.CadSvuotaLivelliEStili()

            Dim iopz As OpzDisegno
            iopz = CtrOpzDisegno()

            ' A negative ipm means no row is selected. The view is then left empty, but the trap,
            ' optimise and resume steps still run.
            Dim ipm As Integer = c_pma.GriSelRig
            If ipm >= 0 Then
                Dim l, tr, lp As Double
                Dim xt0, xt1 As Double
                Dim dtrpl As Boolean
                c_cad_det.CadLivelli.Attiva("DettaglioPalo")
                If iopz.PuntiMaglia Then
                    Disegni.dis_dettaglio_puntomaglia(g_db, g_ri, ipm, c_cad_det, True, iopz.PuntiMagliaPalo, iopz.PuntiMagliaTerreno, iopz.PuntiMagliaIndice, iopz.PuntiMagliaNome, iopz.PuntiMagliaNodoDol3d, iopz.PuntiMagliaInfo, iopz.IndiceCaso, iopz.IndiceSestetto, iopz.CoefficienteScalaTesti)
                End If
                ' l is the pile length for this row. It is the step used both to separate diagrams
                ' and to compute the gaps between them.
                l = g_db.tp3_lunghezza_str_(g_db.pm2_tpa(ipm), g_db.pm2_ipa(ipm))
                ' d is the stacking direction: (0,-1) rotated by pm2_teta degrees. With pm2_teta =
                ' 0, the diagrams stack downward.
                Dim d As New G2dVettore(0.0#, -1.0#)
                d.Ruota(g_db.pm2_teta(ipm) * Math.PI / 180.0#)
                Dim p As G2dVettore = G2dVettore.Zero
                ' dtrpl starts True, so the first diagram drawn by the geotecnica, sollecitazioni
                ' or verifiche blocks starts at p without a gap. Each later one adds a gap first.
                ' The mobilitazione and interazione blocks only clear the flag and never add a
                ' gap.
                dtrpl = True
                If iopz.PuntiMaglia Then
                    ' Terreno takes precedence over Palo when both are checked. p is shifted
                    ' sideways by 2.5 × ParDouble(30) × text scale plus half a width. For example,
                    ' with xt1 = -0.3, xt0 = 0.3 and ParDouble(28) = 1: tr = 2 + 0.6 = 2.6, so p.u
                    ' grows by a further 1.3.
                    If iopz.PuntiMagliaTerreno Then
                        p.u += 2.5 * g_dp.ParGlo(0).ParDouble(30) * iopz.CoefficienteScalaTesti
                        ' tp3_estremi_x writes the horizontal extremes into xt1 and xt0. Their
                        ' difference, xt0 - xt1, is the width used for the offset.
                        g_db.tp3_estremi_x(g_db.pm2_tpa(ipm), g_db.pm2_ipa(ipm), 0.0#, g_db.pm2_teta(ipm), xt1, xt0)
                        Dim ft As Double = 0.5 * (xt1 + xt0)
                        tr = 2 * g_dp.ParGlo(0).ParDouble(28) + (xt0 - xt1)
                        p.u += 0.5 * tr
                    ElseIf iopz.PuntiMagliaPalo Then
                        p.u += 2.5 * g_dp.ParGlo(0).ParDouble(30) * iopz.CoefficienteScalaTesti
                        g_db.tp3_estremi_x(g_db.pm2_tpa(ipm), g_db.pm2_ipa(ipm), 0.0#, g_db.pm2_teta(ipm), xt1, xt0)
                        Dim fp As Double = 0.5 * (xt1 + xt0)
                        lp = xt0 - xt1
                        p.u += 0.5 * lp
                    End If
                End If
                ' The proof diagram is drawn at p after the sideways shift, so it sits beside the
                ' mesh-point drawing.
                If iopz.PuntiMagliaProve Then
                    dis_prop_provepen_pm_(g_db, ipm, c_cad_det, True, p, iopz.CoefficienteScalaTesti)
                End If

                ' Reinforcement is always drawn at the origin, whatever p is. Pile types not
                ' listed in the Select draw nothing.
                If iopz.Armature Then
                    Select Case g_db.pm2_tpa(ipm)
                        Case TipoPalo.PaloCircolareCA
                            dis_prop_armatura_tc(g_db, g_db.pm2_ipa(ipm), c_cad_det, G2dVettore.Zero, iopz.CoefficienteScalaTesti, iopz.ArmatureEsplosi)
                        Case TipoPalo.PaloViteAcciaio
                            dis_prop_armatura_tv(g_db, g_db.pm2_ipa(ipm), c_cad_det, G2dVettore.Zero, iopz.CoefficienteScalaTesti, iopz.ArmatureEsplosi)
                        Case TipoPalo.Micropalo
                            dis_prop_armatura_tm(g_db, g_db.pm2_ipa(ipm), c_cad_det, G2dVettore.Zero, iopz.CoefficienteScalaTesti, iopz.ArmatureEsplosi)
                        Case TipoPalo.PaloGenerico
                            dis_prop_armatura_tg(g_db, g_db.pm2_ipa(ipm), c_cad_det, G2dVettore.Zero, iopz.CoefficienteScalaTesti, iopz.ArmatureEsplosi)
                    End Select
                End If

                If iopz.Geotecnica Then
                    If dtrpl Then
                        dtrpl = False
                    Else
                        Dim trpl, rtrpl As Double
                        ' The gap grows with l. For example, l = 10 and ParDouble(83) = 0.05 give
                        ' trpl = max(0.5, 1) = 1 and rtrpl = 5.5. With ParDouble(88) = 0.1, p then
                        ' moves 2 × 5.5 × 0.1 × 1.5 = 1.65 along d.
                        trpl = Math.Max(l * g_dp.ParGlo(0).ParDouble(83), 1.0#)
                        rtrpl = 0.5 * (l + trpl)
                        p += d * 2 * rtrpl * g_dp.ParGlo(0).ParDouble(88) * 1.5
                    End If
                    ' Only when the call returns True does p advance one pile length along d. That
                    ' leaves room for the next diagram.
                    If dis_prop_diag_geot_pm_(g_db, g_ri, ipm, iopz.IndiceCaso, c_cad_det, p, iopz.GeotecnicaSigvt, iopz.GeotecnicaPn, iopz.GeotecnicaSigv1, iopz.GeotecnicaFsc, iopz.GeotecnicaFst, iopz.GeotecnicaPlc, iopz.GeotecnicaKso, iopz.GeotecnicaLiqRap, iopz.GeotecnicaLiqFs, iopz.CoefficienteScalaTesti, iopz.CoefficienteScalaLineeDg) Then
                        p += d * l
                    End If
                End If

                If iopz.Sollecitazioni Then
                    If dtrpl Then
                        dtrpl = False
                    Else
                        Dim trpl, rtrpl As Double
                        ' Same gap formula as the geotecnica block, but using parameters 73 and
                        ' 82.
                        trpl = Math.Max(l * g_dp.ParGlo(0).ParDouble(73), 1.0#)
                        rtrpl = 0.5 * (l + trpl)
                        p += d * 2 * rtrpl * g_dp.ParGlo(0).ParDouble(82) * 1.5
                    End If
                    If dis_prop_diag_soll_pm_(g_db, g_ri, ipm, iopz.IndiceCaso, iopz.IndiceSestetto, c_cad_det, p, iopz.SollecitazioniNorX, iopz.SollecitazioniNorY, iopz.SollecitazioniNorZ, iopz.SollecitazioniMomX, iopz.SollecitazioniMomY, False, iopz.CoefficienteScalaTesti, iopz.CoefficienteScalaLineeDg) Then
                        p += d * l
                    End If
                End If

                ' Structural verification diagrams need both Verifiche and VerificheStr. The gap
                ' uses parameters 110 and 115.
                If iopz.Verifiche AndAlso iopz.VerificheStr Then
                    If dtrpl Then
                        dtrpl = False
                    Else
                        Dim trpl, rtrpl As Double
                        trpl = Math.Max(l * g_dp.ParGlo(0).ParDouble(110), 1.0#)
                        rtrpl = 0.5 * (l + trpl)
                        p += d * 2 * rtrpl * g_dp.ParGlo(0).ParDouble(115) * 1.5
                    End If
                    If dis_prop_diag_veri_pm_(g_db, g_ri, ipm, iopz.IndiceCaso, iopz.IndiceSestetto, c_cad_det, p, iopz.VerificheStrFs, iopz.VerificheStrSd, iopz.VerificheStrRd, iopz.CoefficienteScalaTesti, iopz.CoefficienteScalaLineeDg) Then
                        p += d * l
                    End If
                End If

                ' This block adds no gap before drawing. It only clears dtrpl, so a diagram drawn
                ' here starts wherever the previous step left p.
                If iopz.Mobilitazione Then
                    If dtrpl Then
                        dtrpl = False
                    End If
                    If dis_prop_diag_cumo_pm_(g_db, g_ri, ipm, iopz.IndiceCaso, iopz.IndiceSestetto, c_cad_det, p, iopz.MobilitazionePunti, iopz.CoefficienteScalaTesti, iopz.CoefficienteScalaLineeDg) Then
                        p += d * l
                    End If
                End If

                If iopz.Interazione Then
                    If dtrpl Then
                        dtrpl = False
                    End If
                    If dis_prop_diag_incv_pm_(g_db, g_ri, ipm, iopz.IndiceCaso, iopz.IndiceSestetto, c_cad_det, p, iopz.InterazionePunti, iopz.CoefficienteScalaTesti, iopz.CoefficienteScalaLineeDg) Then
                        p += d * l
                    End If
                End If
            End If

            ' With the trap active, all nodes are re-enabled after the rebuild, so the new
            ' entities can be picked.
            If c_cad_det.CadTrappolaAttiva Then
                c_cad_det.CadNodiAttivaTutti()
            End If
            If ott Then c_cad_det.CadVistaOttimizza()
            c_cad_det.CadSospendiDisegno = False

        ElseIf c_tab1.SelectedTab Is c_tab1_rel Then
            ' Report branch. It draws nothing in c_cad_det and uses only the case and sestetto
            ' from the options, plus the grid row.
            Dim iopz As OpzDisegno
            iopz = CtrOpzDisegno()

            Dim ipm As Integer = c_pma.GriSelRig
            Dim mie As New RelRelazione
            Dim f As RelETabella
            ' rel_veri_tabella may return Nothing. The report is then opened with no elements.
            f = rel_veri_tabella(g_db, g_ri, iopz.IndiceCaso, iopz.IndiceSestetto, ipm)
            If f IsNot Nothing Then mie.EleInserisci(f)
            ' Any exception from setting these browser properties is discarded, so the report is
            ' still opened.
            Try
                c_web_det.AllowNavigation = True
                c_web_det.AllowWebBrowserDrop = True
            Catch ex As Exception
            End Try
            App.RelApriWebCtr(mie, c_web_det)

        End If
    End Sub

#End Region

#Region "controllo: reimposta metodi portata"

    ''' <summary>
    ''' Restores the predefined value for each of the five calculation cards, for every pile in
    ''' g_db.
    ''' </summary>
    Private Sub CtrReimpostaMetodiPortata()
        g_db.pm3_schedaqb_assegna_predef()
        g_db.pm3_schedaqs_assegna_predef()
        g_db.pm3_schedara_assegna_predef()
        g_db.pm3_schedatr_assegna_predef()
        g_db.pm3_schedaks_assegna_predef()
    End Sub

#End Region

#Region "controllo: calcolo"

    ''' <summary>
    ''' Shows a modal progress window that starts either the full run or the geotechnical-only run.
    ''' Any exception raised while showing it is discarded.
    ''' </summary>
    Private Sub CtrEseguiCalcolo(ByVal sologeo As Boolean)
        Try
            Dim mframe As New FrmMsgEsecuzioneBgt
            mframe.MsgOpzioniChiusura = FrmMsgEsecuzioneBgt.OpzioniChiusura.SempreVisibile
            If sologeo Then
                mframe.MsgFunzioneAvvio = AddressOf CtrEseguiCalcoloSoloGeo
            Else
                mframe.MsgFunzioneAvvio = AddressOf CtrEseguiCalcoloTutto
            End If
            mframe.MsgMostraMessaggi = True
            mframe.TopMost = True
            mframe.BringToFront()
            ' ShowDialog blocks until the window closes. The window calls the chosen entry point
            ' and hands it an IMsgEsecuzione for progress messages.
            mframe.ShowDialog(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The two entry points differ only in the last flag passed to verifica_tutto: False here, True
    ''' in CtrEseguiCalcoloSoloGeo.
    ''' </summary>
    Private Sub CtrEseguiCalcoloTutto(ByVal ies As IMsgEsecuzione)
        verifica_tutto(g_db, g_ri, ies, False)
    End Sub

    Private Sub CtrEseguiCalcoloSoloGeo(ByVal ies As IMsgEsecuzione)
        verifica_tutto(g_db, g_ri, ies, True)
    End Sub

#End Region

#Region "controllo: opzioni di disegno"

    ''' <summary>
    ''' Takes a snapshot of the current drawing options. The options are read only at call time, so
    ''' later changes to the tree need a new call.
    ''' </summary>
    Private Function CtrOpzDisegno() As OpzDisegno
        Dim iopz As New OpzDisegno
        Dim ipm, ica, ises As Integer
        ipm = -1
        ica = -1
        ises = -1
        ' The indices are pre-set to -1 before CtrLeggiSelezione fills them, so -1 is what callers
        ' see for anything it leaves unset.
        CtrLeggiSelezione(ipm, ica, ises)
        iopz.IndicePuntoMaglia = ipm
        iopz.IndiceCaso = ica
        iopz.IndiceSestetto = ises
        iopz.CoefficienteScalaTesti = c_od_cst.Value
        iopz.CoefficienteScalaLineeDg = c_od_csld.Value
        ' Nodes.Find with searchAllChildren True returns an array of matches, and (0) takes the
        ' first one. Every key must therefore exist in the tree, or the indexing throws.
        iopz.PuntiMaglia = c_od_alb.Nodes.Find("c_od_nod_pm", True)(0).Checked
        iopz.PuntiMagliaPalo = c_od_alb.Nodes.Find("c_od_nod_pm_pal", True)(0).Checked
        iopz.PuntiMagliaTerreno = c_od_alb.Nodes.Find("c_od_nod_pm_ter", True)(0).Checked
        iopz.PuntiMagliaProve = c_od_alb.Nodes.Find("c_od_nod_pm_ppe", True)(0).Checked
        iopz.PuntiMagliaIndice = c_od_alb.Nodes.Find("c_od_nod_pm_ind", True)(0).Checked
        iopz.PuntiMagliaNome = c_od_alb.Nodes.Find("c_od_nod_pm_nom", True)(0).Checked
        iopz.PuntiMagliaNodoDol3d = c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked
        iopz.PuntiMagliaInfo = c_od_alb.Nodes.Find("c_od_nod_pm_ie", True)(0).Checked
        iopz.PuntiMagliaInterazione = c_od_alb.Nodes.Find("c_od_nod_pm_iii", True)(0).Checked
        iopz.PuntiMagliaSisRifLoc = c_od_alb.Nodes.Find("c_od_nod_pm_srl", True)(0).Checked
        iopz.EntitaOscura = c_od_alb.Nodes.Find("c_od_nod_eo", True)(0).Checked
        iopz.EntitaOscuraVertici = c_od_alb.Nodes.Find("c_od_nod_eo_v", True)(0).Checked
        iopz.PuntiSoll = c_od_alb.Nodes.Find("c_od_nod_pas", True)(0).Checked
        iopz.PuntiSollIndice = c_od_alb.Nodes.Find("c_od_nod_pas_ind", True)(0).Checked
        iopz.PuntiSollNome = c_od_alb.Nodes.Find("c_od_nod_pas_nom", True)(0).Checked
        iopz.PuntiSollNodoDol3d = c_od_alb.Nodes.Find("c_od_nod_pas_nndw", True)(0).Checked
        iopz.Armature = c_od_alb.Nodes.Find("c_od_nod_arm", True)(0).Checked
        iopz.ArmatureEsplosi = c_od_alb.Nodes.Find("c_od_nod_arm_esp", True)(0).Checked
        iopz.Geotecnica = c_od_alb.Nodes.Find("c_od_nod_geo", True)(0).Checked
        iopz.GeotecnicaSigvt = c_od_alb.Nodes.Find("c_od_nod_geo_sigvt", True)(0).Checked
        iopz.GeotecnicaPn = c_od_alb.Nodes.Find("c_od_nod_geo_pn", True)(0).Checked
        iopz.GeotecnicaSigv1 = c_od_alb.Nodes.Find("c_od_nod_geo_sigv1", True)(0).Checked
        iopz.GeotecnicaFsc = c_od_alb.Nodes.Find("c_od_nod_geo_qsc", True)(0).Checked
        iopz.GeotecnicaFst = c_od_alb.Nodes.Find("c_od_nod_geo_qst", True)(0).Checked
        iopz.GeotecnicaPlc = c_od_alb.Nodes.Find("c_od_nod_geo_plo", True)(0).Checked
        iopz.GeotecnicaKso = c_od_alb.Nodes.Find("c_od_nod_geo_kso", True)(0).Checked
        iopz.GeotecnicaLiqRap = c_od_alb.Nodes.Find("c_od_nod_geo_liq_rap", True)(0).Checked
        iopz.GeotecnicaLiqFs = c_od_alb.Nodes.Find("c_od_nod_geo_liq_fs", True)(0).Checked
        iopz.Sollecitazioni = c_od_alb.Nodes.Find("c_od_nod_sol", True)(0).Checked
        iopz.SollecitazioniNorX = c_od_alb.Nodes.Find("c_od_nod_sol_nx", True)(0).Checked
        iopz.SollecitazioniNorY = c_od_alb.Nodes.Find("c_od_nod_sol_ny", True)(0).Checked
        iopz.SollecitazioniNorZ = c_od_alb.Nodes.Find("c_od_nod_sol_nz", True)(0).Checked
        iopz.SollecitazioniMomX = c_od_alb.Nodes.Find("c_od_nod_sol_mx", True)(0).Checked
        iopz.SollecitazioniMomY = c_od_alb.Nodes.Find("c_od_nod_sol_my", True)(0).Checked
        iopz.SollecitazioniMomZ = c_od_alb.Nodes.Find("c_od_nod_sol_mz", True)(0).Checked
        iopz.Mobilitazione = c_od_alb.Nodes.Find("c_od_nod_mob", True)(0).Checked
        iopz.MobilitazionePunti = c_od_alb.Nodes.Find("c_od_nod_mob_pt", True)(0).Checked
        iopz.Interazione = c_od_alb.Nodes.Find("c_od_nod_int", True)(0).Checked
        iopz.InterazionePunti = c_od_alb.Nodes.Find("c_od_nod_int_pt", True)(0).Checked
        iopz.Verifiche = c_od_alb.Nodes.Find("c_od_nod_ver", True)(0).Checked
        iopz.VerificheGeo = c_od_alb.Nodes.Find("c_od_nod_ver_geo", True)(0).Checked
        iopz.VerificheStr = c_od_alb.Nodes.Find("c_od_nod_ver_str", True)(0).Checked
        iopz.VerificheStrFs = c_od_alb.Nodes.Find("c_od_nod_ver_str_fs", True)(0).Checked
        iopz.VerificheStrSd = c_od_alb.Nodes.Find("c_od_nod_ver_str_sd", True)(0).Checked
        iopz.VerificheStrRd = c_od_alb.Nodes.Find("c_od_nod_ver_str_rd", True)(0).Checked
        ' Defaults to no colour map. Index 0, or any index outside 1 to 5, keeps Nessuna.
        iopz.MappeColoriAttiva = MappaColorata.Nessuna
        Select Case c_od_scco.SelectedIndex
            Case 1 : iopz.MappeColoriAttiva = MappaColorata.SforzoNormale
            Case 2 : iopz.MappeColoriAttiva = MappaColorata.CedimentoVerticalePaloIsolato
            Case 3 : iopz.MappeColoriAttiva = MappaColorata.CedimentoVerticaleInterazione
            Case 4 : iopz.MappeColoriAttiva = MappaColorata.CedimentoVerticaleTotale
            Case 5 : iopz.MappeColoriAttiva = MappaColorata.FsCapacitaPortante
        End Select
        iopz.MappeColoriLegenda = c_od_scco_dl.Checked
        Return iopz
    End Function

#End Region

#Region "controllo: opzioni di disegno 3d"

    ''' <summary>
    ''' 3D counterpart of CtrOpzDisegno. It reads a subset of the same nodes and has no line-scale
    ''' coefficient or sub-options for geotecnica, verifiche, mobilitazione or interazione.
    ''' </summary>
    Private Function CtrOpzDisegno3d() As OpzDisegno3D
        Dim iopz As New OpzDisegno3D
        Dim ipm, ica, ises As Integer
        ipm = -1
        ica = -1
        ises = -1
        CtrLeggiSelezione(ipm, ica, ises)
        iopz.IndicePuntoMaglia = ipm
        iopz.IndiceCaso = ica
        iopz.IndiceSestetto = ises
        iopz.CoefficienteScalaTesti = c_od_cst.Value
        iopz.PuntiMaglia = c_od_alb.Nodes.Find("c_od_nod_pm", True)(0).Checked
        iopz.PuntiMagliaPalo = c_od_alb.Nodes.Find("c_od_nod_pm_pal", True)(0).Checked
        iopz.PuntiMagliaTerreno = c_od_alb.Nodes.Find("c_od_nod_pm_ter", True)(0).Checked
        iopz.PuntiMagliaIndice = c_od_alb.Nodes.Find("c_od_nod_pm_ind", True)(0).Checked
        iopz.PuntiMagliaNome = c_od_alb.Nodes.Find("c_od_nod_pm_nom", True)(0).Checked
        iopz.PuntiMagliaNodoDol3d = c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked
        iopz.PuntiMagliaSisRifLoc = c_od_alb.Nodes.Find("c_od_nod_pm_srl", True)(0).Checked
        iopz.EntitaOscura = c_od_alb.Nodes.Find("c_od_nod_eo", True)(0).Checked
        iopz.PuntiSoll = c_od_alb.Nodes.Find("c_od_nod_pas", True)(0).Checked
        iopz.Armature = c_od_alb.Nodes.Find("c_od_nod_arm", True)(0).Checked
        iopz.Sollecitazioni = c_od_alb.Nodes.Find("c_od_nod_sol", True)(0).Checked
        iopz.SollecitazioniNorX = c_od_alb.Nodes.Find("c_od_nod_sol_nx", True)(0).Checked
        iopz.SollecitazioniNorY = c_od_alb.Nodes.Find("c_od_nod_sol_ny", True)(0).Checked
        iopz.SollecitazioniNorZ = c_od_alb.Nodes.Find("c_od_nod_sol_nz", True)(0).Checked
        iopz.SollecitazioniMomX = c_od_alb.Nodes.Find("c_od_nod_sol_mx", True)(0).Checked
        iopz.SollecitazioniMomY = c_od_alb.Nodes.Find("c_od_nod_sol_my", True)(0).Checked
        iopz.SollecitazioniMomZ = c_od_alb.Nodes.Find("c_od_nod_sol_mz", True)(0).Checked
        iopz.Verifiche = c_od_alb.Nodes.Find("c_od_nod_ver", True)(0).Checked
        Return iopz
    End Function

#End Region

#Region "progetto"

    Private Sub ProgNuovoFile()
        ' m_DisattivaEvento is True while a refresh is running, so this handler ignores re-entry
        ' from events fired by that refresh.
        If m_DisattivaEvento Then Exit Sub
        ' A pending command is closed or cancelled before the project changes, so it cannot act on
        ' the new data.
        If c_cmd_coda.Numero > 0 Then
            'esecuzione comando in sospeso
            c_cmd_coda.ChiudiOAnnulla(True)
        End If
        'genera un errore se il file corrente non è modificabile
        g_dp.DatiModificati = True
        Dim dis3d As Boolean
        ' The returned flag controls both the data reset and the ott argument of the redraws. When
        ' it is True, g_db is reset and g_ri cleared before the controls refresh.
        dis3d = g_dp.ProgNuovoFile(c_salvafile, AddressOf ApriSalva.file_salva, True, True)
        If dis3d Then
            g_db.db3_db_reset()
            g_ri.db3_db_azzera()
        End If
        ' The flag stays set across title, controls and both redraws, and is cleared only after
        ' all of them finish.
        m_DisattivaEvento = True
        Me.Text = g_dp.IntestazioneProgramma
        CtrAggiorna(Nothing)
        CtrDisegnaCad(dis3d)
        CtrDisegnaCadDet(dis3d)
        m_DisattivaEvento = False
    End Sub

    Private Sub ProgApriFile()
        If m_DisattivaEvento Then Exit Sub
        If c_cmd_coda.Numero > 0 Then
            'esecuzione comando in sospeso
            c_cmd_coda.ChiudiOAnnulla(True)
        End If
        'genera un errore se il file corrente non è modificabile
        g_dp.DatiModificati = True

        Dim dis3d As Boolean
        ' When the open routine returns True, only g_ri is cleared here. The same flag then drives
        ' view optimisation in both redraws.
        dis3d = g_dp.ProgApriFile(c_aprifile, c_salvafile, AddressOf ApriSalva.file_apri, AddressOf ApriSalva.file_salva, True, True)
        If dis3d Then
            g_ri.db3_db_azzera()
        End If

        m_DisattivaEvento = True
        Me.Text = g_dp.IntestazioneProgramma
        CtrAggiorna(Nothing)
        CtrDisegnaCad(dis3d)
        CtrDisegnaCadDet(dis3d)
        m_DisattivaEvento = False
    End Sub

    Private Function ProgSalvaFile() As Boolean
        ' Exit Function leaves the result False while events are disabled. Unlike the other
        ' commands, this one does not set DatiModificati before saving.
        If m_DisattivaEvento Then Exit Function
        If c_cmd_coda.Numero > 0 Then
            'esecuzione comando in sospeso
            c_cmd_coda.ChiudiOAnnulla(True)
        End If

        ProgSalvaFile = g_dp.ProgSalvaFile(c_salvafile, AddressOf ApriSalva.file_salva, True)
        m_DisattivaEvento = True
        Me.Text = g_dp.IntestazioneProgramma
        m_DisattivaEvento = False
    End Function

    Private Function ProgSalvaFileConNome() As Boolean
        If m_DisattivaEvento Then Exit Function
        If c_cmd_coda.Numero > 0 Then
            'esecuzione comando in sospeso
            c_cmd_coda.ChiudiOAnnulla(True)
        End If
        ' DatiModificati is forced to True before save-as, as in the new, open and exit commands.
        g_dp.DatiModificati = True
        ProgSalvaFileConNome = g_dp.ProgSalvaFileConNome(c_salvafile, AddressOf ApriSalva.file_salva, True)
        m_DisattivaEvento = True
        Me.Text = g_dp.IntestazioneProgramma
        m_DisattivaEvento = False
    End Function

    Private Sub ProgAggiornaSollecitazioni()
        If m_DisattivaEvento Then Exit Sub
        ' Reloading is only allowed when gr2_orda holds one of the two OrigineDati values tested
        ' here. Otherwise an error box is shown and nothing changes.
        If g_db.gr2_orda <> OrigineDati.MacroguscioDolmen AndAlso g_db.gr2_orda <> OrigineDati.VincoliDolmen Then
            System.Windows.Forms.MessageBox.Show("Impossibile aggiornare le sollecitazioni, se non sono state originariamente importate da Dolmen.", g_dp.TitoloProg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If
        If System.Windows.Forms.MessageBox.Show("Rileggere, da Dolmen, i casi di carico e le sollecitazioni per tutti i pali?", g_dp.TitoloProg, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        ' Errors from the reload go to a message-box listener. The success box appears only when
        ' AggiornaDaDolmenCasi returns True, but the refresh below runs in both cases.
        Dim iea As IErrAscoltatore = New AppMsgMessageBox
        If AggiornaDaDolmenCasi(g_db, iea) Then
            System.Windows.Forms.MessageBox.Show("Importazione eseguita correttamente.", g_dp.TitoloProg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End If
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        ' The detail redraw optimises the view only when c_od_vdoa is checked, while the main CAD
        ' redraw never does.
        CtrDisegnaCadDet(c_od_vdoa.Checked)
        m_DisattivaEvento = False
    End Sub

    Private Function ProgEsciFile() As Boolean
        If m_DisattivaEvento Then Exit Function
        If c_cmd_coda.Numero > 0 Then
            'esecuzione comando in sospeso
            c_cmd_coda.ChiudiOAnnulla(True)
        End If
        g_dp.DatiModificati = True
        ' Returns whatever g_dp.ProgEsciFile returns, and performs no refresh.
        Return g_dp.ProgEsciFile(c_salvafile, AddressOf ApriSalva.file_salva, True, True)
    End Function

    ''' <summary>
    ''' Asks for confirmation before touching the command queue, so answering No leaves a pending
    ''' command open. There is no m_DisattivaEvento check at entry.
    ''' </summary>
    Friend Sub ProgReimpostaMetodiPortata()
        If System.Windows.Forms.MessageBox.Show("Assegnare le SCHEDE DI CALCOLO PREDEFINITE a tutti i pali (tutti gli strati di tutti i punti maglia)?", g_dp.TitoloProg, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Warning) <> System.Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        If c_cmd_coda.Numero > 0 Then
            'esecuzione comando in sospeso
            c_cmd_coda.ChiudiOAnnulla(True)
        End If
        CtrReimpostaMetodiPortata()
        m_DisattivaEvento = True
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(c_od_vdoa.Checked)
        m_DisattivaEvento = False
    End Sub

#End Region


End Class
