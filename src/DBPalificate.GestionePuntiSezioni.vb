' Resets the palificate data groups to zero or empty values, and keeps cross-references consistent
' when punti maglia (pm2_*), punti di sollecitazione (eo2_*), sections, bars, pile types and cases
' are added, inserted or removed. The main shared state is cc2_pspm and cc2_pseo. For each case
' and slot, these tables give each punto maglia or punto di sollecitazione a position in the
' sestetto store. Adds and inserts append sestetti with ss3_aggiungi_sestetto and record ss2_nro
' just before each append. Removals pass those positions to db3_elimina_sestetto_soll and then
' shift the tables. Removing sections or pile types renumbers tg2_cons0/tg2_cons1, eo2_spas and
' pm2_ipa so stored indices keep pointing at the same entries.
Imports OmniaIS.NorNTC14gen08

Partial Friend Class DBPalificate

#Region "DATABASE - PALIFICATE - OGGETTI PARAMETRICI: PUNTO OSCURO"

    ''' <summary>
    ''' Clears the eo2 entity: description and heights go to zero or empty, and the vertex and
    ''' stress point arrays are cleared over slots 0..200 and 0..50 whatever eo2_nver and eo2_npas
    ''' held.
    ''' </summary>
    Friend Sub db3_db_azzera_entita_oscura()

        eo2_desc = String.Empty
        eo2_zppo = 0.0
        eo2_hstr = 0.0
        eo2_hmag = 0.0
        eo2_fmag = 0.0

        eo2_nver = 0
        For i = 0 To 200 : eo2_xver(i) = 0.0 : eo2_yver(i) = 0.0 : Next


        eo2_npas = 0
        For i = 0 To 50
            eo2_xpas(i) = 0.0
            eo2_ypas(i) = 0.0
            eo2_zpas(i) = 0.0
            eo2_spas(i) = 0
            eo2_rpas(i) = 0.0
            eo2_dpas(i) = String.Empty
            ' eo2_3pas is reset to -1, unlike the other stress point fields, which go to zero or
            ' empty.
            eo2_3pas(i) = -1
        Next i


    End Sub

#End Region

#Region "DATABASE - PALIFICATE - CASI DI CALCOLO"

    ''' <summary>
    ''' Puts the stress origin back to OrigineSollecitazioni.PuntiMaglia, sets the case count to
    ''' zero and clears slots 0..50 through cc3_azzera_caso; the sestetto store is reset separately
    ''' by db3_db_azzera_sestetti.
    ''' </summary>
    Friend Sub db3_db_azzera_casi()

        cc2_orso = OrigineSollecitazioni.PuntiMaglia
        cc2_nro = 0
        For i = 0 To 50 : cc3_azzera_caso(i) : Next

    End Sub

#End Region

#Region "DATABASE - PALIFICATE - STRUTTURE"

    ''' <summary>
    ''' Clears slots 0 through 25000, the same bound the add and insert functions below test before
    ''' appending sestetti.
    ''' </summary>
    Friend Sub db3_db_azzera_sestetti()

        ss2_nro = 0
        For i = 0 To 25000 : ss3_azzera_sestetto(i) : Next

    End Sub

#End Region

#Region "DATABASE - PALIFICATE - TERRENI"

    ''' <summary>
    ''' This and the following reset routines share one pattern: the counter goes to zero, then a
    ''' helper clears each slot up to a fixed bound (20 or 100).
    ''' </summary>
    Friend Sub db3_db_azzera_tipologie_terreno()
        tt2_nro = 0
        For i = 0 To 20 : tt3_azzera_terreno(i) : Next
    End Sub

#End Region

#Region "DATABASE - PALIFICATE - STRATIGRAFIE"

    Friend Sub db3_db_azzera_stratigrafie()
        st2_nro = 0
        For i = 0 To 20 : st3_azzera_stratigrafia(i) : Next
    End Sub

#End Region

#Region "DATABASE - PALIFICATE - PROVE GEOTECNICHE"

    Friend Sub db3_db_azzera_prove_spt()
        ps2_nro = 0
        For i = 0 To 20 : ps3_azzera_prova(i) : Next
    End Sub

    Friend Sub db3_db_azzera_prove_cpt()
        pc2_nro = 0
        For i = 0 To 20 : pc3_azzera_prova(i) : Next
    End Sub

#End Region

