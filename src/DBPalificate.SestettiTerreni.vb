' Supplies the partial safety factors, test correlation factors and seismic options that the NTC08
' code uses for each load case type, and manages two in-memory tables held in parallel arrays:
' force–moment sextets (ss2_* with count ss2_nro) and soil layers (tt2_* with count tt2_nro). The
' factor functions read settings from the shared no2_ and vv2_ fields. Their overloads that take a
' case index convert it to a case type with cc2_tipo, and where needed read the seismic flag with
' cc2_sism. Table entries 0 to count-1 are the live ones. Insert, delete and append keep entries
' contiguous by copying them up or down and then adjusting the count. None of these routines
' checks the array bounds, so callers must keep indices and counts within the sizes of the arrays.
Imports OmniaIS
Imports OmniaIS.Geo

Partial Class DBPalificate

    '===================================================================
    ' Dimensionamenti
    '===================================================================

    '===================================================================
    ' Terreni
    '===================================================================

    '=======================================================================
    ' Verifiche a liquefazione comuni
    '=======================================================================

    '=======================================================================
    ' Normative Norme Tecniche 2008
    '=======================================================================

    '=======================================================================
    ' Norme Tecniche 2008 Sisma
    '=======================================================================

    '=======================================================================
    ' Normative Norme Tecniche 2008 Sisma
    '=======================================================================

    '==================================================================
    'FUNZIONI GENERICHE
    '==================================================================
    Friend Function cc3_por_fsanc_(ByVal tcas As TipoCaso) As FsAncoraggio
        ' Starts from unit factors and changes them only for NTC08 with an SLU or SLU_GEO case.
        ' SLU takes both gammas from the table fields, with the same values for Approach 1 and
        ' Approach 2. SLU_GEO resets both gammas to 1. Any other standard, case type or approach
        ' returns the unit value unchanged.
        cc3_por_fsanc_ = FsAncoraggio.Unitari
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                cc3_por_fsanc_.GammaRap = no2_n08_tab6p6pi_r3_grap
                                cc3_por_fsanc_.GammaRat = no2_n08_tab6p6pi_r3_grat
                            Case ApproccioNTC08.Approccio2
                                cc3_por_fsanc_.GammaRap = no2_n08_tab6p6pi_r3_grap
                                cc3_por_fsanc_.GammaRat = no2_n08_tab6p6pi_r3_grat
                        End Select
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                cc3_por_fsanc_.GammaRap = 1
                                cc3_por_fsanc_.GammaRat = 1
                            Case ApproccioNTC08.Approccio2
                                cc3_por_fsanc_.GammaRap = 1
                                cc3_por_fsanc_.GammaRat = 1
                        End Select
                End Select
        End Select
    End Function
    ''' <summary>
    ''' Resolves the case index to its type through cc2_tipo and delegates to the TipoCaso overload.
    ''' </summary>
    Friend Function cc3_por_usafsproveanc_(ByVal pcas As Integer) As Boolean
        cc3_por_usafsproveanc_ = cc3_por_usafsproveanc_(cc2_tipo(pcas))
    End Function
    Friend Function cc3_por_usafsproveanc_(ByVal tcas As TipoCaso) As Boolean
        ' True only under NTC08 for SLU or SLU_GEO with Approach 1 or 2; every other combination
        ' keeps False.
        cc3_por_usafsproveanc_ = False
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                cc3_por_usafsproveanc_ = True
                            Case ApproccioNTC08.Approccio2
                                cc3_por_usafsproveanc_ = True
                        End Select
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                cc3_por_usafsproveanc_ = True
                            Case ApproccioNTC08.Approccio2
                                cc3_por_usafsproveanc_ = True
                        End Select
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Resolves the case index to its type through cc2_tipo and delegates to the TipoCaso overload.
    ''' </summary>
    Friend Function cc3_por_fsproveanc_(ByVal pcas As Integer) As FsProve
        cc3_por_fsproveanc_ = cc3_por_fsproveanc_(cc2_tipo(pcas))
    End Function
    Friend Function cc3_por_fsproveanc_(ByVal tcas As TipoCaso) As FsProve
        Dim i1, i2, i3, i4 As Integer
        ' All four NTC08 branches (SLU or SLU_GEO, Approach 1 or 2) copy the same table: the pair
        ' count plus the N, CsiMed and CsiMin values. Other cases keep the unit value. A stored
        ' count of 0 skips the loops and leaves an empty table. The returned arrays must hold at
        ' least no2_n08_tab6p6piii_nro entries.
        cc3_por_fsproveanc_ = FsProve.Unitari
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                cc3_por_fsproveanc_.NumeroCoppie = no2_n08_tab6p6piii_nro
                                For i1 = 0 To no2_n08_tab6p6piii_nro - 1
                                    cc3_por_fsproveanc_.N(i1) = no2_n08_tab6p6piii_n(i1)
                                    cc3_por_fsproveanc_.CsiMed(i1) = no2_n08_tab6p6piii_csia3(i1)
                                    cc3_por_fsproveanc_.CsiMin(i1) = no2_n08_tab6p6piii_csia4(i1)
                                Next
                            Case ApproccioNTC08.Approccio2
                                cc3_por_fsproveanc_.NumeroCoppie = no2_n08_tab6p6piii_nro
                                For i2 = 0 To no2_n08_tab6p6piii_nro - 1
                                    cc3_por_fsproveanc_.N(i2) = no2_n08_tab6p6piii_n(i2)
                                    cc3_por_fsproveanc_.CsiMed(i2) = no2_n08_tab6p6piii_csia3(i2)
                                    cc3_por_fsproveanc_.CsiMin(i2) = no2_n08_tab6p6piii_csia4(i2)
                                Next
                        End Select
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                cc3_por_fsproveanc_.NumeroCoppie = no2_n08_tab6p6piii_nro
                                For i3 = 0 To no2_n08_tab6p6piii_nro - 1
                                    cc3_por_fsproveanc_.N(i3) = no2_n08_tab6p6piii_n(i3)
                                    cc3_por_fsproveanc_.CsiMed(i3) = no2_n08_tab6p6piii_csia3(i3)
                                    cc3_por_fsproveanc_.CsiMin(i3) = no2_n08_tab6p6piii_csia4(i3)
                                Next
                            Case ApproccioNTC08.Approccio2
                                cc3_por_fsproveanc_.NumeroCoppie = no2_n08_tab6p6piii_nro
                                For i4 = 0 To no2_n08_tab6p6piii_nro - 1
                                    cc3_por_fsproveanc_.N(i4) = no2_n08_tab6p6piii_n(i4)
                                    cc3_por_fsproveanc_.CsiMed(i4) = no2_n08_tab6p6piii_csia3(i4)
                                    cc3_por_fsproveanc_.CsiMin(i4) = no2_n08_tab6p6piii_csia4(i4)
                                Next
                        End Select
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Takes both the case type and its seismic flag from the case index.
    ''' </summary>
    Friend Function cc3_por_usaopzsisma_(ByVal pcas As Integer) As Boolean
        cc3_por_usaopzsisma_ = cc3_por_usaopzsisma_(cc2_tipo(pcas), cc2_sism(pcas))
    End Function
    Friend Function cc3_por_usaopzsisma_(ByVal jcas As TipoCasoId) As Boolean
        ' Converts the id with CType and forces the seismic flag to False. Every branch of the
        ' two-argument overload then yields False, so this overload always returns False.
        Return cc3_por_usaopzsisma_(CType(jcas, TipoCaso), False)
    End Function
    Friend Function cc3_por_usaopzsisma_(ByVal tcas As TipoCaso, ByVal csism As Boolean) As Boolean
        ' Under NTC08 the result is the seismic flag itself for SLU and SLU_GEO with Approach 1 or
        ' 2, and for SLD whatever the approach. Every other case returns False.
        cc3_por_usaopzsisma_ = False
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                cc3_por_usaopzsisma_ = csism
                            Case ApproccioNTC08.Approccio2
                                cc3_por_usaopzsisma_ = csism
                        End Select
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                cc3_por_usaopzsisma_ = csism
                            Case ApproccioNTC08.Approccio2
                                cc3_por_usaopzsisma_ = csism
                        End Select
                    Case TipoCaso.SLD
                        cc3_por_usaopzsisma_ = csism
                End Select
        End Select
    End Function
    ''' <summary>
    ''' Takes both the case type and its seismic flag from the case index.
    ''' </summary>
    Friend Function cc3_por_opzsisma_(ByVal pcas As Integer) As GeoPalo.OpzSisma
        cc3_por_opzsisma_ = cc3_por_opzsisma_(cc2_tipo(pcas), cc2_sism(pcas))
    End Function
    Friend Function cc3_por_opzsisma_(ByVal jcas As TipoCasoId) As GeoPalo.OpzSisma
        ' The seismic flag is forced to False, so under NTC08 this overload always builds the
        ' non-seismic options of the Else branch.
        Return cc3_por_opzsisma_(CType(jcas, TipoCaso), False)
    End Function
    Friend Function cc3_por_opzsisma_(ByVal tcas As TipoCaso, ByVal csism As Boolean) As GeoPalo.OpzSisma
        ' Fills the options only under NTC08; for any other standard the object comes back with
        ' the defaults of its constructor.
        cc3_por_opzsisma_ = New GeoPalo.OpzSisma
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                ' With the seismic flag set, the liquefaction method comes from vv2_liq_mcal.
                ' Without it the method is 0, but the depth limit, minimum safety factor and CRR
                ' choices are still copied so the two paths carry the same limits.
                If csism Then
                    ' Liquefazione
                    cc3_por_opzsisma_.LiquMetodo = vv2_liq_mcal
                    cc3_por_opzsisma_.LiquZmax = vv2_liq_zmax
                    cc3_por_opzsisma_.LiquFsmin = no2_n08_sism_fsl
                    cc3_por_opzsisma_.LiquIdriBouCrrdaSpt = vv2_liq_1_crr_spt
                    cc3_por_opzsisma_.LiquIdriBouCrrdaCpt = vv2_liq_1_crr_cpt
                    Select Case tcas
                        Case TipoCaso.SLU, TipoCaso.SLU_GEO
                            ' SLU and SLU_GEO compute the peak ground acceleration from the ct and
                            ' cs coefficients and the ultimate-state f0 and ag pair. SLD uses the
                            ' same call with the sle pair. SLU_EQU and SLU_INC set neither Amaxs
                            ' nor Mw.
                            cc3_por_opzsisma_.Amaxs = NorNTC14gen08.AccelerazioneAmaxCap7p11(no2_n08_sism_ct, no2_n08_sism_cs,
                                                                                             no2_n08_sism_slu_f0, no2_n08_sism_slu_ag)
                            cc3_por_opzsisma_.Mw = no2_n08_sism_mw
                        Case TipoCaso.SLD
                            cc3_por_opzsisma_.Amaxs = NorNTC14gen08.AccelerazioneAmaxCap7p11(no2_n08_sism_ct, no2_n08_sism_cs,
                                                                                             no2_n08_sism_sle_f0, no2_n08_sism_sle_ag)
                            cc3_por_opzsisma_.Mw = no2_n08_sism_mw
                        Case TipoCaso.SLU_EQU
                        Case TipoCaso.SLU_INC
                    End Select
                Else
                    cc3_por_opzsisma_.LiquMetodo = 0
                    cc3_por_opzsisma_.LiquZmax = vv2_liq_zmax
                    cc3_por_opzsisma_.LiquFsmin = no2_n08_sism_fsl
                    cc3_por_opzsisma_.LiquIdriBouCrrdaSpt = vv2_liq_1_crr_spt
                    cc3_por_opzsisma_.LiquIdriBouCrrdaCpt = vv2_liq_1_crr_cpt
                End If
        End Select
    End Function

    '========================================================================================
    'GESTIONE SESTETTI
    '========================================================================================
    Friend Sub ss3_azzera_sestetto(ByVal ind As Integer)
        ' Zeroes the six components of one sextet without changing ss2_nro.
        ss2_Nx(ind) = 0
        ss2_Ny(ind) = 0
        ss2_Nz(ind) = 0
        ss2_Mx(ind) = 0
        ss2_My(ind) = 0
        ss2_Mz(ind) = 0
    End Sub
    Friend Sub ss3_aggiungi_sestetto()
        ss3_aggiungi_sestetto(0, 0, 0, 0, 0, 0)
    End Sub
    Friend Sub ss3_aggiungi_sestetto(ByVal norx As Double, ByVal nory As Double, ByVal norz As Double,
                                     ByVal momx As Double, ByVal momy As Double, ByVal momz As Double)
        ' Appends at position ss2_nro and then increments the count, so the new sextet becomes the
        ' last live entry.
        ss2_Nx(ss2_nro) = norx
        ss2_Ny(ss2_nro) = nory
        ss2_Nz(ss2_nro) = norz
        ss2_Mx(ss2_nro) = momx
        ss2_My(ss2_nro) = momy
        ss2_Mz(ss2_nro) = momz
        ss2_nro = ss2_nro + 1
    End Sub
    Friend Sub ss3_inserisci_sestetti(ByVal ind As Integer, ByVal nses As Integer)
        Dim i1 As Integer
        ' Walks from the last entry down to ind so that each sextet is moved before its slot is
        ' overwritten. For example, with nro=4, ind=1 and nses=2 it copies 3→5, 2→4 and 1→3,
        ' zeroes slots 1 and 2, and leaves nro at 6.
        For i1 = ss2_nro - 1 To ind Step -1
            ss3_copia_sestetto(i1, i1 + nses)
        Next
        ' Clears the gap that was opened, because it still holds copies of the shifted sextets.
        For i1 = ind To ind + nses - 1
            ss2_Nx(i1) = 0
            ss2_Ny(i1) = 0
            ss2_Nz(i1) = 0
            ss2_Mx(i1) = 0
            ss2_My(i1) = 0
            ss2_Mz(i1) = 0
        Next
        ss2_nro = ss2_nro + nses
    End Sub
    Friend Sub ss3_elimina_sestetto(ByVal pse As Integer)
        Dim i1 As Integer
        ' Shifts every entry after pse down by one. For example, with nro=5 and pse=1 it copies
        ' 2→1, 3→2 and 4→3, then clears slot 4 and sets nro to 4. Clearing the old last slot keeps
        ' stale values out of later appends.
        For i1 = pse To ss2_nro - 2
            ss3_copia_sestetto(i1 + 1, i1)
        Next
        ss3_azzera_sestetto(ss2_nro - 1)
        ss2_nro = ss2_nro - 1
    End Sub
    Friend Sub ss3_svuota_sestetti()
        Dim i1 As Integer
        ' Zeroes only the live entries, then resets the count.
        For i1 = 0 To ss2_nro - 1
            ss3_azzera_sestetto(i1)
        Next
        ss2_nro = 0
    End Sub
    Friend Sub ss3_copia_sestetto(ByVal punori As Integer, ByVal pundest As Integer)
        ' A factor of 1 makes this a plain copy.
        Call ss3_copia_sestetto(punori, pundest, 1)
    End Sub
    Friend Sub ss3_copia_sestetto(ByVal punori As Integer, ByVal pundest As Integer, ByVal coe As Double)
        ' Multiplies each of the six components by coe. When punori equals pundest the sextet is
        ' scaled in place; for example, coe=-1 flips every sign.
        ss2_Nx(pundest) = ss2_Nx(punori) * coe
        ss2_Ny(pundest) = ss2_Ny(punori) * coe
        ss2_Nz(pundest) = ss2_Nz(punori) * coe
        ss2_Mx(pundest) = ss2_Mx(punori) * coe
        ss2_My(pundest) = ss2_My(punori) * coe
        ss2_Mz(pundest) = ss2_Mz(punori) * coe
    End Sub
    Friend Function ss3_uguale_sestetto_(ByVal ps0 As Integer, ByVal ps1 As Integer, Optional ByVal toll As Double = 0) As Boolean
        ' Compares the six components one by one against toll as an absolute difference and
        ' returns False at the first component that exceeds it. The default toll of 0 requires
        ' exact equality.
        ss3_uguale_sestetto_ = False
        If Math.Abs(ss2_Nx(ps0) - ss2_Nx(ps1)) > toll Then Exit Function
        If Math.Abs(ss2_Ny(ps0) - ss2_Ny(ps1)) > toll Then Exit Function
        If Math.Abs(ss2_Nz(ps0) - ss2_Nz(ps1)) > toll Then Exit Function
        If Math.Abs(ss2_Mx(ps0) - ss2_Mx(ps1)) > toll Then Exit Function
        If Math.Abs(ss2_My(ps0) - ss2_My(ps1)) > toll Then Exit Function
        If Math.Abs(ss2_Mz(ps0) - ss2_Mz(ps1)) > toll Then Exit Function
        ss3_uguale_sestetto_ = True
    End Function
    '========================================================================================
    'GESTIONE TERRENI
    '========================================================================================
    Friend Function tt3_nome_terreno_(ByVal pter As Integer, ByVal indi As Boolean, ByVal desc As Boolean) As String
        ' indi selects the numbered label, 1-based. desc adds the name in parentheses when the
        ' name is not empty. For example, pter=2 with the name "Argilla" and both flags set gives
        ' "Ter. 3 (Argilla)". desc alone returns the name, or "Terreno n" when the name is empty.
        ' With neither flag set the result is an empty string.
        If indi Then
            If desc AndAlso Not String.IsNullOrEmpty(tt2_nome(pter)) Then
                tt3_nome_terreno_ = String.Format("Ter. {0} ({1})", pter + 1, tt2_nome(pter))
            Else
                tt3_nome_terreno_ = String.Format("Ter. {0}", pter + 1)
            End If
        ElseIf desc Then
            If Not String.IsNullOrEmpty(tt2_nome(pter)) Then
                tt3_nome_terreno_ = tt2_nome(pter)
            Else
                tt3_nome_terreno_ = String.Format("Terreno {0}", pter + 1)
            End If
        Else
            tt3_nome_terreno_ = String.Empty
        End If
    End Function
    Friend Function tt3_sigla_terreno_(ByVal ind As Integer) As String
        ' The code is 1-based: ind 0 gives "T1".
        tt3_sigla_terreno_ = String.Format("T{0}", ind + 1)
    End Function
    Friend Function tt3_categoria_(ByVal ind As Integer) As CategoriaTerreno
        ' The organic subgroup is checked before the cohesive category, so organic soils never
        ' fall into Coesivo. Rock type maps to Roccia. Any other type, including NonDefinito, or a
        ' non-cohesive subgroup stays NonCoesivo.
        tt3_categoria_ = CategoriaTerreno.NonCoesivo
        If tt2_tip(ind) = TipoTerreno.Terreno Then
            If tt2_tecl(ind) = GeoClasseTerreno.SUSottoGruppo.TerrenoOrganico Then
                tt3_categoria_ = CategoriaTerreno.TerrenoOrganico
            ElseIf GeoClasseTerreno.CategoriaDaSottogruppo(tt2_tecl(ind)) = GeoClasseTerreno.SUCategoria.Coesivo Then
                tt3_categoria_ = CategoriaTerreno.Coesivo
            End If
        ElseIf tt2_tip(ind) = TipoTerreno.Roccia Then
            tt3_categoria_ = CategoriaTerreno.Roccia
        End If
    End Function
    Friend Sub tt3_azzera_terreno(ByVal ind As Integer)
        Dim i1 As Integer
        tt2_nome(ind) = String.Empty
        tt2_desc(ind) = String.Empty
        tt2_ucol(ind) = False
        tt2_col(ind) = Drawing.Color.Transparent
        tt2_tip(ind) = TipoTerreno.NonDefinito
        tt2_tecl(ind) = GeoClasseTerreno.SUSottoGruppo.NonDefinito
        tt2_rore(ind) = GeoClasseRoccia.CRClasseResistenza.NonDefinito
        tt2_roco(ind) = GeoClasseRoccia.CRClasseContinuita.NonDefinito
        tt2_nvcfi(ind) = 0
        ' Clears slots 0 to 20 of every value list whatever the counts are, so each list array
        ' needs at least 21 columns per layer.
        For i1 = 0 To 20
            tt2_dscfi(ind, i1) = String.Empty
            tt2_c(ind, i1) = 0
            tt2_fi(ind, i1) = 0
        Next
        tt2_nvsu(ind) = 0
        For i1 = 0 To 20
            tt2_dssu(ind, i1) = String.Empty
            tt2_su(ind, i1) = 0
        Next
        tt2_nvqum(ind) = 0
        For i1 = 0 To 20
            tt2_dsqum(ind, i1) = String.Empty
            tt2_qum(ind, i1) = 0
        Next
        tt2_gd(ind) = 0
        tt2_gt(ind) = 0
        tt2_mode1(ind) = 0
        tt2_modg1(ind) = 0
        tt2_liqu(ind) = 0
        tt2_vs(ind) = 0
    End Sub
    Friend Sub tt3_predef_terreno(ByVal ind As Integer,
                                  ByVal ct As CategoriaTerreno)
        ' Writes default values for the given category. Any category other than Coesivo,
        ' TerrenoOrganico or Roccia, including NonCoesivo, gets the sand defaults. Only slot 0 of
        ' a value list is written. Slots past the count are left as they were and are skipped by
        ' the copy and compare routines.
        Select Case ct
            Case CategoriaTerreno.Coesivo
                tt2_tip(ind) = TipoTerreno.Terreno
                tt2_nome(ind) = "Argilla"
                tt2_desc(ind) = "Terreno argilloso."
                tt2_ucol(ind) = False
                tt2_col(ind) = AppColoriStandard.ColoreTerrenoCoesivo
                tt2_tecl(ind) = GeoClasseTerreno.ClasseArgillaMedia.Sottogruppo
                tt2_rore(ind) = GeoClasseRoccia.CRClasseResistenza.NonDefinito
                tt2_roco(ind) = GeoClasseRoccia.CRClasseContinuita.NonDefinito
                tt2_nvcfi(ind) = 1
                tt2_dscfi(ind, 0) = String.Empty
                tt2_c(ind, 0) = 0
                tt2_fi(ind, 0) = 20
                tt2_nvsu(ind) = 1
                tt2_dssu(ind, 0) = String.Empty
                tt2_su(ind, 0) = 0.4
                ' Clay gets a single c/fi pair and a single su value, and no qum values.
                tt2_nvqum(ind) = 0
                tt2_gd(ind) = 0.0015
                tt2_gt(ind) = 0.0017
                tt2_mode1(ind) = 300
                tt2_modg1(ind) = 200
                tt2_liqu(ind) = 0
                tt2_vs(ind) = 200
            Case CategoriaTerreno.TerrenoOrganico
                tt2_tip(ind) = TipoTerreno.Terreno
                tt2_nome(ind) = "Terra organica"
                tt2_desc(ind) = "Terreno altamente organico."
                tt2_ucol(ind) = False
                tt2_col(ind) = AppColoriStandard.ColoreTerrenoOrganico
                tt2_tecl(ind) = GeoClasseTerreno.SUSottoGruppo.TerrenoOrganico
                tt2_rore(ind) = GeoClasseRoccia.CRClasseResistenza.NonDefinito
                tt2_roco(ind) = GeoClasseRoccia.CRClasseContinuita.NonDefinito
                ' All value-list counts are 0 for organic soil, so none of its list slots are
                ' read.
                tt2_nvcfi(ind) = 0
                tt2_nvsu(ind) = 0
                tt2_nvqum(ind) = 0
                tt2_gd(ind) = 0.0015
                tt2_gt(ind) = 0.0017
                tt2_mode1(ind) = 150
                tt2_modg1(ind) = 100
                tt2_liqu(ind) = 0
                tt2_vs(ind) = 0
                tt2_vs(ind) = 100
            Case CategoriaTerreno.Roccia
                tt2_tip(ind) = TipoTerreno.Roccia
                tt2_nome(ind) = "Roccia"
                tt2_desc(ind) = "Roccia mediamente compatta."
                tt2_ucol(ind) = False
                tt2_col(ind) = AppColoriStandard.ColoreRoccia
                tt2_tecl(ind) = GeoClasseTerreno.SUSottoGruppo.NonDefinito
                tt2_rore(ind) = GeoClasseRoccia.ClasseRocciaMediaResistenza.ClasseResistenza
                tt2_roco(ind) = GeoClasseRoccia.ClasseRocciaMediaResistenza.ClasseContinuita
                tt2_nvcfi(ind) = 1
                tt2_dscfi(ind, 0) = String.Empty
                tt2_c(ind, 0) = 0
                tt2_fi(ind, 0) = 20
                tt2_nvsu(ind) = 0
                ' Rock gets one c/fi pair and one qum value, and no su values.
                tt2_nvqum(ind) = 1
                tt2_dsqum(ind, 0) = ""
                tt2_qum(ind, 0) = 50
                tt2_gd(ind) = 0.0024
                tt2_gt(ind) = 0.0024
                tt2_mode1(ind) = 100000
                tt2_modg1(ind) = 70000
                tt2_liqu(ind) = 0
                tt2_vs(ind) = 1000
            Case Else
                tt2_tip(ind) = TipoTerreno.Terreno
                tt2_nome(ind) = "Sabbia"
                tt2_desc(ind) = "Terreno sabbioso."
                tt2_ucol(ind) = False
                tt2_col(ind) = AppColoriStandard.ColoreTerrenoNonCoesivo
                tt2_tecl(ind) = GeoClasseTerreno.ClasseSabbiaMedia.Sottogruppo
                tt2_rore(ind) = GeoClasseRoccia.CRClasseResistenza.NonDefinito
                tt2_roco(ind) = GeoClasseRoccia.CRClasseContinuita.NonDefinito
                tt2_nvcfi(ind) = 1
                tt2_dscfi(ind, 0) = String.Empty
                tt2_c(ind, 0) = 0
                tt2_fi(ind, 0) = 30
                tt2_nvsu(ind) = 0
                tt2_nvqum(ind) = 0
                tt2_gd(ind) = 0.0018
                tt2_gt(ind) = 0.0021
                tt2_mode1(ind) = 400
                tt2_modg1(ind) = 250
                tt2_liqu(ind) = 0
                tt2_vs(ind) = 300
        End Select
    End Sub
    Friend Sub tt3_aggiungi_terreno(ByVal ct As CategoriaTerreno)
        ' Writes the category defaults at position tt2_nro before incrementing, so the new layer
        ' becomes the last live entry.
        tt3_predef_terreno(tt2_nro, ct)
        tt2_nro = tt2_nro + 1
    End Sub
    Friend Sub tt3_inserisci_terreno(ByVal ind As Integer)
        Dim i1 As Integer
        ' Shifts layers from the last one down to ind, so none is overwritten before it is moved.
        ' The freed slot then receives the sand defaults. Its list slots past the new counts keep
        ' whatever the copy left there.
        For i1 = tt2_nro - 1 To ind Step -1
            tt3_copia_terreno(i1, i1 + 1)
        Next
        tt3_predef_terreno(ind, CategoriaTerreno.NonCoesivo)
        tt2_nro = tt2_nro + 1
    End Sub
    Friend Sub tt3_elimina_terreno(ByVal pte As Integer)
        Dim i1 As Integer
        ' Shifts the following layers down by one, clears the old last slot with
        ' tt3_azzera_terreno, and decrements the count.
        For i1 = pte To tt2_nro - 2
            tt3_copia_terreno(i1 + 1, i1)
        Next
        tt3_azzera_terreno(tt2_nro - 1)
        tt2_nro = tt2_nro - 1
    End Sub
    Friend Sub tt3_svuota_terreni()
        Dim i1 As Integer
        ' Clears only the live layers, then resets the count.
        For i1 = 0 To tt2_nro - 1
            tt3_azzera_terreno(i1)
        Next
        tt2_nro = 0
    End Sub
    Friend Sub tt3_copia_terreno(ByVal punori As Integer, ByVal pundest As Integer)
        Dim i1 As Integer
        tt2_nome(pundest) = tt2_nome(punori)
        tt2_desc(pundest) = tt2_desc(punori)
        tt2_ucol(pundest) = tt2_ucol(punori)
        tt2_col(pundest) = tt2_col(punori)
        tt2_tip(pundest) = tt2_tip(punori)
        tt2_tecl(pundest) = tt2_tecl(punori)
        tt2_rore(pundest) = tt2_rore(punori)
        tt2_roco(pundest) = tt2_roco(punori)
        ' Each count is copied before its loop, so only the used slots of a list are copied.
        ' Destination slots beyond the count keep their previous values.
        tt2_nvcfi(pundest) = tt2_nvcfi(punori)
        For i1 = 0 To tt2_nvcfi(pundest) - 1
            tt2_dscfi(pundest, i1) = tt2_dscfi(punori, i1)
            tt2_c(pundest, i1) = tt2_c(punori, i1)
            tt2_fi(pundest, i1) = tt2_fi(punori, i1)
        Next
        tt2_nvsu(pundest) = tt2_nvsu(punori)
        For i1 = 0 To tt2_nvsu(pundest) - 1
            tt2_dssu(pundest, i1) = tt2_dssu(punori, i1)
            tt2_su(pundest, i1) = tt2_su(punori, i1)
        Next
        tt2_nvqum(pundest) = tt2_nvqum(punori)
        For i1 = 0 To tt2_nvqum(pundest) - 1
            tt2_dsqum(pundest, i1) = tt2_dsqum(punori, i1)
            tt2_qum(pundest, i1) = tt2_qum(punori, i1)
        Next
        tt2_gd(pundest) = tt2_gd(punori)
        tt2_gt(pundest) = tt2_gt(punori)
        tt2_mode1(pundest) = tt2_mode1(punori)
        tt2_modg1(pundest) = tt2_modg1(punori)
        tt2_liqu(pundest) = tt2_liqu(punori)
        tt2_vs(pundest) = tt2_vs(punori)
    End Sub
    Friend Function tt3_uguale_terreno_(ByVal pt0 As Integer, ByVal pt1 As Integer) As Boolean
        Dim i1 As Integer
        tt3_uguale_terreno_ = False
        ' Checks every field in turn and returns False at the first difference. Colours are
        ' compared through ToArgb, so equal ARGB values match. Once the counts agree, the lists
        ' are compared only up to the count, so values in unused slots never affect the result.
        ' Doubles must be exactly equal.
        If tt2_nome(pt0) <> tt2_nome(pt1) Then Exit Function
        If tt2_desc(pt0) <> tt2_desc(pt1) Then Exit Function
        If tt2_ucol(pt0) <> tt2_ucol(pt1) Then Exit Function
        If tt2_col(pt0).ToArgb <> tt2_col(pt1).ToArgb Then Exit Function
        If tt2_tip(pt0) <> tt2_tip(pt1) Then Exit Function
        If tt2_tecl(pt0) <> tt2_tecl(pt1) Then Exit Function
        If tt2_rore(pt0) <> tt2_rore(pt1) Then Exit Function
        If tt2_roco(pt0) <> tt2_roco(pt1) Then Exit Function
        If tt2_nvcfi(pt0) <> tt2_nvcfi(pt1) Then Exit Function
        For i1 = 0 To tt2_nvcfi(pt0) - 1
            If tt2_dscfi(pt0, i1) <> tt2_dscfi(pt1, i1) Then Exit Function
            If tt2_c(pt0, i1) <> tt2_c(pt1, i1) Then Exit Function
            If tt2_fi(pt0, i1) <> tt2_fi(pt1, i1) Then Exit Function
        Next
        If tt2_nvsu(pt0) <> tt2_nvsu(pt1) Then Exit Function
        For i1 = 0 To tt2_nvsu(pt0) - 1
            If tt2_dssu(pt0, i1) <> tt2_dssu(pt1, i1) Then Exit Function
            If tt2_su(pt0, i1) <> tt2_su(pt1, i1) Then Exit Function
        Next
        If tt2_nvqum(pt0) <> tt2_nvqum(pt1) Then Exit Function
        For i1 = 0 To tt2_nvqum(pt0) - 1
            If tt2_dsqum(pt0, i1) <> tt2_dsqum(pt1, i1) Then Exit Function
            If tt2_qum(pt0, i1) <> tt2_qum(pt1, i1) Then Exit Function
        Next
        If tt2_gd(pt0) <> tt2_gd(pt1) Then Exit Function
        If tt2_gt(pt0) <> tt2_gt(pt1) Then Exit Function
        If tt2_mode1(pt0) <> tt2_mode1(pt1) Then Exit Function
        If tt2_modg1(pt0) <> tt2_modg1(pt1) Then Exit Function
        If tt2_liqu(pt0) <> tt2_liqu(pt1) Then Exit Function
        If tt2_vs(pt0) <> tt2_vs(pt1) Then Exit Function
        tt3_uguale_terreno_ = True
    End Function
    ''' <summary>
    ''' Loads one layer from a GeoTerreno. The description, the colour flag and colour, and the
    ''' per-value description strings are left untouched.
    ''' </summary>
    Friend Sub tt3_leggi_geoterreno(ByVal ind As Integer, ByVal gte As OmniaIS.GeoTerreno)
        Dim i1 As Integer
        tt2_nome(ind) = gte.Nome
        tt2_tip(ind) = gte.Tipo
        tt2_tecl(ind) = gte.ClasseTerreno.Sottogruppo
        tt2_rore(ind) = gte.ClasseRoccia.ClasseResistenza
        tt2_roco(ind) = gte.ClasseRoccia.ClasseContinuita
        ' Uses the smaller of the two counts so that only complete c/fi pairs are stored. For
        ' example, FiNumero 3 and CoeNumero 2 give 2 pairs.
        tt2_nvcfi(ind) = Math.Min(gte.FiNumero, gte.CoeNumero)
        For i1 = 0 To tt2_nvcfi(ind) - 1
            tt2_c(ind, i1) = gte.Coe(i1)
            tt2_fi(ind, i1) = gte.Fi(i1)
        Next
        tt2_nvsu(ind) = gte.SuNumero
        For i1 = 0 To tt2_nvsu(ind) - 1
            tt2_su(ind, i1) = gte.Su(i1)
        Next
        tt2_nvqum(ind) = gte.QuNumero
        For i1 = 0 To tt2_nvqum(ind) - 1
            tt2_qum(ind, i1) = gte.Qu(i1)
        Next
        tt2_gd(ind) = gte.Gd
        tt2_gt(ind) = gte.Gt
        tt2_mode1(ind) = gte.ModE1
        tt2_modg1(ind) = gte.ModG1
        ' The Boolean flag is stored as 1 or 0 in the numeric field.
        If gte.Liquef = True Then
            tt2_liqu(ind) = 1
        Else
            tt2_liqu(ind) = 0
        End If
    End Sub

End Class
