' Keeps the default and reset values for this class's fields and the number formats used for pile
' check results. A second set of methods manages three lists named cls, bar and acc. Each list is
' a set of parallel arrays with one slot per entry, plus a count field (no2_n08_cls_nro,
' no2_n08_bar_nro, no2_n08_acc_nro). Add, delete, copy and clear all go through the per-slot
' azzera, predef and copia helpers, so that every array in a list moves together. Default
' coefficients and materials are loaded by calling the no3_ntc08_leggi_* routines.
Imports OmniaIS
Imports OmniaIS.GeoFunzioniUtili
Imports OmniaIS.Calcolo
Imports OmniaIS.Norme
Imports OmniaIS.OmniaIS_Strutture
Imports OmniaIS.Geotecnica

Partial Friend Class DBPalificate

    '
    '-----------------------------------------------------
    '--Subroutine che contengono informazioni e valori--
    '--costanti del DBPalificate
    '-----------------------------------------------------
    '

#Region "DBews"

    ''' <summary>
    ''' Opzioni testo numero da utilizzare per i valori del Datagrid
    ''' </summary>
    Friend Function no3_umisopn_valori_(ByVal tvp As TipoVerificaPalo) As UMis.OpzTestoNumero
        ' Starts from the Predefinito options and changes only the rounding fields, so a
        ' TipoVerificaPalo value with no Case (there is no Case Else) gets the default format
        ' unchanged.
        Dim opz As UMis.OpzTestoNumero = UMis.OpzTestoNumero.Predefinito
        Select Case tvp

            Case TipoVerificaPalo.GeoCapacitaPortante
                ' Most cases round by Decimali and differ only in OrdineBase, which is 0, -1 or -3
                ' here; a new check type needs its own Case to get anything other than
                ' Predefinito.
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = 0
            Case TipoVerificaPalo.GeoCedimentoVerticale
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = -1
            Case TipoVerificaPalo.GeoResistenzaTrasversale
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = 0
            Case TipoVerificaPalo.StrSpostamentoOrizzontale
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = -1
            Case TipoVerificaPalo.StrCaricoCritico
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = 0

            Case TipoVerificaPalo.CaSluNor, TipoVerificaPalo.CaSluTag
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = 0
            Case TipoVerificaPalo.CaSluMom
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = 0
            Case TipoVerificaPalo.CaSleTensioneLimCls, TipoVerificaPalo.CaSleTensioneLimAcciaio
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = -1
            Case TipoVerificaPalo.CaArmLongMin
                ' CaArmLongMin is the only case that uses Fisso rounding; it sets Decimali = 1 and
                ' leaves OrdineBase at its Predefinito value.
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Fisso
                opz.Decimali = 1
            Case TipoVerificaPalo.CaArmTrasMin
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = 0
            Case TipoVerificaPalo.CaSleFessure
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                ' CaSleFessure takes the lowest OrdineBase in this table, -3, against -1 or 0 for
                ' every other Decimali case.
                opz.OrdineBase = -3

            Case TipoVerificaPalo.AccSluElasTens
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = -1
            Case TipoVerificaPalo.AccSluPlasNor, TipoVerificaPalo.AccSluPlasTag
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = 0
            Case TipoVerificaPalo.AccSluPlasMom
                opz.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Decimali
                opz.OrdineBase = 0
        End Select
        Return opz
    End Function


    ''' <summary>
    ''' Sets every seismic field to zero or an empty string. no3_ntc08_predef_sisma, by contrast,
    ''' writes nonzero defaults to the same fields.
    ''' </summary>
    Friend Sub no3_ntc08_azzera_sisma()
        no2_n08_sism_loc = String.Empty
        no2_n08_sism_lat = 0
        no2_n08_sism_lon = 0
        no2_n08_sism_vn = 0
        no2_n08_sism_cu = 0
        no2_n08_sism_ct = 0
        no2_n08_sism_cs = 0
        no2_n08_sism_slu_tsl = 0
        no2_n08_sism_slu_f0 = 0
        no2_n08_sism_slu_ag = 0
        no2_n08_sism_sle_tsl = 0
        no2_n08_sism_sle_f0 = 0
        no2_n08_sism_sle_ag = 0
        no2_n08_sism_mw = 0
        no2_n08_sism_fsl = 0
    End Sub

    ''' <summary>
    ''' Sets every coefficient field to zero and resets the two table counters (tab6p4piv_nro,
    ''' tab6p6piii_nro). The loops clear indices 0 to 20, so each of the six arrays they touch must
    ''' hold at least 21 elements, whatever the counters say.
    ''' </summary>
    Friend Sub no3_ntc08_azzera_coef()
        no2_n08_tab6p2pi_equ_gg1f = 0
        no2_n08_tab6p2pi_equ_gg1s = 0
        no2_n08_tab6p2pi_equ_gg2f = 0
        no2_n08_tab6p2pi_equ_gg2s = 0
        no2_n08_tab6p2pi_equ_gqif = 0
        no2_n08_tab6p2pi_equ_gqis = 0
        no2_n08_tab6p2pi_str_gg1f = 0
        no2_n08_tab6p2pi_str_gg1s = 0
        no2_n08_tab6p2pi_str_gg2f = 0
        no2_n08_tab6p2pi_str_gg2s = 0
        no2_n08_tab6p2pi_str_gqif = 0
        no2_n08_tab6p2pi_str_gqis = 0
        no2_n08_tab6p2pi_geo_gg1f = 0
        no2_n08_tab6p2pi_geo_gg1s = 0
        no2_n08_tab6p2pi_geo_gg2f = 0
        no2_n08_tab6p2pi_geo_gg2s = 0
        no2_n08_tab6p2pi_geo_gqif = 0
        no2_n08_tab6p2pi_geo_gqis = 0
        no2_n08_tab6p2pii_m1_gcoe = 0
        no2_n08_tab6p2pii_m1_gfi = 0
        no2_n08_tab6p2pii_m1_gsu = 0
        no2_n08_tab6p2pii_m1_gqu = 0
        no2_n08_tab6p2pii_m1_ggt = 0
        no2_n08_tab6p2pii_m2_gcoe = 0
        no2_n08_tab6p2pii_m2_gfi = 0
        no2_n08_tab6p2pii_m2_gsu = 0
        no2_n08_tab6p2pii_m2_gqu = 0
        no2_n08_tab6p2pii_m2_ggt = 0
        no2_n08_tab6p4pii_r1_gbci = 0
        no2_n08_tab6p4pii_r1_gsci = 0
        no2_n08_tab6p4pii_r1_gsti = 0
        no2_n08_tab6p4pii_r1_gtci = 0
        no2_n08_tab6p4pii_r1_gbct = 0
        no2_n08_tab6p4pii_r1_gsct = 0
        no2_n08_tab6p4pii_r1_gstt = 0
        no2_n08_tab6p4pii_r1_gtct = 0
        no2_n08_tab6p4pii_r1_gbce = 0
        no2_n08_tab6p4pii_r1_gsce = 0
        no2_n08_tab6p4pii_r1_gste = 0
        no2_n08_tab6p4pii_r1_gtce = 0
        no2_n08_tab6p4pii_r2_gbci = 0
        no2_n08_tab6p4pii_r2_gsci = 0
        no2_n08_tab6p4pii_r2_gsti = 0
        no2_n08_tab6p4pii_r2_gtci = 0
        no2_n08_tab6p4pii_r2_gbct = 0
        no2_n08_tab6p4pii_r2_gsct = 0
        no2_n08_tab6p4pii_r2_gstt = 0
        no2_n08_tab6p4pii_r2_gtct = 0
        no2_n08_tab6p4pii_r2_gbce = 0
        no2_n08_tab6p4pii_r2_gsce = 0
        no2_n08_tab6p4pii_r2_gste = 0
        no2_n08_tab6p4pii_r2_gtce = 0
        no2_n08_tab6p4pii_r3_gbci = 0
        no2_n08_tab6p4pii_r3_gsci = 0
        no2_n08_tab6p4pii_r3_gsti = 0
        no2_n08_tab6p4pii_r3_gtci = 0
        no2_n08_tab6p4pii_r3_gbct = 0
        no2_n08_tab6p4pii_r3_gsct = 0
        no2_n08_tab6p4pii_r3_gstt = 0
        no2_n08_tab6p4pii_r3_gtct = 0
        no2_n08_tab6p4pii_r3_gbce = 0
        no2_n08_tab6p4pii_r3_gsce = 0
        no2_n08_tab6p4pii_r3_gste = 0
        no2_n08_tab6p4pii_r3_gtce = 0
        no2_n08_tab6p4piv_nro = 0
        ' Runs a fixed 21 times, not up to no2_n08_tab6p4piv_nro, so rows left from a longer table
        ' are cleared too.
        For i As Integer = 0 To 20
            no2_n08_tab6p4piv_n(i) = 0
            no2_n08_tab6p4piv_csi3(i) = 0
            no2_n08_tab6p4piv_csi4(i) = 0
        Next
        no2_n08_tab6p4pvi_r1_gt = 0
        no2_n08_tab6p4pvi_r2_gt = 0
        no2_n08_tab6p4pvi_r3_gt = 0
        no2_n08_tab6p6pi_r3_grat = 0
        no2_n08_tab6p6pi_r3_grap = 0
        no2_n08_tab6p6piii_nro = 0
        ' Uses the same fixed 0-to-20 range for the tab6p6piii arrays as the loop above.
        For i As Integer = 0 To 20
            no2_n08_tab6p6piii_n(i) = 0
            no2_n08_tab6p6piii_csia3(i) = 0
            no2_n08_tab6p6piii_csia4(i) = 0
        Next
    End Sub

    ''' <summary>
    ''' Clears the single slot ind in every cls array and leaves no2_n08_cls_nro unchanged. Deleting
    ''' and emptying the list rely on this to blank slots that have fallen out of use.
    ''' </summary>
    Friend Sub no3_ntc08_azzera_cls(ByVal ind As Integer)
        no2_n08_cls_cla(ind) = 0
        no2_n08_cls_no(ind) = String.Empty
        no2_n08_cls_fck(ind) = 0
        no2_n08_cls_ec2(ind) = 0
        no2_n08_cls_ecu(ind) = 0
        no2_n08_cls_nu(ind) = 0
        no2_n08_cls_gc(ind) = 0
        no2_n08_cls_acc(ind) = 0
        no2_n08_cls_pv(ind) = 0
    End Sub

    ''' <summary>
    ''' Clears slot ind across all nine bar arrays; the count is not touched.
    ''' </summary>
    Friend Sub no3_ntc08_azzera_bar(ByVal ind As Integer)
        no2_n08_bar_cla(ind) = 0
        no2_n08_bar_tlc(ind) = 0
        no2_n08_bar_no(ind) = String.Empty
        no2_n08_bar_fyk(ind) = 0
        no2_n08_bar_euk(ind) = 0
        no2_n08_bar_ftfyk(ind) = 0
        no2_n08_bar_me(ind) = 0
        no2_n08_bar_gs(ind) = 0
        no2_n08_bar_pv(ind) = 0
    End Sub

    ''' <summary>
    ''' Clears slot ind across all fifteen acc arrays; the two string fields become empty and all
    ''' the others become zero.
    ''' </summary>
    Friend Sub no3_ntc08_azzera_acc(ByVal ind As Integer)
        no2_n08_acc_cla(ind) = 0
        no2_n08_acc_no(ind) = String.Empty
        no2_n08_acc_nn(ind) = String.Empty
        no2_n08_acc_fyk0(ind) = 0
        no2_n08_acc_fyk1(ind) = 0
        no2_n08_acc_ftk0(ind) = 0
        no2_n08_acc_ftk1(ind) = 0
        no2_n08_acc_me(ind) = 0
        no2_n08_acc_nu(ind) = 0
        no2_n08_acc_tp(ind) = 0
        no2_n08_acc_gm0(ind) = 0
        no2_n08_acc_gm1(ind) = 0
        no2_n08_acc_gm2(ind) = 0
        no2_n08_acc_gm3(ind) = 0
        no2_n08_acc_pv(ind) = 0
    End Sub

    '
    '----------------
    '--Predefinite--
    '----------------
    '
    Friend Sub no3_ntc08_predef_sisma()
        ' Location and coordinates stay empty or zero, and so do the f0 and ag values for both slu
        ' and sle. Only the remaining fields get the fixed defaults below.
        no2_n08_sism_loc = String.Empty
        no2_n08_sism_lat = 0
        no2_n08_sism_lon = 0
        no2_n08_sism_vn = 50
        no2_n08_sism_cu = 2
        no2_n08_sism_ct = 1
        no2_n08_sism_cs = 3
        no2_n08_sism_slu_tsl = 1
        no2_n08_sism_slu_f0 = 0
        no2_n08_sism_slu_ag = 0
        no2_n08_sism_sle_tsl = 2
        no2_n08_sism_sle_f0 = 0
        no2_n08_sism_sle_ag = 0
        no2_n08_sism_mw = 7.5
        no2_n08_sism_fsl = 1.25
    End Sub

    Friend Sub no3_ntc08_predef_coef()
        ' Each call loads one table into the coefficient fields through no3_ntc08_leggi_coef.
        ' Seven tables are read in all, matching the groups that no3_ntc08_azzera_coef clears.
        no3_ntc08_leggi_coef(NorNTC14gen08.TabCap6p2pI)
        no3_ntc08_leggi_coef(NorNTC14gen08.TabCap6p2pII)
        no3_ntc08_leggi_coef(NorNTC14gen08.TabCap6p4pII)
        no3_ntc08_leggi_coef(NorNTC14gen08.TabCap6p4pIV)
        no3_ntc08_leggi_coef(NorNTC14gen08.TabCap6p4pVI)
        no3_ntc08_leggi_coef(NorNTC14gen08.TabCap6p6pI)
        no3_ntc08_leggi_coef(NorNTC14gen08.TabCap6p6pIII)
    End Sub

    Friend Sub no3_ntc08_predef_cls(ByVal ind As Integer)
        ' Fills slot ind with the material properties read for g_dp.PropMateriali.CaCls; the list
        ' count is left unchanged.
        no3_ntc08_leggi_cls(g_dp.PropMateriali.CaCls, ind)
    End Sub

    Friend Sub no3_ntc08_predef_bar(ByVal ind As Integer)
        ' Same as the cls case, but reads g_dp.PropMateriali.CaAcciaio into the bar slot.
        no3_ntc08_leggi_bar(g_dp.PropMateriali.CaAcciaio, ind)
    End Sub

    Friend Sub no3_ntc08_predef_acc(ByVal ind As Integer)
        ' Same pattern, reading g_dp.PropMateriali.AcciaioSezCava into the acc slot.
        no3_ntc08_leggi_acc(g_dp.PropMateriali.AcciaioSezCava, ind)
    End Sub

    Friend Sub no3_ntc08_predef_altro()
        ' Sets the remaining scalar options to fixed defaults; it writes no arrays and no counts.
        no2_n08_amb_con = 1
        no2_n08_csi_mic = 1
        no2_n08_csi_avv = 0
        no2_n08_arm_pmals0a = True
        no2_n08_arm_pmals0 = 0.3
        no2_n08_arm_pmals1a = True
        no2_n08_arm_pmals1n = 10
        no2_n08_arm_pmals1 = 1
        no2_n08_mat_lelas = False
        no2_n08_anc_ndmin = 10
        no2_n08_anc_lamin = 15
        no2_n08_anc_cmbd = 1
    End Sub

    Friend Sub no3_ntc08_aggiungi_cls()
        ' Writes defaults into the slot at index equal to the current count and only then
        ' increments the count. For example, with a count of 2 it fills slot 2 and the count
        ' becomes 3. Nothing here resizes the arrays, so they must already have room for that
        ' slot.
        no3_ntc08_predef_cls(no2_n08_cls_nro)
        no2_n08_cls_nro = no2_n08_cls_nro + 1
    End Sub

    Friend Sub no3_ntc08_aggiungi_bar()
        ' Appends in the same way as the cls list: the defaults go into slot no2_n08_bar_nro, then
        ' the count grows by one.
        no3_ntc08_predef_bar(no2_n08_bar_nro)
        no2_n08_bar_nro = no2_n08_bar_nro + 1
    End Sub

    Friend Sub no3_ntc08_aggiungi_acc()
        ' Appends in the same way: the defaults go into slot no2_n08_acc_nro, then the count grows
        ' by one.
        no3_ntc08_predef_acc(no2_n08_acc_nro)
        no2_n08_acc_nro = no2_n08_acc_nro + 1
    End Sub

    Friend Sub no3_ntc08_elimina_cls(ByVal ind As Integer)
        ' Deletes entry ind by shifting each later entry down one place. For example, with a count
        ' of 4 and ind 1 it copies 2→1 and 3→2, clears slot 3 and sets the count to 3. If ind is
        ' the last entry the loop does not run and only the clear happens. ind is expected to be
        ' between 0 and count-1.
        For i As Integer = ind To no2_n08_cls_nro - 2
            no3_ntc08_copia_cls(i + 1, i)
        Next
        ' Blanks the old last slot after the shift, so no stale duplicate of the moved entry is
        ' left beyond the new count.
        no3_ntc08_azzera_cls(no2_n08_cls_nro - 1)
        no2_n08_cls_nro = no2_n08_cls_nro - 1
    End Sub

    Friend Sub no3_ntc08_elimina_bar(ByVal ind As Integer)
        ' Shifts the bar entries after ind down by one, as in the cls delete.
        For i As Integer = ind To no2_n08_bar_nro - 2
            no3_ntc08_copia_bar(i + 1, i)
        Next
        no3_ntc08_azzera_bar(no2_n08_bar_nro - 1)
        no2_n08_bar_nro = no2_n08_bar_nro - 1
    End Sub

    Friend Sub no3_ntc08_elimina_acc(ByVal ind As Integer)
        ' Shifts the acc entries after ind down by one, as in the cls delete.
        For i As Integer = ind To no2_n08_acc_nro - 2
            no3_ntc08_copia_acc(i + 1, i)
        Next
        no3_ntc08_azzera_acc(no2_n08_acc_nro - 1)
        no2_n08_acc_nro = no2_n08_acc_nro - 1
    End Sub

    ''' <summary>
    ''' Copies every cls field from slot punori into slot pundest and leaves the source slot
    ''' unchanged. Deletion calls it with the source one index above the destination.
    ''' </summary>
    Friend Sub no3_ntc08_copia_cls(ByVal punori As Integer, ByVal pundest As Integer)
        no2_n08_cls_cla(pundest) = no2_n08_cls_cla(punori)
        no2_n08_cls_no(pundest) = no2_n08_cls_no(punori)
        no2_n08_cls_fck(pundest) = no2_n08_cls_fck(punori)
        no2_n08_cls_ec2(pundest) = no2_n08_cls_ec2(punori)
        no2_n08_cls_ecu(pundest) = no2_n08_cls_ecu(punori)
        no2_n08_cls_nu(pundest) = no2_n08_cls_nu(punori)
        no2_n08_cls_gc(pundest) = no2_n08_cls_gc(punori)
        no2_n08_cls_acc(pundest) = no2_n08_cls_acc(punori)
        no2_n08_cls_pv(pundest) = no2_n08_cls_pv(punori)
    End Sub

    ''' <summary>
    ''' Copies every bar field from slot punori into slot pundest; the source slot is left as it is.
    ''' </summary>
    Friend Sub no3_ntc08_copia_bar(ByVal punori As Integer, ByVal pundest As Integer)
        no2_n08_bar_cla(pundest) = no2_n08_bar_cla(punori)
        no2_n08_bar_tlc(pundest) = no2_n08_bar_tlc(punori)
        no2_n08_bar_no(pundest) = no2_n08_bar_no(punori)
        no2_n08_bar_fyk(pundest) = no2_n08_bar_fyk(punori)
        no2_n08_bar_euk(pundest) = no2_n08_bar_euk(punori)
        no2_n08_bar_ftfyk(pundest) = no2_n08_bar_ftfyk(punori)
        no2_n08_bar_me(pundest) = no2_n08_bar_me(punori)
        no2_n08_bar_gs(pundest) = no2_n08_bar_gs(punori)
        no2_n08_bar_pv(pundest) = no2_n08_bar_pv(punori)
    End Sub

    ''' <summary>
    ''' Copies all fifteen acc fields from punori into pundest. A field added to the acc arrays must
    ''' also be added here, in azzera_acc and in the read routine, or it will be lost when entries
    ''' shift.
    ''' </summary>
    Friend Sub no3_ntc08_copia_acc(ByVal punori As Integer, ByVal pundest As Integer)
        no2_n08_acc_cla(pundest) = no2_n08_acc_cla(punori)
        no2_n08_acc_no(pundest) = no2_n08_acc_no(punori)
        no2_n08_acc_nn(pundest) = no2_n08_acc_nn(punori)
        no2_n08_acc_fyk0(pundest) = no2_n08_acc_fyk0(punori)
        no2_n08_acc_fyk1(pundest) = no2_n08_acc_fyk1(punori)
        no2_n08_acc_ftk0(pundest) = no2_n08_acc_ftk0(punori)
        no2_n08_acc_ftk1(pundest) = no2_n08_acc_ftk1(punori)
        no2_n08_acc_me(pundest) = no2_n08_acc_me(punori)
        no2_n08_acc_nu(pundest) = no2_n08_acc_nu(punori)
        no2_n08_acc_tp(pundest) = no2_n08_acc_tp(punori)
        no2_n08_acc_gm0(pundest) = no2_n08_acc_gm0(punori)
        no2_n08_acc_gm1(pundest) = no2_n08_acc_gm1(punori)
        no2_n08_acc_gm2(pundest) = no2_n08_acc_gm2(punori)
        no2_n08_acc_gm3(pundest) = no2_n08_acc_gm3(punori)
        no2_n08_acc_pv(pundest) = no2_n08_acc_pv(punori)
    End Sub

    Friend Sub no3_ntc08_svuota_cls()
        ' Clears only slots 0 to count-1, then sets the count to zero. Slots at or beyond the old
        ' count are not touched, and with a count of 0 the loop does not run.
        For i As Integer = 0 To no2_n08_cls_nro - 1
            no3_ntc08_azzera_cls(i)
        Next
        no2_n08_cls_nro = 0
    End Sub

    Friend Sub no3_ntc08_svuota_bar()
        ' Clears the bar slots up to the current count, then sets the count to zero.
        For i As Integer = 0 To no2_n08_bar_nro - 1
            no3_ntc08_azzera_bar(i)
        Next
        no2_n08_bar_nro = 0
    End Sub

    Friend Sub no3_ntc08_svuota_acc()
        ' Clears the acc slots up to the current count, then sets the count to zero.
        For i As Integer = 0 To no2_n08_acc_nro - 1
            no3_ntc08_azzera_acc(i)
        Next
        no2_n08_acc_nro = 0
    End Sub

#End Region

End Class
