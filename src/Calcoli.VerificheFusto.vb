' Runs the structural checks of a pile shaft for one pile (ipm) and one load case (icas), reading
' actions from the results store ri and writing demand (sd) and capacity (rd) into it for every
' profile point and sub-step. veri_strutturali_fus_tc handles reinforced-concrete shafts in up to
' three independent passes: ultimate moment and shear, service stress and crack width, and minimum
' longitudinal steel. Each pass rebuilds the shared pfd section object before using it, and each
' result goes through veri_registra_fs_ok. The two steel-tube routines use one linear elastic
' stress check, for a constant section (fus_tm) or a section that varies along the pile (fus_tv),
' and also roll the per-point results up into a pile-level verdict.
Imports OmniaIS

Partial Module Calcoli

    ''' <summary>
    ''' A check runs only when ri.pm3_ver_ind_ gives a non-negative index for it. Each pass builds
    ''' pfd and the anchorage data again for every profile point, so state left by one pass never
    ''' reaches the next.
    ''' </summary>
    Friend Sub veri_strutturali_fus_tc(db As DBPalificate, ri As DBRisultati, ipm As Integer, icas As Integer)
        Dim ipn, ist, isleTg, isleTns, isleFss, ipn2 As Integer
        Dim ClsFiD, ClsGc, BarDcls, ClsFctm, BarAddCnf As Double
        Dim epz As Double
        Dim Nz, My, Mx, Mz, Nx, Ny As Double
        Dim qual2 As Boolean        'verifica qualitativa struttura
        Dim sd, rd As Double
        Dim ver As Boolean
        Dim verLoop As Boolean  'indica se sezione verificata nella iterazione attuale
        Dim distBaric, epz_fel, Ft As Double
        Dim datiAnc As DatiAncoraggio
        Dim fyD, VrslB, VrslDD, gamC As Double
        Dim sigmaLim As Double
        Dim diaMaxFer, passoMaxFer As Double   'limiti di diametro e interasse barre
        Dim iLloads As Integer
        Dim iferro As Integer
        Dim staffe As Boolean

        ' A negative profile index means the pile has no computed profile, so every check is
        ' skipped and nothing is written.
        Dim itp As Integer = ri.pm2_itp(ipm)
        If itp < 0 Then Exit Sub

        ' pfd and matc are shared by every section and pass, so each pass resets pfd and loads the
        ' materials again before it uses them.
        Dim pfd As New p_calsez.pfd_classePrincipale.PfdEc2(49, 100, 1, 4, 10)
        Dim matc As New p_calsez.materialiCA08_funzioniedati.materiali08_dati()

        '2.calcolo sollecitazioni
        '============================================

        Dim isleMomtag, isleMomFessure, iarmlonmin As Integer 'Ricavo gli indici delle verifiche da eseguire
        ' The moment and shear checks share one loop, and that loop runs if either of the two is
        ' enabled.
        isleMomtag = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaSluMom)
        isleTg = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaSluTag)

        '2.1 Verifiche SLU   sezione singola c.a.
        If isleMomtag >= 0 OrElse isleTg >= 0 Then
            '       ============================

            '       LOOP sulle sezioni
            For ipn = 0 To ri.tp2_prn(itp) - 1
                '           impostaz datiancora e verifica se necessita staffe
                Dim prg As Double = ri.tp3_prg_z_(itp, ipn).Valore - ri.tp3_prg_z_(itp, ri.tp2_prn(itp) - 1).Valore
                ' Clears the section left by the previous profile point before new materials and
                ' geometry go in. tipoflex_ec2 is set to 1 only for the ultimate pass.
                pfd.utl_annullaDataBase()
                pfd.npnt_ec2 = 0
                pfd.tipoflex_ec2 = 1
                ' Stirrups are assumed needed when any sub-step has Nz < 0 or a bending moment
                ' above 0.0001 in magnitude. This flag changes the anchorage data built below.
                staffe = False
                For ist = 0 To db.cc2_nses(icas) - 1
                    If ri.so3_Nz_(icas, ist, ipm, ipn) < 0 OrElse Math.Abs(ri.so3_Mx_(icas, ist, ipm, ipn)) > 0.0001 OrElse Math.Abs(ri.so3_My_(icas, ist, ipm, ipn)) > 0.0001 Then
                        staffe = True
                        Exit For
                    End If
                Next
                datiAnc = db.no3_ntc08_datiancoraggio_(db.tc2_cls(db.pm2_ipa(ipm)), db.tc2_bar(db.pm2_ipa(ipm)), staffe, db.cc2_sism(icas))
                ' The True flag loads the ultimate-state materials. The service pass passes False.
                veri_versez_pfd_ins_mat_ca(db, True, db.tc2_cls(db.pm2_ipa(ipm)), db.tc2_bar(db.pm2_ipa(ipm)), pfd, matc)

                ' ver records whether the section was built. When it is False, the moment capacity
                ' stays 0.
                ver = veri_strutturali_fus_tc_pfd_ins_sez_(db, db.pm2_ipa(ipm), ri.tp2_prz(itp, ipn), datiAnc, pfd)
                iLloads = 1

                For ist = 0 To db.cc2_nses(icas) - 1
                    Nz = ri.so3_Nz_(icas, ist, ipm, ipn)
                    Nx = ri.so3_Nx_(icas, ist, ipm, ipn)
                    Ny = ri.so3_Ny_(icas, ist, ipm, ipn)
                    Mx = ri.so3_Mx_(icas, ist, ipm, ipn)
                    My = ri.so3_My_(icas, ist, ipm, ipn)
                    Mz = ri.so3_Mz_(icas, ist, ipm, ipn)

                    ' Besides qual2, this call fills distBaric, epz_fel, Ft, epz, ClsFiD and
                    ' ClsGc, which the shear formulas below use. It runs for every sub-step even
                    ' when shear is not checked.
                    qual2 = veri_strutturali_fus_tc_pfd_tag_(db, db.pm2_ipa(ipm), ri.tp2_prz(itp, ipn), Nz, Math.Sqrt(Mx * Mx + My * My),
                                                             pfd, distBaric, epz_fel, Ft, epz, ClsFiD, ClsGc)

                    '           caso c.a. SLU momento
                    If isleMomtag >= 0 Then

                        ' The demand is the resultant of the two bending moments, e.g. Mx = 3, My
                        ' = 4 gives sd = 5.
                        sd = Math.Sqrt(Mx * Mx + My * My)
                        rd = 0
                        If ver = True Then
                            ipn2 = 0
                            ' ipn2 becomes 1 only for a seismic case when the no2_n08_mat_lelas
                            ' setting is on, and it is passed to the capacity routine.
                            If db.cc2_sism(icas) AndAlso db.no2_n08_mat_lelas Then ipn2 = 1
                            iLloads = 1
                            Try
                                ' Any exception from the capacity routine is turned into rd = 0,
                                ' which leaves the section unverified and does not stop the run.
                                rd = p_calsez.calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezQualunqueSLU_(pfd, matc, 1, iLloads, Nz, ipn2)
                            Catch ex As Exception
                                rd = 0
                            End Try
                            rd = Math.Round(rd, 2)
                            ' iLloads is set to 1 before the call, and a value of 0 after it
                            ' discards the capacity.
                            If iLloads = 0 Then
                                rd = 0
                            End If
                        End If
                        ri.dv3_sd(icas, ist, isleMomtag, ipm, ipn, sd)
                        ri.dv3_rd(icas, ist, isleMomtag, ipm, ipn, rd)
                        veri_registra_fs_ok(ri, icas, ist, TipoVerificaPalo.CaSluMom, isleMomtag, ipm, ipn, sd, rd, prg)
                    End If

                    '           caso c.a. SLU taglio

                    If isleTg >= 0 Then

                        ' The shear demand is the resultant of Nx and Ny. If qual2 is False, rd
                        ' stays 0.
                        sd = Math.Sqrt(Nx * Nx + Ny * Ny)
                        rd = 0
                        '               determinazione taglio resistente
                        If qual2 = True Then

                            ' The formula with shear reinforcement is used only when both epz and
                            ' ClsFiD are positive. Otherwise the formula without shear
                            ' reinforcement is used.
                            If epz > 0 AndAlso ClsFiD > 0 Then  'con armature a taglio
                                VrslDD = db.no3_cls_tc_fck_(db.pm2_ipa(ipm))
                                gamC = db.no3_cls_tc_gc_(db.pm2_ipa(ipm))
                                fyD = db.no3_bar_tc_fyk_(db.pm2_ipa(ipm))
                                BarAddCnf = db.no3_bar_tc_gs_(db.pm2_ipa(ipm))
                                ' VrslDD and BarAddCnf here just hold the concrete fck and the bar
                                ' gs values read from db for this pile type.
                                VrslB = OmniaIS.NorNTC14gen08.SluTagArmVrd(VrslDD, gamC, fyD, BarAddCnf, epz, ClsFiD, distBaric, epz_fel, 90, ClsGc, 1, 1, 1)

                            Else
                                VrslB = OmniaIS.NorNTC14gen08.SluTagNoArmVrd(db.no3_cls_tc_fck_(db.pm2_ipa(ipm)), db.no3_cls_tc_gc_(db.pm2_ipa(ipm)), Ft, distBaric, epz_fel, ClsGc)
                            End If

                            ' The capacity is rounded to two decimals, like the moment capacity.
                            rd = Math.Round(VrslB, 2)
                        End If
                        ri.dv3_sd(icas, ist, isleTg, ipm, ipn, sd)
                        ri.dv3_rd(icas, ist, isleTg, ipm, ipn, rd)
                        veri_registra_fs_ok(ri, icas, ist, TipoVerificaPalo.CaSluTag, isleTg, ipm, ipn, sd, rd, prg)
                    End If
                Next

            Next
        End If

        '2.2  Verifiche SLE
        '       caso c.a.
        isleTns = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaSleTensioneLimCls)
        ' The three service checks share one pass, and one stress solution per sub-step serves all
        ' of them.
        isleFss = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaSleTensioneLimAcciaio)
        isleMomFessure = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaSleFessure)
        If isleTns >= 0 OrElse isleFss >= 0 OrElse isleMomFessure >= 0 Then
            '       ============================

            '       LOOP sulle sezioni
            For ipn = 0 To ri.tp2_prn(itp) - 1
                '           impostaz datiancora e verifica se necessita staffe
                Dim prg As Double = ri.tp3_prg_z_(itp, ipn).Valore - ri.tp3_prg_z_(itp, ri.tp2_prn(itp) - 1).Valore
                ' tipoflex_ec2 is not set here, so it keeps the value of 1 from the ultimate pass
                ' whenever that pass ran.
                pfd.utl_annullaDataBase()
                pfd.npnt_ec2 = 0
                staffe = False
                For ist = 0 To db.cc2_nses(icas) - 1
                    If ri.so3_Nz_(icas, ist, ipm, ipn) < 0 OrElse Math.Abs(ri.so3_Mx_(icas, ist, ipm, ipn)) > 0.0001 OrElse Math.Abs(ri.so3_My_(icas, ist, ipm, ipn)) > 0.0001 Then
                        staffe = True
                        Exit For
                    End If
                Next
                datiAnc = db.no3_ntc08_datiancoraggio_(db.tc2_cls(db.pm2_ipa(ipm)), db.tc2_bar(db.pm2_ipa(ipm)), staffe, db.cc2_sism(icas))
                ' False loads the service-state materials into pfd and matc.
                veri_versez_pfd_ins_mat_ca(db, False, db.tc2_cls(db.pm2_ipa(ipm)), db.tc2_bar(db.pm2_ipa(ipm)), pfd, matc)
                ver = veri_strutturali_fus_tc_pfd_ins_sez_(db, db.pm2_ipa(ipm), ri.tp2_prz(itp, ipn), datiAnc, pfd)

                '           CALCOLA SOLLECITAZIONI E LIMITI SINGOLE SEZ
                For ist = 0 To db.cc2_nses(icas) - 1
                    Nz = ri.so3_Nz_(icas, ist, ipm, ipn)
                    Nx = ri.so3_Nx_(icas, ist, ipm, ipn)
                    Ny = ri.so3_Ny_(icas, ist, ipm, ipn)
                    Mx = ri.so3_Mx_(icas, ist, ipm, ipn)
                    My = ri.so3_My_(icas, ist, ipm, ipn)
                    Mz = ri.so3_Mz_(icas, ist, ipm, ipn)

                    ' The section is loaded with Mx, My and Nz only. Shear and torsion play no
                    ' part in the service stresses.
                    pfd.solage_ec2(1) = Mx
                    pfd.solage_ec2(2) = My
                    pfd.solage_ec2(3) = Nz
                    ' verLoop is True only when the section was built, the deformation solution
                    ' raised no exception and errore_ec2 is 0. Every service check below reads its
                    ' stresses only in that case.
                    verLoop = False
                    If ver = True Then
                        Try
                            pfd.Ec2_calcolodeformazioni(1)
                            If pfd.errore_ec2 = 0 Then verLoop = True
                        Catch ex As Exception
                        End Try
                    End If

                    '           caso c.a.   LIMITE TENSIONE CLS
                    If isleTns >= 0 Then
                        ' Until a stress solution exists, the concrete fck stands in as the demand
                        ' and rd stays 0.
                        sd = db.no3_cls_tc_fck_(db.pm2_ipa(ipm))
                        rd = 0
                        If verLoop = True Then
                            iferro = 0
                            ' The concrete demand is the magnitude of the minimum stress on the
                            ' section boundary.
                            sd = Math.Abs(pfd.Utl_SigmaMinContorno_(0, iferro))
                            ' Only rare and quasi-permanent combinations get a finite concrete
                            ' limit. Any other case type leaves rd infinite.
                            rd = Double.PositiveInfinity
                            Select Case db.cc2_tipo(icas)
                                Case TipoCaso.Rara
                                    rd = OmniaIS.NorNTC14gen08.SleTensEseClsRara(db.no3_cls_tc_fck_(db.pm2_ipa(ipm)))
                                Case TipoCaso.Quasi_Permamente
                                    rd = OmniaIS.NorNTC14gen08.SleTensEseClsQPerm(db.no3_cls_tc_fck_(db.pm2_ipa(ipm)))
                            End Select
                        End If
                        ri.dv3_sd(icas, ist, isleTns, ipm, ipn, sd)
                        ri.dv3_rd(icas, ist, isleTns, ipm, ipn, rd)
                        veri_registra_fs_ok(ri, icas, ist, TipoVerificaPalo.CaSleTensioneLimCls, isleTns, ipm, ipn, sd, rd, prg)
                    End If

                    '           caso c.a.   LIMITE TENSIONE ACCIAIO
                    If isleFss >= 0 Then
                        ' Without a stress solution, the bar fyk is recorded as the demand and rd
                        ' stays 0.
                        sd = db.no3_bar_tc_fyk_(db.pm2_ipa(ipm))
                        rd = 0
                        If verLoop = True Then
                            iferro = 0
                            ' The steel demand is the largest bar stress in absolute value, and
                            ' only the rare combination gets a finite limit.
                            sd = pfd.utl_sigmaMaxFerModulo_(iferro)
                            rd = Double.PositiveInfinity
                            If db.cc2_tipo(icas) = TipoCaso.Rara Then
                                rd = OmniaIS.NorNTC14gen08.SleTensEseBarRara(db.no3_bar_tc_fyk_(db.pm2_ipa(ipm)))
                            End If
                        End If
                        ri.dv3_sd(icas, ist, isleFss, ipm, ipn, sd)
                        ri.dv3_rd(icas, ist, isleFss, ipm, ipn, rd)
                        veri_registra_fs_ok(ri, icas, ist, TipoVerificaPalo.CaSleTensioneLimAcciaio, isleFss, ipm, ipn, sd, rd, prg)
                    End If

                    '           caso c.a.   Wd: NTC 2008
                    If isleMomFessure >= 0 Then
                        ' The default demand of 10 is kept when no stress solution exists, when
                        ' the section has no bars, or when the direct crack calculation fails.
                        sd = 10
                        rd = 0
                        If verLoop = True AndAlso pfd.nrofer_ec2 > 0 Then
                            ' Only quasi-permanent and frequent cases get a crack-width limit from
                            ' the environment class. Other cases keep rd infinite and the demand
                            ' stays 10.
                            rd = Double.PositiveInfinity
                            Select Case db.cc2_tipo(icas)
                                Case TipoCaso.Quasi_Permamente
                                    rd = OmniaIS.NorNTC14gen08.TabCap4p1pIV.WdLim(db.no2_n08_amb_con, OmniaIS.NorNTC14gen08.CombinazioneAzioni.quasi_permanente, OmniaIS.NorNTC14gen08.SensibilitaArmature.armo_poco_sensibili)
                                Case TipoCaso.Frequente
                                    rd = OmniaIS.NorNTC14gen08.TabCap4p1pIV.WdLim(db.no2_n08_amb_con, OmniaIS.NorNTC14gen08.CombinazioneAzioni.frequente, OmniaIS.NorNTC14gen08.SensibilitaArmature.armo_poco_sensibili)
                            End Select
                            If Not Double.IsInfinity(rd) Then
                                iferro = 0
                                sigmaLim = pfd.utl_sigmaMaxFerro_(iferro)
                                ' The indirect check uses the maximum bar stress and the limit
                                ' width, and sets the allowed bar diameter and spacing. The direct
                                ' calculation is skipped only if that check passes and both limits
                                ' are met.
                                If OmniaIS.NorNTC14gen08.SleFessEseIndiretta(sigmaLim, rd, diaMaxFer, passoMaxFer) Then
                                    Dim diaEquiv As Double = OmniaIS.EstPCalSez.CalcolaDiamEquivFerri(pfd)
                                    Dim sez As OmniaIS.MatCoordLim = ri.tp2_prz(itp, ipn)
                                    Dim iv As Integer = db.pm2_ipa(ipm)
                                    Dim diaFus As Double = db.tc3_diametro_(iv, -sez)
                                    ' The bar spacing is the shaft circumference shared among the
                                    ' bars, e.g. a diameter of 0.8 with 16 bars gives π·0.8/16 ≈
                                    ' 0.157.
                                    Dim passo As Double = Math.PI * diaFus / pfd.nrofer_ec2
                                    ' A tolerance of 1e-6 lets values equal to the limits pass
                                    ' despite rounding. Passing sets the demand to 0, meaning no
                                    ' crack width needs computing.
                                    If diaEquiv <= diaMaxFer + 0.000001 AndAlso passo <= passoMaxFer + 0.000001 Then
                                        sd = 0
                                    End If
                                End If
                                If sd > 0 Then

                                    BarDcls = 0
                                    ClsFctm = 0

                                    ' BarDcls and ClsFctm are reset to 0 first, and the demand is
                                    ' replaced only when the crack routine reports success.
                                    If OmniaIS.EstPCalSez.NTC08Fessurazione(pfd, matc, BarDcls, ClsFctm) Then
                                        sd = BarDcls * ClsFctm * 1.7
                                    End If
                                End If

                            End If
                        End If
                        '           memo risul wd max
                        ri.dv3_sd(icas, ist, isleMomFessure, ipm, ipn, sd)
                        ri.dv3_rd(icas, ist, isleMomFessure, ipm, ipn, rd)
                        veri_registra_fs_ok(ri, icas, ist, TipoVerificaPalo.CaSleFessure, isleMomFessure, ipm, ipn, sd, rd, prg)
                    End If
                Next

            Next

        End If

        '2.3 Verifica armatura longitudinale minima
        iarmlonmin = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.CaArmLongMin)
        If iarmlonmin >= 0 Then
            '       ============================

            '       LOOP sulle sezioni
            For ipn = 0 To ri.tp2_prn(itp) - 1
                ' prg_tt is the distance of this point from the first profile point, and it is
                ' passed to the minimum-percentage rule. prg is measured from the last point, as
                ' in the other passes.
                Dim prg_tt As Double = ri.tp3_prg_z_(itp, 0).Valore - ri.tp3_prg_z_(itp, ipn).Valore
                Dim prg As Double = ri.tp3_prg_z_(itp, ipn).Valore - ri.tp3_prg_z_(itp, ri.tp2_prn(itp) - 1).Valore

                Dim iv As Integer = db.pm2_ipa(ipm)
                Dim sez As OmniaIS.MatCoordLim = ri.tp2_prz(itp, ipn)
                ' Gets the longitudinal bar groups that cover this section. The steel areas of all
                ' of them are added up.
                Dim niv() As Integer = db.tc3_al_campi_da_z_(iv, sez)
                Dim sNmin As Double = 0
                Dim diaAl As Double
                Dim nbarre As Integer
                Dim ae, diaFus As Double

                For i As Integer = 0 To niv.Length - 1
                    diaAl = db.tc2_al_fi(iv, niv(i))
                    nbarre = db.tc2_al_nf(iv, niv(i))
                    ' Area of one group is π/4·d²·n, e.g. 12 bars of 0.02 give π/4·0.0004·12 ≈
                    ' 0.00377.
                    ae = Math.PI / 4 * diaAl * diaAl * nbarre
                    sNmin += ae
                Next
                diaFus = db.tc3_diametro_(iv, -sez)
                Dim Anfus As Double = Math.PI / 4 * diaFus * diaFus
                ' sd is the required minimum percentage for this shaft diameter and depth, and rd
                ' is the percentage provided. With a shaft of 0.8 (area ≈ 0.503) and 0.00377 of
                ' steel, rd ≈ 0.75.
                sd = db.no3_ntc08_armlon_pmin_sism_(diaFus, prg_tt)
                rd = 100 * sNmin / Anfus

                ' The check does not depend on actions, so the same sd and rd are written for
                ' every sub-step.
                For ist = 0 To db.cc2_nses(icas) - 1
                    ri.dv3_sd(icas, ist, iarmlonmin, ipm, ipn, sd)
                    ri.dv3_rd(icas, ist, iarmlonmin, ipm, ipn, rd)
                    veri_registra_fs_ok(ri, icas, ist, TipoVerificaPalo.CaArmLongMin, iarmlonmin, ipm, ipn, sd, rd, prg)
                Next
            Next

        End If


    End Sub

    ''' <summary>
    ''' Steel tube pile with one constant section: for each sub-step it checks every profile point
    ''' and keeps the point with the smallest safety factor as the pile-level result.
    ''' </summary>
    Friend Sub veri_strutturali_fus_tm(db As DBPalificate, ri As DBRisultati, ipm As Integer, icas As Integer)
        Dim isleElas As Integer
        Dim Nz, My, Mx, Mz, Nx, Ny As Double
        Dim Rd, Sd, De, Di As Double
        Dim Rad, Rdz, Sdz As Double
        Dim ok As RisultatoVerificaPalo
        Dim ipn As Integer     'indice prof   negli array
        Dim ist As Integer
        Dim gm As Double       'spessore medio palo

        Dim itp As Integer = ri.pm2_itp(ipm)
        If itp < 0 Then Exit Sub

        '2.    Cerca gli indici verifica

        isleElas = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.AccSluElasTens)  'Ricavo gli indici delle verifiche da eseguire


        '2.1   Verifiche SLU/SLE   Acciai per tubi Elastico lineare
        '       ===================
        If isleElas >= 0 Then

            De = db.tm2_des(db.pm2_ipa(ipm))     'diametro esterno e interno
            Di = db.tm2_din(db.pm2_ipa(ipm))
            ' gm is half the difference of the two diameters, i.e. the wall thickness, e.g. De =
            ' 0.30 and Di = 0.28 give 0.01. It selects the design strength.
            gm = 0.5 * (De - Di)      'spessore medio

            '       =====================
            For ist = 0 To db.cc2_nses(icas) - 1
                Rdz = 0
                Sdz = 0
                ' Rad holds the smallest safety factor found so far. Because it starts infinite,
                ' Rdz and Sdz stay 0 if every point has zero stress.
                Rad = Double.PositiveInfinity
                ok = RisultatoVerificaPalo.Nessuno       'inizializza per ogni verifica il valore a non determinato
                ' Profile points are the inner loop here, so the accumulators Rad and ok are reset
                ' for each sub-step.
                For ipn = 0 To ri.tp2_prn(itp) - 1
                    Nz = ri.so3_Nz_(icas, ist, ipm, ipn)
                    Nx = ri.so3_Nx_(icas, ist, ipm, ipn)
                    Ny = ri.so3_Ny_(icas, ist, ipm, ipn)
                    Mx = ri.so3_Mx_(icas, ist, ipm, ipn)
                    My = ri.so3_My_(icas, ist, ipm, ipn)
                    Mz = ri.so3_Mz_(icas, ist, ipm, ipn)

                    Rd = db.no3_acc_tm_fyd_versez_(db.pm2_ipa(ipm), gm)
                    Sd = veri_versez_tuboacc_elas_(De, Di, Nz, Mx, My, Nx, Ny, Mz)
                    ri.dv3_sd(icas, ist, isleElas, ipm, ipn, Sd)
                    ri.dv3_rd(icas, ist, isleElas, ipm, ipn, Rd)
                    ' The sign of the stress decides the comparison. A positive value must not
                    ' exceed Rd, and a negative one must not go below -Rd.
                    If Sd > 0 Then
                        If Sd <= Rd Then
                            ri.dv3_ok(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.Superata)
                        Else
                            ri.dv3_ok(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.NonSuperata)
                        End If
                        ri.dv3_fs(icas, ist, isleElas, ipm, ipn, Rd / Sd)
                    ElseIf Sd < 0 Then
                        If Sd >= -Rd Then
                            ri.dv3_ok(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.Superata)
                        Else
                            ri.dv3_ok(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.NonSuperata)
                        End If
                        ' Negating the ratio keeps the safety factor positive, e.g. Sd = -150 and
                        ' Rd = 300 give 2.
                        ri.dv3_fs(icas, ist, isleElas, ipm, ipn, -Rd / Sd)
                    Else
                        ' Zero stress always passes, with an infinite safety factor.
                        ri.dv3_ok(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.Superata)
                        ri.dv3_fs(icas, ist, isleElas, ipm, ipn, Double.PositiveInfinity)
                    End If

                    ' The strict comparison keeps the first point on ties, and the Rd and Sd
                    ' recorded go with that governing point.
                    If Rad > ri.dv3_fs_(icas, ist, isleElas, ipm, ipn) Then
                        Rdz = ri.dv3_rd_(icas, ist, isleElas, ipm, ipn)
                        Sdz = ri.dv3_sd_(icas, ist, isleElas, ipm, ipn)
                        Rad = ri.dv3_fs_(icas, ist, isleElas, ipm, ipn)
                    End If
                    ' A failure stays once set. A pass is recorded only while the result is still
                    ' undetermined.
                    If ri.dv3_ok_(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.Nessuno) = RisultatoVerificaPalo.NonSuperata Then
                        ok = RisultatoVerificaPalo.NonSuperata
                    ElseIf ri.dv3_ok_(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.Nessuno) = RisultatoVerificaPalo.Superata AndAlso ok = RisultatoVerificaPalo.Nessuno Then
                        ok = RisultatoVerificaPalo.Superata
                    End If
                Next
                ' The governing values and the combined outcome become the pile-level result for
                ' this sub-step.
                ri.pm3_ver_rd(icas, ist, ipm, isleElas, Rdz)
                ri.pm3_ver_sd(icas, ist, ipm, isleElas, Sdz)
                ri.pm3_ver_fs(icas, ist, ipm, isleElas, Rad)
                ri.pm3_ver_ok(icas, ist, ipm, TipoVerificaPalo.AccSluElasTens, ok)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Steel tube pile whose diameters and strength vary by segment along its length: the section
    ''' is found for each profile point, and the pile-level result is updated as the points are
    ''' visited.
    ''' </summary>
    Friend Sub veri_strutturali_fus_tv(db As DBPalificate, ri As DBRisultati, ipm As Integer, icas As Integer)
        Dim isleElas As Integer
        Dim Nz, My, Mx, Mz, Nx, Ny As Double
        Dim Rd, Sd, De, Di As Double
        Dim ipn As Integer     'indice prof   negli array
        Dim ist As Integer
        Dim gm As Double       'spessore medio palo

        Dim itp As Integer = ri.pm2_itp(ipm)
        If itp < 0 Then Exit Sub

        '2.    Cerca gli indici verifica

        isleElas = ri.pm3_ver_ind_(icas, ipm, TipoVerificaPalo.AccSluElasTens)  'Ricavo gli indici delle verifiche da eseguire


        '2.1   Verifiche SLU/SLE   Acciai per tubi Elastico lineare
        '       ===================
        If isleElas >= 0 Then

            '       =====================
            For ipn = 0 To ri.tp2_prn(itp) - 1
                ' The segment is looked up from the negated profile coordinate, the same
                ' convention used with tc3_diametro_.
                Dim im As Integer = db.tv3_campo_da_s_(db.pm2_ipa(ipm), -ri.tp2_prz(itp, ipn))
                ' Points with no matching segment are skipped and leave no result.
                If im < 0 Then Continue For
                De = db.tv2_conde(db.pm2_ipa(ipm), im)     'diametro esterno e interno
                Di = db.tv2_condi(db.pm2_ipa(ipm), im)
                gm = 0.5 * (De - Di)      'spessore medio
                For ist = 0 To db.cc2_nses(icas) - 1
                    Nz = ri.so3_Nz_(icas, ist, ipm, ipn)
                    Nx = ri.so3_Nx_(icas, ist, ipm, ipn)
                    Ny = ri.so3_Ny_(icas, ist, ipm, ipn)
                    Mx = ri.so3_Mx_(icas, ist, ipm, ipn)
                    My = ri.so3_My_(icas, ist, ipm, ipn)
                    Mz = ri.so3_Mz_(icas, ist, ipm, ipn)

                    ' Unlike the constant tube, the design strength depends on the segment as well
                    ' as the wall thickness.
                    Rd = db.no3_acc_tv_fyd_versez_(db.pm2_ipa(ipm), im, gm)
                    Sd = veri_versez_tuboacc_elas_(De, Di, Nz, Mx, My, Nx, Ny, Mz)
                    ri.dv3_sd(icas, ist, isleElas, ipm, ipn, Sd)
                    ri.dv3_rd(icas, ist, isleElas, ipm, ipn, Rd)

                    If Sd > 0 Then
                        If Sd <= Rd Then
                            ri.dv3_ok(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.Superata)
                        Else
                            ri.dv3_ok(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.NonSuperata)
                        End If
                        ri.dv3_fs(icas, ist, isleElas, ipm, ipn, Rd / Sd)
                    ElseIf Sd < 0 Then
                        If Sd >= -Rd Then
                            ri.dv3_ok(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.Superata)
                        Else
                            ri.dv3_ok(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.NonSuperata)
                        End If
                        ri.dv3_fs(icas, ist, isleElas, ipm, ipn, -Rd / Sd)
                    Else
                        ri.dv3_ok(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.Superata)
                        ri.dv3_fs(icas, ist, isleElas, ipm, ipn, Double.PositiveInfinity)
                    End If

                    ' Profile points are the outer loop here, so the first point seeds the
                    ' pile-level record for each sub-step. Later points update it in place.
                    If ipn = 0 Then
                        ri.pm3_ver_ok(icas, ist, ipm, TipoVerificaPalo.AccSluElasTens, ri.dv3_ok_(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.Nessuno))
                        ri.pm3_ver_rd(icas, ist, ipm, isleElas, ri.dv3_rd_(icas, ist, isleElas, ipm, ipn))
                        ri.pm3_ver_sd(icas, ist, ipm, isleElas, ri.dv3_sd_(icas, ist, isleElas, ipm, ipn))
                        ri.pm3_ver_fs(icas, ist, ipm, isleElas, ri.dv3_fs_(icas, ist, isleElas, ipm, ipn))
                    Else
                        ' As in the constant tube, a failure stays once set and a pass is recorded
                        ' only over an undetermined result.
                        If ri.dv3_ok_(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.Nessuno) = RisultatoVerificaPalo.NonSuperata Then
                            ri.pm3_ver_ok(icas, ist, ipm, TipoVerificaPalo.AccSluElasTens, RisultatoVerificaPalo.NonSuperata)
                        ElseIf ri.dv3_ok_(icas, ist, isleElas, ipm, ipn, RisultatoVerificaPalo.Nessuno) = RisultatoVerificaPalo.Superata AndAlso ri.pm3_ver_ok_(icas, ist, ipm, TipoVerificaPalo.AccSluElasTens, RisultatoVerificaPalo.Nessuno) = RisultatoVerificaPalo.Nessuno Then
                            ri.pm3_ver_ok(icas, ist, ipm, TipoVerificaPalo.AccSluElasTens, RisultatoVerificaPalo.Superata)
                        End If

                        ' A point replaces the stored pile-level values only if its safety factor
                        ' is strictly smaller, so the weakest point is kept.
                        If ri.pm3_ver_fs_(icas, ist, ipm, isleElas) > ri.dv3_fs_(icas, ist, isleElas, ipm, ipn) Then
                            ri.pm3_ver_rd(icas, ist, ipm, isleElas, ri.dv3_rd_(icas, ist, isleElas, ipm, ipn))
                            ri.pm3_ver_sd(icas, ist, ipm, isleElas, ri.dv3_sd_(icas, ist, isleElas, ipm, ipn))
                            ri.pm3_ver_fs(icas, ist, ipm, isleElas, ri.dv3_fs_(icas, ist, isleElas, ipm, ipn))
                        End If
                    End If
                Next
            Next
        End If

    End Sub

End Module
