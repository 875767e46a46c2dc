' Keeps two pieces of shared state for the pile data. The first is a list of Ks schede, held as
' parallel ks2_ arrays indexed from 0, with ks2_nro as the count of used entries. The second is a
' set of sd2_ integer cells, one per pile category and soil class, for the qb, qs, ra, tr and ks
' tables. The ks3_ routines reset, preset, copy, compare, insert, delete and clear schede, and
' move them to and from an OmniaIS.GeoPaloInsMetKs object. Insert and delete work by shifting
' whole schede with ks3_copia_scheda, so every per-scheda field must appear in the reset, preset,
' copy and compare routines. The sd3_ routines reset the cells, load defaults passed in, and read
' or write one cell chosen by pile category and soil class, with cohesive and organic soil sharing
' one cell.
Partial Friend Class DBPalificate

#Region " AccessoDati schede Ks "

    ''' <summary>
    ''' Turns a 0-based scheda index into its 1-based label: ind 0 gives "1" and ind 4 gives "5".
    ''' </summary>
    Friend Function ks3_sigla_scheda_(ind As Integer) As String
        Return String.Format("{0}", ind + 1)
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of the names of the active methods of scheda psch, checking
    ''' the assigned, linear and Palmer-Thompson flags in that fixed order, which also sets the
    ''' order of the names. For example, with only the assigned and Palmer-Thompson flags set, the
    ''' result is those two names joined by ", ". When no flag is set, the text "Disattivo" is
    ''' returned instead of an empty string.
    ''' </summary>
    Friend Function ks3_nome_metodi_(psch As Integer) As String
        Dim Descr As New Text.StringBuilder
        If ks2_asseg_at(psch) Then
            ' The separator is added only when the buffer already holds a name, so the text never
            ' starts with ", " whichever methods are active.
            If Descr.Length > 0 Then Descr.Append(", ")
            Descr.Append(OmniaIS.GeoPalo.KsNome(OmniaIS.Geo.MCalPaloKs.Assegnato))
        End If
        If ks2_linea_at(psch) Then
            If Descr.Length > 0 Then Descr.Append(", ")
            Descr.Append(OmniaIS.GeoPalo.KsNome(OmniaIS.Geo.MCalPaloKs.Lineare))
        End If
        If ks2_palto_at(psch) Then
            If Descr.Length > 0 Then Descr.Append(", ")
            Descr.Append(OmniaIS.GeoPalo.KsNome(OmniaIS.Geo.MCalPaloKs.PalmerThompson))
        End If
        If Descr.Length > 0 Then Return Descr.ToString
        Return "Disattivo"
    End Function

    ''' <summary>
    ''' Puts scheda ind into an all-off, all-zero state: empty description, every method flag False,
    ''' every coefficient and value 0, and the method choices set to Manuale and eq1_3b_a.
    ''' ks3_elimina_scheda uses it on the freed last slot and ks3_svuota_schede on every used slot.
    ''' Unlike ks3_predef_scheda, it sets the coefficients to 0 rather than 1.
    ''' </summary>
    Friend Sub ks3_azzera_scheda(ind As Integer)
        ks2_desc(ind) = String.Empty
        ' Modulo di reazione assegnato al variare della profondita'
        ks2_asseg_at(ind) = False
        ks2_asseg_co(ind) = 0
        ks2_asseg_kso(ind) = 0
        ' Modulo di reazione variabile linearmente con la profondita' z
        ks2_linea_at(ind) = False
        ks2_linea_co(ind) = 0
        ks2_linea_mks(ind) = OmniaIS.GeoPaloMetKsLineare.MetodoKs.Manuale
        ks2_linea_ta(ind) = 0
        ks2_linea_cb(ind) = 0
        ks2_linea_ki(ind) = 0
        ' Modulo di reazione verticale basato sul metodo Palmer-Thompson 1950
        ks2_palto_at(ind) = False
        ks2_palto_co(ind) = 0
        ks2_palto_mkl(ind) = OmniaIS.GeoPaloMetKsPalmerThompson.MetodoKl.Manuale
        ks2_palto_kl(ind) = 0
        ks2_palto_men(ind) = OmniaIS.GeoPaloMetKsPalmerThompson.MetodoN.eq1_3b_a
        ks2_palto_en(ind) = 0
    End Sub

    ''' <summary>
    ''' Fills scheda ind with default values: each method gets coefficient 1 and its default
    ''' parameters, and all three start inactive. tpre then decides the flags and description: only
    ''' tpre = 1 switches on the linear method with its description. Any other value, including the
    ''' 0 passed by the add and insert routines, leaves all methods off with the "disattivo"
    ''' description.
    ''' </summary>
    Friend Sub ks3_predef_scheda(ind As Integer,
                                 tpre As Integer)
        ks2_desc(ind) = String.Empty
        ' Modulo di reazione assegnato al variare della profondita'
        ks2_asseg_at(ind) = False
        ks2_asseg_co(ind) = 1
        ks2_asseg_kso(ind) = 0 ' interno (20111005 il dato viene aggiornato durante elaborazione)
        ' Modulo di reazione variabile linearmente con la profondita' z
        ks2_linea_at(ind) = False
        ks2_linea_co(ind) = 1
        ks2_linea_mks(ind) = OmniaIS.GeoPaloMetKsLineare.MetodoKs.Formula_mV
        ks2_linea_ta(ind) = 5
        ks2_linea_cb(ind) = 0
        ' The default Ki is the value returned by OmniaIS.Util.CalcolaLivello(0, 1, 2), so it
        ' follows whatever that routine computes.
        ks2_linea_ki(ind) = OmniaIS.Util.CalcolaLivello(0, 1, 2)
        ' Modulo di reazione verticale basato sul metodo Palmer-Thompson 1950
        ks2_palto_at(ind) = False
        ks2_palto_co(ind) = 1
        ks2_palto_mkl(ind) = OmniaIS.GeoPaloMetKsPalmerThompson.MetodoKl.Formula2_1d1
        ks2_palto_kl(ind) = 5
        ks2_palto_men(ind) = OmniaIS.GeoPaloMetKsPalmerThompson.MetodoN.eq1_3b_a
        ks2_palto_en(ind) = 0.5
        ' The common defaults are written first, so this Select only overrides the flag and
        ' description that differ between presets.
        Select Case tpre
            Case 1 ' interno
                ks2_linea_at(ind) = True
                ks2_desc(ind) = "Scheda per terreni non coesivi e coesivi."
            Case Else ' Generico, A0
                ks2_desc(ind) = "Modulo di reazione orizzontale disattivo."
        End Select
    End Sub

    ''' <summary>
    ''' Appends a scheda at index ks2_nro, the first free slot, using preset 0, so all methods are
    ''' off. The parallel arrays must already have room for that index. For example, with 3 schede
    ''' in slots 0 to 2, the new one goes to slot 3 and the count becomes 4.
    ''' </summary>
    Friend Sub ks3_aggiungi_scheda()
        ks3_predef_scheda(ks2_nro, 0) ' 20111005 era 1 ma i dati vengono dai dati generizie
        ' The count is raised only after the preset is written, because ks3_predef_scheda is given
        ' the old count as the target index.
        ks2_nro += 1
    End Sub
    ''' <summary>
    ''' Inserts a default scheda at ind, moving entries ind to ks2_nro - 1 up one place. The loop
    ''' runs from the top down, so each entry is copied before its own slot is overwritten. For
    ''' example, with ks2_nro = 3 and ind = 1 it copies 2 to 3, then 1 to 2, writes the preset into
    ''' 1 and sets ks2_nro to 4. When ind = ks2_nro the loop does not run and the call acts like
    ''' ks3_aggiungi_scheda. The arrays need room for index ks2_nro.
    ''' </summary>
    Friend Sub ks3_inserisci_scheda(ind As Integer)
        Dim iC1 As Integer
        For iC1 = ks2_nro - 1 To ind Step -1
            ks3_copia_scheda(iC1, iC1 + 1)
        Next
        ' After the shift, slot ind still holds a copy of its old content, so the preset must
        ' overwrite it here.
        ks3_predef_scheda(ind, 0) ' 20111005 era 1 ma i dati vengono dai dati generizie
        ks2_nro += 1
    End Sub
    ''' <summary>
    ''' Removes scheda psch by moving each later entry down one place, working from the bottom up so
    ''' no entry is lost. For example, with ks2_nro = 4 and psch = 1 it copies 2 to 1 and 3 to 2,
    ''' clears 3 and sets ks2_nro to 3. When psch is the last index the loop does not run, and only
    ''' the clear and the decrement take effect.
    ''' </summary>
    Friend Sub ks3_elimina_scheda(psch As Integer)
        Dim iC1 As Integer
        For iC1 = psch To ks2_nro - 2
            ks3_copia_scheda(iC1 + 1, iC1)
        Next
        ' After the shift, the last used slot holds a duplicate of the entry before it; resetting
        ' it leaves the slot past the new count zeroed.
        ks3_azzera_scheda(ks2_nro - 1)
        ks2_nro -= 1
    End Sub

    ''' <summary>
    ''' Resets each used scheda, 0 to ks2_nro - 1, then sets the count to 0. With ks2_nro already 0
    ''' the loop does not run and only the count is written. Slots past the count are not touched.
    ''' </summary>
    Friend Sub ks3_svuota_schede()
        Dim IscaKs As Integer
        For IscaKs = 0 To ks2_nro - 1
            ks3_azzera_scheda(IscaKs)
        Next
        ks2_nro = 0
    End Sub

    ''' <summary>
    ''' Copies every per-scheda field, description included, from punori to pundest, overwriting
    ''' pundest. Insert and delete rely on it to move whole schede, so a field left out here would
    ''' stay behind at its old index when schede shift.
    ''' </summary>
    Friend Sub ks3_copia_scheda(punori As Integer,
                                pundest As Integer)
        ks2_desc(pundest) = ks2_desc(punori)
        ' Modulo di reazione assegnato al variare della profondita'
        ks2_asseg_at(pundest) = ks2_asseg_at(punori)
        ks2_asseg_co(pundest) = ks2_asseg_co(punori)
        ks2_asseg_kso(pundest) = ks2_asseg_kso(punori)
        ' Modulo di reazione variabile linearmente con la profondita' z
        ks2_linea_at(pundest) = ks2_linea_at(punori)
        ks2_linea_co(pundest) = ks2_linea_co(punori)
        ks2_linea_mks(pundest) = ks2_linea_mks(punori)
        ks2_linea_ta(pundest) = ks2_linea_ta(punori)
        ks2_linea_cb(pundest) = ks2_linea_cb(punori)
        ks2_linea_ki(pundest) = ks2_linea_ki(punori)
        ' Modulo di reazione verticale basato sul metodo Palmer-Thompson 1950
        ks2_palto_at(pundest) = ks2_palto_at(punori)
        ks2_palto_co(pundest) = ks2_palto_co(punori)
        ks2_palto_mkl(pundest) = ks2_palto_mkl(punori)
        ks2_palto_kl(pundest) = ks2_palto_kl(punori)
        ks2_palto_men(pundest) = ks2_palto_men(punori)
        ks2_palto_en(pundest) = ks2_palto_en(punori)
    End Sub

    ''' <summary>
    ''' Returns True only when schede pt0 and pt1 match in every field checked here, and stops at
    ''' the first mismatch. The description is one of those fields, so two schede with equal method
    ''' data but different text are reported as different. The fields checked are the same ones
    ''' ks3_copia_scheda copies.
    ''' </summary>
    Friend Function ks3_uguale_scheda_(pt0 As Integer, pt1 As Integer) As Boolean

        If ks2_desc(pt0) <> ks2_desc(pt1) Then
            Return False
        End If
        ' Modulo di reazione assegnato al variare della profondita'
        If ks2_asseg_at(pt0) <> ks2_asseg_at(pt1) Then
            Return False
        End If
        If ks2_asseg_co(pt0) <> ks2_asseg_co(pt1) Then
            Return False
        End If
        If ks2_asseg_kso(pt0) <> ks2_asseg_kso(pt1) Then
            Return False
        End If
        ' Modulo di reazione variabile linearmente con la profondita' z
        If ks2_linea_at(pt0) <> ks2_linea_at(pt1) Then
            Return False
        End If
        If ks2_linea_co(pt0) <> ks2_linea_co(pt1) Then
            Return False
        End If
        If ks2_linea_mks(pt0) <> ks2_linea_mks(pt1) Then
            Return False
        End If
        If ks2_linea_ta(pt0) <> ks2_linea_ta(pt1) Then
            Return False
        End If
        If ks2_linea_cb(pt0) <> ks2_linea_cb(pt1) Then
            Return False
        End If
        If ks2_linea_ki(pt0) <> ks2_linea_ki(pt1) Then
            Return False
        End If
        ' Modulo di reazione verticale basato sul metodo Palmer-Thompson 1950
        If ks2_palto_at(pt0) <> ks2_palto_at(pt1) Then
            Return False
        End If
        If ks2_palto_co(pt0) <> ks2_palto_co(pt1) Then
            Return False
        End If
        If ks2_palto_mkl(pt0) <> ks2_palto_mkl(pt1) Then
            Return False
        End If
        If ks2_palto_kl(pt0) <> ks2_palto_kl(pt1) Then
            Return False
        End If
        If ks2_palto_men(pt0) <> ks2_palto_men(pt1) Then
            Return False
        End If
        If ks2_palto_en(pt0) <> ks2_palto_en(pt1) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Loads scheda ind from the method set mks: the flag, coefficient and parameters of each of
    ''' the three methods. The description is not part of the exchange, so ks2_desc(ind) keeps its
    ''' previous value. ks3_scrivi_insmetodi moves the same fields the other way.
    ''' </summary>
    Friend Sub ks3_leggi_insmetodi(ind As Integer,
                                   mks As OmniaIS.GeoPaloInsMetKs)
        ' Modulo di reazione assegnato al variare della profondita'
        ks2_asseg_at(ind) = mks.MetAssegnatoAttivo
        ks2_asseg_co(ind) = mks.MetAssegnatoCoef
        ks2_asseg_kso(ind) = mks.MetAssegnatoDati.ModuloReaz
        ' Modulo di reazione variabile linearmente con la profondita' z
        ks2_linea_at(ind) = mks.MetLineareAttivo
        ks2_linea_co(ind) = mks.MetLineareCoef
        ks2_linea_mks(ind) = mks.MetLineareDati.MetKs
        ks2_linea_ta(ind) = mks.MetLineareDati.TermA
        ks2_linea_cb(ind) = mks.MetLineareDati.CoeffB
        ks2_linea_ki(ind) = mks.MetLineareDati.CoeffKi
        ' Modulo di reazione verticale basato sul metodo Palmer-Thompson 1950
        ks2_palto_at(ind) = mks.MetPalmerThompsonAttivo
        ks2_palto_co(ind) = mks.MetPalmerThompsonCoef
        ks2_palto_mkl(ind) = mks.MetPalmerThompsonDati.MetKl
        ks2_palto_kl(ind) = mks.MetPalmerThompsonDati.ModuloKl
        ks2_palto_men(ind) = mks.MetPalmerThompsonDati.MetN
        ks2_palto_en(ind) = mks.MetPalmerThompsonDati.EspN
    End Sub
    ''' <summary>
    ''' Writes scheda ind into mks field by field, the mirror of ks3_leggi_insmetodi. The nested
    ''' MetAssegnatoDati, MetLineareDati and MetPalmerThompsonDati members are written member by
    ''' member rather than replaced, and no description is written.
    ''' </summary>
    Friend Sub ks3_scrivi_insmetodi(ind As Integer,
                                    mks As OmniaIS.GeoPaloInsMetKs)
        ' Modulo di reazione assegnato al variare della profondita'
        mks.MetAssegnatoAttivo = ks2_asseg_at(ind)
        mks.MetAssegnatoCoef = ks2_asseg_co(ind)
        mks.MetAssegnatoDati.ModuloReaz = ks2_asseg_kso(ind)
        ' Modulo di reazione variabile linearmente con la profondita' z
        mks.MetLineareAttivo = ks2_linea_at(ind)
        mks.MetLineareCoef = ks2_linea_co(ind)
        mks.MetLineareDati.MetKs = ks2_linea_mks(ind)
        mks.MetLineareDati.TermA = ks2_linea_ta(ind)
        mks.MetLineareDati.CoeffB = ks2_linea_cb(ind)
        mks.MetLineareDati.CoeffKi = ks2_linea_ki(ind)
        ' Modulo di reazione verticale basato sul metodo Palmer-Thompson 1950
        mks.MetPalmerThompsonAttivo = ks2_palto_at(ind)
        mks.MetPalmerThompsonCoef = ks2_palto_co(ind)
        mks.MetPalmerThompsonDati.MetKl = ks2_palto_mkl(ind)
        mks.MetPalmerThompsonDati.ModuloKl = ks2_palto_kl(ind)
        mks.MetPalmerThompsonDati.MetN = ks2_palto_men(ind)
        mks.MetPalmerThompsonDati.EspN = ks2_palto_en(ind)
    End Sub

