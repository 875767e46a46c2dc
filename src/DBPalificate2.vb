' Manages a list of records held in parallel arrays, one array per field, all indexed by the same
' slot number. qs2_nro counts the slots in use, so valid records occupy 0 to qs2_nro - 1. Records
' are added at the end, inserted at a position by shifting later slots up, or deleted by shifting
' later slots down, and the list is emptied by blanking each used slot. Every shift moves a record
' field by field through qs3_copia_scheda, and new slots are filled by qs3_predef_scheda with
' default values and at most one enabled group. None of these routines grows the arrays, so
' callers must ensure there is room for index qs2_nro before adding or inserting.
Imports System.Math

Partial Friend Class DBPalificate

    '***SCHEDA***

    Friend Sub qs3_azzera_scheda(ByVal ind As Integer)

        ' Blanks one slot: the description becomes empty, flags become False and numbers become
        ' zero. It does not change qs2_nro, so callers decide whether the slot is still counted;
        ' qs3_elimina_scheda and qs3_svuota_schede call it only on slots they are about to drop
        ' from the count.
        qs2_desc(ind) = String.Empty

        ' Fields are reset group by group in the same order that qs3_predef_scheda and
        ' qs3_copia_scheda use. A field added to a group has to be added to all three routines, or
        ' blanked slots keep stale values and shifts leave the destination's old value in place.
        qs2_asseg_at(ind) = False
        qs2_asseg_co(ind) = 0.0
        qs2_asseg_fsc(ind) = 0.0
        qs2_asseg_fst(ind) = 0.0
        qs2_asseg_sdc(ind) = 0.0
        qs2_asseg_sdt(ind) = 0.0
        qs2_gener_at(ind) = False
        qs2_gener_co(ind) = 0.0
        qs2_gener_mk(ind) = 0
        qs2_gener_k(ind) = 0.0
        qs2_gener_k1_pi(ind) = 0.0
        qs2_gener_k1_pt(ind) = 0.0
        qs2_gener_k1cp_pi(ind) = 0.0
        qs2_gener_k1cp_pt(ind) = 0.0
        qs2_gener_k1co_pi(ind) = 0.0
        qs2_gener_k1co_pt(ind) = 0.0
        qs2_gener_k1a_pi(ind) = 0.0
        qs2_gener_k1a_pt(ind) = 0.0
        qs2_gener_k1l_pi(ind) = 0.0
        qs2_gener_k1l_pt(ind) = 0.0
        qs2_gener_k1sa_pi(ind) = 0.0
        qs2_gener_k1sa_pt(ind) = 0.0

        qs2_gener_md(ind) = 0
        qs2_gener_d(ind) = 0.0
        qs2_gener_d1_pi(ind) = 0.0
        qs2_gener_d1_pt(ind) = 0.0
        qs2_gener_d1cp_pi(ind) = 0.0
        qs2_gener_d1cp_pt(ind) = 0.0
        qs2_gener_d1co_pi(ind) = 0.0
        qs2_gener_d1co_pt(ind) = 0.0
        qs2_gener_d1a_pi(ind) = 0.0
        qs2_gener_d1a_pt(ind) = 0.0
        qs2_gener_d1l_pi(ind) = 0.0
        qs2_gener_d1l_pt(ind) = 0.0
        qs2_gener_d1sa_pi(ind) = 0.0
        qs2_gener_d1sa_pt(ind) = 0.0
        qs2_gener_dp(ind) = 0.0

        qs2_kulha_at(ind) = False
        qs2_kulha_co(ind) = 0.0
        qs2_kulha_df(ind) = 0.0
        qs2_kulha_pk(ind) = 0
        qs2_kulha_kk(ind) = 0.0
        qs2_kulha_dp(ind) = 0.0
        qs2_meyer_at(ind) = False
        qs2_meyer_co(ind) = 0.0
        qs2_debee_at(ind) = False
        qs2_debee_co(ind) = 0.0
        qs2_reese_at(ind) = False
        qs2_reese_co(ind) = 0.0
        qs2_reone_at(ind) = False
        qs2_reone_co(ind) = 0.0
        qs2_meard_at(ind) = False
        qs2_meard_co(ind) = 0.0
        qs2_meard_gc(ind) = 0.0
        qs2_meard_zm(ind) = 0.0

        qs2_malfa_at(ind) = False
        qs2_malfa_co(ind) = 0.0

        ' Integer selector fields here are reset to 0, while qs3_predef_scheda sets qs2_malfa_mi
        ' and qs2_malfa_mt to 1, so a blanked slot and a default slot are not the same record.
        qs2_malfa_mi(ind) = 0
        qs2_malfa_mt(ind) = 0
        qs2_malfa_mi0a(ind) = 0.0
        qs2_malfa_mt0a(ind) = 0.0
        qs2_malfa_mt1a(ind) = 0.0
        qs2_malfa_mt2p(ind) = 0.0
        qs2_malfa_mi2a(ind) = 0.0
        qs2_malfa_mt3a(ind) = 0.0
        qs2_malfa_mi2acp(ind) = 0.0
        qs2_malfa_mt3acp(ind) = 0.0
        qs2_malfa_mi2aco(ind) = 0.0
        qs2_malfa_mt3aco(ind) = 0.0
        qs2_malfa_mi2aa(ind) = 0.0
        qs2_malfa_mt3aa(ind) = 0.0
        qs2_malfa_mi2al(ind) = 0.0
        qs2_malfa_mt3al(ind) = 0.0
        qs2_malfa_mi2asa(ind) = 0.0
        qs2_malfa_mt3asa(ind) = 0.0
        qs2_mbeta_at(ind) = False
        qs2_mbeta_co(ind) = 0.0

        qs2_mbeta_mb(ind) = 0
        qs2_mbeta_mb0d(ind) = 0.0
        qs2_mbeta_mb0k(ind) = 0.0
        qs2_busdo_at(ind) = False
        qs2_busdo_co(ind) = 0.0
        qs2_busdo_cd(ind) = 0.0
        qs2_busdo_mqs(ind) = 0
        qs2_busdo_tin(ind) = 0
        qs2_busdo_bp_cn(ind) = 0.0
        qs2_busdo_bp_cs(ind) = 0.0
        qs2_asgit_at(ind) = False
        qs2_asgit_co(ind) = 0.0
        qs2_asgit_mqs(ind) = 0
        qs2_asgit_ckn(ind) = 0.0
        qs2_asgit_qsc(ind) = 0
        qs2_asgit_mzc(ind) = 0
        qs2_asgit_zc0(ind) = 0.0
        qs2_asgit_lqn(ind) = False
        qs2_rocci_at(ind) = False
        qs2_rocci_co(ind) = 0.0
        qs2_rocci_rfq(ind) = 0.0
        qs2_rocci_mfm(ind) = 0
        qs2_rocci_mfm1r(ind) = 0.0
        qs2_rocci_mfm1f(ind) = 0.0
        qs2_rocci_mrf(ind) = 0
        qs2_rocci_mrf1(ind) = 0.0
        qs2_rocci_mrf2(ind) = 0.0
        qs2_avvit_at(ind) = False
        qs2_avvit_co(ind) = 0.0
        qs2_avvit_mqs(ind) = 0
        qs2_avvit_mknca(ind) = 0
        qs2_avvit_mknca1(ind) = 0.0
        qs2_avvit_mkncs(ind) = 0
        qs2_avvit_mkncs1(ind) = 0.0
        qs2_avvit_mdnca(ind) = 0
        qs2_avvit_mdnca1(ind) = 0.0
        qs2_avvit_mdncs(ind) = 0
        qs2_avvit_mdncs1(ind) = 0.0
        qs2_avvit_macca(ind) = 0
        qs2_avvit_macca1(ind) = 0.0
        qs2_avvit_maccs(ind) = 0
        qs2_avvit_maccs1(ind) = 0.0
        qs2_avvit_mzc(ind) = 0
        qs2_avvit_zc0(ind) = 0.0

    End Sub

    ''' <summary>
    ''' Fills slot ind with a complete default record and then enables at most one group according
    ''' to tpre. It overwrites every field, so it can be used on a slot holding stale or duplicated
    ''' data without blanking it first.
    ''' </summary>
    Friend Sub qs3_predef_scheda(ByVal ind As Integer, ByVal tpre As Integer)

        ' Every branch of the Select at the end sets the description again, so this empty value
        ' never survives the call.
        qs2_desc(ind) = String.Empty

        ' Unlike qs3_azzera_scheda, every coefficient field ending in _co starts at 1.0 instead of
        ' 0, and the group parameters get working values. All the _at flags start False here, and
        ' at most one is switched on below.
        qs2_asseg_at(ind) = False
        qs2_asseg_co(ind) = 1.0
        qs2_asseg_fsc(ind) = 0.1
        qs2_asseg_fst(ind) = 0.1
        qs2_asseg_sdc(ind) = 0.005
        qs2_asseg_sdt(ind) = 0.005
        qs2_gener_at(ind) = False
        qs2_gener_co(ind) = 1.0
        qs2_gener_mk(ind) = 0
        qs2_gener_k(ind) = 0.4
        qs2_gener_k1_pi(ind) = 1.0
        qs2_gener_k1_pt(ind) = 0.5
        qs2_gener_k1cp_pi(ind) = 1.5
        qs2_gener_k1cp_pt(ind) = 0.5
        qs2_gener_k1co_pi(ind) = 2.0
        qs2_gener_k1co_pt(ind) = 0.5
        qs2_gener_k1a_pi(ind) = 0.7
        qs2_gener_k1a_pt(ind) = 0.5
        qs2_gener_k1l_pi(ind) = 0.7
        qs2_gener_k1l_pt(ind) = 0.5
        qs2_gener_k1sa_pi(ind) = 1.0
        qs2_gener_k1sa_pt(ind) = 0.5

        qs2_gener_md(ind) = 0
        qs2_gener_d(ind) = 20.0
        qs2_gener_d1_pi(ind) = 1.0
        qs2_gener_d1_pt(ind) = 1.0
        qs2_gener_d1cp_pi(ind) = 0.75
        qs2_gener_d1cp_pt(ind) = 1.0
        qs2_gener_d1co_pi(ind) = 1.0
        qs2_gener_d1co_pt(ind) = 1.0
        qs2_gener_d1a_pi(ind) = 0.667
        qs2_gener_d1a_pt(ind) = 1.0
        qs2_gener_d1l_pi(ind) = 0.667
        qs2_gener_d1l_pt(ind) = 1.0
        qs2_gener_d1sa_pi(ind) = 1.0
        qs2_gener_d1sa_pt(ind) = 1.0
        qs2_gener_dp(ind) = 10.0

        qs2_kulha_at(ind) = False
        qs2_kulha_co(ind) = 1.0
        qs2_kulha_df(ind) = 0.5
        qs2_kulha_pk(ind) = 0
        qs2_kulha_kk(ind) = 0.5
        qs2_kulha_dp(ind) = 10.0
        qs2_meyer_at(ind) = False
        qs2_meyer_co(ind) = 1.0
        qs2_debee_at(ind) = False
        qs2_debee_co(ind) = 1.0
        qs2_reese_at(ind) = False
        qs2_reese_co(ind) = 1.0
        qs2_reone_at(ind) = False
        qs2_reone_co(ind) = 1.0
        qs2_meard_at(ind) = False
        qs2_meard_co(ind) = 1.0
        qs2_meard_gc(ind) = 0.0025
        qs2_meard_zm(ind) = 1000

        qs2_malfa_at(ind) = False
        qs2_malfa_co(ind) = 1.0

        qs2_malfa_mi(ind) = 1
        qs2_malfa_mt(ind) = 1
        qs2_malfa_mi0a(ind) = 0.45
        qs2_malfa_mt0a(ind) = 0.45
        qs2_malfa_mt1a(ind) = 0.5
        qs2_malfa_mt2p(ind) = 1
        qs2_malfa_mi2a(ind) = 0.45
        qs2_malfa_mt3a(ind) = 0.45
        qs2_malfa_mi2acp(ind) = 0.45
        qs2_malfa_mt3acp(ind) = 0.45
        qs2_malfa_mi2aco(ind) = 0.45
        qs2_malfa_mt3aco(ind) = 0.45
        qs2_malfa_mi2aa(ind) = 0.75
        qs2_malfa_mt3aa(ind) = 0.75
        qs2_malfa_mi2al(ind) = 0.45
        qs2_malfa_mt3al(ind) = 0.45
        qs2_malfa_mi2asa(ind) = 1
        qs2_malfa_mt3asa(ind) = 1

        qs2_mbeta_at(ind) = False
        qs2_mbeta_co(ind) = 1.0

        qs2_mbeta_mb(ind) = 1
        qs2_mbeta_mb0d(ind) = 34
        qs2_mbeta_mb0k(ind) = 0.44
        qs2_busdo_at(ind) = False
        qs2_busdo_co(ind) = 1.0
        qs2_busdo_cd(ind) = 0.5
        qs2_busdo_mqs(ind) = 0
        qs2_busdo_tin(ind) = 0
        qs2_busdo_bp_cn(ind) = 0.01
        qs2_busdo_bp_cs(ind) = 0.45
        qs2_asgit_at(ind) = False
        qs2_asgit_co(ind) = 1.0
        qs2_asgit_mqs(ind) = 0
        qs2_asgit_ckn(ind) = 0.5

        qs2_asgit_qsc(ind) = 0
        qs2_asgit_mzc(ind) = 1
        qs2_asgit_zc0(ind) = 10.0

        qs2_asgit_lqn(ind) = False
        qs2_rocci_at(ind) = False
        qs2_rocci_co(ind) = 1.0
        qs2_rocci_rfq(ind) = 0.05

        qs2_rocci_mfm(ind) = 1
        qs2_rocci_mfm1r(ind) = 0.05
        qs2_rocci_mfm1f(ind) = 130
        qs2_rocci_mrf(ind) = 2
        qs2_rocci_mrf1(ind) = 1.0
        qs2_rocci_mrf2(ind) = 0.5

        qs2_avvit_at(ind) = False
        qs2_avvit_co(ind) = 1.0
        qs2_avvit_mqs(ind) = 0
        qs2_avvit_mknca(ind) = 0
        qs2_avvit_mknca1(ind) = 0.7
        qs2_avvit_mkncs(ind) = 0
        qs2_avvit_mkncs1(ind) = 1.0
        qs2_avvit_mdnca(ind) = 0
        qs2_avvit_mdnca1(ind) = 0.667
        qs2_avvit_mdncs(ind) = 0
        qs2_avvit_mdncs1(ind) = 1.0
        qs2_avvit_macca(ind) = 0
        qs2_avvit_macca1(ind) = 0.75
        qs2_avvit_maccs(ind) = 0
        qs2_avvit_maccs1(ind) = 1.0
        qs2_avvit_mzc(ind) = 1
        qs2_avvit_zc0(ind) = 12.0

        ' tpre picks the single group to enable: 1 asgit, 2 rocci, 3 busdo, 4 avvit, each with its
        ' own description. Any other value, including the 0 passed by qs3_aggiungi_scheda and
        ' qs3_inserisci_scheda, leaves every _at flag False and stores the "Portata disattiva."
        ' text. For example tpre = 2 turns on qs2_rocci_at only, while the rocci parameters keep
        ' the defaults set above.
        Select Case tpre
            Case 1
                qs2_asgit_at(ind) = True
                qs2_desc(ind) = "Scheda per terreni non coesivi e coesivi."
            Case 2
                qs2_rocci_at(ind) = True
                qs2_desc(ind) = "Scheda per pali in roccia."
            Case 3
                qs2_busdo_at(ind) = True
                qs2_desc(ind) = "Scheda per micropali."
            Case 4
                qs2_avvit_at(ind) = True
                qs2_desc(ind) = "Scheda per pali a vite in terreni coesivi e non coesivi."
            Case Else
                qs2_desc(ind) = "Portata disattiva."
        End Select

    End Sub

    ''' <summary>
    ''' Appends one default record at the end of the list.
    ''' </summary>
    Friend Sub qs3_aggiungi_scheda()

        ' The first free slot is index qs2_nro, because used slots run from 0 to qs2_nro - 1; with
        ' three records it fills slot 3. Passing 0 gives a record with every group disabled.
        Call qs3_predef_scheda(qs2_nro, 0)

        ' The count is raised only after the slot is filled, so qs2_nro still pointed at the free
        ' slot during the call above.
        qs2_nro = qs2_nro + 1

    End Sub

    ''' <summary>
    ''' Opens a gap at ind by moving records ind through qs2_nro - 1 up one slot, then fills the gap
    ''' with defaults.
    ''' </summary>
    Friend Sub qs3_inserisci_scheda(ByVal ind As Integer)

        Dim num As Integer

        ' The loop runs from the last record downwards so each slot is read before it is
        ' overwritten; an ascending loop would copy record ind into every later slot. Example:
        ' with qs2_nro = 3 and ind = 1 it copies 2 to 3, then 1 to 2, and slot 1 is then reset.
        ' When ind equals qs2_nro the start is already below the end, the loop does nothing, and
        ' the call acts like an append.
        For num = qs2_nro - 1 To ind Step -1

            ' The destination num + 1 reaches index qs2_nro on the first pass, one slot past the
            ' current last record.
            Call qs3_copia_scheda(num, num + 1)

        Next num

        ' Slot ind still holds a copy of the record now at ind + 1, so it must be overwritten with
        ' defaults; leaving it would produce a duplicate.
        Call qs3_predef_scheda(ind, 0)

        ' After the shift the last record sits at the old qs2_nro, which is why the count grows by
        ' one here.
        qs2_nro = qs2_nro + 1

    End Sub

    ''' <summary>
    ''' Removes the record at psch and closes the gap by moving later records down one slot.
    ''' </summary>
    Friend Sub qs3_elimina_scheda(ByVal psch As Integer)

        Dim num As Integer

        ' Ascending order is required here, the reverse of the insert: slot num is overwritten
        ' only after its old content has already moved to num - 1. Example: with qs2_nro = 4 and
        ' psch = 1 it copies 2 to 1, then 3 to 2. If psch is the last index, the range is empty
        ' and no copy happens.
        For num = psch To qs2_nro - 2

            Call qs3_copia_scheda(num + 1, num)

        Next num

        ' The last used slot now duplicates the record moved just below it, so it is blanked
        ' before it leaves the count.
        Call qs3_azzera_scheda(qs2_nro - 1)

        ' The count drops only after the blanking call, because that call uses qs2_nro - 1 to find
        ' the old last slot.
        qs2_nro = qs2_nro - 1

    End Sub

    ''' <summary>
    ''' Empties the list by blanking slots 0 to qs2_nro - 1 and then setting the count to 0. Slots
    ''' beyond the count are not touched.
    ''' </summary>
    Friend Sub qs3_svuota_schede()

        Dim num As Integer

        ' With qs2_nro already 0 the range is empty and the loop is skipped, so only the count
        ' assignment below runs.
        For num = 0 To qs2_nro - 1

            Call qs3_azzera_scheda(num)

        Next num

        ' The count is cleared after the loop because the loop bound reads qs2_nro.
        qs2_nro = 0

    End Sub

    ''' <summary>
    ''' Copies each field of record punori over record pundest and leaves punori unchanged. The
    ''' insert and delete routines rely on this to move records one slot at a time. When both
    ''' indexes are equal the call changes nothing.
    ''' </summary>
    Friend Sub qs3_copia_scheda(ByVal punori As Integer, ByVal pundest As Integer)

        ' Fields are copied in the same groups and order in which qs3_azzera_scheda resets them. A
        ' field left out here would keep the destination's old value during a shift, so the moved
        ' record would mix data from two records.
        qs2_desc(pundest) = qs2_desc(punori)
        qs2_asseg_at(pundest) = qs2_asseg_at(punori)
        qs2_asseg_co(pundest) = qs2_asseg_co(punori)
        qs2_asseg_fsc(pundest) = qs2_asseg_fsc(punori)
        qs2_asseg_fst(pundest) = qs2_asseg_fst(punori)
        qs2_asseg_sdc(pundest) = qs2_asseg_sdc(punori)
        qs2_asseg_sdt(pundest) = qs2_asseg_sdt(punori)
        qs2_gener_at(pundest) = qs2_gener_at(punori)
        qs2_gener_co(pundest) = qs2_gener_co(punori)
        qs2_gener_mk(pundest) = qs2_gener_mk(punori)
        qs2_gener_k(pundest) = qs2_gener_k(punori)
        qs2_gener_k1_pi(pundest) = qs2_gener_k1_pi(punori)
        qs2_gener_k1_pt(pundest) = qs2_gener_k1_pt(punori)
        qs2_gener_k1cp_pi(pundest) = qs2_gener_k1cp_pi(punori)
        qs2_gener_k1cp_pt(pundest) = qs2_gener_k1cp_pt(punori)
        qs2_gener_k1co_pi(pundest) = qs2_gener_k1co_pi(punori)
        qs2_gener_k1co_pt(pundest) = qs2_gener_k1co_pt(punori)
        qs2_gener_k1a_pi(pundest) = qs2_gener_k1a_pi(punori)
        qs2_gener_k1a_pt(pundest) = qs2_gener_k1a_pt(punori)
        qs2_gener_k1l_pi(pundest) = qs2_gener_k1l_pi(punori)
        qs2_gener_k1l_pt(pundest) = qs2_gener_k1l_pt(punori)
        qs2_gener_k1sa_pi(pundest) = qs2_gener_k1sa_pi(punori)
        qs2_gener_k1sa_pt(pundest) = qs2_gener_k1sa_pt(punori)


        ' The gener block copies its two halves separately: the k fields above and the d fields
        ' from here, each with its own selector field (qs2_gener_mk and qs2_gener_md).
        qs2_gener_md(pundest) = qs2_gener_md(punori)
        qs2_gener_d(pundest) = qs2_gener_d(punori)
        qs2_gener_d1_pi(pundest) = qs2_gener_d1_pi(punori)
        qs2_gener_d1_pt(pundest) = qs2_gener_d1_pt(punori)
        qs2_gener_d1cp_pi(pundest) = qs2_gener_d1cp_pi(punori)
        qs2_gener_d1cp_pt(pundest) = qs2_gener_d1cp_pt(punori)
        qs2_gener_d1co_pi(pundest) = qs2_gener_d1co_pi(punori)
        qs2_gener_d1co_pt(pundest) = qs2_gener_d1co_pt(punori)
        qs2_gener_d1a_pi(pundest) = qs2_gener_d1a_pi(punori)
        qs2_gener_d1a_pt(pundest) = qs2_gener_d1a_pt(punori)
        qs2_gener_d1l_pi(pundest) = qs2_gener_d1l_pi(punori)
        qs2_gener_d1l_pt(pundest) = qs2_gener_d1l_pt(punori)
        qs2_gener_d1sa_pi(pundest) = qs2_gener_d1sa_pi(punori)
        qs2_gener_d1sa_pt(pundest) = qs2_gener_d1sa_pt(punori)
        qs2_gener_dp(pundest) = qs2_gener_dp(punori)

        qs2_kulha_at(pundest) = qs2_kulha_at(punori)
        qs2_kulha_co(pundest) = qs2_kulha_co(punori)
        qs2_kulha_df(pundest) = qs2_kulha_df(punori)
        qs2_kulha_pk(pundest) = qs2_kulha_pk(punori)
        qs2_kulha_kk(pundest) = qs2_kulha_kk(punori)
        qs2_kulha_dp(pundest) = qs2_kulha_dp(punori)
        qs2_meyer_at(pundest) = qs2_meyer_at(punori)
        qs2_meyer_co(pundest) = qs2_meyer_co(punori)
        qs2_debee_at(pundest) = qs2_debee_at(punori)
        qs2_debee_co(pundest) = qs2_debee_co(punori)
        qs2_reese_at(pundest) = qs2_reese_at(punori)
        qs2_reese_co(pundest) = qs2_reese_co(punori)
        qs2_reone_at(pundest) = qs2_reone_at(punori)
        qs2_reone_co(pundest) = qs2_reone_co(punori)
        qs2_meard_at(pundest) = qs2_meard_at(punori)
        qs2_meard_co(pundest) = qs2_meard_co(punori)
        qs2_meard_gc(pundest) = qs2_meard_gc(punori)
        qs2_meard_zm(pundest) = qs2_meard_zm(punori)

        ' Both malfa selector fields are copied along with the coefficients that follow, so a
        ' moved record keeps its own selector settings.
        qs2_malfa_at(pundest) = qs2_malfa_at(punori)
        qs2_malfa_co(pundest) = qs2_malfa_co(punori)
        qs2_malfa_mi(pundest) = qs2_malfa_mi(punori)
        qs2_malfa_mt(pundest) = qs2_malfa_mt(punori)
        qs2_malfa_mi0a(pundest) = qs2_malfa_mi0a(punori)
        qs2_malfa_mt0a(pundest) = qs2_malfa_mt0a(punori)
        qs2_malfa_mt1a(pundest) = qs2_malfa_mt1a(punori)
        qs2_malfa_mt2p(pundest) = qs2_malfa_mt2p(punori)
        qs2_malfa_mi2a(pundest) = qs2_malfa_mi2a(punori)
        qs2_malfa_mt3a(pundest) = qs2_malfa_mt3a(punori)
        qs2_malfa_mi2acp(pundest) = qs2_malfa_mi2acp(punori)
        qs2_malfa_mt3acp(pundest) = qs2_malfa_mt3acp(punori)
        qs2_malfa_mi2aco(pundest) = qs2_malfa_mi2aco(punori)
        qs2_malfa_mt3aco(pundest) = qs2_malfa_mt3aco(punori)
        qs2_malfa_mi2aa(pundest) = qs2_malfa_mi2aa(punori)
        qs2_malfa_mt3aa(pundest) = qs2_malfa_mt3aa(punori)
        qs2_malfa_mi2al(pundest) = qs2_malfa_mi2al(punori)
        qs2_malfa_mt3al(pundest) = qs2_malfa_mt3al(punori)
        qs2_malfa_mi2asa(pundest) = qs2_malfa_mi2asa(punori)
        qs2_malfa_mt3asa(pundest) = qs2_malfa_mt3asa(punori)
        qs2_mbeta_at(pundest) = qs2_mbeta_at(punori)
        qs2_mbeta_co(pundest) = qs2_mbeta_co(punori)
        qs2_mbeta_mb(pundest) = qs2_mbeta_mb(punori)
        qs2_mbeta_mb0d(pundest) = qs2_mbeta_mb0d(punori)
        qs2_mbeta_mb0k(pundest) = qs2_mbeta_mb0k(punori)
        qs2_busdo_at(pundest) = qs2_busdo_at(punori)
        qs2_busdo_co(pundest) = qs2_busdo_co(punori)
        qs2_busdo_cd(pundest) = qs2_busdo_cd(punori)
        qs2_busdo_mqs(pundest) = qs2_busdo_mqs(punori)
        qs2_busdo_tin(pundest) = qs2_busdo_tin(punori)
        qs2_busdo_bp_cn(pundest) = qs2_busdo_bp_cn(punori)
        qs2_busdo_bp_cs(pundest) = qs2_busdo_bp_cs(punori)
        qs2_asgit_at(pundest) = qs2_asgit_at(punori)
        qs2_asgit_co(pundest) = qs2_asgit_co(punori)
        qs2_asgit_mqs(pundest) = qs2_asgit_mqs(punori)
        qs2_asgit_ckn(pundest) = qs2_asgit_ckn(punori)
        qs2_asgit_qsc(pundest) = qs2_asgit_qsc(punori)
        qs2_asgit_mzc(pundest) = qs2_asgit_mzc(punori)
        qs2_asgit_zc0(pundest) = qs2_asgit_zc0(punori)
        qs2_asgit_lqn(pundest) = qs2_asgit_lqn(punori)
        qs2_rocci_at(pundest) = qs2_rocci_at(punori)
        qs2_rocci_co(pundest) = qs2_rocci_co(punori)
        qs2_rocci_rfq(pundest) = qs2_rocci_rfq(punori)
        qs2_rocci_mfm(pundest) = qs2_rocci_mfm(punori)
        qs2_rocci_mfm1r(pundest) = qs2_rocci_mfm1r(punori)
        qs2_rocci_mfm1f(pundest) = qs2_rocci_mfm1f(punori)
        qs2_rocci_mrf(pundest) = qs2_rocci_mrf(punori)
        qs2_rocci_mrf1(pundest) = qs2_rocci_mrf1(punori)
        qs2_rocci_mrf2(pundest) = qs2_rocci_mrf2(punori)
        qs2_avvit_at(pundest) = qs2_avvit_at(punori)
        qs2_avvit_co(pundest) = qs2_avvit_co(punori)
        qs2_avvit_mqs(pundest) = qs2_avvit_mqs(punori)
        qs2_avvit_mknca(pundest) = qs2_avvit_mknca(punori)
        qs2_avvit_mknca1(pundest) = qs2_avvit_mknca1(punori)
        qs2_avvit_mkncs(pundest) = qs2_avvit_mkncs(punori)
        qs2_avvit_mkncs1(pundest) = qs2_avvit_mkncs1(punori)
        qs2_avvit_mdnca(pundest) = qs2_avvit_mdnca(punori)
        qs2_avvit_mdnca1(pundest) = qs2_avvit_mdnca1(punori)
        qs2_avvit_mdncs(pundest) = qs2_avvit_mdncs(punori)
        qs2_avvit_mdncs1(pundest) = qs2_avvit_mdncs1(punori)
        qs2_avvit_macca(pundest) = qs2_avvit_macca(punori)
        qs2_avvit_macca1(pundest) = qs2_avvit_macca1(punori)
        qs2_avvit_maccs(pundest) = qs2_avvit_maccs(punori)
        qs2_avvit_maccs1(pundest) = qs2_avvit_maccs1(punori)
        qs2_avvit_mzc(pundest) = qs2_avvit_mzc(punori)
        ' The copy ends with the avvit group. This routine never changes qs2_nro; the insert and
        ' delete routines adjust the count after all their copies are done.
        qs2_avvit_zc0(pundest) = qs2_avvit_zc0(punori)

    End Sub

End Class
