' Keeps the parallel per-point arrays (pm2_*) consistent and answers usage queries over them.
' Points occupy slots 0 to pm2_nro-1. Adding, inserting and deleting shift whole points with
' pm3_copia_puntomaglia and reset freed slots, so every per-point array moves together. A
' per-layer card slot holding -1 means "default": pm3_schedaqb_ and its siblings resolve it at
' read time from the pile category and the layer's soil category, and the usage counters work on
' these resolved values. The db3_ routines remove or clear entries of the ntc08 cls, bar and acc
' lists, then renumber the integer references kept in the tc2_, tm2_ and tv2_ arrays so those
' references still name the same entries.
Partial Friend Class DBPalificate

#Region "Definizioni dati"
    '---- Punti Maglia ----
    '-------------------------------------------------------------------

#Region "Normative 2008: Coefficienti Parziali Combinazione SLU"
    '
    '
    'Coefficienti Parziali applicati all'interni della scheda portanza/resistenza valida per i coefficienti A1, A2, R1B, R2B
    'FINE inizio coefficienti parziali applicati all'interni della scheda portanza/resistenza
    '
#End Region

#Region "Normative 2008: Coefficienti Moduli Geotecnici SLE"
    '
    '
    '
#End Region

#Region "Normative 2008: Coefficienti di Combinazione del gruppo di verifiche (condizioni o sollecitazione) in esame"
    '
    '
    '                                                               'del MODULO AGGIUNTIVO 07 coinvolti nel raggruppamento del coefficiente di combinazione
    '                                                               'Raggruppamento dei coefficienti di combinazione della sola scheda per i diversi stati limite
    '                                                               'La sommatoria dei coefficienti parziali all'interno della scheda non può essere superiore ad 1
    '
#End Region

#Region "Normative 2008: Tipi aggregazione stratigrafie"
    '
    '
#End Region

#Region "Normative 2008: Dati Stratigrafie"
    '
    '
#End Region

#Region "Schede predefinite (obsolete)"
    'SCHEDE OBSOLETE
#End Region

