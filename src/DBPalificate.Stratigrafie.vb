' Keeps per-index records in the class's parallel tt2_ and st2_ arrays and converts them to and
' from OmniaIS objects. The tt3_ methods copy a tt2_ record to or from GeoTerreno and CtlStrato,
' and edit its three variable-length lists (c/fi pairs, su, qum), each sized by its tt2_nv* count.
' The st3_ methods manage st2_ records, each holding layers and falda entries. A layer stores only
' its type index st2_strtt and its top st2_strz0; its bottom is the next layer's top, or the
' shared st2_strz1 for the last layer. Coordinates fall going down, so each top is greater than
' its bottom. Add, insert and delete all shift slots and change a count without checking bounds,
' so callers must keep every count below the array size.
Partial Friend Class DBPalificate

    ''' <summary>
    ''' Copies record ind into gte. Any list whose count is zero is written as one zero entry, so
    ''' gte never gets a count below 1. Coe and Fi share the single count tt2_nvcfi.
    ''' </summary>
    Friend Sub tt3_scrivi_geoterreno(ByVal ind As Integer, ByVal gte As OmniaIS.GeoTerreno)
        Dim i As Integer
        gte.Nome = tt2_nome(ind)
        gte.Tipo = tt2_tip(ind)
        gte.ClasseTerreno = New OmniaIS.GeoClasseTerreno(tt2_tecl(ind))
        gte.ClasseRoccia = New OmniaIS.GeoClasseRoccia(tt2_rore(ind),
                                                            tt2_roco(ind))
        'tt2_nvcfi 0 = 0 gruppo = senza dati
        If tt2_nvcfi(ind) > 0 Then
            ' With a count of 3, indices 0 to 2 of tt2_c and tt2_fi are copied and both gte counts
            ' become 3.
            gte.FiNumero = tt2_nvcfi(ind)
            gte.CoeNumero = tt2_nvcfi(ind)
            For i = 0 To tt2_nvcfi(ind) - 1
                gte.Coe(i) = tt2_c(ind, i)
                gte.Fi(i) = tt2_fi(ind, i)
            Next
        Else
            gte.FiNumero = 1
            gte.CoeNumero = 1
            gte.Coe(0) = 0
            gte.Fi(0) = 0
        End If
        If tt2_nvsu(ind) > 0 Then
            gte.SuNumero = tt2_nvsu(ind)
            For i = 0 To tt2_nvsu(ind) - 1
                gte.Su(i) = tt2_su(ind, i)
            Next
        Else
            gte.SuNumero = 1
            gte.Su(0) = 0
        End If
        If tt2_nvqum(ind) > 0 Then
            gte.QuNumero = tt2_nvqum(ind)
            For i = 0 To tt2_nvqum(ind) - 1
                gte.Qu(i) = tt2_qum(ind, i)
            Next
        Else
            gte.QuNumero = 1
            gte.Qu(0) = 0
        End If
        gte.Gd = tt2_gd(ind)
        gte.Gt = tt2_gt(ind)
        gte.ModE1 = tt2_mode1(ind)
        gte.ModG1 = tt2_modg1(ind)
        ' The calculation methods are not kept in the tt2_ arrays, so every export resets them to
        ' the standard choices.
        gte.MvMc = OmniaIS.Geo.MCalMv.Standard
        gte.K0Mc = OmniaIS.Geo.MCalK0.KoStandard
        ' Only an integer 1 maps to True; any other stored value maps to False.
        If tt2_liqu(ind) = 1 Then
            gte.Liquef = True
        Else
            gte.Liquef = False
        End If
    End Sub
    ''' <summary>
    ''' CtlStrato carries single values, so each list is reset to one entry at index 0. Entries
    ''' stored past index 0 stay in the arrays but fall outside the count. Unlike the GeoTerreno
    ''' export, this path also stores Vs.
    ''' </summary>
    Friend Sub tt3_leggi_ctlstrato(ByVal ind As Integer, ByVal cts As OmniaIS.CtlStrato)
        tt2_nome(ind) = cts.Nome
        tt2_tip(ind) = cts.Classe
        tt2_tecl(ind) = cts.ClasseTerreno.Sottogruppo
        tt2_rore(ind) = cts.ClasseRoccia.ClasseResistenza
        tt2_roco(ind) = cts.ClasseRoccia.ClasseContinuita
        tt2_nvcfi(ind) = 1
        tt2_c(ind, 0) = cts.Coe
        tt2_fi(ind, 0) = cts.Fi
        tt2_nvsu(ind) = 1
        tt2_su(ind, 0) = cts.Su
        tt2_nvqum(ind) = 1
        tt2_qum(ind, 0) = cts.Qu
        tt2_gd(ind) = cts.Gd
        tt2_gt(ind) = cts.Gt
        tt2_mode1(ind) = cts.ModE1
        tt2_modg1(ind) = cts.ModG1
        tt2_vs(ind) = cts.Vs
        If cts.Liquef Then
            tt2_liqu(ind) = 1
        Else
            tt2_liqu(ind) = 0
        End If
    End Sub
    ''' <summary>
    ''' Exports only index 0 of each list, so extra list entries do not reach cts. A list with count
    ''' 0 still supplies slot 0, which holds 0 after it has been cleared.
    ''' </summary>
    Friend Sub tt3_scrivi_ctlstrato(ByVal ind As Integer, ByVal cts As OmniaIS.CtlStrato)
        cts.Nome = tt2_nome(ind)
        cts.Classe = tt2_tip(ind)
        cts.ClasseTerreno = New OmniaIS.GeoClasseTerreno(tt2_tecl(ind))
        cts.ClasseRoccia = New OmniaIS.GeoClasseRoccia(tt2_rore(ind), tt2_roco(ind))
        cts.Coe = tt2_c(ind, 0)
        cts.Fi = tt2_fi(ind, 0)
        cts.Su = tt2_su(ind, 0)
        cts.Qu = tt2_qum(ind, 0)
        cts.Gd = tt2_gd(ind)
        cts.Gt = tt2_gt(ind)
        cts.ModE1 = tt2_mode1(ind)
        cts.ModG1 = tt2_modg1(ind)
        cts.Vs = tt2_vs(ind)
        If tt2_liqu(ind) = 1 Then
            cts.Liquef = True
        Else
            cts.Liquef = False
        End If
    End Sub

    ''' <summary>
    ''' Blanks one slot without changing the count. The delete and clear methods use it to wipe
    ''' slots they free.
    ''' </summary>
    Friend Sub tt3_azzera_cfi(ByVal pte As Integer, ByVal ind As Integer)
        tt2_dscfi(pte, ind) = String.Empty
        tt2_c(pte, ind) = 0.0
        tt2_fi(pte, ind) = 0.0
    End Sub
    ''' <summary>
    ''' Appends at index equal to the current count, with c 0 and fi 30. For example, count 2 writes
    ''' slot 2 and becomes 3. A slot must exist at that index.
    ''' </summary>
    Friend Sub tt3_aggiungi_cfi(ByVal pte As Integer)
        tt2_dscfi(pte, tt2_nvcfi(pte)) = String.Empty
        tt2_c(pte, tt2_nvcfi(pte)) = 0.0
        tt2_fi(pte, tt2_nvcfi(pte)) = 30.0
        tt2_nvcfi(pte) += 1
    End Sub
    Friend Sub tt3_inserisci_cfi(ByVal pte As Integer, ByVal ind As Integer)
        Dim i As Integer
        ' Runs from the last entry down to ind so that each entry is copied before it is
        ' overwritten; an upward loop would spread entry ind over the rest. For example, count 3
        ' with ind 1 copies 2→3, then 1→2, then resets slot 1.
        For i = tt2_nvcfi(pte) - 1 To ind Step -1
            tt3_copia_cfi(pte, i, i + 1)
        Next
        tt2_dscfi(pte, ind) = String.Empty
        tt2_c(pte, ind) = 0.0
        tt2_fi(pte, ind) = 30.0
        tt2_nvcfi(pte) += 1
    End Sub
    Friend Sub tt3_copia_cfi(ByVal pte As Integer, ByVal punori As Integer, ByVal pundest As Integer)
        tt2_dscfi(pte, pundest) = tt2_dscfi(pte, punori)
        tt2_c(pte, pundest) = tt2_c(pte, punori)
        tt2_fi(pte, pundest) = tt2_fi(pte, punori)
    End Sub
    ''' <summary>
    ''' Pulls each later entry back one slot, then blanks the now-unused last slot. With count 4 and
    ''' ind 1, it copies 2→1 and 3→2, blanks slot 3, and the count becomes 3. With count 1, the loop
    ''' does not run.
    ''' </summary>
    Friend Sub tt3_elimina_cfi(ByVal pte As Integer, ByVal ind As Integer)
        Dim i As Integer
        For i = ind To tt2_nvcfi(pte) - 2
            tt3_copia_cfi(pte, i + 1, i)
        Next
        tt3_azzera_cfi(pte, tt2_nvcfi(pte) - 1)
        tt2_nvcfi(pte) -= 1
    End Sub
    ''' <summary>
    ''' Leaves the count at 0. tt3_scrivi_geoterreno then exports the list as a single zero entry.
    ''' </summary>
    Friend Sub tt3_svuota_cfi(ByVal pte As Integer)
        Dim i As Integer
        For i = 0 To tt2_nvcfi(pte) - 1
            tt3_azzera_cfi(pte, i)
        Next
        tt2_nvcfi(pte) = 0
    End Sub

    Friend Sub tt3_azzera_su(ByVal pte As Integer, ByVal ind As Integer)
        tt2_dssu(pte, ind) = String.Empty
        tt2_su(pte, ind) = 0.0
    End Sub
    ''' <summary>
    ''' Follows the same append pattern as the c/fi list, with a default of 0.4.
    ''' </summary>
    Friend Sub tt3_aggiungi_su(ByVal pte As Integer)
        tt2_dssu(pte, tt2_nvsu(pte)) = String.Empty
        tt2_su(pte, tt2_nvsu(pte)) = 0.4
        tt2_nvsu(pte) += 1
    End Sub
    ''' <summary>
    ''' Shifts downward for the same reason as tt3_inserisci_cfi, then puts the default 0.4 at ind.
    ''' </summary>
    Friend Sub tt3_inserisci_su(ByVal pte As Integer, ByVal ind As Integer)
        Dim i As Integer
        For i = tt2_nvsu(pte) - 1 To ind Step -1
            tt3_copia_su(pte, i, i + 1)
        Next
        tt2_dssu(pte, ind) = String.Empty
        tt2_su(pte, ind) = 0.4
        tt2_nvsu(pte) += 1
    End Sub
    Friend Sub tt3_copia_su(ByVal pte As Integer, ByVal punori As Integer, ByVal pundest As Integer)
        tt2_dssu(pte, pundest) = tt2_dssu(pte, punori)
        tt2_su(pte, pundest) = tt2_su(pte, punori)
    End Sub
    ''' <summary>
    ''' Follows the same shift-back, blank-last, decrement steps as tt3_elimina_cfi.
    ''' </summary>
    Friend Sub tt3_elimina_su(ByVal pte As Integer, ByVal ind As Integer)
        Dim i As Integer
        For i = ind To tt2_nvsu(pte) - 2
            tt3_copia_su(pte, i + 1, i)
        Next
        tt3_azzera_su(pte, tt2_nvsu(pte) - 1)
        tt2_nvsu(pte) -= 1
    End Sub
    Friend Sub tt3_svuota_su(ByVal pte As Integer)
        Dim i As Integer
        For i = 0 To tt2_nvsu(pte) - 1
            tt3_azzera_su(pte, i)
        Next
        tt2_nvsu(pte) = 0
    End Sub

    Friend Sub tt3_azzera_qum(ByVal pte As Integer, ByVal ind As Integer)
        tt2_dsqum(pte, ind) = String.Empty
        tt2_qum(pte, ind) = 0.0
    End Sub
    ''' <summary>
    ''' Follows the same append pattern as the c/fi list, with a default of 50.
    ''' </summary>
    Friend Sub tt3_aggiungi_qum(ByVal pte As Integer)
        tt2_dsqum(pte, tt2_nvqum(pte)) = String.Empty
        tt2_qum(pte, tt2_nvqum(pte)) = 50.0
        tt2_nvqum(pte) += 1
    End Sub
    ''' <summary>
    ''' Shifts downward for the same reason as tt3_inserisci_cfi, then puts the default 50 at ind.
    ''' </summary>
    Friend Sub tt3_inserisci_qum(ByVal pte As Integer, ByVal ind As Integer)
        Dim i As Integer
        For i = tt2_nvqum(pte) - 1 To ind Step -1
            tt3_copia_qum(pte, i, i + 1)
        Next
        tt2_dsqum(pte, ind) = String.Empty
        tt2_qum(pte, ind) = 50.0
        tt2_nvqum(pte) += 1
    End Sub
    Friend Sub tt3_copia_qum(ByVal pte As Integer, ByVal punori As Integer, ByVal pundest As Integer)
        tt2_dsqum(pte, pundest) = tt2_dsqum(pte, punori)
        tt2_qum(pte, pundest) = tt2_qum(pte, punori)
    End Sub
    ''' <summary>
    ''' Follows the same shift-back, blank-last, decrement steps as tt3_elimina_cfi.
    ''' </summary>
    Friend Sub tt3_elimina_qum(ByVal pte As Integer, ByVal ind As Integer)
        Dim i As Integer
        For i = ind To tt2_nvqum(pte) - 2
            tt3_copia_qum(pte, i + 1, i)
        Next
        tt3_azzera_qum(pte, tt2_nvqum(pte) - 1)
        tt2_nvqum(pte) -= 1
    End Sub
    Friend Sub tt3_svuota_qum(ByVal pte As Integer)
        Dim i As Integer
        For i = 0 To tt2_nvqum(pte) - 1
            tt3_azzera_qum(pte, i)
        Next
        tt2_nvqum(pte) = 0
    End Sub

    ''' <summary>
    ''' Averages only the used entries. For c values 10 and 20 it returns 15. A count of zero or
    ''' less returns 0 rather than dividing by zero.
    ''' </summary>
    Friend Function tt3_media_c(ByVal pte As Integer) As Double
        Dim i As Integer
        Dim totali As Double
        If tt2_nvcfi(pte) <= 0 Then
            Return 0
        Else
            totali = 0
            For i = 0 To tt2_nvcfi(pte) - 1
                totali += tt2_c(pte, i)
            Next
            Return totali / tt2_nvcfi(pte)
        End If
    End Function
    ''' <summary>
    ''' Divides by the c/fi pair count, because fi shares tt2_nvcfi with c.
    ''' </summary>
    Friend Function tt3_media_fi(ByVal pte As Integer) As Double
        Dim i As Integer
        Dim totali As Double
        If tt2_nvcfi(pte) <= 0 Then
            Return 0
        Else
            totali = 0
            For i = 0 To tt2_nvcfi(pte) - 1
                totali += tt2_fi(pte, i)
            Next
            Return totali / tt2_nvcfi(pte)
        End If
    End Function
    ''' <summary>
    ''' Applies the same zero guard and plain mean to the su list.
    ''' </summary>
    Friend Function tt3_media_su(ByVal pte As Integer) As Double
        Dim i As Integer
        Dim totali As Double
        If tt2_nvsu(pte) <= 0 Then
            Return 0
        Else
            totali = 0
            For i = 0 To tt2_nvsu(pte) - 1
                totali += tt2_su(pte, i)
            Next
            Return totali / tt2_nvsu(pte)
        End If
    End Function
    ''' <summary>
    ''' Applies the same zero guard and plain mean to the qum list.
    ''' </summary>
    Friend Function tt3_media_qum(ByVal pte As Integer) As Double
        Dim i As Integer
        Dim totali As Double
        If tt2_nvqum(pte) <= 0 Then
            Return 0
        Else
            totali = 0
            For i = 0 To tt2_nvqum(pte) - 1
                totali += tt2_qum(pte, i)
            Next
            Return totali / tt2_nvqum(pte)
        End If
    End Function

    ''' <summary>
    ''' The number shown is pstr + 1, so index 0 appears as 1. For pstr 2 with name "A": indi and
    ''' desc give "Str. 3 (A)"; indi alone gives "Str. 3"; desc alone gives "A", or "Stratigrafia 3"
    ''' if the name is empty. Neither flag gives an empty string.
    ''' </summary>
    Friend Function st3_nome_stratigrafia_(ByVal pstr As Integer,
                                           ByVal indi As Boolean,
                                           ByVal desc As Boolean) _
                                               As String
        If indi Then
            If desc AndAlso Not String.IsNullOrEmpty(st2_nome(pstr)) Then
                Return String.Format("Str. {0} ({1})", pstr + 1, st2_nome(pstr))
            Else
                Return String.Format("Str. {0}", pstr + 1)
            End If
        Else
            If desc Then
                If Not String.IsNullOrEmpty(st2_nome(pstr)) Then
                    Return st2_nome(pstr)
                Else
                    Return String.Format("Stratigrafia {0}", pstr + 1)
                End If
            Else
                Return String.Empty
            End If
        End If
    End Function
    ''' <summary>
    ''' Uses a one-based number, so ind 0 gives "S1".
    ''' </summary>
    Friend Function st3_sigla_stratigrafia_(ByVal ind As Integer) As String
        Return String.Format("S{0}", ind + 1)
    End Function
    ''' <summary>
    ''' Resets slots 0 to 20 of both layers and falde regardless of the counts, so each record's
    ''' arrays need at least 21 slots.
    ''' </summary>
    Friend Sub st3_azzera_stratigrafia(ByVal ind As Integer)
        Dim i As Integer

        st2_nome(ind) = String.Empty
        st2_strnro(ind) = 0
        For i = 0 To 20
            st3_azzera_strato(ind, i)
        Next
        st2_strz1(ind) = 0.0
        st2_falnro(ind) = 0
        For i = 0 To 20
            st3_azzera_falda(ind, i)
        Next
        st2_cm_slu(ind) = 0.0
        st2_cm_slei(ind) = 0.0
        st2_cm_slel(ind) = 0.0
        st2_pfd(ind) = 0.0
    End Sub
    ''' <summary>
    ''' Sets only slot 0 of layers and falde to defaults. Older values in higher slots stay but lie
    ''' outside the counts of 1. The default layer runs from 0 to -1600, and the falda entry from
    ''' -600 to -1000 is inactive.
    ''' </summary>
    Friend Sub st3_predef_stratigrafia(ByVal ind As Integer)
        st2_nome(ind) = String.Empty
        st2_strnro(ind) = 1
        st2_strtt(ind, 0) = 0
        st2_strz0(ind, 0) = 0.0
        st2_strz1(ind) = -1600.0
        st2_strdic(ind, 0) = False
        st2_falnro(ind) = 1
        st2_falz0(ind, 0) = -600.0
        st2_falz1(ind, 0) = -1000.0
        st2_falgw(ind, 0) = 0.000980665
        st2_falatt(ind, 0) = False
        st2_faluzp(ind, 0) = False
        st2_falzp(ind, 0) = 0.0
        st2_cm_slu(ind) = 6.0
        st2_cm_slei(ind) = 5.0
        st2_cm_slel(ind) = 4.0
        st2_pfd(ind) = 0.0
    End Sub
    ''' <summary>
    ''' Appends at index st2_nro, so a slot must exist there.
    ''' </summary>
    Friend Sub st3_aggiungi_stratigrafia()
        st3_predef_stratigrafia(st2_nro)
        st2_nro += 1
    End Sub
    ''' <summary>
    ''' Shifts records from the last down to ind so that none is overwritten before it is copied,
    ''' then puts defaults at ind.
    ''' </summary>
    Friend Sub st3_inserisci_stratigrafia(ByVal ind As Integer)
        Dim i As Integer

        'sposta in avanti le stratigrafie
        For i = st2_nro - 1 To ind Step -1
            st3_copia_stratigrafia(i, i + 1)
        Next
        st3_predef_stratigrafia(ind)
        st2_nro += 1

    End Sub
    ''' <summary>
    ''' Pulls later records back one slot, then clears the last, now duplicate, record before
    ''' decrementing st2_nro.
    ''' </summary>
    Friend Sub st3_elimina_stratigrafia(ByVal pst As Integer)
        Dim i As Integer

        'sposta indietro le stratigrafie
        For i = pst To st2_nro - 2
            st3_copia_stratigrafia(i + 1, i)
        Next
        st3_azzera_stratigrafia(st2_nro - 1)
        st2_nro -= 1
    End Sub


    ''' <summary>
    ''' Sets the destination counts before the loops so that each loop runs over the source counts.
    ''' Slots past those counts in the destination keep their old contents.
    ''' </summary>
    Friend Sub st3_copia_stratigrafia(ByVal punori As Integer, ByVal pundest As Integer)
        Dim j, i As Integer

        st2_nome(pundest) = st2_nome(punori)
        'strati
        st2_strnro(pundest) = st2_strnro(punori)
        For i = 0 To st2_strnro(pundest) - 1
            st2_strtt(pundest, i) = st2_strtt(punori, i)
            st2_strz0(pundest, i) = st2_strz0(punori, i)
            st2_strdic(pundest, i) = st2_strdic(punori, i)
        Next
        st2_strz1(pundest) = st2_strz1(punori)

        'falde
        st2_falnro(pundest) = st2_falnro(punori)
        For j = 0 To st2_falnro(pundest) - 1
            st2_falz0(pundest, j) = st2_falz0(punori, j)
            st2_falz1(pundest, j) = st2_falz1(punori, j)
            st2_falgw(pundest, j) = st2_falgw(punori, j)
            st2_falatt(pundest, j) = st2_falatt(punori, j)
            st2_faluzp(pundest, j) = st2_faluzp(punori, j)
            st2_falzp(pundest, j) = st2_falzp(punori, j)
        Next

        'coefficienti
        st2_cm_slu(pundest) = st2_cm_slu(punori)
        st2_cm_slei(pundest) = st2_cm_slei(punori)
        st2_cm_slel(pundest) = st2_cm_slel(punori)
        'pressione_falda
        st2_pfd(pundest) = st2_pfd(punori)
    End Sub
    ''' <summary>
    ''' Clears records 0 to st2_nro - 1 with st3_azzera_stratigrafia, so each has zero layers and
    ''' falde, then sets the record count to zero.
    ''' </summary>
    Friend Sub st3_svuota_stratigrafie()
        Dim i As Integer

        For i = 0 To st2_nro - 1
            st3_azzera_stratigrafia(i)
        Next
        st2_nro = 0
    End Sub
    ''' <summary>
    ''' Applies the two-argument overload to every pm2_ entry whose pm2_ist equals ist.
    ''' </summary>
    Friend Sub st3_allunga_stratigrafia(ByVal ist As Integer)
        Dim i As Integer

        For i = 0 To pm2_nro - 1
            If pm2_ist(i) = ist Then
                st3_allunga_stratigrafia(ist, i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds zpunta from eo2_zppo plus the y value that tp3_punto_asse_2d gives for the negated
    ''' tp3_lunghezza_inf_ length and pm2_teta. It only ever lowers the base to 300 below zpunta.
    ''' For zpunta -1500, a base of -1600 becomes -1800, and the last falda bottom at -1000 also
    ''' becomes -1800. The falda is adjusted only when the base moved.
    ''' </summary>
    Friend Sub st3_allunga_stratigrafia(ByVal ist As Integer, ByVal ipm As Integer)
        Dim ztes, y, zpunta, lineatesta As Double

        If st2_strnro(ist) < 1 Then Exit Sub
        zpunta = eo2_zppo

        lineatesta = -tp3_lunghezza_inf_(pm2_tpa(ipm), pm2_ipa(ipm))
        tp3_punto_asse_2d(lineatesta, pm2_teta(ipm), ztes, y)
        zpunta += y

        If st2_strz1(ist) > zpunta - 300.0 Then
            st2_strz1(ist) = zpunta - 300.0
            If st2_falnro(ist) > 0 Then
                If st2_falz1(ist, st2_falnro(ist) - 1) > zpunta - 300.0 Then
                    st2_falz1(ist, st2_falnro(ist) - 1) = zpunta - 300.0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each layer's Terra goes to the tt record selected by st2_strtt. Only the last layer's StrZ1
    ''' is kept, because inner bottoms are implied by the next top.
    ''' </summary>
    Friend Sub st3_leggi_strpiana(ByVal ind As Integer,
                                  ByVal gst As OmniaIS.GeoStrPiana2d)
        Dim i, j As Integer

        st2_strnro(ind) = gst.StrNumero
        For i = 0 To st2_strnro(ind) - 1
            tt3_leggi_geoterreno(st2_strtt(ind, i), gst.Strato(i).Terra)
            st2_strz0(ind, i) = gst.StrZ0(i)
            st2_strdic(ind, i) = False
        Next
        st2_strz1(ind) = gst.StrZ1(st2_strnro(ind) - 1)

        st2_falnro(ind) = gst.FalNumero
        For j = 0 To st2_falnro(ind) - 1
            st2_falz0(ind, j) = gst.FalZ0(j)
            st2_falz1(ind, j) = gst.FalZ1(j)
            st2_falgw(ind, j) = gst.Falda(j).Fluido.Gw
            st2_falatt(ind, j) = gst.Falda(j).Attiva
            st2_faluzp(ind, j) = gst.Falda(j).UsaZp
            st2_falzp(ind, j) = gst.Falda(j).zp
        Next
    End Sub
    ''' <summary>
    ''' Layers that share a type index export the same tt record, so they receive identical
    ''' GeoTerreno data. The single base is written only as the last layer's StrZ1, guarded for an
    ''' empty layer list.
    ''' </summary>
    Friend Sub st3_scrivi_strpiana(ByVal ind As Integer, ByVal gst As OmniaIS.GeoStrPiana2d)
        Dim i, j As Integer
        gst.StrNumero = st2_strnro(ind)
        gst.StrInclinazione = 0.0
        For i = 0 To st2_strnro(ind) - 1
            tt3_scrivi_geoterreno(st2_strtt(ind, i), gst.Strato(i).Terra)
            gst.StrZ0(i) = st2_strz0(ind, i)
        Next
        If st2_strnro(ind) > 0 Then gst.StrZ1(st2_strnro(ind) - 1) = st2_strz1(ind)
        gst.FalNumero = st2_falnro(ind)
        For j = 0 To st2_falnro(ind) - 1
            gst.FalZ0(j) = st2_falz0(ind, j)
            gst.FalZ1(j) = st2_falz1(ind, j)
            gst.Falda(j).Fluido.Tipo = OmniaIS.Geo.TipoFluido.Acqua
            gst.Falda(j).Fluido.Gw = st2_falgw(ind, j)
            gst.Falda(j).Attiva = st2_falatt(ind, j)
            gst.Falda(j).UsaZp = st2_faluzp(ind, j)
            gst.Falda(j).zp = st2_falzp(ind, j)
        Next
    End Sub
    ''' <summary>
    ''' Starts from the layer span and, unless tf is set, widens it with every active falda, using
    ''' the max of tops and the min of bottoms. Layers from 0 to -1600 with an active falda from
    ''' -600 to -2000 give 0 and -2000. With no layers and no active falde, both outputs stay 0.
    ''' </summary>
    Friend Sub st3_estremi_z(ByVal pstr As Integer,
                             ByVal tf As Boolean,
                             ByRef z0 As Double, ByRef z1 As Double)
        Dim i As Integer
        Dim primo As Boolean

        primo = False
        z0 = 0.0
        z1 = 0.0
        If st2_strnro(pstr) > 0 Then
            z0 = st2_strz0(pstr, 0)
            z1 = st2_strz1(pstr)
            primo = True
        End If
        If Not tf Then
            For i = 0 To st2_falnro(pstr) - 1
                If st2_falatt(pstr, i) Then
                    If Not primo Then
                        z0 = st2_falz0(pstr, i)
                        z1 = st2_falz1(pstr, i)
                        primo = True
                    Else
                        z0 = Math.Max(z0, st2_falz0(pstr, i))
                        z1 = Math.Min(z1, st2_falz1(pstr, i))
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' A point strictly inside a layer returns that layer. A point on an inner boundary is met
    ''' first as the upper layer's bottom, so Alto gives the upper layer and any other Posizione
    ''' gives the lower one. With tops 0 and -500 and base -1600, z = -500 gives 0 for Alto and 1
    ''' otherwise. At the top surface, Basso gives -1; at the base, anything but Alto gives -1.
    ''' Comparisons use exact Double equality.
    ''' </summary>
    Friend Function st3_strato_da_z_(ByVal pstr As Integer, ByVal z As OmniaIS.MatCoordLim) As Integer
        Dim i As Integer
        Dim z0, z1 As Double

        If st2_strnro(pstr) <= 0 Then Return -1
        For i = 0 To st2_strnro(pstr) - 1
            z0 = st2_strz0(pstr, i)
            z1 = st2_strz1(pstr)
            If i < st2_strnro(pstr) - 1 Then
                z1 = st2_strz0(pstr, i + 1)
            End If
            If z.Coordinata < z0 AndAlso z.Coordinata > z1 Then
                Return i
            Else
                If z.Coordinata = z0 Then
                    If z.Posizione = OmniaIS.MatCoordLim.TipoPosizione.Basso Then
                        If i = 0 Then
                            Return -1
                        Else
                            Return i - 1
                        End If
                    Else
                        Return i
                    End If
                End If
                If z.Coordinata = z1 Then
                    If z.Posizione = OmniaIS.MatCoordLim.TipoPosizione.Alto Then
                        Return i
                    Else
                        If i = st2_strnro(pstr) - 1 Then
                            Return -1
                        Else
                            Return i + 1
                        End If
                    End If
                End If
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Returns the first falda in list order that contains z, whether or not it is active. A
    ''' boundary counts unless Posizione points away from it: a top is excluded for Basso and a
    ''' bottom for Alto.
    ''' </summary>
    Friend Function st3_falda_da_z_(ByVal pstr As Integer, ByVal z As OmniaIS.MatCoordLim) As Integer
        Dim i As Integer
        Dim z0, z1 As Double

        If st2_falnro(pstr) <= 0 Then Return -1
        For i = 0 To st2_falnro(pstr) - 1
            z0 = st2_falz0(pstr, i)
            z1 = st2_falz1(pstr, i)
            If z.Coordinata < z0 AndAlso z.Coordinata > z1 Then
                Return i
            Else
                If z.Coordinata = z0 AndAlso z.Posizione <> OmniaIS.MatCoordLim.TipoPosizione.Basso Then
                    Return i
                End If
                If z.Coordinata = z1 AndAlso z.Posizione <> OmniaIS.MatCoordLim.TipoPosizione.Alto Then
                    Return i
                End If
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Resets one layer slot without changing the count.
    ''' </summary>
    Friend Sub st3_azzera_strato(ByVal pst As Integer, ByVal ind As Integer)
        st2_strtt(pst, ind) = 0
        st2_strz0(pst, ind) = 0.0
        st2_strdic(pst, ind) = False
    End Sub
    ''' <summary>
    ''' An empty list gets the default layer from 0 to -1600. Otherwise the new layer copies the
    ''' last layer's type and starts at the old base, and the base drops 300. For example, a base of
    ''' -1600 gives a new layer from -1600 to -1900.
    ''' </summary>
    Friend Sub st3_aggiungi_strato(ByVal pst As Integer)
        If st2_strnro(pst) <= 0 Then
            st2_strtt(pst, 0) = 0
            st2_strz0(pst, 0) = 0.0
            st2_strz1(pst) = -1600.0
            st2_strdic(pst, 0) = False
            st2_strnro(pst) = 1
        Else
            st2_strtt(pst, st2_strnro(pst)) = st2_strtt(pst, st2_strnro(pst) - 1)
            st2_strz0(pst, st2_strnro(pst)) = st2_strz1(pst)
            st2_strz1(pst) -= 300.0
            st2_strdic(pst, st2_strnro(pst)) = False
            st2_strnro(pst) += 1
        End If
    End Sub
    ''' <summary>
    ''' Copies layers ind to the last down one slot with their tops lowered by 300, and lowers the
    ''' base by 300. Slot ind keeps its values, so it becomes a 300-thick copy of itself. With tops
    ''' 0 and -500, base -1600 and ind 1, the result is tops 0, -500 and -800 with base -1900.
    ''' Thicknesses below are preserved.
    ''' </summary>
    Friend Sub st3_inserisci_strato(ByVal pst As Integer, ByVal ind As Integer)
        Dim i As Integer

        If ind >= st2_strnro(pst) Then
            st3_aggiungi_strato(pst)
        Else
            For i = st2_strnro(pst) - 1 To ind Step -1
                st2_strtt(pst, i + 1) = st2_strtt(pst, i)
                st2_strz0(pst, i + 1) = st2_strz0(pst, i) - 300.0
                st2_strdic(pst, i + 1) = st2_strdic(pst, i)
            Next
            st2_strz1(pst) -= 300.0
            st2_strnro(pst) += 1
        End If
    End Sub
    ''' <summary>
    ''' Reads both bounds before the shift, because afterwards slot ind + 1 holds a copy of slot
    ''' ind's top and the derived bottom would be wrong. A layer from -500 to -800 splits at -650;
    ''' both halves keep the same type and the base is unchanged.
    ''' </summary>
    Friend Sub st3_taglia_strato(ByVal pst As Integer, ByVal ind As Integer)
        Dim z0, z1 As Double
        Dim i As Integer

        z0 = st3_strato_z0_(pst, ind)
        z1 = st3_strato_z1_(pst, ind)
        For i = st2_strnro(pst) - 1 To ind Step -1
            st2_strtt(pst, i + 1) = st2_strtt(pst, i)
            st2_strz0(pst, i + 1) = st2_strz0(pst, i)
            st2_strdic(pst, i + 1) = st2_strdic(pst, i)
        Next
        st2_strz0(pst, ind + 1) = 0.5 * (z0 + z1)
        st2_strdic(pst, ind + 1) = False
        st2_strnro(pst) += 1
    End Sub
    ''' <summary>
    ''' Tops move up without adjustment, so the layer above absorbs the gap. With tops 0, -500 and
    ''' -800, deleting layer 1 leaves layer 0 spanning 0 to -800. Deleting layer 0 moves the top
    ''' surface down to -500.
    ''' </summary>
    Friend Sub st3_elimina_strato(ByVal pst As Integer, ByVal pstra As Integer)
        Dim i As Integer

        For i = pstra To st2_strnro(pst) - 2
            st3_copia_strato(pst, i + 1, i)
        Next
        st3_azzera_strato(pst, st2_strnro(pst) - 1)
        st2_strnro(pst) -= 1
    End Sub

    Friend Sub st3_copia_strato(ByVal pst As Integer, ByVal punori As Integer, ByVal pundest As Integer)
        st2_strtt(pst, pundest) = st2_strtt(pst, punori)
        st2_strz0(pst, pundest) = st2_strz0(pst, punori)
        st2_strdic(pst, pundest) = st2_strdic(pst, punori)

    End Sub
    ''' <summary>
    ''' Also zeroes the shared base, because an empty list has no last layer to own it.
    ''' </summary>
    Friend Sub st3_svuota_strati(ByVal pst As Integer)
        Dim i As Integer

        For i = 0 To st2_strnro(pst) - 1
            st3_azzera_strato(pst, i)
        Next
        st2_strz1(pst) = 0.0
        st2_strnro(pst) = 0
    End Sub
    Friend Function st3_strato_z0_(ByVal pstr As Integer, ByVal ind As Integer) As Double
        Return st2_strz0(pstr, ind)
    End Function
    Friend Sub st3_strato_z0(ByVal pstr As Integer, ByVal ind As Integer, ByVal z As Double)
        st2_strz0(pstr, ind) = z
    End Sub
    ''' <summary>
    ''' Derives the bottom, because only the last layer stores its own.
    ''' </summary>
    Friend Function st3_strato_z1_(ByVal pstr As Integer, ByVal ind As Integer) As Double
        If ind = st2_strnro(pstr) - 1 Then
            Return st2_strz1(pstr)
        Else
            Return st2_strz0(pstr, ind + 1)
        End If
    End Function
    ''' <summary>
    ''' Setting the bottom of a non-last layer moves the top of the layer below, since they share
    ''' one value.
    ''' </summary>
    Friend Sub st3_strato_z1(ByVal pstr As Integer, ByVal ind As Integer, ByVal z As Double)
        If ind = st2_strnro(pstr) - 1 Then
            st2_strz1(pstr) = z
        Else
            st2_strz0(pstr, ind + 1) = z
        End If
    End Sub

    ''' <summary>
    ''' With soloatt set, it skips records that pm3_stratigrafia_utilizzata_ rejects. It stops at
    ''' the first layer using type ind.
    ''' </summary>
    Friend Function st3_tipoterreno_utilizzato_(ByVal ind As Integer, ByVal soloatt As Boolean) As Boolean
        Dim i, j As Integer

        If Not soloatt Then
            'controlla tutti i sistemi
            For i = 0 To st2_nro - 1
                'controlla tutti gli strati
                For j = 0 To st2_strnro(i) - 1
                    If st2_strtt(i, j) = ind Then
                        Return True
                    End If
                Next
            Next
        Else
            'controlla tutti i sistemi
            For i = 0 To st2_nro - 1
                If Not pm3_stratigrafia_utilizzata_(i) Then Continue For
                'controlla tutti gli strati
                For j = 0 To st2_strnro(i) - 1
                    If st2_strtt(i, j) = ind Then
                        Return True
                    End If
                Next
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' The second argument's type picks this overload over the Boolean one. It searches only record
    ''' istr.
    ''' </summary>
    Friend Function st3_tipoterreno_utilizzato_(ByVal ind As Integer, ByVal istr As Integer) As Boolean
        Dim i As Integer

        For i = 0 To st2_strnro(istr) - 1
            If st2_strtt(istr, i) = ind Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns the first layer index that uses type indtt, or -1 if none does.
    ''' </summary>
    Friend Function st3_indice_tipoterreno_(ByVal indst As Integer, ByVal indtt As Integer) As Integer
        Dim i As Integer

        For i = 0 To st2_strnro(indst) - 1
            If st2_strtt(indst, i) = indtt Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Resets one falda slot without changing st2_falnro.
    ''' </summary>
    Friend Sub st3_azzera_falda(ByVal pst As Integer, ByVal ind As Integer)
        st2_falz0(pst, ind) = 0.0
        st2_falz1(pst, ind) = 0.0
        st2_falgw(pst, ind) = 0.0
        st2_falatt(pst, ind) = False
        st2_faluzp(pst, ind) = False
        st2_falzp(pst, ind) = 0.0
    End Sub

End Class
