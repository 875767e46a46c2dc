' Keeps three indexed record lists (qs, ra and tr) consistent with every index that points into
' them, as records are appended, inserted, removed or merged. The indices live in two places: the
' tables pm2_isqs, pm2_isra and pm2_istr, whose rows run over 0 to pm2_nro-1 and whose columns run
' over st2_strnro(pm2_ist(row)), and fifteen sd2_ fields per list. Routines that insert or remove
' a single record first call the list's own qs3_, ra3_ or tr3_ routine, then walk both places so
' each stored index still names the same record. Adding to the ra or tr lists is refused once the
' list holds 100 records, and those functions return 1 on refusal and 0 on success. The duplicate
' and unused passes re-examine the same position after every removal, because the later records
' have moved down one slot.
Partial Friend Class DBPalificate

#Region "schedeqs"
    ''' <summary>
    ''' Merges equal qs records, keeping the one with the lower index, and redirects every reference
    ''' to a dropped record onto the kept one.
    ''' </summary>
    Friend Sub db3_elimina_schedeqs_duplicate()

        Dim ind As Integer
        Dim ind1 As Integer
        Dim ind2 As Integer

        '-----------------------------------------------------------------------------------------
        ind2 = 0

        ' qs2_nro is read again on every pass, so removals inside the inner loop shorten both
        ' loops at once.
        Do While ind2 < qs2_nro
            ind1 = ind2 + 1
            Do While ind1 < qs2_nro
                ' Each later record is compared with the record at ind2, so a record equal to
                ' several others keeps the lowest index among them.
                If qs3_uguale_scheda_(ind2, ind1) Then

                    ' After this call the records above ind1 sit one slot lower, which is why the
                    ' indices below are shifted down.
                    qs3_elimina_scheda(ind1)

                    ' Example: with records 0 to 4 and record 3 equal to record 1 (ind2 = 1, ind1
                    ' = 3), a stored 3 becomes 1, a 4 becomes 3, and 0 to 2 are unchanged. The two
                    ' Case branches cannot both match, so their order does not matter.
                    For ind = 0 To pm2_nro - 1
                        For ind0 = 0 To st2_strnro(pm2_ist(ind)) - 1
                            Select Case pm2_isqs(ind, ind0)
                                Case Is > ind1
                                    pm2_isqs(ind, ind0) -= 1
                                Case ind1
                                    pm2_isqs(ind, ind0) = ind2

                            End Select
                        Next ind0
                    Next ind

                    ' The same remap is applied to all fifteen sd2_qs_ fields, because each of
                    ' them also holds a qs index; any field left out would point one record too
                    ' high, or at the removed slot.
                    Select Case sd2_qs_inf_nco
                        Case ind1
                            sd2_qs_inf_nco = ind2
                        Case Is > ind1
                            sd2_qs_inf_nco -= 1
                    End Select
                    Select Case sd2_qs_inf_coe
                        Case ind1
                            sd2_qs_inf_coe = ind2
                        Case Is > ind1
                            sd2_qs_inf_coe -= 1
                    End Select
                    Select Case sd2_qs_inf_roc
                        Case ind1
                            sd2_qs_inf_roc = ind2
                        Case Is > ind1
                            sd2_qs_inf_roc -= 1
                    End Select
                    Select Case sd2_qs_tri_nco
                        Case ind1
                            sd2_qs_tri_nco = ind2
                        Case Is > ind1
                            sd2_qs_tri_nco -= 1
                    End Select
                    Select Case sd2_qs_tri_coe
                        Case ind1
                            sd2_qs_tri_coe = ind2
                        Case Is > ind1
                            sd2_qs_tri_coe -= 1
                    End Select
                    Select Case sd2_qs_tri_roc
                        Case ind1
                            sd2_qs_tri_roc = ind2
                        Case Is > ind1
                            sd2_qs_tri_roc -= 1
                    End Select

                    Select Case sd2_qs_eli_nco
                        Case ind1
                            sd2_qs_eli_nco = ind2
                        Case Is > ind1
                            sd2_qs_eli_nco -= 1
                    End Select
                    Select Case sd2_qs_eli_coe
                        Case ind1
                            sd2_qs_eli_coe = ind2
                        Case Is > ind1
                            sd2_qs_eli_coe -= 1
                    End Select
                    Select Case sd2_qs_eli_roc
                        Case ind1
                            sd2_qs_eli_roc = ind2
                        Case Is > ind1
                            sd2_qs_eli_roc -= 1
                    End Select

                    Select Case sd2_qs_mic_nco
                        Case ind1
                            sd2_qs_mic_nco = ind2
                        Case Is > ind1
                            sd2_qs_mic_nco -= 1
                    End Select
                    Select Case sd2_qs_mic_coe
                        Case ind1
                            sd2_qs_mic_coe = ind2
                        Case Is > ind1
                            sd2_qs_mic_coe -= 1
                    End Select
                    Select Case sd2_qs_mic_roc
                        Case ind1
                            sd2_qs_mic_roc = ind2
                        Case Is > ind1
                            sd2_qs_mic_roc -= 1
                    End Select


                    Select Case sd2_qs_avv_nco
                        Case ind1
                            sd2_qs_avv_nco = ind2
                        Case Is > ind1
                            sd2_qs_avv_nco -= 1
                    End Select
                    Select Case sd2_qs_avv_coe
                        Case ind1
                            sd2_qs_avv_coe = ind2
                        Case Is > ind1
                            sd2_qs_avv_coe -= 1
                    End Select
                    Select Case sd2_qs_avv_roc
                        Case ind1
                            sd2_qs_avv_roc = ind2
                        Case Is > ind1
                            sd2_qs_avv_roc -= 1
                    End Select

                Else
                    ' ind1 advances only when there was no match, because after a removal the next
                    ' candidate has already moved into slot ind1.
                    ind1 += 1
                End If
            Loop
            ind2 += 1
        Loop

    End Sub
    ''' <summary>
    ''' Removes every qs record that neither the pm3_ nor the sd3_ usage check reports as used,
    ''' while always leaving at least one record in the list.
    ''' </summary>
    Friend Sub db3_elimina_schedeqs_inutilizzate()

        Dim ind As Integer

        '-----------------------------------------------------------------------------------------
        ind = 0
        ' The qs2_nro > 1 condition stops the pass at one record. Example: if records 0, 1 and 2
        ' are all unused, record 0 is removed twice, and the record that started at index 2 stays
        ' as the only one.
        Do While ind < qs2_nro AndAlso qs2_nro > 1
            If Not pm3_schedaqs_utilizzata_(ind) _
            AndAlso Not sd3_scheda_qs_utilizzata_(ind) Then

                ' ind is not advanced after this removal, so the record that has just moved into
                ' slot ind is tested on the next pass.
                qs3_elimina_scheda(ind)

                For ind1 = 0 To pm2_nro - 1
                    For ind2 = 0 To st2_strnro(pm2_ist(ind1)) - 1
                        ' Only indices above ind are lowered. An index equal to ind is not
                        ' rewritten; the usage checks above are what tie this record to having no
                        ' references. Example: removing record 1 turns a stored 2 into 1 and a 3
                        ' into 2.
                        If pm2_isqs(ind1, ind2) > ind Then pm2_isqs(ind1, ind2) -= 1
                    Next
                Next
                ' The fifteen sd2_qs_ fields get the same downward shift as the table entries.
                If sd2_qs_inf_nco > ind Then sd2_qs_inf_nco -= 1
                If sd2_qs_inf_coe > ind Then sd2_qs_inf_coe -= 1
                If sd2_qs_inf_roc > ind Then sd2_qs_inf_roc -= 1
                If sd2_qs_tri_nco > ind Then sd2_qs_tri_nco -= 1
                If sd2_qs_tri_coe > ind Then sd2_qs_tri_coe -= 1
                If sd2_qs_tri_roc > ind Then sd2_qs_tri_roc -= 1
                If sd2_qs_eli_nco > ind Then sd2_qs_eli_nco -= 1
                If sd2_qs_eli_coe > ind Then sd2_qs_eli_coe -= 1
                If sd2_qs_eli_roc > ind Then sd2_qs_eli_roc -= 1
                If sd2_qs_mic_nco > ind Then sd2_qs_mic_nco -= 1
                If sd2_qs_mic_coe > ind Then sd2_qs_mic_coe -= 1
                If sd2_qs_mic_roc > ind Then sd2_qs_mic_roc -= 1
                If sd2_qs_avv_nco > ind Then sd2_qs_avv_nco -= 1
                If sd2_qs_avv_coe > ind Then sd2_qs_avv_coe -= 1
                If sd2_qs_avv_roc > ind Then sd2_qs_avv_roc -= 1

            Else
                ' Only a used record moves the scan forward.
                ind += 1
            End If
        Loop

    End Sub

