' Supplies the partial safety coefficients used when checking pile foundations for each load case:
' factors on actions (FsAzioni), on soil parameters (FsTerreno), on pile resistances (FsPalo) and
' on load-test correlation (FsProve), plus Boolean flags saying whether each set applies. Each
' integer overload takes a case index, resolves its TipoCaso through cc2_tipo (and, where
' relevant, its seismic flag through cc2_sism), then delegates to the TipoCaso overload. Results
' depend on class-level state read at call time: no2_norma, no2_n08_appr and the no2_n08_tab*
' coefficient fields, which must already hold the chosen values before any of these functions is
' called. Apart from the soil factors, only NTC08 is handled, and any norm, approach or case type
' without a branch falls through to unit or default values, or to False.
Imports OmniaIS.Geo

Partial Friend Class DBPalificate

    '*** FUNZIONI CASI DI CARICO MODULO 3 *************************************************************

    Friend Function cc3_por_fsazioni_(ByVal pcas As Integer) As FsAzioni
        ' The case index feeds both the case type and its seismic flag, so seismic combinations
        ' reach the all-ones branch below only through this overload or a direct call with csism
        ' True.
        Return cc3_por_fsazioni_(cc2_tipo(pcas), cc2_sism(pcas))
    End Function
    Friend Function cc3_por_fsazioni_(ByVal jcas As TipoCasoId) As FsAzioni
        ' The TipoCasoId value is cast straight to TipoCaso, so the two enums must share
        ' underlying values; the seismic flag is fixed at False, so this path never yields the
        ' seismic unit set.
        Return cc3_por_fsazioni_(CType(jcas, TipoCaso), False)
    End Function
    Friend Function cc3_por_fsazioni_(ByVal tcas As TipoCaso, ByVal csism As Boolean) As FsAzioni
        ' The new FsAzioni is returned untouched for norms other than NTC08 and for case types
        ' other than SLU and SLU_GEO, so its constructor defaults are what callers see in those
        ' cases.
        Dim fsv As New FsAzioni
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                ' The seismic test comes before the case type is looked at, so a seismic SLU or
                ' SLU_GEO case gets all six factors equal to 1 whatever the approach.
                If csism Then
                    'Non viene prevista l'amplificazione ulteriore delle azioni per le ntc08
                    fsv.GammaG1Fav = 1
                    fsv.GammaG1Sfa = 1
                    fsv.GammaG2Fav = 1
                    fsv.GammaG2Sfa = 1
                    fsv.GammaQiFav = 1
                    fsv.GammaQiSfa = 1
                    Return fsv
                End If
                ' For SLU both approaches copy the same _str_ fields, so switching no2_n08_appr
                ' does not change the action factors of an SLU case.
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                fsv.GammaG1Fav = no2_n08_tab6p2pi_str_gg1f
                                fsv.GammaG1Sfa = no2_n08_tab6p2pi_str_gg1s
                                fsv.GammaG2Fav = no2_n08_tab6p2pi_str_gg2f
                                fsv.GammaG2Sfa = no2_n08_tab6p2pi_str_gg2s
                                fsv.GammaQiFav = no2_n08_tab6p2pi_str_gqif
                                fsv.GammaQiSfa = no2_n08_tab6p2pi_str_gqis
                            Case ApproccioNTC08.Approccio2
                                fsv.GammaG1Fav = no2_n08_tab6p2pi_str_gg1f
                                fsv.GammaG1Sfa = no2_n08_tab6p2pi_str_gg1s
                                fsv.GammaG2Fav = no2_n08_tab6p2pi_str_gg2f
                                fsv.GammaG2Sfa = no2_n08_tab6p2pi_str_gg2s
                                fsv.GammaQiFav = no2_n08_tab6p2pi_str_gqif
                                fsv.GammaQiSfa = no2_n08_tab6p2pi_str_gqis
                        End Select
                    ' For SLU_GEO only Approccio1 reads the _geo_ fields; Approccio2 reuses the
                    ' _str_ fields, so under Approccio2 an SLU_GEO case and an SLU case get
                    ' identical FsAzioni.
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                fsv.GammaG1Fav = no2_n08_tab6p2pi_geo_gg1f
                                fsv.GammaG1Sfa = no2_n08_tab6p2pi_geo_gg1s
                                fsv.GammaG2Fav = no2_n08_tab6p2pi_geo_gg2f
                                fsv.GammaG2Sfa = no2_n08_tab6p2pi_geo_gg2s
                                fsv.GammaQiFav = no2_n08_tab6p2pi_geo_gqif
                                fsv.GammaQiSfa = no2_n08_tab6p2pi_geo_gqis
                            Case ApproccioNTC08.Approccio2
                                fsv.GammaG1Fav = no2_n08_tab6p2pi_str_gg1f
                                fsv.GammaG1Sfa = no2_n08_tab6p2pi_str_gg1s
                                fsv.GammaG2Fav = no2_n08_tab6p2pi_str_gg2f
                                fsv.GammaG2Sfa = no2_n08_tab6p2pi_str_gg2s
                                fsv.GammaQiFav = no2_n08_tab6p2pi_str_gqif
                                fsv.GammaQiSfa = no2_n08_tab6p2pi_str_gqis
                        End Select
                End Select

        End Select
        ' An unmatched approach value leaves fsv as constructed, in the same way as an unmatched
        ' case type.
        Return fsv
    End Function

    Friend Function cc3_por_usafsterreno_(ByVal pcas As Integer) As Boolean 'g2_n08_tab_6p2_vdp_a1 g2_n08_tab_6p2_vdp_a2
        ' Only the case type matters here; the seismic flag is not read.
        Return cc3_por_usafsterreno_(cc2_tipo(pcas))
    End Function
    ''' <summary>
    ''' Every path, including norms other than NTC08 and any case type, returns False, so this flag
    ''' never enables the factors built by cc3_por_fsterreno_; the per-approach branches give the
    ''' same answer as the final fallback.
    ''' </summary>
    Friend Function cc3_por_usafsterreno_(ByVal tcas As TipoCaso) As Boolean 'g2_n08_tab_6p2_vdp_a1 g2_n08_tab_6p2_vdp_a2
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                Return False ' g2_n08_tab_6p2_vdp_a1
                            Case ApproccioNTC08.Approccio2
                                Return False ' g2_n08_tab_6p2_vdp_a2
                        End Select
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                Return False ' g2_n08_tab_6p2_vdp_a1
                            Case ApproccioNTC08.Approccio2
                                Return False ' g2_n08_tab_6p2_vdp_a2
                        End Select
                End Select
        End Select
        Return False
    End Function

    ''' <summary>
    ''' The integer overload passes no seismic flag, so soil factors depend only on the case type.
    ''' </summary>
    Friend Function cc3_por_fsterreno_(ByVal pcas As Integer) As FsTerreno
        Return cc3_por_fsterreno_(cc2_tipo(pcas))
    End Function
    Friend Function cc3_por_fsterreno_(ByVal tcas As TipoCaso) As FsTerreno 'm2_no2_nor_ntc08_concalc
        ' Starting from FsTerreno.Unitari means any case type or approach not matched below keeps
        ' unit factors.
        Dim fsv As FsTerreno = FsTerreno.Unitari
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
        End Select
        ' This switch sits outside the norm test, so it runs whatever no2_norma holds; all four
        ' case and approach branches copy the same m1 fields, so SLU and SLU_GEO with either
        ' approach return identical soil factors.
        Select Case tcas
            Case TipoCaso.SLU
                Select Case no2_n08_appr
                    Case ApproccioNTC08.Approccio1
                        fsv.GammaCoe = no2_n08_tab6p2pii_m1_gcoe
                        fsv.GammaFi = no2_n08_tab6p2pii_m1_gfi
                        fsv.GammaSu = no2_n08_tab6p2pii_m1_gsu
                        fsv.GammaQu = no2_n08_tab6p2pii_m1_gqu
                        fsv.GammaGt = no2_n08_tab6p2pii_m1_ggt
                    Case ApproccioNTC08.Approccio2
                        fsv.GammaCoe = no2_n08_tab6p2pii_m1_gcoe
                        fsv.GammaFi = no2_n08_tab6p2pii_m1_gfi
                        fsv.GammaSu = no2_n08_tab6p2pii_m1_gsu
                        fsv.GammaQu = no2_n08_tab6p2pii_m1_gqu
                        fsv.GammaGt = no2_n08_tab6p2pii_m1_ggt
                End Select
            Case TipoCaso.SLU_GEO
                Select Case no2_n08_appr
                    Case ApproccioNTC08.Approccio1
                        fsv.GammaCoe = no2_n08_tab6p2pii_m1_gcoe
                        fsv.GammaFi = no2_n08_tab6p2pii_m1_gfi
                        fsv.GammaSu = no2_n08_tab6p2pii_m1_gsu
                        fsv.GammaQu = no2_n08_tab6p2pii_m1_gqu
                        fsv.GammaGt = no2_n08_tab6p2pii_m1_ggt
                    Case ApproccioNTC08.Approccio2
                        fsv.GammaCoe = no2_n08_tab6p2pii_m1_gcoe
                        fsv.GammaFi = no2_n08_tab6p2pii_m1_gfi
                        fsv.GammaSu = no2_n08_tab6p2pii_m1_gsu
                        fsv.GammaQu = no2_n08_tab6p2pii_m1_gqu
                        fsv.GammaGt = no2_n08_tab6p2pii_m1_ggt
                End Select
        End Select
        ' Example: a Rara case, or an approach value outside Approccio1 and Approccio2, returns
        ' the unchanged Unitari set.
        Return fsv
    End Function

    ''' <summary>
    ''' The seismic flag is not needed for this decision.
    ''' </summary>
    Friend Function cc3_por_usafspalo_(ByVal pcas As Integer) As Boolean 'm3_no2_por_fspalo In tabellaAGR3_18
        Return cc3_por_usafspalo_(cc2_tipo(pcas))
    End Function
    ''' <summary>
    ''' True only for NTC08 with an SLU or SLU_GEO case and one of the two approaches; every other
    ''' combination reaches the final False.
    ''' </summary>
    Friend Function cc3_por_usafspalo_(ByVal tcas As TipoCaso) As Boolean
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                Return True 'm3_no2_por_fspalo
                            Case ApproccioNTC08.Approccio2
                                Return True 'm3_no2_por_fspalo
                        End Select
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                Return True 'm3_no2_por_fspalo
                            Case ApproccioNTC08.Approccio2
                                Return True 'm3_no2_por_fspalo
                        End Select
                End Select
        End Select
        Return False
    End Function
    Friend Function cc3_por_fspalo_(ByVal pcas As Integer) As FsPalo
        ' Unlike the soil factors, pile factors need the seismic flag, because SLU_GEO under
        ' Approccio1 picks a different table when seismic.
        Return cc3_por_fspalo_(cc2_tipo(pcas), cc2_sism(pcas))
    End Function
    Friend Function cc3_por_fspalo_(ByVal tcas As TipoCaso, ByVal csism As Boolean) As FsPalo 'm3_no2_por_fspalo
        ' Unitari is what is returned for any norm other than NTC08 and any case type other than
        ' SLU and SLU_GEO.
        Dim fsv As FsPalo = FsPalo.Unitari

        ' Micropali have no table entry of their own; they borrow the coefficients of the
        ' execution mode chosen by no2_n08_csi_mic: 0 maps to Infissi, 2 to ElicaContinua, and any
        ' other value, 1 included, keeps the Trivellati default.
        Dim csvm As ModEsecPalo = ModEsecPalo.Trivellati
        Select Case no2_n08_csi_mic
            Case 0
                csvm = ModEsecPalo.Infissi
            Case 2
                csvm = ModEsecPalo.ElicaContinua
        End Select

        ' Avvitati likewise borrow another mode's coefficients, chosen by no2_n08_csi_avv: 1 maps
        ' to Trivellati, 2 to ElicaContinua, and any other value, 0 included, keeps the Infissi
        ' default, which differs from the micropali default.
        Dim csva As ModEsecPalo = ModEsecPalo.Infissi
        Select Case no2_n08_csi_avv
            Case 1
                csva = ModEsecPalo.Trivellati
            Case 2
                csva = ModEsecPalo.ElicaContinua
        End Select

        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                ' The SLU branch ignores csism; only the approach chooses between the r1 and r3
                ' fields.
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            ' Approccio1 in SLU reads the r1 fields.
                            Case ApproccioNTC08.Approccio1
                                fsv.GammaB(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r1_gbci
                                fsv.GammaB(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r1_gbct
                                fsv.GammaB(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r1_gbce
                                ' The three base modes must be filled before the Micropali and
                                ' Avvitati slots copy from them; if the copies came first they
                                ' would pick up the Unitari values. Example: with no2_n08_csi_mic
                                ' = 2 this slot receives no2_n08_tab6p4pii_r1_gbce.
                                fsv.GammaB(ModEsecPalo.Micropali) = fsv.GammaB(csvm)
                                fsv.GammaB(ModEsecPalo.Avvitati) = fsv.GammaB(csva)
                                fsv.GammaS(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r1_gsci
                                fsv.GammaS(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r1_gsct
                                fsv.GammaS(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r1_gsce
                                fsv.GammaS(ModEsecPalo.Micropali) = fsv.GammaS(csvm)
                                fsv.GammaS(ModEsecPalo.Avvitati) = fsv.GammaS(csva)
                                ' GammaSt takes one value, the gsti field, for all three base
                                ' modes, so Micropali and Avvitati end up with that same value
                                ' whichever mode they borrow from.
                                fsv.GammaSt(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r1_gsti
                                fsv.GammaSt(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r1_gsti
                                fsv.GammaSt(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r1_gsti
                                fsv.GammaSt(ModEsecPalo.Micropali) = fsv.GammaSt(csvm)
                                fsv.GammaSt(ModEsecPalo.Avvitati) = fsv.GammaSt(csva)
                                fsv.GammaT(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r1_gtci
                                fsv.GammaT(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r1_gtct
                                fsv.GammaT(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r1_gtce
                                fsv.GammaT(ModEsecPalo.Micropali) = fsv.GammaT(csvm)
                                fsv.GammaT(ModEsecPalo.Avvitati) = fsv.GammaT(csva)
                                ' GammaTr also uses a single field per table for every mode, so
                                ' the mode mapping has no effect on it.
                                fsv.GammaTr(ModEsecPalo.Infissi) = no2_n08_tab6p4pvi_r1_gt
                                fsv.GammaTr(ModEsecPalo.Trivellati) = no2_n08_tab6p4pvi_r1_gt
                                fsv.GammaTr(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pvi_r1_gt
                                fsv.GammaTr(ModEsecPalo.Micropali) = fsv.GammaTr(csvm)
                                fsv.GammaTr(ModEsecPalo.Avvitati) = fsv.GammaTr(csva)
                            ' Approccio2 in SLU reads the r3 fields, the same set used for every
                            ' SLU_GEO case under Approccio2.
                            Case ApproccioNTC08.Approccio2
                                fsv.GammaB(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gbci
                                fsv.GammaB(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gbct
                                fsv.GammaB(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gbce
                                fsv.GammaB(ModEsecPalo.Micropali) = fsv.GammaB(csvm)
                                fsv.GammaB(ModEsecPalo.Avvitati) = fsv.GammaB(csva)
                                fsv.GammaS(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gsci
                                fsv.GammaS(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gsct
                                fsv.GammaS(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gsce
                                fsv.GammaS(ModEsecPalo.Micropali) = fsv.GammaS(csvm)
                                fsv.GammaS(ModEsecPalo.Avvitati) = fsv.GammaS(csva)
                                fsv.GammaSt(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gsti
                                fsv.GammaSt(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gsti
                                fsv.GammaSt(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gsti
                                fsv.GammaSt(ModEsecPalo.Micropali) = fsv.GammaSt(csvm)
                                fsv.GammaSt(ModEsecPalo.Avvitati) = fsv.GammaSt(csva)
                                fsv.GammaT(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gtci
                                fsv.GammaT(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gtct
                                fsv.GammaT(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gtce
                                fsv.GammaT(ModEsecPalo.Micropali) = fsv.GammaT(csvm)
                                fsv.GammaT(ModEsecPalo.Avvitati) = fsv.GammaT(csva)
                                fsv.GammaTr(ModEsecPalo.Infissi) = no2_n08_tab6p4pvi_r3_gt
                                fsv.GammaTr(ModEsecPalo.Trivellati) = no2_n08_tab6p4pvi_r3_gt
                                fsv.GammaTr(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pvi_r3_gt
                                fsv.GammaTr(ModEsecPalo.Micropali) = fsv.GammaTr(csvm)
                                fsv.GammaTr(ModEsecPalo.Avvitati) = fsv.GammaTr(csva)
                        End Select
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                ' Under Approccio1 the seismic flag decides the table for SLU_GEO:
                                ' seismic cases take the r3 fields, exactly as Approccio2 does.
                                If csism Then
                                    fsv.GammaB(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gbci
                                    fsv.GammaB(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gbct
                                    fsv.GammaB(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gbce
                                    fsv.GammaB(ModEsecPalo.Micropali) = fsv.GammaB(csvm)
                                    fsv.GammaB(ModEsecPalo.Avvitati) = fsv.GammaB(csva)
                                    fsv.GammaS(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gsci
                                    fsv.GammaS(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gsct
                                    fsv.GammaS(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gsce
                                    fsv.GammaS(ModEsecPalo.Micropali) = fsv.GammaS(csvm)
                                    fsv.GammaS(ModEsecPalo.Avvitati) = fsv.GammaS(csva)
                                    fsv.GammaSt(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gsti
                                    fsv.GammaSt(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gsti
                                    fsv.GammaSt(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gsti
                                    fsv.GammaSt(ModEsecPalo.Micropali) = fsv.GammaSt(csvm)
                                    fsv.GammaSt(ModEsecPalo.Avvitati) = fsv.GammaSt(csva)
                                    fsv.GammaT(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gtci
                                    fsv.GammaT(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gtct
                                    fsv.GammaT(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gtce
                                    fsv.GammaT(ModEsecPalo.Micropali) = fsv.GammaT(csvm)
                                    fsv.GammaT(ModEsecPalo.Avvitati) = fsv.GammaT(csva)
                                    fsv.GammaTr(ModEsecPalo.Infissi) = no2_n08_tab6p4pvi_r3_gt
                                    fsv.GammaTr(ModEsecPalo.Trivellati) = no2_n08_tab6p4pvi_r3_gt
                                    fsv.GammaTr(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pvi_r3_gt
                                    fsv.GammaTr(ModEsecPalo.Micropali) = fsv.GammaTr(csvm)
                                    fsv.GammaTr(ModEsecPalo.Avvitati) = fsv.GammaTr(csva)
                                Else
                                    ' Non-seismic SLU_GEO under Approccio1 is the only path that
                                    ' reads the r2 fields.
                                    fsv.GammaB(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r2_gbci
                                    fsv.GammaB(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r2_gbct
                                    fsv.GammaB(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r2_gbce
                                    fsv.GammaB(ModEsecPalo.Micropali) = fsv.GammaB(csvm)
                                    fsv.GammaB(ModEsecPalo.Avvitati) = fsv.GammaB(csva)
                                    fsv.GammaS(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r2_gsci
                                    fsv.GammaS(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r2_gsct
                                    fsv.GammaS(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r2_gsce
                                    fsv.GammaS(ModEsecPalo.Micropali) = fsv.GammaS(csvm)
                                    fsv.GammaS(ModEsecPalo.Avvitati) = fsv.GammaS(csva)
                                    fsv.GammaSt(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r2_gsti
                                    fsv.GammaSt(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r2_gsti
                                    fsv.GammaSt(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r2_gsti
                                    fsv.GammaSt(ModEsecPalo.Micropali) = fsv.GammaSt(csvm)
                                    fsv.GammaSt(ModEsecPalo.Avvitati) = fsv.GammaSt(csva)
                                    fsv.GammaT(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r2_gtci
                                    fsv.GammaT(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r2_gtct
                                    fsv.GammaT(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r2_gtce
                                    fsv.GammaT(ModEsecPalo.Micropali) = fsv.GammaT(csvm)
                                    fsv.GammaT(ModEsecPalo.Avvitati) = fsv.GammaT(csva)
                                    fsv.GammaTr(ModEsecPalo.Infissi) = no2_n08_tab6p4pvi_r2_gt
                                    fsv.GammaTr(ModEsecPalo.Trivellati) = no2_n08_tab6p4pvi_r2_gt
                                    fsv.GammaTr(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pvi_r2_gt
                                    fsv.GammaTr(ModEsecPalo.Micropali) = fsv.GammaTr(csvm)
                                    fsv.GammaTr(ModEsecPalo.Avvitati) = fsv.GammaTr(csva)
                                End If
                            ' Approccio2 takes the r3 fields for SLU_GEO whether or not the case
                            ' is seismic.
                            Case ApproccioNTC08.Approccio2
                                fsv.GammaB(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gbci
                                fsv.GammaB(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gbct
                                fsv.GammaB(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gbce
                                fsv.GammaB(ModEsecPalo.Micropali) = fsv.GammaB(csvm)
                                fsv.GammaB(ModEsecPalo.Avvitati) = fsv.GammaB(csva)
                                fsv.GammaS(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gsci
                                fsv.GammaS(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gsct
                                fsv.GammaS(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gsce
                                fsv.GammaS(ModEsecPalo.Micropali) = fsv.GammaS(csvm)
                                fsv.GammaS(ModEsecPalo.Avvitati) = fsv.GammaS(csva)
                                fsv.GammaSt(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gsti
                                fsv.GammaSt(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gsti
                                fsv.GammaSt(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gsti
                                fsv.GammaSt(ModEsecPalo.Micropali) = fsv.GammaSt(csvm)
                                fsv.GammaSt(ModEsecPalo.Avvitati) = fsv.GammaSt(csva)
                                fsv.GammaT(ModEsecPalo.Infissi) = no2_n08_tab6p4pii_r3_gtci
                                fsv.GammaT(ModEsecPalo.Trivellati) = no2_n08_tab6p4pii_r3_gtct
                                fsv.GammaT(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pii_r3_gtce
                                fsv.GammaT(ModEsecPalo.Micropali) = fsv.GammaT(csvm)
                                fsv.GammaT(ModEsecPalo.Avvitati) = fsv.GammaT(csva)
                                fsv.GammaTr(ModEsecPalo.Infissi) = no2_n08_tab6p4pvi_r3_gt
                                fsv.GammaTr(ModEsecPalo.Trivellati) = no2_n08_tab6p4pvi_r3_gt
                                fsv.GammaTr(ModEsecPalo.ElicaContinua) = no2_n08_tab6p4pvi_r3_gt
                                fsv.GammaTr(ModEsecPalo.Micropali) = fsv.GammaTr(csvm)
                                fsv.GammaTr(ModEsecPalo.Avvitati) = fsv.GammaTr(csva)
                        End Select
                End Select
        End Select
        ' fsv always carries all five execution-mode slots for each factor, because every branch
        ' that writes it fills the three base modes and then the two borrowed ones.
        Return fsv
    End Function

    ''' <summary>
    ''' Only the case type is passed; the seismic flag plays no part in the load-test decision.
    ''' </summary>
    Friend Function cc3_por_usafsprove_(ByVal pcas As Integer) As Boolean 'm3_no2_por_fsprove
        Return cc3_por_usafsprove_(cc2_tipo(pcas))
    End Function
    ''' <summary>
    ''' True for NTC08 SLU and SLU_GEO cases under either approach; for the three service-type cases
    ''' the answer comes from a global setting, and every other case type gets False.
    ''' </summary>
    Friend Function cc3_por_usafsprove_(ByVal tcas As TipoCaso) As Boolean 'm3_no2_por_fsprove
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                Return True 'm3_no2_por_fsprove
                            Case ApproccioNTC08.Approccio2
                                Return True 'm3_no2_por_fsprove
                        End Select
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                Return True 'm3_no2_por_fsprove
                            Case ApproccioNTC08.Approccio2
                                Return True 'm3_no2_por_fsprove
                        End Select
                    Case TipoCaso.Rara, TipoCaso.Frequente, TipoCaso.Quasi_Permamente
                        ' The same global flag gates the copy in cc3_por_fsprove_, so this answer
                        ' and the returned coefficients stay consistent for service-type cases.
                        Return g_dp.ParGlo(2).ParBoolean(4)
                End Select
        End Select
        Return False
    End Function
    Friend Function cc3_por_fsprove_(ByVal pcas As Integer) As FsProve
        Return cc3_por_fsprove_(cc2_tipo(pcas))
    End Function
    Friend Function cc3_por_fsprove_(ByVal tcas As TipoCaso) As FsProve
        ' Unitari stays in place for unmatched norms, case types or approaches, and for
        ' service-type cases when the global flag is off.
        Dim fsv As FsProve = FsProve.Unitari
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                ' Every branch copies the same table, so the case type and approach only decide
                ' whether the copy happens, not which values are copied.
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                ' NumeroCoppie is set first so that callers read exactly as many
                                ' entries as the loop fills.
                                fsv.NumeroCoppie = no2_n08_tab6p4piv_nro
                                ' The loop copies indices 0 to nro - 1, so nro = 3 fills entries
                                ' 0, 1 and 2, while nro = 0 runs no iterations and leaves
                                ' NumeroCoppie at 0; fsv.N, CsiMed and CsiMin must hold at least
                                ' nro entries.
                                For n As Integer = 0 To no2_n08_tab6p4piv_nro - 1
                                    fsv.N(n) = no2_n08_tab6p4piv_n(n)
                                    ' The csi3 array feeds CsiMed and the csi4 array feeds CsiMin;
                                    ' swapping these sources would exchange the two correlation
                                    ' columns.
                                    fsv.CsiMed(n) = no2_n08_tab6p4piv_csi3(n)
                                    fsv.CsiMin(n) = no2_n08_tab6p4piv_csi4(n)
                                Next
                            Case ApproccioNTC08.Approccio2
                                fsv.NumeroCoppie = no2_n08_tab6p4piv_nro
                                For n As Integer = 0 To no2_n08_tab6p4piv_nro - 1
                                    fsv.N(n) = no2_n08_tab6p4piv_n(n)
                                    fsv.CsiMed(n) = no2_n08_tab6p4piv_csi3(n)
                                    fsv.CsiMin(n) = no2_n08_tab6p4piv_csi4(n)
                                Next
                        End Select
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                fsv.NumeroCoppie = no2_n08_tab6p4piv_nro
                                For n As Integer = 0 To no2_n08_tab6p4piv_nro - 1
                                    fsv.N(n) = no2_n08_tab6p4piv_n(n)
                                    fsv.CsiMed(n) = no2_n08_tab6p4piv_csi3(n)
                                    fsv.CsiMin(n) = no2_n08_tab6p4piv_csi4(n)
                                Next
                            Case ApproccioNTC08.Approccio2
                                fsv.NumeroCoppie = no2_n08_tab6p4piv_nro
                                For n As Integer = 0 To no2_n08_tab6p4piv_nro - 1
                                    fsv.N(n) = no2_n08_tab6p4piv_n(n)
                                    fsv.CsiMed(n) = no2_n08_tab6p4piv_csi3(n)
                                    fsv.CsiMin(n) = no2_n08_tab6p4piv_csi4(n)
                                Next
                        End Select
                    Case TipoCaso.Rara, TipoCaso.Frequente, TipoCaso.Quasi_Permamente
                        ' Service-type cases copy the table only when the same global flag read by
                        ' cc3_por_usafsprove_ is on; otherwise they keep the Unitari values.
                        If g_dp.ParGlo(2).ParBoolean(4) Then
                            fsv.NumeroCoppie = no2_n08_tab6p4piv_nro
                            For n As Integer = 0 To no2_n08_tab6p4piv_nro - 1
                                fsv.N(n) = no2_n08_tab6p4piv_n(n)
                                fsv.CsiMed(n) = no2_n08_tab6p4piv_csi3(n)
                                fsv.CsiMin(n) = no2_n08_tab6p4piv_csi4(n)
                            Next
                        End If
                End Select
        End Select
        Return fsv
    End Function


    ''' <summary>
    ''' Only the case type is forwarded; the seismic flag is not used for the anchor decision.
    ''' </summary>
    Friend Function cc3_por_usafsanc_(ByVal pcas As Integer) As Boolean
        Return cc3_por_usafsanc_(cc2_tipo(pcas))
    End Function
    ''' <summary>
    ''' For NTC08 the answer turns on the case type alone: SLU returns True and SLU_GEO returns
    ''' False under either approach, and any other case type or norm reaches the final False.
    ''' </summary>
    Friend Function cc3_por_usafsanc_(ByVal tcas As TipoCaso) As Boolean
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                Return True
                            Case ApproccioNTC08.Approccio2
                                Return True
                        End Select
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                Return False
                            Case ApproccioNTC08.Approccio2
                                Return False
                        End Select
                End Select
        End Select
        Return False
    End Function
    ''' <summary>
    ''' The anchor factors are chosen from the case type only, since no seismic flag is forwarded to
    ''' the TipoCaso overload.
    ''' </summary>
    Friend Function cc3_por_fsanc_(ByVal pcas As Integer) As FsAncoraggio
        Return cc3_por_fsanc_(cc2_tipo(pcas))
    End Function

End Class