#End Region

#Region " AccessoDati schede Carichi "

    ''' <summary>
    ''' Sets to 0 the qb, qs, ra, tr and ks cells for the infisso, trivellato, elica and micropalo
    ''' categories, under all three soil classes.
    ''' </summary>
    Friend Sub sd3_azzera()
        ' QLim da Resistenza punta
        sd2_qb_inf_nco = 0
        sd2_qb_inf_coe = 0
        sd2_qb_inf_roc = 0
        sd2_qb_tri_nco = 0
        sd2_qb_tri_coe = 0
        sd2_qb_tri_roc = 0
        sd2_qb_eli_nco = 0
        sd2_qb_eli_coe = 0
        sd2_qb_eli_roc = 0
        sd2_qb_mic_nco = 0
        sd2_qb_mic_coe = 0
        sd2_qb_mic_roc = 0
        ' QLim da Resistenza attrito
        sd2_qs_inf_nco = 0
        sd2_qs_inf_coe = 0
        sd2_qs_inf_roc = 0
        sd2_qs_tri_nco = 0
        sd2_qs_tri_coe = 0
        sd2_qs_tri_roc = 0
        sd2_qs_eli_nco = 0
        sd2_qs_eli_coe = 0
        sd2_qs_eli_roc = 0
        sd2_qs_mic_nco = 0
        sd2_qs_mic_coe = 0
        sd2_qs_mic_roc = 0
        ' Rapporto area di attrito e area punta
        sd2_ra_inf_nco = 0
        sd2_ra_inf_coe = 0
        sd2_ra_inf_roc = 0
        sd2_ra_tri_nco = 0
        sd2_ra_tri_coe = 0
        sd2_ra_tri_roc = 0
        sd2_ra_eli_nco = 0
        sd2_ra_eli_coe = 0
        sd2_ra_eli_roc = 0
        sd2_ra_mic_nco = 0
        sd2_ra_mic_coe = 0
        sd2_ra_mic_roc = 0
        ' Carico sui pali causato dall'azione tangenziale orizzontale
        sd2_tr_inf_nco = 0
        sd2_tr_inf_coe = 0
        sd2_tr_inf_roc = 0
        sd2_tr_tri_nco = 0
        sd2_tr_tri_coe = 0
        sd2_tr_tri_roc = 0
        sd2_tr_eli_nco = 0
        sd2_tr_eli_coe = 0
        sd2_tr_eli_roc = 0
        sd2_tr_mic_nco = 0
        sd2_tr_mic_coe = 0
        sd2_tr_mic_roc = 0
        ' modulo di reazione orizzontale
        sd2_ks_inf_nco = 0
        sd2_ks_inf_coe = 0
        sd2_ks_inf_roc = 0
        sd2_ks_tri_nco = 0
        sd2_ks_tri_coe = 0
        sd2_ks_tri_roc = 0
        sd2_ks_eli_nco = 0
        sd2_ks_eli_coe = 0
        sd2_ks_eli_roc = 0
        sd2_ks_mic_nco = 0
        sd2_ks_mic_coe = 0
        sd2_ks_mic_roc = 0
    End Sub

    ''' <summary>
    ''' Loads default values into the qb, qs and ra tables. For infisso, trivellato and elica, each
    ''' soil class takes its own argument: the _nco, _coe and _roc values. Micropalo and avvitato
    ''' take their own arguments, with the rock exceptions noted below.
    ''' </summary>
    Friend Sub sd3_predef_ve(qb_nco As Integer, qb_coe As Integer, qb_roc As Integer, qb_mic As Integer, qb_avv As Integer,
                             qs_nco As Integer, qs_coe As Integer, qs_roc As Integer, qs_mic As Integer, qs_avv As Integer)
        ' qLim da resistenza di punta
        sd2_qb_inf_nco = qb_nco
        sd2_qb_inf_coe = qb_coe
        sd2_qb_inf_roc = qb_roc
        sd2_qb_tri_nco = qb_nco
        sd2_qb_tri_coe = qb_coe
        sd2_qb_tri_roc = qb_roc
        sd2_qb_eli_nco = qb_nco
        sd2_qb_eli_coe = qb_coe
        sd2_qb_eli_roc = qb_roc
        sd2_qb_mic_nco = qb_mic
        sd2_qb_mic_coe = qb_mic
        sd2_qb_mic_roc = qb_mic

        ' Avvitato takes qb_avv for non-cohesive and cohesive soil, but qb_roc for rock.
        sd2_qb_avv_nco = qb_avv
        sd2_qb_avv_coe = qb_avv
        sd2_qb_avv_roc = qb_roc

        ' qLim da resistenza di attrito
        sd2_qs_inf_nco = qs_nco
        sd2_qs_inf_coe = qs_coe
        sd2_qs_inf_roc = qs_roc
        sd2_qs_tri_nco = qs_nco
        sd2_qs_tri_coe = qs_coe
        sd2_qs_tri_roc = qs_roc
        sd2_qs_eli_nco = qs_nco
        sd2_qs_eli_coe = qs_coe
        sd2_qs_eli_roc = qs_roc
        ' Micropalo takes qs_mic for non-cohesive and cohesive soil but qs_roc for rock, unlike
        ' the qb table, where all three micropalo cells take qb_mic.
        sd2_qs_mic_nco = qs_mic
        sd2_qs_mic_coe = qs_mic
        sd2_qs_mic_roc = qs_roc

        sd2_qs_avv_nco = qs_avv
        sd2_qs_avv_coe = qs_avv
        sd2_qs_avv_roc = qs_roc
        ' Rapporto area di attrito e area punta
        sd2_ra_inf_nco = 2
        sd2_ra_inf_coe = 1
        sd2_ra_inf_roc = 0
        sd2_ra_tri_nco = 2
        sd2_ra_tri_coe = 1
        sd2_ra_tri_roc = 0
        sd2_ra_eli_nco = 2
        sd2_ra_eli_coe = 1
        sd2_ra_eli_roc = 0
        sd2_ra_mic_nco = 2
        sd2_ra_mic_coe = 1
        sd2_ra_mic_roc = 0

        sd2_ra_avv_nco = 2
        sd2_ra_avv_coe = 1
        sd2_ra_avv_roc = 0
    End Sub

    ''' <summary>
    ''' Loads default values into the tr and ks tables. Infisso, trivellato and elica take the three
    ''' per-soil arguments, while micropalo takes its single value, tr_mic or ks_mic, for all three
    ''' soils.
    ''' </summary>
    Friend Sub sd3_predef_or(tr_nco As Integer, tr_coe As Integer, tr_roc As Integer, tr_mic As Integer,
                             ks_nco As Integer, ks_coe As Integer, ks_roc As Integer, ks_mic As Integer)
        ' Azione tangenziale orizzontale per attrito negativo
        sd2_tr_inf_nco = tr_nco
        sd2_tr_inf_coe = tr_coe
        sd2_tr_inf_roc = tr_roc
        sd2_tr_tri_nco = tr_nco
        sd2_tr_tri_coe = tr_coe
        sd2_tr_tri_roc = tr_roc
        sd2_tr_eli_nco = tr_nco
        sd2_tr_eli_coe = tr_coe
        sd2_tr_eli_roc = tr_roc
        sd2_tr_mic_nco = tr_mic
        sd2_tr_mic_coe = tr_mic
        sd2_tr_mic_roc = tr_mic

        ' Avvitato has no argument of its own here and copies the per-soil values used by infisso,
        ' trivellato and elica.
        sd2_tr_avv_nco = tr_nco
        sd2_tr_avv_coe = tr_coe
        sd2_tr_avv_roc = tr_roc

        ' modulo di reazione orizzontale
        sd2_ks_inf_nco = ks_nco
        sd2_ks_inf_coe = ks_coe
        sd2_ks_inf_roc = ks_roc
        sd2_ks_tri_nco = ks_nco
        sd2_ks_tri_coe = ks_coe
        sd2_ks_tri_roc = ks_roc
        sd2_ks_eli_nco = ks_nco
        sd2_ks_eli_coe = ks_coe
        sd2_ks_eli_roc = ks_roc
        sd2_ks_mic_nco = ks_mic
        sd2_ks_mic_coe = ks_mic
        sd2_ks_mic_roc = ks_mic

        sd2_ks_avv_nco = ks_nco
        sd2_ks_avv_coe = ks_coe
        sd2_ks_avv_roc = ks_roc

    End Sub

    ''' <summary>
    ''' Returns the qb cell for pile category cp and soil class ct. Coesivo and TerrenoOrganico read
    ''' the same cohesive cell, so they always give the same result; for example, Trivellato with
    ''' TerrenoOrganico returns sd2_qb_tri_coe.
    ''' </summary>
    Friend Function sd3_scheda_qb_(cp As Module1.CategoriaPalo,
                                   ct As Module1.CategoriaTerreno) As Integer
        Select Case cp
            Case Module1.CategoriaPalo.Infisso
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_qb_inf_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_qb_inf_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_qb_inf_roc
                End Select
            Case Module1.CategoriaPalo.Trivellato
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_qb_tri_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_qb_tri_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_qb_tri_roc
                End Select
            Case Module1.CategoriaPalo.ElicaContinua
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_qb_eli_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_qb_eli_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_qb_eli_roc
                End Select
            Case Module1.CategoriaPalo.MicroPalo
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_qb_mic_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_qb_mic_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_qb_mic_roc
                End Select
            Case Module1.CategoriaPalo.Avvitato
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_qb_avv_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_qb_avv_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_qb_avv_roc
                End Select
        End Select
        ' Reached when cp or ct matches none of the cases. Since sd3_azzera also stores 0, a zero
        ' result does not tell an unmatched pair from a cleared cell.
        Return 0
    End Function

    ''' <summary>
    ''' Stores psch in the qb cell chosen by cp and ct, using the mapping sd3_scheda_qb_ reads from.
    ''' Writing with TerrenoOrganico changes the cohesive cell, and so also the value read for
    ''' Coesivo. An unmatched pair changes nothing.
    ''' </summary>
    Friend Sub sd3_scheda_qb_imp(cp As Module1.CategoriaPalo,
                                 ct As Module1.CategoriaTerreno,
                                 psch As Integer)
        Select Case cp
            Case Module1.CategoriaPalo.Infisso
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        sd2_qb_inf_coe = psch
                    Case Module1.CategoriaTerreno.NonCoesivo
                        sd2_qb_inf_nco = psch
                    Case Module1.CategoriaTerreno.Roccia
                        sd2_qb_inf_roc = psch
                End Select
            Case Module1.CategoriaPalo.Trivellato
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        sd2_qb_tri_coe = psch
                    Case Module1.CategoriaTerreno.NonCoesivo
                        sd2_qb_tri_nco = psch
                    Case Module1.CategoriaTerreno.Roccia
                        sd2_qb_tri_roc = psch
                End Select
            Case Module1.CategoriaPalo.ElicaContinua
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        sd2_qb_eli_coe = psch
                    Case Module1.CategoriaTerreno.NonCoesivo
                        sd2_qb_eli_nco = psch
                    Case Module1.CategoriaTerreno.Roccia
                        sd2_qb_eli_roc = psch
                End Select
            Case Module1.CategoriaPalo.MicroPalo
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        sd2_qb_mic_coe = psch
                    Case Module1.CategoriaTerreno.NonCoesivo
                        sd2_qb_mic_nco = psch
                    Case Module1.CategoriaTerreno.Roccia
                        sd2_qb_mic_roc = psch
                End Select
            Case Module1.CategoriaPalo.Avvitato
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        sd2_qb_avv_coe = psch
                    Case Module1.CategoriaTerreno.NonCoesivo
                        sd2_qb_avv_nco = psch
                    Case Module1.CategoriaTerreno.Roccia
                        sd2_qb_avv_roc = psch
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Reports whether the value isch is held in any of the fifteen qb cells (five pile categories
    ''' times three soil classes). It returns True on the first hit and False only when no cell
    ''' holds isch.
    ''' </summary>
    Friend Function sd3_scheda_qb_utilizzata_(isch As Integer) As Boolean
        If sd2_qb_inf_nco = isch Then Return True
        If sd2_qb_inf_coe = isch Then Return True
        If sd2_qb_inf_roc = isch Then Return True
        If sd2_qb_tri_nco = isch Then Return True
        If sd2_qb_tri_coe = isch Then Return True
        If sd2_qb_tri_roc = isch Then Return True
        If sd2_qb_eli_nco = isch Then Return True
        If sd2_qb_eli_coe = isch Then Return True
        If sd2_qb_eli_roc = isch Then Return True
        If sd2_qb_mic_nco = isch Then Return True
        If sd2_qb_mic_coe = isch Then Return True
        If sd2_qb_mic_roc = isch Then Return True

        If sd2_qb_avv_nco = isch Then Return True
        If sd2_qb_avv_coe = isch Then Return True
        If sd2_qb_avv_roc = isch Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Same lookup as sd3_scheda_qb_ but over the qs table, with the same shared cohesive and
    ''' organic cell and 0 for an unmatched pair.
    ''' </summary>
    Friend Function sd3_scheda_qs_(cp As Module1.CategoriaPalo,
                                   ct As Module1.CategoriaTerreno) As Integer
        Select Case cp
            Case Module1.CategoriaPalo.Infisso
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_qs_inf_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_qs_inf_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_qs_inf_roc
                End Select
            Case Module1.CategoriaPalo.Trivellato
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_qs_tri_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_qs_tri_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_qs_tri_roc
                End Select
            Case Module1.CategoriaPalo.ElicaContinua
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_qs_eli_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_qs_eli_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_qs_eli_roc
                End Select
            Case Module1.CategoriaPalo.MicroPalo
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_qs_mic_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_qs_mic_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_qs_mic_roc
                End Select
            Case Module1.CategoriaPalo.Avvitato
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_qs_avv_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_qs_avv_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_qs_avv_roc
                End Select
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Setter for the qs table, using the mapping sd3_scheda_qs_ reads from. TerrenoOrganico writes
    ''' the cohesive cell, and an unmatched pair changes nothing.
    ''' </summary>
    Friend Sub sd3_scheda_qs_imp(cp As Module1.CategoriaPalo,
                                 ct As Module1.CategoriaTerreno,
                                 psch As Integer)
        Select Case cp
            Case Module1.CategoriaPalo.Infisso
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        sd2_qs_inf_coe = psch
                    Case Module1.CategoriaTerreno.NonCoesivo
                        sd2_qs_inf_nco = psch
                    Case Module1.CategoriaTerreno.Roccia
                        sd2_qs_inf_roc = psch
                End Select
            Case Module1.CategoriaPalo.Trivellato
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        sd2_qs_tri_coe = psch
                    Case Module1.CategoriaTerreno.NonCoesivo
                        sd2_qs_tri_nco = psch
                    Case Module1.CategoriaTerreno.Roccia
                        sd2_qs_tri_roc = psch
                End Select
            Case Module1.CategoriaPalo.ElicaContinua
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        sd2_qs_eli_coe = psch
                    Case Module1.CategoriaTerreno.NonCoesivo
                        sd2_qs_eli_nco = psch
                    Case Module1.CategoriaTerreno.Roccia
                        sd2_qs_eli_roc = psch
                End Select
            Case Module1.CategoriaPalo.MicroPalo
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        sd2_qs_mic_coe = psch
                    Case Module1.CategoriaTerreno.NonCoesivo
                        sd2_qs_mic_nco = psch
                    Case Module1.CategoriaTerreno.Roccia
                        sd2_qs_mic_roc = psch
                End Select
            Case Module1.CategoriaPalo.Avvitato
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        sd2_qs_avv_coe = psch
                    Case Module1.CategoriaTerreno.NonCoesivo
                        sd2_qs_avv_nco = psch
                    Case Module1.CategoriaTerreno.Roccia
                        sd2_qs_avv_roc = psch
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Checks the fifteen qs cells for isch the same way sd3_scheda_qb_utilizzata_ checks the qb
    ''' cells.
    ''' </summary>
    Friend Function sd3_scheda_qs_utilizzata_(isch As Integer) As Boolean
        If sd2_qs_inf_nco = isch Then Return True
        If sd2_qs_inf_coe = isch Then Return True
        If sd2_qs_inf_roc = isch Then Return True
        If sd2_qs_tri_nco = isch Then Return True
        If sd2_qs_tri_coe = isch Then Return True
        If sd2_qs_tri_roc = isch Then Return True
        If sd2_qs_eli_nco = isch Then Return True
        If sd2_qs_eli_coe = isch Then Return True
        If sd2_qs_eli_roc = isch Then Return True
        If sd2_qs_mic_nco = isch Then Return True
        If sd2_qs_mic_coe = isch Then Return True
        If sd2_qs_mic_roc = isch Then Return True

        If sd2_qs_avv_nco = isch Then Return True
        If sd2_qs_avv_coe = isch Then Return True
        If sd2_qs_avv_roc = isch Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Reads the ra cell for cp and ct with the same mapping as the qb and qs getters. After
    ''' sd3_predef_ve, every category gives 2 for non-cohesive, 1 for cohesive or organic, and 0 for
    ''' rock. An unmatched pair gives 0.
    ''' </summary>
    Friend Function sd3_scheda_ra_(cp As Module1.CategoriaPalo,
                                   ct As Module1.CategoriaTerreno) As Integer
        Select Case cp
            Case Module1.CategoriaPalo.Infisso
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_ra_inf_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_ra_inf_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_ra_inf_roc
                End Select
            Case Module1.CategoriaPalo.Trivellato
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_ra_tri_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_ra_tri_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_ra_tri_roc
                End Select
            Case Module1.CategoriaPalo.ElicaContinua
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_ra_eli_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_ra_eli_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_ra_eli_roc
                End Select
            Case Module1.CategoriaPalo.MicroPalo
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_ra_mic_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_ra_mic_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_ra_mic_roc
                End Select
            Case Module1.CategoriaPalo.Avvitato
                Select Case ct
                    Case Module1.CategoriaTerreno.Coesivo, Module1.CategoriaTerreno.TerrenoOrganico
                        Return sd2_ra_avv_coe
                    Case Module1.CategoriaTerreno.NonCoesivo
                        Return sd2_ra_avv_nco
                    Case Module1.CategoriaTerreno.Roccia
                        Return sd2_ra_avv_roc
                End Select
        End Select
        Return 0
    End Function

#End Region

End Class
