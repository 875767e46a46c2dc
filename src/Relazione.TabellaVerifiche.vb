' Builds a report table of verification results, either summarised over every point when ppm is
' negative or for the single point ppm, covering one case or all cases. Both paths produce the
' same layout: a grey title row spanning the table, a grey header row with an optional case column
' and one column per verification type, one data row per case, and a closing legend row.
' Verification types come in three groups read from db. For each cell, ri supplies the governing
' point and sestetto, the demand and capacity values, the factor of safety and the outcome, which
' colours the text green or red.
Imports OmniaIS

Partial Module Relazione

    ''' <summary>
    ''' pcas picks one case or, when negative, every case. pses picks one sestetto or, when
    ''' negative, leaves the choice to the results lookups. ppm picks one point or, when negative,
    ''' reports per cell the point that ri returns as governing. Both paths assign tab before
    ''' reaching the end, so the Nothing initialiser is never what is returned.
    ''' </summary>
    Friend Function rel_veri_tabella(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal pcas As Int32, ByVal pses As Int32, ByVal ppm As Int32) As OmniaIS.RelETabella
        Dim tab As OmniaIS.RelETabella = Nothing
        Dim row As OmniaIS.RelTabRiga = Nothing
        Dim ce As OmniaIS.RelTabCella = Nothing


        ' Summary path: every point takes part, so the columns must cover the union of all the
        ' points' verification types.
        If (ppm < 0) Then
            'assegno le verifiche geoteche 
            Dim vervpgeo As New List(Of TipoVerificaPalo)
            Dim vervpstr As New List(Of TipoVerificaPalo)
            Dim vervpfus As New List(Of TipoVerificaPalo)
            ' Each point contributes the three lists for its type pair (pm2_tpa, pm2_ipa). The
            ' Contains test keeps each type once, in order of first appearance. For example, point
            ' 0 giving [A, B] and point 1 giving [B, C] yields the columns A, B, C. Every point is
            ' scanned before any row is built, because the header needs the final column set.
            For i As Int32 = 0 To db.pm2_nro - 1
                Dim ver1() As TipoVerificaPalo
                ver1 = db.tp3_lista_ver_geo_pl_(db.pm2_tpa(i), db.pm2_ipa(i))
                For k As Int32 = 0 To ver1.Length - 1
                    If (Not vervpgeo.Contains(ver1(k))) Then vervpgeo.Add(ver1(k))
                Next
                Dim ver2() As TipoVerificaPalo
                ver2 = db.tp3_lista_ver_str_pl_(db.pm2_tpa(i), db.pm2_ipa(i))
                For k As Int32 = 0 To ver2.Length - 1
                    If (Not vervpstr.Contains(ver2(k))) Then vervpstr.Add(ver2(k))
                Next
                Dim ver3() As TipoVerificaPalo
                ver3 = db.tp3_lista_ver_str_fus_(db.pm2_tpa(i), db.pm2_ipa(i))
                For k As Int32 = 0 To ver3.Length - 1
                    If (Not vervpfus.Contains(ver3(k))) Then vervpfus.Add(ver3(k))
                Next
            Next

            ' icasi..fcasi is the inclusive range of case indices to report. A non-negative pcas
            ' gives a one-case range; a negative one gives 0..cc2_nro-1. With cc2_nro = 0 the
            ' range becomes 0..-1, which produces no case rows and no case column.
            Dim icasi, fcasi As Int32
            icasi = pcas : fcasi = pcas
            If (pcas < 0) Then
                icasi = 0 : fcasi = db.cc2_nro - 1
            End If

            ' Rows and cells are never added explicitly; each one is constructed with its parent
            ' table or row. The order of these constructor calls is therefore what the output's
            ' row and column order rests on.
            tab = New OmniaIS.RelETabella()
            row = New OmniaIS.RelTabRiga(tab)
            ce = New OmniaIS.RelTabCella(row)
            ce.StileCrea()
            ce.Stile.SfoColore = Color.LightGray

            ' The title text joins three parts: the number of points, the case selection and the
            ' sestetto selection.
            Dim ste1 As String = String.Format("Tutti i Punti maglia ({0})", db.pm2_nro)
            Dim ste2 As String = String.Empty
            ' icasi = fcasi also holds when pcas is negative but exactly one case exists. The
            ' title then reads "Caso 1" instead of the all-cases form, and no case column is added
            ' anywhere.
            If (icasi = fcasi) Then
                ste2 = String.Format("Caso {0}", icasi + 1)
            Else
                ste2 = String.Format("Tutti i casi ({0})", db.cc2_nro)
            End If
            Dim ste3 As String = String.Empty
            ' For a negative pses, the count shown is the overall total from cc3_numero_sestetti_
            ' when all cases are reported, or the selected case's own cc2_nses. Otherwise the
            ' chosen sestetto is shown 1-based, so pses = 0 prints "Ses. 1".
            If (pses < 0) Then
                If (pcas < 0) Then
                    ste3 = String.Format("Tutti i sestetti ({0})", db.cc3_numero_sestetti_())
                Else
                    ste3 = String.Format("Tutti i sestetti ({0})", db.cc2_nses(pcas))
                End If
            Else
                ste3 = String.Format("Ses. {0}", pses + 1)
            End If

            ce.Inserisci(String.Format("{0}, {1}, {2}", ste1, ste2, ste3), New OmniaIS.RelStileTes(False, True))

            ' The title cell must span every column of the data rows. That means one column per
            ' verification in the three groups, plus the case column, which exists only when
            ' several cases are reported. For example, 3 + 2 + 1 verifications over 4 cases give a
            ' span of 7; the same lists for a single case give 6.
            ce.IntervalloColonne = vervpgeo.Count + vervpstr.Count + vervpfus.Count
            If (icasi < fcasi) Then
                ce.IntervalloColonne += 1
            End If

            ' In the header row, the Caso cell is created under the same icasi < fcasi test. This
            ' matches the extra span above and the description cell that each data row adds.
            row = New OmniaIS.RelTabRiga(tab)
            If (icasi < fcasi) Then
                ce = New OmniaIS.RelTabCella(row)
                ce.StileCrea()
                ce.Stile.SfoColore = Color.LightGray

                ce.Inserisci("Caso")
            End If


            ' Each header cell holds the short name, then on a new line the unit symbol in
            ' brackets, taken from the unit and index registered in db for that verification.
            ' "[f.s.]" is appended after the unit for every type except GeoCedimentoVerticale and
            ' StrSpostamentoOrizzontale, which the data cells can show as a value against a
            ' maximum rather than as a ratio.
            For j As Int32 = 0 To vervpgeo.Count - 1
                ce = New OmniaIS.RelTabCella(row)
                ce.StileCrea()
                ce.Stile.SfoColore = Color.LightGray

                ce.Inserisci(db.no3_testo_ristretto_tipo_(vervpgeo(j)))
                ce.ACapo()
                ce.Inserisci("[" & db.no3_umis_valori_(vervpgeo(j)).Simbolo(db.no3_umisind_valori_(vervpgeo(j))) & "]")

                If (vervpgeo(j) <> TipoVerificaPalo.GeoCedimentoVerticale AndAlso vervpgeo(j) <> TipoVerificaPalo.StrSpostamentoOrizzontale) Then
                    ce.Inserisci("[f.s.]")
                End If
            Next

            ' The second group uses the same header layout. The exclusion test is shared by all
            ' three groups, so either excluded type loses its "[f.s.]" tag whichever group it sits
            ' in.
            For j As Int32 = 0 To vervpstr.Count - 1
                ce = New OmniaIS.RelTabCella(row)
                ce.StileCrea()
                ce.Stile.SfoColore = Color.LightGray

                ce.Inserisci(db.no3_testo_ristretto_tipo_(vervpstr(j)))
                ce.ACapo()
                ce.Inserisci("[" & db.no3_umis_valori_(vervpstr(j)).Simbolo(db.no3_umisind_valori_(vervpstr(j))) & "]")

                If (vervpstr(j) <> TipoVerificaPalo.GeoCedimentoVerticale AndAlso vervpstr(j) <> TipoVerificaPalo.StrSpostamentoOrizzontale) Then
                    ce.Inserisci("[f.s.]")
                End If
            Next

            ' The header for the third group applies the same exclusion test, even though the data
            ' cells of this group always print the ratio form.
            For j As Int32 = 0 To vervpfus.Count - 1
                ce = New OmniaIS.RelTabCella(row)
                ce.StileCrea()
                ce.Stile.SfoColore = Color.LightGray

                ce.Inserisci(db.no3_testo_ristretto_tipo_(vervpfus(j)))
                ce.ACapo()
                ce.Inserisci("[" & db.no3_umis_valori_(vervpfus(j)).Simbolo(db.no3_umisind_valori_(vervpfus(j))) & "]")

                If (vervpfus(j) <> TipoVerificaPalo.GeoCedimentoVerticale AndAlso vervpfus(j) <> TipoVerificaPalo.StrSpostamentoOrizzontale) Then
                    ce.Inserisci("[f.s.]")
                End If
            Next

            ' There is one data row per case in the range. Each row must produce as many cells,
            ' counting spans, as the header row, or the columns shift.
            For icaso = icasi To fcasi
                row = New OmniaIS.RelTabRiga(tab)

                ' The description cell prefers the free text from cc2_desc. When that is empty, it
                ' falls back to the 1-based case number and the short text of the case type, and
                ' adds "Sism." on a new line for cases whose cc2_sism flag is set.
                If (icasi < fcasi) Then
                    'descrizione caso
                    ce = New OmniaIS.RelTabCella(row)
                    If (Not String.IsNullOrEmpty(db.cc2_desc(icaso))) Then
                        ce.Inserisci(String.Format("{0}: {1}", icaso + 1, db.cc2_desc(icaso)))
                    Else
                        ce.Inserisci(String.Format("{0}: {1}", icaso + 1, db.cc3_testo_ristretto_tipo_(db.cc2_tipo(icaso))))
                        If (db.cc2_sism(icaso) = True) Then
                            ce.ACapo()
                            ce.Inserisci("Sism.")
                        End If
                    End If
                End If

                ' A specific pses at or beyond the case's sestetto count gets one red cell
                ' spanning all the verification columns instead of per-verification cells. For
                ' example, pses = 3 on a case with 3 sestetti (indices 0 to 2) takes this branch.
                ' With a negative pses the test holds only if cc2_nses is itself negative.
                If (pses >= db.cc2_nses(icaso)) Then
                    ce = New OmniaIS.RelTabCella(row)
                    ce.Inserisci("Sestetto non presente per questo caso.", New OmniaIS.RelStileTes(Color.Red))
                    ce.IntervalloColonne = vervpgeo.Count + vervpstr.Count + vervpfus.Count
                Else
                    ' These are per-verification slots, one set per group, indexed like the column
                    ' lists. They hold the governing point index, the sestetto index and the
                    ' minimum factor of safety, and are preset before the lookups overwrite them.
                    Dim ippm(vervpgeo.Count - 1), iseo(vervpgeo.Count - 1) As Int32
                    Dim spippm(vervpstr.Count - 1), spiseo(vervpstr.Count - 1) As Int32
                    Dim fusippm(vervpfus.Count - 1), fusiseo(vervpfus.Count - 1) As Int32
                    Dim fsver5(vervpgeo.Count - 1) As Double
                    Dim spfsver5(vervpstr.Count - 1) As Double
                    Dim fusfsver5(vervpfus.Count - 1) As Double
                    For j As Int32 = 0 To ippm.Length - 1
                        ippm(j) = -1 : iseo(j) = -1 : fsver5(j) = 0
                    Next
                    For j As Int32 = 0 To spippm.Length - 1
                        spippm(j) = -1 : spiseo(j) = -1 : spfsver5(j) = 0
                    Next
                    For j As Int32 = 0 To fusippm.Length - 1
                        fusippm(j) = -1 : fusiseo(j) = -1 : fusfsver5(j) = 0
                    Next

                    ' For each verification, pm3_ver_fs_minmax fills its minimum and maximum
                    ' outputs for this case and sestetto selection. Only the minimum triple
                    ' (point, sestetto, factor) is stored, so each cell reports the point and
                    ' sestetto that the call returns as the minimum. The maximum outputs land in
                    ' locals that are discarded at the end of each iteration.
                    For j As Int32 = 0 To iseo.Length - 1
                        Dim iminportata As Int32 = 0
                        Dim iseomin As Int32 = 0
                        Dim fsmin As Double = 0
                        Dim fsmax As Double = 0
                        Dim imaxportata As Int32 = 0
                        Dim iseomax As Int32 = 0
                        ri.pm3_ver_fs_minmax(db, icaso, pses, -1, vervpgeo(j), fsmin, iminportata, iseomin, fsmax, imaxportata, iseomax)
                        ippm(j) = iminportata : iseo(j) = iseomin : fsver5(j) = fsmin
                    Next

                    For j As Int32 = 0 To spiseo.Length - 1
                        Dim iminportata As Int32 = 0
                        Dim iseomin As Int32 = 0
                        Dim fsmin As Double = 0
                        Dim fsmax As Double = 0
                        Dim imaxportata As Int32 = 0
                        Dim iseomax As Int32 = 0
                        ri.pm3_ver_fs_minmax(db, icaso, pses, -1, vervpstr(j), fsmin, iminportata, iseomin, fsmax, imaxportata, iseomax)
                        spippm(j) = iminportata : spiseo(j) = iseomin : spfsver5(j) = fsmin
                    Next

                    ' Like the other two lookups, this one writes by position j, so array index j
                    ' stays aligned with column j of its group in the header.
                    For j As Int32 = 0 To fusiseo.Length - 1
                        Dim iminportata As Int32 = 0
                        Dim iseomin As Int32 = 0
                        Dim fsmin As Double = 0
                        Dim fsmax As Double = 0
                        Dim imaxportata As Int32 = 0
                        Dim iseomax As Int32 = 0
                        ri.pm3_ver_fs_minmax(db, icaso, pses, -1, vervpfus(j), fsmin, iminportata, iseomin, fsmax, imaxportata, iseomax)
                        fusippm(j) = iminportata : fusiseo(j) = iseomin : fusfsver5(j) = fsmin
                    Next

                    ' First-group cells. A value is attempted only when both the point and the
                    ' sestetto index are non-negative; otherwise the outer else branch explains
                    ' why the cell has no value.
                    Dim risver5 As RisultatoVerificaPalo
                    For j As Int32 = 0 To vervpgeo.Count - 1
                        ce = New OmniaIS.RelTabCella(row)
                        If (ippm(j) >= 0 AndAlso iseo(j) >= 0) Then
                            Dim rappv As String = String.Empty
                            ' irv locates this verification among the stored results of the case
                            ' and point. A negative irv leaves rappv empty, which routes the cell
                            ' to the missing-result messages further down instead of reading sd,
                            ' rd or the factor.
                            Dim irv As Int32 = ri.pm3_ver_ind_(icaso, ippm(j), vervpgeo(j))
                            If (irv >= 0) Then
                                ' sd and rd are read for the governing sestetto and point. Each is
                                ' converted to display units with the unit, index and number
                                ' options registered for the verification. Infinite values skip
                                ' the conversion and are printed as they are.
                                Dim vsd As Double = ri.pm3_ver_sd_(icaso, iseo(j), ippm(j), irv)
                                Dim vrd As Double = ri.pm3_ver_rd_(icaso, iseo(j), ippm(j), irv)
                                Dim v_ind As Int32 = db.no3_umisind_valori_(vervpgeo(j))
                                Dim v_UMis As UMisGrandezza = db.no3_umis_valori_(vervpgeo(j))
                                Dim v_opn As UMis.OpzTestoNumero = db.no3_umisopn_valori_(vervpgeo(j))
                                If (Not Double.IsInfinity(vrd)) Then vrd = v_UMis.ValoreUnita(vrd, v_ind, v_opn)
                                If (Not Double.IsInfinity(vsd)) Then vsd = v_UMis.ValoreUnita(vsd, v_ind, v_opn)
                                ' A settlement check prints the demand against its limit, for
                                ' example "12 (max 25)". Every other first-group check prints
                                ' capacity over demand, then the factor from pm3_ver_fs_ to two
                                ' decimals in the current culture. For example, rd 300, sd 120 and
                                ' a stored factor of 2.5 give "300/120 = 2.50". The factor is read
                                ' from ri and not recomputed from the converted values, which are
                                ' printed unrounded.
                                If (vervpgeo(j) = TipoVerificaPalo.GeoCedimentoVerticale) Then
                                    rappv = String.Format("{0} (max {1})", vsd, vrd)
                                Else
                                    rappv = String.Format("{1}/{0} = {2:N2}", vsd, vrd, ri.pm3_ver_fs_(icaso, iseo(j), ippm(j), irv))
                                End If
                            End If
                            If (Not String.IsNullOrEmpty(rappv)) Then
                                ' The first line of the cell names the governing point by its
                                ' sigla and the sestetto 1-based. For example, sigla P4 with iseo
                                ' 0 prints "P4-S1".
                                Dim stepu As String = String.Format("{0}-S{1}", db.pm3_sigla_punto_(ippm(j)), iseo(j) + 1)
                                ce.Inserisci(stepu)
                                ce.ACapo()

                                ' The outcome from pm3_ver_ok_ selects the colour: green for
                                ' Superata, red for NonSuperata. Any other outcome replaces the
                                ' value text with "- - -", the mark the legend row explains, while
                                ' the point line above stays.
                                risver5 = ri.pm3_ver_ok_(icaso, iseo(j), ippm(j), vervpgeo(j), RisultatoVerificaPalo.Nessuno)

                                If (risver5 = RisultatoVerificaPalo.Superata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Green))
                                ElseIf (risver5 = RisultatoVerificaPalo.NonSuperata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            Else
                                ' The verification applies to this case but there is no value.
                                ' pm2_vnro for the case and point then decides the message: zero
                                ' or less gives "CALCOLO NON ESEGUITO", a positive count gives
                                ' "ERRORE", both in red. When cc3_ver_adatto_ is false the cell
                                ' shows "- - -" instead.
                                If (db.cc3_ver_adatto_(icaso, vervpgeo(j))) Then
                                    If (ri.pm2_vnro(icaso, ippm(j)) <= 0) Then
                                        ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                    Else
                                        ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                    End If
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            End If
                        Else
                            ' No governing point was found, so there is no point index for
                            ' pm2_vnro. The overall pm2_snro takes its place in choosing between
                            ' "CALCOLO NON ESEGUITO" and "ERRORE".
                            If (db.cc3_ver_adatto_(icaso, vervpgeo(j))) Then
                                If (ri.pm2_snro <= 0) Then
                                    ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                End If
                            Else
                                ce.Inserisci("- - -")
                            End If
                        End If
                    Next

                    ' Second-group cells follow the same rules. Here StrSpostamentoOrizzontale is
                    ' the type printed as a value against its maximum, so a GeoCedimentoVerticale
                    ' in this group would print in the ratio form.
                    Dim isp6 As RisultatoVerificaPalo
                    For j As Int32 = 0 To vervpstr.Count - 1
                        ce = New OmniaIS.RelTabCella(row)
                        If (spippm(j) >= 0 AndAlso spiseo(j) >= 0) Then
                            Dim rappv As String = String.Empty
                            Dim irv As Int32 = ri.pm3_ver_ind_(icaso, spippm(j), vervpstr(j))
                            If (irv >= 0) Then
                                Dim vsd As Double = ri.pm3_ver_sd_(icaso, spiseo(j), spippm(j), irv)
                                Dim vrd As Double = ri.pm3_ver_rd_(icaso, spiseo(j), spippm(j), irv)
                                Dim v_ind As Int32 = db.no3_umisind_valori_(vervpstr(j))
                                Dim v_UMis As UMisGrandezza = db.no3_umis_valori_(vervpstr(j))
                                Dim v_opn As UMis.OpzTestoNumero = db.no3_umisopn_valori_(vervpstr(j))
                                If (Not Double.IsInfinity(vrd)) Then vrd = v_UMis.ValoreUnita(vrd, v_ind, v_opn)
                                If (Not Double.IsInfinity(vsd)) Then vsd = v_UMis.ValoreUnita(vsd, v_ind, v_opn)
                                If (vervpstr(j) = TipoVerificaPalo.StrSpostamentoOrizzontale) Then
                                    rappv = String.Format("{0} (max {1})", vsd, vrd)
                                Else
                                    rappv = String.Format("{1}/{0} = {2:N2}", vsd, vrd, ri.pm3_ver_fs_(icaso, spiseo(j), spippm(j), irv))
                                End If
                            End If
                            If (Not String.IsNullOrEmpty(rappv)) Then
                                Dim stepu As String = String.Format("{0}-S{1}", db.pm3_sigla_punto_(spippm(j)), spiseo(j) + 1)
                                ce.Inserisci(stepu)
                                ce.ACapo()

                                isp6 = ri.pm3_ver_ok_(icaso, spiseo(j), spippm(j), vervpstr(j), RisultatoVerificaPalo.Nessuno)
                                If (isp6 = RisultatoVerificaPalo.Superata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Green))
                                ElseIf (isp6 = RisultatoVerificaPalo.NonSuperata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            Else
                                If (db.cc3_ver_adatto_(icaso, vervpstr(j))) Then
                                    If (ri.pm2_vnro(icaso, spippm(j)) <= 0) Then
                                        ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                    Else
                                        ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                    End If
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            End If
                        Else
                            If (db.cc3_ver_adatto_(icaso, vervpstr(j))) Then
                                If (ri.pm2_snro <= 0) Then
                                    ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                End If
                            Else
                                ce.Inserisci("- - -")
                            End If
                        End If
                    Next

                    ' Third-group cells use only the ratio form, with no value-against-maximum
                    ' case. The fallbacks and colouring are the same as in the other groups.
                    Dim isf6 As RisultatoVerificaPalo
                    For j As Int32 = 0 To vervpfus.Count - 1
                        ce = New OmniaIS.RelTabCella(row)
                        If (fusippm(j) >= 0 AndAlso fusiseo(j) >= 0) Then
                            Dim rappv As String = String.Empty
                            Dim irv As Int32 = ri.pm3_ver_ind_(icaso, fusippm(j), vervpfus(j))
                            If (irv >= 0) Then
                                Dim vsd As Double = ri.pm3_ver_sd_(icaso, fusiseo(j), fusippm(j), irv)
                                Dim vrd As Double = ri.pm3_ver_rd_(icaso, fusiseo(j), fusippm(j), irv)
                                Dim v_ind As Int32 = db.no3_umisind_valori_(vervpfus(j))
                                Dim v_UMis As UMisGrandezza = db.no3_umis_valori_(vervpfus(j))
                                Dim v_opn As UMis.OpzTestoNumero = db.no3_umisopn_valori_(vervpfus(j))
                                If (Not Double.IsInfinity(vrd)) Then vrd = v_UMis.ValoreUnita(vrd, v_ind, v_opn)
                                If (Not Double.IsInfinity(vsd)) Then vsd = v_UMis.ValoreUnita(vsd, v_ind, v_opn)
                                rappv = String.Format("{1}/{0} = {2:N2}", vsd, vrd, ri.pm3_ver_fs_(icaso, fusiseo(j), fusippm(j), irv))
                            End If
                            If (Not String.IsNullOrEmpty(rappv)) Then
                                Dim stepu As String = String.Format("{0}-S{1}", db.pm3_sigla_punto_(fusippm(j)), fusiseo(j) + 1)
                                ce.Inserisci(stepu)
                                ce.ACapo()

                                isf6 = ri.pm3_ver_ok_(icaso, fusiseo(j), fusippm(j), vervpfus(j), RisultatoVerificaPalo.Nessuno)
                                If (isf6 = RisultatoVerificaPalo.Superata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Green))
                                ElseIf (isf6 = RisultatoVerificaPalo.NonSuperata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            Else
                                If (db.cc3_ver_adatto_(icaso, vervpfus(j))) Then
                                    If (ri.pm2_vnro(icaso, fusippm(j)) <= 0) Then
                                        ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                    Else
                                        ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                    End If
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            End If
                        Else
                            If (db.cc3_ver_adatto_(icaso, vervpfus(j))) Then
                                If (ri.pm2_snro <= 0) Then
                                    ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                End If
                            Else
                                ce.Inserisci("- - -")
                            End If
                        End If
                    Next
                End If
            Next

            ' Legend row: a single cell lists each column's short name against its full text,
            ' group by group in header order, separated by "  |  ". Only the first group omits the
            ' separator at j = 0, so when that group is empty the legend text starts with a
            ' separator.
            row = New OmniaIS.RelTabRiga(tab)
            ce = New OmniaIS.RelTabCella(row)

            For j As Int32 = 0 To vervpgeo.Count - 1
                If (j > 0) Then ce.Inserisci("  |  ")
                ce.Inserisci(String.Format("{0} = {1}", db.no3_testo_ristretto_tipo_(vervpgeo(j)), db.no3_testo_esteso_tipo_(vervpgeo(j))))
            Next
            For j As Int32 = 0 To vervpstr.Count - 1
                ce.Inserisci("  |  ")
                ce.Inserisci(String.Format("{0} = {1}", db.no3_testo_ristretto_tipo_(vervpstr(j)), db.no3_testo_esteso_tipo_(vervpstr(j))))
            Next
            For j As Int32 = 0 To vervpfus.Count - 1
                ce.Inserisci("  |  ")
                ce.Inserisci(String.Format("{0} = {1}", db.no3_testo_ristretto_tipo_(vervpfus(j)), db.no3_testo_esteso_tipo_(vervpfus(j))))
            Next

            'metto la legenda della verifica 

            ce.Inserisci("  |  ")
            ' The legend closes with the meaning of "- - -", which data cells show for
            ' non-applicable verifications and for outcomes that are neither passed nor failed.
            ce.Inserisci(String.Format("{0} = {1}", "- - -", "Verifica non prevista"))

            ' This uses the same span as the title row, so the legend covers the full table width
            ' whether or not the case column exists.
            ce.IntervalloColonne = vervpgeo.Count + vervpstr.Count + vervpfus.Count
            If (icasi < fcasi) Then
                ce.IntervalloColonne += 1
            End If

        Else
            ' Single-point path: ppm indexes one point, and the case range is built exactly as in
            ' the summary path.
            Dim icasi, fcasi As Int32
            icasi = pcas : fcasi = pcas
            If (pcas < 0) Then
                icasi = 0 : fcasi = db.cc2_nro - 1
            End If

            ' The columns are this point's own three lists, taken from its type pair and used
            ' without the merging the summary path needs.
            Dim vpgeo(), vpstr(), vpfus() As TipoVerificaPalo
            vpgeo = db.tp3_lista_ver_geo_pl_(db.pm2_tpa(ppm), db.pm2_ipa(ppm))
            vpstr = db.tp3_lista_ver_str_pl_(db.pm2_tpa(ppm), db.pm2_ipa(ppm))
            vpfus = db.tp3_lista_ver_str_fus_(db.pm2_tpa(ppm), db.pm2_ipa(ppm))

            tab = New OmniaIS.RelETabella()
            row = New OmniaIS.RelTabRiga(tab)
            ce = New OmniaIS.RelTabCella(row)
            ce.StileCrea()
            ce.Stile.SfoColore = Color.LightGray

            ' The title starts with the point's name and the type sigla from tp3_sigla_palo_,
            ' followed by the case and sestetto parts, which are built the same way as in the
            ' summary path.
            Dim ste1 As String = String.Format("Punto maglia {0}", db.pm3_nome_punto_(ppm, True, True))
            Dim ste2 As String = String.Format("Tipo {0}", db.tp3_sigla_palo_(db.pm2_tpa(ppm), db.pm2_ipa(ppm)))
            Dim ste3 As String = String.Empty
            If (icasi = fcasi) Then
                ste3 = String.Format("Caso {0}", icasi + 1)
            Else
                ste3 = String.Format("Tutti i casi ({0})", db.cc2_nro)
            End If
            Dim ste4 As String = String.Empty
            If (pses < 0) Then
                If (pcas < 0) Then
                    ste4 = String.Format("Tutti i sestetti ({0})", db.cc3_numero_sestetti_())
                Else
                    ste4 = String.Format("Tutti i sestetti ({0})", db.cc2_nses(pcas))
                End If
            Else
                ste4 = String.Format("Ses. {0}", pses + 1)
            End If

            ce.Inserisci(String.Format("{0}, {1}, {2}, {3}", ste1, ste2, ste3, ste4), New OmniaIS.RelStileTes(False, True))

            ' The span rule is the same as in the summary path, counted from the array lengths:
            ' verification columns plus one when several cases are shown.
            ce.IntervalloColonne = vpgeo.Length + vpstr.Length + vpfus.Length
            If (icasi < fcasi) Then
                ce.IntervalloColonne += 1
            End If

            row = New OmniaIS.RelTabRiga(tab)
            If (icasi < fcasi) Then
                ce = New OmniaIS.RelTabCella(row)
                ce.StileCrea()
                ce.Stile.SfoColore = Color.LightGray

                ce.Inserisci("Caso")
            End If


            ' Header cells repeat the summary layout and the "[f.s.]" rule, so both table variants
            ' label their columns alike.
            For j As Int32 = 0 To vpgeo.Length - 1
                ce = New OmniaIS.RelTabCella(row)
                ce.StileCrea()
                ce.Stile.SfoColore = Color.LightGray

                ce.Inserisci(db.no3_testo_ristretto_tipo_(vpgeo(j)))
                ce.ACapo()
                ce.Inserisci("[" & db.no3_umis_valori_(vpgeo(j)).Simbolo(db.no3_umisind_valori_(vpgeo(j))) & "]")

                If (vpgeo(j) <> TipoVerificaPalo.GeoCedimentoVerticale AndAlso vpgeo(j) <> TipoVerificaPalo.StrSpostamentoOrizzontale) Then
                    ce.Inserisci("[f.s.]")
                End If
            Next

            For j As Int32 = 0 To vpstr.Length - 1
                ce = New OmniaIS.RelTabCella(row)
                ce.StileCrea()
                ce.Stile.SfoColore = Color.LightGray

                ce.Inserisci(db.no3_testo_ristretto_tipo_(vpstr(j)))
                ce.ACapo()
                ce.Inserisci("[" & db.no3_umis_valori_(vpstr(j)).Simbolo(db.no3_umisind_valori_(vpstr(j))) & "]")

                If (vpstr(j) <> TipoVerificaPalo.GeoCedimentoVerticale AndAlso vpstr(j) <> TipoVerificaPalo.StrSpostamentoOrizzontale) Then
                    ce.Inserisci("[f.s.]")
                End If
            Next

            For j As Int32 = 0 To vpfus.Length - 1
                ce = New OmniaIS.RelTabCella(row)
                ce.StileCrea()
                ce.Stile.SfoColore = Color.LightGray

                ce.Inserisci(db.no3_testo_ristretto_tipo_(vpfus(j)))
                ce.ACapo()
                ce.Inserisci("[" & db.no3_umis_valori_(vpfus(j)).Simbolo(db.no3_umisind_valori_(vpfus(j))) & "]")

                If (vpfus(j) <> TipoVerificaPalo.GeoCedimentoVerticale AndAlso vpfus(j) <> TipoVerificaPalo.StrSpostamentoOrizzontale) Then
                    ce.Inserisci("[f.s.]")
                End If
            Next

            'verifiche geotecniche per i vari sestetti
            For icaso = icasi To fcasi
                ' There is one row per case. The description cell appears only when several cases
                ' are reported, keeping the row aligned with the header.
                row = New OmniaIS.RelTabRiga(tab)

                If (icasi < fcasi) Then
                    'descrizione caso
                    ce = New OmniaIS.RelTabCella(row)
                    If (Not String.IsNullOrEmpty(db.cc2_desc(icaso))) Then
                        ce.Inserisci(String.Format("{0}: {1}", icaso + 1, db.cc2_desc(icaso)))
                    Else
                        ce.Inserisci(String.Format("{0}: {1}", icaso + 1, db.cc3_testo_ristretto_tipo_(db.cc2_tipo(icaso))))
                        If (db.cc2_sism(icaso) = True) Then
                            ce.ACapo()
                            ce.Inserisci("Sism.")
                        End If
                    End If
                End If

                ' The missing-sestetto rule and the spanning red cell are the same as in the
                ' summary path.
                If (pses >= db.cc2_nses(icaso)) Then
                    ce = New OmniaIS.RelTabCella(row)
                    ce.Inserisci("Sestetto non presente per questo caso.", New OmniaIS.RelStileTes(Color.Red))
                    ce.IntervalloColonne = vpgeo.Length + vpstr.Length + vpfus.Length
                Else
                    ' Every verification starts from the requested sestetto. When pses is
                    ' negative, each entry is replaced by the sestetto that pm3_ver_fs_min_
                    ' returns for this point, case and verification, so different columns may come
                    ' from different sestetti. A negative return sends that cell to the fallback
                    ' branch.
                    Dim iseo(vpgeo.Length - 1) As Int32
                    Dim spiseo(vpstr.Length - 1) As Int32
                    Dim fusiseo(vpfus.Length - 1) As Int32
                    For j As Int32 = 0 To iseo.Length - 1
                        iseo(j) = pses
                    Next
                    For j As Int32 = 0 To spiseo.Length - 1
                        spiseo(j) = pses
                    Next
                    For j As Int32 = 0 To fusiseo.Length - 1
                        fusiseo(j) = pses
                    Next

                    If (pses < 0) Then
                        For j As Int32 = 0 To iseo.Length - 1
                            iseo(j) = ri.pm3_ver_fs_min_(db, ppm, icaso, vpgeo(j))
                        Next
                        For j As Int32 = 0 To spiseo.Length - 1
                            spiseo(j) = ri.pm3_ver_fs_min_(db, ppm, icaso, vpstr(j))
                        Next
                        For j As Int32 = 0 To fusiseo.Length - 1
                            fusiseo(j) = ri.pm3_ver_fs_min_(db, ppm, icaso, vpfus(j))
                        Next
                    End If

                    ' Unlike the summary path, these cells carry no point-sestetto label line.
                    ' With a negative pses, the sestetto behind each value is therefore not
                    ' printed.
                    For j As Int32 = 0 To vpgeo.Length - 1
                        ce = New OmniaIS.RelTabCella(row)

                        If (iseo(j) >= 0) Then
                            Dim rappv As String = String.Empty
                            ' irv is looked up for this fixed point. sd, rd and the factor then
                            ' come from the sestetto chosen for this column.
                            Dim irv As Int32 = ri.pm3_ver_ind_(icaso, ppm, vpgeo(j))
                            If (irv >= 0) Then
                                Dim vsd As Double = ri.pm3_ver_sd_(icaso, iseo(j), ppm, irv)
                                Dim vrd As Double = ri.pm3_ver_rd_(icaso, iseo(j), ppm, irv)
                                Dim v_ind As Int32 = db.no3_umisind_valori_(vpgeo(j))
                                Dim v_UMis As UMisGrandezza = db.no3_umis_valori_(vpgeo(j))
                                Dim v_opn As UMis.OpzTestoNumero = db.no3_umisopn_valori_(vpgeo(j))
                                If (Not Double.IsInfinity(vrd)) Then vrd = v_UMis.ValoreUnita(vrd, v_ind, v_opn)
                                If (Not Double.IsInfinity(vsd)) Then vsd = v_UMis.ValoreUnita(vsd, v_ind, v_opn)
                                ' Settlement prints as a value against its maximum; the other
                                ' checks print capacity/demand = factor. Unit conversion is
                                ' skipped for infinite values, exactly as in the summary path.
                                If (vpgeo(j) = TipoVerificaPalo.GeoCedimentoVerticale) Then
                                    rappv = String.Format("{0} (max {1})", vsd, vrd)
                                Else
                                    rappv = String.Format("{1}/{0} = {2:N2}", vsd, vrd, ri.pm3_ver_fs_(icaso, iseo(j), ppm, irv))
                                End If
                            End If

                            If (Not String.IsNullOrEmpty(rappv)) Then
                                Dim iric6 As RisultatoVerificaPalo = ri.pm3_ver_ok_(icaso, iseo(j), ppm, vpgeo(j), RisultatoVerificaPalo.Nessuno)
                                If (iric6 = RisultatoVerificaPalo.Superata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Green))
                                ElseIf (iric6 = RisultatoVerificaPalo.NonSuperata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            Else
                                ' The verification applies but has no value. pm2_vnro for this
                                ' case and point chooses between the two red messages.
                                If (db.cc3_ver_adatto_(icaso, vpgeo(j))) Then
                                    If (ri.pm2_vnro(icaso, ppm) <= 0) Then
                                        ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                    Else
                                        ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                    End If
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            End If
                        Else
                            ' Because the point is fixed, the same pm2_vnro test is used even when
                            ' no sestetto was found. The summary path falls back to pm2_snro in
                            ' this situation.
                            If (db.cc3_ver_adatto_(icaso, vpgeo(j))) Then
                                If (ri.pm2_vnro(icaso, ppm) <= 0) Then
                                    ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                End If
                            Else
                                ce.Inserisci("- - -")
                            End If
                        End If
                    Next
                    ' Second group: StrSpostamentoOrizzontale prints as a value against its
                    ' maximum, and the others print as ratios.
                    For j As Int32 = 0 To vpstr.Length - 1
                        ce = New OmniaIS.RelTabCella(row)

                        If (spiseo(j) >= 0) Then
                            Dim rappv As String = String.Empty
                            Dim irv As Int32 = ri.pm3_ver_ind_(icaso, ppm, vpstr(j))
                            If (irv >= 0) Then
                                Dim vsd As Double = ri.pm3_ver_sd_(icaso, spiseo(j), ppm, irv)
                                Dim vrd As Double = ri.pm3_ver_rd_(icaso, spiseo(j), ppm, irv)
                                Dim v_ind As Int32 = db.no3_umisind_valori_(vpstr(j))
                                Dim v_UMis As UMisGrandezza = db.no3_umis_valori_(vpstr(j))
                                Dim v_opn As UMis.OpzTestoNumero = db.no3_umisopn_valori_(vpstr(j))
                                If (Not Double.IsInfinity(vrd)) Then vrd = v_UMis.ValoreUnita(vrd, v_ind, v_opn)
                                If (Not Double.IsInfinity(vsd)) Then vsd = v_UMis.ValoreUnita(vsd, v_ind, v_opn)
                                If (vpstr(j) = TipoVerificaPalo.StrSpostamentoOrizzontale) Then
                                    rappv = String.Format("{0} (max {1})", vsd, vrd)
                                Else
                                    rappv = String.Format("{1}/{0} = {2:N2}", vsd, vrd, ri.pm3_ver_fs_(icaso, spiseo(j), ppm, irv))
                                End If
                            End If

                            If (Not String.IsNullOrEmpty(rappv)) Then
                                Dim iric6 As RisultatoVerificaPalo = ri.pm3_ver_ok_(icaso, spiseo(j), ppm, vpstr(j), RisultatoVerificaPalo.Nessuno)
                                If (iric6 = RisultatoVerificaPalo.Superata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Green))
                                ElseIf (iric6 = RisultatoVerificaPalo.NonSuperata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            Else
                                If (db.cc3_ver_adatto_(icaso, vpstr(j))) Then
                                    If (ri.pm2_vnro(icaso, ppm) <= 0) Then
                                        ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                    Else
                                        ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                    End If
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            End If
                        Else
                            If (db.cc3_ver_adatto_(icaso, vpstr(j))) Then
                                If (ri.pm2_vnro(icaso, ppm) <= 0) Then
                                    ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                End If
                            Else
                                ce.Inserisci("- - -")
                            End If
                        End If
                    Next
                    ' Third group: the ratio form is the only one, and the fallbacks match the
                    ' other two groups.
                    For j As Int32 = 0 To vpfus.Length - 1
                        ce = New OmniaIS.RelTabCella(row)

                        If (fusiseo(j) >= 0) Then
                            Dim rappv As String = String.Empty
                            Dim irv As Int32 = ri.pm3_ver_ind_(icaso, ppm, vpfus(j))
                            If (irv >= 0) Then
                                Dim vsd As Double = ri.pm3_ver_sd_(icaso, fusiseo(j), ppm, irv)
                                Dim vrd As Double = ri.pm3_ver_rd_(icaso, fusiseo(j), ppm, irv)
                                Dim v_ind As Int32 = db.no3_umisind_valori_(vpfus(j))
                                Dim v_UMis As UMisGrandezza = db.no3_umis_valori_(vpfus(j))
                                Dim v_opn As UMis.OpzTestoNumero = db.no3_umisopn_valori_(vpfus(j))
                                If (Not Double.IsInfinity(vrd)) Then vrd = v_UMis.ValoreUnita(vrd, v_ind, v_opn)
                                If (Not Double.IsInfinity(vsd)) Then vsd = v_UMis.ValoreUnita(vsd, v_ind, v_opn)
                                rappv = String.Format("{1}/{0} = {2:N2}", vsd, vrd, ri.pm3_ver_fs_(icaso, fusiseo(j), ppm, irv))
                            End If

                            If (Not String.IsNullOrEmpty(rappv)) Then
                                Dim iric6 As RisultatoVerificaPalo = ri.pm3_ver_ok_(icaso, fusiseo(j), ppm, vpfus(j), RisultatoVerificaPalo.Nessuno)
                                If (iric6 = RisultatoVerificaPalo.Superata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Green))
                                ElseIf (iric6 = RisultatoVerificaPalo.NonSuperata) Then
                                    ce.Inserisci(rappv, New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            Else
                                If (db.cc3_ver_adatto_(icaso, vpfus(j))) Then
                                    If (ri.pm2_vnro(icaso, ppm) <= 0) Then
                                        ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                    Else
                                        ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                    End If
                                Else
                                    ce.Inserisci("- - -")
                                End If
                            End If
                        Else
                            If (db.cc3_ver_adatto_(icaso, vpfus(j))) Then
                                If (ri.pm2_vnro(icaso, ppm) <= 0) Then
                                    ce.Inserisci("CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                                Else
                                    ce.Inserisci("ERRORE", New OmniaIS.RelStileTes(Color.Red))
                                End If
                            Else
                                ce.Inserisci("- - -")
                            End If
                        End If
                    Next
                End If
            Next

            ' The legend row is built as in the summary path, but from this point's own lists.
            row = New OmniaIS.RelTabRiga(tab)
            ce = New OmniaIS.RelTabCella(row)

            For j As Int32 = 0 To vpgeo.Length - 1
                If (j > 0) Then ce.Inserisci("  |  ")
                ce.Inserisci(String.Format("{0} = {1}", db.no3_testo_ristretto_tipo_(vpgeo(j)), db.no3_testo_esteso_tipo_(vpgeo(j))))
            Next
            For j As Int32 = 0 To vpstr.Length - 1
                ce.Inserisci("  |  ")
                ce.Inserisci(String.Format("{0} = {1}", db.no3_testo_ristretto_tipo_(vpstr(j)), db.no3_testo_esteso_tipo_(vpstr(j))))
            Next
            For j As Int32 = 0 To vpfus.Length - 1
                ce.Inserisci("  |  ")
                ce.Inserisci(String.Format("{0} = {1}", db.no3_testo_ristretto_tipo_(vpfus(j)), db.no3_testo_esteso_tipo_(vpfus(j))))
            Next

            'metto la legenda della verifica 

            ce.Inserisci("  |  ")
            ce.Inserisci(String.Format("{0} = {1}", "- - -", "Verifica non prevista"))

            ' The legend spans the verification columns plus the case column when present,
            ' matching the title row.
            ce.IntervalloColonne = vpgeo.Length + vpstr.Length + vpfus.Length
            If (icasi < fcasi) Then
                ce.IntervalloColonne += 1
            End If
        End If

        ' tab now holds the title, the header, one row per case and the legend, in construction
        ' order.
        Return tab
    End Function


End Module