#Region "DATABASE - PALIFICATE - SCHEDE GEOTECNICHE QB"

    Friend Sub db3_db_azzera_schede_qb()
        qb2_nro = 0
        For i = 0 To 100 : qb3_azzera_scheda(i) : Next
    End Sub

#End Region

#Region "DATABASE - PALIFICATE - SCHEDE GEOTECNICHE QS"

    Friend Sub db3_db_azzera_schede_qs()
        qs2_nro = 0
        For i = 0 To 100 : qs3_azzera_scheda(i) : Next
    End Sub

#End Region

#Region "DATABASE - PALIFICATE - SCHEDE GEOTECNICHE RA"

    Friend Sub db3_db_azzera_schede_ra()
        ra2_nro = 0
        For i = 0 To 100 : ra3_azzera_scheda(i) : Next
    End Sub

#End Region

#Region "DATABASE - PALIFICATE - SCHEDE GEOTECNICHE TRD"

    Friend Sub db3_db_azzera_schede_tr()
        tr2_nro = 0
        For i = 0 To 100 : tr3_azzera_scheda(i) : Next
    End Sub

#End Region

#Region "DATABASE - PALIFICATE - SCHEDE GEOTECNICHE KS"

    Friend Sub db3_db_azzera_schede_ks()
        ks2_nro = 0
        For i = 0 To 100 : ks3_azzera_scheda(i) : Next
    End Sub

#End Region

#Region "DATABASE - PALIFICATE - PROVE ESEGUITE"

    ''' <summary>
    ''' The whole reset is delegated to sd3_azzera.
    ''' </summary>
    Friend Sub db3_db_azzera_default_schede()
        sd3_azzera()
    End Sub

#End Region

#Region "DATABASE - PALIFICATE - VERIFICHE VARIE"

    Friend Sub db3_db_azzera_varieverifiche()

        vv3_azzera_liquefazione()
        vv3_azzera_caricocritico()
        vv3_azzera_intcinematica()

    End Sub

#End Region

#Region "DATABASE - PALIFICATE - NORMATIVA"

    ''' <summary>
    ''' Sets the code choice to NormativaUtilizzata.Nessuna with the default analysis type and
    ''' approach, clears seismic data and coefficients through helpers, clears material slots 0..5
    ''' for cls, bar and acc, and sets the remaining flags to False and values to zero.
    ''' </summary>
    Friend Sub db3_db_azzera_normativa()

        no2_norma = NormativaUtilizzata.Nessuna
        no2_n08_meta = TipoAnalisiNTC08.SLUeSLEaiSoliPali
        no2_n08_appr = ApproccioNTC08.Approccio1

        no3_ntc08_azzera_sisma()
        no3_ntc08_azzera_coef()

        For i As Integer = 0 To 5 : no3_ntc08_azzera_cls(i) : Next
        For i As Integer = 0 To 5 : no3_ntc08_azzera_bar(i) : Next
        For i As Integer = 0 To 5 : no3_ntc08_azzera_acc(i) : Next

        no2_n08_amb_con = CondizioniAmbientali.Normali
        no2_n08_csi_mic = 0
        no2_n08_csi_avv = 0

        no2_n08_arm_pmals0a = False
        no2_n08_arm_pmals0 = 0.0
        no2_n08_arm_pmals1a = False
        no2_n08_arm_pmals1n = 0.0
        no2_n08_arm_pmals1 = 0.0
        no2_n08_mat_lelas = False

        no2_n08_anc_ndmin = 0.0
        no2_n08_anc_lamin = 0.0
        no2_n08_anc_cmbd = 0.0

    End Sub

#End Region

