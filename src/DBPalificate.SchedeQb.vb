' Manages a numbered list of method sheets ("schede"), each stored as one index across many
' parallel qb2_ arrays, with qb2_nro as the count of sheets in use. qb3_predef_scheda sets
' defaults, and the add, insert and delete routines keep the list contiguous by moving whole
' sheets with qb3_copia_scheda before changing qb2_nro. qb3_leggi_insmetodi and
' qb3_scrivi_insmetodi move one sheet's values in and out of an OmniaIS.GeoPaloInsMetQb object,
' and qb3_uguale_scheda_ compares two sheets. The qs3_ functions build display labels from the
' separate qs2_ arrays. A new per-sheet field must be added to the default, copy, compare, read
' and write routines.
Imports geo = OmniaIS.Geo

Partial Friend Class DBPalificate

    'input

    Friend Sub qb3_predef_scheda(ByVal ind As Integer, ByVal tpre As Integer)

        'input
        qb2_desc(ind) = String.Empty
        ' Every method group starts inactive with a coefficient of 1, so a sheet has no active
        ' group until the Select below turns one on. The numeric defaults are the starting values
        ' a user sees for each group's options when that group is enabled.
        qb2_asseg_at(ind) = False
        qb2_asseg_co(ind) = 1
        qb2_asseg_pll(ind) = 1
        qb2_asseg_sdi(ind) = 0.1
        qb2_asseg_sdt(ind) = 0.3
        qb2_asseg_sde(ind) = 0.3
        qb2_asseg_sdm(ind) = 0.1
        qb2_vesic_at(ind) = False
        qb2_vesic_co(ind) = 1
        qb2_vesic_mdp(ind) = OmniaIS.GeoPaloMetQbVesic.MetodoZcSuD.ZcSuD00375
        qb2_vesic_dp0(ind) = 10
        qb2_vesic_dp1(ind) = 0.5
        qb2_vesic_mfp(ind) = OmniaIS.GeoPaloMetQbVesic.MetodoFi.Schmertmann
        qb2_vesic_fp0(ind) = 30
        qb2_vesic_fp1(ind) = 0.5
        qb2_prspt_at(ind) = False
        qb2_prspt_co(ind) = 1
        qb2_prspt_ts(ind) = OmniaIS.GeoPaloMetQbProvaSPT.TipologiaTerreno.Varia
        qb2_prcpt_at(ind) = False
        qb2_prcpt_co(ind) = 1
        qb2_prcpt_ts(ind) = OmniaIS.GeoPaloMetQbProvaCPT.TipologiaTerreno.SoloCoesivo
        qb2_prcpt_nd(ind) = 10
        qb2_jalan_at(ind) = False
        qb2_jalan_co(ind) = 1
        qb2_reone_at(ind) = False
        qb2_reone_co(ind) = 1
        qb2_berez_at(ind) = False
        qb2_berez_co(ind) = 1
        qb2_coesi_at(ind) = False
        qb2_coesi_co(ind) = 1
        qb2_coesi_tnc(ind) = OmniaIS.GeoPaloMetQbCoesivo.MetodoNc.Nc05
        qb2_coesi_nc0(ind) = 9
        qb2_coesi_urc(ind) = True
        qb2_asgit_at(ind) = False
        qb2_asgit_co(ind) = 1
        qb2_asgit_mqb(ind) = OmniaIS.GeoPaloMetQbAgi.MetodoQb.Newton
        qb2_asgit_nqn(ind) = OmniaIS.GeoPaloMetQbAgi.MetodoNqNon.Meyerhof
        qb2_asgit_nqcor(ind) = True
        qb2_asgit_nq0(ind) = 35
        qb2_asgit_ncc(ind) = OmniaIS.GeoPaloMetQbAgi.MetodoNcCoe.Prandt
        qb2_asgit_nc0(ind) = 9
        qb2_asgit_mzc(ind) = OmniaIS.GeoPaloMetQbAgi.MetodoZcSuD.ZcSuD00375
        qb2_asgit_zc0(ind) = 12
        qb2_rocci_at(ind) = False
        qb2_rocci_co(ind) = 1
        qb2_rocci_mpq(ind) = OmniaIS.GeoPaloMetQbRoccia.MetodoPlQu.PressMedia
        qb2_rocci_mpq0(ind) = 0.3
        qb2_rocci_mpq1(ind) = 0.5
        qb2_avvit_at(ind) = False
        qb2_avvit_co(ind) = 1
        qb2_avvit_mqb(ind) = OmniaIS.GeoPaloMetQbAvvitato.MetodoQb.Newton
        qb2_avvit_ncqcm(ind) = 150
        qb2_avvit_conc0(ind) = 9

        ' The tpre argument turns on at most one group and sets a matching description. For
        ' example, tpre = 2 leaves everything above unchanged except qb2_rocci_at = True and the
        ' description "Scheda per pali in roccia.". Zero, negative or unlisted values, including
        ' the 0 that the add and insert routines pass, leave every group off with "Portata
        ' disattiva.".
        Select Case tpre
            Case 1
                qb2_asgit_at(ind) = True
                qb2_desc(ind) = "Scheda per terreni non coesivi e coesivi."
            Case 2
                qb2_rocci_at(ind) = True
                qb2_desc(ind) = "Scheda per pali in roccia."
            Case 3
                qb2_avvit_at(ind) = True
                qb2_desc(ind) = "Scheda per pali a vite in terreni coesivi e non coesivi."
            Case Else
                qb2_desc(ind) = "Portata disattiva."
        End Select

    End Sub
    ''' <summary>
    ''' Appends a default sheet with no active group at index qb2_nro, which is the first free slot.
    ''' The arrays must already have room for that index. The count is raised only after the slot is
    ''' filled.
    ''' </summary>
    Friend Sub qb3_aggiungi_scheda()
        qb3_predef_scheda(qb2_nro, 0)
        qb2_nro += 1
    End Sub
    ''' <summary>
    ''' Opens a gap at ind and fills it with a default sheet with no active group. Valid values of
    ''' ind run from 0 to qb2_nro, and the arrays need a free slot at index qb2_nro.
    ''' </summary>
    Friend Sub qb3_inserisci_scheda(ByVal ind As Integer)
        ' The loop walks downward so that each sheet is moved up before the sheet below overwrites
        ' it. With qb2_nro = 3 and ind = 1 it copies 2 to 3 and then 1 to 2. Sheet 1 is then reset
        ' and the count becomes 4. When ind = qb2_nro the loop does nothing, and the call works
        ' the same as qb3_aggiungi_scheda.
        For I As Integer = qb2_nro - 1 To ind Step -1
            qb3_copia_scheda(I, I + 1)
        Next
        qb3_predef_scheda(ind, 0)
        qb2_nro += 1
    End Sub
    ''' <summary>
    ''' Removes sheet psch by moving every later sheet down by one. It then resets the last slot,
    ''' which is now a duplicate, and lowers the count.
    ''' </summary>
    Friend Sub qb3_elimina_scheda(ByVal psch As Integer)
        ' The loop walks upward so that each slot is overwritten only after its old content has
        ' moved down. With qb2_nro = 4 and psch = 1 it copies 2 to 1 and then 3 to 2, resets slot
        ' 3, and the count becomes 3. With a single sheet the loop does nothing, and only slot 0
        ' is reset.
        For I As Integer = psch To qb2_nro - 2 Step 1
            qb3_copia_scheda(I + 1, I)
        Next
        ' Index qb2_nro - 1 is the last used slot. After the shift it holds the same values as the
        ' slot before it, so it is reset before the count drops.
        qb3_azzera_scheda(qb2_nro - 1)
        qb2_nro -= 1
    End Sub
    ''' <summary>
    ''' Resets each used slot from 0 to qb2_nro - 1 and then sets the count to zero. Slots at or
    ''' above qb2_nro are left as they are.
    ''' </summary>
    Friend Sub qb3_svuota_schede()
        For I As Integer = 0 To qb2_nro - 1 Step 1
            qb3_azzera_scheda(I)
        Next
        qb2_nro = 0
    End Sub
    ''' <summary>
    ''' Copies every per-sheet field, description included, from index punori to index pundest and
    ''' leaves the source unchanged. The insert and delete shifts depend on this list matching the
    ''' full set of qb2_ fields. A field left out here would stay behind when sheets are moved.
    ''' </summary>
    Friend Sub qb3_copia_scheda(ByVal punori As Integer, ByVal pundest As Integer)

        ' The description is copied along with the method data, so a moved sheet keeps its label.
        qb2_desc(pundest) = qb2_desc(punori)
        qb2_asseg_at(pundest) = qb2_asseg_at(punori)
        qb2_asseg_co(pundest) = qb2_asseg_co(punori)
        qb2_asseg_pll(pundest) = qb2_asseg_pll(punori)
        qb2_asseg_sdi(pundest) = qb2_asseg_sdi(punori)
        qb2_asseg_sdt(pundest) = qb2_asseg_sdt(punori)
        qb2_asseg_sde(pundest) = qb2_asseg_sde(punori)
        qb2_asseg_sdm(pundest) = qb2_asseg_sdm(punori)
        qb2_vesic_at(pundest) = qb2_vesic_at(punori)
        qb2_vesic_co(pundest) = qb2_vesic_co(punori)
        qb2_vesic_mdp(pundest) = qb2_vesic_mdp(punori)
        qb2_vesic_dp0(pundest) = qb2_vesic_dp0(punori)
        qb2_vesic_dp1(pundest) = qb2_vesic_dp1(punori)
        qb2_vesic_mfp(pundest) = qb2_vesic_mfp(punori)
        qb2_vesic_fp0(pundest) = qb2_vesic_fp0(punori)
        qb2_vesic_fp1(pundest) = qb2_vesic_fp1(punori)
        qb2_prspt_at(pundest) = qb2_prspt_at(punori)
        qb2_prspt_co(pundest) = qb2_prspt_co(punori)
        qb2_prspt_ts(pundest) = qb2_prspt_ts(punori)
        qb2_prcpt_at(pundest) = qb2_prcpt_at(punori)
        qb2_prcpt_co(pundest) = qb2_prcpt_co(punori)
        qb2_prcpt_ts(pundest) = qb2_prcpt_ts(punori)
        qb2_prcpt_nd(pundest) = qb2_prcpt_nd(punori)
        qb2_jalan_at(pundest) = qb2_jalan_at(punori)
        qb2_jalan_co(pundest) = qb2_jalan_co(punori)
        qb2_reone_at(pundest) = qb2_reone_at(punori)
        qb2_reone_co(pundest) = qb2_reone_co(punori)
        qb2_berez_at(pundest) = qb2_berez_at(punori)
        qb2_berez_co(pundest) = qb2_berez_co(punori)
        qb2_coesi_at(pundest) = qb2_coesi_at(punori)
        qb2_coesi_co(pundest) = qb2_coesi_co(punori)
        qb2_coesi_tnc(pundest) = qb2_coesi_tnc(punori)
        qb2_coesi_nc0(pundest) = qb2_coesi_nc0(punori)
        qb2_coesi_urc(pundest) = qb2_coesi_urc(punori)
        qb2_asgit_at(pundest) = qb2_asgit_at(punori)
        qb2_asgit_co(pundest) = qb2_asgit_co(punori)
        qb2_asgit_mqb(pundest) = qb2_asgit_mqb(punori)
        qb2_asgit_nqn(pundest) = qb2_asgit_nqn(punori)
        qb2_asgit_nqcor(pundest) = qb2_asgit_nqcor(punori)
        qb2_asgit_nq0(pundest) = qb2_asgit_nq0(punori)
        qb2_asgit_ncc(pundest) = qb2_asgit_ncc(punori)
        qb2_asgit_nc0(pundest) = qb2_asgit_nc0(punori)
        qb2_asgit_mzc(pundest) = qb2_asgit_mzc(punori)
        qb2_asgit_zc0(pundest) = qb2_asgit_zc0(punori)
        qb2_rocci_at(pundest) = qb2_rocci_at(punori)
        qb2_rocci_co(pundest) = qb2_rocci_co(punori)
        qb2_rocci_mpq(pundest) = qb2_rocci_mpq(punori)
        qb2_rocci_mpq0(pundest) = qb2_rocci_mpq0(punori)
        qb2_rocci_mpq1(pundest) = qb2_rocci_mpq1(punori)
        qb2_avvit_at(pundest) = qb2_avvit_at(punori)
        qb2_avvit_co(pundest) = qb2_avvit_co(punori)
        qb2_avvit_mqb(pundest) = qb2_avvit_mqb(punori)
        qb2_avvit_ncqcm(pundest) = qb2_avvit_ncqcm(punori)
        qb2_avvit_conc0(pundest) = qb2_avvit_conc0(punori)

    End Sub
    ''' <summary>
    ''' Returns True only when the two sheets agree on every field that qb3_copia_scheda copies, the
    ''' description included. It stops at the first difference. Numeric fields are compared with
    ''' exact equality, so 0.3 and a computed 0.30000000000000004 count as different.
    ''' </summary>
    Friend Function qb3_uguale_scheda_(ByVal pt0 As Integer, ByVal pt1 As Integer) As Boolean

        'input
        If qb2_desc(pt0) <> qb2_desc(pt1) Then Return False
        ' The fields are checked in the same group order used by the copy routine, which makes it
        ' easier to keep the two lists in step.
        If qb2_asseg_at(pt0) <> qb2_asseg_at(pt1) Then Return False
        If qb2_asseg_co(pt0) <> qb2_asseg_co(pt1) Then Return False
        If qb2_asseg_pll(pt0) <> qb2_asseg_pll(pt1) Then Return False
        If qb2_asseg_sdi(pt0) <> qb2_asseg_sdi(pt1) Then Return False
        If qb2_asseg_sdt(pt0) <> qb2_asseg_sdt(pt1) Then Return False
        If qb2_asseg_sde(pt0) <> qb2_asseg_sde(pt1) Then Return False
        If qb2_asseg_sdm(pt0) <> qb2_asseg_sdm(pt1) Then Return False
        If qb2_vesic_at(pt0) <> qb2_vesic_at(pt1) Then Return False
        If qb2_vesic_co(pt0) <> qb2_vesic_co(pt1) Then Return False
        If qb2_vesic_mdp(pt0) <> qb2_vesic_mdp(pt1) Then Return False
        If qb2_vesic_dp0(pt0) <> qb2_vesic_dp0(pt1) Then Return False
        If qb2_vesic_dp1(pt0) <> qb2_vesic_dp1(pt1) Then Return False
        If qb2_vesic_mfp(pt0) <> qb2_vesic_mfp(pt1) Then Return False
        If qb2_vesic_fp0(pt0) <> qb2_vesic_fp0(pt1) Then Return False
        If qb2_vesic_fp1(pt0) <> qb2_vesic_fp1(pt1) Then Return False
        If qb2_prspt_at(pt0) <> qb2_prspt_at(pt1) Then Return False
        If qb2_prspt_co(pt0) <> qb2_prspt_co(pt1) Then Return False
        If qb2_prspt_ts(pt0) <> qb2_prspt_ts(pt1) Then Return False
        If qb2_prcpt_at(pt0) <> qb2_prcpt_at(pt1) Then Return False
        If qb2_prcpt_co(pt0) <> qb2_prcpt_co(pt1) Then Return False
        If qb2_prcpt_ts(pt0) <> qb2_prcpt_ts(pt1) Then Return False
        If qb2_prcpt_nd(pt0) <> qb2_prcpt_nd(pt1) Then Return False
        If qb2_jalan_at(pt0) <> qb2_jalan_at(pt1) Then Return False
        If qb2_jalan_co(pt0) <> qb2_jalan_co(pt1) Then Return False
        If qb2_reone_at(pt0) <> qb2_reone_at(pt1) Then Return False
        If qb2_reone_co(pt0) <> qb2_reone_co(pt1) Then Return False
        If qb2_berez_at(pt0) <> qb2_berez_at(pt1) Then Return False
        If qb2_berez_co(pt0) <> qb2_berez_co(pt1) Then Return False
        If qb2_coesi_at(pt0) <> qb2_coesi_at(pt1) Then Return False
        If qb2_coesi_co(pt0) <> qb2_coesi_co(pt1) Then Return False
        If qb2_coesi_tnc(pt0) <> qb2_coesi_tnc(pt1) Then Return False
        If qb2_coesi_nc0(pt0) <> qb2_coesi_nc0(pt1) Then Return False
        If qb2_coesi_urc(pt0) <> qb2_coesi_urc(pt1) Then Return False
        If qb2_asgit_at(pt0) <> qb2_asgit_at(pt1) Then Return False
        If qb2_asgit_co(pt0) <> qb2_asgit_co(pt1) Then Return False
        If qb2_asgit_mqb(pt0) <> qb2_asgit_mqb(pt1) Then Return False
        If qb2_asgit_nqn(pt0) <> qb2_asgit_nqn(pt1) Then Return False
        If qb2_asgit_nqcor(pt0) <> qb2_asgit_nqcor(pt1) Then Return False
        If qb2_asgit_nq0(pt0) <> qb2_asgit_nq0(pt1) Then Return False
        If qb2_asgit_ncc(pt0) <> qb2_asgit_ncc(pt1) Then Return False
        If qb2_asgit_nc0(pt0) <> qb2_asgit_nc0(pt1) Then Return False
        If qb2_asgit_mzc(pt0) <> qb2_asgit_mzc(pt1) Then Return False
        If qb2_asgit_zc0(pt0) <> qb2_asgit_zc0(pt1) Then Return False
        If qb2_rocci_at(pt0) <> qb2_rocci_at(pt1) Then Return False
        If qb2_rocci_co(pt0) <> qb2_rocci_co(pt1) Then Return False
        If qb2_rocci_mpq(pt0) <> qb2_rocci_mpq(pt1) Then Return False
        If qb2_rocci_mpq0(pt0) <> qb2_rocci_mpq0(pt1) Then Return False
        If qb2_rocci_mpq1(pt0) <> qb2_rocci_mpq1(pt1) Then Return False
        If qb2_avvit_at(pt0) <> qb2_avvit_at(pt1) Then Return False
        If qb2_avvit_co(pt0) <> qb2_avvit_co(pt1) Then Return False
        If qb2_avvit_mqb(pt0) <> qb2_avvit_mqb(pt1) Then Return False
        If qb2_avvit_ncqcm(pt0) <> qb2_avvit_ncqcm(pt1) Then Return False
        If qb2_avvit_conc0(pt0) <> qb2_avvit_conc0(pt1) Then Return False
        Return True

    End Function

    ''' <summary>
    ''' Loads one sheet at index ind from a method-settings object, field by field. The object mqb
    ''' must not be Nothing, because its members and their Dati sub-objects are read directly.
    ''' </summary>
    Friend Sub qb3_leggi_insmetodi(ByVal ind As Integer, ByVal mqb As OmniaIS.GeoPaloInsMetQb)

        'input
        qb2_asseg_at(ind) = mqb.MetAssegnatoAttivo
        ' The description is not part of the object, so qb2_desc(ind) keeps whatever value it had
        ' before. Each Attivo/Coef pair here matches a qb2_*_at / qb2_*_co pair.
        qb2_asseg_co(ind) = mqb.MetAssegnatoCoef
        qb2_asseg_pll(ind) = mqb.MetAssegnatoDati.CapPortanteLim
        qb2_asseg_sdi(ind) = mqb.MetAssegnatoDati.RapportoSDLimInf
        qb2_asseg_sdt(ind) = mqb.MetAssegnatoDati.RapportoSDLimTri
        qb2_asseg_sde(ind) = mqb.MetAssegnatoDati.RapportoSDLimEli
        qb2_asseg_sdm(ind) = mqb.MetAssegnatoDati.RapportoSDLimMic
        qb2_vesic_at(ind) = mqb.MetVesicAttivo
        qb2_vesic_co(ind) = mqb.MetVesicCoef
        qb2_vesic_mdp(ind) = mqb.MetVesicDati.MetZcSuD
        qb2_vesic_dp0(ind) = mqb.MetVesicDati.MetZcSuD0Rapporto
        qb2_vesic_dp1(ind) = mqb.MetVesicDati.MetZcSuD1Coef
        qb2_vesic_mfp(ind) = mqb.MetVesicDati.MetFi
        qb2_vesic_fp0(ind) = mqb.MetVesicDati.MetFi0Fi
        qb2_vesic_fp1(ind) = mqb.MetVesicDati.MetFi1Coef
        qb2_prspt_at(ind) = mqb.MetProvaSPTAttivo
        qb2_prspt_co(ind) = mqb.MetProvaSPTCoef
        qb2_prspt_ts(ind) = mqb.MetProvaSPTDati.TipoTerreno
        qb2_prcpt_at(ind) = mqb.MetProvaCPTAttivo
        qb2_prcpt_co(ind) = mqb.MetProvaCPTCoef
        qb2_prcpt_ts(ind) = mqb.MetProvaCPTDati.TipoTerreno
        qb2_prcpt_nd(ind) = mqb.MetProvaCPTDati.NumeroDiametri
        qb2_jalan_at(ind) = mqb.MetJamLanAttivo
        qb2_jalan_co(ind) = mqb.MetJamLanCoef
        qb2_reone_at(ind) = mqb.MetReeseONeillAttivo
        qb2_reone_co(ind) = mqb.MetReeseONeillCoef
        qb2_berez_at(ind) = mqb.MetBerezantzevAttivo
        qb2_berez_co(ind) = mqb.MetBerezantzevCoef
        qb2_coesi_at(ind) = mqb.MetCoesivoAttivo
        qb2_coesi_co(ind) = mqb.MetCoesivoCoef
        qb2_coesi_tnc(ind) = mqb.MetCoesivoDati.MetNc
        qb2_coesi_nc0(ind) = mqb.MetCoesivoDati.MetNc0Coeff
        qb2_coesi_urc(ind) = mqb.MetCoesivoDati.UsaRc
        qb2_asgit_at(ind) = mqb.MetAgiAttivo
        qb2_asgit_co(ind) = mqb.MetAgiCoef
        qb2_asgit_mqb(ind) = mqb.MetAgiDati.MetQb
        qb2_asgit_nqn(ind) = mqb.MetAgiDati.MetNqNonCoesivo
        qb2_asgit_nqcor(ind) = mqb.MetAgiDati.MetNqCorreggiFi
        qb2_asgit_nq0(ind) = mqb.MetAgiDati.MetNqNonCoesivo0Nq
        qb2_asgit_ncc(ind) = mqb.MetAgiDati.MetNcCoesivo
        qb2_asgit_nc0(ind) = mqb.MetAgiDati.MetNcCoesivo0Nc
        qb2_asgit_mzc(ind) = mqb.MetAgiDati.MetZcSuD
        qb2_asgit_zc0(ind) = mqb.MetAgiDati.MetZcSuD0Rapporto
        qb2_rocci_at(ind) = mqb.MetRocciaAttivo
        qb2_rocci_co(ind) = mqb.MetRocciaCoef
        qb2_rocci_mpq(ind) = mqb.MetRocciaDati.MetPlQu
        qb2_rocci_mpq0(ind) = mqb.MetRocciaDati.MetPlQu0Rapporto
        qb2_rocci_mpq1(ind) = mqb.MetRocciaDati.MetPlQu1Coef
        qb2_avvit_at(ind) = mqb.MetAvvitatoAttivo
        qb2_avvit_co(ind) = mqb.MetAvvitatoCoef
        qb2_avvit_mqb(ind) = mqb.MetAvvitatoDati.MetQb
        qb2_avvit_ncqcm(ind) = mqb.MetAvvitatoDati.QcMaxNonCoe
        qb2_avvit_conc0(ind) = mqb.MetAvvitatoDati.NcCoe

    End Sub

    ''' <summary>
    ''' Writes sheet ind back into mqb, which is the reverse of qb3_leggi_insmetodi, and changes the
    ''' passed object in place. Reading an object and writing it back should leave the same values,
    ''' provided the two lists keep the same fields.
    ''' </summary>
    Friend Sub qb3_scrivi_insmetodi(ByVal ind As Integer, ByVal mqb As OmniaIS.GeoPaloInsMetQb)

        'input
        mqb.MetAssegnatoAttivo = qb2_asseg_at(ind)
        ' As in the read routine, the description is not written, so it stays only in qb2_desc.
        mqb.MetAssegnatoCoef = qb2_asseg_co(ind)
        mqb.MetAssegnatoDati.CapPortanteLim = qb2_asseg_pll(ind)
        mqb.MetAssegnatoDati.RapportoSDLimInf = qb2_asseg_sdi(ind)
        mqb.MetAssegnatoDati.RapportoSDLimTri = qb2_asseg_sdt(ind)
        mqb.MetAssegnatoDati.RapportoSDLimEli = qb2_asseg_sde(ind)
        mqb.MetAssegnatoDati.RapportoSDLimMic = qb2_asseg_sdm(ind)
        mqb.MetVesicAttivo = qb2_vesic_at(ind)
        mqb.MetVesicCoef = qb2_vesic_co(ind)
        mqb.MetVesicDati.MetZcSuD = qb2_vesic_mdp(ind)
        mqb.MetVesicDati.MetZcSuD0Rapporto = qb2_vesic_dp0(ind)
        mqb.MetVesicDati.MetZcSuD1Coef = qb2_vesic_dp1(ind)
        mqb.MetVesicDati.MetFi = qb2_vesic_mfp(ind)
        mqb.MetVesicDati.MetFi0Fi = qb2_vesic_fp0(ind)
        mqb.MetVesicDati.MetFi1Coef = qb2_vesic_fp1(ind)
        mqb.MetProvaSPTAttivo = qb2_prspt_at(ind)
        mqb.MetProvaSPTCoef = qb2_prspt_co(ind)
        mqb.MetProvaSPTDati.TipoTerreno = qb2_prspt_ts(ind)
        mqb.MetProvaCPTAttivo = qb2_prcpt_at(ind)
        mqb.MetProvaCPTCoef = qb2_prcpt_co(ind)
        mqb.MetProvaCPTDati.TipoTerreno = qb2_prcpt_ts(ind)
        mqb.MetProvaCPTDati.NumeroDiametri = qb2_prcpt_nd(ind)
        mqb.MetJamLanAttivo = qb2_jalan_at(ind)
        mqb.MetJamLanCoef = qb2_jalan_co(ind)
        mqb.MetReeseONeillAttivo = qb2_reone_at(ind)
        mqb.MetReeseONeillCoef = qb2_reone_co(ind)
        mqb.MetBerezantzevAttivo = qb2_berez_at(ind)
        mqb.MetBerezantzevCoef = qb2_berez_co(ind)
        mqb.MetCoesivoAttivo = qb2_coesi_at(ind)
        mqb.MetCoesivoCoef = qb2_coesi_co(ind)
        mqb.MetCoesivoDati.MetNc = qb2_coesi_tnc(ind)
        mqb.MetCoesivoDati.MetNc0Coeff = qb2_coesi_nc0(ind)
        mqb.MetCoesivoDati.UsaRc = qb2_coesi_urc(ind)
        mqb.MetAgiAttivo = qb2_asgit_at(ind)
        mqb.MetAgiCoef = qb2_asgit_co(ind)
        mqb.MetAgiDati.MetQb = qb2_asgit_mqb(ind)
        mqb.MetAgiDati.MetNqNonCoesivo = qb2_asgit_nqn(ind)
        mqb.MetAgiDati.MetNqCorreggiFi = qb2_asgit_nqcor(ind)
        mqb.MetAgiDati.MetNqNonCoesivo0Nq = qb2_asgit_nq0(ind)
        mqb.MetAgiDati.MetNcCoesivo = qb2_asgit_ncc(ind)
        mqb.MetAgiDati.MetNcCoesivo0Nc = qb2_asgit_nc0(ind)
        mqb.MetAgiDati.MetZcSuD = qb2_asgit_mzc(ind)
        mqb.MetAgiDati.MetZcSuD0Rapporto = qb2_asgit_zc0(ind)
        mqb.MetRocciaAttivo = qb2_rocci_at(ind)
        mqb.MetRocciaCoef = qb2_rocci_co(ind)
        mqb.MetRocciaDati.MetPlQu = qb2_rocci_mpq(ind)
        mqb.MetRocciaDati.MetPlQu0Rapporto = qb2_rocci_mpq0(ind)
        mqb.MetRocciaDati.MetPlQu1Coef = qb2_rocci_mpq1(ind)
        mqb.MetAvvitatoAttivo = qb2_avvit_at(ind)
        mqb.MetAvvitatoCoef = qb2_avvit_co(ind)
        mqb.MetAvvitatoDati.MetQb = qb2_avvit_mqb(ind)
        mqb.MetAvvitatoDati.QcMaxNonCoe = qb2_avvit_ncqcm(ind)
        mqb.MetAvvitatoDati.NcCoe = qb2_avvit_conc0(ind)

    End Sub
    ''' <summary>
    ''' Builds a label for sheet psch from qs2_desc and shows the number 1-based. When indi is set
    ''' it returns the short form. For example, index 0 with the description "Pali" gives "Sch. 1
    ''' (Pali)", and with desc False or an empty description it gives "Sch. 1".
    ''' </summary>
    Friend Function qs3_nome_scheda_(ByVal psch As Integer, ByVal indi As Boolean, ByVal desc As Boolean) As String

        If indi Then
            If desc AndAlso Not String.IsNullOrEmpty(qs2_desc(psch)) Then
                Return String.Format("Sch. {0} ({1})", psch + 1, qs2_desc(psch))
            Else
                Return String.Format("Sch. {0}", psch + 1)
            End If
        Else
            ' Without indi, desc chooses between the description and the fallback "Scheda n". For
            ' example, index 2 with an empty description gives "Scheda 3". When both flags are
            ' False the result is an empty string.
            If desc Then
                If Not String.IsNullOrEmpty(qs2_desc(psch)) Then
                    Return qs2_desc(psch)
                Else
                    Return String.Format("Scheda {0}", psch + 1)
                End If
            Else
                Return String.Empty
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the sheet's 1-based number as text, so index 4 gives "5".
    ''' </summary>
    Friend Function qs3_sigla_scheda_(ByVal ind As Integer) As String
        Return String.Format("{0}", ind + 1)
    End Function

    ''' <summary>
    ''' Lists the names of the methods switched on in qs2_ sheet psch, separated by commas. If none
    ''' are switched on it returns "Disattivo".
    ''' </summary>
    Friend Function qs3_nome_metodi_(ByVal psch As Integer) As String

        ' The separator is added only when the builder already holds text, so a comma goes before
        ' each name after the first, never at the start. For example, if only Kul and Roc are
        ' active the result is their two names joined by ", ".
        Dim sb As New System.Text.StringBuilder

        ' The checks run in a fixed order, so the names always appear in this order whatever order
        ' the user enabled them in. Each name comes from OmniaIS.GeoPalo.QsNome for the matching
        ' geo.MCalPaloQs value.
        If qs2_asseg_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.Assegnato))
        End If
        If qs2_gener_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.Gen))
        End If
        If qs2_kulha_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.Kul))
        End If
        If qs2_meyer_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.Mey))
        End If
        If qs2_debee_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.deB))
        End If
        If qs2_reese_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.ReSS))
        End If
        If qs2_reone_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.ReON))
        End If
        If qs2_meard_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.Mea))
        End If
        If qs2_malfa_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.Mal))
        End If
        If qs2_mbeta_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.Mbe))
        End If
        If qs2_busdo_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.Bus))
        End If
        If qs2_asgit_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.Terr))
        End If
        If qs2_rocci_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.Roc))
        End If
        If qs2_avvit_at(psch) Then
            If sb.Length > 0 Then sb.Append(", ")
            sb.Append(OmniaIS.GeoPalo.QsNome(geo.MCalPaloQs.Avv))
        End If

        ' An empty builder means no flag was set for this sheet, and the fixed text "Disattivo" is
        ' returned in place of an empty string.
        If sb.Length > 0 Then
            Return sb.ToString
        Else
            Return ("Disattivo")
        End If

    End Function

End Class
