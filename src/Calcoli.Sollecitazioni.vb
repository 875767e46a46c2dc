' Computes forces in piles in two stages: first the force sextet at each pile head, then the
' forces along each pile. Head forces come either from mesh-point sextets rotated by each pile's
' beta and teta, or from one pile-group model per case, loaded with the resultant of all entity
' actions about a reference point. calc_soll_predisponi_ prepares the cases, calc_soll_pm fills
' ri.pm3_soll_*, and calc_soll_pali_ runs PrxCalcolaSollTipoCaso for each typology and case. The
' Friend routines all work on one Fs3Modello, built from tip to head so its last node is the head:
' calc_soll_prepara_modello_palo_ must run before loads are set and results archived.
Option Strict Off
Option Explicit On
Imports OmniaIS
Imports OmniaIS.Geo
Imports ObteRo.Module1

Partial Module Calcoli
    '===========================================================
    Friend Sub soll_da_palo_a_glob(ByVal sloc As SdcSestettoSol, ByVal beta As Double, ByVal teta As Double, ByVal sglo As SdcSestettoSol)
        Dim c1 As Double, s1 As Double, c2 As Double, s2 As Double
        ' The factor is pi/180, which converts the angles to radians for Cos and Sin. The
        ' reassignment changes only the local parameters.
        beta *= 0.017453292519943295
        teta *= 0.017453292519943295
        c1 = System.Math.Cos(beta) : s1 = System.Math.Sin(beta)
        c2 = System.Math.Cos(teta) : s2 = System.Math.Sin(teta)
        sglo.NorX = (sloc.NorX * c2 - sloc.NorZ * s2) * c1 - sloc.NorY * s1
        sglo.NorY = (sloc.NorX * c2 - sloc.NorZ * s2) * s1 + sloc.NorY * c1
        sglo.NorZ = sloc.NorX * s2 + sloc.NorZ * c2
        sglo.MomX = (sloc.MomX * c2 - sloc.MomZ * s2) * c1 - sloc.MomY * s1
        sglo.MomY = (sloc.MomX * c2 - sloc.MomZ * s2) * s1 + sloc.MomY * c1
        sglo.MomZ = sloc.MomX * s2 + sloc.MomZ * c2
    End Sub

    ''' <summary>
    ''' Returns False, after a warning, when db3_crea_casi_puntimaglia_ fails. The warning text
    ''' reports that the limit on stored sextets was reached. Callers must stop on False.
    ''' </summary>
    Private Function calc_soll_predisponi_( _
                ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ies As IMsgEsecuzione) As Boolean

        ies.MsgAscoltatore.Messaggio("Predisposizione dei casi di calcolo.", Msg.TipoMessaggio.Info1)

        ' Crea i casi per i pali e le tipologie.
        If Not ri.db3_crea_casi_puntimaglia_(db) Then
            ies.MsgAscoltatore.Messaggio("Raggiunto il massimo di sestetti di sollecitazione.", Msg.TipoMessaggio.Avviso)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Fills ri.pm3_soll_* for every pile, case and sextet, chosen by db.cc2_orso. Any other origin
    ''' value leaves ri unchanged.
    ''' </summary>
    Private Sub calc_soll_pm(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ies As IMsgEsecuzione)
        Dim i_pm As Integer
        Dim icc As Integer, icas As Integer
        Dim m3d As ProGeo.ModPaliSol
        Dim mod_str As Double, pes_str As Double, aux1 As Double, aux2 As Double
        Dim est As Integer

        ies.MsgAscoltatore.Messaggio(" - Calcolo delle sollecitazioni in testa ai pali.", Msg.TipoMessaggio.Info1)

        Select Case db.cc2_orso
            Case OrigineSollecitazioni.PuntiMaglia

                ' Both sextets are reused on every pass. All six components are overwritten each
                ' time, so no value carries over from one pile or case to the next.
                Dim slpmV As New SdcSestettoSol, slpmG As New SdcSestettoSol

                ' Sollecitazioni nei punti maglia con punto di applicazione in testa del palo.
                For i_pm = 0 To db.pm2_nro - 1
                    For icc = 0 To db.cc2_nro - 1
                        For icas = 0 To db.cc2_nses(icc) - 1
                            slpmV.NorX = db.cc3_soll_pm_Nx_(icc, icas, i_pm)
                            slpmV.NorY = db.cc3_soll_pm_Ny_(icc, icas, i_pm)
                            slpmV.NorZ = db.cc3_soll_pm_Nz_(icc, icas, i_pm)
                            slpmV.MomX = db.cc3_soll_pm_Mx_(icc, icas, i_pm)
                            slpmV.MomY = db.cc3_soll_pm_My_(icc, icas, i_pm)
                            slpmV.MomZ = db.cc3_soll_pm_Mz_(icc, icas, i_pm)
                            ' The values read from db are passed through soll_da_glob_a_palo with
                            ' this pile's beta and teta. The result is stored under the same case,
                            ' sextet and pile indices.
                            soll_da_glob_a_palo( _
                                    slpmV, db.pm2_beta(i_pm), db.pm2_teta(i_pm), slpmG)
                            ri.pm3_soll_Nx(icc, icas, i_pm, slpmG.NorX)
                            ri.pm3_soll_Ny(icc, icas, i_pm, slpmG.NorY)
                            ri.pm3_soll_Nz(icc, icas, i_pm, slpmG.NorZ)
                            ri.pm3_soll_Mx(icc, icas, i_pm, slpmG.MomX)
                            ri.pm3_soll_My(icc, icas, i_pm, slpmG.MomY)
                            ri.pm3_soll_Mz(icc, icas, i_pm, slpmG.MomZ)
                        Next icas
                    Next icc
                Next i_pm

            Case OrigineSollecitazioni.EntitaOscura

                ' With no piles there is nothing to store. The model below would also have no
                ' piles.
                If db.pm2_nro <= 0 Then Exit Sub

                Dim pp As Double = 0
                Dim bar_pes As G3dPunto = G3dPunto.Zero
                ' The entity's own weight and barycentre are used only when eo2_nver > 2 and
                ' eo2_hstr > 0. Even then, the weight counts only when global option
                ' ParGlo(2).ParBoolean(1) is set. Otherwise the weight stays 0 and the reference
                ' point is db.pm3_baricentro_.
                If db.eo2_nver > 2 AndAlso db.eo2_hstr > 0 Then
                    If g_dp.ParGlo(2).ParBoolean(1) Then
                        pp = db.eo3_peso_
                    End If
                    bar_pes = db.eo3_baricentro_
                Else
                    bar_pes = db.pm3_baricentro_
                End If

                ' With no applied actions and a weight of 1e-4 or less, every result is written as
                ' zero and no model is solved.
                If db.eo2_npas <= 0 AndAlso System.Math.Abs(pp) <= 0.0001 Then
                    For i_pm = 0 To db.pm2_nro - 1
                        For icc = 0 To db.cc2_nro - 1
                            For icas = 0 To db.cc2_nses(icc) - 1
                                ri.pm3_soll_Nx(icc, icas, i_pm, 0)
                                ri.pm3_soll_Ny(icc, icas, i_pm, 0)
                                ri.pm3_soll_Nz(icc, icas, i_pm, 0)
                                ri.pm3_soll_Mx(icc, icas, i_pm, 0)
                                ri.pm3_soll_My(icc, icas, i_pm, 0)
                                ri.pm3_soll_Mz(icc, icas, i_pm, 0)
                            Next
                        Next
                    Next
                Else

                    m3d = New ProGeo.ModPaliSol
                    With m3d.Dati
                        ' Per-value checks are off while the arrays are filled one value at a
                        ' time. They are switched back on at the end of the With block, after all
                        ' pile and soil data are in place.
                        .ControllaOgniDatoInserito = False
                        .PalNumero = db.pm2_nro
                        For i_pm = 0 To db.pm2_nro - 1
                            .PalX0(i_pm) = db.pm2_xpm(i_pm)
                            .PalY0(i_pm) = db.pm2_ypm(i_pm)
                            ' Every pile head is placed at the same height, eo2_zppo. Only X and Y
                            ' come from the mesh point.
                            .PalZ0(i_pm) = db.eo2_zppo
                            .PalBeta(i_pm) = db.pm2_beta(i_pm)
                            .PalTeta(i_pm) = db.pm2_teta(i_pm)
                            .PalDiametro(i_pm) = db.tp3_diametro_med_( _
                                        db.pm2_tpa(i_pm), db.pm2_ipa(i_pm), False)
                            .PalLunghezza(i_pm) = db.tp3_lunghezza_str_( _
                                        db.pm2_tpa(i_pm), db.pm2_ipa(i_pm))
                            dati_elasez_medi_palo(db, db.pm2_tpa(i_pm), db.pm2_ipa(i_pm), _
                                        mod_str, pes_str, aux1, aux2)
                            ' The pile's Poisson ratio is fixed at 0.15. Only the elastic modulus
                            ' comes from dati_elasez_medi_palo.
                            .PalCoeffPoisson(i_pm) = 0.15
                            .PalModEl(i_pm) = mod_str
                            ' Only VincoloTestaPalo.Cerniera gives a pinned head. Every other
                            ' value gives a fixed head.
                            Select Case db.pm2_vtpa(i_pm)
                                Case VincoloTestaPalo.Cerniera
                                    .PalIncernierato(i_pm) = True
                                Case Else
                                    .PalIncernierato(i_pm) = False
                            End Select
                            Dim G As Double, nu As Double
                            ' Definisce dati per Terreno.
                            dati_elater_medi_palo(db, i_pm, nu, G)
                            ' The Ter* fields are single values, not per pile. Each pile with G >
                            ' 0 overwrites them, so the last such pile decides the soil data. A
                            ' pile with G <= 0 leaves them as they were. The soil ratio is nu /
                            ' (2G) - 1, kept within 0.15 to 0.45. Example: nu = 260 and G = 100
                            ' give 0.3, and nu = 400 gives 1.0, which is cut to 0.45.
                            If G > 0 Then
                                .TerModG = G
                                .TerDeltaModG = 0
                                If nu > 0 Then
                                    .TerCoeffPoisson = nu / (2 * G) - 1
                                    If .TerCoeffPoisson > 0.45 Then .TerCoeffPoisson = 0.45
                                    If .TerCoeffPoisson < 0.15 Then .TerCoeffPoisson = 0.15
                                Else
                                    .TerCoeffPoisson = 0.3
                                End If
                            End If
                        Next i_pm
                        ' Only one load condition is defined. Each case below overwrites condition
                        ' 0 and solves the model again.
                        .SolNumero = 1
                        .ControllaOgniDatoInserito = True
                    End With
                    For icc = 0 To db.cc2_nro - 1
                        Dim F As FsAzioni

                        ' pp_cc is reset for each case. It is the weight scaled by that case's
                        ' FsAzioni through peso_proprio_entita_, and stays 0 when the weight
                        ' option is off.
                        Dim pp_cc As Double = 0
                        If g_dp.ParGlo(2).ParBoolean(1) Then
                            F = db.cc3_por_fsazioni_(icc)
                            pp_cc = peso_proprio_entita_(pp, F)
                        End If
                        For icas = 0 To db.cc2_nses(icc) - 1
                            ' The resultant starts with the scaled weight acting along -Z. Each
                            ' applied action is then added through Somma with its point of
                            ' application and bar_pes, and its own moments are added directly.
                            ' bar_pes is also given as SolX0/SolY0/SolZ0, so the resultant is
                            ' applied at that point.
                            Dim sef As New SdcSestettoSol(0, 0, -pp_cc, 0, 0, 0)
                            For est = 0 To db.eo2_npas - 1
                                Dim vls As New G3dVettore(db.cc3_soll_eo_Nx_(icc, icas, est), _
                                            db.cc3_soll_eo_Ny_(icc, icas, est), db.cc3_soll_eo_Nz_(icc, icas, est))
                                Dim pt As New G3dPunto(db.eo2_xpas(est), db.eo2_ypas(est), db.eo2_zpas(est))
                                sef.Somma(bar_pes, vls, pt)
                                sef.MomX += db.cc3_soll_eo_Mx_(icc, icas, est)
                                sef.MomY += db.cc3_soll_eo_My_(icc, icas, est)
                                sef.MomZ += db.cc3_soll_eo_Mz_(icc, icas, est)
                            Next est
                            m3d.Dati.SolTx(0) = sef.NorX
                            m3d.Dati.SolTy(0) = sef.NorY
                            m3d.Dati.SolNz(0) = sef.NorZ
                            m3d.Dati.SolMx(0) = sef.MomX
                            m3d.Dati.SolMy(0) = sef.MomY
                            m3d.Dati.SolMz(0) = sef.MomZ
                            m3d.Dati.SolX0 = bar_pes.x
                            m3d.Dati.SolY0 = bar_pes.y
                            m3d.Dati.SolZ0 = bar_pes.z
                            ' When the solve fails, every pile gets zeros for this case, so no
                            ' stale values from an earlier case remain in ri.
                            If m3d.Calcola(ies.ErrAscoltatoreEsteso) Then
                                Dim spos As New MatVettore(6)
                                Dim sotv As New MatVettore(6)
                                For i_pm = 0 To db.pm2_nro - 1
                                    m3d.Risultati.RisultatiPalo(i_pm, 0, spos, sotv)
                                    ' Elements of sotv are mapped to the stored axes as: 2 to Nx,
                                    ' 1 to Ny, minus 0 to Nz, 5 to Mx, 4 to My and minus 3 to Mz.
                                    ri.pm3_soll_Nx(icc, icas, i_pm, sotv.Ele(2))
                                    ri.pm3_soll_Ny(icc, icas, i_pm, sotv.Ele(1))
                                    ri.pm3_soll_Nz(icc, icas, i_pm, -sotv.Ele(0))
                                    ri.pm3_soll_Mx(icc, icas, i_pm, sotv.Ele(5))
                                    ri.pm3_soll_My(icc, icas, i_pm, sotv.Ele(4))
                                    ri.pm3_soll_Mz(icc, icas, i_pm, -sotv.Ele(3))
                                Next i_pm
                            Else
                                For i_pm = 0 To db.pm2_nro - 1
                                    ri.pm3_soll_Nx(icc, icas, i_pm, 0)
                                    ri.pm3_soll_Ny(icc, icas, i_pm, 0)
                                    ri.pm3_soll_Nz(icc, icas, i_pm, 0)
                                    ri.pm3_soll_Mx(icc, icas, i_pm, 0)
                                    ri.pm3_soll_My(icc, icas, i_pm, 0)
                                    ri.pm3_soll_Mz(icc, icas, i_pm, 0)
                                Next i_pm
                            End If
                        Next icas
                    Next icc
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Runs the along-pile calculation for each typology and each case. It stops with False as soon
    ''' as a typology has no representative pile (tp2_ipm &lt; 0). Typologies before that one have
    ''' already been computed.
    ''' </summary>
    Private Function calc_soll_pali_( _
                ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ies As IMsgEsecuzione) As Boolean

        ies.MsgAscoltatore.Messaggio("Calcolo delle sollecitazioni lungo i pali.", Msg.TipoMessaggio.Info1)

        ' Esegue i calcoli per tipologia.
        For j As Integer = 0 To ri.tp2_nro - 1

            If ri.tp2_ipm(j) < 0 Then
                ies.ErrAscoltatore.Errore(String.Format(" - Tipologia {0} non definita.", j + 1), Err.LivelloErrore.Modello)
                Return False
            End If
            ies.MsgAscoltatore.Messaggio(String.Format(" - Tipologia {0} di {1} ({2}).", j + 1, _
                        ri.tp2_nro, db.tp3_nome_palo_(db.pm2_tpa(ri.tp2_ipm(j)), db.pm2_ipa(ri.tp2_ipm(j)), True, True)), Msg.TipoMessaggio.Info1)

            ' The piles of this typology are collected once and given to every case run.
            Dim ipm As Integer() = ri.tp3_lista_pm_(db, j)

            ' With global option ParGlo(0).ParBoolean(14) set, one PrxCalcolaSollTipoCaso is
            ' shared by all cases, and Esegui is called from several threads at once. The
            ' sequential branch builds a new instance for each case instead.
            If Module1.g_dp.ParGlo(0).ParBoolean(14) Then
                Dim pc As PrxCalcolaSollTipoCaso = New PrxCalcolaSollTipoCaso(db, ri, j, ipm, ies)
                Threading.Tasks.Parallel.For(0, db.cc2_nro, AddressOf pc.Esegui)
            Else

                For icc = 0 To db.cc2_nro - 1

                    Dim pc As PrxCalcolaSollTipoCaso = New PrxCalcolaSollTipoCaso(db, ri, j, ipm, ies)
                    pc.Esegui(icc)

                Next icc
            End If
        Next j

        Return True
    End Function

    '===========================================================
    Friend Function calc_soll_prepara_modello_palo_(ByVal db As DBPalificate, _
                    ByVal ri As DBRisultati, ByVal icas As Integer, ByVal itpc As Integer) As FS3Modello

        If ri.tp2_prn(itpc) <= 0 Then Return Nothing

        Dim ipm As Integer = ri.tp2_ipm(itpc)

        Dim m3d As New FS3Modello
        ' Sections closer than 1e-6 to the one below are skipped, so no zero-length element is
        ' created. The tip is always kept.
        For i As Integer = ri.tp2_prn(itpc) - 1 To 0 Step -1
            If i < ri.tp2_prn(itpc) - 1 _
                        AndAlso System.Math.Abs(ri.tp2_prz(itpc, i).Coordinata - ri.tp2_prz(itpc, i + 1).Coordinata) <= 0.000001 _
                        Then Continue For
            Dim x As Double, y As Double, z As Double
            DBPalificate.tp3_punto_asse_3d(ri.tp2_prz(itpc, i).Coordinata, db.pm2_beta(ipm), db.pm2_teta(ipm), x, y, z)
            ' At the tip, a base resistance is modelled only when both the scaled displacement sdb
            ' and the capacity qbc are positive. An extra node is then placed one unit further
            ' along the axis, fully restrained, and joined to the tip by a nonlinear bar. Its
            ' initial stiffness pc is qbc / sdb. Example: qbc = 300 and sdb = 0.02 give 15000.
            If i = ri.tp2_prn(itpc) - 1 Then
                Dim sdb As Double = ri.tp3_por_SDbc_(icas, itpc) * db.tp3_diametro_qb_( _
                            db.pm2_tpa(ipm), db.pm2_ipa(ipm))
                Dim qbc As Double = ri.tp3_por_Qbc_(icas, itpc)
                If sdb > 0 AndAlso qbc > 0 Then
                    Dim dx As Double, dy As Double, dz As Double
                    DBPalificate.tp3_punto_asse_3d((ri.tp2_prz(itpc, i).Coordinata - 1), _
                                db.pm2_beta(ipm), db.pm2_teta(ipm), dx, dy, dz)
                    ' All nodes are built around X = 0 and Y = 0, offset vertically by eo2_zppo.
                    ' Each model stands for one pile, not for its position in the group.
                    Dim nB As Fs3Nodo = m3d.AggiungiNodo(0 + dx, 0 + dy, db.eo2_zppo + dz)
                    Dim nP As Fs3Nodo = m3d.AggiungiNodo(0 + x, 0 + y, db.eo2_zppo + z)
                    nB.VincolatoTx = True
                    nB.VincolatoTy = True
                    nB.VincolatoTz = True
                    nB.VincolatoRx = True
                    nB.VincolatoRy = True
                    nB.VincolatoRz = True
                    Dim pc As Double = qbc / sdb
                    Dim qb As MatFunLineaSpezzata = calc_soll_legge_qb_(sdb, qbc)
                    m3d.AggiungiEleAstaNonLin(qb, 1, 1, pc, 1, nB, nP)
                Else
                    Dim nP As Fs3Nodo = m3d.AggiungiNodo(0 + x, 0 + y, db.eo2_zppo + z)
                End If
            Else
                ' The node below is simply the last one added. This is either the tip node or the
                ' node of the previous kept section, which makes each beam connect two adjacent
                ' distinct sections.
                Dim nB As Fs3Nodo = m3d.Nodo(m3d.NumeroNodi - 1)
                Dim nP As Fs3Nodo = m3d.AggiungiNodo(0 + x, 0 + y, db.eo2_zppo + z)
                Dim zmd_loc As Double = 0.5 * (ri.tp2_prz(itpc, i + 1).Coordinata + ri.tp2_prz(itpc, i).Coordinata)
                ' Section properties are looked up at the negated local mid-depth. The soil layer
                ' is looked up at the global height from tp3_zglo_da_zloc_.
                Dim zmd_glo As Double = -zmd_loc
                Dim zmd_s As Double = db.tp3_zglo_da_zloc_(ipm, zmd_loc)

                Dim tpk_s, K0 As Double, G As Double, A0 As Double, I0 As Double, J0 As Double
                If Not db.tp3_sez_dati_elastici_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), zmd_glo, _
                            tpk_s, A0, K0, I0, G, J0) Then
                    Return Nothing
                End If

                Dim dqsc As Double = db.tp3_diametro_qsc_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), zmd_glo)
                Dim dqst As Double = db.tp3_diametro_qst_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), zmd_glo)

                Dim sdsc, sdst As Double
                sdsc = 1 : sdst = 1
                ' Both scale factors stay 1 when the pile has no stratigraphy or no layer is found
                ' at this depth. Otherwise each is a partial factor times the matching diameter.
                ' Example: SDscParz = 0.5 and dqsc = 0.8 give sdsc = 0.4, so a compression
                ' friction of 50 gives pms = 125.
                If db.pm2_ist(ipm) >= 0 Then
                    Dim ist As Integer = db.st3_strato_da_z_(db.pm2_ist(ipm), zmd_s)
                    If ist >= 0 Then
                        sdsc = ri.tp3_por_SDscParz_(icas, itpc, ist) * dqsc
                        sdst = ri.tp3_por_SDstParz_(icas, itpc, ist) * dqst
                    End If
                End If

                Dim pms As Double = 0
                ' Compression friction is used whenever sdsc > 0. Tension friction is used only
                ' otherwise, and pms stays 0 when both factors are zero or negative.
                If sdsc > 0 Then
                    pms = ri.tp3_prg_fsc_da_z_(icas, itpc, zmd_loc) / sdsc
                ElseIf sdst > 0 Then
                    pms = ri.tp3_prg_fst_da_z_(icas, itpc, zmd_loc) / sdst
                End If

                Dim dpl As Double = db.tp3_diametro_pl_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), zmd_glo)
                Dim q1 As Double = ri.tp3_prg_kso_da_z_(icas, itpc, zmd_loc) * dpl
                ' The subgrade load is uniform along the element, so both end values equal kso
                ' times the diameter dpl.
                Dim q2 As Double = q1
                ' With teta = 0 the beam is oriented by beta. Otherwise the angle passed is 0. The
                ' same teta test later chooses the load plane and the axis mapping of the results.
                If db.pm2_teta(ipm) = 0 Then
                    m3d.AggiungiEleTraveWinkler(tpk_s, A0, K0, I0, G, J0, pms, q1, q2, db.pm2_beta(ipm), String.Empty, nB, nP)
                Else
                    m3d.AggiungiEleTraveWinkler(tpk_s, A0, K0, I0, G, J0, pms, q1, q2, 0, String.Empty, nB, nP)
                End If
            End If
        Next

        Return m3d
    End Function

    '===========================================================
    Private Function calc_soll_legge_qb_(ByVal ced As Double, _
                ByVal qbc As Double) As MatFunLineaSpezzata

        Dim qb As New MatFunLineaSpezzata(6)

        qb.Punto(0) = New GenCoppiaStr(Of Double, Double)(-ced - 1000 - 10, -qbc - 10)
        qb.Punto(1) = New GenCoppiaStr(Of Double, Double)(-ced - 1000, -qbc)
        qb.Punto(2) = New GenCoppiaStr(Of Double, Double)(-ced, -qbc)
        qb.Punto(3) = New GenCoppiaStr(Of Double, Double)(0, 0)
        qb.Punto(4) = New GenCoppiaStr(Of Double, Double)(1000, 0)
        qb.Punto(5) = New GenCoppiaStr(Of Double, Double)(1000 + 10, 10)
        qb.OpzEstremoInferiore = MatFunLineaSpezzata.OpzioniEstremo.NoEstremo
        qb.OpzEstremoSuperiore = MatFunLineaSpezzata.OpzioniEstremo.NoEstremo

        Return qb
    End Function

    '===========================================================
    Friend Sub calc_soll_imposta_soll_palo( _
                    ByVal db As DBPalificate, ByVal ri As DBRisultati, _
                    ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, _
                    ByVal m3d As Fs3Modello)

        ' Sollecitazioni globali
        Dim sgloV As New SdcSestettoSol, sglo As New SdcSestettoSol
        sglo.NorX = ri.pm3_soll_Nx_(icas, ises, ipm)
        sglo.NorY = ri.pm3_soll_Ny_(icas, ises, ipm)
        sglo.NorZ = ri.pm3_soll_Nz_(icas, ises, ipm)
        sglo.MomX = ri.pm3_soll_Mx_(icas, ises, ipm)
        sglo.MomY = ri.pm3_soll_My_(icas, ises, ipm)
        sglo.MomZ = ri.pm3_soll_Mz_(icas, ises, ipm)

        ' Ruoto lungo beta e teta.
        soll_da_palo_a_glob(sglo, db.pm2_beta(ipm), db.pm2_teta(ipm), sgloV)

        ' Applica sollecitazioni al nodo di testa.
        m3d.Nodo(m3d.NumeroNodi - 1).SvuotaForze()
        m3d.Nodo(m3d.NumeroNodi - 1).AggiungiForze( _
                    sgloV.NorX, sgloV.NorY, sgloV.NorZ, _
                    sgloV.MomX, sgloV.MomY, 0)

        ' Applica pesi strutturali.
        Dim pzn1, pzn2 As Double, pxn1, pxn2 As Double
        ' Each beam's old loads are cleared before the new weight is added. d1 and d2 measure the
        ' distance from the head node to the element's two nodes. The linear weight is read at
        ' those distances with opposite one-sided positions.
        For i As Integer = 0 To m3d.NumeroEleTraveWinkler - 1
            m3d.EleTraveWinkler(i).SvuotaCarichiTrapeziX()
            m3d.EleTraveWinkler(i).SvuotaCarichiTrapeziPianoXZ()
            m3d.EleTraveWinkler(i).SvuotaCarichiTrapeziPianoXY()
            Dim d1 As Double = G3d.DistanzaPuntoPunto( _
                        m3d.EleTraveWinkler(m3d.NumeroEleTraveWinkler - 1).Nodo(1).Coordinate, _
                        m3d.EleTraveWinkler(i).Nodo(0).Coordinate)
            Dim d2 As Double = G3d.DistanzaPuntoPunto( _
                        m3d.EleTraveWinkler(m3d.NumeroEleTraveWinkler - 1).Nodo(1).Coordinate, _
                        m3d.EleTraveWinkler(i).Nodo(1).Coordinate)
            Dim pls1 As Double = db.tp3_peso_lin_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), _
                        New MatCoordLim(d1, MatCoordLim.TipoPosizione.StrettoASinistra))
            Dim pls2 As Double = db.tp3_peso_lin_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), _
                        New MatCoordLim(d2, MatCoordLim.TipoPosizione.StrettoADestra))
            ' Each end weight, taken downward, is split with the pile's teta into a component in
            ' the element plane and a component along X. Either pair is applied only when one of
            ' its ends exceeds 1e-4 in size.
            soll_da_glob_a_palo_nz(-pls1, db.pm2_teta(ipm), pzn1, pxn1)
            soll_da_glob_a_palo_nz(-pls2, db.pm2_teta(ipm), pzn2, pxn2)
            If System.Math.Abs(pzn1) > 0.0001 OrElse System.Math.Abs(pzn2) > 0.0001 Then
                ' The plane follows the same teta test used when the beam was oriented.
                If db.pm2_teta(ipm) = 0 Then
                    m3d.EleTraveWinkler(i).AggiungiCaricoTrapezioPianoXZ(pzn1, pzn2)
                Else
                    m3d.EleTraveWinkler(i).AggiungiCaricoTrapezioPianoXY(pzn1, pzn2)
                End If
            End If
            If System.Math.Abs(pxn1) > 0.0001 OrElse System.Math.Abs(pxn2) > 0.0001 Then
                m3d.EleTraveWinkler(i).AggiungiCaricoTrapezioX(pxn1, pxn2)
            End If
        Next i

    End Sub

    '===========================================================
    Friend Sub calc_soll_archivia_spos_palo( _
                    ByVal db As DBPalificate, ByVal ri As DBRisultati, _
                    ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, _
                    ByVal m3d As Fs3Modello)

        ' Stores the head displacements, rounded to 2 decimals. The head is node 1 of the last
        ' beam. Nothing is written when there is no beam or that node is missing.
        If m3d.NumeroEleTraveWinkler <= 0 Then Return
        Dim nd As Fs3Nodo = m3d.EleTraveWinkler(m3d.NumeroEleTraveWinkler - 1).Nodo(1)
        If nd Is Nothing Then Return

        ' Archivio i risultati.
        ri.sp3_tpTx(icas, ises, ipm, System.Math.Round( _
                    nd.SpostamentoX, 2))
        ri.sp3_tpTy(icas, ises, ipm, System.Math.Round( _
                    nd.SpostamentoY, 2))
        ri.sp3_tpTz(icas, ises, ipm, System.Math.Round( _
                    nd.SpostamentoZ, 2))

    End Sub

    '===========================================================
    Friend Sub calc_soll_archivia_soll_palo( _
                    ByVal db As DBPalificate, ByVal ri As DBRisultati, _
                    ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer, _
                    ByVal m3d As Fs3Modello)

        ' For each stored section k of the pile's typology, finds the beam that contains its
        ' coordinate and stores the forces at that point, rounded to 2 decimals. A pile without a
        ' typology (itpc < 0) is skipped.
        Dim itpc As Integer = ri.pm2_itp(ipm)
        If itpc < 0 Then Return
        Dim d As Double = db.tp3_diametro_med_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), False)

        For k As Integer = 0 To ri.tp2_prn(itpc) - 1

            ' Ricerca la trave del modello che contiene la quota k.
            For i As Integer = 0 To m3d.NumeroEleTraveWinkler - 1
                ' za and zb are the negated distances from the head to the beam's node 0 and node
                ' 1. Section coordinates use the same signed convention.
                Dim za As Double = -G3d.DistanzaPuntoPunto( _
                            m3d.EleTraveWinkler(m3d.NumeroEleTraveWinkler - 1).Nodo(1).Coordinate, _
                            m3d.EleTraveWinkler(i).Nodo(0).Coordinate)
                Dim zb As Double = -G3d.DistanzaPuntoPunto( _
                            m3d.EleTraveWinkler(m3d.NumeroEleTraveWinkler - 1).Nodo(1).Coordinate, _
                            m3d.EleTraveWinkler(i).Nodo(1).Coordinate)
                Dim s As SdcSestettoSol = Nothing
                ' A coordinate on a node (within 1e-6) may belong to two beams. The stored
                ' Posizione picks the side: StrettoASinistra reads the end of beam i-1, and
                ' StrettoADestra reads the start of beam i+1. At the first or last beam, the value
                ' is read from the beam itself.
                If System.Math.Abs(ri.tp2_prz(itpc, k).Coordinata - za) <= 0.000001 Then
                    If ri.tp2_prz(itpc, k).Posizione = MatCoordLim.TipoPosizione.StrettoASinistra Then
                        If i > 0 Then
                            s = m3d.EleTraveWinkler(i - 1).Sollecitazioni( _
                                        m3d.EleTraveWinkler(i - 1).Lunghezza)
                        Else
                            s = m3d.EleTraveWinkler(i).Sollecitazioni(0)
                        End If
                    Else
                        s = m3d.EleTraveWinkler(i).Sollecitazioni(0)
                    End If
                ElseIf System.Math.Abs(ri.tp2_prz(itpc, k).Coordinata - zb) <= 0.000001 Then
                    If ri.tp2_prz(itpc, k).Posizione = MatCoordLim.TipoPosizione.StrettoADestra Then
                        If i < m3d.NumeroEleTraveWinkler - 1 Then
                            s = m3d.EleTraveWinkler(i + 1).Sollecitazioni(0)
                        Else
                            s = m3d.EleTraveWinkler(i).Sollecitazioni( _
                                        m3d.EleTraveWinkler(i).Lunghezza)
                        End If
                    Else
                        s = m3d.EleTraveWinkler(i).Sollecitazioni( _
                                    m3d.EleTraveWinkler(i).Lunghezza)
                    End If
                ElseIf za <= ri.tp2_prz(itpc, k).Coordinata AndAlso _
                            zb >= ri.tp2_prz(itpc, k).Coordinata Then
                    Dim dx As Double = ri.tp2_prz(itpc, k).Coordinata - za
                    s = m3d.EleTraveWinkler(i).Sollecitazioni(dx)
                End If

                ' Se trovo la sollecitazione scrivo i risultati e termino.
                If Not s Is Nothing Then

                    Dim N_Nx As Double = 0
                    Dim N_Ny As Double = 0
                    Dim N_Nz As Double = 0
                    Dim M_Mx As Double = 0
                    Dim M_My As Double = 0
                    Dim M_Mz As Double = 0
                    ' Beam axes are mapped back to the stored axes, following the same teta test
                    ' that chose the beam orientation. With teta = 0, Nx = NorZ, Ny = -NorY and Nz
                    ' = NorX, and moments follow the same pattern.
                    If db.pm2_teta(ipm) = 0 Then
                        N_Nx = s.NorZ
                        N_Ny = -s.NorY
                        N_Nz = s.NorX

                        M_Mx = s.MomZ
                        M_My = -s.MomY
                        M_Mz = s.MomX
                    Else
                        N_Nx = s.NorY
                        N_Ny = s.NorZ
                        N_Nz = s.NorX

                        M_Mx = s.MomY
                        M_My = s.MomZ
                        M_Mz = s.MomX
                    End If

                    ' For seismic cases with kinematic interaction enabled, the extra moment mom
                    ' is split between the two bending directions in proportion to the moment
                    ' sizes. The shear change N_damp is 2·mom / (ndmom·d), and stays 0 when that
                    ' divisor is not positive. Example: M_Mx = 30 and M_My = 40 give mmod = 50, so
                    ' mom = 10 gives T_x = 6 and T_y = 8.
                    If db.cc2_sism(icas) AndAlso db.vv2_ici_mcal <> MCalPaloIntCinematica.No Then
                        ' Se sisma considero l'interazione cinematica e abbatto il taglio.
                        Dim mom As Double = interazione_mom_(db, ri, ipm, icas, k)

                        'L'effetto dell'interazione cinematica sullo sforzo normale è incluso fra gli effetti inerziali.
                        Dim N_damp As Double = 0
                        If db.vv2_ici_ndmom * d > 0 Then
                            N_damp = 2 * mom / (db.vv2_ici_ndmom * d)
                        End If

                        Dim T_x As Double = 0
                        Dim T_y As Double = 0
                        Dim N_x As Double = 0
                        Dim N_y As Double = 0
                        If Math.Abs(M_Mx) > 0 AndAlso Math.Abs(M_My) > 0 Then
                            Dim mmod As Double = System.Math.Sqrt(M_Mx * M_Mx + M_My * M_My)
                            Dim cs_x As Double = System.Math.Abs(M_Mx) / mmod
                            Dim cs_y As Double = System.Math.Abs(M_My) / mmod
                            T_x = mom * cs_x
                            T_y = mom * cs_y
                            N_x = N_damp * cs_x
                            N_y = N_damp * cs_y
                        ElseIf Math.Abs(M_My) > 0 Then
                            T_y = mom
                            N_y = N_damp
                        Else
                            T_x = mom
                            N_x = N_damp
                        End If

                        ' Each moment grows in size while keeping its sign. The paired shear
                        ' changes with the opposite sign: x pairs with Ny, and y pairs with Nx.
                        If M_Mx < 0 Then
                            M_Mx = M_Mx - T_x
                            N_Ny = N_Ny + N_x
                        Else
                            M_Mx = M_Mx + T_x
                            N_Ny = N_Ny - N_x
                        End If
                        If M_My < 0 Then
                            M_My = M_My - T_y
                            N_Nx = N_Nx + N_y
                        Else
                            M_My = M_My + T_y
                            N_Nx = N_Nx - N_y
                        End If

                    End If

                    ri.so3_Nx(icas, ises, ipm, k, System.Math.Round(N_Nx, 2))
                    ri.so3_Ny(icas, ises, ipm, k, System.Math.Round(N_Ny, 2))
                    ri.so3_Nz(icas, ises, ipm, k, System.Math.Round(N_Nz, 2))
                    ri.so3_Mx(icas, ises, ipm, k, System.Math.Round(M_Mx, 2))
                    ri.so3_My(icas, ises, ipm, k, System.Math.Round(M_My, 2))
                    ri.so3_Mz(icas, ises, ipm, k, System.Math.Round(M_Mz, 2))
                    ' Only the first beam that matches is used. If no beam matches, nothing is
                    ' written for section k.
                    Exit For
                End If

            Next

        Next

    End Sub


End Module
