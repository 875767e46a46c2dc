Option Strict On
Option Explicit On

Imports OmniaIS.Geo

Partial Friend Class DBPalificate

    '
    '       METODI A PORTATA LATERALE
    '

    ' scrive metodi dal record buffer indirizzato da indice grezzo
    ' passato in argomento ai campi dell'oggetto specificato
    '
    Friend Sub qs3_scrivi_insmetodi(ByVal ind As Integer, ByVal mqs As OmniaIS.GeoPaloInsMetQs)

        ' metodo assegnato
        ' --------------------------------
        ' attivo
        mqs.MetAssegnatoAttivo = qs2_asseg_at(ind)
        ' coefficiente di incertezza
        mqs.MetAssegnatoCoef = qs2_asseg_co(ind)
        ' attrito compressione applicato
        mqs.MetAssegnatoDati.AttritoCompLim = qs2_asseg_fsc(ind)
        ' attrito trazione applicato
        mqs.MetAssegnatoDati.AttritoTrazLim = qs2_asseg_fst(ind)
        ' rapporto S/D applicato
        mqs.MetAssegnatoDati.RapportoSDCompLim = qs2_asseg_sdc(ind)
        ' rapporto S/D trazione applicato
        mqs.MetAssegnatoDati.RapportoSDTrazLim = qs2_asseg_sdt(ind)

        ' metodo generale
        ' --------------------------------
        ' attivo
        mqs.MetGeneraleAttivo = qs2_gener_at(ind)
        ' coefficiente di incertezza
        mqs.MetGeneraleCoef = qs2_gener_co(ind)
        ' scegli coefficiente al limite di spinta
        mqs.MetGeneraleDati.MetCoefficienteSpinta = qs2_gener_mk(ind)
        ' coefficiente limite di spinta
        mqs.MetGeneraleDati.CoefficienteSpinta = qs2_gener_k(ind)
        ' rapporto tra ko e k0, a monte infisso non drenato
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0Inf = qs2_gener_k1_pi(ind)
        ' rapporto tra ko e k0, a monte trivellato non drenato
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0Tri = qs2_gener_k1_pt(ind)
        ' rapporto tra ko e k0, a monte infisso celle a pressione non drenato
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0ClsPreInf = qs2_gener_k1cp_pi(ind)
        ' rapporto tra ko e k0, a monte trivellato celle a pressione non drenato
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0ClsPreTri = qs2_gener_k1cp_pt(ind)
        ' rapporto tra ko e k0, a monte infisso celle opposte non drenato
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0ClsOpInf = qs2_gener_k1co_pi(ind)
        ' rapporto tra ko e k0, a monte trivellato celle opposte non drenato
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0ClsOpTri = qs2_gener_k1co_pt(ind)
        ' rapporto tra ko e k0, a monte infisso nella fase di accostamento non drenata
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0AccInf = qs2_gener_k1a_pi(ind)
        ' rapporto tra ko e k0, a monte trivellato nella fase di accostamento non drenata
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0AccTri = qs2_gener_k1a_pt(ind)
        ' rapporto tra ko e k0, a monte infisso dovuto a spinta laterale non drenata
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0LegInf = qs2_gener_k1l_pi(ind)
        ' rapporto tra ko e k0, a monte trivellato dovuto a spinta laterale non drenata
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0LegTri = qs2_gener_k1l_pt(ind)
        ' rapporto tra ko e k0, a monte infisso dovuto a spinta laterale accostamento non drenata
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0SpiAccInf = qs2_gener_k1sa_pi(ind)
        ' rapporto tra ko e k0, a monte trivellato dovuto a spinta laterale accostamento non drenata
        mqs.MetGeneraleDati.CoefficienteSpintaSuK0SpiAccTri = qs2_gener_k1sa_pt(ind)

        ' attrito palo terreno
        mqs.MetGeneraleDati.MetAttritoPaloTerreno = qs2_gener_md(ind)
        ' coefficiente di attrito palo terreno
        mqs.MetGeneraleDati.AttritoPaloTerreno = qs2_gener_d(ind)
        ' rapporto tra delta e fi, a monte infisso non drenato
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiInf = qs2_gener_d1_pi(ind)
        ' rapporto tra delta e fi, a monte trivellato non drenato
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiTri = qs2_gener_d1_pt(ind)
        ' rapporto tra delta e fi, a monte infisso celle a pressione non drenato
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiClsPreInf = qs2_gener_d1cp_pi(ind)
        ' rapporto tra delta e fi, a monte trivellato celle a pressione non drenato
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiClsPreTri = qs2_gener_d1cp_pt(ind)
        ' rapporto tra delta e fi, a monte infisso celle opposte non drenato
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiClsOpInf = qs2_gener_d1co_pi(ind)
        ' rapporto tra delta e fi, a monte trivellato celle opposte non drenato
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiClsOpTri = qs2_gener_d1co_pt(ind)
        ' rapporto tra delta e fi, a monte infisso nella fase di accostamento non drenata
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiAccInf = qs2_gener_d1a_pi(ind)
        ' rapporto tra delta e fi, a monte trivellato nella fase di accostamento non drenata
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiAccTri = qs2_gener_d1a_pt(ind)
        ' rapporto tra delta e fi, a monte infisso dovuta a spinta laterale non drenata
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiLegInf = qs2_gener_d1l_pi(ind)
        ' rapporto tra delta e fi, a monte trivellato dovuta a spinta laterale non drenata
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiLegTri = qs2_gener_d1l_pt(ind)
        ' rapporto tra delta e fi, a monte infisso dovuto a spinta laterale usura non drenata
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiSpiAccInf = qs2_gener_d1sa_pi(ind)
        ' rapporto tra delta e fi, a monte trivellato dovuta a spinta laterale usura non drenata
        mqs.MetGeneraleDati.AttritoPaloTerrenoDaFiSpiAccTri = qs2_gener_d1sa_pt(ind)

        ' rapporto tra zc e diametro del palo
        mqs.MetGeneraleDati.RapportoZcDiametro = qs2_gener_dp(ind)

        ' metodo Kulhavy
        ' --------------------------------
        ' attivo
        mqs.MetKulhavyAttivo = qs2_kulha_at(ind)
        ' coefficiente di incertezza
        mqs.MetKulhavyCoef = qs2_kulha_co(ind)
        ' delta
        mqs.MetKulhavyDati.DeltaSuFi = qs2_kulha_df(ind)
        ' compattazione
        mqs.MetKulhavyDati.Compattazione = qs2_kulha_pk(ind)
        ' rapporto di k
        mqs.MetKulhavyDati.KSuK0 = qs2_kulha_kk(ind)
        ' rapporto tra zc e diametro del palo
        mqs.MetKulhavyDati.RapportoZcDiametro = qs2_kulha_dp(ind)

        ' metodo Meyerhof
        ' --------------------------------
        ' attivo
        mqs.MetMeyerhofAttivo = qs2_meyer_at(ind)
        ' coefficiente di incertezza
        mqs.MetMeyerhofCoef = qs2_meyer_co(ind)

        ' metodo DeBeer
        ' --------------------------------
        ' attivo
        mqs.MetDeBeerAttivo = qs2_debee_at(ind)
        ' coefficiente di incertezza
        mqs.MetDeBeerCoef = qs2_debee_co(ind)

        ' metodo Reese
        ' --------------------------------
        ' attivo
        mqs.MetReeseAttivo = qs2_reese_at(ind)
        ' coefficiente di incertezza
        mqs.MetReeseCoef = qs2_reese_co(ind)

        ' metodo Reese O'Neill
        ' --------------------------------
        ' attivo
        mqs.MetReeseONeillAttivo = qs2_reone_at(ind)
        ' coefficiente di incertezza
        mqs.MetReeseONeillCoef = qs2_reone_co(ind)

        ' metodo Meardi
        ' --------------------------------
        ' attivo
        mqs.MetMeardiAttivo = qs2_meard_at(ind)
        ' coefficiente di incertezza
        mqs.MetMeardiCoef = qs2_meard_co(ind)
        ' gamma cls
        mqs.MetMeardiDati.GammaCls = qs2_meard_gc(ind)
        ' profondita massima trascurabile
        mqs.MetMeardiDati.ApprofondimentoMax = qs2_meard_zm(ind)

        ' metodo Alfa
        ' --------------------------------
        ' attivo
        mqs.MetAlfaAttivo = qs2_malfa_at(ind)
        ' coefficiente di incertezza
        mqs.MetAlfaCoef = qs2_malfa_co(ind)
        ' da 0 a 200 kN/m2
        mqs.MetAlfaDati.MetInfisso = qs2_malfa_mi(ind)
        ' da 0 a 12 MPa
        mqs.MetAlfaDati.MetTrivellato = qs2_malfa_mt(ind)
        ' alfa per valori da 0 a 200kN/m2
        mqs.MetAlfaDati.MetInf0Alfa = qs2_malfa_mi0a(ind)
        ' alfa per valori da 0 a 12MPa
        mqs.MetAlfaDati.MetTri0Alfa = qs2_malfa_mt0a(ind)
        ' secondo coefficiente per valori da 0 a 12MPa
        mqs.MetAlfaDati.MetTri1Coef = qs2_malfa_mt1a(ind)
        ' coefficiente per valori maggiori di 12MPa per dividere la pressione atmosferica
        mqs.MetAlfaDati.MetTri2PressAtm = qs2_malfa_mt2p(ind)
        ' alfa per valori maggiori di 200kN/m2
        mqs.MetAlfaDati.MetInf2Alfa = qs2_malfa_mi2a(ind)
        ' alfa per valori maggiori di 12MPa
        mqs.MetAlfaDati.MetTri3Alfa = qs2_malfa_mt3a(ind)

        ' alfa per valori maggiori di 200kN/m2 celle a pressione
        mqs.MetAlfaDati.MetInf2AlfaClsPre = qs2_malfa_mi2acp(ind)
        ' alfa per valori maggiori di 12MPa celle a pressione
        mqs.MetAlfaDati.MetTri3AlfaClsPre = qs2_malfa_mt3acp(ind)
        ' alfa per valori maggiori di 200kN/m2 celle opposte
        mqs.MetAlfaDati.MetInf2AlfaClsOp = qs2_malfa_mi2aco(ind)
        ' alfa per valori maggiori di 12MPa celle opposte
        mqs.MetAlfaDati.MetTri3AlfaClsOp = qs2_malfa_mt3aco(ind)
        ' alfa per valori maggiori di 200kN/m2 accostamento mecc
        mqs.MetAlfaDati.MetInf2AlfaAcc = qs2_malfa_mi2aa(ind)
        ' alfa per valori maggiori di 12MPa accostamento mecc
        mqs.MetAlfaDati.MetTri3AlfaAcc = qs2_malfa_mt3aa(ind)
        ' alfa per valori maggiori di 200kN/m2 spinta laterale
        mqs.MetAlfaDati.MetInf2AlfaLeg = qs2_malfa_mi2al(ind)
        ' alfa per valori maggiori di 12MPa spinta laterale
        mqs.MetAlfaDati.MetTri3AlfaLeg = qs2_malfa_mt3al(ind)
        ' alfa per valori maggiori di 200kN/m2 spinta laterale usura
        mqs.MetAlfaDati.MetInf2AlfaSpiAcc = qs2_malfa_mi2asa(ind)
        ' alfa per valori maggiori di 12MPa spinta laterale usura
        mqs.MetAlfaDati.MetTri3AlfaSpiAcc = qs2_malfa_mt3asa(ind)

        ' metodo Beta
        ' --------------------------------
        ' attivo
        mqs.MetBetaAttivo = qs2_mbeta_at(ind)
        ' coefficiente di incertezza
        mqs.MetBetaCoef = qs2_mbeta_co(ind)
        ' scegliere beta
        mqs.MetBetaDati.MetBeta = qs2_mbeta_mb(ind)
        ' media beta
        mqs.MetBetaDati.MetBeta0Delta = qs2_mbeta_mb0d(ind)
        ' media beta
        mqs.MetBetaDati.MetBeta0K = qs2_mbeta_mb0k(ind)

        ' metodo Bustamante-Doix
        ' --------------------------------
        ' attivo
        mqs.MetBustamanteDoixAttivo = qs2_busdo_at(ind)
        ' coefficiente di incertezza
        mqs.MetBustamanteDoixCoef = qs2_busdo_co(ind)

        ' coefficiente di adesione cd
        mqs.MetBustamanteDoixDati.CoeffCD = qs2_busdo_cd(ind)
        ' metodo di calcolo Qs
        mqs.MetBustamanteDoixDati.MetQs = qs2_busdo_mqs(ind)
        ' tipo di iniezione
        mqs.MetBustamanteDoixDati.Iniezione = qs2_busdo_tin(ind)
        ' metodo di calcolo N60 cicli di bassa pressione
        mqs.MetBustamanteDoixDati.BassaPressioneCoeffNspt = qs2_busdo_bp_cn(ind)
        ' metodo di calcolo Qs cicli di bassa pressione
        mqs.MetBustamanteDoixDati.BassaPressioneCoeffSu = qs2_busdo_bp_cs(ind)

        ' metodo AGI
        ' --------------------------------
        ' attivo
        mqs.MetAgiAttivo = qs2_asgit_at(ind)
        ' coefficiente di incertezza
        mqs.MetAgiCoef = qs2_asgit_co(ind)

        ' metodo di calcolo di Qs
        mqs.MetAgiDati.MetQs = qs2_asgit_mqs(ind)
        ' coefficiente K a non coesivo
        mqs.MetAgiDati.CoeffKNonCoesivo = qs2_asgit_ckn(ind)
        ' metodo di calcolo di Qs_coesivo
        mqs.MetAgiDati.MetQsCoesivo = qs2_asgit_qsc(ind)
        ' metodo di calcolo Zc/d
        mqs.MetAgiDati.MetZcSuD = qs2_asgit_mzc(ind)
        ' rapporto Zc/d limite
        mqs.MetAgiDati.MetZcSuD0Rapporto = qs2_asgit_zc0(ind)
        ' limitazioni Qs non drenato
        mqs.MetAgiDati.LimitaQsNonDrenato = qs2_asgit_lqn(ind)

        ' metodo Roccia
        ' --------------------------------
        ' attivo
        mqs.MetRocciaAttivo = qs2_rocci_at(ind)
        ' coefficiente di incertezza
        mqs.MetRocciaCoef = qs2_rocci_co(ind)

        ' rapporto FsQu
        mqs.MetRocciaDati.RapportoFsQu = qs2_rocci_rfq(ind)
        ' metodo limitazione fs_malta
        mqs.MetRocciaDati.MetFsMalta = qs2_rocci_mfm(ind)
        ' fs_malta   rapporto malta/cls
        mqs.MetRocciaDati.MetFsMalta1Rapporto = qs2_rocci_mfm1r(ind)
        ' fs_malta   fcd cls limite
        mqs.MetRocciaDati.MetFsMalta1ClsFcd = qs2_rocci_mfm1f(ind)
        ' metodo limitazione fs_roc_fra
        mqs.MetRocciaDati.MetFsRocFra = qs2_rocci_mrf(ind)
        ' fs_roc_fra   fs limite
        mqs.MetRocciaDati.MetFsRocFra1Fs = qs2_rocci_mrf1(ind)
        ' fs_roc_fra   coefficiente ad adesione
        mqs.MetRocciaDati.MetFsRocFra2Coef = qs2_rocci_mrf2(ind)

        ' metodo Avvitato
        ' --------------------------------
        ' attivo
        mqs.MetAvvitatoAttivo = qs2_avvit_at(ind)
        ' coefficiente di incertezza
        mqs.MetAvvitatoCoef = qs2_avvit_co(ind)
        ' metodo di calcolo di Qs
        mqs.MetAvvitatoDati.MetQs = qs2_avvit_mqs(ind)
        ' metodo di calcolo di kappa asta
        mqs.MetAvvitatoDati.MetKappaAsta = qs2_avvit_mknca(ind)
        ' coefficiente di kappa asta
        mqs.MetAvvitatoDati.CoefKappaAssegnatoAsta = qs2_avvit_mknca1(ind)
        ' metodo di calcolo di kappa spirale
        mqs.MetAvvitatoDati.MetKappaSpirale = qs2_avvit_mkncs(ind)
        ' coefficiente di kappa spirale
        mqs.MetAvvitatoDati.CoefKappaAssegnatoSpirale = qs2_avvit_mkncs1(ind)
        ' metodo di calcolo del delta asta
        mqs.MetAvvitatoDati.MetDeltaAsta = qs2_avvit_mdnca(ind)
        ' coefficiente di delta asta
        mqs.MetAvvitatoDati.CoefDeltaAssegnatoAsta = qs2_avvit_mdnca1(ind)
        ' metodo di calcolo del delta spirale
        mqs.MetAvvitatoDati.MetDeltaSpirale = qs2_avvit_mdncs(ind)
        ' coefficiente di delta spirale
        mqs.MetAvvitatoDati.CoefDeltaAssegnatoSpirale = qs2_avvit_mdncs1(ind)
        ' metodo di calcolo del alfa asta
        mqs.MetAvvitatoDati.MetAlfaAsta = qs2_avvit_macca(ind)
        ' coefficiente di alfa asta
        mqs.MetAvvitatoDati.CoefAlfaAssegnatoAsta = qs2_avvit_macca1(ind)
        ' metodo di calcolo del alfa spirale
        mqs.MetAvvitatoDati.MetAlfaSpirale = qs2_avvit_maccs(ind)
        ' coefficiente di alfa spirale
        mqs.MetAvvitatoDati.CoefAlfaAssegnatoSpirale = qs2_avvit_maccs1(ind)
        ' limitazione al rapporto zc/d
        mqs.MetAvvitatoDati.MetZcSuD = qs2_avvit_mzc(ind)
        ' rapporto zc/d al punto 0
        mqs.MetAvvitatoDati.MetZcSuD0Rapporto = qs2_avvit_zc0(ind)

    End Sub

    '
    '       METODI A RESISTENZA D'ANCORAGGIO
    '

    ' legge nome scheda esistente
    '
    Friend Function ra3_nome_scheda_(ByVal psch As Integer, ByVal indi As Boolean, ByVal desc As Boolean) As String
        ' The number shown is psch + 1, so index 0 appears as sheet 1. With indi set, the result
        ' is "Sch. 1 (text)" when a description is wanted and present, otherwise "Sch. 1". Without
        ' indi, a wanted description is returned as stored, with "Scheda 1" used when it is null
        ' or empty. An empty string comes back when no description is wanted.
        If indi Then
            ' comprende indice e descrizione
            If desc AndAlso Not String.IsNullOrEmpty(ra2_desc(psch)) Then
                Return String.Format("Sch. {0} ({1})",
                                     psch + 1, ra2_desc(psch))
            Else
                Return String.Format("Sch. {0}",
                                     psch + 1)
            End If
        Else
            ' senza indice
            If desc Then
                ' solo descrizione
                If Not String.IsNullOrEmpty(ra2_desc(psch)) Then
                    Return ra2_desc(psch)
                Else
                    ' This fallback keeps the label from being empty when only the description is
                    ' asked for.
                    Return String.Format("Scheda {0}",
                                         psch + 1)
                End If
            Else
                ' niente
                Return String.Empty
            End If
        End If
    End Function

    ' sigla scheda
    '
    Friend Function ra3_sigla_scheda_(ByVal ind As Integer) As String
        '
        Return String.Format("{0}", ind + 1)
    End Function

    ' legge nomi metodi scheda esistente
    '
    Friend Function ra3_nome_metodi_(ByVal psch As Integer) As String
        '
        Select Case ra2_metodo(psch)
            ' An uplift sheet selects one method through ra2_metodo, so at most one name is
            ' returned. ALL_nessuno, or any value not listed here, gives "Disattivo".
            Case MCalPaloRa.ALL_assegnato
                Return OmniaIS.GeoPalo.RaNome(MCalPaloRa.ALL_assegnato)
            Case MCalPaloRa.ALL_meyerhof_adams
                Return OmniaIS.GeoPalo.RaNome(MCalPaloRa.ALL_meyerhof_adams)
            Case MCalPaloRa.ALL_ghaly_hanna
                Return OmniaIS.GeoPalo.RaNome(MCalPaloRa.ALL_ghaly_hanna)
        End Select
        '
        Return "Disattivo"
    End Function

    ' azzera scheda resistenti d'ancoraggio
    '
    Friend Sub ra3_azzera_scheda(ByVal ind As Integer)
        '
        ra2_desc(ind) = String.Empty
        ' Clearing sets the method to ALL_nessuno and every parameter to zero or its Nulla value.
        ' ra3_predef_scheda loads working defaults instead, so a cleared slot is an empty entry,
        ' not a usable default sheet.
        ra2_metodo(ind) = MCalPaloRa.ALL_nessuno

        ra2_asseg_rat(ind) = 0
        ra2_asseg_sdt(ind) = 0
        ra2_meyad_dp(ind) = 0
        ra2_ghaly_tdr(ind) = OmniaIS.GeoPaloMetRaGhaly.MetodoDr.Nulla
        ra2_ghaly_dr0(ind) = DrAddensamento.addensamento_nessuno
        ra2_ghaly_tfi(ind) = OmniaIS.GeoPaloMetRaGhaly.MetodoFi.Nulla
        ra2_ghaly_fi0(ind) = 0
        ra2_ghaly_tgd(ind) = OmniaIS.GeoPaloMetRaGhaly.MetodoGd.Nulla
        ra2_ghaly_gd0(ind) = 0
    End Sub

    ' predefinisce dati resistenze d'ancoraggio in record buffer per
    ' utilizzare valori di default
    '
    Friend Sub ra3_predef_scheda(ByVal ind As Integer, ByVal tpre As Integer)
        ' Description and method are reset first, so every tpre value starts from the same state.
        ' The Select below changes only these two fields. The parameter defaults apply to every
        ' method whatever tpre is.
        ra2_desc(ind) = String.Empty
        ra2_metodo(ind) = MCalPaloRa.ALL_nessuno

        ra2_asseg_rat(ind) = 100        '   100 kN/m2
        ra2_asseg_sdt(ind) = 0.1        '   10 %
        ra2_meyad_dp(ind) = 9           '   9 d
        ' Ghaly-Hanna defaults are loaded even when the sheet selects another method or none.
        ' Switching the method later then starts from these values, not from zero.
        ra2_ghaly_tdr(ind) = OmniaIS.GeoPaloMetRaGhaly.MetodoDr.NSPT_meyerhof
        ra2_ghaly_dr0(ind) = DrAddensamento.addensamento_molto
        ra2_ghaly_tfi(ind) = OmniaIS.GeoPaloMetRaGhaly.MetodoFi.Nspt_meyerhof
        ra2_ghaly_fi0(ind) = 30
        ra2_ghaly_tgd(ind) = OmniaIS.GeoPaloMetRaGhaly.MetodoGd.dati_trat
        ra2_ghaly_gd0(ind) = 0.0018
        '
        Select Case tpre
            ' Value 1 selects Meyerhof-Adams for cohesive soils and 2 selects Ghaly-Hanna for
            ' non-cohesive soils. Any other value leaves the sheet with no method, including the 0
            ' passed by add and insert.
            Case 1
                ' schede per terreni coesivi
                ra2_metodo(ind) = MCalPaloRa.ALL_meyerhof_adams
                ra2_desc(ind) = "Scheda per terreni coesivi."

            Case 2
                ' schede per terreni incoerenti
                ra2_metodo(ind) = MCalPaloRa.ALL_ghaly_hanna
                ra2_desc(ind) = "Scheda per terreni non coesivi."

            Case Else
                ' scheda nessuna
                ra2_desc(ind) = "Resistenza ancoraggio disattiva."
        End Select
    End Sub

    ' aggiunge scheda a file rafore2
    '
    Friend Sub ra3_aggiungi_scheda()
        '
        ' scheda standard
        ra3_predef_scheda(ra2_nro, 0)

        ' incrementa numero schede
        ra2_nro += 1
    End Sub

    ' inserisce scheda resistenti d'ancoraggio ad indice
    '
    Friend Sub ra3_inserisci_scheda(ByVal ind As Integer)
        ' Shift runs from the last sheet down to ind, so each sheet is copied into the slot above
        ' before that slot is overwritten. A forward loop would spread sheet ind over every later
        ' slot. The loop writes index ra2_nro, so the buffers must hold at least ra2_nro + 1
        ' entries. Example: with ra2_nro = 3 and ind = 1 it copies 2 to 3, then 1 to 2, and slot 1
        ' then gets the standard sheet, leaving 4 sheets. With ind = ra2_nro the loop does nothing
        ' and the call acts as an append.
        For k As Integer = ra2_nro - 1 To ind Step -1
            ra3_copia_scheda(k, k + 1)
        Next
        '
        ' carica scheda standard
        ra3_predef_scheda(ind, 0)

        ' incrementa numero schede
        ra2_nro += 1
    End Sub

    ' elimina scheda indicata dal file rafore2
    '
    Friend Sub ra3_elimina_scheda(ByVal psch As Integer)
        ' Shift runs upward from psch, so each sheet is moved down before its own slot is
        ' overwritten. Example: with ra2_nro = 4 and psch = 1 it copies 2 to 1 and 3 to 2, then
        ' clears slot 3 and leaves 3 sheets. When psch is the last sheet the loop does nothing and
        ' only the clear runs. At least one sheet must exist, because the clear addresses index
        ' ra2_nro - 1.
        For i As Integer = psch To ra2_nro - 2
            ra3_copia_scheda(i + 1, i)
        Next
        '
        ' pulisci ultima scheda
        ra3_azzera_scheda(ra2_nro - 1)

        ' decrementa numero schede
        ra2_nro -= 1
    End Sub

    ' svuota tutte le schede
    '
    Friend Sub ra3_svuota_schede()
        ' Only the first ra2_nro slots are cleared. Slots beyond the count keep whatever they
        ' held, and the count drops to zero.
        For i As Integer = 0 To ra2_nro - 1
            ra3_azzera_scheda(i)
        Next
        '
        ra2_nro = 0
    End Sub

    ' copia schede resistenti dall'indice origine a quello di destinazione
    '
    Friend Sub ra3_copia_scheda(ByVal punori As Integer, ByVal pundest As Integer)
        ' copia metodi
        ra2_desc(pundest) = ra2_desc(punori)
        ' Insert and delete move sheets only through this method. Any field missing here is lost
        ' or left stale when sheets shift. The field list must match ra3_azzera_scheda,
        ' ra3_predef_scheda, ra3_uguale_scheda_ and both transfer methods.
        ra2_metodo(pundest) = ra2_metodo(punori)

        ra2_asseg_rat(pundest) = ra2_asseg_rat(punori)
        ra2_asseg_sdt(pundest) = ra2_asseg_sdt(punori)
        ra2_meyad_dp(pundest) = ra2_meyad_dp(punori)
        ra2_ghaly_tdr(pundest) = ra2_ghaly_tdr(punori)
        ra2_ghaly_dr0(pundest) = ra2_ghaly_dr0(punori)
        ra2_ghaly_tfi(pundest) = ra2_ghaly_tfi(punori)
        ra2_ghaly_fi0(pundest) = ra2_ghaly_fi0(punori)
        ra2_ghaly_tgd(pundest) = ra2_ghaly_tgd(punori)
        ra2_ghaly_gd0(pundest) = ra2_ghaly_gd0(punori)
    End Sub

    ' restituisce vero se le schede resistenti d'ancoraggio indicate
    ' dagli indici specificati sono uguali
    '
    Friend Function ra3_uguale_scheda_(ByVal pt0 As Integer, ByVal pt1 As Integer) As Boolean
        ' confronta titolo
        If ra2_desc(pt0) <> ra2_desc(pt1) Then Return False
        ' confronta metodo
        If ra2_metodo(pt0) <> ra2_metodo(pt1) Then Return False

        ' confronta parametro
        If ra2_asseg_rat(pt0) <> ra2_asseg_rat(pt1) Then Return False
        ' Parameters are compared with exact equality and no tolerance. Two sheets whose values
        ' differ only slightly count as different.
        If ra2_asseg_sdt(pt0) <> ra2_asseg_sdt(pt1) Then Return False
        If ra2_meyad_dp(pt0) <> ra2_meyad_dp(pt1) Then Return False
        If ra2_ghaly_tdr(pt0) <> ra2_ghaly_tdr(pt1) Then Return False
        If ra2_ghaly_dr0(pt0) <> ra2_ghaly_dr0(pt1) Then Return False
        If ra2_ghaly_tfi(pt0) <> ra2_ghaly_tfi(pt1) Then Return False
        If ra2_ghaly_fi0(pt0) <> ra2_ghaly_fi0(pt1) Then Return False
        If ra2_ghaly_tgd(pt0) <> ra2_ghaly_tgd(pt1) Then Return False
        If ra2_ghaly_gd0(pt0) <> ra2_ghaly_gd0(pt1) Then Return False

        ' True only when description, method and every parameter match. This includes parameters
        ' of methods the sheet does not select.
        Return True
    End Function

    ' legge metodi dal record buffer indirizzato da indice grezzo
    '
    Friend Sub ra3_leggi_insmetodi(ByVal ind As Integer, ByVal mra As OmniaIS.GeoPaloInsMetRa)
        ' Only the single active method code is read, not one flag per method. Parameters of every
        ' method are stored regardless, so the buffer keeps values for methods not in use.
        ra2_metodo(ind) = mra.MetAttivo

        ' metodo assegnato
        ra2_asseg_rat(ind) = mra.MetAssegnatoDati.ResistenzaLim
        ra2_asseg_sdt(ind) = mra.MetAssegnatoDati.RapportoSDLim

        ' metodo meyerhof adams
        ra2_meyad_dp(ind) = mra.MetMeyerhofAdamsDati.MetNu0Coeff

        ' metodo ghaly hanna
        ra2_ghaly_tdr(ind) = mra.MetGhalyDati.MetDr
        ra2_ghaly_dr0(ind) = mra.MetGhalyDati.MetDr0Addensamento
        ra2_ghaly_tfi(ind) = mra.MetGhalyDati.MetFi
        ra2_ghaly_fi0(ind) = mra.MetGhalyDati.MetFi0Fi
        ra2_ghaly_tgd(ind) = mra.MetGhalyDati.MetGd
        ra2_ghaly_gd0(ind) = mra.MetGhalyDati.MetGd0Gd
    End Sub

    ' scrive metodi dal record buffer indirizzato da indice grezzo
    ' passato in argomento ai campi dell'oggetto specificato
    '
    Friend Sub ra3_scrivi_insmetodi(ByVal ind As Integer, ByVal mra As OmniaIS.GeoPaloInsMetRa)
        ' The description is not transferred in either direction and stays in the buffer only.
        ' This field list must mirror ra3_leggi_insmetodi, or values read from the object will not
        ' come back.
        mra.MetAttivo = ra2_metodo(ind)

        ' metodo assegnato
        mra.MetAssegnatoDati.ResistenzaLim = ra2_asseg_rat(ind)
        mra.MetAssegnatoDati.RapportoSDLim = ra2_asseg_sdt(ind)

        ' metodo meyerhof adams
        mra.MetMeyerhofAdamsDati.MetNu0Coeff = ra2_meyad_dp(ind)

        ' metodo ghaly hanna
        mra.MetGhalyDati.MetDr = ra2_ghaly_tdr(ind)
        mra.MetGhalyDati.MetDr0Addensamento = ra2_ghaly_dr0(ind)
        mra.MetGhalyDati.MetFi = ra2_ghaly_tfi(ind)
        mra.MetGhalyDati.MetFi0Fi = ra2_ghaly_fi0(ind)
        mra.MetGhalyDati.MetGd = ra2_ghaly_tgd(ind)
        mra.MetGhalyDati.MetGd0Gd = ra2_ghaly_gd0(ind)
    End Sub

    '
    '       METODI A RESISTENZA TRASVERSALE
    '

    ' legge nome scheda esistente
    '
    Friend Function tr3_nome_scheda_(ByVal psch As Integer, ByVal indi As Boolean, ByVal desc As Boolean) As String
        ' Same label rules as ra3_nome_scheda_, applied to tr2_desc.
        If indi Then
            ' comprende indice e descrizione
            If desc AndAlso Not String.IsNullOrEmpty(tr2_desc(psch)) Then
                Return String.Format("Sch. {0} ({1})",
                                     psch + 1, tr2_desc(psch))
            Else
                Return String.Format("Sch. {0}",
                                     psch + 1)
            End If
        Else
            ' senza indice
            If desc Then
                ' solo descrizione
                If Not String.IsNullOrEmpty(tr2_desc(psch)) Then
                    Return tr2_desc(psch)
                Else
                    Return String.Format("Scheda {0}",
                                         psch + 1)
                End If
            Else
                ' niente
                Return String.Empty
            End If
        End If
    End Function

    ' sigla scheda
    '
    Friend Function tr3_sigla_scheda_(ByVal ind As Integer) As String
        '
        Return String.Format("{0}", ind + 1)
    End Function

    ' legge nomi metodi scheda esistente
    '
    Friend Function tr3_nome_metodi_(ByVal psch As Integer) As String
        ' A transverse sheet can enable several methods at once, each by its own flag. The names
        ' are joined with ", " in the fixed order assigned, coesivo, Brinch Hansen, Broms.
        ' Example: with assigned and Broms enabled the result is the assigned name, a comma and
        ' space, then the Broms name.
        Dim tx As New System.Text.StringBuilder
        '
        If tr2_asseg_at(psch) Then
            ' The separator is added only when a name is already present, so the text never starts
            ' with a comma.
            If tx.Length > 0 Then tx.Append(", ")
            tx.Append(OmniaIS.GeoPalo.TrNome(MCalPaloTr.ATM_assegnato))
        End If
        '
        If tr2_coesi_at(psch) Then
            If tx.Length > 0 Then tx.Append(", ")
            tx.Append(OmniaIS.GeoPalo.TrNome(MCalPaloTr.ATM_coesivo))
        End If
        '
        If tr2_brhan_at(psch) Then
            If tx.Length > 0 Then tx.Append(", ")
            tx.Append(OmniaIS.GeoPalo.TrNome(MCalPaloTr.ATM_brinch_hansen))
        End If
        '
        If tr2_broms_at(psch) Then
            If tx.Length > 0 Then tx.Append(", ")
            tx.Append(OmniaIS.GeoPalo.TrNome(MCalPaloTr.ATM_broms))
        End If
        '
        If tx.Length > 0 Then
            Return tx.ToString
        Else
            ' Returned only when no method flag is set.
            Return "Disattivo"
        End If
    End Function

    ' azzera scheda resistenti trasversali
    '
    Friend Sub tr3_azzera_scheda(ByVal ind As Integer)
        '
        tr2_desc(ind) = String.Empty

        ' Clearing turns every method off and sets its coefficient to 0. tr3_predef_scheda uses 1,
        ' so a cleared slot differs from a new default sheet.
        tr2_asseg_at(ind) = False
        tr2_asseg_co(ind) = 0
        tr2_asseg_plc(ind) = 0
        tr2_coesi_at(ind) = False
        tr2_coesi_co(ind) = 0
        tr2_coesi_dp(ind) = 0
        tr2_coesi_kc(ind) = 0
        tr2_brhan_at(ind) = False
        tr2_brhan_co(ind) = 0
        tr2_broms_at(ind) = False
        tr2_broms_co(ind) = 0
        tr2_broms_mpl(ind) = OmniaIS.GeoPaloMetTrBroms.MetodoPl.Nulla
    End Sub

    ' predefinisce dati resistenze trasversali in record buffer per
    ' utilizzare valori di default
    '
    Friend Sub tr3_predef_scheda(ByVal ind As Integer, ByVal tpre As Integer)
        '
        tr2_desc(ind) = String.Empty

        ' Every method starts disabled. Only the Select below may enable one.
        tr2_asseg_at(ind) = False
        tr2_asseg_co(ind) = 1           '   %
        tr2_asseg_plc(ind) = 0
        tr2_coesi_at(ind) = False
        tr2_coesi_co(ind) = 1           '   %
        tr2_coesi_dp(ind) = 3           '   3
        tr2_coesi_kc(ind) = 10          '   10
        tr2_brhan_at(ind) = False
        tr2_brhan_co(ind) = 1           '   %
        tr2_broms_at(ind) = False
        tr2_broms_co(ind) = 1           '   %
        tr2_broms_mpl(ind) = OmniaIS.GeoPaloMetTrBroms.MetodoPl.Nulla
        '
        Select Case tpre
            ' Only value 1 enables a method, and only Broms. There is no case 2 as in
            ' ra3_predef_scheda, so 2 also gives a disabled sheet.
            Case 1
                ' resistenza Broms terreni non coesivi e coesivi
                tr2_broms_at(ind) = True
                '
                tr2_desc(ind) = "Scheda per terreni non coesivi e coesivi."

            Case Else
                ' scheda nessuna
                tr2_desc(ind) = "Resistenza traversale disattiva."
        End Select
    End Sub

    ' aggiunge scheda a file trafore2
    '
    Friend Sub tr3_aggiungi_scheda()
        '
        tr3_predef_scheda(tr2_nro, 0)

        ' incrementa numero schede
        tr2_nro += 1
    End Sub

    ' inserisce scheda resistenti trasversali ad indice
    '
    Friend Sub tr3_inserisci_scheda(ByVal ind As Integer)
        ' Same backward shift as ra3_inserisci_scheda. It writes index tr2_nro, so the buffers
        ' need room for one more sheet. With ind = tr2_nro nothing is shifted.
        For k As Integer = tr2_nro - 1 To ind Step -1
            tr3_copia_scheda(k, k + 1)
        Next
        '
        ' carica scheda standard
        tr3_predef_scheda(ind, 0)

        ' incrementa numero schede
        tr2_nro += 1
    End Sub

    ' elimina scheda indicata dal file trafore2
    '
    Friend Sub tr3_elimina_scheda(ByVal psch As Integer)
        ' Same upward shift as ra3_elimina_scheda. At least one sheet must exist, because the last
        ' slot, tr2_nro - 1, is cleared afterwards.
        For i As Integer = psch To tr2_nro - 2
            tr3_copia_scheda(i + 1, i)
        Next
        '
        ' pulisci ultima scheda
        tr3_azzera_scheda(tr2_nro - 1)

        ' decrementa numero schede
        tr2_nro -= 1
    End Sub

    ' svuota tutte le schede
    '
    Friend Sub tr3_svuota_schede()
        ' Clears only slots below tr2_nro, then empties the count.
        For i As Integer = 0 To tr2_nro - 1
            tr3_azzera_scheda(i)
        Next
        '
        tr2_nro = 0
    End Sub

    ' copia schede resistenti dall'indice origine a quello di destinazione
    '
    Friend Sub tr3_copia_scheda(ByVal punori As Integer, ByVal pundest As Integer)
        ' copia metodi
        tr2_desc(pundest) = tr2_desc(punori)

        ' A transverse sheet has no single method code. Each method carries its own active flag,
        ' and all of them are copied with their parameters. A new field must also be added to
        ' clearing, defaults, comparison and both transfer methods.
        tr2_asseg_at(pundest) = tr2_asseg_at(punori)
        tr2_asseg_co(pundest) = tr2_asseg_co(punori)
        tr2_asseg_plc(pundest) = tr2_asseg_plc(punori)
        tr2_coesi_at(pundest) = tr2_coesi_at(punori)
        tr2_coesi_co(pundest) = tr2_coesi_co(punori)
        tr2_coesi_dp(pundest) = tr2_coesi_dp(punori)
        tr2_coesi_kc(pundest) = tr2_coesi_kc(punori)
        tr2_brhan_at(pundest) = tr2_brhan_at(punori)
        tr2_brhan_co(pundest) = tr2_brhan_co(punori)
        tr2_broms_at(pundest) = tr2_broms_at(punori)
        tr2_broms_co(pundest) = tr2_broms_co(punori)
        tr2_broms_mpl(pundest) = tr2_broms_mpl(punori)
    End Sub

    ' restituisce vero se le schede resistenti trasversali indicate
    ' dagli indici specificati sono uguali
    '
    Friend Function tr3_uguale_scheda_(ByVal pt0 As Integer, ByVal pt1 As Integer) As Boolean
        ' confronta titolo
        If tr2_desc(pt0) <> tr2_desc(pt1) Then Return False

        ' confronta parametro
        If tr2_asseg_at(pt0) <> tr2_asseg_at(pt1) Then Return False
        ' Exact equality, as in ra3_uguale_scheda_. The flag of each method and its coefficients
        ' are compared separately.
        If tr2_asseg_co(pt0) <> tr2_asseg_co(pt1) Then Return False
        If tr2_asseg_plc(pt0) <> tr2_asseg_plc(pt1) Then Return False
        If tr2_coesi_at(pt0) <> tr2_coesi_at(pt1) Then Return False
        If tr2_coesi_co(pt0) <> tr2_coesi_co(pt1) Then Return False
        If tr2_coesi_dp(pt0) <> tr2_coesi_dp(pt1) Then Return False
        If tr2_coesi_kc(pt0) <> tr2_coesi_kc(pt1) Then Return False
        If tr2_brhan_at(pt0) <> tr2_brhan_at(pt1) Then Return False
        If tr2_brhan_co(pt0) <> tr2_brhan_co(pt1) Then Return False
        If tr2_broms_at(pt0) <> tr2_broms_at(pt1) Then Return False
        If tr2_broms_co(pt0) <> tr2_broms_co(pt1) Then Return False
        If tr2_broms_mpl(pt0) <> tr2_broms_mpl(pt1) Then Return False

        ' True only when description, every flag and every parameter match, enabled or not.
        Return True
    End Function

    ' legge metodi dal record buffer indirizzato da indice grezzo
    '
    Friend Sub tr3_leggi_insmetodi(ByVal ind As Integer, ByVal mtr As OmniaIS.GeoPaloInsMetTr)
        ' metodo assegnato
        tr2_asseg_at(ind) = mtr.MetAssegnatoAttivo
        ' Read and write move the same twelve fields. Keep both lists aligned. The description
        ' stays in the buffer only.
        tr2_asseg_co(ind) = mtr.MetAssegnatoCoef
        tr2_asseg_plc(ind) = mtr.MetAssegnatoDati.PressioneLim

        ' metodo ATM coesivo
        tr2_coesi_at(ind) = mtr.MetCoesivoAttivo
        tr2_coesi_co(ind) = mtr.MetCoesivoCoef
        tr2_coesi_dp(ind) = mtr.MetCoesivoDati.RapportoZcDiametro
        tr2_coesi_kc(ind) = mtr.MetCoesivoDati.CoefResistenza

        ' metodo ATM brinch hansen
        tr2_brhan_at(ind) = mtr.MetBrinchHansenAttivo
        tr2_brhan_co(ind) = mtr.MetBrinchHansenCoef

        ' metodo ATM broms
        tr2_broms_at(ind) = mtr.MetBromsAttivo
        tr2_broms_co(ind) = mtr.MetBromsCoef
        tr2_broms_mpl(ind) = mtr.MetBromsDati.MetPl
    End Sub

    ' scrive metodi dal record buffer indirizzato da indice grezzo
    ' passato in argomento ai campi dell'oggetto specificato
    '
    Friend Sub tr3_scrivi_insmetodi(ByVal ind As Integer, ByVal mtr As OmniaIS.GeoPaloInsMetTr)
        ' metodo assegnato
        mtr.MetAssegnatoAttivo = tr2_asseg_at(ind)
        ' Mirror of tr3_leggi_insmetodi. A field added on one side only is lost on the round trip.
        mtr.MetAssegnatoCoef = tr2_asseg_co(ind)
        mtr.MetAssegnatoDati.PressioneLim = tr2_asseg_plc(ind)

        ' metodo ATM coesivo
        mtr.MetCoesivoAttivo = tr2_coesi_at(ind)
        mtr.MetCoesivoCoef = tr2_coesi_co(ind)
        mtr.MetCoesivoDati.RapportoZcDiametro = tr2_coesi_dp(ind)
        mtr.MetCoesivoDati.CoefResistenza = tr2_coesi_kc(ind)

        ' metodo ATM brinch hansen
        mtr.MetBrinchHansenAttivo = tr2_brhan_at(ind)
        mtr.MetBrinchHansenCoef = tr2_brhan_co(ind)

        ' metodo ATM broms
        mtr.MetBromsAttivo = tr2_broms_at(ind)
        mtr.MetBromsCoef = tr2_broms_co(ind)
        mtr.MetBromsDati.MetPl = tr2_broms_mpl(ind)
    End Sub

    '
    '       CONDIZIONI KS
    '


    ' legge nome scheda esistente
    '
    Friend Function ks3_nome_scheda_(ByVal psch As Integer, ByVal indi As Boolean, ByVal desc As Boolean) As String
        ' Same label rules as ra3_nome_scheda_, applied to ks2_desc.
        If indi Then
            ' comprende indice e descrizione
            If desc AndAlso Not String.IsNullOrEmpty(ks2_desc(psch)) Then
                Return String.Format("Sch. {0} ({1})",
                                     psch + 1, ks2_desc(psch))
            Else
                Return String.Format("Sch. {0}",
                                     psch + 1)
            End If
        Else
            ' senza indice
            If desc Then
                ' solo descrizione
                If Not String.IsNullOrEmpty(ks2_desc(psch)) Then
                    Return ks2_desc(psch)
                Else
                    Return String.Format("Scheda {0}",
                                         psch + 1)
                End If
            Else
                ' niente
                Return String.Empty
            End If
        End If
    End Function

End Class