#End Region

#Region "schedera"

    ''' <summary>
    ''' Appends an empty ra record at the end. Existing indices stay valid, so no reference is
    ''' touched. Returns 1 without changes when 100 records already exist, otherwise 0.
    ''' </summary>
    Friend Function db3_aggiungi_schedara() As Integer
        db3_aggiungi_schedara = 1
        ' 100 is the largest number of ra records these routines will create.
        If ra2_nro < 100 Then
            ra3_aggiungi_scheda()
            db3_aggiungi_schedara = 0
        End If

    End Function

    ''' <summary>
    ''' Appends a copy of the ra record at ind and returns 0, or returns 1 without changes at the
    ''' 100-record limit.
    ''' </summary>
    Friend Function db3_duplica_schedara(ByVal ind As Integer) As Integer
        db3_duplica_schedara = 1
        If ra2_nro < 100 Then
            ra3_aggiungi_scheda()
            ' The target is ra2_nro - 1, which after the append is the new last slot; this relies
            ' on ra3_aggiungi_scheda having already raised the count. Appending moves no record,
            ' so no reference needs shifting.
            ra3_copia_scheda(ind, ra2_nro - 1)
            db3_duplica_schedara = 0
        End If

    End Function

    ''' <summary>
    ''' Inserts an empty ra record at position ind and raises every stored index at or above ind, so
    ''' references keep naming the records they named before. Returns 1 without changes at the
    ''' 100-record limit, otherwise 0.
    ''' </summary>
    Friend Function db3_inserisci_schedara(ByVal ind As Integer) As Integer
        Dim ind1 As Integer
        Dim ind2 As Integer

        '-----------------------------------------------------------------------------------------
        db3_inserisci_schedara = 1
        If ra2_nro < 100 Then

            ' The list is changed first, and the shift below then brings the references in line
            ' with the new positions.
            ra3_inserisci_scheda(ind)

            For ind1 = 0 To pm2_nro - 1
                For ind2 = 0 To st2_strnro(pm2_ist(ind1)) - 1
                    ' Example: inserting at 2 turns a stored 2 into 3 and a 5 into 6, while 0 and
                    ' 1 stay. A -1 entry (no record) is below any ind of 0 or more, so it is never
                    ' raised. Nothing ends up pointing at the new record.
                    If pm2_isra(ind1, ind2) >= ind Then
                        pm2_isra(ind1, ind2) += 1
                    End If
                Next
            Next
            ' The fifteen sd2_ra_ fields follow the same rule as the table entries, using >= so
            ' that the record already at ind is followed to its new slot.
            If sd2_ra_inf_nco >= ind Then sd2_ra_inf_nco += 1
            If sd2_ra_inf_coe >= ind Then sd2_ra_inf_coe += 1
            If sd2_ra_inf_roc >= ind Then sd2_ra_inf_roc += 1
            If sd2_ra_tri_nco >= ind Then sd2_ra_tri_nco += 1
            If sd2_ra_tri_coe >= ind Then sd2_ra_tri_coe += 1
            If sd2_ra_tri_roc >= ind Then sd2_ra_tri_roc += 1
            If sd2_ra_eli_nco >= ind Then sd2_ra_eli_nco += 1
            If sd2_ra_eli_coe >= ind Then sd2_ra_eli_coe += 1
            If sd2_ra_eli_roc >= ind Then sd2_ra_eli_roc += 1
            If sd2_ra_mic_nco >= ind Then sd2_ra_mic_nco += 1
            If sd2_ra_mic_coe >= ind Then sd2_ra_mic_coe += 1
            If sd2_ra_mic_roc >= ind Then sd2_ra_mic_roc += 1
            If sd2_ra_avv_nco >= ind Then sd2_ra_avv_nco += 1
            If sd2_ra_avv_coe >= ind Then sd2_ra_avv_coe += 1
            If sd2_ra_avv_roc >= ind Then sd2_ra_avv_roc += 1

            db3_inserisci_schedara = 0
        End If

    End Function

    ''' <summary>
    ''' Removes ra record ind. Table entries that pointed to it become -1 and sd2_ra_ fields that
    ''' pointed to it become 0; indices above it move down one.
    ''' </summary>
    Friend Sub db3_elimina_schedara(ByVal ind As Integer)
        Dim ind1 As Integer
        Dim ind2 As Integer

        ra3_elimina_scheda(ind)

        For ind1 = 0 To pm2_nro - 1
            For ind2 = 0 To st2_strnro(pm2_ist(ind1)) - 1
                ' Example: removing record 2 sets a stored 2 to -1 and turns a 4 into 3. Entries
                ' of -1 and indices below 2 are left alone.
                Select Case pm2_isra(ind1, ind2)
                    Case ind
                        pm2_isra(ind1, ind2) = -1
                    Case Is > ind
                        pm2_isra(ind1, ind2) -= 1
                End Select
            Next
        Next
        ' Unlike the table entries, an sd2_ra_ field that held the removed index falls back to
        ' record 0. When ind is 0, such a field stays at 0 and now names whatever record moved
        ' into the first slot.
        Select Case sd2_ra_inf_nco
            Case ind
                sd2_ra_inf_nco = 0
            Case Is > ind
                sd2_ra_inf_nco -= 1
        End Select
        Select Case sd2_ra_inf_coe
            Case ind
                sd2_ra_inf_coe = 0
            Case Is > ind
                sd2_ra_inf_coe -= 1
        End Select
        Select Case sd2_ra_inf_roc
            Case ind
                sd2_ra_inf_roc = 0
            Case Is > ind
                sd2_ra_inf_roc -= 1
        End Select
        Select Case sd2_ra_tri_nco
            Case ind
                sd2_ra_tri_nco = 0
            Case Is > ind
                sd2_ra_tri_nco -= 1
        End Select
        Select Case sd2_ra_tri_coe
            Case ind
                sd2_ra_tri_coe = 0
            Case Is > ind
                sd2_ra_tri_coe -= 1
        End Select
        Select Case sd2_ra_tri_roc
            Case ind
                sd2_ra_tri_roc = 0
            Case Is > ind
                sd2_ra_tri_roc -= 1
        End Select
        Select Case sd2_ra_eli_nco
            Case ind
                sd2_ra_eli_nco = 0
            Case Is > ind
                sd2_ra_eli_nco -= 1
        End Select
        Select Case sd2_ra_eli_coe
            Case ind
                sd2_ra_eli_coe = 0
            Case Is > ind
                sd2_ra_eli_coe -= 1
        End Select
        Select Case sd2_ra_eli_roc
            Case ind
                sd2_ra_eli_roc = 0
            Case Is > ind
                sd2_ra_eli_roc -= 1
        End Select
        Select Case sd2_ra_mic_nco
            Case ind
                sd2_ra_mic_nco = 0
            Case Is > ind
                sd2_ra_mic_nco -= 1
        End Select
        Select Case sd2_ra_mic_coe
            Case ind
                sd2_ra_mic_coe = 0
            Case Is > ind
                sd2_ra_mic_coe -= 1
        End Select
        Select Case sd2_ra_mic_roc
            Case ind
                sd2_ra_mic_roc = 0
            Case Is > ind
                sd2_ra_mic_roc -= 1
        End Select
        Select Case sd2_ra_avv_nco
            Case ind
                sd2_ra_avv_nco = 0
            Case Is > ind
                sd2_ra_avv_nco -= 1
        End Select
        Select Case sd2_ra_avv_coe
            Case ind
                sd2_ra_avv_coe = 0
            Case Is > ind
                sd2_ra_avv_coe -= 1
        End Select
        Select Case sd2_ra_avv_roc
            Case ind
                sd2_ra_avv_roc = 0
            Case Is > ind
                sd2_ra_avv_roc -= 1
        End Select

    End Sub

    ''' <summary>
    ''' Empties the ra list and leaves it holding one fresh record, with every table entry at -1 and
    ''' every sd2_ra_ field at 0.
    ''' </summary>
    Friend Sub db3_svuota_schedera()
        Dim ind As Integer
        Dim ind1 As Integer

        ' Every pm2_isra entry is set to -1, the value db3_elimina_schedara also uses for a table
        ' entry with no record.
        For ind = 0 To pm2_nro - 1
            For ind1 = 0 To st2_strnro(pm2_ist(ind)) - 1
                pm2_isra(ind, ind1) = -1
            Next
        Next
        ' The sd2_ra_ fields are set to 0 rather than -1, matching how db3_elimina_schedara resets
        ' them. The record appended below is what index 0 then refers to.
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
        sd2_ra_avv_nco = 0
        sd2_ra_avv_coe = 0
        sd2_ra_avv_roc = 0

        ' The references are reset before the list is rebuilt, and the single appended record
        ' gives the list one entry at index 0.
        ra3_svuota_schede()
        ra3_aggiungi_scheda()

    End Sub

    ''' <summary>
    ''' The same merge as db3_elimina_schedeqs_duplicate, applied to the ra list, to pm2_isra and to
    ''' the fifteen sd2_ra_ fields. The kept record has the lower index, and references to the
    ''' dropped one are redirected to it.
    ''' </summary>
    Friend Sub db3_elimina_schedera_duplicate()

        Dim ind As Integer
        Dim ind1 As Integer
        Dim ind2 As Integer

        '-----------------------------------------------------------------------------------------
        ind2 = 0

        Do While ind2 < ra2_nro
            ind1 = ind2 + 1
            Do While ind1 < ra2_nro
                If ra3_uguale_scheda_(ind2, ind1) Then

                    ra3_elimina_scheda(ind1)

                    For ind = 0 To pm2_nro - 1
                        For ind0 = 0 To st2_strnro(pm2_ist(ind)) - 1
                            ' Example: when record 4 equals record 0 (ind2 = 0, ind1 = 4), a
                            ' stored 4 becomes 0 and a 5 becomes 4. A -1 entry is below any ind1
                            ' and stays -1.
                            Select Case pm2_isra(ind, ind0)
                                Case Is > ind1
                                    pm2_isra(ind, ind0) -= 1
                                Case ind1
                                    pm2_isra(ind, ind0) = ind2

                            End Select
                        Next ind0
                    Next ind

                    ' Each sd2_ra_ field gets the same redirect-or-shift as the table entries; a
                    ' field left out would end up one record off after the removal.
                    Select Case sd2_ra_inf_nco
                        Case ind1
                            sd2_ra_inf_nco = ind2
                        Case Is > ind1
                            sd2_ra_inf_nco -= 1
                    End Select
                    Select Case sd2_ra_inf_coe
                        Case ind1
                            sd2_ra_inf_coe = ind2
                        Case Is > ind1
                            sd2_ra_inf_coe -= 1
                    End Select
                    Select Case sd2_ra_inf_roc
                        Case ind1
                            sd2_ra_inf_roc = ind2
                        Case Is > ind1
                            sd2_ra_inf_roc -= 1
                    End Select
                    Select Case sd2_ra_tri_nco
                        Case ind1
                            sd2_ra_tri_nco = ind2
                        Case Is > ind1
                            sd2_ra_tri_nco -= 1
                    End Select
                    Select Case sd2_ra_tri_coe
                        Case ind1
                            sd2_ra_tri_coe = ind2
                        Case Is > ind1
                            sd2_ra_tri_coe -= 1
                    End Select
                    Select Case sd2_ra_tri_roc
                        Case ind1
                            sd2_ra_tri_roc = ind2
                        Case Is > ind1
                            sd2_ra_tri_roc -= 1
                    End Select

                    Select Case sd2_ra_eli_nco
                        Case ind1
                            sd2_ra_eli_nco = ind2
                        Case Is > ind1
                            sd2_ra_eli_nco -= 1
                    End Select
                    Select Case sd2_ra_eli_coe
                        Case ind1
                            sd2_ra_eli_coe = ind2
                        Case Is > ind1
                            sd2_ra_eli_coe -= 1
                    End Select
                    Select Case sd2_ra_eli_roc
                        Case ind1
                            sd2_ra_eli_roc = ind2
                        Case Is > ind1
                            sd2_ra_eli_roc -= 1
                    End Select

                    Select Case sd2_ra_mic_nco
                        Case ind1
                            sd2_ra_mic_nco = ind2
                        Case Is > ind1
                            sd2_ra_mic_nco -= 1
                    End Select
                    Select Case sd2_ra_mic_coe
                        Case ind1
                            sd2_ra_mic_coe = ind2
                        Case Is > ind1
                            sd2_ra_mic_coe -= 1
                    End Select
                    Select Case sd2_ra_mic_roc
                        Case ind1
                            sd2_ra_mic_roc = ind2
                        Case Is > ind1
                            sd2_ra_mic_roc -= 1
                    End Select


                    Select Case sd2_ra_avv_nco
                        Case ind1
                            sd2_ra_avv_nco = ind2
                        Case Is > ind1
                            sd2_ra_avv_nco -= 1
                    End Select
                    Select Case sd2_ra_avv_coe
                        Case ind1
                            sd2_ra_avv_coe = ind2
                        Case Is > ind1
                            sd2_ra_avv_coe -= 1
                    End Select
                    Select Case sd2_ra_avv_roc
                        Case ind1
                            sd2_ra_avv_roc = ind2
                        Case Is > ind1
                            sd2_ra_avv_roc -= 1
                    End Select

                Else
                    ' ind1 advances only when there was no match, because after a removal the next
                    ' candidate has already moved into slot ind1.
                    ind1 += 1
                End If
            Loop
            ind2 += 1
        Loop

    End Sub
    ''' <summary>
    ''' The unused-record pass for the ra list. It removes records that neither
    ''' pm3_schedara_utilizzata_ nor sd3_scheda_ra_utilizzata_ reports as used, and always keeps at
    ''' least one record.
    ''' </summary>
    Friend Sub db3_elimina_schedera_inutilizzate()

        Dim ind As Integer

        '-----------------------------------------------------------------------------------------
        ind = 0
        ' The ra2_nro > 1 condition leaves one record even when none is used, which matches the
        ' sd2_ra_ fields' fallback value of 0.
        Do While ind < ra2_nro AndAlso ra2_nro > 1
            If Not pm3_schedara_utilizzata_(ind) _
            AndAlso Not sd3_scheda_ra_utilizzata_(ind) Then

                ' ind is not advanced after this removal, so the record now in slot ind is tested
                ' next.
                ra3_elimina_scheda(ind)

                For ind1 = 0 To pm2_nro - 1
                    For ind2 = 0 To st2_strnro(pm2_ist(ind1)) - 1
                        ' Only indices above ind shift down. Example: removing record 0 turns a
                        ' stored 1 into 0, and -1 entries stay as they are.
                        If pm2_isra(ind1, ind2) > ind Then pm2_isra(ind1, ind2) -= 1
                    Next
                Next
                If sd2_ra_inf_nco > ind Then sd2_ra_inf_nco -= 1
                If sd2_ra_inf_coe > ind Then sd2_ra_inf_coe -= 1
                If sd2_ra_inf_roc > ind Then sd2_ra_inf_roc -= 1
                If sd2_ra_tri_nco > ind Then sd2_ra_tri_nco -= 1
                If sd2_ra_tri_coe > ind Then sd2_ra_tri_coe -= 1
                If sd2_ra_tri_roc > ind Then sd2_ra_tri_roc -= 1
                If sd2_ra_eli_nco > ind Then sd2_ra_eli_nco -= 1
                If sd2_ra_eli_coe > ind Then sd2_ra_eli_coe -= 1
                If sd2_ra_eli_roc > ind Then sd2_ra_eli_roc -= 1
                If sd2_ra_mic_nco > ind Then sd2_ra_mic_nco -= 1
                If sd2_ra_mic_coe > ind Then sd2_ra_mic_coe -= 1
                If sd2_ra_mic_roc > ind Then sd2_ra_mic_roc -= 1
                If sd2_ra_avv_nco > ind Then sd2_ra_avv_nco -= 1
                If sd2_ra_avv_coe > ind Then sd2_ra_avv_coe -= 1
                If sd2_ra_avv_roc > ind Then sd2_ra_avv_roc -= 1

            Else
                ind += 1
            End If
        Loop

    End Sub

#End Region

#Region "schedetr"
    ''' <summary>
    ''' Appends an empty tr record at the end. Existing indices stay valid, so no reference changes.
    ''' Returns 1 without changes when 100 records already exist, otherwise 0.
    ''' </summary>
    Friend Function db3_aggiungi_schedatr() As Integer
        db3_aggiungi_schedatr = 1
        If tr2_nro < 100 Then
            tr3_aggiungi_scheda()
            db3_aggiungi_schedatr = 0
        End If

    End Function

    ''' <summary>
    ''' Appends a copy of the tr record at ind and returns 0, or returns 1 without changes at the
    ''' 100-record limit.
    ''' </summary>
    Friend Function db3_duplica_schedatr(ByVal ind As Integer) As Integer
        db3_duplica_schedatr = 1
        If tr2_nro < 100 Then
            tr3_aggiungi_scheda()
            ' The target is tr2_nro - 1, the slot created by the append just above, so the copy
            ' depends on the append running first.
            tr3_copia_scheda(ind, tr2_nro - 1)
            db3_duplica_schedatr = 0
        End If

    End Function

    ''' <summary>
    ''' Inserts an empty tr record at position ind, then raises every pm2_istr entry and sd2_tr_
    ''' field at or above ind. Returns 1 without changes at the 100-record limit, otherwise 0.
    ''' </summary>
    Friend Function db3_inserisci_schedatr(ByVal ind As Integer) As Integer
        Dim ind1 As Integer
        Dim ind2 As Integer

        '-----------------------------------------------------------------------------------------
        db3_inserisci_schedatr = 1
        If tr2_nro < 100 Then

            tr3_inserisci_scheda(ind)

            For ind1 = 0 To pm2_nro - 1
                For ind2 = 0 To st2_strnro(pm2_ist(ind1)) - 1
                    ' Example: inserting at 0 raises every stored index of 0 or more by one, so a
                    ' 0 becomes 1. A -1 entry is left unchanged.
                    If pm2_istr(ind1, ind2) >= ind Then
                        pm2_istr(ind1, ind2) += 1
                    End If
                Next
            Next
            ' The fifteen sd2_tr_ fields are shifted with the same >= rule so they keep naming the
            ' same tr records.
            If sd2_tr_inf_nco >= ind Then sd2_tr_inf_nco += 1
            If sd2_tr_inf_coe >= ind Then sd2_tr_inf_coe += 1
            If sd2_tr_inf_roc >= ind Then sd2_tr_inf_roc += 1
            If sd2_tr_tri_nco >= ind Then sd2_tr_tri_nco += 1
            If sd2_tr_tri_coe >= ind Then sd2_tr_tri_coe += 1
            If sd2_tr_tri_roc >= ind Then sd2_tr_tri_roc += 1
            If sd2_tr_eli_nco >= ind Then sd2_tr_eli_nco += 1
            If sd2_tr_eli_coe >= ind Then sd2_tr_eli_coe += 1
            If sd2_tr_eli_roc >= ind Then sd2_tr_eli_roc += 1
            If sd2_tr_mic_nco >= ind Then sd2_tr_mic_nco += 1
            If sd2_tr_mic_coe >= ind Then sd2_tr_mic_coe += 1
            If sd2_tr_mic_roc >= ind Then sd2_tr_mic_roc += 1
            If sd2_tr_avv_nco >= ind Then sd2_tr_avv_nco += 1
            If sd2_tr_avv_coe >= ind Then sd2_tr_avv_coe += 1
            If sd2_tr_avv_roc >= ind Then sd2_tr_avv_roc += 1

            db3_inserisci_schedatr = 0
        End If

    End Function

#End Region
End Class
