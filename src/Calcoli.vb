' Computes pile-group quantities from the input database db and writes analysis results into ri.
' It places pile ends against soil strata, averages soil moduli and section properties along the
' shaft, and works out the extra settlement one pile induces on another and the seismic pile-soil
' interaction moments. It also rotates global actions into a pile's local frame. verifica_tutto
' runs the analysis as a fixed chain of stages, and any stage can stop it. calc_tipologie_ groups
' piles into typologies and fills ri.pm2_itp and the per-typology progressives ri.tp2_prz. The
' interaction functions read both of these, and they return 0 for any pile left without a
' typology.
Imports OmniaIS
Imports OmniaIS.Geo
Imports OmniaIS.G2d
Imports OmniaIS.Fis
Imports OmniaIS.NorNTC14gen08
Imports OmniaIS.Sda

Partial Module Calcoli
    ''' <summary>
    ''' Verifica se un palo è contenuto in uno strato. In caso affermativo
    ''' restituisce True
    ''' </summary>
    Friend Function palo_in_strato_base_(ByVal db As DBPalificate, ByVal ipm As Integer, ByVal istr As Integer) As Boolean
        ' estremi dello strato (locale)
        Dim z0str As Double = db.st3_strato_z0_(db.pm2_ist(ipm), istr)
        Dim z1str As Double = db.st3_strato_z1_(db.pm2_ist(ipm), istr)
        ' estremi palo (locale)
        Dim z0pal As Double
        Dim z1pal As Double
        ' tp3_estremi_z gives the pile ends in the pile's own reference. Both ends are shifted by
        ' eo2_zppo so they can be compared with the stratum bounds.
        Call db.tp3_estremi_z(db.pm2_tpa(ipm), db.pm2_ipa(ipm), db.pm2_beta(ipm), db.pm2_teta(ipm), z0pal, z1pal)
        z1pal += db.eo2_zppo
        z0pal += db.eo2_zppo
        ' From the comparisons in palo_in_strato_fusto_, z0pal is the lower pile end and
        ' z0str/z1str are the stratum top and bottom. True means the base lies in (z1str, z0str].
        ' Example: base -10 and stratum -8 to -12 gives -8 >= -10 and -12 < -10, so True. A base
        ' exactly on a stratum bottom belongs to the stratum below.
        If z0str >= z0pal AndAlso z1str < z0pal Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Calcola l'intersezione del fusto del palo con lo strato e riporta
    ''' z0 e z1 se esiste l'intersezione stessa
    ''' </summary>
    Friend Function palo_in_strato_fusto_(ByVal db As DBPalificate, ByVal ipm As Integer, ByVal istr As Integer, ByRef z0 As Double, ByRef z1 As Double) As Boolean
        ' estremi dello strato (locale)
        Dim z0str As Double = db.st3_strato_z0_(db.pm2_ist(ipm), istr)
        Dim z1str As Double = db.st3_strato_z1_(db.pm2_ist(ipm), istr)
        ' estremi palo (locale)
        Dim z0pal As Double
        Dim z1pal As Double
        Call db.tp3_estremi_z(db.pm2_tpa(ipm), db.pm2_ipa(ipm), db.pm2_beta(ipm), db.pm2_teta(ipm), z0pal, z1pal)
        z1pal += db.eo2_zppo
        z0pal += db.eo2_zppo
        ' There is no overlap when the pile bottom is at or above the stratum top, or the pile top
        ' is at or below the stratum bottom. Touching at a single level also counts as no overlap,
        ' and the outputs are zeroed.
        If z0pal >= z0str OrElse z1pal <= z1str Then
            z0 = 0
            z1 = 0
            Return False
        End If
        ' The overlap is clipped to both ranges, with z0 the upper bound and z1 the lower, so z0 -
        ' z1 is the thickness crossed. Example: stratum -2 to -6 and pile -10 to 0 give z0 = -2
        ' and z1 = -6, which is 4 units.
        z0 = Math.Min(z0str, z1pal)
        z1 = Math.Max(z1str, z0pal)
        Return True
    End Function
    ''' <summary>
    ''' Restituisce il cedimento max assoluto per l'analisi in ipm
    ''' prevede quindi la considerazione del caso SLU che combina
    ''' eventuali SLU-statica con sisma
    ''' </summary>
    Friend Function cedimento_max_(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas As Integer) As Double
        ' The case type picks the settlement limit of the pile's stratigraphy. The four SLU types
        ' use st2_cm_slu. SLD, Frequente and Rara use st2_cm_slei. Quasi_Permamente uses
        ' st2_cm_slel. Any other type falls through to 0.
        Select Case db.cc2_tipo(pcas)
            Case TipoCaso.SLU, TipoCaso.SLU_GEO, TipoCaso.SLU_EQU, TipoCaso.SLU_INC
                Return db.st2_cm_slu(db.pm2_ist(ppm))
            Case TipoCaso.SLD, TipoCaso.Frequente, TipoCaso.Rara
                Return db.st2_cm_slei(db.pm2_ist(ppm))
            Case TipoCaso.Quasi_Permamente
                Return db.st2_cm_slel(db.pm2_ist(ppm))
        End Select
        Return 0
    End Function
    ''' <summary>
    ''' Calcola lo sfavorevole o il favorevole
    ''' del peso proprio tenendo conto della nz.
    ''' </summary>
    ''' <param name="fa">fattori di amplificazione di norma</param>
    ''' <param name="pp">peso proprio senza segno</param>
    ''' <param name="nz">sforzo normale: se supera il peso favorevole si usa il favorevole</param>
    Friend Function peso_proprio_palo_(ByVal pp As Double, ByVal fa As Geo.FsAzioni, ByVal nz As Double) As Double
        Dim pp1 As Double
        Dim pp2 As Double

        pp1 = pp * fa.GammaG1Fav
        pp2 = pp * fa.GammaG1Sfa
        ' The favourable factor is used only while the axial force still exceeds the favourably
        ' factored weight. Example: pp 100, GammaG1Fav 1.0 and GammaG1Sfa 1.3 return 100 for nz
        ' 150, and 130 for nz 80 or nz 100.
        If nz - pp1 > 0 Then
            Return pp1
        End If
        Return pp2
    End Function
    ''' <summary>
    ''' Unlike peso_proprio_palo_, this always applies the unfavourable factor, whatever the axial
    ''' force.
    ''' </summary>
    Friend Function peso_proprio_entita_(ByVal pp As Double, ByVal fa As Geo.FsAzioni) As Double
        Return pp * fa.GammaG1Sfa
    End Function
    ''' <summary>
    ''' Restituisce il modulo e modulo gt medi del palo
    ''' </summary>
    Friend Sub dati_elater_medi_palo(ByVal db As DBPalificate, ByVal ipm As Integer, ByRef e1 As Double, ByRef g1 As Double)
        e1 = 0
        g1 = 0
        Dim ist As Integer = db.pm2_ist(ipm)
        Dim z0 As Double
        Dim z1 As Double
        Dim tot As Double = 0
        ' Thickness-weighted average over the strata the shaft crosses, using the clipped
        ' thickness from palo_in_strato_fusto_. Example: 4 units at E 10 and 6 units at E 20 give
        ' (40 + 120) / 10 = 16.
        For q As Integer = 0 To db.st2_strnro(ist) - 1
            If palo_in_strato_fusto_(db, ipm, q, z0, z1) Then
                Dim dz As Double = z0 - z1
                tot += dz
                e1 += db.tt2_mode1(db.st2_strtt(ist, q)) * dz
                g1 += db.tt2_modg1(db.st2_strtt(ist, q)) * dz
            End If
        Next
        ' If the shaft crosses no stratum, both averages stay 0 instead of dividing by zero.
        If tot > 0 Then
            e1 /= tot
            g1 /= tot
        Else
            e1 = 0
            g1 = 0
        End If
    End Sub
    ''' <summary>
    ''' Restituisce le caratteristiche medie sul palo 
    ''' </summary>
    ''' <param name="ep">modulo normale elastico o</param>
    ''' <param name="ap">area o</param>
    ''' <param name="jp">momento d'inerzia o</param>
    ''' <param name="ra">rapporto area anima / area tot</param>
    Friend Sub dati_elasez_medi_palo(ByVal db As DBPalificate, ByVal tpa As TipoPalo, ByVal ipa As Integer, _
                                     ByRef ep As Double, ByRef ap As Double, ByRef jp As Double, ByRef ra As Double)
        ep = 0
        ap = 0
        jp = 0
        ra = 0
        ' All outputs start at 0, so a pile type not handled below returns zeros.
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                ep = db.no3_cls_tc_Ecm_(ipa)
                ' Area and inertia come from the mean of tc2_db0 and tc2_db1, and the whole
                ' section counts, so ra is 1.
                ap = AreaCerchio(0.5 * (db.tc2_db0(ipa) + db.tc2_db1(ipa)))
                jp = MomJCerchio(0.5 * (db.tc2_db0(ipa) + db.tc2_db1(ipa)))
                ra = 1
            Case TipoPalo.Micropalo
                ' modulo
                Dim kss As Double = db.no3_acc_tm_E_(ipa) / db.no3_cls_tm_Ecm_(ipa)
                ' kss is no3_acc_tm_E_ over no3_cls_tm_Ecm_, and ep returns no3_cls_tm_Ecm_. The
                ' ring between tm2_din and tm2_des is scaled by kss, while the inner disc and the
                ' outer ring up to tm2_dpr are scaled by tm2_prmi and tm2_prme. ap and jp are
                ' therefore expressed relative to ep. ra divides ap by the full disc of diameter
                ' tm2_dpr.
                Dim area_cls As Double = AreaCorona(db.tm2_din(ipa), db.tm2_des(ipa))
                Dim jc As Double = MomJCorona(db.tm2_din(ipa), db.tm2_des(ipa))
                Dim area_ints As Double = db.tm2_prmi(ipa) * AreaCerchio(db.tm2_din(ipa))
                Dim ji As Double = db.tm2_prmi(ipa) * MomJCerchio(db.tm2_din(ipa))
                Dim area_est As Double = db.tm2_prme(ipa) * AreaCorona(db.tm2_des(ipa), db.tm2_dpr(ipa))
                Dim je As Double = db.tm2_prme(ipa) * MomJCorona(db.tm2_des(ipa), db.tm2_dpr(ipa))
                ap = area_cls * kss + area_ints + area_est
                jp = jc * kss + ji + je
                Dim aa As Double = AreaCerchio(db.tm2_dpr(ipa))
                ep = db.no3_cls_tm_Ecm_(ipa)
                ra = ap / aa ' rapporto area netta su area totale
            Case TipoPalo.PaloViteAcciaio
                ' modulo
                Dim area_sol As Double = 0
                ' Each segment's ring area and inertia are scaled by that segment's kss, plus the
                ' inner disc when tv2_rcs is set, and then weighted by the segment length hc.
                ' Dividing by the total length gives length-weighted averages. Example: lengths 2
                ' and 3 with areas 0.01 and 0.02 give ap = (0.02 + 0.06) / 5 = 0.016.
                For i = 0 To db.tv2_connro(ipa) - 1
                    Dim hc As Double = db.tv2_conh(ipa, i)
                    Dim kss As Double = db.no3_acc_tv_E_(ipa, i) / db.no3_cls_tv_Ecm_(ipa)
                    Dim area_int As Double = AreaCorona(db.tv2_condi(ipa, i), db.tv2_conde(ipa, i))
                    Dim j_int As Double = MomJCorona(db.tv2_condi(ipa, i), db.tv2_conde(ipa, i))
                    area_int *= kss
                    j_int *= kss
                    If db.tv2_rcs(ipa) Then
                        ' aggiunge il solido interno se tubo riempito di cls
                        area_int += AreaCerchio(db.tv2_condi(ipa, i))
                        j_int += MomJCerchio(db.tv2_condi(ipa, i))
                    End If
                    ap += area_int * hc
                    jp += j_int * hc
                    Dim area_tot As Double = AreaCerchio(db.tv2_conde(ipa, i))
                    ra += hc * area_int / area_tot
                    area_sol += hc
                Next
                ' With zero total length ep is never set, and every output stays 0.
                If area_sol > 0 Then
                    ep = db.no3_cls_tv_Ecm_(ipa)
                    ap /= area_sol
                    jp /= area_sol
                    ra /= area_sol
                End If
            Case TipoPalo.PaloGenerico
                ' A generic pile without segments exits with all outputs 0.
                If db.tg2_connro(ipa) <= 0 Then Return
                ' usa il primo tratto
                Select Case db.tg2_conms(ipa, 0)
                    Case MaterialeStrutturale.CA
                        ep = db.no3_cls_tg_Ecm_(ipa, 0)
                    Case MaterialeStrutturale.Acciaio
                        ep = db.no3_acc_tg_E_(ipa, 0)
                End Select
                Dim area_sol As Double = 0
                For i = 0 To db.tg2_connro(ipa) - 1
                    Dim hc As Double = db.tg2_conh(ipa, i)
                    ' modulo
                    Dim kss As Double = 1
                    Select Case db.tg2_conms(ipa, i)
                        Case MaterialeStrutturale.CA
                            kss = db.no3_cls_tg_Ecm_(ipa, i) / ep
                        Case MaterialeStrutturale.Acciaio
                            kss = db.no3_acc_tg_E_(ipa, i) / ep
                    End Select
                    ' modulo
                    Dim area_int As Double = 0.5 * (db.se2_AclG(db.tg2_cons0(ipa, i)) + db.se2_AclG(db.tg2_cons1(ipa, i)))
                    Dim j_int As Double = 0.5 * (db.se2_jzgclG(db.tg2_cons0(ipa, i)) + db.se2_jzgclG(db.tg2_cons1(ipa, i)))
                    area_int *= kss
                    j_int *= kss
                    Dim area_tot As Double = 0.5 * (db.se2_Acls(db.tg2_cons0(ipa, i), 0) + db.se2_Acls(db.tg2_cons1(ipa, i), 0))
                    ap += area_int * hc
                    jp += j_int * hc
                    ra += hc * area_int / area_tot
                    area_sol += hc
                Next
                ' These are length-weighted averages as for the previous type, but here ep keeps
                ' its value even when the total length is 0.
                If area_sol > 0 Then
                    ap /= area_sol
                    jp /= area_sol
                    ra /= area_sol
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Restituisce il cedimento aggiuntivo per la giunzione in esame 
    ''' </summary>
    ''' <param name="sij">spaziatura fra gli assi</param>
    Friend Function cedimento_aggiuntivo_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal jpm As Integer, _
                                          ByVal icas As Integer, ByVal ises As Integer, ByVal sij As Double) As Double
        ' itp is -1 for piles that calc_tipologie_ left unassigned. Those piles, and cases without
        ' a vertical settlement verification, contribute 0.
        Dim itp As Integer = ri.pm2_itp(jpm)
        If itp < 0 Then Return 0
        ' recupera il cedimento nella giunzione
        Dim ivcz As Integer = ri.pm3_ver_ind_(icas, jpm, TipoVerificaPalo.GeoCedimentoVerticale)
        If ivcz < 0 Then Return 0
        ' The settlement of pile jpm for case icas and ises, together with the typology moduli m1
        ' and m2, goes to the overload below as cedj, models and modelb.
        Dim cedj As Double = ri.pm3_ver_dv1_(icas, ises, jpm, ivcz)
        Dim m1 As Double = ri.tp3_gru_ModE1msm_(icas, itp)
        Dim m2 As Double = ri.tp3_gru_ModE1mb_(icas, itp)

        Return cedimento_aggiuntivo_(db, db.pm2_tpa(jpm), db.pm2_ipa(jpm), cedj, m1, m2, sij)
    End Function

    Friend Function cedimento_aggiuntivo_(ByVal db As DBPalificate, ByVal tpa As TipoPalo, ByVal ipa As Integer, ByVal cedj As Double, ByVal models As Double, ByVal modelb As Double, ByVal sij As Double) As Double
        ' An infinite settlement contributes nothing.
        If Double.IsInfinity(cedj) Then Return 0
        Dim epj As Double
        Dim apj As Double
        Dim jpj As Double
        Dim intr As Double
        Call dati_elasez_medi_palo(db, tpa, ipa, epj, apj, jpj, intr)
        ' Negative moduli or a negative area ratio give a zero contribution instead of a
        ' meaningless factor.
        If models < 0 OrElse modelb < 0 OrElse epj < 0 OrElse intr < 0 Then
            Return 0
        End If
        ' rK = epj * intr / models, the pile modulus times the net-area ratio over the soil
        ' modulus models.
        Dim rK As Double = epj * intr / models
        Dim lj As Double = db.tp3_lunghezza_inf_(tpa, ipa)
        Dim dmj As Double = db.tp3_diametro_med_(tpa, ipa, False)
        If rK < 0 OrElse lj < 0 OrElse dmj < 0 OrElse sij < 0 Then
            Return 0
        End If
        ' When group-2 flag ParBoolean(3) is set, piles farther apart than dmj times ParDouble(43)
        ' do not interact.
        If g_dp.ParGlo(2).ParBoolean(3) AndAlso sij > dmj * g_dp.ParGlo(2).ParDouble(43) Then
            Return 0
        End If
        ' Both factors take slenderness lj/dmj and spacing sij/dmj, both measured in diameters,
        ' together with rK.
        Dim alfaF As Double = PaloAlfaF(lj / dmj, sij / dmj, rK)
        Dim alfaE As Double = PaloAlfaE(lj / dmj, sij / dmj, rK)

        Dim varE As Double = PaloEffeE(lj / dmj, modelb / models, rK)
        ' varE blends the two factors: 0 gives alfaF and 1 gives alfaE. Example: alfaF 0.4, alfaE
        ' 0.25 and varE 0.6 give 0.4 - 0.6 * 0.15 = 0.31, so the result is 0.31 * cedj. A negative
        ' blend is clipped to 0.
        Dim var As Double = alfaF - varE * (alfaF - alfaE)
        If var < 0 Then Return 0
        Return cedj * var
    End Function
    ''' <summary>
    ''' Restituisce il \deltaINT nell'analisi sismica delle norme *senza* verifica dell'int pali sol
    ''' </summary>
    ''' <param name="i">indice di 0 = connessione testa o 1 = connessione piede</param>
    Friend Function interazione_delta_(ByVal mw As Double, _
                                       ByVal i As Integer) As Double
        ' The result is linear in IcpSeedNceq(mw), with coefficients chosen by i. Example: if
        ' IcpSeedNceq returned 10, i = 0 gives 0.63 and i = 1 gives 0.32.
        If i = 0 Then
            Return 0.04 * IcpSeedNceq(mw) + 0.23
        Else
            Return 0.015 * IcpSeedNceq(mw) + 0.17
        End If
    End Function
    ''' <summary>
    ''' Restituisca il max momento interazione fra palo e suolo secondo
    ''' Nikolaou 2008
    ''' </summary>
    ''' <param name="ipm">indice di palo</param>
    ''' <param name="icas">indice del caso da considerare (sarà un sisma)</param>
    Friend Function interazione_nikolaou_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, _
                                              ByVal icas As Integer, ByVal istr As Integer) As Double
        Dim itp As Integer = ri.pm2_itp(ipm)
        If itp < 0 Then Return 0
        ' Only seismic cases with a defined type produce a moment.
        If db.cc2_sism(icas) = False Or db.cc2_tipo(icas) = TipoCaso.Nessuno Then Return 0
        Dim ist As Integer = db.pm2_ist(ipm)
        ' The moment refers to the interface between istr and istr+1, so the last stratum and
        ' out-of-range indices give 0.
        If istr < 0 OrElse istr >= db.st2_strnro(ist) - 1 Then Return 0
        Dim ity0 As Integer = db.st2_strtt(ist, istr)
        Dim ity1 As Integer = db.st2_strtt(ist, istr + 1)
        Dim dmj As Double = db.tp3_diametro_med_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), False)
        Dim l_pal As Double = db.tp3_lunghezza_str_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
        Dim ep As Double
        Dim ap As Double
        Dim jp As Double
        Dim ra As Double
        Call dati_elasez_medi_palo(db, db.pm2_tpa(ipm), db.pm2_ipa(ipm), ep, ap, jp, ra)
        ' dz is stratum istr's thickness, taken as the difference of its top and the next
        ' stratum's top. The upper stratum supplies the modulus and q, and both strata supply
        ' tt2_vs to IcpNikolaouMmax.
        Dim dz As Double = db.st2_strz0(ist, istr) - db.st2_strz0(ist, istr + 1)
        Dim q As Double = db.tt2_gt(ity0) * 10 / gn
        ' accelerazione
        Dim ag As Double = AccelerazioneAmaxCap7p11(db.no2_n08_sism_ct, db.no2_n08_sism_cs, db.no2_n08_sism_slu_f0, db.no2_n08_sism_slu_ag)
        If db.cc2_tipo(icas) = TipoCaso.Rara OrElse db.cc2_tipo(icas) = TipoCaso.Frequente OrElse db.cc2_tipo(icas) = TipoCaso.Quasi_Permamente Then
            ag = AccelerazioneAmaxCap7p11(db.no2_n08_sism_ct, db.no2_n08_sism_cs, db.no2_n08_sism_sle_f0, db.no2_n08_sism_sle_ag)
        End If
        Dim mmax As Double = Geo.IcpNikolaouMmax(ag, dmj, l_pal, ep, dz, db.tt2_mode1(ity0), q, db.tt2_vs(ity0), db.tt2_vs(ity1))
        Dim delta As Double = 1
        ' vv2_ici_1_fri picks the reduction: 1 uses the stored vv2_ici_1_fri1_delta, and 2 and 3
        ' use interazione_delta_ with i = 0 and i = 1. Any other value leaves delta at 1, so the
        ' moment is returned unreduced.
        Select Case db.vv2_ici_1_fri
            Case 1
                delta = db.vv2_ici_1_fri1_delta
            Case 2
                delta = interazione_delta_(db.no2_n08_sism_mw, 0)
            Case 3
                delta = interazione_delta_(db.no2_n08_sism_mw, 1)
        End Select
        Return mmax * delta
    End Function
    ''' <summary>
    ''' riduce in proporzione al distanziamento verticale della quota punto palo dagli strati presenti in stratigrafia
    ''' </summary>
    Private Function interazione_mom_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, _
                                      ByVal icas As Integer, ByVal ipro As Integer) As Double
        Dim itp As Integer = ri.pm2_itp(ipm)
        If itp < 0 Then Return 0
        Dim ist As Integer = db.pm2_ist(ipm)
        Dim dmj As Double = db.tp3_diametro_med_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), False)

        Dim tot_mom As Double = 0
        ' calcola l'interazione mmax
        For q As Integer = 0 To db.st2_strnro(ist) - 2
            Dim z0 As Double = db.st3_strato_z1_(ist, q)
            Dim x1 As Double
            Dim y1 As Double
            Dim z1 As Double
            Dim dz As Double
            ' Progressive ipro of the typology is placed on the pile axis rotated by beta and
            ' teta. It is then shifted by eo2_zppo before measuring dz against the strata.
            DBPalificate.tp3_punto_asse_3d(ri.tp2_prz(itp, ipro).Coordinata, db.pm2_beta(ipm), db.pm2_teta(ipm), x1, y1, z1)
            z1 += db.eo2_zppo
            dz = Math.Abs(z1 - z0)
            If dz < dmj * db.vv2_ici_ndmom Then
                Dim mmax As Double = ri.tp3_ici_MmaxInt_(icas, itp, q)
                tot_mom += mmax * (1 - dz / (dmj * db.vv2_ici_ndmom))
            End If
        Next
        Return tot_mom
    End Function
    ''' <summary>
    ''' calcola la tipologiazzione ed esegue tutte le verifiche
    ''' </summary>
    ''' <param name="db">database di input</param>
    ''' <param name="ri">database dei risultati su cui registrare l'analisi</param>
    ''' <param name="ies">oggetto necessario per la gestione dei messaggi di errore</param>
    Friend Sub verifica_tutto(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ies As IMsgEsecuzione, ByVal sg As Boolean)

        ' The stages run in a fixed order, and any stage returning False jumps to fine, so the end
        ' message is always written. Results are cleared first so that tables from an earlier run
        ' don't mix in.
        ies.MsgAscoltatore.Messaggio("*** AVVIO ANALISI ***")
        ' azzera le tabelle risultati
        Call ri.db3_db_azzera()
        If calc_soll_predisponi_(db, ri, ies) = False Then GoTo fine
        ' calcola per ciascun palo le reazioni massime e minime
        Call calc_soll_pm(db, ri, ies)
        If calc_tipologie_(db, ri, ies) = False Then GoTo fine
        ' preimposta il database delle verifiche prima di verificare
        If veri_predisponi_(db, ri, ies) = False Then GoTo fine
        If calc_portate_(db, ri, ies) = False Then GoTo fine
        If veri_portate_(db, ri, ies) = False Then GoTo fine
        ' With sg set, the run ends after the capacity verifications and skips the pile forces and
        ' structural verifications.
        If sg Then
            GoTo fine
        End If
        If calc_soll_pali_(db, ri, ies) = False Then GoTo fine
        If veri_strutturali_pl_(db, ri, ies) = False Then GoTo fine

        If veri_strutturali_fus_(db, ri, ies) = False Then GoTo fine
fine:
        ies.MsgAscoltatore.Messaggio("*** ANALISI TERMINATA ***")
    End Sub
    ''' <summary>
    ''' Riempie gli indici di tipologia e le progressive di
    ''' calcolo per ciascuna di loro
    ''' </summary>
    Private Function calc_tipologie_(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ies As IMsgEsecuzione) As Boolean
        Dim lista_tpg As New List(Of IndiciTipologia)

        ies.MsgAscoltatore.Messaggio("Suddivisione tipologica dei pali")
        ' identifica le tipologie iniziali
        For i As Integer = 0 To db.pm2_nro - 1
            Dim i_tpg As Integer = calc_trova_tipologia_(lista_tpg, i)
            If i_tpg < 0 Then
                ' crea una nuova tipologia
                Dim tpg As New IndiciTipologia
                Call tpg.DefinisciPunti(db, i)
                lista_tpg.Add(tpg)
            End If
        Next
        ' Fifty or more typologies stop the analysis before anything is written to ri.
        If lista_tpg.Count >= 50 Then
            ies.MsgAscoltatore.Messaggio("Raggiunto il massimo numero di tipologie.", Msg.TipoMessaggio.Errore)
            Return False
        End If
        ies.MsgAscoltatore.Messaggio(String.Format(" - Identificate {0} tipologie", lista_tpg.Count))
        ' definisce le tipologie iniziali di pali e la connessione con le tipologie
        For i As Integer = 0 To db.pm2_nro - 1
            ri.pm2_itp(i) = -1
        Next
        ri.tp2_nro = lista_tpg.Count
        For i = 0 To lista_tpg.Count - 1
            If lista_tpg(i) Is Nothing OrElse lista_tpg(i).NumeroPuntiMaglia <= 0 Then
                ri.tp2_ipm(i) = -1
            Else
                ri.tp2_ipm(i) = lista_tpg(i)(0)
                For j As Integer = 0 To lista_tpg(i).NumeroPuntiMaglia - 1
                    ri.pm2_itp(lista_tpg(i)(j)) = i
                Next
            End If
        Next
        ' elabora le progressive di calcolo
        ies.MsgAscoltatore.Messaggio("Definizione delle progressive di calcolo")
        ' calcola per ciascun palo definito nella tana le progressive di calcolo
        Dim est_pro_tana As Double = Math.Max(g_dp.ParGlo(2).ParDouble(28), 5)
        Dim est_pro_std As Double = Math.Max(g_dp.ParGlo(2).ParDouble(41), 25)
        For ip_tpg As Integer = 0 To lista_tpg.Count - 1
            ' determina la tanaelaborazione
            Dim ipm As Integer = ri.tp2_ipm(ip_tpg)
            If ipm < 0 Then
                ies.MsgAscoltatore.Messaggio(String.Format("La tipologia {0} è vuota.", ip_tpg + 1), Msg.TipoMessaggio.Avviso)
                ri.tp2_prn(ip_tpg) = 0
                Continue For
            End If
            Dim ist As Integer = db.pm2_ist(ipm)
            If ist < 0 Then
                ies.MsgAscoltatore.Messaggio(String.Format("La tipologia {0} non ha stratigrafia.", ip_tpg + 1), Msg.TipoMessaggio.Avviso)
                ri.tp2_prn(ip_tpg) = 0
                Continue For
            End If
            ' determina il numero ottimale di punti comuni
            Dim ditp_palo As Double = db.tp3_diametro_med_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), False) * Math.Max(g_dp.ParGlo(2).ParDouble(42), 1)
            Dim prog_cmx As New List(Of MatCoordLim)
            Dim l_palo As Double = db.tp3_lunghezza_str_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
            ' Coordinates are on the local axis, with 0 at the head and -l_palo at the base,
            ' negative downwards. Key levels are added with more than one TipoPosizione.
            prog_cmx.Add(New MatCoordLim(0, MatCoordLim.TipoPosizione.EstremoInf))
            prog_cmx.Add(New MatCoordLim(0, MatCoordLim.TipoPosizione.Intermedio))
            prog_cmx.Add(New MatCoordLim(-l_palo, MatCoordLim.TipoPosizione.EstremoInf))
            ' definizione della progressivo chiave sul fusto
            For q As Integer = 0 To db.tp3_qn_num_(db.pm2_tpa(ipm), db.pm2_ipa(ipm)) - 1
                Dim qp As Double = -db.tp3_qn_val_(db.pm2_tpa(ipm), db.pm2_ipa(ipm), q)
                prog_cmx.Add(New MatCoordLim(qp, MatCoordLim.TipoPosizione.EstremoSup))
                prog_cmx.Add(New MatCoordLim(qp, MatCoordLim.TipoPosizione.EstremoInf))
                prog_cmx.Add(New MatCoordLim(qp, MatCoordLim.TipoPosizione.Intermedio))
            Next

            ' definizione delle progressive notevoli negli strati
            For z As Integer = 0 To db.st2_strnro(ist) - 1
                ' definisce le progressive negli strati
                Dim z0 As Double = db.tp3_zloc_da_zglo_(ipm, db.st3_strato_z0_(ist, z))
                Dim z1 As Double = db.tp3_zloc_da_zglo_(ipm, db.st3_strato_z1_(ist, z))
                ' Only stratum and active water-table boundaries strictly between head and base
                ' are added, after conversion to local coordinates.
                If z0 < 0 AndAlso z0 > -l_palo Then
                    prog_cmx.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.EstremoSup))
                    prog_cmx.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.EstremoInf))
                End If
                If z1 < 0 AndAlso z1 > -l_palo Then
                    prog_cmx.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.EstremoSup))
                    prog_cmx.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.EstremoInf))
                End If
            Next
            ' definizione delle progressive notevoli nelle falde
            For z As Integer = 0 To db.st2_falnro(ist) - 1
                If Not db.st2_falatt(ist, z) Then Continue For
                ' definisce le progressive nelle falde
                Dim z0 As Double = db.tp3_zloc_da_zglo_(ipm, db.st2_falz0(ist, z))
                Dim z1 As Double = db.tp3_zloc_da_zglo_(ipm, db.st2_falz1(ist, z))
                If z0 < 0 AndAlso z0 > -l_palo Then
                    prog_cmx.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.EstremoSup))
                    prog_cmx.Add(New MatCoordLim(z0, MatCoordLim.TipoPosizione.EstremoInf))
                End If
                If z1 < 0 AndAlso z1 > -l_palo Then
                    prog_cmx.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.EstremoSup))
                    prog_cmx.Add(New MatCoordLim(z1, MatCoordLim.TipoPosizione.EstremoInf))
                End If
            Next
            ' The list is ordered from the head downwards, then consecutive equal entries are
            ' removed.
            prog_cmx.Sort(New MatCoordLim.ConfrontaDecr)
            VetEliminaUgualiConsecutivi(prog_cmx)
            Dim i As Integer = 0
            ' While a gap exceeds dsx (with a 1e-6 tolerance), a point dsx below the current one
            ' is inserted and becomes the current point. calc_progressiva_notevole_ picks dsx
            ' again at every point. Example: 0 and -60 with a step of 25 give 0, -25, -50, -60.
            Do While i < prog_cmx.Count - 1
                Dim dsx As Double = est_pro_std
                If calc_progressiva_notevole_(db, ipm, prog_cmx(i).Coordinata, ditp_palo) Then dsx = est_pro_tana
                If prog_cmx(i).Coordinata - prog_cmx(i + 1).Coordinata > dsx + 0.000001 Then
                    prog_cmx.Insert(i + 1, prog_cmx(i).Coordinata - dsx)
                    i += 1
                Else
                    i += 1
                End If
            Loop
            ' With 200 or more progressives the typology is left without any, and the loop moves
            ' on to the next typology.
            If prog_cmx.Count >= 200 Then
                ies.MsgAscoltatore.Messaggio(String.Format("Raggiunto il massimo numero di progressive per la tipologia {0}.", ip_tpg + 1), Msg.TipoMessaggio.Avviso)
                ri.tp2_prn(ip_tpg) = 0
                Continue For
            End If
            ' tp2_prz holds the progressives in decreasing order, head first.
            ri.tp2_prn(ip_tpg) = prog_cmx.Count
            For pr As Integer = 0 To prog_cmx.Count - 1
                ri.tp2_prz(ip_tpg, pr) = prog_cmx(pr)
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns True when zpr lies within half of estnot of the head, the base, or any stratum or
    ''' active water-table boundary, all in local coordinates. Example: estnot 1.2 marks points
    ''' within 0.6 of those levels.
    ''' </summary>
    Private Function calc_progressiva_notevole_(ByVal db As DBPalificate, ByVal ipm As Integer, _
                                                ByVal zpr As Double, ByVal estnot As Double) As Boolean
        Dim l_palo As Double = db.tp3_lunghezza_str_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
        If Math.Abs(zpr - 0) < 0.5 * estnot Then Return True
        If Math.Abs(zpr + l_palo) < 0.5 * estnot Then Return True
        Dim ist As Integer = db.pm2_ist(ipm)
        For z As Integer = 0 To db.st2_strnro(ist) - 1
            Dim z0 As Double = db.tp3_zloc_da_zglo_(ipm, db.st3_strato_z0_(ist, z))
            Dim z1 As Double = db.tp3_zloc_da_zglo_(ipm, db.st3_strato_z1_(ist, z))
            If Math.Abs(zpr - z0) < 0.5 * estnot Then Return True
            If Math.Abs(zpr - z1) < 0.5 * estnot Then Return True
        Next
        For z As Integer = 0 To db.st2_falnro(ist) - 1
            If Not db.st2_falatt(ist, z) Then Continue For
            ' definisce le progressive nelle falde
            Dim z0 As Double = db.tp3_zloc_da_zglo_(ipm, db.st2_falz0(ist, z))
            Dim z1 As Double = db.tp3_zloc_da_zglo_(ipm, db.st2_falz1(ist, z))
            If Math.Abs(zpr - z0) < 0.5 * estnot Then Return True
            If Math.Abs(zpr - z1) < 0.5 * estnot Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Linear search for the index of the first typology containing the pile. It returns -1 for a
    ''' null or empty list, or when no typology contains the pile.
    ''' </summary>
    Private Function calc_trova_tipologia_(ByVal tp As IList(Of IndiciTipologia), ByVal ipm As Integer) As Integer
        If tp Is Nothing OrElse tp.Count <= 0 Then Return -1
        For i_tg = 0 To tp.Count - 1
            If tp(i_tg).Contiene(ipm) Then Return i_tg
        Next
        Return -1
    End Function

    ''' <summary>
    ''' calcola il sollecitazioni locali sul palo partendo dalle globali
    ''' </summary>
    ''' <param name="sglo">sollecitazioni globali</param>
    ''' <param name="beta">angolo locale</param>
    ''' <param name="teta">angolo di inclinazione del sistema locale</param>
    ''' <param name="sloc">sollecitazioni nel sistema locale del palo</param>
    Friend Sub soll_da_glob_a_palo(ByVal sglo As SdcSestettoSol, _
                                   ByVal beta As Double, ByVal teta As Double, ByVal sloc As SdcSestettoSol)
        Dim cb, sb, ct, st As Double
        ' Degrees become radians, and forces and moments go through the same rotation: beta about
        ' Z, then the tilt teta. Example: beta 90 and teta 0 give NorX_loc = NorY and NorY_loc =
        ' -NorX. Beta 0 and teta 90 give NorX_loc = NorZ and NorZ_loc = -NorX.
        beta *= 0.017453292519943295
        teta *= 0.017453292519943295
        cb = Math.Cos(beta)
        sb = Math.Sin(beta)
        ct = Math.Cos(teta)
        st = Math.Sin(teta)
        ' The results are written into the members of sloc rather than returned.
        sloc.NorX = (sglo.NorX * cb + sglo.NorY * sb) * ct + sglo.NorZ * st
        sloc.NorY = -sglo.NorX * sb + sglo.NorY * cb
        sloc.NorZ = -(sglo.NorX * cb + sglo.NorY * sb) * st + sglo.NorZ * ct
        sloc.MomX = (sglo.MomX * cb + sglo.MomY * sb) * ct + sglo.MomZ * st
        sloc.MomY = -sglo.MomX * sb + sglo.MomY * cb
        sloc.MomZ = -(sglo.MomX * cb + sglo.MomY * sb) * st + sglo.MomZ * ct
    End Sub
    ''' <summary>
    ''' calcola il sollecitazioni locali sul palo partendo dalle globali
    ''' </summary>
    ''' <param name="nz_glo">nz in direzione globale</param>
    ''' <param name="teta">angolo di inclinazione del sistema locale</param>
    ''' <param name="nx_loc">nx nel sistema locale del palo</param>
    ''' <param name="nz_loc">nz nel sistema locale del palo</param>
    Friend Sub soll_da_glob_a_palo_nz(ByVal nz_glo As Double, _
                                      ByVal teta As Double, _
                                      ByRef nx_loc As Double, ByRef nz_loc As Double)
        Dim ct, st As Double
        ' This projects a pure global Z force, with the same result as soll_da_glob_a_palo for any
        ' beta. Example: teta 30 gives nx_loc = 0.5 * nz_glo and nz_loc ≈ 0.866 * nz_glo, and zero
        ' tilt gives nx_loc 0.
        teta *= 0.017453292519943295

        ct = Math.Cos(teta)
        st = Math.Sin(teta)
        nx_loc = nz_glo * st
        nz_loc = nz_glo * ct
    End Sub
End Module
