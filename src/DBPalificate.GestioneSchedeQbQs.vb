Imports OmniaIS
Imports IS_ProGeo

Partial Friend Class DBPalificate

    '-------------------------------------------------------------------------------
    Friend Sub db3_elimina_provecpt_inutilizzate()
        '-------------------------------------------------------------------------------
        '
        '  modifica database vecchio
        '
        '  elimina le prove cpt non utilizzabili
        '

        Dim j, k, i0 As Integer

        ' Removal scan: i0 moves forward only when the test at i0 is kept, because after a removal
        ' the following test slides into position i0 and must be checked before moving on.
        i0 = 0
        ' The condition reads pc2_nro again on every pass, so the count left after each removal
        ' bounds the scan.
        Do While i0 < pc2_nro
            If Not pm3_provacpt_utilizzata_(i0) Then
                ' The test is removed first, and then every stored test index is renumbered to
                ' match the shortened list.
                pc3_elimina_prova(i0)
                '
                '    modifica analisi del giunto
                '
                For j = 0 To pm2_nro - 1
                    ' Row j of pm2_icpt holds pm2_ncpt(j) test indices; those above the removed
                    ' index move down one, so removing test 2 turns references 1, 3, 5 into 1, 2,
                    ' 4.
                    For k = 0 To pm2_ncpt(j) - 1
                        ' Entries equal to i0 are left as they are, since pm3_provacpt_utilizzata_
                        ' has just reported the test as unused.
                        If pm2_icpt(j, k) > i0 Then pm2_icpt(j, k) = pm2_icpt(j, k) - 1
                    Next k
                Next j
            Else
                ' Only a kept test advances the scan.
                i0 = i0 + 1
            End If
        Loop

    End Sub

    '-------------------------------------------------------------------------------
    Friend Function db3_leggi_ctlprovacpt(ind As Integer, gte As OmniaIS.CtlProvaCpt) As Integer
        '-------------------------------------------------------------------------------
        '
        '  legge la prova da gte e la carica nelle variabili generali
        '
        '  restituisce :   0=ok
        '                  1=numero di dati eccessivo per la scheda
        '

        Dim k As Integer

        ' A test with 2000 or more points is refused before anything is written, so slot ind keeps
        ' its old contents; accepted counts run from 0 to 1999.
        If (gte.CptNumero >= 2000) Then Return 1
        ' The name and count are stored first; with zero points the loop below does not run and
        ' the slot holds only a name and a zero count.
        pc2_nome(ind) = gte.Nome
        pc2_ptnro(ind) = gte.CptNumero()
        For k = 0 To gte.CptNumero - 1
            ' Each point is copied as the three parallel values z, Qc and Fs at the same position
            ' k in the pc2_pt arrays, which db3_scrivi_ctlprovacpt reads back in the same order.
            pc2_ptz(ind, k) = gte.Dato(k).z
            pc2_ptqc(ind, k) = gte.Dato(k).Qc
            pc2_ptfs(ind, k) = gte.Dato(k).Fs
        Next
        ' 0 means the whole test was loaded into slot ind.
        Return 0

    End Function

    '-------------------------------------------------------------------------------
    Friend Sub db3_scrivi_ctlprovacpt(ind As Integer, gte As OmniaIS.CtlProvaCpt)
        '-------------------------------------------------------------------------------
        '
        '  scrive in gte la prova ind delle variabili generali
        '

        Dim k As Integer

        ' The target is emptied first, so writing replaces its points rather than appending to
        ' those already there; this is the reverse of db3_leggi_ctlprovacpt.
        gte.CptSvuota()
        gte.Nome = pc2_nome(ind)
        ' Points are appended in stored order, so a read followed by a write keeps their order.
        For k = 0 To pc2_ptnro(ind) - 1
            gte.CptAggiungi(pc2_ptz(ind, k), pc2_ptqc(ind, k), pc2_ptfs(ind, k))
        Next

    End Sub

    '-------------------------------------------------------------------------------
    Friend Function db3_aggiungi_schedaqb() As Integer
        '-------------------------------------------------------------------------------
        '
        '  aggiunge nuova scheda vuota in fondo
        '

        If (qb2_nro >= 100) Then Return 1
        ' Appending at the end moves no existing sheet, so no stored sheet reference needs
        ' remapping.
        qb3_aggiungi_scheda()
        Return 0

    End Function

    '-------------------------------------------------------------------------------
    Friend Function db3_duplica_schedaqb(ind As Integer) As Integer
        '-------------------------------------------------------------------------------
        '
        '  aggiunge nuova scheda e la copia dalla selezionata
        '

        If (qb2_nro >= 100) Then Return 1
        ' The blank sheet is appended before the copy so that the target position qb2_nro - 1
        ' exists; ind keeps its meaning because appending shifts nothing.
        qb3_aggiungi_scheda()
        ' Copies sheet ind into the last position, where the sheet just appended is expected to
        ' be.
        qb3_copia_scheda(ind, qb2_nro - 1)
        Return 0

    End Function

    '-------------------------------------------------------------------------------
    Friend Function db3_inserisci_schedaqb(ind As Integer) As Integer
        '-------------------------------------------------------------------------------
        '
        '  inserisce nuova scheda vuota nella posizione selezionata
        '

        Dim i, j As Integer

        ' The limit is checked before insertion, so a refused call leaves the list and every
        ' reference unchanged.
        If (qb2_nro >= 100) Then Return 1

        ' Inserting at ind moves sheets ind and above up one place, so every reference at or above
        ' ind is raised by one below.
        qb3_inserisci_scheda(ind)
        ' Element i has st2_strnro(pm2_ist(i)) rows in pm2_isqb, a count taken from the st2 table
        ' through the element's pm2_ist entry.
        For i = 0 To pm2_nro - 1
            For j = 0 To st2_strnro(pm2_ist(i)) - 1
                ' With ind = 2, a reference of 2 becomes 3 and a reference of 1 stays 1; -1 is
                ' never changed because it is below any valid ind.
                If (pm2_isqb(i, j) >= ind) Then pm2_isqb(i, j) = pm2_isqb(i, j) + 1
            Next j
        Next i
        ' The scalar fields follow the same rule; with ind = 0 a field holding 0 becomes 1 and so
        ' still names the sheet it named before.
        If (sd2_qb_inf_nco >= ind) Then sd2_qb_inf_nco = sd2_qb_inf_nco + 1
        If (sd2_qb_inf_coe >= ind) Then sd2_qb_inf_coe = sd2_qb_inf_coe + 1
        If (sd2_qb_inf_roc >= ind) Then sd2_qb_inf_roc = sd2_qb_inf_roc + 1
        If (sd2_qb_tri_nco >= ind) Then sd2_qb_tri_nco = sd2_qb_tri_nco + 1
        If (sd2_qb_tri_coe >= ind) Then sd2_qb_tri_coe = sd2_qb_tri_coe + 1
        If (sd2_qb_tri_roc >= ind) Then sd2_qb_tri_roc = sd2_qb_tri_roc + 1
        If (sd2_qb_eli_nco >= ind) Then sd2_qb_eli_nco = sd2_qb_eli_nco + 1
        If (sd2_qb_eli_coe >= ind) Then sd2_qb_eli_coe = sd2_qb_eli_coe + 1
        If (sd2_qb_eli_roc >= ind) Then sd2_qb_eli_roc = sd2_qb_eli_roc + 1
        If (sd2_qb_mic_nco >= ind) Then sd2_qb_mic_nco = sd2_qb_mic_nco + 1
        If (sd2_qb_mic_coe >= ind) Then sd2_qb_mic_coe = sd2_qb_mic_coe + 1
        If (sd2_qb_mic_roc >= ind) Then sd2_qb_mic_roc = sd2_qb_mic_roc + 1
        If (sd2_qb_avv_nco >= ind) Then sd2_qb_avv_nco = sd2_qb_avv_nco + 1
        If (sd2_qb_avv_coe >= ind) Then sd2_qb_avv_coe = sd2_qb_avv_coe + 1
        If (sd2_qb_avv_roc >= ind) Then sd2_qb_avv_roc = sd2_qb_avv_roc + 1

        ' 0 means the blank sheet is in place at ind and all references have been shifted.
        Return 0

    End Function

    '-------------------------------------------------------------------------------
    Friend Sub db3_elimina_schedaqb(ind As Integer)
        '-------------------------------------------------------------------------------
        '
        '  elimina scheda
        '

        Dim i, j As Integer

        ' The sheet is removed first, then references are remapped: with ind = 1, reference 0
        ' stays, 1 becomes -1 and 3 becomes 2.
        qb3_elimina_scheda(ind)
        For i = 0 To pm2_nro - 1
            For j = 0 To st2_strnro(pm2_ist(i)) - 1
                If (pm2_isqb(i, j) = ind) Then
                    pm2_isqb(i, j) = -1
                ElseIf (pm2_isqb(i, j) > ind) Then
                    pm2_isqb(i, j) = pm2_isqb(i, j) - 1
                End If
            Next j
        Next i
        ' The scalar fields have no empty value, so a field that named the removed sheet is set to
        ' 0 while those above ind move down one; with ind = 0 a field already at 0 stays 0 and now
        ' names the sheet that was at position 1.
        If (sd2_qb_inf_nco = ind) Then
            sd2_qb_inf_nco = 0
        ElseIf (sd2_qb_inf_nco > ind) Then
            sd2_qb_inf_nco = sd2_qb_inf_nco - 1
        End If
        If (sd2_qb_inf_coe = ind) Then
            sd2_qb_inf_coe = 0
        ElseIf (sd2_qb_inf_coe > ind) Then
            sd2_qb_inf_coe = sd2_qb_inf_coe - 1
        End If
        If (sd2_qb_inf_roc = ind) Then
            sd2_qb_inf_roc = 0
        ElseIf (sd2_qb_inf_roc > ind) Then
            sd2_qb_inf_roc = sd2_qb_inf_roc - 1
        End If
        If (sd2_qb_tri_nco = ind) Then
            sd2_qb_tri_nco = 0
        ElseIf (sd2_qb_tri_nco > ind) Then
            sd2_qb_tri_nco = sd2_qb_tri_nco - 1
        End If
        If (sd2_qb_tri_coe = ind) Then
            sd2_qb_tri_coe = 0
        ElseIf (sd2_qb_tri_coe > ind) Then
            sd2_qb_tri_coe = sd2_qb_tri_coe - 1
        End If
        If (sd2_qb_tri_roc = ind) Then
            sd2_qb_tri_roc = 0
        ElseIf (sd2_qb_tri_roc > ind) Then
            sd2_qb_tri_roc = sd2_qb_tri_roc - 1
        End If
        If (sd2_qb_eli_nco = ind) Then
            sd2_qb_eli_nco = 0
        ElseIf (sd2_qb_eli_nco > ind) Then
            sd2_qb_eli_nco = sd2_qb_eli_nco - 1
        End If
        If (sd2_qb_eli_coe = ind) Then
            sd2_qb_eli_coe = 0
        ElseIf (sd2_qb_eli_coe > ind) Then
            sd2_qb_eli_coe = sd2_qb_eli_coe - 1
        End If
        If (sd2_qb_eli_roc = ind) Then
            sd2_qb_eli_roc = 0
        ElseIf (sd2_qb_eli_roc > ind) Then
            sd2_qb_eli_roc = sd2_qb_eli_roc - 1
        End If
        If (sd2_qb_mic_nco = ind) Then
            sd2_qb_mic_nco = 0
        ElseIf (sd2_qb_mic_nco > ind) Then
            sd2_qb_mic_nco = sd2_qb_mic_nco - 1
        End If
        If (sd2_qb_mic_coe = ind) Then
            sd2_qb_mic_coe = 0
        ElseIf (sd2_qb_mic_coe > ind) Then
            sd2_qb_mic_coe = sd2_qb_mic_coe - 1
        End If
        If (sd2_qb_mic_roc = ind) Then
            sd2_qb_mic_roc = 0
        ElseIf (sd2_qb_mic_roc > ind) Then
            sd2_qb_mic_roc = sd2_qb_mic_roc - 1
        End If
        If (sd2_qb_avv_nco = ind) Then
            sd2_qb_avv_nco = 0
        ElseIf (sd2_qb_avv_nco > ind) Then
            sd2_qb_avv_nco = sd2_qb_avv_nco - 1
        End If
        If (sd2_qb_avv_coe = ind) Then
            sd2_qb_avv_coe = 0
        ElseIf (sd2_qb_avv_coe > ind) Then
            sd2_qb_avv_coe = sd2_qb_avv_coe - 1
        End If
        If (sd2_qb_avv_roc = ind) Then
            sd2_qb_avv_roc = 0
        ElseIf (sd2_qb_avv_roc > ind) Then
            sd2_qb_avv_roc = sd2_qb_avv_roc - 1
        End If

    End Sub

    '-------------------------------------------------------------------------------
    Friend Sub db3_svuota_schedeqb()
        '-------------------------------------------------------------------------------
        '
        '  elimina tutte le schede 
        '

        Dim i, j As Integer

        ' Clearing resets every table entry to -1 and every scalar field to 0 before the list
        ' itself is emptied.
        For i = 0 To pm2_nro - 1
            For j = 0 To st2_strnro(pm2_ist(i)) - 1
                pm2_isqb(i, j) = -1
            Next j
        Next i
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
        sd2_qb_avv_nco = 0
        sd2_qb_avv_coe = 0
        sd2_qb_avv_roc = 0
        ' After emptying, one blank sheet is appended so that index 0, the value every scalar
        ' field was just given, names an existing sheet.
        qb3_svuota_schede()
        qb3_aggiungi_scheda()

    End Sub

    '-------------------------------------------------------------------------------
    Friend Sub db3_elimina_schedeqb_duplicate()
        '-------------------------------------------------------------------------------
        '
        '  modifica database vecchio
        '
        '  elimina le schedeqb ripetute
        '

        Dim j, k, i0, i1 As Integer

        ' For each sheet i0 every later sheet i1 is compared; a match is removed and its
        ' references are redirected to i0, which sits earlier and is not moved by the removal.
        For i0 = 0 To qb2_nro - 1
            ' A For loop reads its bound once, so after removals i0 can pass the current count,
            ' but then the inner condition fails at once and nothing is compared.
            i1 = i0 + 1
            ' i1 is not advanced after a removal, because the next sheet slides into position i1
            ' and must still be compared with i0.
            Do While (i1 < qb2_nro)
                If qb3_uguale_scheda_(i0, i1) Then
                    qb3_elimina_scheda(i1)
                    '
                    '    modifica analisi del giunto
                    '
                    For j = 0 To pm2_nro - 1
                        For k = 0 To st2_strnro(pm2_ist(j)) - 1
                            ' With i0 = 1 and i1 = 4, a reference of 4 becomes 1, 6 becomes 5 and
                            ' 2 stays 2.
                            If pm2_isqb(j, k) > i1 Then
                                pm2_isqb(j, k) = pm2_isqb(j, k) - 1
                            ElseIf pm2_isqb(j, k) = i1 Then
                                pm2_isqb(j, k) = i0
                            End If
                        Next k
                    Next j
                    '
                    '  modifica schede giunto
                    '
                    If (sd2_qb_inf_nco = i1) Then
                        sd2_qb_inf_nco = i0
                    ElseIf (sd2_qb_inf_nco > i1) Then
                        sd2_qb_inf_nco = sd2_qb_inf_nco - 1
                    End If
                    If (sd2_qb_inf_coe = i1) Then
                        sd2_qb_inf_coe = i0
                    ElseIf (sd2_qb_inf_coe > i1) Then
                        sd2_qb_inf_coe = sd2_qb_inf_coe - 1
                    End If
                    If (sd2_qb_inf_roc = i1) Then
                        sd2_qb_inf_roc = i0
                    ElseIf (sd2_qb_inf_roc > i1) Then
                        sd2_qb_inf_roc = sd2_qb_inf_roc - 1
                    End If
                    If (sd2_qb_tri_nco = i1) Then
                        sd2_qb_tri_nco = i0
                    ElseIf (sd2_qb_tri_nco > i1) Then
                        sd2_qb_tri_nco = sd2_qb_tri_nco - 1
                    End If
                    If (sd2_qb_tri_coe = i1) Then
                        sd2_qb_tri_coe = i0
                    ElseIf (sd2_qb_tri_coe > i1) Then
                        sd2_qb_tri_coe = sd2_qb_tri_coe - 1
                    End If
                    If (sd2_qb_tri_roc = i1) Then
                        sd2_qb_tri_roc = i0
                    ElseIf (sd2_qb_tri_roc > i1) Then
                        sd2_qb_tri_roc = sd2_qb_tri_roc - 1
                    End If
                    If (sd2_qb_eli_nco = i1) Then
                        sd2_qb_eli_nco = i0
                    ElseIf (sd2_qb_eli_nco > i1) Then
                        sd2_qb_eli_nco = sd2_qb_eli_nco - 1
                    End If
                    If (sd2_qb_eli_coe = i1) Then
                        sd2_qb_eli_coe = i0
                    ElseIf (sd2_qb_eli_coe > i1) Then
                        sd2_qb_eli_coe = sd2_qb_eli_coe - 1
                    End If
                    If (sd2_qb_eli_roc = i1) Then
                        sd2_qb_eli_roc = i0
                    ElseIf (sd2_qb_eli_roc > i1) Then
                        sd2_qb_eli_roc = sd2_qb_eli_roc - 1
                    End If
                    If (sd2_qb_mic_nco = i1) Then
                        sd2_qb_mic_nco = i0
                    ElseIf (sd2_qb_mic_nco > i1) Then
                        sd2_qb_mic_nco = sd2_qb_mic_nco - 1
                    End If
                    If (sd2_qb_mic_coe = i1) Then
                        sd2_qb_mic_coe = i0
                    ElseIf (sd2_qb_mic_coe > i1) Then
                        sd2_qb_mic_coe = sd2_qb_mic_coe - 1
                    End If
                    If (sd2_qb_mic_roc = i1) Then
                        sd2_qb_mic_roc = i0
                    ElseIf (sd2_qb_mic_roc > i1) Then
                        sd2_qb_mic_roc = sd2_qb_mic_roc - 1
                    End If
                    If (sd2_qb_avv_nco = i1) Then
                        sd2_qb_avv_nco = i0
                    ElseIf (sd2_qb_avv_nco > i1) Then
                        sd2_qb_avv_nco = sd2_qb_avv_nco - 1
                    End If
                    If (sd2_qb_avv_coe = i1) Then
                        sd2_qb_avv_coe = i0
                    ElseIf (sd2_qb_avv_coe > i1) Then
                        sd2_qb_avv_coe = sd2_qb_avv_coe - 1
                    End If
                    If (sd2_qb_avv_roc = i1) Then
                        sd2_qb_avv_roc = i0
                    ElseIf (sd2_qb_avv_roc > i1) Then
                        sd2_qb_avv_roc = sd2_qb_avv_roc - 1
                    End If
                Else
                    ' Only a non-matching i1 advances the scan.
                    i1 = i1 + 1
                End If
            Loop
        Next i0

    End Sub

    '-------------------------------------------------------------------------------
    Friend Sub db3_elimina_schedeqb_inutilizzate()
        '-------------------------------------------------------------------------------
        '
        '  modifica database vecchio
        '
        '  elimina le schedeqb non utilizzate
        '

        Dim j, k, i0 As Integer

        ' Same removal scan as for CPT tests, but it stops once one sheet remains, so the list
        ' never becomes empty and scalar fields at 0 still name a sheet.
        i0 = 0
        Do While i0 < qb2_nro AndAlso qb2_nro > 1
            ' A sheet is removed only when neither the pile table nor the scalar fields report
            ' using it.
            If Not pm3_schedaqb_utilizzata_(i0) AndAlso Not sd3_scheda_qb_utilizzata_(i0) Then
                ' Since nothing references the removed sheet, only references above i0 need
                ' changing, both in the pm2_isqb table and in the fifteen sd2_qb_* fields below,
                ' each moving down one.
                qb3_elimina_scheda(i0)
                '
                '    modifica analisi del giunto
                '
                For j = 0 To pm2_nro - 1
                    ' Row count per element comes from st2_strnro through pm2_ist, as in the other
                    ' sheet routines.
                    For k = 0 To st2_strnro(pm2_ist(j)) - 1
                        If pm2_isqb(j, k) > i0 Then
                            pm2_isqb(j, k) = pm2_isqb(j, k) - 1
                        End If
                    Next k
                Next j
                '
                '    modifica schede giunto
                '
                If (sd2_qb_inf_nco > i0) Then sd2_qb_inf_nco = sd2_qb_inf_nco - 1
                If (sd2_qb_inf_coe > i0) Then sd2_qb_inf_coe = sd2_qb_inf_coe - 1
                If (sd2_qb_inf_roc > i0) Then sd2_qb_inf_roc = sd2_qb_inf_roc - 1
                If (sd2_qb_tri_nco > i0) Then sd2_qb_tri_nco = sd2_qb_tri_nco - 1
                If (sd2_qb_tri_coe > i0) Then sd2_qb_tri_coe = sd2_qb_tri_coe - 1
                If (sd2_qb_tri_roc > i0) Then sd2_qb_tri_roc = sd2_qb_tri_roc - 1
                If (sd2_qb_eli_nco > i0) Then sd2_qb_eli_nco = sd2_qb_eli_nco - 1
                If (sd2_qb_eli_coe > i0) Then sd2_qb_eli_coe = sd2_qb_eli_coe - 1
                If (sd2_qb_eli_roc > i0) Then sd2_qb_eli_roc = sd2_qb_eli_roc - 1
                If (sd2_qb_mic_nco > i0) Then sd2_qb_mic_nco = sd2_qb_mic_nco - 1
                If (sd2_qb_mic_coe > i0) Then sd2_qb_mic_coe = sd2_qb_mic_coe - 1
                If (sd2_qb_mic_roc > i0) Then sd2_qb_mic_roc = sd2_qb_mic_roc - 1
                If (sd2_qb_avv_nco > i0) Then sd2_qb_avv_nco = sd2_qb_avv_nco - 1
                If (sd2_qb_avv_coe > i0) Then sd2_qb_avv_coe = sd2_qb_avv_coe - 1
                If (sd2_qb_avv_roc > i0) Then sd2_qb_avv_roc = sd2_qb_avv_roc - 1
            Else
                ' Only a sheet still in use advances the scan.
                i0 = i0 + 1
            End If
        Loop

    End Sub

    '-------------------------------------------------------------------------------
    Friend Function db3_aggiungi_schedaqs() As Integer
        '-------------------------------------------------------------------------------
        '
        '  aggiunge nuova scheda vuota in fondo
        '

        If (qs2_nro >= 100) Then Return 1
        ' Same limit and behaviour as db3_aggiungi_schedaqb, applied to the Qs list.
        qs3_aggiungi_scheda()
        Return 0

    End Function

    '-------------------------------------------------------------------------------
    Friend Function db3_duplica_schedaqs(ind As Integer) As Integer
        '-------------------------------------------------------------------------------
        '
        '  aggiunge nuova scheda e la copia dalla selezionata
        '

        If (qs2_nro >= 100) Then Return 1
        ' Appends before copying so that position qs2_nro - 1 exists when qs3_copia_scheda writes
        ' into it.
        qs3_aggiungi_scheda()
        qs3_copia_scheda(ind, qs2_nro - 1)
        Return 0

    End Function

    '-------------------------------------------------------------------------------
    Friend Function db3_inserisci_schedaqs(ind As Integer) As Integer
        '-------------------------------------------------------------------------------
        '
        '  inserisce nuova scheda vuota nella posizione selezionata
        '

        Dim i, j As Integer

        ' Same contract as db3_inserisci_schedaqb: 1 when the list is full, and otherwise
        ' references in pm2_isqs and the sd2_qs_* fields at or above ind are raised by one.
        If (qs2_nro >= 100) Then Return 1
        qs3_inserisci_scheda(ind)
        For i = 0 To pm2_nro - 1
            For j = 0 To st2_strnro(pm2_ist(i)) - 1
                ' With ind = 0, every valid reference is raised and -1 stays -1.
                If (pm2_isqs(i, j) >= ind) Then pm2_isqs(i, j) = pm2_isqs(i, j) + 1
            Next j
        Next i
        If (sd2_qs_inf_nco >= ind) Then sd2_qs_inf_nco = sd2_qs_inf_nco + 1
        If (sd2_qs_inf_coe >= ind) Then sd2_qs_inf_coe = sd2_qs_inf_coe + 1
        If (sd2_qs_inf_roc >= ind) Then sd2_qs_inf_roc = sd2_qs_inf_roc + 1
        If (sd2_qs_tri_nco >= ind) Then sd2_qs_tri_nco = sd2_qs_tri_nco + 1
        If (sd2_qs_tri_coe >= ind) Then sd2_qs_tri_coe = sd2_qs_tri_coe + 1
        If (sd2_qs_tri_roc >= ind) Then sd2_qs_tri_roc = sd2_qs_tri_roc + 1
        If (sd2_qs_eli_nco >= ind) Then sd2_qs_eli_nco = sd2_qs_eli_nco + 1
        If (sd2_qs_eli_coe >= ind) Then sd2_qs_eli_coe = sd2_qs_eli_coe + 1
        If (sd2_qs_eli_roc >= ind) Then sd2_qs_eli_roc = sd2_qs_eli_roc + 1
        If (sd2_qs_mic_nco >= ind) Then sd2_qs_mic_nco = sd2_qs_mic_nco + 1
        If (sd2_qs_mic_coe >= ind) Then sd2_qs_mic_coe = sd2_qs_mic_coe + 1
        If (sd2_qs_mic_roc >= ind) Then sd2_qs_mic_roc = sd2_qs_mic_roc + 1
        If (sd2_qs_avv_nco >= ind) Then sd2_qs_avv_nco = sd2_qs_avv_nco + 1
        If (sd2_qs_avv_coe >= ind) Then sd2_qs_avv_coe = sd2_qs_avv_coe + 1
        If (sd2_qs_avv_roc >= ind) Then sd2_qs_avv_roc = sd2_qs_avv_roc + 1

        ' 0 means the blank sheet is in place at ind and all references have been shifted.
        Return 0

    End Function

    '-------------------------------------------------------------------------------
    Friend Sub db3_elimina_schedaqs(ind As Integer)
        '-------------------------------------------------------------------------------
        '
        '  elimina scheda
        '

        Dim i, j As Integer

        ' Same remapping as db3_elimina_schedaqb: table entries that named ind become -1, scalar
        ' fields that named ind become 0, and references above ind move down one.
        qs3_elimina_scheda(ind)
        For i = 0 To pm2_nro - 1
            For j = 0 To st2_strnro(pm2_ist(i)) - 1
                If (pm2_isqs(i, j) = ind) Then
                    pm2_isqs(i, j) = -1
                ElseIf (pm2_isqs(i, j) > ind) Then
                    pm2_isqs(i, j) = pm2_isqs(i, j) - 1
                End If
            Next j
        Next i
        ' With ind = 3, a field holding 3 becomes 0, 5 becomes 4 and 1 stays 1.
        If (sd2_qs_inf_nco = ind) Then
            sd2_qs_inf_nco = 0
        ElseIf (sd2_qs_inf_nco > ind) Then
            sd2_qs_inf_nco = sd2_qs_inf_nco - 1
        End If
        If (sd2_qs_inf_coe = ind) Then
            sd2_qs_inf_coe = 0
        ElseIf (sd2_qs_inf_coe > ind) Then
            sd2_qs_inf_coe = sd2_qs_inf_coe - 1
        End If
        If (sd2_qs_inf_roc = ind) Then
            sd2_qs_inf_roc = 0
        ElseIf (sd2_qs_inf_roc > ind) Then
            sd2_qs_inf_roc = sd2_qs_inf_roc - 1
        End If
        If (sd2_qs_tri_nco = ind) Then
            sd2_qs_tri_nco = 0
        ElseIf (sd2_qs_tri_nco > ind) Then
            sd2_qs_tri_nco = sd2_qs_tri_nco - 1
        End If
        If (sd2_qs_tri_coe = ind) Then
            sd2_qs_tri_coe = 0
        ElseIf (sd2_qs_tri_coe > ind) Then
            sd2_qs_tri_coe = sd2_qs_tri_coe - 1
        End If
        If (sd2_qs_tri_roc = ind) Then
            sd2_qs_tri_roc = 0
        ElseIf (sd2_qs_tri_roc > ind) Then
            sd2_qs_tri_roc = sd2_qs_tri_roc - 1
        End If
        If (sd2_qs_eli_nco = ind) Then
            sd2_qs_eli_nco = 0
        ElseIf (sd2_qs_eli_nco > ind) Then
            sd2_qs_eli_nco = sd2_qs_eli_nco - 1
        End If
        If (sd2_qs_eli_coe = ind) Then
            sd2_qs_eli_coe = 0
        ElseIf (sd2_qs_eli_coe > ind) Then
            sd2_qs_eli_coe = sd2_qs_eli_coe - 1
        End If
        If (sd2_qs_eli_roc = ind) Then
            sd2_qs_eli_roc = 0
        ElseIf (sd2_qs_eli_roc > ind) Then
            sd2_qs_eli_roc = sd2_qs_eli_roc - 1
        End If
        If (sd2_qs_mic_nco = ind) Then
            sd2_qs_mic_nco = 0
        ElseIf (sd2_qs_mic_nco > ind) Then
            sd2_qs_mic_nco = sd2_qs_mic_nco - 1
        End If
        If (sd2_qs_mic_coe = ind) Then
            sd2_qs_mic_coe = 0
        ElseIf (sd2_qs_mic_coe > ind) Then
            sd2_qs_mic_coe = sd2_qs_mic_coe - 1
        End If
        If (sd2_qs_mic_roc = ind) Then
            sd2_qs_mic_roc = 0
        ElseIf (sd2_qs_mic_roc > ind) Then
            sd2_qs_mic_roc = sd2_qs_mic_roc - 1
        End If
        If (sd2_qs_avv_nco = ind) Then
            sd2_qs_avv_nco = 0
        ElseIf (sd2_qs_avv_nco > ind) Then
            sd2_qs_avv_nco = sd2_qs_avv_nco - 1
        End If
        If (sd2_qs_avv_coe = ind) Then
            sd2_qs_avv_coe = 0
        ElseIf (sd2_qs_avv_coe > ind) Then
            sd2_qs_avv_coe = sd2_qs_avv_coe - 1
        End If
        If (sd2_qs_avv_roc = ind) Then
            sd2_qs_avv_roc = 0
        ElseIf (sd2_qs_avv_roc > ind) Then
            sd2_qs_avv_roc = sd2_qs_avv_roc - 1
        End If

    End Sub

    '-------------------------------------------------------------------------------
    Friend Sub db3_svuota_schedeqs()
        '-------------------------------------------------------------------------------
        '
        '  elimina tutte le schede 
        '

        Dim i, j As Integer

        ' Clears the Qs family exactly as db3_svuota_schedeqb clears Qb, with references reset
        ' before the list is emptied.
        For i = 0 To pm2_nro - 1
            For j = 0 To st2_strnro(pm2_ist(i)) - 1
                pm2_isqs(i, j) = -1
            Next j
        Next i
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
        sd2_qs_avv_nco = 0
        sd2_qs_avv_coe = 0
        sd2_qs_avv_roc = 0
        qs3_svuota_schede()
        ' The single blank sheet appended here gives the zeroed sd2_qs_* fields a sheet at index 0
        ' to name.
        qs3_aggiungi_scheda()

    End Sub

End Class
