' Keeps the pile records of the partial class DBPalificate in parallel tg2_* arrays: per-pile
' values are indexed by pile, and per-segment values by pile and segment slot. tg2_nro counts the
' piles in use and tg2_connro(pile) counts the segments of each pile. The routines reset, create,
' append, copy, compare, delete and empty piles, and reset, append, insert, delete and swap
' segments. Each of them keeps the counters in step with the arrays. Segment lookup by coordinate
' and total length work by accumulating segment heights from the top. New piles and segments read
' their defaults from g_dp.ParGlo(0), so that parameter set must be loaded before they are
' created.
Option Strict Off

Partial Class DBPalificate

    ''' <summary>
    ''' Returns a pile slot to a blank state: no description, no segments, type 0, and all eleven
    ''' segment slots (0 to 10) reset through tg3_azzera_concio.
    ''' </summary>
    Friend Sub tg3_azzera_palo(ByVal ind As Integer)
        tg2_desc(ind) = String.Empty
        tg2_connro(ind) = 0
        ' The bound is fixed at 10, so slots are cleared whatever tg2_connro held before, and
        ' stale segment data cannot survive a later append.
        For k As Int32 = 0 To 10
            tg3_azzera_concio(ind, k)
        Next k
        tg2_tip(ind) = 0
    End Sub

    ''' <summary>
    ''' Writes a default pile at slot ind: one segment 800 high, material CA, type 0, section
    ''' indices 0. Reinforcement and stirrup values come from the global parameter set. It does not
    ''' change tg2_nro; callers that add a pile must do that themselves.
    ''' </summary>
    Friend Sub tg3_predef_palo(ByVal ind As Integer)

        tg2_desc(ind) = String.Empty
        ' A default pile always holds exactly one segment, so only slot 0 of the per-segment
        ' arrays is filled below.
        tg2_connro(ind) = 1
        ' Sezione del singolo campo di palificata 
        '                                    '-'
        ' Lunghezza                         - I
        ' Area di rivestimento             - I
        ' Tipologia armatura              '/               \'
        ' diametri   armatura            I I I i I      I I I
        ' Copriferro armatura    '|     /                     \     |'
        '                      '-'  I I                       I I  '-'
        '                           I/                         \I
        ' Area collaborante tubi      /                            \
        ' diametri tubi              /                              \
        '
        ' Profondita' iniziale      -+--------------------------------
        ' Profondita' finale       -+-------------------------------+-
        '                                                               \
        ' Area libera tubi                                               \+- Quota inferiore
        '                                                                 \------------------
        '
        tg2_conh(ind, 0) = 800
        tg2_cons0(ind, 0) = 0
        tg2_cons1(ind, 0) = 0
        tg2_tip(ind) = 0
        tg2_conms(ind, 0) = MaterialeStrutturale.CA
        tg2_cls(ind, 0) = 0
        tg2_bar(ind, 0) = 0
        tg2_acc(ind, 0) = 0
        tg2_al_frt(ind, 0) = TipoFerriRipresa.EstendiPrimoCampo
        tg2_al_frnd(ind, 0) = g_dp.ParGlo(0).ParDouble(138)
        tg2_al_frcm(ind, 0) = g_dp.ParGlo(0).ParDouble(139)
        tg2_al_fpnd(ind, 0) = g_dp.ParGlo(0).ParDouble(47)
        tg2_al_fpcm(ind, 0) = g_dp.ParGlo(0).ParDouble(46)
        ' The cover is read from parameter 55 here, while tg3_aggiungi_concio and
        ' tg3_inserisci_concio write a fixed 5.
        tg2_al_cf(ind, 0) = g_dp.ParGlo(0).ParDouble(55)
        tg2_at_ts(ind, 0) = TipoStaffe.Staffe
        tg2_at_lpnd(ind, 0) = g_dp.ParGlo(0).ParDouble(67)
        tg2_at_lpcm(ind, 0) = g_dp.ParGlo(0).ParDouble(66)
        tg2_at_ps(ind, 0) = g_dp.ParGlo(0).ParDouble(57)
        tg2_at_fi(ind, 0) = g_dp.ParGlo(0).ParDouble(58)
        '
    End Sub
    ''' <summary>
    ''' Appends a default pile at the first free slot and then increments the count. The arrays must
    ''' already have room for index tg2_nro.
    ''' </summary>
    Friend Sub tg3_aggiungi_palo()
        '
        tg3_predef_palo(tg2_nro)
        ' The count goes up only after the slot is written, so tg2_nro always points at the next
        ' free slot.
        tg2_nro += 1
        '
    End Sub

    ''' <summary>
    ''' Copia il palo punori nel palo pundest; La copia sovrascrive i dati precedentemente presenti in pundest
    ''' </summary>
    Friend Sub tg3_copia_palo(ByVal punori As Int32, ByVal pundest As Int32)
        ' Copies the description, segment count, type and the first tg2_connro(punori) segments.
        ' Destination slots above that count are not written. Loops that stop at tg2_connro never
        ' read them.
        Dim i&, j&
        '
        tg2_desc(pundest) = tg2_desc(punori)
        tg2_connro(pundest) = tg2_connro(punori)
        ' Heights and section indices are copied first, then the material and reinforcement values
        ' in a second loop over the same range.
        For i = 0 To tg2_connro(punori) - 1
            tg2_conh(pundest, i) = tg2_conh(punori, i)
            tg2_cons0(pundest, i) = tg2_cons0(punori, i)
            tg2_cons1(pundest, i) = tg2_cons1(punori, i)
        Next i
        tg2_tip(pundest) = tg2_tip(punori)
        For j = 0 To tg2_connro(punori) - 1
            tg2_conms(pundest, j) = tg2_conms(punori, j)
            tg2_cls(pundest, j) = tg2_cls(punori, j)
            tg2_bar(pundest, j) = tg2_bar(punori, j)
            tg2_acc(pundest, j) = tg2_acc(punori, j)
            tg2_al_frt(pundest, j) = tg2_al_frt(punori, j)
            tg2_al_frnd(pundest, j) = tg2_al_frnd(punori, j)
            tg2_al_frcm(pundest, j) = tg2_al_frcm(punori, j)
            tg2_al_fpnd(pundest, j) = tg2_al_fpnd(punori, j)
            tg2_al_fpcm(pundest, j) = tg2_al_fpcm(punori, j)
            tg2_al_cf(pundest, j) = tg2_al_cf(punori, j)
            tg2_at_ts(pundest, j) = tg2_at_ts(punori, j)
            tg2_at_lpnd(pundest, j) = tg2_at_lpnd(punori, j)
            tg2_at_lpcm(pundest, j) = tg2_at_lpcm(punori, j)
            tg2_at_ps(pundest, j) = tg2_at_ps(punori, j)
            tg2_at_fi(pundest, j) = tg2_at_fi(punori, j)
        Next j
        '
    End Sub
    ''' <summary>
    ''' Verifica se i pali ipa0 e ipa1 sono uguali
    ''' </summary>
    Friend Function tg3_uguale_palo_(ByVal ipa0 As Int32, ByVal ipa1 As Int32, Optional toll As Double = 0.0) As Boolean
        ' Checks the segment count first, so the loops below never index past the shorter pile.
        ' Integer and enum fields must match exactly. Double fields pass when their difference is
        ' at most toll. For example, with toll = 0.5, heights 800 and 800.4 match but 800 and
        ' 800.6 do not. With the default toll of 0 the doubles must be identical.
        Dim j%
        '
        'confronto se sono uguali i pali
        If tg2_connro(ipa0) <> tg2_connro(ipa1) Then Return False
        For j = 0 To tg2_connro(ipa0) - 1
            If Math.Abs(tg2_conh(ipa0, j) - tg2_conh(ipa1, j)) > toll Then Return False
            ' Section indices are compared through se3_uguale_sezione_, which receives the same
            ' tolerance, rather than as plain integers.
            If Not se3_uguale_sezione_(tg2_cons0(ipa0, j), tg2_cons0(ipa1, j), toll) Then Return False
            If Not se3_uguale_sezione_(tg2_cons1(ipa0, j), tg2_cons1(ipa1, j), toll) Then Return False
        Next j
        If tg2_tip(ipa0) <> tg2_tip(ipa1) Then Return False
        ' Reached only when the count, all heights, all sections and the type agree. Any single
        ' mismatch returns False at once.
        For j = 0 To tg2_connro(ipa0) - 1
            If tg2_conms(ipa0, j) <> tg2_conms(ipa1, j) Then Return False
            If tg2_cls(ipa0, j) <> tg2_cls(ipa1, j) Then Return False
            If tg2_bar(ipa0, j) <> tg2_bar(ipa1, j) Then Return False
            If tg2_acc(ipa0, j) <> tg2_acc(ipa1, j) Then Return False
            If tg2_al_frt(ipa0, j) <> tg2_al_frt(ipa1, j) Then Return False
            If Math.Abs(tg2_al_frnd(ipa0, j) - tg2_al_frnd(ipa1, j)) > toll Then Return False
            If Math.Abs(tg2_al_frcm(ipa0, j) - tg2_al_frcm(ipa1, j)) > toll Then Return False
            If Math.Abs(tg2_al_fpnd(ipa0, j) - tg2_al_fpnd(ipa1, j)) > toll Then Return False
            If Math.Abs(tg2_al_fpcm(ipa0, j) - tg2_al_fpcm(ipa1, j)) > toll Then Return False
            If Math.Abs(tg2_al_cf(ipa0, j) - tg2_al_cf(ipa1, j)) > toll Then Return False
            If tg2_at_ts(ipa0, j) <> tg2_at_ts(ipa1, j) Then Return False
            If Math.Abs(tg2_at_lpnd(ipa0, j) - tg2_at_lpnd(ipa1, j)) > toll Then Return False
            If Math.Abs(tg2_at_lpcm(ipa0, j) - tg2_at_lpcm(ipa1, j)) > toll Then Return False
            If Math.Abs(tg2_at_ps(ipa0, j) - tg2_at_ps(ipa1, j)) > toll Then Return False
            If Math.Abs(tg2_at_fi(ipa0, j) - tg2_at_fi(ipa1, j)) > toll Then Return False
        Next j
        Return True
    End Function
    ''' <summary>
    ''' Elimina il palo indicato
    ''' </summary>
    Friend Sub tg3_elimina_palo(ByVal ipa As Int32)
        ' Moves every pile after ipa down one slot by overwriting it with its successor. The old
        ' last slot, which now holds a duplicate, is blanked and the count is decreased. The copy
        ' runs in ascending order so each pile is read before its slot is overwritten.
        Dim i%

        For i = ipa To tg2_nro - 1
            tg3_copia_palo(i + 1, i)
        Next i

        ' Blanking the old last slot keeps the unused slots at zero, which tg3_aggiungi_palo and
        ' the segment routines rely on when they reuse them.
        tg3_azzera_palo(tg2_nro - 1)
        tg2_nro -= 1
    End Sub
    ''' <summary>
    ''' Svuota tutti i pali
    ''' </summary>
    Friend Sub tg3_svuota_pali()
        ' Blanks every pile in use and sets the count to 0. It then appends one default pile, so
        ' after the call tg2_nro is 1 and the set is never left empty.
        Dim i%
        For i = 0 To tg2_nro - 1
            tg3_azzera_palo(i)
        Next i
        tg2_nro = 0
        '
        tg3_aggiungi_palo()
    End Sub

    'CONCIO
    Friend Sub tg3_azzera_concio(ByVal ptpa As Int32, ByVal ind As Integer)

        ' Resets one segment slot to zero values with material Nessuno and reinforcement type
        ' Nessuno. tg2_connro is not changed, so callers decide whether the slot is still counted.
        tg2_cls(ptpa, ind) = 0
        tg2_cls(ptpa, ind) = 0
        tg2_bar(ptpa, ind) = 0
        tg2_acc(ptpa, ind) = 0
        tg2_conh(ptpa, ind) = 0
        tg2_conms(ptpa, ind) = MaterialeStrutturale.Nessuno
        tg2_cons0(ptpa, ind) = 0
        tg2_cons1(ptpa, ind) = 0
        tg2_al_frt(ptpa, ind) = TipoFerriRipresa.Nessuno
        tg2_al_frnd(ptpa, ind) = 0
        tg2_al_frcm(ptpa, ind) = 0
        tg2_al_fpnd(ptpa, ind) = 0
        tg2_al_fpcm(ptpa, ind) = 0
        tg2_al_cf(ptpa, ind) = 0
        ' The stirrup type goes back to Staffe, the same value new segments receive, rather than
        ' to an empty value.
        tg2_at_ts(ptpa, ind) = TipoStaffe.Staffe
        tg2_at_lpnd(ptpa, ind) = 0
        tg2_at_lpcm(ptpa, ind) = 0
        tg2_at_ps(ptpa, ind) = 0
        tg2_at_fi(ptpa, ind) = 0

    End Sub

    ''' <summary>
    ''' Aggiunge un nuovo concio in fondo ai conci già definiti
    ''' I valori "ps1, fi, lp1" sono quelli pre-impostati per la ps, fi, lp in tabella "parametri di calcolo",
    ''' salvo, per ps ed fi, il clean-up dei valori nulli
    ''' </summary>
    Friend Sub tg3_aggiungi_concio(ByVal ptpa As Int32, ByVal psez0 As Int32, ByVal psez1 As Int32, Optional ByVal alt As Double = 400)

        ' The new segment goes into slot tg2_connro(ptpa). The counter is raised only at the end,
        ' so every write below uses the same index. Sections psez0 and psez1 and height alt
        ' (default 400) come from the caller. The other fields take the same defaults as a new
        ' pile, except the cover.
        tg2_cons0(ptpa, tg2_connro(ptpa)) = psez0
        tg2_cons1(ptpa, tg2_connro(ptpa)) = psez1
        tg2_conh(ptpa, tg2_connro(ptpa)) = alt
        tg2_conms(ptpa, tg2_connro(ptpa)) = MaterialeStrutturale.CA
        tg2_cls(ptpa, tg2_connro(ptpa)) = 0
        tg2_bar(ptpa, tg2_connro(ptpa)) = 0
        tg2_acc(ptpa, tg2_connro(ptpa)) = 0
        tg2_al_frt(ptpa, tg2_connro(ptpa)) = TipoFerriRipresa.EstendiPrimoCampo
        tg2_al_frnd(ptpa, tg2_connro(ptpa)) = g_dp.ParGlo(0).ParDouble(138)
        tg2_al_frcm(ptpa, tg2_connro(ptpa)) = g_dp.ParGlo(0).ParDouble(139)
        tg2_al_fpnd(ptpa, tg2_connro(ptpa)) = g_dp.ParGlo(0).ParDouble(47)
        tg2_al_fpcm(ptpa, tg2_connro(ptpa)) = g_dp.ParGlo(0).ParDouble(46)
        tg2_al_cf(ptpa, tg2_connro(ptpa)) = 5
        tg2_at_ts(ptpa, tg2_connro(ptpa)) = TipoStaffe.Staffe
        tg2_at_lpnd(ptpa, tg2_connro(ptpa)) = g_dp.ParGlo(0).ParDouble(67)
        tg2_at_lpcm(ptpa, tg2_connro(ptpa)) = g_dp.ParGlo(0).ParDouble(66)
        tg2_at_ps(ptpa, tg2_connro(ptpa)) = g_dp.ParGlo(0).ParDouble(57)
        tg2_at_fi(ptpa, tg2_connro(ptpa)) = g_dp.ParGlo(0).ParDouble(58)
        ' Incrementing last makes the new slot visible to loops bounded by tg2_connro.
        tg2_connro(ptpa) += 1
        '
    End Sub
    ''' <summary>
    ''' Inserisce un nuovo concio subito prima del campo indicato (se uguale a tg2_connro(tpa), in coda ai conci esistenti)
    ''' </summary>
    Friend Sub tg3_inserisci_concio(ptpa As Int32, pconc As Int32, psez0 As Int32, psez1 As Int32, Optional alt As Double = 400)
        ' Opens slot pconc by moving segments pconc to tg2_connro-1 up one slot, working from the
        ' top down so no segment is overwritten before it is copied. For example, with 3 segments
        ' and pconc = 1, slot 2 goes to 3 and slot 1 goes to 2; the new segment is then written at
        ' 1 and the count becomes 4. When pconc equals the count, the loop runs zero times and the
        ' call becomes an append.
        Dim i&
        '
        For i = tg2_connro(ptpa) To pconc + 1 Step -1
            tg2_cons0(ptpa, i) = tg2_cons0(ptpa, i - 1)
            tg2_cons1(ptpa, i) = tg2_cons1(ptpa, i - 1)
            tg2_conh(ptpa, i) = tg2_conh(ptpa, i - 1)
            tg2_conms(ptpa, i) = tg2_conms(ptpa, i - 1)
            tg2_cls(ptpa, i) = tg2_cls(ptpa, i - 1)
            tg2_bar(ptpa, i) = tg2_bar(ptpa, i - 1)
            tg2_acc(ptpa, i) = tg2_acc(ptpa, i - 1)
            tg2_al_frt(ptpa, i) = tg2_al_frt(ptpa, i - 1)
            tg2_al_frnd(ptpa, i) = tg2_al_frnd(ptpa, i - 1)
            tg2_al_frcm(ptpa, i) = tg2_al_frcm(ptpa, i - 1)
            tg2_al_fpnd(ptpa, i) = tg2_al_fpnd(ptpa, i - 1)
            tg2_al_fpcm(ptpa, i) = tg2_al_fpcm(ptpa, i - 1)
            tg2_al_cf(ptpa, i) = tg2_al_cf(ptpa, i - 1)
            tg2_at_ts(ptpa, i) = tg2_at_ts(ptpa, i - 1)
            tg2_at_lpnd(ptpa, i) = tg2_at_lpnd(ptpa, i - 1)
            tg2_at_lpcm(ptpa, i) = tg2_at_lpcm(ptpa, i - 1)
            tg2_at_ps(ptpa, i) = tg2_at_ps(ptpa, i - 1)
            tg2_at_fi(ptpa, i) = tg2_at_fi(ptpa, i - 1)
        Next i
        ' Slot pconc still holds a copy of its old segment, so every field is overwritten here
        ' with the same defaults tg3_aggiungi_concio uses.
        tg2_cons0(ptpa, pconc) = psez0
        tg2_cons1(ptpa, pconc) = psez1
        tg2_conh(ptpa, pconc) = alt
        tg2_conms(ptpa, pconc) = MaterialeStrutturale.CA
        tg2_cls(ptpa, pconc) = 0
        tg2_bar(ptpa, pconc) = 0
        tg2_acc(ptpa, pconc) = 0
        tg2_al_frt(ptpa, pconc) = TipoFerriRipresa.EstendiPrimoCampo
        tg2_al_frnd(ptpa, pconc) = g_dp.ParGlo(0).ParDouble(138)
        tg2_al_frcm(ptpa, pconc) = g_dp.ParGlo(0).ParDouble(139)
        tg2_al_fpnd(ptpa, pconc) = g_dp.ParGlo(0).ParDouble(47)
        tg2_al_fpcm(ptpa, pconc) = g_dp.ParGlo(0).ParDouble(46)
        tg2_al_cf(ptpa, pconc) = 5
        tg2_at_ts(ptpa, pconc) = TipoStaffe.Staffe
        tg2_at_lpnd(ptpa, pconc) = g_dp.ParGlo(0).ParDouble(67)
        tg2_at_lpcm(ptpa, pconc) = g_dp.ParGlo(0).ParDouble(66)
        tg2_at_ps(ptpa, pconc) = g_dp.ParGlo(0).ParDouble(57)
        tg2_at_fi(ptpa, pconc) = g_dp.ParGlo(0).ParDouble(58)
        ' Raised last so the shift above used the old count as its top index.
        tg2_connro(ptpa) += 1
        '
    End Sub
    Friend Sub tg3_elimina_concio(ptpa As Int32, pconc As Int32)
        ' Closes the gap at pconc by copying each later segment down one slot in ascending order.
        ' The now-duplicated last slot is then reset and the count decreased. For example, with 3
        ' segments and pconc = 0, slot 1 goes to 0 and slot 2 goes to 1; slot 2 is reset and the
        ' count becomes 2. When pconc is the last segment, only the reset and the decrement run.
        Dim i&
        '
        For i = pconc To tg2_connro(ptpa) - 2
            tg2_cons0(ptpa, i) = tg2_cons0(ptpa, i + 1)
            tg2_cons1(ptpa, i) = tg2_cons1(ptpa, i + 1)
            tg2_conh(ptpa, i) = tg2_conh(ptpa, i + 1)
            tg2_conms(ptpa, i) = tg2_conms(ptpa, i + 1)
            tg2_cls(ptpa, i) = tg2_cls(ptpa, i + 1)
            tg2_bar(ptpa, i) = tg2_bar(ptpa, i + 1)
            tg2_acc(ptpa, i) = tg2_acc(ptpa, i + 1)
            tg2_al_frt(ptpa, i) = tg2_al_frt(ptpa, i + 1)
            tg2_al_frnd(ptpa, i) = tg2_al_frnd(ptpa, i + 1)
            tg2_al_frcm(ptpa, i) = tg2_al_frcm(ptpa, i + 1)
            tg2_al_fpnd(ptpa, i) = tg2_al_fpnd(ptpa, i + 1)
            tg2_al_fpcm(ptpa, i) = tg2_al_fpcm(ptpa, i + 1)
            tg2_al_cf(ptpa, i) = tg2_al_cf(ptpa, i + 1)
            tg2_at_ts(ptpa, i) = tg2_at_ts(ptpa, i + 1)
            tg2_at_lpnd(ptpa, i) = tg2_at_lpnd(ptpa, i + 1)
            tg2_at_lpcm(ptpa, i) = tg2_at_lpcm(ptpa, i + 1)
            tg2_at_ps(ptpa, i) = tg2_at_ps(ptpa, i + 1)
            tg2_at_fi(ptpa, i) = tg2_at_fi(ptpa, i + 1)
        Next i
        ' This resets the top slot using the count from before the decrement; that slot holds a
        ' copy of its predecessor after the shift.
        tg3_azzera_concio(ptpa, tg2_connro(ptpa) - 1)
        tg2_connro(ptpa) -= 1
        '
    End Sub

    ''' <summary>
    ''' Scambia le caratteristiche dei conci indicati; la geometria resta invariata
    ''' </summary>
    Friend Sub tg3_scambia_conci(ptpa As Int32, pconc0 As Int32, pconc1 As Int32)
        ' Exchanges all per-segment fields of the two slots one by one through temporaries,
        ' including the section indices and the height tg2_conh. The segment count and the
        ' per-pile fields are untouched. Passing the same index twice leaves the slot unchanged.
        Dim app_tipini, app_tipfin As Int32
        Dim app_altmetr As Double
        Dim app_tipmat As MaterialeStrutturale
        Dim app_cls, app_bar, app_acc As Int32
        Dim app_acfrt As TipoFerriRipresa
        Dim app_afrnd, app_afrcm, app_afpnd, app_afpcm, app_acf As Double
        Dim app_acts As TipoStaffe
        Dim app_alpnd, app_alpcm, app_aps, app_afi As Double
        '
        app_tipini = tg2_cons0(ptpa, pconc0)
        tg2_cons0(ptpa, pconc0) = tg2_cons0(ptpa, pconc1)
        tg2_cons0(ptpa, pconc1) = app_tipini
        '
        app_tipfin = tg2_cons1(ptpa, pconc0)
        tg2_cons1(ptpa, pconc0) = tg2_cons1(ptpa, pconc1)
        tg2_cons1(ptpa, pconc1) = app_tipfin
        '
        app_altmetr = tg2_conh(ptpa, pconc0)
        tg2_conh(ptpa, pconc0) = tg2_conh(ptpa, pconc1)
        tg2_conh(ptpa, pconc1) = app_altmetr
        '
        app_tipmat = tg2_conms(ptpa, pconc0)
        tg2_conms(ptpa, pconc0) = tg2_conms(ptpa, pconc1)
        tg2_conms(ptpa, pconc1) = app_tipmat
        '
        app_cls = tg2_cls(ptpa, pconc0)
        tg2_cls(ptpa, pconc0) = tg2_cls(ptpa, pconc1)
        tg2_cls(ptpa, pconc1) = app_cls
        '
        app_bar = tg2_bar(ptpa, pconc0)
        tg2_bar(ptpa, pconc0) = tg2_bar(ptpa, pconc1)
        tg2_bar(ptpa, pconc1) = app_bar
        '
        app_acc = tg2_acc(ptpa, pconc0)
        tg2_acc(ptpa, pconc0) = tg2_acc(ptpa, pconc1)
        tg2_acc(ptpa, pconc1) = app_acc
        '
        app_acfrt = tg2_al_frt(ptpa, pconc0)
        tg2_al_frt(ptpa, pconc0) = tg2_al_frt(ptpa, pconc1)
        tg2_al_frt(ptpa, pconc1) = app_acfrt
        '
        app_afrnd = tg2_al_frnd(ptpa, pconc0)
        tg2_al_frnd(ptpa, pconc0) = tg2_al_frnd(ptpa, pconc1)
        tg2_al_frnd(ptpa, pconc1) = app_afrnd
        '
        app_afrcm = tg2_al_frcm(ptpa, pconc0)
        tg2_al_frcm(ptpa, pconc0) = tg2_al_frcm(ptpa, pconc1)
        tg2_al_frcm(ptpa, pconc1) = app_afrcm
        '
        app_afpnd = tg2_al_fpnd(ptpa, pconc0)
        tg2_al_fpnd(ptpa, pconc0) = tg2_al_fpnd(ptpa, pconc1)
        tg2_al_fpnd(ptpa, pconc1) = app_afpnd
        '
        app_afpcm = tg2_al_fpcm(ptpa, pconc0)
        tg2_al_fpcm(ptpa, pconc0) = tg2_al_fpcm(ptpa, pconc1)
        tg2_al_fpcm(ptpa, pconc1) = app_afpcm
        '
        app_acf = tg2_al_cf(ptpa, pconc0)
        tg2_al_cf(ptpa, pconc0) = tg2_al_cf(ptpa, pconc1)
        tg2_al_cf(ptpa, pconc1) = app_acf
        '
        app_acts = tg2_at_ts(ptpa, pconc0)
        tg2_at_ts(ptpa, pconc0) = tg2_at_ts(ptpa, pconc1)
        tg2_at_ts(ptpa, pconc1) = app_acts
        '
        app_alpnd = tg2_at_lpnd(ptpa, pconc0)
        tg2_at_lpnd(ptpa, pconc0) = tg2_at_lpnd(ptpa, pconc1)
        tg2_at_lpnd(ptpa, pconc1) = app_alpnd
        '
        app_alpcm = tg2_at_lpcm(ptpa, pconc0)
        tg2_at_lpcm(ptpa, pconc0) = tg2_at_lpcm(ptpa, pconc1)
        tg2_at_lpcm(ptpa, pconc1) = app_alpcm
        '
        app_aps = tg2_at_ps(ptpa, pconc0)
        tg2_at_ps(ptpa, pconc0) = tg2_at_ps(ptpa, pconc1)
        tg2_at_ps(ptpa, pconc1) = app_aps
        '
        app_afi = tg2_at_fi(ptpa, pconc0)
        tg2_at_fi(ptpa, pconc0) = tg2_at_fi(ptpa, pconc1)
        tg2_at_fi(ptpa, pconc1) = app_afi
        '
    End Sub

    ''' <summary>
    ''' Restituisce il campo (concio) relativo a S
    ''' </summary>
    Friend Function tg3_campo_da_s_(ptpa As Int32, s As OmniaIS.MatCoordLim) As Int32
        ' Convenience overload that discards the segment bounds; it returns the same index or -1.
        Dim s0, s1 As Double
        '
        Return tg3_campo_da_s_(ptpa, s, s0, s1)
        '
    End Function
    ''' <summary>
    ''' Walks the segments from the top and accumulates their heights, so that s0 and s1 are the
    ''' start and end coordinates of segment i. It returns the segment containing s.Coordinata and
    ''' leaves that segment's bounds in s0 and s1. On a shared boundary, s.Posizione decides which
    ''' side is returned. For example, with heights 800 and 400 and coordinate 800, oltre_di_coord
    ''' gives segment 1 with bounds 800 to 1200, and any other position gives segment 0 with bounds
    ''' 0 to 800.
    ''' </summary>
    Friend Function tg3_campo_da_s_(ptpa As Int32, s As OmniaIS.MatCoordLim, ByRef s0 As Double, ByRef s1 As Double) As Int32
        Dim i&
        '
        s0 = 0
        s1 = 0
        ' A pile with no segments has no segment to return; s0 and s1 stay at 0.
        If tg2_connro(ptpa) <= 0 Then Return -1
        For i = 0 To tg2_connro(ptpa) - 1
            ' The previous end becomes this start, so the bounds stay contiguous with no gaps.
            s0 = s1
            s1 += tg2_conh(ptpa, i)
            ' A strictly interior coordinate belongs to exactly one segment. Boundaries are
            ' matched by exact floating equality in the branches below.
            If s.Coordinata > s0 AndAlso s.Coordinata < s1 Then
                Return i
            ElseIf s.Coordinata = s1 Then
                'if ..fine dell'ultimo campo
                If s.Posizione = OmniaIS.MatCoordLim.TipoPosizione.oltre_di_coord Then
                    ' Past the end of the last segment there is no following segment, so -1 is
                    ' returned. The bounds keep those of the last segment.
                    If i = tg2_connro(ptpa) - 1 Then Return -1
                    s0 = s1
                    s1 = s1 + tg2_conh(ptpa, i + 1)
                    Return i + 1
                Else
                    Return i
                End If
                '
            ElseIf s.Coordinata = s0 Then
                ' A shared boundary is first met as the end of the upper segment in the branch
                ' above. Because of that, this branch is reached only for the first segment, at
                ' coordinate 0, where asking for the side before it yields -1.
                If s.Posizione = OmniaIS.MatCoordLim.TipoPosizione.prima_di_coordinata Then
                    If i = 0 Then Return -1
                    s1 = s0
                    s0 = s1 - tg2_conh(ptpa, i - 1)
                    Return i - 1
                Else
                    Return i
                End If
                '
            End If
        Next i
        ' A coordinate below 0 or beyond the total length matches no segment. The bounds are reset
        ' so callers do not see those of the last segment tested.
        s0 = 0
        s1 = 0
        Return -1
        '
    End Function
    ''' <summary>
    ''' Restituisce la lunghezza del palo indicato
    ''' </summary>
    Friend Function tg3_lunghezza_(ptpa As Int32) As Double
        ' Total length is the plain sum of the counted segment heights, for example 800 + 400 =
        ' 1200. A pile with no segments has length 0.
        Dim i As Long, s As Double
        '
        s = 0
        For i = 0 To tg2_connro(ptpa) - 1
            s += tg2_conh(ptpa, i)
        Next i
        Return s
        '
    End Function

End Class
