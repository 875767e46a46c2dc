' Keeps two indexed lists of cards, tr and ks, consistent with everything that points into them by
' position, and caps the growth of the ks list and of the three NTC08 lists. References live in
' two places: per-column entries of pm2_istr and pm2_isks, and fifteen scalar sd2_tr_* and
' sd2_ks_* fields for each list. Every routine that removes, inserts or clears cards first calls
' the matching tr3_ or ks3_ list routine, then walks both reference stores and renumbers them, so
' that each surviving reference still names the same card. The add and duplicate functions return
' 1, without changing anything, when the list is already full, and 0 otherwise.
Partial Friend Class DBPalificate
    'puntate
    'stratigrafie
    'scheda attrito 
    'schedaks
    'vincoli scheda attrito
    'vincoli scheda ks
    'NTC08

    Friend Sub db3_elimina_schedatr(ByVal ind As Integer)
        ' Removes tr card ind, then renumbers every reference to match the shorter list:
        ' references to ind are dropped, and references above ind move down by one.
        tr3_elimina_scheda(ind)
        ' For each pm2 entry c, only the first st2_strnro(pm2_ist(c)) columns of pm2_istr are
        ' visited, so the row's stored width depends on the value held in pm2_ist(c). Later
        ' columns are left as they are.
        For c As Integer = 0 To pm2_nro - 1
            For d As Integer = 0 To st2_strnro(pm2_ist(c)) - 1
                ' A column that pointed at the deleted card is marked -1, meaning no card
                ' assigned.
                If pm2_istr(c, d) = ind Then
                    pm2_istr(c, d) = -1
                ElseIf pm2_istr(c, d) > ind Then
                    pm2_istr(c, d) -= 1
                End If
            Next
        Next
        ' The scalar references follow the same shift rule, but a scalar that pointed at the
        ' deleted card falls back to card 0 rather than -1. The same pattern repeats for all
        ' fifteen sd2_tr_* fields below.
        If sd2_tr_inf_nco = ind Then
            sd2_tr_inf_nco = 0
        ElseIf sd2_tr_inf_nco > ind Then
            sd2_tr_inf_nco -= 1
        End If
        If sd2_tr_inf_coe = ind Then
            sd2_tr_inf_coe = 0
        ElseIf sd2_tr_inf_coe > ind Then
            sd2_tr_inf_coe -= 1
        End If
        If sd2_tr_inf_roc = ind Then
            sd2_tr_inf_roc = 0
        ElseIf sd2_tr_inf_roc > ind Then
            sd2_tr_inf_roc -= 1
        End If
        If sd2_tr_tri_nco = ind Then
            sd2_tr_tri_nco = 0
        ElseIf sd2_tr_tri_nco > ind Then
            sd2_tr_tri_nco -= 1
        End If
        If sd2_tr_tri_coe = ind Then
            sd2_tr_tri_coe = 0
        ElseIf sd2_tr_tri_coe > ind Then
            sd2_tr_tri_coe -= 1
        End If
        If sd2_tr_tri_roc = ind Then
            sd2_tr_tri_roc = 0
        ElseIf sd2_tr_tri_roc > ind Then
            sd2_tr_tri_roc -= 1
        End If
        If sd2_tr_eli_nco = ind Then
            sd2_tr_eli_nco = 0
        ElseIf sd2_tr_eli_nco > ind Then
            sd2_tr_eli_nco -= 1
        End If
        If sd2_tr_eli_coe = ind Then
            sd2_tr_eli_coe = 0
        ElseIf sd2_tr_eli_coe > ind Then
            sd2_tr_eli_coe -= 1
        End If
        If sd2_tr_eli_roc = ind Then
            sd2_tr_eli_roc = 0
        ElseIf sd2_tr_eli_roc > ind Then
            sd2_tr_eli_roc -= 1
        End If
        If sd2_tr_mic_nco = ind Then
            sd2_tr_mic_nco = 0
        ElseIf sd2_tr_mic_nco > ind Then
            sd2_tr_mic_nco -= 1
        End If
        If sd2_tr_mic_coe = ind Then
            sd2_tr_mic_coe = 0
        ElseIf sd2_tr_mic_coe > ind Then
            sd2_tr_mic_coe -= 1
        End If
        If sd2_tr_mic_roc = ind Then
            sd2_tr_mic_roc = 0
        ElseIf sd2_tr_mic_roc > ind Then
            sd2_tr_mic_roc -= 1
        End If
        If sd2_tr_avv_nco = ind Then
            sd2_tr_avv_nco = 0
        ElseIf sd2_tr_avv_nco > ind Then
            sd2_tr_avv_nco -= 1
        End If
        If sd2_tr_avv_coe = ind Then
            sd2_tr_avv_coe = 0
        ElseIf sd2_tr_avv_coe > ind Then
            sd2_tr_avv_coe -= 1
        End If
        If sd2_tr_avv_roc = ind Then
            sd2_tr_avv_roc = 0
        ElseIf sd2_tr_avv_roc > ind Then
            sd2_tr_avv_roc -= 1
        End If
    End Sub

    ''' <summary>
    ''' Resets the tr list to a fresh state. Every pm2_istr column becomes -1, every scalar tr
    ''' reference becomes 0, and then the list itself is emptied and refilled.
    ''' </summary>
    Friend Sub db3_svuota_schedetr()
        For c As Integer = 0 To pm2_nro - 1
            For d As Integer = 0 To st2_strnro(pm2_ist(c)) - 1
                pm2_istr(c, d) = -1
            Next
        Next
        ' Card 0 is the default target for the scalar references, matching how
        ' db3_elimina_schedatr falls back when a referenced card is deleted.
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
        sd2_tr_avv_nco = 0
        sd2_tr_avv_coe = 0
        sd2_tr_avv_roc = 0
        ' The tr3_aggiungi_scheda call after emptying the list provides a card at index 0 for the
        ' scalar references just reset to 0 to point at.
        tr3_svuota_schede()
        tr3_aggiungi_scheda()
    End Sub

    ''' <summary>
    ''' Removes later cards that tr3_uguale_scheda_ reports equal to an earlier one. Any reference
    ''' to a removed duplicate is redirected to the earlier, equal card, and every reference above
    ''' it is shifted down.
    ''' </summary>
    Friend Sub db3_elimina_schedetr_duplicate()
        Dim c As Integer = 0
        ' tr2_nro is reread on each test because deletions inside the loop shorten the list.
        Do While c < tr2_nro
            ' Only cards after c are compared, so the survivor of each equal group is always the
            ' lowest-indexed one.
            Dim d As Integer = c + 1
            Do While d < tr2_nro
                ' After tr3_elimina_scheda(d), the card that followed d now sits at d. That is why
                ' d is not advanced on this branch.
                If tr3_uguale_scheda_(c, d) Then
                    tr3_elimina_scheda(d)
                    For e As Integer = 0 To pm2_nro - 1
                        For f As Integer = 0 To st2_strnro(pm2_ist(e)) - 1
                            ' Because d > c, the shift never touches a reference to c itself. For
                            ' example, with cards 0 to 4 where 3 equals 1, deleting 3 turns
                            ' references to 3 into 1 and references to 4 into 3.
                            If pm2_istr(e, f) > d Then
                                pm2_istr(e, f) -= 1
                            ElseIf pm2_istr(e, f) = d Then
                                ' The redirect replaces the -1 or 0 fallback used by a plain
                                ' delete, since an equal card exists to take over.
                                pm2_istr(e, f) = c
                            End If
                        Next
                    Next
                    ' Each scalar tr reference gets the same two-way remap as the columns: equal
                    ' to d becomes c, and above d is decremented.
                    If sd2_tr_inf_nco = d Then
                        sd2_tr_inf_nco = c
                    ElseIf sd2_tr_inf_nco > d Then
                        sd2_tr_inf_nco -= 1
                    End If
                    If sd2_tr_inf_coe = d Then
                        sd2_tr_inf_coe = c
                    ElseIf sd2_tr_inf_coe > d Then
                        sd2_tr_inf_coe -= 1
                    End If
                    If sd2_tr_inf_roc = d Then
                        sd2_tr_inf_roc = c
                    ElseIf sd2_tr_inf_roc > d Then
                        sd2_tr_inf_roc -= 1
                    End If
                    If sd2_tr_tri_nco = d Then
                        sd2_tr_tri_nco = c
                    ElseIf sd2_tr_tri_nco > d Then
                        sd2_tr_tri_nco -= 1
                    End If
                    If sd2_tr_tri_coe = d Then
                        sd2_tr_tri_coe = c
                    ElseIf sd2_tr_tri_coe > d Then
                        sd2_tr_tri_coe -= 1
                    End If
                    If sd2_tr_tri_roc = d Then
                        sd2_tr_tri_roc = c
                    ElseIf sd2_tr_tri_roc > d Then
                        sd2_tr_tri_roc -= 1
                    End If
                    If sd2_tr_eli_nco = d Then
                        sd2_tr_eli_nco = c
                    ElseIf sd2_tr_eli_nco > d Then
                        sd2_tr_eli_nco -= 1
                    End If
                    If sd2_tr_eli_coe = d Then
                        sd2_tr_eli_coe = c
                    ElseIf sd2_tr_eli_coe > d Then
                        sd2_tr_eli_coe -= 1
                    End If
                    If sd2_tr_eli_roc = d Then
                        sd2_tr_eli_roc = c
                    ElseIf sd2_tr_eli_roc > d Then
                        sd2_tr_eli_roc -= 1
                    End If
                    If sd2_tr_mic_nco = d Then
                        sd2_tr_mic_nco = c
                    ElseIf sd2_tr_mic_nco > d Then
                        sd2_tr_mic_nco -= 1
                    End If
                    If sd2_tr_mic_coe = d Then
                        sd2_tr_mic_coe = c
                    ElseIf sd2_tr_mic_coe > d Then
                        sd2_tr_mic_coe -= 1
                    End If
                    If sd2_tr_mic_roc = d Then
                        sd2_tr_mic_roc = c
                    ElseIf sd2_tr_mic_roc > d Then
                        sd2_tr_mic_roc -= 1
                    End If
                    If sd2_tr_avv_nco = d Then
                        sd2_tr_avv_nco = c
                    ElseIf sd2_tr_avv_nco > d Then
                        sd2_tr_avv_nco -= 1
                    End If
                    If sd2_tr_avv_coe = d Then
                        sd2_tr_avv_coe = c
                    ElseIf sd2_tr_avv_coe > d Then
                        sd2_tr_avv_coe -= 1
                    End If
                    If sd2_tr_avv_roc = d Then
                        sd2_tr_avv_roc = c
                    ElseIf sd2_tr_avv_roc > d Then
                        sd2_tr_avv_roc -= 1
                    End If
                Else
                    ' The index advances only when no deletion happened, so the card shifted into
                    ' slot d is also compared against c.
                    d += 1
                End If
            Loop
            ' Card c now has no later duplicates left, because every equal later card was removed
            ' while d scanned to the end.
            c += 1
        Loop
    End Sub

    ''' <summary>
    ''' Deletes tr cards that neither pm3_schedatr_utilizzata_ nor sd3_scheda_tr_utilizzata_ reports
    ''' as used, and shifts down the references above each deleted card.
    ''' </summary>
    Friend Sub db3_elimina_schedetr_inutilizzate()
        Dim c As Integer = 0
        ' The tr2_nro > 1 guard stops the loop once a single card is left, so at least one card
        ' always remains, even if it is unused.
        Do While c < tr2_nro AndAlso tr2_nro > 1
            If Not pm3_schedatr_utilizzata_(c) AndAlso Not sd3_scheda_tr_utilizzata_(c) Then
                tr3_elimina_scheda(c)
                For d As Integer = 0 To pm2_nro - 1
                    For e As Integer = 0 To st2_strnro(pm2_ist(d)) - 1
                        ' No reference equal to c is remapped here; the code only adjusts the
                        ' indices above the deleted slot, which renumbers references to cards
                        ' after c.
                        If pm2_istr(d, e) > c Then
                            pm2_istr(d, e) -= 1
                        End If
                    Next
                Next
                ' With c = 1 removed, a scalar holding 3 becomes 2, while one holding 0 stays 0.
                If sd2_tr_inf_nco > c Then
                    sd2_tr_inf_nco -= 1
                End If
                If sd2_tr_inf_coe > c Then
                    sd2_tr_inf_coe -= 1
                End If
                If sd2_tr_inf_roc > c Then
                    sd2_tr_inf_roc -= 1
                End If
                If sd2_tr_tri_nco > c Then
                    sd2_tr_tri_nco -= 1
                End If
                If sd2_tr_tri_coe > c Then
                    sd2_tr_tri_coe -= 1
                End If
                If sd2_tr_tri_roc > c Then
                    sd2_tr_tri_roc -= 1
                End If
                If sd2_tr_eli_nco > c Then
                    sd2_tr_eli_nco -= 1
                End If
                If sd2_tr_eli_coe > c Then
                    sd2_tr_eli_coe -= 1
                End If
                If sd2_tr_eli_roc > c Then
                    sd2_tr_eli_roc -= 1
                End If
                If sd2_tr_mic_nco > c Then
                    sd2_tr_mic_nco -= 1
                End If
                If sd2_tr_mic_coe > c Then
                    sd2_tr_mic_coe -= 1
                End If
                If sd2_tr_mic_roc > c Then
                    sd2_tr_mic_roc -= 1
                End If
                If sd2_tr_avv_nco > c Then
                    sd2_tr_avv_nco -= 1
                End If
                If sd2_tr_avv_coe > c Then
                    sd2_tr_avv_coe -= 1
                End If
                If sd2_tr_avv_roc > c Then
                    sd2_tr_avv_roc -= 1
                End If
            Else
                ' c advances only for a kept card. After a deletion, the next card has moved into
                ' slot c and is tested on the next pass.
                c += 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' The ks list holds at most 100 cards. At 100 or more the function returns 1 and adds nothing;
    ''' otherwise it adds a card and returns 0.
    ''' </summary>
    Friend Function db3_aggiungi_schedaks() As Integer
        If ks2_nro >= 100 Then
            Return 1
        End If
        ks3_aggiungi_scheda()
        Return 0
    End Function

    ''' <summary>
    ''' Appends a copy of ks card ind, under the same 100-card limit and the same 1/0 result.
    ''' </summary>
    Friend Function db3_duplica_schedaks(ByVal ind As Integer) As Integer
        If ks2_nro >= 100 Then
            Return 1
        End If
        ks3_aggiungi_scheda()
        ' The copy target ks2_nro - 1 is read after the add call, so it names the newly appended
        ' slot. For example, with 3 cards, duplicating card 1 copies it into slot 3.
        ks3_copia_scheda(ind, ks2_nro - 1)
        Return 0
    End Function

    ''' <summary>
    ''' Inserts a new ks card at position ind, under the 100-card limit, and pushes up every
    ''' reference at or after ind so each still names the same card.
    ''' </summary>
    Friend Function db3_inserisci_schedaks(ByVal ind As Integer) As Integer
        If ks2_nro >= 100 Then
            Return 1
        End If
        ' The list is changed before the references are renumbered. The renumbering only does
        ' arithmetic on stored indices, so it does not read the list.
        ks3_inserisci_scheda(ind)
        For c As Integer = 0 To pm2_nro - 1
            For d As Integer = 0 To st2_strnro(pm2_ist(c)) - 1
                ' The comparison is >= because the card formerly at ind has moved to ind + 1. With
                ' ind = 2, a column holding 2 becomes 3 and a column holding 1 stays 1. Columns
                ' holding -1 are never raised.
                If pm2_isks(c, d) >= ind Then
                    pm2_isks(c, d) += 1
                End If
            Next
        Next
        ' The fifteen sd2_ks_* scalars get the same >= ind increment, which keeps them aligned
        ' with the shifted cards.
        If sd2_ks_inf_nco >= ind Then
            sd2_ks_inf_nco += 1
        End If
        If sd2_ks_inf_coe >= ind Then
            sd2_ks_inf_coe += 1
        End If
        If sd2_ks_inf_roc >= ind Then
            sd2_ks_inf_roc += 1
        End If
        If sd2_ks_tri_nco >= ind Then
            sd2_ks_tri_nco += 1
        End If
        If sd2_ks_tri_coe >= ind Then
            sd2_ks_tri_coe += 1
        End If
        If sd2_ks_tri_roc >= ind Then
            sd2_ks_tri_roc += 1
        End If
        If sd2_ks_eli_nco >= ind Then
            sd2_ks_eli_nco += 1
        End If
        If sd2_ks_eli_coe >= ind Then
            sd2_ks_eli_coe += 1
        End If
        If sd2_ks_eli_roc >= ind Then
            sd2_ks_eli_roc += 1
        End If
        If sd2_ks_mic_nco >= ind Then
            sd2_ks_mic_nco += 1
        End If
        If sd2_ks_mic_coe >= ind Then
            sd2_ks_mic_coe += 1
        End If
        If sd2_ks_mic_roc >= ind Then
            sd2_ks_mic_roc += 1
        End If
        If sd2_ks_avv_nco >= ind Then
            sd2_ks_avv_nco += 1
        End If
        If sd2_ks_avv_coe >= ind Then
            sd2_ks_avv_coe += 1
        End If
        If sd2_ks_avv_roc >= ind Then
            sd2_ks_avv_roc += 1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Deletes ks card ind, following the same rules as db3_elimina_schedatr. Columns of pm2_isks
    ''' that pointed at it become -1, and scalars that pointed at it fall back to 0. Higher indices
    ''' everywhere drop by one.
    ''' </summary>
    Friend Sub db3_elimina_schedaks(ByVal ind As Integer)
        ks3_elimina_scheda(ind)
        For c As Integer = 0 To pm2_nro - 1
            For d As Integer = 0 To st2_strnro(pm2_ist(c)) - 1
                ' Only the first st2_strnro(pm2_ist(c)) columns of each pm2 entry are checked, as
                ' in the tr version.
                If pm2_isks(c, d) = ind Then
                    pm2_isks(c, d) = -1
                ElseIf pm2_isks(c, d) > ind Then
                    pm2_isks(c, d) -= 1
                End If
            Next
        Next
        ' With ind = 1, a scalar holding 1 becomes 0, one holding 4 becomes 3, and one holding 0
        ' is unchanged.
        If sd2_ks_inf_nco = ind Then
            sd2_ks_inf_nco = 0
        ElseIf sd2_ks_inf_nco > ind Then
            sd2_ks_inf_nco -= 1
        End If
        If sd2_ks_inf_coe = ind Then
            sd2_ks_inf_coe = 0
        ElseIf sd2_ks_inf_coe > ind Then
            sd2_ks_inf_coe -= 1
        End If
        If sd2_ks_inf_roc = ind Then
            sd2_ks_inf_roc = 0
        ElseIf sd2_ks_inf_roc > ind Then
            sd2_ks_inf_roc -= 1
        End If
        If sd2_ks_tri_nco = ind Then
            sd2_ks_tri_nco = 0
        ElseIf sd2_ks_tri_nco > ind Then
            sd2_ks_tri_nco -= 1
        End If
        If sd2_ks_tri_coe = ind Then
            sd2_ks_tri_coe = 0
        ElseIf sd2_ks_tri_coe > ind Then
            sd2_ks_tri_coe -= 1
        End If
        If sd2_ks_tri_roc = ind Then
            sd2_ks_tri_roc = 0
        ElseIf sd2_ks_tri_roc > ind Then
            sd2_ks_tri_roc -= 1
        End If
        If sd2_ks_eli_nco = ind Then
            sd2_ks_eli_nco = 0
        ElseIf sd2_ks_eli_nco > ind Then
            sd2_ks_eli_nco -= 1
        End If
        If sd2_ks_eli_coe = ind Then
            sd2_ks_eli_coe = 0
        ElseIf sd2_ks_eli_coe > ind Then
            sd2_ks_eli_coe -= 1
        End If
        If sd2_ks_eli_roc = ind Then
            sd2_ks_eli_roc = 0
        ElseIf sd2_ks_eli_roc > ind Then
            sd2_ks_eli_roc -= 1
        End If
        If sd2_ks_mic_nco = ind Then
            sd2_ks_mic_nco = 0
        ElseIf sd2_ks_mic_nco > ind Then
            sd2_ks_mic_nco -= 1
        End If
        If sd2_ks_mic_coe = ind Then
            sd2_ks_mic_coe = 0
        ElseIf sd2_ks_mic_coe > ind Then
            sd2_ks_mic_coe -= 1
        End If
        If sd2_ks_mic_roc = ind Then
            sd2_ks_mic_roc = 0
        ElseIf sd2_ks_mic_roc > ind Then
            sd2_ks_mic_roc -= 1
        End If
        If sd2_ks_avv_nco = ind Then
            sd2_ks_avv_nco = 0
        ElseIf sd2_ks_avv_nco > ind Then
            sd2_ks_avv_nco -= 1
        End If
        If sd2_ks_avv_coe = ind Then
            sd2_ks_avv_coe = 0
        ElseIf sd2_ks_avv_coe > ind Then
            sd2_ks_avv_coe -= 1
        End If
        If sd2_ks_avv_roc = ind Then
            sd2_ks_avv_roc = 0
        ElseIf sd2_ks_avv_roc > ind Then
            sd2_ks_avv_roc -= 1
        End If
    End Sub

    ''' <summary>
    ''' Resets the ks list. All pm2_isks columns become -1 and all scalar ks references become 0,
    ''' then the list is emptied and refilled.
    ''' </summary>
    Friend Sub db3_svuota_schedeks()
        For c As Integer = 0 To pm2_nro - 1
            For d As Integer = 0 To st2_strnro(pm2_ist(c)) - 1
                pm2_isks(c, d) = -1
            Next
        Next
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
        sd2_ks_avv_nco = 0
        sd2_ks_avv_coe = 0
        sd2_ks_avv_roc = 0
        ' ks3_aggiungi_scheda runs after ks3_svuota_schede, so the list is refilled after emptying
        ' and index 0, which every scalar ks reference was just reset to, is meant to have a card.
        ks3_svuota_schede()
        ks3_aggiungi_scheda()
    End Sub

    ''' <summary>
    ''' Merges equal ks cards as db3_elimina_schedetr_duplicate does for tr. The later copy is
    ''' deleted, references to it move to the earlier card c, and references above it shift down.
    ''' </summary>
    Friend Sub db3_elimina_schedeks_duplicate()
        Dim c As Integer = 0
        Do While c < ks2_nro
            Dim d As Integer = c + 1
            Do While d < ks2_nro
                ' ks3_uguale_scheda_ decides equality. d stays put after a deletion, because the
                ' next card slides into slot d.
                If ks3_uguale_scheda_(c, d) Then
                    ks3_elimina_scheda(d)
                    For e As Integer = 0 To pm2_nro - 1
                        For f As Integer = 0 To st2_strnro(pm2_ist(e)) - 1
                            ' For example, if card 4 equals card 2, columns holding 4 become 2 and
                            ' columns holding 5 become 4.
                            If pm2_isks(e, f) > d Then
                                pm2_isks(e, f) -= 1
                            ElseIf pm2_isks(e, f) = d Then
                                pm2_isks(e, f) = c
                            End If
                        Next
                    Next
                    ' Scalar ks references follow the same rule: equal to d becomes c, and above d
                    ' is decremented.
                    If sd2_ks_inf_nco = d Then
                        sd2_ks_inf_nco = c
                    ElseIf sd2_ks_inf_nco > d Then
                        sd2_ks_inf_nco -= 1
                    End If
                    If sd2_ks_inf_coe = d Then
                        sd2_ks_inf_coe = c
                    ElseIf sd2_ks_inf_coe > d Then
                        sd2_ks_inf_coe -= 1
                    End If
                    If sd2_ks_inf_roc = d Then
                        sd2_ks_inf_roc = c
                    ElseIf sd2_ks_inf_roc > d Then
                        sd2_ks_inf_roc -= 1
                    End If
                    If sd2_ks_tri_nco = d Then
                        sd2_ks_tri_nco = c
                    ElseIf sd2_ks_tri_nco > d Then
                        sd2_ks_tri_nco -= 1
                    End If
                    If sd2_ks_tri_coe = d Then
                        sd2_ks_tri_coe = c
                    ElseIf sd2_ks_tri_coe > d Then
                        sd2_ks_tri_coe -= 1
                    End If
                    If sd2_ks_tri_roc = d Then
                        sd2_ks_tri_roc = c
                    ElseIf sd2_ks_tri_roc > d Then
                        sd2_ks_tri_roc -= 1
                    End If
                    If sd2_ks_eli_nco = d Then
                        sd2_ks_eli_nco = c
                    ElseIf sd2_ks_eli_nco > d Then
                        sd2_ks_eli_nco -= 1
                    End If
                    If sd2_ks_eli_coe = d Then
                        sd2_ks_eli_coe = c
                    ElseIf sd2_ks_eli_coe > d Then
                        sd2_ks_eli_coe -= 1
                    End If
                    If sd2_ks_eli_roc = d Then
                        sd2_ks_eli_roc = c
                    ElseIf sd2_ks_eli_roc > d Then
                        sd2_ks_eli_roc -= 1
                    End If
                    If sd2_ks_mic_nco = d Then
                        sd2_ks_mic_nco = c
                    ElseIf sd2_ks_mic_nco > d Then
                        sd2_ks_mic_nco -= 1
                    End If
                    If sd2_ks_mic_coe = d Then
                        sd2_ks_mic_coe = c
                    ElseIf sd2_ks_mic_coe > d Then
                        sd2_ks_mic_coe -= 1
                    End If
                    If sd2_ks_mic_roc = d Then
                        sd2_ks_mic_roc = c
                    ElseIf sd2_ks_mic_roc > d Then
                        sd2_ks_mic_roc -= 1
                    End If
                    If sd2_ks_avv_nco = d Then
                        sd2_ks_avv_nco = c
                    ElseIf sd2_ks_avv_nco > d Then
                        sd2_ks_avv_nco -= 1
                    End If
                    If sd2_ks_avv_coe = d Then
                        sd2_ks_avv_coe = c
                    ElseIf sd2_ks_avv_coe > d Then
                        sd2_ks_avv_coe -= 1
                    End If
                    If sd2_ks_avv_roc = d Then
                        sd2_ks_avv_roc = c
                    ElseIf sd2_ks_avv_roc > d Then
                        sd2_ks_avv_roc -= 1
                    End If
                Else
                    ' Advancing only on a mismatch means no card is skipped after a deletion.
                    d += 1
                End If
            Loop
            c += 1
        Loop
    End Sub

    ''' <summary>
    ''' Removes ks cards that neither pm3_schedaks_utilizzata_ nor sd3_scheda_ks_utilizzata_ reports
    ''' as used, and shifts down the references above each removed card.
    ''' </summary>
    Friend Sub db3_elimina_schedeks_inutilizzate()
        Dim c As Integer = 0
        ' The loop stops when one ks card remains, so the list is never emptied by this routine.
        Do While c < ks2_nro AndAlso ks2_nro > 1
            If Not pm3_schedaks_utilizzata_(c) AndAlso Not sd3_scheda_ks_utilizzata_(c) Then
                ks3_elimina_scheda(c)
                For d As Integer = 0 To pm2_nro - 1
                    For e As Integer = 0 To st2_strnro(pm2_ist(d)) - 1
                        ' Only the indices above c are adjusted. For example, removing card 0
                        ' turns a column holding 2 into 1.
                        If pm2_isks(d, e) > c Then
                            pm2_isks(d, e) -= 1
                        End If
                    Next
                Next
                If sd2_ks_inf_nco > c Then
                    sd2_ks_inf_nco -= 1
                End If
                If sd2_ks_inf_coe > c Then
                    sd2_ks_inf_coe -= 1
                End If
                If sd2_ks_inf_roc > c Then
                    sd2_ks_inf_roc -= 1
                End If
                If sd2_ks_tri_nco > c Then
                    sd2_ks_tri_nco -= 1
                End If
                If sd2_ks_tri_coe > c Then
                    sd2_ks_tri_coe -= 1
                End If
                If sd2_ks_tri_roc > c Then
                    sd2_ks_tri_roc -= 1
                End If
                If sd2_ks_eli_nco > c Then
                    sd2_ks_eli_nco -= 1
                End If
                If sd2_ks_eli_coe > c Then
                    sd2_ks_eli_coe -= 1
                End If
                If sd2_ks_eli_roc > c Then
                    sd2_ks_eli_roc -= 1
                End If
                If sd2_ks_mic_nco > c Then
                    sd2_ks_mic_nco -= 1
                End If
                If sd2_ks_mic_coe > c Then
                    sd2_ks_mic_coe -= 1
                End If
                If sd2_ks_mic_roc > c Then
                    sd2_ks_mic_roc -= 1
                End If
                If sd2_ks_avv_nco > c Then
                    sd2_ks_avv_nco -= 1
                End If
                If sd2_ks_avv_coe > c Then
                    sd2_ks_avv_coe -= 1
                End If
                If sd2_ks_avv_roc > c Then
                    sd2_ks_avv_roc -= 1
                End If
            Else
                ' c moves on only when the card is kept, because a deletion pulls the next card
                ' into slot c.
                c += 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Each NTC08 list (cls, bar, acc) is capped at 5 entries. The add functions return 1 without
    ''' adding once the count reaches 5, and 0 after adding.
    ''' </summary>
    Friend Function db3_aggiungi_ntc08_cls() As Integer
        If no2_n08_cls_nro >= 5 Then
            Return 1
        End If
        no3_ntc08_aggiungi_cls()
        Return 0
    End Function

    ''' <summary>
    ''' Same 5-entry limit and 1/0 result, applied to the bar list.
    ''' </summary>
    Friend Function db3_aggiungi_ntc08_bar() As Integer
        If no2_n08_bar_nro >= 5 Then
            Return 1
        End If
        no3_ntc08_aggiungi_bar()
        Return 0
    End Function

    ''' <summary>
    ''' Same 5-entry limit and 1/0 result, applied to the acc list.
    ''' </summary>
    Friend Function db3_aggiungi_ntc08_acc() As Integer
        If no2_n08_acc_nro >= 5 Then
            Return 1
        End If
        no3_ntc08_aggiungi_acc()
        Return 0
    End Function

    ''' <summary>
    ''' Appends an entry and then copies entry ind into it. The target no2_n08_cls_nro - 1 is read
    ''' after the add call, so it is the new slot; with 2 entries, duplicating entry 0 copies it
    ''' into slot 2.
    ''' </summary>
    Friend Function db3_duplica_ntc08_cls(ByVal ind As Integer) As Integer
        If no2_n08_cls_nro >= 5 Then
            Return 1
        End If
        no3_ntc08_aggiungi_cls()
        no3_ntc08_copia_cls(ind, no2_n08_cls_nro - 1)
        Return 0
    End Function

    ''' <summary>
    ''' Same append-then-copy steps as the cls version, using the bar count and copy routine.
    ''' </summary>
    Friend Function db3_duplica_ntc08_bar(ByVal ind As Integer) As Integer
        If no2_n08_bar_nro >= 5 Then
            Return 1
        End If
        no3_ntc08_aggiungi_bar()
        no3_ntc08_copia_bar(ind, no2_n08_bar_nro - 1)
        Return 0
    End Function

    ''' <summary>
    ''' Same append-then-copy steps as the cls version, using the acc count and copy routine. No
    ''' index references are renumbered for the NTC08 lists.
    ''' </summary>
    Friend Function db3_duplica_ntc08_acc(ByVal ind As Integer) As Integer
        If no2_n08_acc_nro >= 5 Then
            Return 1
        End If
        no3_ntc08_aggiungi_acc()
        no3_ntc08_copia_acc(ind, no2_n08_acc_nro - 1)
        Return 0
    End Function
End Class
