' Stores the settings of every qs calculation method for each record index in the class's parallel
' qs2_ storage, with one slot per record in every field. qs3_leggi_insmetodi copies an
' OmniaIS.GeoPaloInsMetQs object into slot ind, field by field. qs3_uguale_scheda_ compares two
' slots over the same fields, plus the description. Each method block starts with an active flag
' (_at) and a coefficient (_co), then that method's own data, and both routines visit the blocks
' in the same order. A field added to only one routine is either left stale or ignored when two
' records are compared.
Imports OmniaIS.GeoPaloMetQsGenerale
Imports OmniaIS.GeoPaloMetQsKulhavy
Imports OmniaIS.GeoPaloMetQsAlfa
Imports OmniaIS.GeoPaloMetQsBeta
Imports OmniaIS.GeoPaloMetQsBustamanteDoix
Imports OmniaIS.GeoPaloMetQsAgi
Imports OmniaIS.GeoPaloMetQsRoccia
Imports OmniaIS.GeoPaloMetQsAvvitato

Partial Friend Class DBPalificate


    ' descrizione


    ' metodo assegnato


    ' metodo generale





    ' qs kulhavy


    ' meyerhof


    ' de beer

    ' reese


    ' reese oneill

    ' meard

    ' qs alfa

    ' qs beta

    ' qs bustamante doix / viggiani

    ' qs 

    ' qs roccia

    ' qs avvitato

    ' verifica uguaglianza dati scheda
    Friend Function qs3_uguale_scheda_(ByVal pt0 As Integer, ByVal pt1 As Integer) As Boolean

        ' descrizione
        If qs2_desc(pt0) <> qs2_desc(pt1) Then Return False


        ' metodo assegnato
        If qs2_asseg_at(pt0) <> qs2_asseg_at(pt1) Then Return False
        ' Returns at the first mismatch. For example, if slots 3 and 5 agree on description and
        ' flag but asseg_co is 1.0 in slot 3 and 1.2 in slot 5, qs3_uguale_scheda_(3, 5) returns
        ' False here and reads no later field.
        If qs2_asseg_co(pt0) <> qs2_asseg_co(pt1) Then Return False

        ' fsc/fst and sdc/sdt hold the AttritoCompLim/AttritoTrazLim and
        ' RapportoSDCompLim/RapportoSDTrazLim values. They are compared even when the assigned
        ' method is inactive, so disabled data still counts toward inequality.
        If qs2_asseg_fsc(pt0) <> qs2_asseg_fsc(pt1) Then Return False
        If qs2_asseg_fst(pt0) <> qs2_asseg_fst(pt1) Then Return False

        If qs2_asseg_sdc(pt0) <> qs2_asseg_sdc(pt1) Then Return False
        If qs2_asseg_sdt(pt0) <> qs2_asseg_sdt(pt1) Then Return False


        ' metodo generale
        If qs2_gener_at(pt0) <> qs2_gener_at(pt1) Then Return False
        ' The general block is the largest: a selector (mk, md) and a direct value (k, d) for two
        ' quantities, each followed by six _pi/_pt pairs, then dp.
        If qs2_gener_co(pt0) <> qs2_gener_co(pt1) Then Return False

        ' mk and k are both compared, along with every k1 pair, whatever mk selects. An unused
        ' alternative can therefore still make two records differ.
        If qs2_gener_mk(pt0) <> qs2_gener_mk(pt1) Then Return False
        If qs2_gener_k(pt0) <> qs2_gener_k(pt1) Then Return False

        ' Each _pi/_pt pair holds the ...Inf and ...Tri forms of one property, as
        ' qs3_leggi_insmetodi assigns them, and both halves are checked.
        If qs2_gener_k1_pi(pt0) <> qs2_gener_k1_pi(pt1) Then Return False
        If qs2_gener_k1_pt(pt0) <> qs2_gener_k1_pt(pt1) Then Return False

        ' These five pairs use the suffixes cp, co, a, l and sa, matching the ClsPre, ClsOp, Acc,
        ' Leg and SpiAcc properties read into them.
        If qs2_gener_k1cp_pi(pt0) <> qs2_gener_k1cp_pi(pt1) Then Return False
        If qs2_gener_k1cp_pt(pt0) <> qs2_gener_k1cp_pt(pt1) Then Return False
        If qs2_gener_k1co_pi(pt0) <> qs2_gener_k1co_pi(pt1) Then Return False
        If qs2_gener_k1co_pt(pt0) <> qs2_gener_k1co_pt(pt1) Then Return False
        If qs2_gener_k1a_pi(pt0) <> qs2_gener_k1a_pi(pt1) Then Return False
        If qs2_gener_k1a_pt(pt0) <> qs2_gener_k1a_pt(pt1) Then Return False
        If qs2_gener_k1l_pi(pt0) <> qs2_gener_k1l_pi(pt1) Then Return False
        If qs2_gener_k1l_pt(pt0) <> qs2_gener_k1l_pt(pt1) Then Return False
        If qs2_gener_k1sa_pi(pt0) <> qs2_gener_k1sa_pi(pt1) Then Return False
        If qs2_gener_k1sa_pt(pt0) <> qs2_gener_k1sa_pt(pt1) Then Return False

        ' md and d mirror mk and k for the AttritoPaloTerreno quantity, and the d1 pairs below
        ' follow the same suffix scheme as the k1 pairs.
        If qs2_gener_md(pt0) <> qs2_gener_md(pt1) Then Return False
        If qs2_gener_d(pt0) <> qs2_gener_d(pt1) Then Return False

        If qs2_gener_d1_pi(pt0) <> qs2_gener_d1_pi(pt1) Then Return False
        If qs2_gener_d1_pt(pt0) <> qs2_gener_d1_pt(pt1) Then Return False

        If qs2_gener_d1cp_pi(pt0) <> qs2_gener_d1cp_pi(pt1) Then Return False
        If qs2_gener_d1cp_pt(pt0) <> qs2_gener_d1cp_pt(pt1) Then Return False
        If qs2_gener_d1co_pi(pt0) <> qs2_gener_d1co_pi(pt1) Then Return False
        If qs2_gener_d1co_pt(pt0) <> qs2_gener_d1co_pt(pt1) Then Return False
        If qs2_gener_d1a_pi(pt0) <> qs2_gener_d1a_pi(pt1) Then Return False
        If qs2_gener_d1a_pt(pt0) <> qs2_gener_d1a_pt(pt1) Then Return False
        If qs2_gener_d1l_pi(pt0) <> qs2_gener_d1l_pi(pt1) Then Return False
        If qs2_gener_d1l_pt(pt0) <> qs2_gener_d1l_pt(pt1) Then Return False
        If qs2_gener_d1sa_pi(pt0) <> qs2_gener_d1sa_pi(pt1) Then Return False
        If qs2_gener_d1sa_pt(pt0) <> qs2_gener_d1sa_pt(pt1) Then Return False

        ' dp is read from RapportoZcDiametro, the same property name that kulha_dp takes from the
        ' Kulhavy data, but each is stored and compared separately.
        If qs2_gener_dp(pt0) <> qs2_gener_dp(pt1) Then Return False


        ' qs kulhavy
        If qs2_kulha_at(pt0) <> qs2_kulha_at(pt1) Then Return False
        If qs2_kulha_co(pt0) <> qs2_kulha_co(pt1) Then Return False

        ' The Kulhavy data fields df, pk, kk and dp are read from DeltaSuFi, Compattazione, KSuK0
        ' and RapportoZcDiametro.
        If qs2_kulha_df(pt0) <> qs2_kulha_df(pt1) Then Return False
        If qs2_kulha_pk(pt0) <> qs2_kulha_pk(pt1) Then Return False
        If qs2_kulha_kk(pt0) <> qs2_kulha_kk(pt1) Then Return False
        If qs2_kulha_dp(pt0) <> qs2_kulha_dp(pt1) Then Return False


        ' meyerhof
        If qs2_meyer_at(pt0) <> qs2_meyer_at(pt1) Then Return False
        ' Meyerhof, De Beer, Reese and the Reese O'Neill block carry only a flag and a
        ' coefficient, so two checks cover each of them.
        If qs2_meyer_co(pt0) <> qs2_meyer_co(pt1) Then Return False


        ' de beer
        If qs2_debee_at(pt0) <> qs2_debee_at(pt1) Then Return False
        If qs2_debee_co(pt0) <> qs2_debee_co(pt1) Then Return False

        ' reese
        If qs2_reese_at(pt0) <> qs2_reese_at(pt1) Then Return False
        If qs2_reese_co(pt0) <> qs2_reese_co(pt1) Then Return False


        ' reese oneill
        If qs2_reone_at(pt0) <> qs2_reone_at(pt1) Then Return False
        If qs2_reone_co(pt0) <> qs2_reone_co(pt1) Then Return False

        ' meard
        If qs2_meard_at(pt0) <> qs2_meard_at(pt1) Then Return False
        If qs2_meard_co(pt0) <> qs2_meard_co(pt1) Then Return False
        ' gc and zm come from GammaCls and ApprofondimentoMax of the Meardi data.
        If qs2_meard_gc(pt0) <> qs2_meard_gc(pt1) Then Return False
        If qs2_meard_zm(pt0) <> qs2_meard_zm(pt1) Then Return False

        ' qs alfa
        If qs2_malfa_at(pt0) <> qs2_malfa_at(pt1) Then Return False
        If qs2_malfa_co(pt0) <> qs2_malfa_co(pt1) Then Return False

        ' The alfa block holds two selectors, mi and mt, followed by the values for each of their
        ' options. Every option's value is compared no matter which option the selectors hold.
        If qs2_malfa_mi(pt0) <> qs2_malfa_mi(pt1) Then Return False
        If qs2_malfa_mt(pt0) <> qs2_malfa_mt(pt1) Then Return False
        If qs2_malfa_mi0a(pt0) <> qs2_malfa_mi0a(pt1) Then Return False
        If qs2_malfa_mt0a(pt0) <> qs2_malfa_mt0a(pt1) Then Return False
        If qs2_malfa_mt1a(pt0) <> qs2_malfa_mt1a(pt1) Then Return False
        If qs2_malfa_mt2p(pt0) <> qs2_malfa_mt2p(pt1) Then Return False
        If qs2_malfa_mi2a(pt0) <> qs2_malfa_mi2a(pt1) Then Return False
        If qs2_malfa_mt3a(pt0) <> qs2_malfa_mt3a(pt1) Then Return False
        ' From here on, the mi2a/mt3a pairs repeat the cp, co, a, l and sa suffixes used in the
        ' general method.
        If qs2_malfa_mi2acp(pt0) <> qs2_malfa_mi2acp(pt1) Then Return False
        If qs2_malfa_mt3acp(pt0) <> qs2_malfa_mt3acp(pt1) Then Return False
        If qs2_malfa_mi2aco(pt0) <> qs2_malfa_mi2aco(pt1) Then Return False
        If qs2_malfa_mt3aco(pt0) <> qs2_malfa_mt3aco(pt1) Then Return False
        If qs2_malfa_mi2aa(pt0) <> qs2_malfa_mi2aa(pt1) Then Return False
        If qs2_malfa_mt3aa(pt0) <> qs2_malfa_mt3aa(pt1) Then Return False
        If qs2_malfa_mi2al(pt0) <> qs2_malfa_mi2al(pt1) Then Return False
        If qs2_malfa_mt3al(pt0) <> qs2_malfa_mt3al(pt1) Then Return False
        If qs2_malfa_mi2asa(pt0) <> qs2_malfa_mi2asa(pt1) Then Return False
        If qs2_malfa_mt3asa(pt0) <> qs2_malfa_mt3asa(pt1) Then Return False

        ' qs beta
        If qs2_mbeta_at(pt0) <> qs2_mbeta_at(pt1) Then Return False
        If qs2_mbeta_co(pt0) <> qs2_mbeta_co(pt1) Then Return False
        ' mb is the beta selector, and mb0d and mb0k come from MetBeta0Delta and MetBeta0K.
        If qs2_mbeta_mb(pt0) <> qs2_mbeta_mb(pt1) Then Return False
        If qs2_mbeta_mb0d(pt0) <> qs2_mbeta_mb0d(pt1) Then Return False
        If qs2_mbeta_mb0k(pt0) <> qs2_mbeta_mb0k(pt1) Then Return False

        ' qs bustamante doix / viggiani
        If qs2_busdo_at(pt0) <> qs2_busdo_at(pt1) Then Return False
        If qs2_busdo_co(pt0) <> qs2_busdo_co(pt1) Then Return False
        ' cd, mqs, tin and the two bp_ coefficients come from CoeffCD, MetQs, Iniezione and the
        ' BassaPressione coefficients.
        If qs2_busdo_cd(pt0) <> qs2_busdo_cd(pt1) Then Return False
        If qs2_busdo_mqs(pt0) <> qs2_busdo_mqs(pt1) Then Return False
        If qs2_busdo_tin(pt0) <> qs2_busdo_tin(pt1) Then Return False
        If qs2_busdo_bp_cn(pt0) <> qs2_busdo_bp_cn(pt1) Then Return False
        If qs2_busdo_bp_cs(pt0) <> qs2_busdo_bp_cs(pt1) Then Return False

        ' qs 
        If qs2_asgit_at(pt0) <> qs2_asgit_at(pt1) Then Return False
        ' The block commented only "qs" is filled from the MetAgi properties. Its mzc and zc0
        ' share property names with the avvitato block but live in separate asgit storage.
        If qs2_asgit_co(pt0) <> qs2_asgit_co(pt1) Then Return False
        If qs2_asgit_mqs(pt0) <> qs2_asgit_mqs(pt1) Then Return False
        If qs2_asgit_ckn(pt0) <> qs2_asgit_ckn(pt1) Then Return False
        If qs2_asgit_qsc(pt0) <> qs2_asgit_qsc(pt1) Then Return False
        If qs2_asgit_mzc(pt0) <> qs2_asgit_mzc(pt1) Then Return False
        If qs2_asgit_zc0(pt0) <> qs2_asgit_zc0(pt1) Then Return False
        If qs2_asgit_lqn(pt0) <> qs2_asgit_lqn(pt1) Then Return False

        ' qs roccia
        If qs2_rocci_at(pt0) <> qs2_rocci_at(pt1) Then Return False
        If qs2_rocci_co(pt0) <> qs2_rocci_co(pt1) Then Return False

        ' rfq comes first, then two selector families, mfm and mrf, each followed by the values
        ' read from their numbered properties.
        If qs2_rocci_rfq(pt0) <> qs2_rocci_rfq(pt1) Then Return False
        If qs2_rocci_mfm(pt0) <> qs2_rocci_mfm(pt1) Then Return False
        If qs2_rocci_mfm1r(pt0) <> qs2_rocci_mfm1r(pt1) Then Return False
        If qs2_rocci_mfm1f(pt0) <> qs2_rocci_mfm1f(pt1) Then Return False
        If qs2_rocci_mrf(pt0) <> qs2_rocci_mrf(pt1) Then Return False
        If qs2_rocci_mrf1(pt0) <> qs2_rocci_mrf1(pt1) Then Return False
        If qs2_rocci_mrf2(pt0) <> qs2_rocci_mrf2(pt1) Then Return False

        ' qs avvitato
        If qs2_avvit_at(pt0) <> qs2_avvit_at(pt1) Then Return False
        If qs2_avvit_co(pt0) <> qs2_avvit_co(pt1) Then Return False
        If qs2_avvit_mqs(pt0) <> qs2_avvit_mqs(pt1) Then Return False
        ' The avvitato data pairs each selector with a "1"-suffixed assigned coefficient, covering
        ' kappa, delta and alfa for both the Asta and the Spirale.
        If qs2_avvit_mknca(pt0) <> qs2_avvit_mknca(pt1) Then Return False
        If qs2_avvit_mknca1(pt0) <> qs2_avvit_mknca1(pt1) Then Return False
        If qs2_avvit_mkncs(pt0) <> qs2_avvit_mkncs(pt1) Then Return False
        If qs2_avvit_mkncs1(pt0) <> qs2_avvit_mkncs1(pt1) Then Return False
        If qs2_avvit_mdnca(pt0) <> qs2_avvit_mdnca(pt1) Then Return False
        If qs2_avvit_mdnca1(pt0) <> qs2_avvit_mdnca1(pt1) Then Return False
        If qs2_avvit_mdncs(pt0) <> qs2_avvit_mdncs(pt1) Then Return False
        If qs2_avvit_mdncs1(pt0) <> qs2_avvit_mdncs1(pt1) Then Return False
        If qs2_avvit_macca(pt0) <> qs2_avvit_macca(pt1) Then Return False
        If qs2_avvit_macca1(pt0) <> qs2_avvit_macca1(pt1) Then Return False
        If qs2_avvit_maccs(pt0) <> qs2_avvit_maccs(pt1) Then Return False
        If qs2_avvit_maccs1(pt0) <> qs2_avvit_maccs1(pt1) Then Return False
        ' mzc and zc0 close the block and match MetZcSuD and MetZcSuD0Rapporto of the avvitato
        ' data.
        If qs2_avvit_mzc(pt0) <> qs2_avvit_mzc(pt1) Then Return False
        If qs2_avvit_zc0(pt0) <> qs2_avvit_zc0(pt1) Then Return False

        ' Reached only after every field above matched, which are the fields qs3_leggi_insmetodi
        ' writes plus the description.
        Return True

    End Function

    ' leggi metodi
    Friend Sub qs3_leggi_insmetodi(ByVal ind As Integer, ByVal mqs As OmniaIS.GeoPaloInsMetQs)

        ' metodo assegnato
        qs2_asseg_at(ind) = mqs.MetAssegnatoAttivo
        ' Overwrites slot ind in every qs2_ field listed below but never writes qs2_desc, so the
        ' record keeps its description. If mqs is Nothing, the first assignment throws before
        ' anything changes. A Nothing data object such as MetAssegnatoDati throws only at its
        ' first use, after earlier fields of the slot have already been replaced.
        qs2_asseg_co(ind) = mqs.MetAssegnatoCoef

        ' Each method's own data is read through its ...Dati property, and each block uses only
        ' its own Dati object.
        qs2_asseg_fsc(ind) = mqs.MetAssegnatoDati.AttritoCompLim
        qs2_asseg_fst(ind) = mqs.MetAssegnatoDati.AttritoTrazLim

        qs2_asseg_sdc(ind) = mqs.MetAssegnatoDati.RapportoSDCompLim
        qs2_asseg_sdt(ind) = mqs.MetAssegnatoDati.RapportoSDTrazLim


        ' metodo generale
        qs2_gener_at(ind) = mqs.MetGeneraleAttivo
        qs2_gener_co(ind) = mqs.MetGeneraleCoef

        ' The selector properties MetCoefficienteSpinta and MetAttritoPaloTerreno are copied
        ' alongside the direct values and all per-variant pairs, so every alternative is stored
        ' whatever the selector holds.
        qs2_gener_mk(ind) = mqs.MetGeneraleDati.MetCoefficienteSpinta
        qs2_gener_k(ind) = mqs.MetGeneraleDati.CoefficienteSpinta

        ' _pi always takes the ...Inf property and _pt the ...Tri one. The comparison relies on
        ' this same pairing.
        qs2_gener_k1_pi(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0Inf
        qs2_gener_k1_pt(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0Tri

        ' The suffixes cp, co, a, l and sa map to ClsPre, ClsOp, Acc, Leg and SpiAcc. The d1 pairs
        ' below reuse the same mapping.
        qs2_gener_k1cp_pi(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0ClsPreInf
        qs2_gener_k1cp_pt(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0ClsPreTri
        qs2_gener_k1co_pi(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0ClsOpInf
        qs2_gener_k1co_pt(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0ClsOpTri
        qs2_gener_k1a_pi(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0AccInf
        qs2_gener_k1a_pt(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0AccTri
        qs2_gener_k1l_pi(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0LegInf
        qs2_gener_k1l_pt(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0LegTri
        qs2_gener_k1sa_pi(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0SpiAccInf
        qs2_gener_k1sa_pt(ind) = mqs.MetGeneraleDati.CoefficienteSpintaSuK0SpiAccTri

        qs2_gener_md(ind) = mqs.MetGeneraleDati.MetAttritoPaloTerreno
        qs2_gener_d(ind) = mqs.MetGeneraleDati.AttritoPaloTerreno

        qs2_gener_d1_pi(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiInf
        qs2_gener_d1_pt(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiTri

        qs2_gener_d1cp_pi(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiClsPreInf
        qs2_gener_d1cp_pt(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiClsPreTri
        qs2_gener_d1co_pi(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiClsOpInf
        qs2_gener_d1co_pt(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiClsOpTri
        qs2_gener_d1a_pi(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiAccInf
        qs2_gener_d1a_pt(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiAccTri
        qs2_gener_d1l_pi(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiLegInf
        qs2_gener_d1l_pt(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiLegTri
        qs2_gener_d1sa_pi(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiSpiAccInf
        qs2_gener_d1sa_pt(ind) = mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiSpiAccTri

        ' dp takes RapportoZcDiametro from the general data, separately from the Kulhavy field of
        ' the same property name.
        qs2_gener_dp(ind) = mqs.MetGeneraleDati.RapportoZcDiametro

        ' qs kulhavy
        qs2_kulha_at(ind) = mqs.MetKulhavyAttivo
        qs2_kulha_co(ind) = mqs.MetKulhavyCoef

        ' df, pk, kk and dp are copied straight from the Kulhavy data with no conversion.
        qs2_kulha_df(ind) = mqs.MetKulhavyDati.DeltaSuFi
        qs2_kulha_pk(ind) = mqs.MetKulhavyDati.Compattazione
        qs2_kulha_kk(ind) = mqs.MetKulhavyDati.KSuK0
        qs2_kulha_dp(ind) = mqs.MetKulhavyDati.RapportoZcDiametro

        ' meyerhof
        qs2_meyer_at(ind) = mqs.MetMeyerhofAttivo
        qs2_meyer_co(ind) = mqs.MetMeyerhofCoef

        ' de beer
        qs2_debee_at(ind) = mqs.MetDeBeerAttivo
        qs2_debee_co(ind) = mqs.MetDeBeerCoef


        ' reese
        qs2_reese_at(ind) = mqs.MetReeseAttivo
        qs2_reese_co(ind) = mqs.MetReeseCoef

        ' reese oneill
        qs2_reone_at(ind) = mqs.MetReeseONeillAttivo
        qs2_reone_co(ind) = mqs.MetReeseONeillCoef

        ' meardi
        qs2_meard_at(ind) = mqs.MetMeardiAttivo
        qs2_meard_co(ind) = mqs.MetMeardiCoef
        ' Meardi is the only two-field block to carry extra data: GammaCls and ApprofondimentoMax.
        qs2_meard_gc(ind) = mqs.MetMeardiDati.GammaCls
        qs2_meard_zm(ind) = mqs.MetMeardiDati.ApprofondimentoMax


        ' qs alfa
        qs2_malfa_at(ind) = mqs.MetAlfaAttivo
        qs2_malfa_co(ind) = mqs.MetAlfaCoef

        ' MetInfisso and MetTrivellato are the two alfa selectors. The numbered properties after
        ' them are stored whether or not the selector chooses them.
        qs2_malfa_mi(ind) = mqs.MetAlfaDati.MetInfisso
        qs2_malfa_mt(ind) = mqs.MetAlfaDati.MetTrivellato
        qs2_malfa_mi0a(ind) = mqs.MetAlfaDati.MetInf0Alfa
        qs2_malfa_mt0a(ind) = mqs.MetAlfaDati.MetTri0Alfa
        qs2_malfa_mt1a(ind) = mqs.MetAlfaDati.MetTri1Coef
        qs2_malfa_mt2p(ind) = mqs.MetAlfaDati.MetTri2PressAtm
        qs2_malfa_mi2a(ind) = mqs.MetAlfaDati.MetInf2Alfa
        qs2_malfa_mt3a(ind) = mqs.MetAlfaDati.MetTri3Alfa
        qs2_malfa_mi2acp(ind) = mqs.MetAlfaDati.MetInf2AlfaClsPre
        qs2_malfa_mt3acp(ind) = mqs.MetAlfaDati.MetTri3AlfaClsPre
        qs2_malfa_mi2aco(ind) = mqs.MetAlfaDati.MetInf2AlfaClsOp
        qs2_malfa_mt3aco(ind) = mqs.MetAlfaDati.MetTri3AlfaClsOp
        qs2_malfa_mi2aa(ind) = mqs.MetAlfaDati.MetInf2AlfaAcc
        qs2_malfa_mt3aa(ind) = mqs.MetAlfaDati.MetTri3AlfaAcc
        qs2_malfa_mi2al(ind) = mqs.MetAlfaDati.MetInf2AlfaLeg
        qs2_malfa_mt3al(ind) = mqs.MetAlfaDati.MetTri3AlfaLeg
        qs2_malfa_mi2asa(ind) = mqs.MetAlfaDati.MetInf2AlfaSpiAcc
        qs2_malfa_mt3asa(ind) = mqs.MetAlfaDati.MetTri3AlfaSpiAcc

        ' qs beta
        qs2_mbeta_at(ind) = mqs.MetBetaAttivo
        qs2_mbeta_co(ind) = mqs.MetBetaCoef

        ' MetBeta is the selector, and MetBeta0Delta and MetBeta0K are stored next to it.
        qs2_mbeta_mb(ind) = mqs.MetBetaDati.MetBeta
        qs2_mbeta_mb0d(ind) = mqs.MetBetaDati.MetBeta0Delta
        qs2_mbeta_mb0k(ind) = mqs.MetBetaDati.MetBeta0K

        ' qs bustamante doix / viggiani
        qs2_busdo_at(ind) = mqs.MetBustamanteDoixAttivo
        qs2_busdo_co(ind) = mqs.MetBustamanteDoixCoef

        ' CoeffCD, MetQs, Iniezione and the two BassaPressione coefficients make up the Bustamante
        ' Doix data.
        qs2_busdo_cd(ind) = mqs.MetBustamanteDoixDati.CoeffCD
        qs2_busdo_mqs(ind) = mqs.MetBustamanteDoixDati.MetQs
        qs2_busdo_tin(ind) = mqs.MetBustamanteDoixDati.Iniezione
        qs2_busdo_bp_cn(ind) = mqs.MetBustamanteDoixDati.BassaPressioneCoeffNspt
        qs2_busdo_bp_cs(ind) = mqs.MetBustamanteDoixDati.BassaPressioneCoeffSu

        ' qs 
        qs2_asgit_at(ind) = mqs.MetAgiAttivo
        qs2_asgit_co(ind) = mqs.MetAgiCoef

        ' The Agi data goes into the asgit fields, the storage behind the block commented "qs".
        qs2_asgit_mqs(ind) = mqs.MetAgiDati.MetQs
        qs2_asgit_ckn(ind) = mqs.MetAgiDati.CoeffKNonCoesivo
        qs2_asgit_qsc(ind) = mqs.MetAgiDati.MetQsCoesivo
        qs2_asgit_mzc(ind) = mqs.MetAgiDati.MetZcSuD
        qs2_asgit_zc0(ind) = mqs.MetAgiDati.MetZcSuD0Rapporto
        qs2_asgit_lqn(ind) = mqs.MetAgiDati.LimitaQsNonDrenato

        ' qs roccia
        qs2_rocci_at(ind) = mqs.MetRocciaAttivo
        qs2_rocci_co(ind) = mqs.MetRocciaCoef

        ' RapportoFsQu is stored first, then the MetFsMalta and MetFsRocFra selectors, each
        ' followed by its numbered values.
        qs2_rocci_rfq(ind) = mqs.MetRocciaDati.RapportoFsQu
        qs2_rocci_mfm(ind) = mqs.MetRocciaDati.MetFsMalta
        qs2_rocci_mfm1r(ind) = mqs.MetRocciaDati.MetFsMalta1Rapporto
        qs2_rocci_mfm1f(ind) = mqs.MetRocciaDati.MetFsMalta1ClsFcd
        qs2_rocci_mrf(ind) = mqs.MetRocciaDati.MetFsRocFra
        qs2_rocci_mrf1(ind) = mqs.MetRocciaDati.MetFsRocFra1Fs
        qs2_rocci_mrf2(ind) = mqs.MetRocciaDati.MetFsRocFra2Coef

        ' qs avvitato
        qs2_avvit_at(ind) = mqs.MetAvvitatoAttivo
        qs2_avvit_co(ind) = mqs.MetAvvitatoCoef

        qs2_avvit_mqs(ind) = mqs.MetAvvitatoDati.MetQs
        ' For the Asta and the Spirale, each selector (MetKappa, MetDelta, MetAlfa) is followed by
        ' its CoefAssegnato value in the matching "1" field.
        qs2_avvit_mknca(ind) = mqs.MetAvvitatoDati.MetKappaAsta
        qs2_avvit_mknca1(ind) = mqs.MetAvvitatoDati.CoefKappaAssegnatoAsta
        qs2_avvit_mkncs(ind) = mqs.MetAvvitatoDati.MetKappaSpirale
        qs2_avvit_mkncs1(ind) = mqs.MetAvvitatoDati.CoefKappaAssegnatoSpirale
        qs2_avvit_mdnca(ind) = mqs.MetAvvitatoDati.MetDeltaAsta
        qs2_avvit_mdnca1(ind) = mqs.MetAvvitatoDati.CoefDeltaAssegnatoAsta
        qs2_avvit_mdncs(ind) = mqs.MetAvvitatoDati.MetDeltaSpirale
        qs2_avvit_mdncs1(ind) = mqs.MetAvvitatoDati.CoefDeltaAssegnatoSpirale
        qs2_avvit_macca(ind) = mqs.MetAvvitatoDati.MetAlfaAsta
        qs2_avvit_macca1(ind) = mqs.MetAvvitatoDati.CoefAlfaAssegnatoAsta
        qs2_avvit_maccs(ind) = mqs.MetAvvitatoDati.MetAlfaSpirale
        qs2_avvit_maccs1(ind) = mqs.MetAvvitatoDati.CoefAlfaAssegnatoSpirale
        ' MetZcSuD and MetZcSuD0Rapporto here are read from the avvitato data, not from the Agi
        ' data that fills the asgit fields of the same name.
        qs2_avvit_mzc(ind) = mqs.MetAvvitatoDati.MetZcSuD
        qs2_avvit_zc0(ind) = mqs.MetAvvitatoDati.MetZcSuD0Rapporto


    End Sub

End Class
