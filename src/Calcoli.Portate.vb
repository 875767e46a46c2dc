' Computes pile bearing capacity for the palificate database. calc_portata_dati_ builds a
' GeoDatiPalo for one pile model, runs its Calcola with options that calc_portata_imposta_opzioni
' loads from the global parameters, and fills one set of per-layer method choices per family.
' calc_portata_ and calc_portate_ both call calc_portata_dati_ first and then call
' calc_portata_caso once per load case, passing the same data, method lists and options each time.
' calc_portate_ also copies each case's results into DBRisultati: profile values interpolated at
' the stored depths, per-layer and total capacities, averaged moduli, the mobilization curve and
' an interaction moment per layer.
Imports IS_Norme
Imports OmniaIS
Imports PROGEO
Imports ROCK
Imports TERRENI

Partial Module Calcoli
    ''' <summary>
    ''' Runs the capacity calculation for pile model ipm and, when rl is given, writes method
    ''' descriptions into that report container. Returns False only when data preparation fails;
    ''' otherwise it returns True after the selected cases have run.
    ''' </summary>
    Friend Function calc_portata_(db As DBPalificate, ipm As Integer, icas As Integer, rl As IRelInsElementi, umcon As UMisConvenzioni, eer As IErrAscoltatoreEsteso) As Boolean
        Dim oc As New GeoPalo.OpzCalcolo
        calc_portata_imposta_opzioni(oc)

        Dim orl As GeoPalo.OpzRelazione = Nothing
        ' orl stays Nothing when no report container is passed, and then calc_portata_dati_ skips
        ' every method description.
        If rl IsNot Nothing Then
            orl = New GeoPalo.OpzRelazione(rl)
            If umcon IsNot Nothing Then
                orl.UMConvenzioni = umcon
            End If
        End If

        Dim dp As GeoDatiPalo = Nothing
        Dim imqb As IList(Of GeoPaloInsMetQb) = Nothing
        Dim imqs As IList(Of GeoPaloInsMetQs) = Nothing
        Dim imra As IList(Of GeoPaloInsMetRa) = Nothing
        Dim imks As IList(Of GeoPaloInsMetKs) = Nothing
        Dim imtr As IList(Of GeoPaloInsMetTr) = Nothing

        If calc_portata_dati_(db, ipm, oc, orl, dp, imqb, imqs, imra, imks, imtr, eer) = False Then
            Return False
        End If

        Dim ine = 0
        Dim fin = db.cc2_nro - 1

        ' An in-range icas restricts the loop to that one case. For example, with cc2_nro = 4,
        ' icas = 2 runs only case 2, while icas = -1 or 4 runs cases 0 to 3. With cc2_nro = 0, fin
        ' is -1 and no case runs.
        If icas >= 0 AndAlso icas < db.cc2_nro Then
            ine = icas
            fin = icas
        End If

        For ica = ine To fin

            calc_portata_caso(db, ica, dp, imqb, imqs, imra, imks, imtr, oc, orl, eer)

        Next

        Return True
    End Function
    ''' <summary>
    ''' Computes every typology listed in ri and stores its per-case results. It stops with False on
    ''' an undefined typology (negative model index), on failed data preparation, or on a
    ''' mobilization curve that does not fit. No report is produced here.
    ''' </summary>
    Private Function calc_portate_(db As DBPalificate, ri As DBRisultati, ies As IMsgEsecuzione) As Boolean
        ies.MsgAscoltatore.Messaggio("Calcolo della capacità portante per le tipologie definite.", Msg.TipoMessaggio.Informazione)
        Dim oc As New GeoPalo.OpzCalcolo
        calc_portata_imposta_opzioni(oc)

        Dim dp As GeoDatiPalo = Nothing
        Dim imqb As IList(Of GeoPaloInsMetQb) = Nothing
        Dim imqs As IList(Of GeoPaloInsMetQs) = Nothing
        Dim imra As IList(Of GeoPaloInsMetRa) = Nothing
        Dim imks As IList(Of GeoPaloInsMetKs) = Nothing
        Dim imtr As IList(Of GeoPaloInsMetTr) = Nothing

        For ti = 0 To ri.tp2_nro - 1
            If ri.tp2_ipm(ti) < 0 Then
                ies.ErrAscoltatore.Errore(String.Format(" - Tipologia {0} non definita.", ti + 1), Err.LivelloErrore.Fatale)
                Return False
            End If
            ies.MsgAscoltatore.Messaggio(String.Format(" - Tipologia {0} di {1} ({2}).", ti + 1, ri.tp2_nro, db.tp3_nome_palo_(db.pm2_tpa(ri.tp2_ipm(ti)), db.pm2_ipa(ri.tp2_ipm(ti)), True, True)), Msg.TipoMessaggio.Informazione)

            ' dp and the method lists are replaced for each typology through the ByRef parameters,
            ' so the case loop below always reads the current typology's data.
            If calc_portata_dati_(db, ri.tp2_ipm(ti), oc, Nothing, dp, imqb, imqs, imra, imks, imtr, ies.ErrAscoltatoreEsteso) = False Then
                Return False
            End If
            For ica = 0 To db.cc2_nro - 1
                ies.MsgAscoltatore.Messaggio(String.Format("   Caso {0} di {1}.", ica + 1, db.cc2_nro), Msg.TipoMessaggio.Informazione)

                calc_portata_caso(db, ica, dp, imqb, imqs, imra, imks, imtr, oc, Nothing, ies.ErrAscoltatoreEsteso)

                ' ipac is reset only per case, not per result point. Each point's search resumes
                ' where the previous one stopped, so the result depths must come in the same order
                ' as the QcZ profile.
                Dim ipac As Integer = 0   'Prime posizioni in quanto crescenti. (i pali non sono palatime)
                ' All outputs are zeroed first, so a depth that matches no profile point, where
                ' the scan ends with ipac = QcNumero, keeps zeros.
                For ip = 0 To ri.tp2_prn(ti) - 1
                    ri.tp3_prg_svt(ica, ti, ip, 0R)
                    ri.tp3_prg_pne(ica, ti, ip, 0R)
                    ri.tp3_prg_sv1(ica, ti, ip, 0R)
                    ri.tp3_prg_fsc(ica, ti, ip, 0R)
                    ri.tp3_prg_fst(ica, ti, ip, 0R)
                    ri.tp3_prg_plc(ica, ti, ip, 0R)
                    ri.tp3_prg_kso(ica, ti, ip, 0R)
                    ri.tp3_prg_liqcrr(ica, ti, ip, 0R)
                    ri.tp3_prg_liqcsr(ica, ti, ip, 0R)
                    ri.tp3_prg_liqfs(ica, ti, ip, 0R)

                    ' The stored coordinate runs along the pile axis. It is projected to vertical
                    ' with the cosine of teta (in degrees) and shifted by eo2_zppo. For example,
                    ' 10 at teta = 60 gives 5, and with zppo = 2 the result is 7.
                    Dim cz As MatCoordLim = ri.tp2_prz(ti, ip)

                    cz.Coordinata = cz.Coordinata * Math.Cos(db.pm2_teta(ri.tp2_ipm(ti)) * Math.PI / 180.0)
                    cz.Coordinata = cz.Coordinata + db.eo2_zppo

                    While ipac < dp.QcNumero
                        ' An exact match through the type's = operator is tried first; its values
                        ' are copied with no interpolation.
                        If cz = dp.QcZ(ipac) Then
                            ri.tp3_prg_svt(ica, ti, ip, dp.QcTensSigmav(ipac))
                            ri.tp3_prg_pne(ica, ti, ip, dp.QcTensPressNeut(ipac))
                            ri.tp3_prg_sv1(ica, ti, ip, dp.QcTensSigma1v(ipac))
                            ri.tp3_prg_fsc(ica, ti, ip, dp.Portate.QcFsc(ipac) * dp.QcDiamPaloQsc(ipac) * Math.PI)    'Qsc * Pi*D
                            ri.tp3_prg_fst(ica, ti, ip, dp.Portate.QcFst(ipac) * dp.QcDiamPaloQst(ipac) * Math.PI)    'Qst * Pi*D
                            ri.tp3_prg_plc(ica, ti, ip, dp.Portate.QcPlc(ipac))
                            ri.tp3_prg_kso(ica, ti, ip, dp.Portate.QcKso(ipac))
                            ri.tp3_prg_liqcrr(ica, ti, ip, dp.QcLiqCRR(ipac))
                            ri.tp3_prg_liqcsr(ica, ti, ip, dp.QcLiqCSR(ipac))
                            ri.tp3_prg_liqfs(ica, ti, ip, dp.QcLiqFs(ipac))
                            Exit While
                        ElseIf cz.Coordinata = dp.QcZ(ipac).Coordinata Then
                            If ipac < dp.QcNumero - 1 AndAlso cz.Coordinata = dp.QcZ(ipac + 1).Coordinata Then
                                ipac += 1
                                Continue While
                            End If
                            If ipac < dp.QcNumero - 2 AndAlso cz.Coordinata = dp.QcZ(ipac + 2).Coordinata Then
                                ipac += 1
                                Continue While
                            End If
                            ri.tp3_prg_svt(ica, ti, ip, dp.QcTensSigmav(ipac))
                            ri.tp3_prg_pne(ica, ti, ip, dp.QcTensPressNeut(ipac))
                            ri.tp3_prg_sv1(ica, ti, ip, dp.QcTensSigma1v(ipac))
                            ri.tp3_prg_fsc(ica, ti, ip, dp.Portate.QcFsc(ipac) * dp.QcDiamPaloQsc(ipac) * Math.PI)    'Qsc * Pi*D
                            ri.tp3_prg_fst(ica, ti, ip, dp.Portate.QcFst(ipac) * dp.QcDiamPaloQst(ipac) * Math.PI)    'Qst * Pi*D
                            ri.tp3_prg_plc(ica, ti, ip, dp.Portate.QcPlc(ipac))
                            ri.tp3_prg_kso(ica, ti, ip, dp.Portate.QcKso(ipac))
                            ri.tp3_prg_liqcrr(ica, ti, ip, dp.QcLiqCRR(ipac))
                            ri.tp3_prg_liqcsr(ica, ti, ip, dp.QcLiqCSR(ipac))
                            ri.tp3_prg_liqfs(ica, ti, ip, dp.QcLiqFs(ipac))
                            Exit While
                        ElseIf dp.QcZ(ipac).Coordinata < cz.Coordinata AndAlso ipac > 0 Then
                            If dp.QcZ(ipac - 1).Coordinata >= cz.Coordinata Then
                                ' Linear interpolation uses the fraction DxCz/DxQc. For example,
                                ' QcZ = 5 and 3 with cz = 4 gives -1/-2 = 0.5, so sigma values of
                                ' 100 and 140 give 120. DxQc cannot be zero here because
                                ' QcZ(ipac-1) >= cz > QcZ(ipac).
                                Dim DxCz As Double = cz.Coordinata - dp.QcZ(ipac - 1).Coordinata
                                Dim DxQc As Double = dp.QcZ(ipac).Coordinata - dp.QcZ(ipac - 1).Coordinata
                                Dim DySs As Double = dp.QcTensSigmav(ipac) - dp.QcTensSigmav(ipac - 1)
                                Dim DyPn As Double = dp.QcTensPressNeut(ipac) - dp.QcTensPressNeut(ipac - 1)
                                Dim DyS1 As Double = dp.QcTensSigma1v(ipac) - dp.QcTensSigma1v(ipac - 1)
                                ' Each end is multiplied by its own diameter before differencing,
                                ' so a change of diameter between the two points is interpolated
                                ' too.
                                Dim DyQc As Double = (dp.Portate.QcFsc(ipac) * dp.QcDiamPaloQsc(ipac) - dp.Portate.QcFsc(ipac - 1) * dp.QcDiamPaloQsc(ipac - 1)) * Math.PI
                                Dim DySc As Double = (dp.Portate.QcFst(ipac) * dp.QcDiamPaloQst(ipac) - dp.Portate.QcFst(ipac - 1) * dp.QcDiamPaloQst(ipac - 1)) * Math.PI
                                Dim DyQp As Double = dp.Portate.QcPlc(ipac) - dp.Portate.QcPlc(ipac - 1)
                                Dim DyKs As Double = dp.Portate.QcKso(ipac) - dp.Portate.QcKso(ipac - 1)
                                Dim DyRc As Double = dp.QcLiqCRR(ipac) - dp.QcLiqCRR(ipac - 1)
                                Dim DyRs As Double = dp.QcLiqCSR(ipac) - dp.QcLiqCSR(ipac - 1)
                                ' If either safety factor is infinite, the difference would be NaN
                                ' or infinite. The increment is then kept at 0, so the stored
                                ' value is the ipac-1 value.
                                Dim DyLq As Double = 0R
                                If Double.IsInfinity(dp.QcLiqFs(ipac)) = False AndAlso Double.IsInfinity(dp.QcLiqFs(ipac - 1)) = False Then
                                    DyLq = dp.QcLiqFs(ipac) - dp.QcLiqFs(ipac - 1)
                                End If
                                ri.tp3_prg_svt(ica, ti, ip, dp.QcTensSigmav(ipac - 1) + DySs * DxCz / DxQc)
                                ri.tp3_prg_pne(ica, ti, ip, dp.QcTensPressNeut(ipac - 1) + DyPn * DxCz / DxQc)
                                ri.tp3_prg_sv1(ica, ti, ip, dp.QcTensSigma1v(ipac - 1) + DyS1 * DxCz / DxQc)
                                ri.tp3_prg_fsc(ica, ti, ip, dp.Portate.QcFsc(ipac - 1) * dp.QcDiamPaloQsc(ipac - 1) * Math.PI + DyQc * DxCz / DxQc)    'Qsc * Pi*D
                                ri.tp3_prg_fst(ica, ti, ip, dp.Portate.QcFst(ipac - 1) * dp.QcDiamPaloQst(ipac - 1) * Math.PI + DySc * DxCz / DxQc)    'Qst * Pi*D
                                ri.tp3_prg_plc(ica, ti, ip, dp.Portate.QcPlc(ipac - 1) + DyQp * DxCz / DxQc)
                                ri.tp3_prg_kso(ica, ti, ip, dp.Portate.QcKso(ipac - 1) + DyKs * DxCz / DxQc)
                                ri.tp3_prg_liqcrr(ica, ti, ip, dp.QcLiqCRR(ipac - 1) + DyRc * DxCz / DxQc)
                                ri.tp3_prg_liqcsr(ica, ti, ip, dp.QcLiqCSR(ipac - 1) + DyRs * DxCz / DxQc)
                                ri.tp3_prg_liqfs(ica, ti, ip, dp.QcLiqFs(ipac - 1) + DyLq * DxCz / DxQc)

                                Exit While
                            End If
                        End If
                        ' Neither match nor bracketing at this point, so the scan moves on to the
                        ' next profile point.
                        ipac += 1
                    End While
                Next
                ' Per-layer partial results for the Portate.StNumero layers of this case.
                For ist = 0 To dp.Portate.StNumero - 1
                    ri.tp3_por_QstParz(ica, ti, ist, dp.Portate.QstParz(ist))
                    ri.tp3_por_SDstParz(ica, ti, ist, dp.Portate.QsSDtParz(ist))
                    ri.tp3_por_QscParz(ica, ti, ist, dp.Portate.QscParz(ist))
                    ri.tp3_por_SDscParz(ica, ti, ist, dp.Portate.QsSDcParz(ist))
                    ri.tp3_por_TrcParz(ica, ti, ist, dp.Portate.TrcParz(ist))
                    ri.tp3_por_KsoParz(ica, ti, ist, dp.Portate.KsoMed(ist))
                Next
                ri.tp3_por_Qst(ica, ti, dp.Portate.Qst)
                ri.tp3_por_Qsc(ica, ti, dp.Portate.Qsc)
                ri.tp3_por_Qbc(ica, ti, dp.Portate.Qbc)
                ri.tp3_por_SDbc(ica, ti, dp.Portate.QbSDc)
                ri.tp3_por_Qtt(ica, ti, dp.Portate.Qtt)
                ri.tp3_por_Qtc(ica, ti, dp.Portate.Qtc)
                ri.tp3_por_Trtr(ica, ti, dp.Portate.TrcTrasl)
                ri.tp3_por_Trro(ica, ti, dp.Portate.TrcRotaz)
                ri.tp3_por_Kso(ica, ti, dp.Portate.Kso)

                ' Each averaged modulus defaults to 0 and is replaced by QcMedTerModE1 over a
                ' profile index range only when both bounds are non-negative. A negative bound
                ' means there is no range.
                For ist = 0 To dp.Portate.StNumero - 1
                    ri.tp3_gru_ModE1ms(ica, ti, ist, 0R)
                    If dp.StQc0(ist) >= 0 AndAlso dp.StQc1(ist) >= 0 Then
                        ri.tp3_gru_ModE1ms(ica, ti, ist, dp.QcMedTerModE1(dp.StQc0(ist), dp.StQc1(ist)))
                    End If
                Next
                ri.tp3_gru_ModE1msm(ica, ti, 0R)
                If dp.PaQcTer0 >= 0 AndAlso dp.PaQcTer1 >= 0 Then
                    ri.tp3_gru_ModE1msm(ica, ti, dp.QcMedTerModE1(dp.PaQcTer0, dp.PaQcTer1))
                End If
                ri.tp3_gru_ModE1mb(ica, ti, 0R)
                If dp.PaQcZInfQb0 >= 0 AndAlso dp.PaQcZInfQb1 >= 0 Then
                    ri.tp3_gru_ModE1mb(ica, ti, dp.QcMedTerModE1(dp.PaQcZInfQb0, dp.PaQcZInfQb1))
                End If
                ' A nonzero return from storing the mobilization curve means the point capacity
                ' was exceeded, and the whole run stops as fatal.
                If ri.db3_db_scrivi_curmob_(ti, ica, dp.CurvaDiMobilitazione.Curva) <> 0 Then
                    ies.ErrAscoltatore.Errore("Raggiunto il numero massimo di punti per la curva di mobilitazione.", Err.LivelloErrore.Fatale)
                    Return False
                End If

                ' The interaction moment is computed only for layers whose st2_strdic flag is
                ' False; for the other layers 0 is stored.
                For ist = 0 To db.st2_strnro(db.pm2_ist(ri.tp2_ipm(ti))) - 1
                    Dim Mp As Double = 0R
                    If db.st2_strdic(db.pm2_ist(ri.tp2_ipm(ti)), ist) = False Then
                        Mp = interazione_nikolaou_(db, ri, ri.tp2_ipm(ti), ica, ist)
                    End If
                    ri.tp3_ici_MmaxInt(ica, ti, ist, Mp)
                Next

            Next
        Next

        Return True
    End Function

    ''' <summary>
    ''' Copies global parameter group 2 into the calculation options. Each mobilization array has
    ''' five entries indexed by execution condition; the Condizione4 entries come from indexes 29 to
    ''' 34 rather than following the 4 to 27 sequence. g_dp is read on every call, so parameter
    ''' changes take effect on the next calculation. The option CurMobUsaCTr is always switched off.
    ''' </summary>
    Friend Sub calc_portata_imposta_opzioni(ByVal ocal As GeoPalo.OpzCalcolo)
        ocal.QsCoeffTraz = g_dp.ParGlo(2).ParDouble(1)
        ocal.DzMax = g_dp.ParGlo(2).ParDouble(0)
        ocal.QbNDInfluSup = g_dp.ParGlo(2).ParDouble(2)
        ocal.QbNDInfluInf = g_dp.ParGlo(2).ParDouble(3)
        ocal.QaacNDInfluSup = g_dp.ParGlo(2).ParDouble(38)
        ocal.QaacNDInfluInf = g_dp.ParGlo(2).ParDouble(39)
        ocal.QaacNDDistuQc = g_dp.ParGlo(2).ParDouble(36)
        ocal.QaatNDDistuQt = g_dp.ParGlo(2).ParDouble(37)
        ocal.SDbMobilNon(Geo.ModEsecPalo.Condizione0) = g_dp.ParGlo(2).ParDouble(4)
        ocal.SDbMobilNon(Geo.ModEsecPalo.Condizione1) = g_dp.ParGlo(2).ParDouble(5)
        ocal.SDbMobilNon(Geo.ModEsecPalo.Condizione2) = g_dp.ParGlo(2).ParDouble(6)
        ocal.SDbMobilNon(Geo.ModEsecPalo.Condizione3) = g_dp.ParGlo(2).ParDouble(7)
        ocal.SDbMobilNon(Geo.ModEsecPalo.Condizione4) = g_dp.ParGlo(2).ParDouble(29)
        ocal.SDbMobilCoe(Geo.ModEsecPalo.Condizione0) = g_dp.ParGlo(2).ParDouble(8)
        ocal.SDbMobilCoe(Geo.ModEsecPalo.Condizione1) = g_dp.ParGlo(2).ParDouble(9)
        ocal.SDbMobilCoe(Geo.ModEsecPalo.Condizione2) = g_dp.ParGlo(2).ParDouble(10)
        ocal.SDbMobilCoe(Geo.ModEsecPalo.Condizione3) = g_dp.ParGlo(2).ParDouble(11)
        ocal.SDbMobilCoe(Geo.ModEsecPalo.Condizione4) = g_dp.ParGlo(2).ParDouble(30)
        ocal.SDbMobilRoc(Geo.ModEsecPalo.Condizione0) = g_dp.ParGlo(2).ParDouble(12)
        ocal.SDbMobilRoc(Geo.ModEsecPalo.Condizione1) = g_dp.ParGlo(2).ParDouble(13)
        ocal.SDbMobilRoc(Geo.ModEsecPalo.Condizione2) = g_dp.ParGlo(2).ParDouble(14)
        ocal.SDbMobilRoc(Geo.ModEsecPalo.Condizione3) = g_dp.ParGlo(2).ParDouble(15)
        ocal.SDbMobilRoc(Geo.ModEsecPalo.Condizione4) = g_dp.ParGlo(2).ParDouble(31)
        ocal.SDsMobilNon(Geo.ModEsecPalo.Condizione0) = g_dp.ParGlo(2).ParDouble(16)
        ocal.SDsMobilNon(Geo.ModEsecPalo.Condizione1) = g_dp.ParGlo(2).ParDouble(17)
        ocal.SDsMobilNon(Geo.ModEsecPalo.Condizione2) = g_dp.ParGlo(2).ParDouble(18)
        ocal.SDsMobilNon(Geo.ModEsecPalo.Condizione3) = g_dp.ParGlo(2).ParDouble(19)
        ocal.SDsMobilNon(Geo.ModEsecPalo.Condizione4) = g_dp.ParGlo(2).ParDouble(32)
        ocal.SDsMobilCoe(Geo.ModEsecPalo.Condizione0) = g_dp.ParGlo(2).ParDouble(20)
        ocal.SDsMobilCoe(Geo.ModEsecPalo.Condizione1) = g_dp.ParGlo(2).ParDouble(21)
        ocal.SDsMobilCoe(Geo.ModEsecPalo.Condizione2) = g_dp.ParGlo(2).ParDouble(22)
        ocal.SDsMobilCoe(Geo.ModEsecPalo.Condizione3) = g_dp.ParGlo(2).ParDouble(23)
        ocal.SDsMobilCoe(Geo.ModEsecPalo.Condizione4) = g_dp.ParGlo(2).ParDouble(33)
        ocal.SDsMobilRoc(Geo.ModEsecPalo.Condizione0) = g_dp.ParGlo(2).ParDouble(24)
        ocal.SDsMobilRoc(Geo.ModEsecPalo.Condizione1) = g_dp.ParGlo(2).ParDouble(25)
        ocal.SDsMobilRoc(Geo.ModEsecPalo.Condizione2) = g_dp.ParGlo(2).ParDouble(26)
        ocal.SDsMobilRoc(Geo.ModEsecPalo.Condizione3) = g_dp.ParGlo(2).ParDouble(27)
        ocal.SDsMobilRoc(Geo.ModEsecPalo.Condizione4) = g_dp.ParGlo(2).ParDouble(34)

        ocal.CurMobUsaCTr = False
    End Sub

    ''' <summary>
    ''' Builds the pile data for model ipm from proxy objects over the database's pile geometry and
    ''' stratigraphy, then adds the SPT and CPT tests linked to the model in their stored order.
    ''' </summary>
    Friend Function calc_portata_crea_datipalo_(db As DBPalificate, ipm As Integer) As GeoDatiPalo
        ' Imposta il palo modello.
        Dim dpalo As IGeoPalo
        dpalo = New PrxCalPalo(db, db.pm2_tpa(ipm), db.pm2_ipa(ipm), db.eo2_zppo, db.pm2_beta(ipm), db.pm2_teta(ipm))

        ' Imposta la stratigrafia.
        Dim stra As IGeoStratigrafia
        stra = New PrxCalStratigrafia(db, db.pm2_ist(ipm))

        Dim rstr As New GeoDatiPalo(dpalo, stra)

        For i = 0 To db.pm2_nspt(ipm) - 1
            rstr.ProvaSPTAggiungi(db.ps3_geoprova_(db.pm2_ispt(ipm, i)))
        Next
        For i = 0 To db.pm2_ncpt(ipm) - 1
            rstr.ProvaCPTAggiungi(db.pc3_geoprova_(db.pm2_icpt(ipm, i)))
        Next

        Return rstr
    End Function
    ''' <summary>
    ''' Prepares the calculated pile data and the per-layer method sets and returns them through
    ''' ByRef. If Calcola fails it returns False before the method lists are assigned, so on a first
    ''' call they stay Nothing.
    ''' </summary>
    Private Function calc_portata_dati_(db As DBPalificate, ipm As Integer, ocal As GeoPalo.OpzCalcolo, orel As GeoPalo.OpzRelazione, ByRef dp As GeoDatiPalo, ByRef imqb As IList(Of GeoPaloInsMetQb), ByRef imqs As IList(Of GeoPaloInsMetQs), ByRef imra As IList(Of GeoPaloInsMetRa), ByRef imks As IList(Of GeoPaloInsMetKs), ByRef imtr As IList(Of GeoPaloInsMetTr), eer As IErrAscoltatoreEsteso) As Boolean
        Dim rel As IRelInsElementi = Nothing
        If orel IsNot Nothing Then
            rel = orel.Relazione
        End If

        ' Calcola must run before ElencoMetodiAttivi below, which reads dp.
        dp = calc_portata_crea_datipalo_(db, ipm)
        If dp.Calcola(ocal, eer) = False Then
            Return False
        End If

        ' Each array holds one element per layer of the model's stratigraphy. Every element is
        ' filled from the model's own card for that layer and method family.
        Dim aqb(db.st2_strnro(db.pm2_ist(ipm)) - 1) As GeoPaloInsMetQb
        Dim aqs(db.st2_strnro(db.pm2_ist(ipm)) - 1) As GeoPaloInsMetQs
        Dim ara(db.st2_strnro(db.pm2_ist(ipm)) - 1) As GeoPaloInsMetRa
        Dim aks(db.st2_strnro(db.pm2_ist(ipm)) - 1) As GeoPaloInsMetKs
        Dim atr(db.st2_strnro(db.pm2_ist(ipm)) - 1) As GeoPaloInsMetTr

        For ist = 0 To db.st2_strnro(db.pm2_ist(ipm)) - 1
            aqb(ist) = New GeoPaloInsMetQb
            db.qb3_scrivi_insmetodi(db.pm3_schedaqb_(ipm, ist), aqb(ist))
            aqs(ist) = New GeoPaloInsMetQs
            db.qs3_scrivi_insmetodi(db.pm3_schedaqs_(ipm, ist), aqs(ist))
            ara(ist) = New GeoPaloInsMetRa
            db.ra3_scrivi_insmetodi(db.pm3_schedara_(ipm, ist), ara(ist))
            aks(ist) = New GeoPaloInsMetKs
            db.ks3_scrivi_insmetodi(db.pm3_schedaks_(ipm, ist), aks(ist))
            atr(ist) = New GeoPaloInsMetTr
            db.tr3_scrivi_insmetodi(db.pm3_schedatr_(ipm, ist), atr(ist))
        Next

        ' Arrays implement IList(Of T), so the filled arrays are handed back directly.
        imqb = aqb
        imqs = aqs
        imra = ara
        imks = aks
        imtr = atr

        ' For each method family, orel.Relazione is pointed at a new numbered container while the
        ' family's description is written. That container is then appended to the caller's
        ' container.
        If orel IsNot Nothing Then
            Dim rt As New RelETitolo("Descrizione dei metodi di calcolo utilizzati", 1, rel)
            Dim mae As Geo.MCalPaloQb()
            Dim rei As RelEInsElementi

            mae = GeoPalo.ElencoMetodiAttivi(dp, imqb)
            rei = New RelEInsElementi(RelEInsElementi.OpzioneLivTitoli.TitoliNumerati, 1)
            orel.Relazione = rei
            GeoPalo.DescrizioneMetodiQb(mae, orel)
            rel.Aggiungi(rei)

            Dim mas As Geo.MCalPaloQs()

            mas = GeoPalo.ElencoMetodiAttivi(dp, imqs)
            rei = New RelEInsElementi(RelEInsElementi.OpzioneLivTitoli.TitoliNumerati, 1)
            orel.Relazione = rei
            GeoPalo.DescrizioneMetodiQs(mas, orel)
            rel.Aggiungi(rei)

            ' The Ra description is added only when the pile type has a positive tp3_aat_num_
            ' count.
            If db.tp3_aat_num_(db.pm2_tpa(ipm), db.pm2_ipa(ipm)) > 0 Then
                Dim mar As Geo.MCalPaloRa()
                mar = GeoPalo.ElencoMetodiAttivi(dp, imra)
                rei = New RelEInsElementi(RelEInsElementi.OpzioneLivTitoli.TitoliNumerati, 1)
                orel.Relazione = rei
                GeoPalo.DescrizioneMetodiRa(mar, orel)
                rel.Aggiungi(rei)
            End If

            Dim mak As Geo.MCalPaloKs()
            mak = GeoPalo.ElencoMetodiAttivi(dp, imks)
            rei = New RelEInsElementi(RelEInsElementi.OpzioneLivTitoli.TitoliNumerati, 1)
            orel.Relazione = rei
            GeoPalo.DescrizioneMetodiKs(mak, orel)
            rel.Aggiungi(rei)

            Dim mat As Geo.MCalPaloTr()
            mat = GeoPalo.ElencoMetodiAttivi(dp, imtr)
            rei = New RelEInsElementi(RelEInsElementi.OpzioneLivTitoli.TitoliNumerati, 1)
            orel.Relazione = rei
            GeoPalo.DescrizioneMetodiTr(mat, orel)
            rel.Aggiungi(rei)

            ' orel.Relazione is set back to the caller's container; without this, later writes
            ' through orel, such as those from calc_portata_caso, would land in the last method
            ' section.
            orel.Relazione = rel
        End If
        Return True
    End Function

End Module