#Region "DATABASE - PALIFICATE - WIZARD PRECARICAMENTO PROGETTO"

    ''' <summary>
    ''' Clears the t01 wizard block, with the colour default set to Color.Black, then the t02 block:
    ''' pile type slots 0..5 go to TipoPalo.Nessuno and list slots 0..100 are emptied.
    ''' </summary>
    Friend Sub db3_db_azzera_wizard()

        wz2_t01_nf = String.Empty
        wz2_t01_csa = False
        wz2_t01_csv = 0.0
        wz2_t01_ndc = 0

        wz2_t01_iobsv = 0
        wz2_t01_teb = False
        wz2_t01_nmel = 0
        wz2_t01_icsc = 0
        wz2_t01_icul = False
        wz2_t01_icvl = String.Empty
        wz2_t01_icuc = False
        wz2_t01_icvc = Color.Black
        wz2_t01_ilad = False
        wz2_t01_ilad_d = 0.0
        wz2_t01_icfl = False
        wz2_t01_icfl_x0 = 0.0
        wz2_t01_icfl_x1 = 0.0
        wz2_t01_icfl_y0 = 0.0
        wz2_t01_icfl_y1 = 0.0
        wz2_t01_icfd = False
        wz2_t01_icfd_min = 0.0
        wz2_t01_icfd_max = 0.0

        wz2_t02_npa = 0
        For i As Integer = 0 To 5
            wz2_t02_tpa(i) = TipoPalo.Nessuno
            wz2_t02_ipa(i) = 0
        Next
        wz2_t02_ist = 0
        wz2_t02_isp = 0
        wz2_t02_icp = 0

        wz2_t02_lc_n = 0
        For i As Integer = 0 To 100
            wz2_t02_lc_no(i) = String.Empty
            wz2_t02_lc_nr(i) = 0
            wz2_t02_lc_nc(i) = 0
        Next

        wz2_t02_fz = 0.0
        wz2_t02_flz = 0.0
        wz2_t02_flx = 0.0
        wz2_t02_fly = 0.0
        wz2_t02_fp = 0.0
        wz2_t02_slu_nd = 0.0
        wz2_t02_slu_cpp = 0.0
        wz2_t02_sle_nd = 0.0
        wz2_t02_sle_cpp = 0.0

    End Sub

#End Region

#Region "DATABASE - PALIFICATE - PUNTI MAGLIA"

    ''' <summary>
    ''' Appends a punto maglia and gives it one new sestetto for each case and slot. Returns 1 at
    ''' 300 points, 2 if the sestetto store would reach index 25000, and 0 on success.
    ''' pm3_aggiungi_puntomaglia must run first, because pm2_nro - 1 is then the new point's index,
    ''' used in the cc2_pspm writes and in the default scheda assignments.
    ''' </summary>
    Friend Function db3_aggiungi_puntomaglia(x As Double, y As Double) As Integer

        ' Both limits are tested before anything changes, so a rejected call leaves all data
        ' untouched.
        If pm2_nro >= 300 Then Return 1
        Dim nses As Integer = cc3_numero_sestetti_()
        ' Example: with ss2_nro = 24990, nses = 10 gives 24999 and passes, while nses = 11 gives
        ' 25000 and returns 2.
        If ss2_nro + nses - 1 >= 25000 Then Return 2

        pm3_aggiungi_puntomaglia(x, y)
        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                ' ss2_nro is read before ss3_aggiungi_sestetto, so the entry records the store
                ' position of the sestetto appended on the next line.
                cc2_pspm(i, j, pm2_nro - 1) = ss2_nro
                ss3_aggiungi_sestetto()
            Next
        Next

        ' The five default scheda assignments need the point to exist already, so they come after
        ' the sestetti are created.
        pm3_schedaqb_assegna_predef(pm2_nro - 1)
        pm3_schedaqs_assegna_predef(pm2_nro - 1)
        pm3_schedara_assegna_predef(pm2_nro - 1)
        pm3_schedatr_assegna_predef(pm2_nro - 1)
        pm3_schedaks_assegna_predef(pm2_nro - 1)
        Return 0

    End Function

    ''' <summary>
    ''' Works like db3_aggiungi_puntomaglia, but places the point at position ind and uses the same
    ''' return codes. The cc2_pspm columns from ind upward are first shifted one place right. k runs
    ''' downward from the last point so that no column is overwritten before it is copied. Example:
    ''' with pm2_nro = 4 and ind = 1, k = 3, 2, 1 moves columns 3→4, 2→3 and 1→2, which leaves
    ''' column 1 for the new sestetti.
    ''' </summary>
    Friend Function db3_inserisci_puntomaglia(ind As Integer, x As Double, y As Double) As Integer

        If pm2_nro >= 300 Then Return 1
        Dim nses As Integer = cc3_numero_sestetti_()
        If ss2_nro + nses - 1 >= 25000 Then Return 2

        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                For k As Integer = pm2_nro - 1 To ind Step -1
                    cc2_pspm(i, j, k + 1) = cc2_pspm(i, j, k)
                Next
            Next
        Next

        ' New sestetti are appended at the end of the store, so cc2_pspm indices do not follow
        ' point order after an insert.
        pm3_inserisci_puntomaglia(ind, x, y)
        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                cc2_pspm(i, j, ind) = ss2_nro
                ss3_aggiungi_sestetto()
            Next
        Next

        pm3_schedaqb_assegna_predef(ind)
        pm3_schedaqs_assegna_predef(ind)
        pm3_schedara_assegna_predef(ind)
        pm3_schedatr_assegna_predef(ind)
        pm3_schedaks_assegna_predef(ind)
        Return 0

    End Function

    ''' <summary>
    ''' First releases every sestetto owned by point ppm. Then it closes the gap in cc2_pspm and
    ''' marks the freed last column -1. Only after that does pm3_elimina_puntomaglia remove the
    ''' point, because both loops need pm2_nro to still count the removed point.
    ''' </summary>
    Friend Sub db3_elimina_puntomaglia(ppm As Integer)

        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                db3_elimina_sestetto_soll(cc2_pspm(i, j, ppm))
            Next
        Next

        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                ' Example: with pm2_nro = 4 and ppm = 1, k = 1, 2 copies columns 2→1 and 3→2, and
                ' column 3 is then set to -1.
                For k As Integer = ppm To pm2_nro - 2
                    cc2_pspm(i, j, k) = cc2_pspm(i, j, k + 1)
                Next
                cc2_pspm(i, j, pm2_nro - 1) = -1
            Next
        Next

        pm3_elimina_puntomaglia(ppm)

    End Sub

    ''' <summary>
    ''' Releases the sestetti of every point for every case and slot before pm3_svuota_puntimaglia;
    ''' cc2_pspm itself is not rewritten here.
    ''' </summary>
    Friend Sub db3_svuota_puntimaglia()

        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                For k As Integer = 0 To pm2_nro - 1
                    db3_elimina_sestetto_soll(cc2_pspm(i, j, k))
                Next
            Next
        Next

        pm3_svuota_puntimaglia()

    End Sub