#Region "Normative 2008: Modulo Aggiuntivo00"
#End Region
#End Region

    ''' <summary>
    ''' Deletes cls entry ind, then renumbers every reference to it. References equal to ind become
    ''' 0, and those above ind drop by one. With ind = 2, a reference of 2 becomes 0, 5 becomes 4
    ''' and 1 stays 1.
    ''' </summary>
    Friend Sub db3_elimina_ntc08_cls(ByVal ind As Integer)
        no3_ntc08_elimina_cls(ind)
        For i As Integer = 0 To tc2_nro - 1
            If tc2_cls(i) = ind Then
                tc2_cls(i) = 0
            ElseIf tc2_cls(i) > ind Then
                tc2_cls(i) -= 1
            End If
        Next
        ' Every array that holds cls references must be walked. A reference left unrenumbered
        ' would point one entry too far.
        For j As Integer = 0 To tm2_nro - 1
            If tm2_cls(j) = ind Then
                tm2_cls(j) = 0
            ElseIf tm2_cls(j) > ind Then
                tm2_cls(j) -= 1
            End If
        Next
        For k As Integer = 0 To tv2_nro - 1
            If tv2_cls(k) = ind Then
                tv2_cls(k) = 0
            ElseIf tv2_cls(k) > ind Then
                tv2_cls(k) -= 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same renumbering as for cls, but here only tc2_bar holds bar references.
    ''' </summary>
    Friend Sub db3_elimina_ntc08_bar(ByVal ind As Integer)
        no3_ntc08_elimina_bar(ind)
        For i As Integer = 0 To tc2_nro - 1
            If tc2_bar(i) = ind Then
                tc2_bar(i) = 0
            ElseIf tc2_bar(i) > ind Then
                tc2_bar(i) -= 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes acc entry ind and renumbers acc references in tm2_acc and in the tv2 connection
    ''' tables, using the same rule as for cls.
    ''' </summary>
    Friend Sub db3_elimina_ntc08_acc(ByVal ind As Integer)
        no3_ntc08_elimina_acc(ind)
        For i As Integer = 0 To tm2_nro - 1
            If tm2_acc(i) = ind Then
                tm2_acc(i) = 0
            ElseIf tm2_acc(i) > ind Then
                tm2_acc(i) -= 1
            End If
        Next
        ' Row j of the tv2 tables holds tv2_connro(j) pairs. Both tv2_conacc and tv2_conacs index
        ' the acc list, and each is renumbered on its own.
        For j As Integer = 0 To tv2_nro - 1
            For k As Integer = 0 To tv2_connro(j) - 1
                If tv2_conacc(j, k) = ind Then
                    tv2_conacc(j, k) = 0
                ElseIf tv2_conacc(j, k) > ind Then
                    tv2_conacc(j, k) -= 1
                End If
                If tv2_conacs(j, k) = ind Then
                    tv2_conacs(j, k) = 0
                ElseIf tv2_conacs(j, k) > ind Then
                    tv2_conacs(j, k) -= 1
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sets every cls reference to 0 before the list is rebuilt by the two no3 calls, so afterwards
    ''' each point, row and entry refers to index 0.
    ''' </summary>
    Friend Sub db3_svuota_ntc08_cls()
        For i As Integer = 0 To tc2_nro - 1
            tc2_cls(i) = 0
        Next
        For j As Integer = 0 To tm2_nro - 1
            tm2_cls(j) = 0
        Next
        For k As Integer = 0 To tv2_nro - 1
            tv2_cls(k) = 0
        Next
        no3_ntc08_svuota_cls()
        no3_ntc08_aggiungi_cls()
    End Sub

    ''' <summary>
    ''' Same as the cls case, for bar references, which only tc2_bar holds.
    ''' </summary>
    Friend Sub db3_svuota_ntc08_bar()
        For i As Integer = 0 To tc2_nro - 1
            tc2_bar(i) = 0
        Next
        no3_ntc08_svuota_bar()
        no3_ntc08_aggiungi_bar()
    End Sub

    ''' <summary>
    ''' Same as the cls case, for acc references in tm2_acc and in both tv2 connection tables.
    ''' </summary>
    Friend Sub db3_svuota_ntc08_acc()
        For i As Integer = 0 To tm2_nro - 1
            tm2_acc(i) = 0
        Next
        For j As Integer = 0 To tv2_nro - 1
            For k As Integer = 0 To tv2_connro(j) - 1
                tv2_conacc(j, k) = 0
                tv2_conacs(j, k) = 0
            Next
        Next
        no3_ntc08_svuota_acc()
        no3_ntc08_aggiungi_acc()
    End Sub

    ''' <summary>
    ''' Removes each cls entry that tp3_ntc08_cls_utilizzato_ reports as unused. ind advances only
    ''' when an entry is kept, because after a deletion the following entry moves into slot ind and
    ''' must be tested too. The bound no2_n08_cls_nro is re-read on each pass.
    ''' </summary>
    Friend Sub db3_svuota_ntc08_cls_inutilizzati()
        Dim ind As Integer = 0
        While ind < no2_n08_cls_nro
            If Not tp3_ntc08_cls_utilizzato_(ind, False) Then
                no3_ntc08_elimina_cls(ind)
                ' Only references above ind are lowered; none equal to ind is reset here. Deleting
                ' entry 1 turns references 2 and 3 into 1 and 2.
                For i As Integer = 0 To tc2_nro - 1
                    If tc2_cls(i) > ind Then
                        tc2_cls(i) -= 1
                    End If
                Next
                For j As Integer = 0 To tm2_nro - 1
                    If tm2_cls(j) > ind Then
                        tm2_cls(j) -= 1
                    End If
                Next
                For k As Integer = 0 To tv2_nro - 1
                    If tv2_cls(k) > ind Then
                        tv2_cls(k) -= 1
                    End If
                Next
            Else
                ind += 1
            End If
        End While
    End Sub

    ''' <summary>
    ''' Same scan-and-compact loop as for cls, applied to bar entries and to tc2_bar.
    ''' </summary>
    Friend Sub db3_svuota_ntc08_bar_inutilizzati()
        Dim ind As Integer = 0
        While ind < no2_n08_bar_nro
            If Not tp3_ntc08_bar_utilizzato_(ind, False) Then
                no3_ntc08_elimina_bar(ind)
                For i As Integer = 0 To tc2_nro - 1
                    If tc2_bar(i) > ind Then
                        tc2_bar(i) -= 1
                    End If
                Next
            Else
                ind += 1
            End If
        End While
    End Sub

    ''' <summary>
    ''' Same scan-and-compact loop, applied to acc entries. References in tm2_acc, tv2_conacc and
    ''' tv2_conacs above ind are lowered.
    ''' </summary>
    Friend Sub db3_svuota_ntc08_acc_inutilizzati()
        Dim ind As Integer = 0
        While ind < no2_n08_acc_nro
            If Not tp3_ntc08_acc_utilizzato_(ind, False) Then
                no3_ntc08_elimina_acc(ind)
                For i As Integer = 0 To tm2_nro - 1
                    If tm2_acc(i) > ind Then
                        tm2_acc(i) -= 1
                    End If
                Next
                For j As Integer = 0 To tv2_nro - 1
                    For k As Integer = 0 To tv2_connro(j) - 1
                        If tv2_conacc(j, k) > ind Then
                            tv2_conacc(j, k) -= 1
                        End If
                        If tv2_conacs(j, k) > ind Then
                            tv2_conacs(j, k) -= 1
                        End If
                    Next
                Next
            Else
                ind += 1
            End If
        End While
    End Sub

    ''' <summary>
    ''' Builds a 1-based display label for point ind. indi adds the number before the name, and dnom
    ''' allows the name to be used.
    ''' </summary>
    Friend Function pm3_nome_punto_(ByVal ind As Integer, ByVal indi As Boolean, ByVal dnom As Boolean) As String
        ' With ind = 0 and the name "Nord": indi and dnom give "1: Nord"; dnom alone gives "Nord";
        ' any case with an empty name, or with dnom False, gives "Punto 1".
        If indi Then
            If dnom Then
                If Not String.IsNullOrEmpty(pm2_nome(ind)) Then
                    Return String.Format("{0}: {1}", ind + 1, pm2_nome(ind))
                End If
                Return String.Format("Punto {0}", ind + 1)
            End If
        ElseIf dnom AndAlso Not String.IsNullOrEmpty(pm2_nome(ind)) Then
            Return pm2_nome(ind)
        End If
        Return String.Format("Punto {0}", ind + 1)
    End Function

    ''' <summary>
    ''' Short 1-based code for the point; ind = 4 gives "PM5".
    ''' </summary>
    Friend Function pm3_sigla_punto_(ByVal ind As Integer) As String
        Return String.Format("PM{0}", ind + 1)
    End Function

    ''' <summary>
    ''' Blanks slot ind. Coordinates are zeroed and the pile type is Nessuno. Fixed ranges of 21
    ''' layer slots and 101 SPT/CPT slots are cleared whatever the current counts are. Layer card
    ''' slots get 0, while SPT/CPT slots and pm2_nodo3d get -1.
    ''' </summary>
    Friend Sub pm3_azzera_puntomaglia(ByVal ind As Integer)
        pm2_xpm(ind) = 0.0
        pm2_ypm(ind) = 0.0
        pm2_tpa(ind) = TipoPalo.Nessuno
        pm2_ipa(ind) = 0
        pm2_beta(ind) = 0.0
        pm2_teta(ind) = 0.0
        pm2_vtpa(ind) = VincoloTestaPalo.Incastro
        pm2_ist(ind) = 0
        For i As Integer = 0 To 20
            pm2_isqb(ind, i) = 0
            pm2_isqs(ind, i) = 0
            pm2_isra(ind, i) = 0
            pm2_istr(ind, i) = 0
            pm2_isks(ind, i) = 0
        Next
        pm2_nspt(ind) = 0
        For j As Integer = 0 To 100
            pm2_ispt(ind, j) = -1
        Next
        pm2_ncpt(ind) = 0
        For k As Integer = 0 To 100
            pm2_icpt(ind, k) = -1
        Next
        pm2_nome(ind) = String.Empty
        pm2_nodo3d(ind) = -1
        pm2_ig_dx(ind) = 0.0
        pm2_ig_dy(ind) = 0.0
    End Sub

    ''' <summary>
    ''' Fills slot ind with a new point at (x, y): pile PaloCircolareCA with index 0, stratigraphy 0
    ''' and head restraint Incastro. SPT and CPT counts start at 0, so only their first slot is set
    ''' to -1.
    ''' </summary>
    Friend Sub pm3_predef_puntomaglia(ByVal ind As Integer, ByVal x As Double, ByVal y As Double)
        pm2_xpm(ind) = x
        pm2_ypm(ind) = y
        pm2_tpa(ind) = TipoPalo.PaloCircolareCA
        pm2_ipa(ind) = 0
        pm2_beta(ind) = 0.0
        pm2_teta(ind) = 0.0
        pm2_vtpa(ind) = VincoloTestaPalo.Incastro
        pm2_ist(ind) = 0
        ' pm2_ist was just set to 0, so this loop covers the st2_strnro(0) layers of stratigraphy
        ' 0. Each slot gets -1, so every card resolves to its default.
        For i As Integer = 0 To st2_strnro(pm2_ist(ind)) - 1
            pm2_isqb(ind, i) = -1
            pm2_isqs(ind, i) = -1
            pm2_isra(ind, i) = -1
            pm2_istr(ind, i) = -1
            pm2_isks(ind, i) = -1
        Next
        pm2_nspt(ind) = 0
        pm2_ispt(ind, 0) = -1
        pm2_ncpt(ind) = 0
        pm2_icpt(ind, 0) = -1
        pm2_nome(ind) = String.Empty
        pm2_nodo3d(ind) = -1
        pm2_ig_dx(ind) = 0.0
        ' pm2_ig_dy starts as the negated value of g_dp.ParGlo(0).ParDouble(19), while pm2_ig_dx
        ' starts at 0.
        pm2_ig_dy(ind) = -g_dp.ParGlo(0).ParDouble(19)
    End Sub

    ''' <summary>
    ''' Appends at slot pm2_nro and then grows the count, so the arrays need room for one more
    ''' point.
    ''' </summary>
    Friend Sub pm3_aggiungi_puntomaglia(ByVal x As Double, ByVal y As Double)
        pm3_predef_puntomaglia(pm2_nro, x, y)
        pm2_nro += 1
    End Sub

    ''' <summary>
    ''' Shifts points ind to pm2_nro-1 up one slot, working from the end so each point is read
    ''' before it is overwritten. With pm2_nro = 3 and ind = 1, it copies 2→3, then 1→2, fills slot
    ''' 1, and the count becomes 4. Copying forward would spread point 1 into every later slot.
    ''' </summary>
    Friend Sub pm3_inserisci_puntomaglia(ByVal ind As Integer, ByVal x As Double, ByVal y As Double)
        For i As Integer = pm2_nro - 1 To ind Step -1
            pm3_copia_puntomaglia(i, i + 1)
        Next
        pm3_predef_puntomaglia(ind, x, y)
        pm2_nro += 1
    End Sub

    ''' <summary>
    ''' Shifts later points down one slot, then blanks the old last slot so no stale copy stays
    ''' behind. With pm2_nro = 4 and ppm = 1, it copies 2→1 and 3→2, clears slot 3, and the count
    ''' becomes 3. Deleting the last point copies nothing.
    ''' </summary>
    Friend Sub pm3_elimina_puntomaglia(ByVal ppm As Integer)
        For i As Integer = ppm To pm2_nro - 2
            pm3_copia_puntomaglia(i + 1, i)
        Next
        pm3_azzera_puntomaglia(pm2_nro - 1)
        pm2_nro -= 1
    End Sub

    ''' <summary>
    ''' Blanks each used slot and then sets the count to 0.
    ''' </summary>
    Friend Sub pm3_svuota_puntimaglia()
        For i As Integer = 0 To pm2_nro - 1
            pm3_azzera_puntomaglia(i)
        Next
        pm2_nro = 0
    End Sub

    ''' <summary>
    ''' Copies all per-point fields from punori to pundest. Layer slots are copied only up to
    ''' st2_strnro of the source's stratigraphy, and SPT/CPT slots only up to the source counts.
    ''' Slots beyond keep the destination's earlier values. A new per-point field must also be added
    ''' here, in the reset, default and compare routines, or insert and delete will lose it.
    ''' </summary>
    Friend Sub pm3_copia_puntomaglia(ByVal punori As Integer, ByVal pundest As Integer)
        pm2_xpm(pundest) = pm2_xpm(punori)
        pm2_ypm(pundest) = pm2_ypm(punori)
        pm2_tpa(pundest) = pm2_tpa(punori)
        pm2_ipa(pundest) = pm2_ipa(punori)
        pm2_beta(pundest) = pm2_beta(punori)
        pm2_teta(pundest) = pm2_teta(punori)
        pm2_vtpa(pundest) = pm2_vtpa(punori)
        pm2_ist(pundest) = pm2_ist(punori)
        For i As Integer = 0 To st2_strnro(pm2_ist(punori)) - 1
            pm2_isqb(pundest, i) = pm2_isqb(punori, i)
            pm2_isqs(pundest, i) = pm2_isqs(punori, i)
            pm2_isra(pundest, i) = pm2_isra(punori, i)
            pm2_istr(pundest, i) = pm2_istr(punori, i)
            pm2_isks(pundest, i) = pm2_isks(punori, i)
        Next
        pm2_nspt(pundest) = pm2_nspt(punori)
        For j As Integer = 0 To pm2_nspt(punori) - 1
            pm2_ispt(pundest, j) = pm2_ispt(punori, j)
        Next
        pm2_ncpt(pundest) = pm2_ncpt(punori)
        For k As Integer = 0 To pm2_ncpt(punori) - 1
            pm2_icpt(pundest, k) = pm2_icpt(punori, k)
        Next
        pm2_nome(pundest) = pm2_nome(punori)
        pm2_nodo3d(pundest) = pm2_nodo3d(punori)
        pm2_ig_dx(pundest) = pm2_ig_dx(punori)
        pm2_ig_dy(pundest) = pm2_ig_dy(punori)
    End Sub

    ''' <summary>
    ''' Compares two points field by field and returns False at the first difference. toll applies
    ''' only to Double fields. Types, indices, counts, node and name must match exactly. With toll =
    ''' 0.01, x values of 1.000 and 1.005 pass, while 1.000 and 1.02 fail. The default of 0 requires
    ''' exact equality.
    ''' </summary>
    Friend Function pm3_uguale_puntomaglia_(ByVal pm0 As Integer, ByVal pm1 As Integer, Optional ByVal toll As Double = 0.0) As Boolean
        If Math.Abs(pm2_xpm(pm0) - pm2_xpm(pm1)) > toll Then Return False
        If Math.Abs(pm2_ypm(pm0) - pm2_ypm(pm1)) > toll Then Return False
        If pm2_tpa(pm0) <> pm2_tpa(pm1) Then Return False
        If pm2_ipa(pm0) <> pm2_ipa(pm1) Then Return False
        If Math.Abs(pm2_beta(pm0) - pm2_beta(pm1)) > toll Then Return False
        If Math.Abs(pm2_teta(pm0) - pm2_teta(pm1)) > toll Then Return False
        If pm2_vtpa(pm0) <> pm2_vtpa(pm1) Then Return False
        If pm2_ist(pm0) <> pm2_ist(pm1) Then Return False
        ' pm2_ist has already been found equal, so one layer count serves both points. Raw slots
        ' are compared, so -1 and an explicit index equal to the default card count as different.
        For i As Integer = 0 To st2_strnro(pm2_ist(pm0)) - 1
            If pm2_isqb(pm0, i) <> pm2_isqb(pm1, i) Then Return False
            If pm2_isqs(pm0, i) <> pm2_isqs(pm1, i) Then Return False
            If pm2_isra(pm0, i) <> pm2_isra(pm1, i) Then Return False
            If pm2_istr(pm0, i) <> pm2_istr(pm1, i) Then Return False
            If pm2_isks(pm0, i) <> pm2_isks(pm1, i) Then Return False
        Next
        ' The SPT and CPT lists are compared only after their counts match, so the loops never
        ' read past either point's list.
        If pm2_nspt(pm0) <> pm2_nspt(pm1) Then Return False
        For j As Integer = 0 To pm2_nspt(pm0) - 1
            If pm2_ispt(pm0, j) <> pm2_ispt(pm1, j) Then Return False
        Next
        If pm2_ncpt(pm0) <> pm2_ncpt(pm1) Then Return False
        For k As Integer = 0 To pm2_ncpt(pm0) - 1
            If pm2_icpt(pm0, k) <> pm2_icpt(pm1, k) Then Return False
        Next
        If pm2_nome(pm0) <> pm2_nome(pm1) Then Return False
        If pm2_nodo3d(pm0) <> pm2_nodo3d(pm1) Then Return False
        If Math.Abs(pm2_ig_dx(pm0) - pm2_ig_dx(pm1)) > toll Then Return False
        If Math.Abs(pm2_ig_dy(pm0) - pm2_ig_dy(pm1)) > toll Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Returns True as soon as any point uses pile ipa of type tpa.
    ''' </summary>
    Friend Function pm3_tipopalo_utilizzato_(ByVal tpa As TipoPalo, ByVal ipa As Integer) As Boolean
        For i As Integer = 0 To pm2_nro - 1
            If pm2_tpa(i) = tpa AndAlso pm2_ipa(i) = ipa Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Adds up the distinct piles used across the four pile types listed here.
    ''' </summary>
    Friend Function pm3_numero_tipopalo_utilizzati_() As Integer
        Dim nro As Integer = 0
        nro += pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloCircolareCA)
        nro += pm3_numero_tipopalo_utilizzati_(TipoPalo.Micropalo)
        nro += pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloViteAcciaio)
        nro += pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloGenerico)
        Return nro
    End Function

    ''' <summary>
    ''' Counts the indices 0 to tp3_nro_(tpa)-1 used by at least one point. Three points using piles
    ''' 0, 0 and 2 give 2.
    ''' </summary>
    Friend Function pm3_numero_tipopalo_utilizzati_(ByVal tpa As TipoPalo) As Integer
        Dim ntp As Integer
        Dim nro As Integer = 0
        ntp = tp3_nro_(tpa)
        For i As Integer = 0 To ntp - 1
            If pm3_tipopalo_utilizzato_(tpa, i) Then
                nro += 1
            End If
        Next
        Return nro
    End Function

    ''' <summary>
    ''' Counts the points that use pile ipa of type tpa (the number of such piles to be built).
    ''' </summary>
    Friend Function pm3_numero_tipopalo_utilizzati_(ByVal tpa As TipoPalo, ByVal ipa As Integer) As Integer
        Dim nro As Integer = 0
        For i As Integer = 0 To pm2_nro - 1
            If pm2_tpa(i) = tpa AndAlso pm2_ipa(i) = ipa Then nro += 1
        Next
        Return nro
    End Function

    ''' <summary>
    ''' Returns True if any point refers to stratigraphy istr.
    ''' </summary>
    Friend Function pm3_stratigrafia_utilizzata_(ByVal istr As Integer) As Boolean
        For i As Integer = 0 To pm2_nro - 1
            If pm2_ist(i) = istr Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Counts the stratigraphies 0 to st2_nro-1 referenced by at least one point.
    ''' </summary>
    Friend Function pm3_numero_stratigrafie_utilizzate_() As Integer
        Dim nro As Integer = 0
        For i As Integer = 0 To st2_nro - 1
            If pm3_stratigrafia_utilizzata_(i) Then
                nro += 1
            End If
        Next
        Return nro
    End Function

    ''' <summary>
    ''' Counts the soil types for which st3_tipoterreno_utilizzato_ reports use, passing soloatt
    ''' through unchanged.
    ''' </summary>
    Friend Function pm3_numero_tipiterreno_utilizzati_(ByVal soloatt As Boolean) As Integer
        Dim nro As Integer = 0
        For i As Integer = 0 To tt2_nro - 1
            If st3_tipoterreno_utilizzato_(i, soloatt) Then
                nro += 1
            End If
        Next
        Return nro
    End Function

    ''' <summary>
    ''' Reads through pm3_schedaqb_, so a layer left at -1 counts as using its resolved default
    ''' card, never card -1.
    ''' </summary>
    Friend Function pm3_schedaqb_utilizzata_(ByVal ipm As Integer, ByVal isch As Integer) As Boolean
        For i As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
            If pm3_schedaqb_(ipm, i) = isch Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' True if any point uses card isch on any layer of its stratigraphy.
    ''' </summary>
    Friend Function pm3_schedaqb_utilizzata_(ByVal isch As Integer) As Boolean
        For i As Integer = 0 To pm2_nro - 1
            If pm3_schedaqb_utilizzata_(i, isch) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Counts cards 0 to qb2_nro-1 in use. Each check walks all points and their layers, so the
    ''' cost grows with cards × points × layers.
    ''' </summary>
    Friend Function pm3_numero_schedeqb_utilizzate_() As Integer
        Dim nro As Integer = 0
        For i As Integer = 0 To qb2_nro - 1
            If pm3_schedaqb_utilizzata_(i) Then
                nro += 1
            End If
        Next
        Return nro
    End Function

    ''' <summary>
    ''' Same resolved-card check as for qb, for qs cards.
    ''' </summary>
    Friend Function pm3_schedaqs_utilizzata_(ByVal ipm As Integer, ByVal isch As Integer) As Boolean
        For i As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
            If pm3_schedaqs_(ipm, i) = isch Then
                Return True
            End If
        Next
        Return False
    End Function

    Friend Function pm3_schedaqs_utilizzata_(ByVal isch As Integer) As Boolean
        For i As Integer = 0 To pm2_nro - 1
            If pm3_schedaqs_utilizzata_(i, isch) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Counts the qs cards in use, scanning cards 0 to qs2_nro-1.
    ''' </summary>
    Friend Function pm3_numero_schedeqs_utilizzate_() As Integer
        Dim nro As Integer = 0
        For i As Integer = 0 To qs2_nro - 1
            If pm3_schedaqs_utilizzata_(i) Then
                nro += 1
            End If
        Next
        Return nro
    End Function

    ''' <summary>
    ''' Same resolved-card check, for ra cards.
    ''' </summary>
    Friend Function pm3_schedara_utilizzata_(ByVal ipm As Integer, ByVal isch As Integer) As Boolean
        For i As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
            If pm3_schedara_(ipm, i) = isch Then
                Return True
            End If
        Next
        Return False
    End Function

    Friend Function pm3_schedara_utilizzata_(ByVal isch As Integer) As Boolean
        For i As Integer = 0 To pm2_nro - 1
            If pm3_schedara_utilizzata_(i, isch) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Counts the ra cards in use, scanning cards 0 to ra2_nro-1.
    ''' </summary>
    Friend Function pm3_numero_schedera_utilizzate_() As Integer
        Dim nro As Integer = 0
        For i As Integer = 0 To ra2_nro - 1
            If pm3_schedara_utilizzata_(i) Then
                nro += 1
            End If
        Next
        Return nro
    End Function

    ''' <summary>
    ''' Same resolved-card check, for tr cards.
    ''' </summary>
    Friend Function pm3_schedatr_utilizzata_(ByVal ipm As Integer, ByVal isch As Integer) As Boolean
        For i As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
            If pm3_schedatr_(ipm, i) = isch Then
                Return True
            End If
        Next
        Return False
    End Function

    Friend Function pm3_schedatr_utilizzata_(ByVal isch As Integer) As Boolean
        For i As Integer = 0 To pm2_nro - 1
            If pm3_schedatr_utilizzata_(i, isch) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Counts the tr cards in use, scanning cards 0 to tr2_nro-1.
    ''' </summary>
    Friend Function pm3_numero_schedetr_utilizzate_() As Integer
        Dim nro As Integer = 0
        For i As Integer = 0 To tr2_nro - 1
            If pm3_schedatr_utilizzata_(i) Then
                nro += 1
            End If
        Next
        Return nro
    End Function

    ''' <summary>
    ''' Same resolved-card check, for ks cards.
    ''' </summary>
    Friend Function pm3_schedaks_utilizzata_(ByVal ipm As Integer, ByVal isch As Integer) As Boolean
        For i As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
            If pm3_schedaks_(ipm, i) = isch Then
                Return True
            End If
        Next
        Return False
    End Function

    Friend Function pm3_schedaks_utilizzata_(ByVal isch As Integer) As Boolean
        For i As Integer = 0 To pm2_nro - 1
            If pm3_schedaks_utilizzata_(i, isch) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Counts the ks cards in use, scanning cards 0 to ks2_nro-1.
    ''' </summary>
    Friend Function pm3_numero_schedeks_utilizzate_() As Integer
        Dim nro As Integer = 0
        For i As Integer = 0 To ks2_nro - 1
            If pm3_schedaks_utilizzata_(i) Then
                nro += 1
            End If
        Next
        Return nro
    End Function

    ''' <summary>
    ''' A negative slot means "default". The card is then derived now from the point's current pile
    ''' and the layer's soil, so it follows later changes to either. Otherwise the stored index is
    ''' returned as it is.
    ''' </summary>
    Friend Function pm3_schedaqb_(ByVal ipm As Integer, ByVal ist As Integer) As Integer
        If pm2_isqb(ipm, ist) < 0 Then
            Return pm3_schedaqb_predef_(ipm, ist)
        End If
        Return pm2_isqb(ipm, ist)
    End Function

    ''' <summary>
    ''' The pile category comes from tp3_categoria_ for the point's pile. The soil category comes
    ''' from tt3_categoria_ for soil type st2_strtt of layer ist in the point's stratigraphy.
    ''' sd3_scheda_qb_ then picks the card for that pair.
    ''' </summary>
    Friend Function pm3_schedaqb_predef_(ByVal ipm As Integer, ByVal ist As Integer) As Integer
        Dim cpa As CategoriaPalo = tp3_categoria_(pm2_tpa(ipm), pm2_ipa(ipm))
        Dim cte As CategoriaTerreno
        Dim itt As Integer = st2_strtt(pm2_ist(ipm), ist)
        cte = tt3_categoria_(itt)
        Return sd3_scheda_qb_(cpa, cte)
    End Function

    ''' <summary>
    ''' Puts every layer of every point back on its default qb card.
    ''' </summary>
    Friend Sub pm3_schedaqb_assegna_predef()
        For i As Integer = 0 To pm2_nro - 1
            pm3_schedaqb_assegna_predef(i)
        Next
    End Sub

    Friend Sub pm3_schedaqb_assegna_predef(ByVal ipm As Integer)
        For i As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
            pm3_schedaqb_assegna_predef(ipm, i)
        Next
    End Sub

    ''' <summary>
    ''' -1 marks the slot as "default", which pm3_schedaqb_ resolves on each read.
    ''' </summary>
    Friend Sub pm3_schedaqb_assegna_predef(ByVal ipm As Integer, ByVal ist As Integer)
        pm2_isqb(ipm, ist) = -1
    End Sub

    ''' <summary>
    ''' Same default-or-stored rule as for qb, for the qs slot.
    ''' </summary>
    Friend Function pm3_schedaqs_(ByVal ipm As Integer, ByVal ist As Integer) As Integer
        If pm2_isqs(ipm, ist) < 0 Then
            Return pm3_schedaqs_predef_(ipm, ist)
        End If
        Return pm2_isqs(ipm, ist)
    End Function

    ''' <summary>
    ''' Same category lookup as for qb, but the card comes from sd3_scheda_qs_.
    ''' </summary>
    Friend Function pm3_schedaqs_predef_(ByVal ipm As Integer, ByVal ist As Integer) As Integer
        Dim cpa As CategoriaPalo = tp3_categoria_(pm2_tpa(ipm), pm2_ipa(ipm))
        Dim cte As CategoriaTerreno
        Dim itt As Integer = st2_strtt(pm2_ist(ipm), ist)
        cte = tt3_categoria_(itt)
        Return sd3_scheda_qs_(cpa, cte)
    End Function

    Friend Sub pm3_schedaqs_assegna_predef()
        For i As Integer = 0 To pm2_nro - 1
            pm3_schedaqs_assegna_predef(i)
        Next
    End Sub

    Friend Sub pm3_schedaqs_assegna_predef(ByVal ipm As Integer)
        For i As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
            pm3_schedaqs_assegna_predef(ipm, i)
        Next
    End Sub

    ''' <summary>
    ''' -1 marks the qs slot as "default".
    ''' </summary>
    Friend Sub pm3_schedaqs_assegna_predef(ByVal ipm As Integer, ByVal ist As Integer)
        pm2_isqs(ipm, ist) = -1
    End Sub

    ''' <summary>
    ''' Same default-or-stored rule, for the ra slot.
    ''' </summary>
    Friend Function pm3_schedara_(ByVal ipm As Integer, ByVal ist As Integer) As Integer
        If pm2_isra(ipm, ist) < 0 Then
            Return pm3_schedara_predef_(ipm, ist)
        End If
        Return pm2_isra(ipm, ist)
    End Function

    ''' <summary>
    ''' Same category lookup, with the card taken from sd3_scheda_ra_.
    ''' </summary>
    Friend Function pm3_schedara_predef_(ByVal ipm As Integer, ByVal ist As Integer) As Integer
        Dim cpa As CategoriaPalo = tp3_categoria_(pm2_tpa(ipm), pm2_ipa(ipm))
        Dim cte As CategoriaTerreno
        Dim itt As Integer = st2_strtt(pm2_ist(ipm), ist)
        cte = tt3_categoria_(itt)
        Return sd3_scheda_ra_(cpa, cte)
    End Function

    Friend Sub pm3_schedara_assegna_predef()
        For i As Integer = 0 To pm2_nro - 1
            pm3_schedara_assegna_predef(i)
        Next
    End Sub

    Friend Sub pm3_schedara_assegna_predef(ByVal ipm As Integer)
        For i As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
            pm3_schedara_assegna_predef(ipm, i)
        Next
    End Sub

    ''' <summary>
    ''' -1 marks the ra slot as "default".
    ''' </summary>
    Friend Sub pm3_schedara_assegna_predef(ByVal ipm As Integer, ByVal ist As Integer)
        pm2_isra(ipm, ist) = -1
    End Sub

    ''' <summary>
    ''' Same default-or-stored rule, for the tr slot.
    ''' </summary>
    Friend Function pm3_schedatr_(ByVal ipm As Integer, ByVal ist As Integer) As Integer
        If pm2_istr(ipm, ist) < 0 Then
            Return pm3_schedatr_predef_(ipm, ist)
        End If
        Return pm2_istr(ipm, ist)
    End Function

    ''' <summary>
    ''' Same category lookup, with the card taken from sd3_scheda_tr_.
    ''' </summary>
    Friend Function pm3_schedatr_predef_(ByVal ipm As Integer, ByVal ist As Integer) As Integer
        Dim cpa As CategoriaPalo = tp3_categoria_(pm2_tpa(ipm), pm2_ipa(ipm))
        Dim cte As CategoriaTerreno
        Dim itt As Integer = st2_strtt(pm2_ist(ipm), ist)
        cte = tt3_categoria_(itt)
        Return sd3_scheda_tr_(cpa, cte)
    End Function

    Friend Sub pm3_schedatr_assegna_predef()
        For i As Integer = 0 To pm2_nro - 1
            pm3_schedatr_assegna_predef(i)
        Next
    End Sub

    ''' <summary>
    ''' Walks the layers of the point's stratigraphy and sets each tr slot back to default.
    ''' </summary>
    Friend Sub pm3_schedatr_assegna_predef(ByVal ipm As Integer)
        For i As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
            pm3_schedatr_assegna_predef(ipm, i)
        Next
    End Sub

End Class
