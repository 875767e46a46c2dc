' Runs the structural checks of one pile shaft for one load case at every output section of the
' pile's profile: ULS bending (uniaxial or biaxial), ULS shear in two directions, SLE concrete and
' steel stresses, crack width, and minimum longitudinal reinforcement, each only where the case
' and pile request it. All checks share one PfdEc2 solver object. Before each set of checks the
' solver is reset, then it gets the material laws, then the section geometry and bars from the
' helper functions, which return False when the section cannot be built. Every check writes a
' demand through ri.dv3_sd and a resistance through ri.dv3_rd, then calls veri_registra_fs_ok with
' the same pair for each stress combination of the case. The helper functions turn the stored
' field data at a depth into solver content or into equivalent shear dimensions.
Partial Module Calcoli
    '---------------------------------------------------------------------
    '   fustaggio 
    '---------------------------------------------------------------------
    Friend Sub veri_strutturali_fus_tg(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ipm As Integer, ByVal icas As Integer)
        ' ipm selects the pile and icas the load case; only reinforced-concrete fields get any
        ' checks, and a check runs only when the case and pile request it.
        Dim numLay As Integer
        Dim maxLay As Integer
        Dim nc0 As Integer
        Dim nc1 As Integer
        Dim i1 As Integer
        Dim it As Integer
        Dim i As Integer
        Dim ies As Integer
        Dim icam As Integer
        Dim iverMom As Integer
        Dim iverTagY As Integer
        Dim iverFessure As Integer
        Dim iverTensionamenti As Integer
        Dim iverTensAcciaio As Integer
        Dim iverArmMin As Integer
        Dim ok As Boolean
        Dim form As FormaSezione
        Dim msc As Double
        Dim nors As Double
        Dim moms As Double
        Dim vers As Double
        Dim verm As Double
        Dim tras_a As Double
        Dim mxt As Double
        Dim tag_bwz As Double
        Dim tag_dy As Double
        Dim tag_asl As Double
        Dim tag_asw As Double
        Dim tag_ps As Double
        Dim tag_sigcp As Double
        Dim tag_bwy As Double
        Dim tag_dz As Double
        Dim tagz_asl As Double
        Dim tagz_asw As Double
        Dim tagz_ps As Double
        Dim tagz_sigcp As Double
        Dim daTag As DatiAncoraggio
        Dim daArm As DatiAncoraggio
        Dim ok1 As Boolean
        Dim okSle As Boolean
        Dim polver As Boolean
        Dim ok1Ta As Boolean
        Dim popt As Boolean
        Dim kc As Integer
        Dim klinu As Integer
        Dim mux As Double
        Dim muy As Double
        Dim e As System.Exception
        Dim d As System.Exception
        Dim ex As System.Exception
        Dim bexp As Double
        Dim rap As Double
        Dim som As Double
        Dim mrx As Double
        Dim mry As Double
        Dim msd As Double
        Dim mrd As Double
        Dim Ta As Double
        Dim Tb As Double
        Dim vmax As Double
        Dim vmin As Double
        Dim ff As Double
        Dim vsc As Double
        Dim tau_contorno As Double
        Dim fcd As Double
        Dim csd As Double
        Dim wska As Double
        Dim sfer_max As Double
        Dim dreq As Double
        Dim phreq As Double
        Dim eqd As Double
        Dim r1 As OmniaIS.MatCoordLim
        Dim ih As Integer
        Dim dpl As Double
        Dim ph As Double
        Dim Sm As Double
        Dim epsm As Double
        Dim zabs As Double
        Dim zpr As OmniaIS.MatCoordLim
        Dim Aslon As Double
        Dim prf As Double
        Dim dmed As Double
        Dim Amin As Double
        Dim Aeff As Double
        '----------------------------------------------------
        Dim ic As Integer = ri.pm2_itp(ipm)
        ' ic is the pile's output profile from ri.pm2_itp; a negative value means there is no
        ' profile, so nothing is checked or recorded.
        If ic < 0 Then Exit Sub
        '------------------------------------------------------------------
        'dimensionamento dell' oggetto classe principale
        numLay = 0
        maxLay = 0
        ' Sizes the solver over every field of the pile. numLay takes the largest vertex count of
        ' any contour in the field's start and end sections (tg2_cons0/tg2_cons1), and maxLay
        ' takes the largest contour count.
        For i1 = 0 To db.tg2_connro(db.pm2_ipa(ipm)) - 1
            nc0 = 0
            For i = 0 To db.se2_ncon(db.tg2_cons0(db.pm2_ipa(ipm), i1)) - 1
                nc0 = Math.Max(nc0, db.se2_nver(db.tg2_cons0(db.pm2_ipa(ipm), i1), i))
            Next
            nc1 = 0
            For i = 0 To db.se2_ncon(db.tg2_cons1(db.pm2_ipa(ipm), i1)) - 1
                nc1 = Math.Max(nc1, db.se2_nver(db.tg2_cons1(db.pm2_ipa(ipm), i1), i))
            Next
            numLay = Math.Max(numLay, Math.Max(nc0, nc1))
            maxLay = Math.Max(maxLay, Math.Max(db.se2_ncon(db.tg2_cons0(db.pm2_ipa(ipm), i1)), db.se2_ncon(db.tg2_cons1(db.pm2_ipa(ipm), i1))))
        Next
        ' The floors keep the solver at 48 layers or more and at 1 contour or more; for example,
        ' one field with contours of 20 and 30 vertices gives numLay 48 and maxLay 2.
        numLay = Math.Max(numLay, 48)
        maxLay = Math.Max(maxLay, 1)
        ' One solver and one material object are created per call and reused for every section and
        ' every check, so each block below must clear them before loading new data.
        Dim sol As New p_calsez.pfd_classePrincipale.PfdEc2(numLay + 1, 100, maxLay, 4, 10)
        Dim solMat As New p_calsez.materialiCA08_funzioniedati.materiali08_dati
        '----------------------------------------------------
        For it = 0 To ri.tp2_prn(ic) - 1
            ' posizione del campo --> icam
            icam = db.tg3_campo_da_s_(db.pm2_ipa(ipm), -ri.tp3_prg_z_(ic, it))
            If icam < 0 Then Continue For
            ' The shape of the field's start section decides the biaxial exponent and how the two
            ' shear checks are combined.
            form = db.se2_tipo(db.tg2_cons0(db.pm2_ipa(ipm), icam))
            ' le verifiche vengono eseguite ora a seconda del materiale
            If db.tg2_conms(db.pm2_ipa(ipm), icam) = MaterialeStrutturale.CA Then
                ' A negative index from pm3_ver_ind_ means that check type is not requested for
                ' this case and pile.
                iverMom = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaSluMom)
                iverTagY = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaSluTag)
                If iverMom >= 0 OrElse iverTagY >= 0 Then
                    ' msc is the section's height above the last profile point; it goes with every
                    ' result recorded for this section.
                    msc = ri.tp3_prg_z_(ic, it).Valore - ri.tp3_prg_z_(ic, ri.tp2_prn(ic) - 1).Valore
                    '------------------------------------------------------------------
                    sol.utl_annullaDataBase()
                    sol.npnt_ec2 = 0
                    sol.tipoflex_ec2 = 0
                    ' presenza di compressione o flessione in qualche combinazione
                    ok = False
                    For ies = 0 To db.cc2_nses(icas) - 1
                        If ri.so3_Nz_(icas, ies, ipm, it) < 0 OrElse Math.Abs(ri.so3_Mx_(icas, ies, ipm, it)) > 0.0001 OrElse Math.Abs(ri.so3_My_(icas, ies, ipm, it)) > 0.0001 Then
                            ok = True
                            Exit For
                        End If
                    Next
                    '-----------------------------------
                    daTag = db.no3_ntc08_datiancoraggio_(db.tg2_cls(db.pm2_ipa(ipm), icam), db.tg2_bar(db.pm2_ipa(ipm), icam), ok, db.cc2_sism(icas))
                    ' True loads the ULS material laws; the SLE block below loads them with False.
                    veri_versez_pfd_ins_mat_ca(db, True, db.tg2_cls(db.pm2_ipa(ipm), icam), db.tg2_bar(db.pm2_ipa(ipm), icam), sol, solMat)
                    ' ok1 is False when the geometry, bars or tolerances could not be set; the
                    ' ultimate moments then stay 0.
                    ok1 = veri_strutturali_fus_tg_pfd_ins_sez_(db, db.pm2_ipa(ipm), ri.tp2_prz(ic, it), daTag, sol)
                    '------------------------------------------------------------------
                    ' SLU
                    kc = 1
                    For ies = 0 To db.cc2_nses(icas) - 1
                        nors = ri.so3_Nz_(icas, ies, ipm, it)
                        tras_a = ri.so3_Nx_(icas, ies, ipm, it)
                        vers = ri.so3_Ny_(icas, ies, ipm, it)
                        moms = ri.so3_Mx_(icas, ies, ipm, it)
                        verm = ri.so3_My_(icas, ies, ipm, it)
                        mxt = ri.so3_Mz_(icas, ies, ipm, it)
                        ' dati per le verifiche a taglio (tagli y-z)
                        polver = veri_strutturali_fus_tg_pfd_tag_y_(db, db.pm2_ipa(ipm), ri.tp2_prz(ic, it), nors, moms, sol, tag_bwz, tag_dy, tag_asl, tag_asw, tag_ps, tag_sigcp)
                        ok1Ta = veri_strutturali_fus_tg_pfd_tag_z_(db, db.pm2_ipa(ipm), ri.tp2_prz(ic, it), nors, verm, sol, tag_bwy, tag_dz, tagz_asl, tagz_asw, tagz_ps, tagz_sigcp)
                        '---------------------------
                        ' condizione SLU-mom
                        If iverMom >= 0 Then
                            mux = 0
                            muy = 0
                            If ok1 Then
                                klinu = 0
                                If db.cc2_sism(icas) AndAlso db.no2_n08_mat_lelas Then
                                    klinu = 1
                                End If
                                ' momento ultimo attorno a x
                                kc = 1
                                Try
                                    sol.Ec2_annulladeformazioni()
                                    sol.solage_ec2(1) = 0
                                    sol.solage_ec2(2) = 0
                                    sol.solage_ec2(3) = nors
                                    If moms < 0 Then
                                        p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfdSolUlt(sol, 1, kc, "")
                                    Else
                                        p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfdSolUlt(sol, 2, kc, "")
                                    End If
                                    mux = sol.solrea_ec2(1)
                                Catch e
                                    mux = 0
                                End Try
                                ' Rounding to two decimals happens before the kc test, so a failed
                                ' solve still ends at exactly 0.
                                mux = Math.Round(mux, 2)
                                If kc = 0 Then
                                    mux = 0
                                End If
                                ' momento ultimo attorno a y
                                kc = 1
                                Try
                                    sol.Ec2_annulladeformazioni()
                                    sol.solage_ec2(1) = 0
                                    sol.solage_ec2(2) = 0
                                    sol.solage_ec2(3) = nors
                                    If verm < 0 Then
                                        p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfdSolUlt(sol, 3, kc, "")
                                    Else
                                        p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfdSolUlt(sol, 4, kc, "")
                                    End If
                                    muy = sol.solrea_ec2(2)
                                Catch d
                                    muy = 0
                                End Try
                                muy = Math.Round(muy, 2)
                                If kc = 0 Then
                                    muy = 0
                                End If
                            End If
                            ' If My is 0.0001 or less the check is uniaxial about x; if Mx is that
                            ' small it is uniaxial about y; otherwise it is biaxial.
                            If Math.Abs(verm) <= 0.0001 Then
                                ri.dv3_sd(icas, ies, iverMom, ipm, it, Math.Abs(moms))
                                ri.dv3_rd(icas, ies, iverMom, ipm, it, Math.Abs(mux))
                                veri_registra_fs_ok(ri, icas, ies, TipoVerificaPalo.CaSluMom, iverMom, ipm, it, Math.Abs(moms), Math.Abs(mux), msc)
                            ElseIf Math.Abs(moms) <= 0.0001 Then
                                ri.dv3_sd(icas, ies, iverMom, ipm, it, Math.Abs(verm))
                                ri.dv3_rd(icas, ies, iverMom, ipm, it, Math.Abs(muy))
                                veri_registra_fs_ok(ri, icas, ies, TipoVerificaPalo.CaSluMom, iverMom, ipm, it, Math.Abs(verm), Math.Abs(muy), msc)
                            Else
                                ' flessione deviata
                                bexp = 1
                                ' An exponent of 1 gives a linear interaction domain, and 2 gives
                                ' an elliptical one for circular sections.
                                If form = FormaSezione.Circolare Then
                                    bexp = 2
                                End If
                                ' Solves (mx/mux)^b + (my/muy)^b = 1 along the load direction with
                                ' rap = My/Mx, so mrx = (1/som)^(1/b) and mry = rap*mrx. Example:
                                ' b=2, Mx=30, My=40, mux=muy=100 gives som 0.000278, mrx 60 and
                                ' mry 80.
                                rap = Math.Abs(verm) / Math.Abs(moms)
                                som = (rap / Math.Abs(muy)) ^ bexp + (1 / Math.Abs(mux)) ^ bexp
                                mrx = (1 / som) ^ (1 / bexp)
                                mry = rap * mrx
                                ' Demand and resistance are recorded as magnitudes in the same
                                ' direction; the example gives 50 against 100.
                                msd = Math.Sqrt(moms * moms + verm * verm)
                                mrd = Math.Sqrt(mrx * mrx + mry * mry)
                                ri.dv3_sd(icas, ies, iverMom, ipm, it, msd)
                                ri.dv3_rd(icas, ies, iverMom, ipm, it, mrd)
                                veri_registra_fs_ok(ri, icas, ies, TipoVerificaPalo.CaSluMom, iverMom, ipm, it, msd, mrd, msc)
                            End If
                        End If
                        '---------------------------
                        ' Ta = massimo taglio resistente verifica T-y
                        ' Tb = massimo taglio resistente verifica T-z
                        ' condizione SLU-tag
                        If iverTagY >= 0 Then
                            ' Ta and Tb stay 0 when the shear data for that direction are not
                            ' available.
                            Ta = 0
                            If polver Then
                                ' presenza di armature a taglio
                                If tag_asw > 0 AndAlso tag_ps > 0 Then
                                    Ta = OmniaIS.NorNTC14gen08.SluTagArmVrd(db.no3_cls_tg_fck_(db.pm2_ipa(ipm), icam),
                                                                            db.no3_cls_tg_gc_(db.pm2_ipa(ipm), icam), db.no3_bar_tg_fyk_(db.pm2_ipa(ipm), icam),
                                                                            db.no3_bar_tg_gs_(db.pm2_ipa(ipm), icam), tag_asw, tag_ps, tag_bwz, tag_dy, 90, tag_sigcp, 1, 1, 1)
                                Else
                                    Ta = OmniaIS.NorNTC14gen08.SluTagNoArmVrd(db.no3_cls_tg_fck_(db.pm2_ipa(ipm), icam), db.no3_cls_tg_gc_(db.pm2_ipa(ipm), icam), tag_asl, tag_bwz, tag_dy, tag_sigcp)
                                End If
                                Ta = Math.Round(Ta, 2)
                            End If
                            '---------------------------
                            ' ok1Ta mi dice se è possibile effettuare le verifiche a taglio lungo z
                            Tb = 0
                            If ok1Ta Then
                                ' presenza di armature a taglio
                                If tagz_asw > 0 AndAlso tagz_ps > 0 Then
                                    ' The z direction uses the same two formulas with the z data,
                                    ' but with tag_bwy and tag_dz as width and depth.
                                    Tb = OmniaIS.NorNTC14gen08.SluTagArmVrd(db.no3_cls_tg_fck_(db.pm2_ipa(ipm), icam),
                                                                            db.no3_cls_tg_gc_(db.pm2_ipa(ipm), icam), db.no3_bar_tg_fyk_(db.pm2_ipa(ipm), icam),
                                                                            db.no3_bar_tg_gs_(db.pm2_ipa(ipm), icam), tagz_asw, tagz_ps, tag_bwy, tag_dz, 90, tagz_sigcp, 1, 1, 1)
                                Else
                                    Tb = OmniaIS.NorNTC14gen08.SluTagNoArmVrd(db.no3_cls_tg_fck_(db.pm2_ipa(ipm), icam), db.no3_cls_tg_gc_(db.pm2_ipa(ipm), icam), tagz_asl, tag_bwy, tag_dz, tagz_sigcp)
                                End If
                                Tb = Math.Round(Tb, 2)
                            End If
                            '---------------------------
                            If form = FormaSezione.Circolare Then
                                vmax = Math.Sqrt(tras_a * tras_a + vers * vers)
                                vmin = Math.Min(Tb, Ta)
                                ri.dv3_sd(icas, ies, iverTagY, ipm, it, vmax)
                                ri.dv3_rd(icas, ies, iverTagY, ipm, it, vmin)
                                veri_registra_fs_ok(ri, icas, ies, TipoVerificaPalo.CaSluTag, iverTagY, ipm, it, vmax, vmin, msc)
                            Else
                                ' gestione verifiche a taglio delle sezioni non circolari
                                ff = veri_scegli_fs(Math.Abs(tras_a), Tb, Math.Abs(vers), Ta, vsc, tau_contorno)
                                ri.dv3_sd(icas, ies, iverTagY, ipm, it, vsc)
                                ri.dv3_rd(icas, ies, iverTagY, ipm, it, tau_contorno)
                                veri_registra_fs_ok(ri, icas, ies, TipoVerificaPalo.CaSluTag, iverTagY, ipm, it, vsc, tau_contorno, msc)
                            End If
                        End If
                    Next
                End If
                ' SLE tensione calcestruzzo
                iverTensionamenti = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaSleTensioneLimCls)
                ' SLE tensione acciaio
                iverTensAcciaio = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaSleTensioneLimAcciaio)
                ' SLE fessure
                iverFessure = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaSleFessure)
                ' The SLE block builds the section again on its own, so it also runs when no ULS
                ' check is requested.
                If iverTensionamenti >= 0 OrElse iverTensAcciaio >= 0 OrElse iverFessure >= 0 Then
                    msc = ri.tp3_prg_z_(ic, it).Valore - ri.tp3_prg_z_(ic, ri.tp2_prn(ic) - 1).Valore
                    '------------------------------
                    sol.utl_annullaDataBase()
                    sol.npnt_ec2 = 0
                    ' presenza di compressione o flessione in qualche combinazione
                    ok = False
                    For ies = 0 To db.cc2_nses(icas) - 1
                        If ri.so3_Nz_(icas, ies, ipm, it) < 0 OrElse Math.Abs(ri.so3_Mx_(icas, ies, ipm, it)) > 0.0001 OrElse Math.Abs(ri.so3_My_(icas, ies, ipm, it)) > 0.0001 Then
                            ok = True
                            Exit For
                        End If
                    Next
                    '-----------------------------------
                    daArm = db.no3_ntc08_datiancoraggio_(db.tg2_cls(db.pm2_ipa(ipm), icam), db.tg2_bar(db.pm2_ipa(ipm), icam), ok, db.cc2_sism(icas))
                    ' False selects the service material laws for this build of the section.
                    veri_versez_pfd_ins_mat_ca(db, False, db.tg2_cls(db.pm2_ipa(ipm), icam), db.tg2_bar(db.pm2_ipa(ipm), icam), sol, solMat)
                    okSle = veri_strutturali_fus_tg_pfd_ins_sez_(db, db.pm2_ipa(ipm), ri.tp2_prz(ic, it), daArm, sol)
                    '------------------------------------------------------------------
                    ' SLE
                    ' ciclo sulle combinazioni sollecitanti
                    For ies = 0 To db.cc2_nses(icas) - 1
                        nors = ri.so3_Nz_(icas, ies, ipm, it)
                        tras_a = ri.so3_Nx_(icas, ies, ipm, it)
                        vers = ri.so3_Ny_(icas, ies, ipm, it)
                        moms = ri.so3_Mx_(icas, ies, ipm, it)
                        verm = ri.so3_My_(icas, ies, ipm, it)
                        mxt = ri.so3_Mz_(icas, ies, ipm, it)
                        '---------------------------
                        ' assegna alla sezione le sollecitazioni
                        sol.solage_ec2(1) = moms
                        sol.solage_ec2(2) = verm
                        sol.solage_ec2(3) = nors
                        '-------------------------
                        popt = False
                        If okSle Then
                            Try
                                sol.Ec2_calcolodeformazioni(1)
                                If sol.errore_ec2 = 0 Then popt = True
                            Catch ex
                            End Try
                        End If
                        '---------------------------
                        ' condizione SLE-cls
                        If iverTensionamenti >= 0 Then
                            fcd = db.no3_cls_tg_fck_(db.pm2_ipa(ipm), icam)
                            csd = 0
                            ' Concrete demand is the absolute minimum contour stress. Rare and
                            ' quasi-permanent cases get their own limits, and any other case type
                            ' keeps +infinity.
                            If popt Then
                                fcd = Math.Abs(sol.Utl_SigmaMinContorno_(0, 0))
                                csd = Double.PositiveInfinity
                                Select Case db.cc2_tipo(icas)
                                    Case TipoCaso.Rara
                                        csd = OmniaIS.NorNTC14gen08.SleTensEseClsRara(db.no3_cls_tg_fck_(db.pm2_ipa(ipm), icam))
                                    Case TipoCaso.Quasi_Permamente
                                        csd = OmniaIS.NorNTC14gen08.SleTensEseClsQPerm(db.no3_cls_tg_fck_(db.pm2_ipa(ipm), icam))
                                End Select
                            End If
                            ri.dv3_sd(icas, ies, iverTensionamenti, ipm, it, fcd)
                            ri.dv3_rd(icas, ies, iverTensionamenti, ipm, it, csd)
                            veri_registra_fs_ok(ri, icas, ies, TipoVerificaPalo.CaSleTensioneLimCls, iverTensionamenti, ipm, it, fcd, csd, msc)
                        End If
                        '---------------------------
                        ' condizione SLE-bar
                        If iverTensAcciaio >= 0 Then
                            ' tensione massima negli acciai
                            fcd = db.no3_bar_tg_fyk_(db.pm2_ipa(ipm), icam)
                            ' Steel demand is the largest bar stress magnitude; only rare cases
                            ' get a finite limit, and other types keep +infinity.
                            csd = 0
                            If popt Then
                                fcd = sol.utl_sigmaMaxFerModulo_(0)
                                csd = Double.PositiveInfinity
                                If db.cc2_tipo(icas) = TipoCaso.Rara Then
                                    csd = OmniaIS.NorNTC14gen08.SleTensEseBarRara(db.no3_bar_tg_fyk_(db.pm2_ipa(ipm), icam))
                                End If
                            End If
                            ri.dv3_sd(icas, ies, iverTensAcciaio, ipm, it, fcd)
                            ri.dv3_rd(icas, ies, iverTensAcciaio, ipm, it, csd)
                            veri_registra_fs_ok(ri, icas, ies, TipoVerificaPalo.CaSleTensioneLimAcciaio, iverTensAcciaio, ipm, it, fcd, csd, msc)
                        End If
                        '---------------------------
                        ' condizione SLE-fessure
                        If iverFessure >= 0 Then
                            ' wska starts at 10 and csd at 0; these values stay when there is no
                            ' solution or no bars.
                            wska = 10
                            csd = 0.0
                            ' The limit width comes from exposure class no2_n08_amb_con for
                            ' low-sensitivity reinforcement. Only quasi-permanent and frequent
                            ' cases have one, and with an infinite limit the width stays 10.
                            If popt AndAlso sol.nrofer_ec2 > 0 Then
                                csd = Double.PositiveInfinity
                                Select Case db.cc2_tipo(icas)
                                    Case TipoCaso.Quasi_Permamente
                                        csd = OmniaIS.NorNTC14gen08.TabCap4p1pIV.WdLim(db.no2_n08_amb_con, OmniaIS.NorNTC14gen08.CombinazioneAzioni.Quasi_Permamente, OmniaIS.NorNTC14gen08.SensibilitaArmature.Poco_Sensibile)
                                    Case TipoCaso.Frequente
                                        csd = OmniaIS.NorNTC14gen08.TabCap4p1pIV.WdLim(db.no2_n08_amb_con, OmniaIS.NorNTC14gen08.CombinazioneAzioni.Frequente, OmniaIS.NorNTC14gen08.SensibilitaArmature.Poco_Sensibile)
                                End Select
                                If Not Double.IsInfinity(csd) Then
                                    ' controllo di fessurazione indiretto
                                    sfer_max = sol.utl_sigmaMaxFerro_(0)
                                    If OmniaIS.NorNTC14gen08.SleFessEseIndiretta(sfer_max, csd, dreq, phreq) Then
                                        eqd = OmniaIS.EstPCalSez.CalcolaDiamEquivFerri(sol)
                                        r1 = ri.tp2_prz(ic, it)
                                        ih = db.pm2_ipa(ipm)
                                        dpl = db.tg3_diametro_pl_(ih, -r1)
                                        ' Spacing is the circumference at this depth divided by
                                        ' the bar count; e.g. diameter 1.0 with 20 bars gives
                                        ' about 0.157.
                                        ph = Math.PI * dpl / sol.nrofer_ec2
                                        If eqd <= dreq + 0.000001 AndAlso ph <= phreq + 0.000001 Then
                                            wska = 0
                                        End If
                                    End If
                                    ' calcolo diretto dell'ampiezza delle fessure
                                    If wska > 0 Then
                                        Sm = 0
                                        epsm = 0
                                        ' Direct width is Sm times epsm times 1.7; e.g. Sm=0.2 and
                                        ' epsm=0.001 give 0.00034. If NTC08Fessurazione returns
                                        ' False, wska stays 10.
                                        If OmniaIS.EstPCalSez.NTC08Fessurazione(sol, solMat, Sm, epsm) Then wska = Sm * epsm * 1.7
                                    End If
                                    '----------------------------
                                End If
                            End If
                            ri.dv3_sd(icas, ies, iverFessure, ipm, it, wska)
                            ri.dv3_rd(icas, ies, iverFessure, ipm, it, csd)
                            veri_registra_fs_ok(ri, icas, ies, TipoVerificaPalo.CaSleFessure, iverFessure, ipm, it, wska, csd, msc)
                        End If
                        '----------------------------
                    Next
                End If
                '--------------------------------------------------------------------------------------------
                ' verifiche di minimo
                '--------------------------------------------------------------------------------------------
                iverArmMin = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaArmLongMin)
                ' condizione CaArmLongMin
                If iverArmMin >= 0 Then
                    ' verifica armatura longitudinale minima
                    ' profondità dalla testa del palo, positiva
                    zabs = ri.tp3_prg_z_(ic, 0).Valore - ri.tp3_prg_z_(ic, it).Valore
                    ' zabs is the depth below the first profile point (the pile head). Together
                    ' with the mean pile diameter it gives the seismic minimum percentage Amin.
                    msc = ri.tp3_prg_z_(ic, it).Valore - ri.tp3_prg_z_(ic, ri.tp2_prn(ic) - 1).Valore
                    ih = db.pm2_ipa(ipm)
                    zpr = ri.tp2_prz(ic, it)
                    Aslon = 0
                    prf = 0
                    dmed = db.tg3_diametro_med_(ih)
                    ' Aslon somma area armatura longitudinale
                    veri_strutturali_fus_tg_percarm_(db, ih, zpr, prf, Aslon)
                    ' Aeff expresses the bar area as a percentage of prf; both values are filled
                    ' by veri_strutturali_fus_tg_percarm_. E.g. Aslon=0.01 and prf=0.785 give
                    ' 1.27.
                    Amin = db.no3_ntc08_armlon_pmin_sism_(dmed, zabs)
                    Aeff = 100 * Aslon / prf
                    ' The same pair is recorded for every combination because it depends only on
                    ' geometry, not on the actions.
                    For ies = 0 To db.cc2_nses(icas) - 1
                        ri.dv3_sd(icas, ies, iverArmMin, ipm, it, Amin)
                        ri.dv3_rd(icas, ies, iverArmMin, ipm, it, Aeff)
                        veri_registra_fs_ok(ri, icas, ies, TipoVerificaPalo.CaArmLongMin, iverArmMin, ipm, it, Amin, Aeff, msc)
                    Next
                    '------------------------------------------------------------------
                End If
            ElseIf db.tg2_conms(db.pm2_ipa(ipm), icam) = MaterialeStrutturale.Acciaio Then
            End If
        Next it
    End Sub


    ''' <summary>
    ''' Builds a circular section in the solver from the diameter at depth -z, then adds each
    ''' longitudinal bar group with its diameter reduced by da.DiametroRidotto from the group's
    ''' disest value. Groups with a negative disest, or a reduced diameter of 0 or less, are
    ''' skipped. Returns False on a diameter of 0 or less, a failed insertion, or a tolerance
    ''' failure.
    ''' </summary>
    Private Function veri_strutturali_fus_tc_pfd_ins_sez_(ByVal db As DBPalificate, ByVal ipa As Integer, ByVal z As OmniaIS.MatCoordLim, ByVal da As DatiAncoraggio, ByVal pfd As p_calsez.pfd_classePrincipale.PfdEc2) As Boolean
        Dim i1 As Integer()
        Dim i As Integer
        Dim difetto As Double
        Dim diamCa As Double
        Dim phelp As OmniaIS.G2dPunto()
        Dim ok As Integer
        Dim diam As Double

        diamCa = db.tc3_diametro_(ipa, -z)
        If diamCa <= 0 Then Return False
        If veri_versez_pfd_ins_sez_circolare_(OmniaIS.G2dPunto.Zero, diamCa, pfd) = False Then Return False
        i1 = db.tc3_al_campi_da_z_(ipa, z)
        ' spessore teorico di copriferro esterno e interno
        For i = 0 To i1.Length - 1
            phelp = db.tc3_al_ferri_da_z_(ipa, z, i, OmniaIS.G2dPunto.Zero, 1, 1)
            difetto = db.tc3_al_campo_disest_(ipa, z, i1(i))
            If difetto < 0 Then Continue For
            diam = db.tc2_al_fi(ipa, i1(i))
            diam = da.DiametroRidotto(difetto, diam)
            If diam <= 0 Then Continue For
            If Not veri_versez_pfd_ins_fer_(phelp, diam, pfd) Then
                Return False
            End If
        Next
        ' ok is preset to 1 and read back after CA2_impostaTolleranze with 0.1; a 0 means the
        ' tolerances could not be set.
        ok = 1
        p_calsez.calcoli_CA.calcoliFacilitatiCA.CA2_impostaTolleranze(pfd, 0.1, ok)
        If ok = 0 Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Gives equivalent rectangular shear data for a circular section of diameter D: bw = 0.9D and
    ''' d = 0.45D + 0.64(0.9D - 0.5D), so D=1.0 gives bw 0.9 and d 0.706.
    ''' </summary>
    Private Function veri_strutturali_fus_tc_pfd_tag_(ByVal db As DBPalificate, ByVal ipa As Integer, ByVal z As OmniaIS.MatCoordLim, ByVal nors As Double, ByVal moms As Double, ByVal pfd As p_calsez.pfd_classePrincipale.PfdEc2,
                                                      ByRef tag_bw As Double, ByRef tag_d As Double, ByRef tag_asl As Double, ByRef tag_asw As Double, ByRef tag_ps As Double, ByRef tag_sigcp As Double) As Boolean
        Dim di As Double
        Dim ymax As Double
        Dim i As Integer
        Dim i1 As Integer()
        Dim asben As Double
        Dim pass As Double
        '---------------------------------------
        Dim diamCa As Double

        diamCa = db.tc3_diametro_(ipa, -z)

        ' calcolo delle dimensioni equivalenti della sezione circolare
        di = 0.9 * diamCa
        tag_bw = 0.9 * diamCa
        tag_d = 0.45 * diamCa + 0.64 * (di - 0.5 * diamCa)

        If tag_bw <= 0 OrElse tag_d <= 0 Then Return False

        '------------------------------------------------------------------
        ' Asl : area delle armature longitudinali tese
        tag_asl = 0
        ' min su x sulle armature parallele al taglio
        ymax = pfd.Utl_ymaxver_(0, 0, 0)
        Dim ymin = pfd.Utl_yminver_(0, 0, 0)
        ' differenza geometrica fra max e min y
        Dim Delta_y = ymax - ymin
        For i = 0 To pfd.nrofer_ec2 - 1
            Dim yfer1 = pfd.yfer_ec2(i)
            If Math.Abs(yfer1 - ymax) < 0.4 * Delta_y Then
                ' il momento negativo tende le armature vicine a ymax
                If moms < 0 Then
                    tag_asl = tag_asl + pfd.afer_ec2(i)
                End If
            Else
                If Math.Abs(yfer1 - ymin) < 0.4 * Delta_y Then
                    ' il momento positivo tende le armature vicine a ymin
                    If moms > 0 Then
                        tag_asl = tag_asl + pfd.afer_ec2(i)
                    End If
                End If
            End If
        Next
        ' tensione media di compressione
        tag_sigcp = 0
        ' Mean compression is computed only for compressive axial load, over the full circle area;
        ' tension leaves it at 0.
        If nors < 0 Then tag_sigcp = (-nors) / (0.25 * diamCa * diamCa * Math.PI)
        '------------------------------------------------------------------
        i1 = db.tc3_at_campi_da_z_(ipa, z)
        ' Asw
        tag_asw = 0
        tag_ps = 0
        ' Over the stirrup groups at this depth, Asw is two legs of one bar, and both Asw and
        ' spacing keep the minimum across groups; with no groups both stay 0.
        For i = 0 To i1.Length - 1
            asben = 0.25 * db.tc2_at_fi(ipa, i1(i)) * db.tc2_at_fi(ipa, i1(i)) * Math.PI
            pass = db.tc2_at_ps(ipa, i1(i))
            If i = 0 Then
                tag_asw = 2 * asben
                tag_ps = pass
            Else
                tag_asw = Math.Min(2 * asben, tag_asw)
                tag_ps = Math.Min(pass, tag_ps)
            End If
        Next
        '----------------------------------------
        Return True
    End Function

    ''' <summary>
    ''' Loads the section at depth -z: tg3_campo_da_s_ returns field i1 with start zc and end vc.
    ''' The geometry is interpolated between the field's start and end sections. Then the bars are
    ''' added with the available anchorage length Lr, then the next field's starter bars, and
    ''' finally the tolerances are set.
    ''' </summary>
    Private Function veri_strutturali_fus_tg_pfd_ins_sez_(ByVal db As DBPalificate, ByVal ipa As Integer, ByVal z As OmniaIS.MatCoordLim, ByVal da As DatiAncoraggio, ByVal pfd As p_calsez.pfd_classePrincipale.PfdEc2) As Boolean
        Dim i1 As Integer
        Dim Lr As Double
        Dim Ltr As Double
        Dim Lar As Double
        Dim iok As Integer
        Dim zc As Double
        Dim vc As Double
        ' interpolo fra ascissa sx e dx gli elementi
        i1 = db.tg3_campo_da_s_(ipa, -z, zc, vc)
        If i1 < 0 Then Return False
        ' geometria della sezione intermedia
        If veri_versez_pfd_ins_sez_intermedia_(db, db.tg2_cons0(ipa, i1), zc, db.tg2_cons1(ipa, i1), vc, pfd, -z.Valore) = False Then Return False
        ' lunghezza tratto di ancoraggio conoscendo inizio e fine
        Ltr = 0
        If -z.Valore >= zc Then Ltr = (-z.Valore - zc) + db.tg3_al_ferriripresa_allung_(ipa, i1) + db.tg3_al_ferriripresa_piego_(ipa, i1)
        Lar = 0
        If -z.Valore < vc Then Lar = vc + z.Valore
        ' Lr lunghezza di ancoraggio disponibile
        Lr = Math.Min(Ltr, Lar)
        Lr = Math.Max(Lr, 0)
        If veri_versez_pfd_ins_fer_intermedia_(db _
                            , db.tg2_cons0(ipa, i1), zc, db.tg2_cons1(ipa, i1), vc _
                            , pfd, -z.Valore, da, Lr) = False Then Return False
        ' ferri di ripresa del campo successivo
        If i1 < db.tg2_connro(ipa) - 1 Then
            Dim lar2 As Double
            lar2 = db.tg3_al_ferriripresa_allung_(ipa, i1 + 1)
            If lar2 > 0 Then
                If vc + z.Valore < lar2 Then
                    Lr = lar2 - (vc + z.Valore)
                    If veri_versez_pfd_ins_fer_(db, db.tg2_cons0(ipa, i1 + 1), pfd, da, Lr) = False Then Return False
                End If
            End If
        End If
        '---------------------------------------------------------------
        iok = 1
        p_calsez.calcoli_CA.calcoliFacilitatiCA.CA2_impostaTolleranze(pfd, 0.1, iok)
        If iok = 0 Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Builds the y-shear data for the field at depth -z. iori picks the tensioned side (1 for
    ''' negative Mx). The function returns False when the width, the depth or ycdz is 0 or less, and
    ''' the caller then keeps Ta at 0.
    ''' </summary>
    Private Function veri_strutturali_fus_tg_pfd_tag_y_(ByVal db As DBPalificate, ByVal ipa As Integer, ByVal z As OmniaIS.MatCoordLim, ByVal nors As Double, ByVal moms As Double, ByVal pfd As p_calsez.pfd_classePrincipale.PfdEc2, _
                            ByRef tag_bwz As Double, ByRef tag_dy As Double, ByRef tag_asl As Double, ByRef tag_asw As Double, ByRef tag_ps As Double, ByRef tag_sigcp As Double) As Boolean
        Dim i1 As Integer
        Dim zc As Double, vc As Double
        Dim iori As Integer
        Dim ycdz As Double

        ' interpolo fra ascissa sx e dx gli elementi
        i1 = db.tg3_campo_da_s_(ipa, -z, zc, vc)
        If i1 < 0 Then Return False
        ' se moms<0 momento negativo --> iori = 1 , moms>=0 --> iori = 0
        iori = 0
        If moms < 0 Then iori = 1
        veri_versez_taglio_y_intermedia_(db, db.tg2_cons0(ipa, i1), zc, db.tg2_cons1(ipa, i1), vc, -z.Valore, iori, tag_bwz, tag_dy, ycdz, tag_asl)
        ' dimensioni non valide --> le verifiche a taglio non sono possibili
        If tag_bwz <= 0 OrElse tag_dy <= 0 OrElse ycdz <= 0 Then Return False

        ' tensione media di compressione
        tag_sigcp = 0
        ' Mean compression divides the compressive axial load by ycdz; e.g. nors=-500 with
        ' ycdz=0.5 gives 1000.
        If nors < 0 Then tag_sigcp = (-nors) / ycdz

        ' Asw counts two legs of the field's stirrup diameter, so a diameter of 0.01 gives about
        ' 1.571e-4; the spacing is read directly from the field.
        tag_asw = 2 * (0.25 * db.tg2_at_fi(ipa, i1) * db.tg2_at_fi(ipa, i1) * Math.PI)

        '------------------------------------------------------------------
        tag_ps = db.tg2_at_ps(ipa, i1)

        '----------------------------------------
        Return True

    End Function

End Module