#End Region

#Region "DATABASE - PALIFICATE - PUNTI DI SOLLECITAZIONE"

    ''' <summary>
    ''' Adds a point at x = 0, y = 0, with z equal to eo2_zppo + eo2_hstr.
    ''' </summary>
    Friend Function db3_aggiungi_puntosoll() As Integer
        Return db3_aggiungi_puntosoll(0.0, 0.0, eo2_zppo + eo2_hstr)
    End Function

    ''' <summary>
    ''' Follows the same pattern as db3_aggiungi_puntomaglia, but for punti di sollecitazione and
    ''' cc2_pseo: returns 1 at 50 points, 2 on sestetto capacity, and 0 on success. eo2_npas - 1 is
    ''' the new point's index once eo3_aggiungi_puntosoll has run.
    ''' </summary>
    Friend Function db3_aggiungi_puntosoll(x As Double, y As Double, z As Double) As Integer

        If eo2_npas >= 50 Then Return 1
        Dim nses As Integer = cc3_numero_sestetti_()
        If ss2_nro + nses - 1 >= 25000 Then Return 2

        eo3_aggiungi_puntosoll(x, y, z)
        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                cc2_pseo(i, j, eo2_npas - 1) = ss2_nro
                ss3_aggiungi_sestetto()
            Next
        Next
        Return 0

    End Function

    ''' <summary>
    ''' Inserts at ind with the same default coordinates as the parameterless add.
    ''' </summary>
    Friend Function db3_inserisci_puntosoll(ind As Integer) As Integer
        Return db3_inserisci_puntosoll(ind, 0.0, 0.0, eo2_zppo + eo2_hstr)
    End Function

    ''' <summary>
    ''' Shifts cc2_pseo columns from ind upward before eo3_inserisci_puntosoll, with k running
    ''' downward so each column is copied before it is overwritten, then fills column ind with newly
    ''' appended sestetti.
    ''' </summary>
    Friend Function db3_inserisci_puntosoll(ind As Integer, x As Double, y As Double, z As Double) As Integer

        If eo2_npas >= 50 Then Return 1
        Dim nses As Integer = cc3_numero_sestetti_()
        If ss2_nro + nses - 1 >= 25000 Then Return 2

        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                For k As Integer = eo2_npas - 1 To ind Step -1
                    cc2_pseo(i, j, k + 1) = cc2_pseo(i, j, k)
                Next
            Next
        Next

        eo3_inserisci_puntosoll(ind, x, y, z)
        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                cc2_pseo(i, j, ind) = ss2_nro
                ss3_aggiungi_sestetto()
            Next
        Next
        Return 0

    End Function

    ''' <summary>
    ''' Releases the sestetti of stress point ppa, then shifts cc2_pseo down and marks the last
    ''' column -1 while eo2_npas still counts the removed point, and only then removes it.
    ''' </summary>
    Friend Sub db3_elimina_puntosoll(ppa As Integer)

        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                db3_elimina_sestetto_soll(cc2_pseo(i, j, ppa))
            Next
        Next

        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                ' Example: with eo2_npas = 3 and ppa = 0, k = 0, 1 copies columns 1→0 and 2→1, and
                ' column 2 becomes -1.
                For k As Integer = ppa To eo2_npas - 2
                    cc2_pseo(i, j, k) = cc2_pseo(i, j, k + 1)
                Next
                cc2_pseo(i, j, eo2_npas - 1) = -1
            Next
        Next

        eo3_elimina_puntosoll(ppa)

    End Sub

    ''' <summary>
    ''' Every stress point's sestetti are released before eo3_svuota_puntisoll clears the points.
    ''' </summary>
    Friend Sub db3_svuota_puntisoll()

        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                For k As Integer = 0 To eo2_npas - 1
                    db3_elimina_sestetto_soll(cc2_pseo(i, j, k))
                Next
            Next
        Next

        eo3_svuota_puntisoll()

    End Sub

#End Region

#Region "DATABASE - PALIFICATE - SEZIONI"

    ''' <summary>
    ''' Returns 1 once 30 sections exist; otherwise it appends a section of shape ts and calls
    ''' se3_sezione_limiti on the new last index.
    ''' </summary>
    Friend Function db3_aggiungi_sezione(ts As FormaSezione) As Integer

        If se2_nro >= 30 Then Return 1
        se3_aggiungi_sezione(ts)
        se3_sezione_limiti(se2_nro - 1, String.Empty, "", 0)
        Return 0

    End Function

    ''' <summary>
    ''' Appends a section of the same se2_tipo as psez, then copies psez into it, so psez has to be
    ''' an existing index.
    ''' </summary>
    Friend Function db3_duplica_sezione(psez As Integer) As Integer

        If se2_nro >= 30 Then Return 1
        se3_aggiungi_sezione(se2_tipo(psez))
        se3_copia_sezione(psez, se2_nro - 1)
        se3_sezione_limiti(se2_nro - 1, String.Empty, "", 0)
        Return 0

    End Function

    ''' <summary>
    ''' After se3_elimina_sezione, each reference to psez falls back to 0 and each reference above
    ''' psez moves down by one. Example: removing psez = 2 turns references 1, 2, 3 into 1, 0, 2.
    ''' </summary>
    Friend Sub db3_elimina_sezione(psez As Integer)

        se3_elimina_sezione(psez)

        For i As Integer = 0 To tg2_nro - 1
            For j As Integer = 0 To tg2_connro(i) - 1
                If tg2_cons0(i, j) = psez Then
                    tg2_cons0(i, j) = 0
                ElseIf tg2_cons0(i, j) > psez Then
                    tg2_cons0(i, j) -= 1
                End If
                If tg2_cons1(i, j) = psez Then
                    tg2_cons1(i, j) = 0
                ElseIf tg2_cons1(i, j) > psez Then
                    tg2_cons1(i, j) -= 1
                End If
            Next
        Next

        For i As Integer = 0 To eo2_npas - 1
            If eo2_spas(i) = psez Then
                eo2_spas(i) = 0
            ElseIf eo2_spas(i) > psez Then
                eo2_spas(i) -= 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Zeroes every section reference, empties the sections, then adds one FormaSezione.Circolare
    ''' section through db3_aggiungi_sezione.
    ''' </summary>
    Friend Sub db3_svuota_sezioni()

        For i As Integer = 0 To tg2_nro - 1
            For j As Integer = 0 To tg2_connro(i) - 1
                tg2_cons0(i, j) = 0
                tg2_cons1(i, j) = 0
            Next
        Next

        For i As Integer = 0 To eo2_npas - 1
            eo2_spas(i) = 0
        Next

        se3_svuota_sezioni()
        db3_aggiungi_sezione(FormaSezione.Circolare)

    End Sub

    ''' <summary>
    ''' Deletes sections that neither tg3_sezione_utilizzata_ nor eo3_sezione_utilizzata_ report as
    ''' used, but stops once one section is left. After a deletion isez is not advanced, because the
    ''' next section moves into that index. The deleted section had no references, so the code only
    ''' lowers indices above it.
    ''' </summary>
    Friend Sub db3_elimina_sezioni_inutilizzate()

        Dim isez As Integer = 0
        Do While isez < se2_nro AndAlso se2_nro > 1
            If Not tg3_sezione_utilizzata_(isez, False) AndAlso Not eo3_sezione_utilizzata_(isez) Then
                se3_elimina_sezione(isez)
                For i As Integer = 0 To tg2_nro - 1
                    For j As Integer = 0 To tg2_connro(i) - 1
                        If tg2_cons0(i, j) > isez Then tg2_cons0(i, j) -= 1
                        If tg2_cons1(i, j) > isez Then tg2_cons1(i, j) -= 1
                    Next
                Next
                For i As Integer = 0 To eo2_npas - 1
                    If eo2_spas(i) > isez Then eo2_spas(i) -= 1
                Next
            Else
                isez += 1
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Compares each section with every later one using se3_uguale_sezione_ at tolerance 0.0. When
    ''' they match, the later copy jsez is removed, references to it are redirected to isez, and
    ''' higher references drop by one. isez is smaller than jsez, so its own index does not move.
    ''' jsez is advanced only when nothing is removed. Example: if sections 1 and 3 match,
    ''' references to 3 become 1.
    ''' </summary>
    Friend Sub db3_elimina_sezioni_duplicate()

        Dim isez As Integer = 0
        Do While isez < se2_nro
            Dim jsez As Integer = isez + 1
            Do While jsez < se2_nro
                If se3_uguale_sezione_(isez, jsez, 0.0) Then
                    se3_elimina_sezione(jsez)
                    For i As Integer = 0 To tg2_nro - 1
                        For j As Integer = 0 To tg2_connro(i) - 1
                            If tg2_cons0(i, j) > jsez Then
                                tg2_cons0(i, j) -= 1
                            ElseIf tg2_cons0(i, j) = jsez Then
                                tg2_cons0(i, j) = isez
                            End If
                            If tg2_cons1(i, j) > jsez Then
                                tg2_cons1(i, j) -= 1
                            ElseIf tg2_cons1(i, j) = jsez Then
                                tg2_cons1(i, j) = isez
                            End If
                        Next
                    Next
                    For i As Integer = 0 To eo2_npas - 1
                        If eo2_spas(i) > jsez Then
                            eo2_spas(i) -= 1
                        ElseIf eo2_spas(i) = jsez Then
                            eo2_spas(i) = isez
                        End If
                    Next
                Else
                    jsez += 1
                End If
            Loop
            isez += 1
        Loop

    End Sub

#End Region

#Region "DATABASE - PALIFICATE - FERRI"

    ''' <summary>
    ''' Returns 1 when the section already holds 40 bars; otherwise it adds the bar and returns 0.
    ''' </summary>
    Friend Function db3_aggiungi_ferro(psez As Integer, z0 As Double, y0 As Double, d As Double) As Integer

        If se2_nrofer(psez) >= 40 Then Return 1
        se3_fer_aggiungi(psez, z0, y0, d)
        Return 0

    End Function

    ''' <summary>
    ''' Places up to 40 - current bars evenly from (z0, y0) to (z1, y1), with both ends included,
    ''' and returns how many were placed (0 when none fit or n &lt;= 0). Dividing by Math.Max(nfer -
    ''' 1, 1) keeps a single bar at (z0, y0) and avoids division by zero. Example: with n = 5 from
    ''' (0, 0) to (4, 8), the step is (1, 2), giving bars at (0, 0), (1, 2), (2, 4), (3, 6), (4, 8).
    ''' </summary>
    Friend Function db3_aggiungi_ferri_segmento(psez As Integer, n As Integer, d As Double, z0 As Double, y0 As Double, z1 As Double, y1 As Double) As Integer

        Dim nfer As Integer = Math.Min(n, 40 - se2_nrofer(psez))
        If nfer <= 0 Then Return 0

        For i As Integer = 0 To nfer - 1
            Dim zf As Double = z0 + i * (z1 - z0) / Math.Max(nfer - 1, 1)
            Dim yf As Double = y0 + i * (y1 - y0) / Math.Max(nfer - 1, 1)
            se3_fer_aggiungi(psez, zf, yf, d)
        Next
        Return nfer

    End Function

    ''' <summary>
    ''' Places nfer bars around the centre (z0, y0). The first sits at (z1, y1), and the offset
    ''' vector is turned by vet.Ruota(ang) after each bar, with ang = 2π/nfer. Example: with n = 4,
    ''' ang = π/2, so the bars lie a quarter turn apart. The function returns the number placed.
    ''' </summary>
    Friend Function db3_aggiungi_ferri_polari(psez As Integer, n As Integer, d As Double, z0 As Double, y0 As Double, z1 As Double, y1 As Double) As Integer

        Dim nfer As Integer = Math.Min(n, 40 - se2_nrofer(psez))
        If nfer <= 0 Then Return 0

        Dim ang As Double = 2 * Math.PI / nfer
        Dim vet As New OmniaIS.G2dVettore(z1 - z0, y1 - y0)
        For i As Integer = 0 To nfer - 1
            Dim zf As Double = z0 + vet.u
            Dim yf As Double = y0 + vet.v
            se3_fer_aggiungi(psez, zf, yf, d)
            vet.Ruota(ang)
        Next
        Return nfer

    End Function

    ''' <summary>
    ''' Removes every bar whose point falls inside the rectangle, bounds included; pt.x is tested
    ''' against the z range and pt.y against the y range. ifer stays put after a removal, because
    ''' the next bar moves into that slot.
    ''' </summary>
    Friend Sub db3_elimina_ferri_rettangolo(psez As Integer, zmin As Double, zmax As Double, ymin As Double, ymax As Double)

        Dim ifer As Integer = 0
        Do While ifer < se2_nrofer(psez)
            Dim pt As OmniaIS.G2dPunto = se3_fer_punto2d_(psez, ifer)
            If pt.x >= zmin AndAlso pt.x <= zmax AndAlso pt.y >= ymin AndAlso pt.y <= ymax Then
                se3_fer_elimina(psez, ifer)
            Else
                ifer += 1
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Appends copies of the bars listed in ind, each shifted by dz and dy, and stops at 40 bars.
    ''' se3_fer_copia writes into slot se2_nrofer(psez), so the offsets are applied there before the
    ''' count is incremented here. The function returns the number of bars added.
    ''' </summary>
    Friend Function db3_copia_ferri_indici(psez As Integer, ind() As Integer, dz As Double, dy As Double) As Integer

        Dim nini As Integer = se2_nrofer(psez)
        For i As Integer = 0 To ind.Length - 1
            If se2_nrofer(psez) >= 40 Then Exit For
            se3_fer_copia(psez, ind(i), se2_nrofer(psez))
            se2_Zfer(psez, se2_nrofer(psez)) += dz
            se2_Yfer(psez, se2_nrofer(psez)) += dy
            se2_nrofer(psez) += 1
        Next
        Return se2_nrofer(psez) - nini

    End Function

#End Region

#Region "DATABASE - PALIFICATE - TIPI PALO"

    Friend Sub db3_assegna_tipopalo(tpa As TipoPalo, ipa As Integer, ipm As Integer)
        pm2_tpa(ipm) = tpa
        pm2_ipa(ipm) = ipa
    End Sub

    ''' <summary>
    ''' Removes pile type ipa of kind tpa. Only points of that kind are renumbered: a point using
    ''' ipa falls back to index 0, and points above it move down by one.
    ''' </summary>
    Friend Sub db3_elimina_tipopalo(tpa As TipoPalo, ipa As Integer)

        tp3_elimina_palo_(tpa, ipa)
        For i As Integer = 0 To pm2_nro - 1
            If pm2_tpa(i) = tpa Then
                If pm2_ipa(i) = ipa Then
                    pm2_ipa(i) = 0
                ElseIf pm2_ipa(i) > ipa Then
                    pm2_ipa(i) -= 1
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Points that have a pile type keep pm2_tpa but get index 0, and then each of the four pile
    ''' type lists is emptied.
    ''' </summary>
    Friend Sub db3_svuota_tipipalo()

        For i As Integer = 0 To pm2_nro - 1
            If pm2_tpa(i) <> TipoPalo.Nessuno Then pm2_ipa(i) = 0
        Next

        tc3_svuota_pali()
        tm3_svuota_pali()
        tv3_svuota_pali()
        tg3_svuota_pali()

    End Sub

    ''' <summary>
    ''' Runs the unused-type cleanup for each of the four pile kinds in turn.
    ''' </summary>
    Friend Sub db3_elimina_tipipalo_inutilizzati()
        db3_elimina_tipipalo_inutilizzati(TipoPalo.PaloCircolareCA)
        db3_elimina_tipipalo_inutilizzati(TipoPalo.Micropalo)
        db3_elimina_tipipalo_inutilizzati(TipoPalo.PaloViteAcciaio)
        db3_elimina_tipipalo_inutilizzati(TipoPalo.PaloGenerico)
    End Sub

    ''' <summary>
    ''' Same scheme as db3_elimina_sezioni_inutilizzate, applied per pile kind: it keeps at least
    ''' one type, does not advance ipa after a removal, and lowers only point indices above the
    ''' removed type.
    ''' </summary>
    Friend Sub db3_elimina_tipipalo_inutilizzati(tpa As TipoPalo)

        Dim ipa As Integer = 0
        Do While ipa < tp3_nro_(tpa) AndAlso tp3_nro_(tpa) > 1
            If Not pm3_tipopalo_utilizzato_(tpa, ipa) Then
                tp3_elimina_palo_(tpa, ipa)
                For i As Integer = 0 To pm2_nro - 1
                    If pm2_tpa(i) = tpa AndAlso pm2_ipa(i) > ipa Then pm2_ipa(i) -= 1
                Next
            Else
                ipa += 1
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Runs the duplicate cleanup for each of the four pile kinds.
    ''' </summary>
    Friend Sub db3_elimina_tipipalo_duplicati()
        db3_elimina_tipipalo_duplicati(TipoPalo.PaloCircolareCA)
        db3_elimina_tipipalo_duplicati(TipoPalo.Micropalo)
        db3_elimina_tipipalo_duplicati(TipoPalo.PaloViteAcciaio)
        db3_elimina_tipipalo_duplicati(TipoPalo.PaloGenerico)
    End Sub

    ''' <summary>
    ''' Same scheme as db3_elimina_sezioni_duplicate: a later type jpa that tp3_uguale_palo_ reports
    ''' equal is removed, and points of kind tpa that used it are redirected to ipa.
    ''' </summary>
    Friend Sub db3_elimina_tipipalo_duplicati(tpa As TipoPalo)

        Dim ipa As Integer = 0
        Do While ipa < tp3_nro_(tpa)
            Dim jpa As Integer = ipa + 1
            Do While jpa < tp3_nro_(tpa)
                If tp3_uguale_palo_(tpa, ipa, jpa, 0.0) Then
                    tp3_elimina_palo_(tpa, jpa)
                    For i As Integer = 0 To pm2_nro - 1
                        If pm2_tpa(i) = tpa Then
                            If pm2_ipa(i) > jpa Then
                                pm2_ipa(i) -= 1
                            ElseIf pm2_ipa(i) = jpa Then
                                pm2_ipa(i) = ipa
                            End If
                        End If
                    Next
                Else
                    jpa += 1
                End If
            Loop
            ipa += 1
        Loop

    End Sub

#End Region

#Region "DATABASE - PALIFICATE - AGGIUNTA CASI DI CALCOLO"

    ''' <summary>
    ''' Adds a case with nses slots and returns 1 at 50 cases, 2 when nses &gt;= 128 or the store
    ''' would reach index 25000, and 0 on success. nnew counts one sestetto per slot for every punto
    ''' maglia and punto di sollecitazione. Example: nses = 3 with 10 punti maglia and 2 stress
    ''' points gives 3 × 12 = 36. Within each slot, the punti maglia sestetti are appended first and
    ''' the stress point sestetti after them.
    ''' </summary>
    Friend Function db3_aggiungi_caso(nses As Integer) As Integer

        If cc2_nro >= 50 Then Return 1
        If nses >= 128 Then Return 2
        Dim nnew As Integer = nses * (pm2_nro + eo2_npas)
        If ss2_nro + nnew - 1 >= 25000 Then Return 2

        cc3_aggiungi_caso(nses)
        For i As Integer = 0 To nses - 1
            For j As Integer = 0 To pm2_nro - 1
                cc2_pspm(cc2_nro - 1, i, j) = ss2_nro
                ss3_aggiungi_sestetto()
            Next
            For j As Integer = 0 To eo2_npas - 1
                cc2_pseo(cc2_nro - 1, i, j) = ss2_nro
                ss3_aggiungi_sestetto()
            Next
        Next
        Return 0

    End Function

#End Region

End Class
