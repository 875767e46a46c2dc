' Edits the in-memory foundation data (load cases, soil types, stratigraphies, layers, SPT and CPT
' tests) and keeps the cross-references between them consistent. Items point to each other by
' position: pm2 entries (piles) point to a stratigraphy and to tests, stratigraphy layers point to
' soil types, and load-case rows point into a shared pool of sextets. Each insert, delete or merge
' first calls the matching low-level tt3/st3/ps3/pc3/cc3/ss3 routine and then renumbers the
' referring indices, and that order must be kept. Add and insert functions check capacity before
' touching anything. They return 0 on success or a nonzero code when a limit would be passed.
Imports OmniaIS

Partial Friend Class DBPalificate

    'pali

    'fasi

    'sestetti

    'terreni

    'stratigrafie

    'prove spt

    'prove cpt

    'casi di carico
    Friend Function db3_duplica_caso(pcas As Integer, coe As Double) As Integer
        ' Copies load case pcas into a new case appended at the end, giving the copy its own fresh
        ' sextets instead of sharing the source's. Returns 1 when 50 cases already exist, 2 when
        ' the sextet pool would pass 25000 entries, and 0 otherwise.
        If cc2_nro >= 50 Then
            Return 1
        End If
        ' Each row of a case holds one sextet index per pm2 entry plus one per eo2 step. With 4
        ' rows, 3 entries and 2 steps the copy needs 20 slots, and it is accepted only while
        ' ss2_nro+19 stays below 25000.
        Dim nsol As Integer = cc2_nses(pcas) * (pm2_nro + eo2_npas)
        If ss2_nro + nsol - 1 >= 25000 Then
            Return 2
        End If
        ' The header is copied into slot cc2_nro before the count grows, so afterwards cc2_nro-1
        ' names the new case and its row count drives the loops.
        cc3_copia_caso(pcas, cc2_nro)
        cc2_nro += 1
        For i As Integer = 0 To cc2_nses(cc2_nro - 1) - 1
            For j As Integer = 0 To pm2_nro - 1
                ' The index is recorded before ss3_aggiungi_sestetto because the appended sextet
                ' takes position ss2_nro. After the add that same slot is ss2_nro-1, which
                ' receives the source values passed through coe.
                cc2_pspm(cc2_nro - 1, i, j) = ss2_nro
                ss3_aggiungi_sestetto()
                ss3_copia_sestetto(cc2_pspm(pcas, i, j), ss2_nro - 1, coe)
            Next
            For j As Integer = 0 To eo2_npas - 1
                cc2_pseo(cc2_nro - 1, i, j) = ss2_nro
                ss3_aggiungi_sestetto()
                ss3_copia_sestetto(cc2_pseo(pcas, i, j), ss2_nro - 1, coe)
            Next
        Next
        Return 0
    End Function

    Friend Function db3_inserisci_caso(ind As Integer, nses As Integer) As Integer
        ' Inserts a case at position ind with nses rows of freshly appended, not copied, sextets.
        ' Returns 1 when there are 50 cases, 2 when nses is 128 or more or the sextet pool is
        ' full.
        If cc2_nro >= 50 Then
            Return 1
        End If
        If nses >= 128 Then
            Return 2
        End If
        Dim nsol As Integer = nses * (pm2_nro + eo2_npas)
        If ss2_nro + nsol - 1 >= 25000 Then
            Return 2
        End If
        cc3_inserisci_caso(ind, nses)
        ' New sextets go to the end of the pool wherever the case is inserted, so pool order does
        ' not follow case order.
        For i As Integer = 0 To nses - 1
            For j As Integer = 0 To pm2_nro - 1
                cc2_pspm(ind, i, j) = ss2_nro
                ss3_aggiungi_sestetto()
            Next
            For j As Integer = 0 To eo2_npas - 1
                cc2_pseo(ind, i, j) = ss2_nro
                ss3_aggiungi_sestetto()
            Next
        Next
        Return 0
    End Function

    Friend Sub db3_elimina_caso(pca As Integer)
        ' Each sextet deletion renumbers every higher reference, including ones still to be read
        ' here, so reading cc2_pspm/cc2_pseo fresh on each pass picks up the shifted index. With
        ' rows pointing to 10 and 11, deleting 10 turns the second into 10, and that is deleted
        ' next.
        For i As Integer = 0 To cc2_nses(pca) - 1
            For j As Integer = 0 To pm2_nro - 1
                db3_elimina_sestetto_soll(cc2_pspm(pca, i, j))
            Next
            For j As Integer = 0 To eo2_npas - 1
                db3_elimina_sestetto_soll(cc2_pseo(pca, i, j))
            Next
        Next
        ' The case row is removed only after its sextets, since the loops above read its
        ' references.
        cc3_elimina_caso(pca)
    End Sub

    Friend Sub db3_svuota_casi()
        ' Cases and the sextet pool are cleared together so no case keeps indices into an emptied
        ' pool.
        cc3_svuota_casi()
        ss3_svuota_sestetti()
    End Sub

    Friend Function db3_aggiungi_sestetti(pca As Integer, nses As Integer) As Integer
        ' Appends nses rows to case pca, and both limits return 1. With 126 rows, adding 3 reaches
        ' 128 and is refused, while adding 2 gives 127 and is accepted.
        If cc2_nses(pca) + nses - 1 >= 128 Then
            Return 1
        End If
        Dim nsol As Integer = nses * (pm2_nro + eo2_npas)
        If ss2_nro + nsol - 1 >= 25000 Then
            Return 1
        End If
        ' The old row count is saved before cc3_aggiungi_sestetti grows it, so the new rows start
        ' at nold: with 3 existing rows and nses 2 they are rows 3 and 4.
        Dim nold As Integer = cc2_nses(pca)
        cc3_aggiungi_sestetti(pca, nses)
        For i As Integer = 0 To nses - 1
            For j As Integer = 0 To pm2_nro - 1
                cc2_pspm(pca, nold + i, j) = ss2_nro
                ss3_aggiungi_sestetto()
            Next
            For j As Integer = 0 To eo2_npas - 1
                cc2_pseo(pca, nold + i, j) = ss2_nro
                ss3_aggiungi_sestetto()
            Next
        Next
        Return 0
    End Function

    Friend Sub db3_elimina_sestetto(pca As Integer, pse As Integer)
        ' Deletes row pse of case pca: first its sextets from the pool, then the row itself,
        ' relying on the same fresh reading of shifted indices as db3_elimina_caso.
        For i As Integer = 0 To pm2_nro - 1
            db3_elimina_sestetto_soll(cc2_pspm(pca, pse, i))
        Next
        For i As Integer = 0 To eo2_npas - 1
            db3_elimina_sestetto_soll(cc2_pseo(pca, pse, i))
        Next
        cc3_elimina_sestetto(pca, pse)
    End Sub

    Friend Sub db3_elimina_sestetto_soll(pse As Integer)
        ' Removes sextet pse from the shared pool and fixes the references in every row of every
        ' case. References to pse become -1 and higher ones drop by one, so deleting 5 turns 5
        ' into -1, 7 into 6, and leaves 3 unchanged.
        ss3_elimina_sestetto(pse)
        For i As Integer = 0 To cc2_nro - 1
            For j As Integer = 0 To cc2_nses(i) - 1
                For k As Integer = 0 To pm2_nro - 1
                    If cc2_pspm(i, j, k) = pse Then
                        cc2_pspm(i, j, k) = -1
                    ElseIf cc2_pspm(i, j, k) > pse Then
                        cc2_pspm(i, j, k) -= 1
                    End If
                Next
                For k As Integer = 0 To eo2_npas - 1
                    If cc2_pseo(i, j, k) = pse Then
                        cc2_pseo(i, j, k) = -1
                    ElseIf cc2_pseo(i, j, k) > pse Then
                        cc2_pseo(i, j, k) -= 1
                    End If
                Next
            Next
        Next
    End Sub

    'tipi terreno
    Friend Function db3_aggiungi_tipoterreno(ct As CategoriaTerreno) As Integer
        ' Soil types are capped at 20; 1 means the table is full.
        If tt2_nro >= 20 Then
            Return 1
        End If
        tt3_aggiungi_terreno(ct)
        Return 0
    End Function

    Friend Function db3_duplica_tipoterreno(ind As Integer) As Integer
        If tt2_nro >= 20 Then
            Return 1
        End If
        ' A NonCoesivo placeholder is appended and then overwritten at the last index by a copy of
        ' type ind.
        tt3_aggiungi_terreno(CategoriaTerreno.NonCoesivo)
        tt3_copia_terreno(ind, tt2_nro - 1)
        Return 0
    End Function

    Friend Function db3_inserisci_tipoterreno(ind As Integer) As Integer
        If tt2_nro >= 20 Then
            Return 1
        End If
        ' Every layer reference at or above ind moves up one so layers keep the same soil data.
        ' With ind 2, references 2 and 5 become 3 and 6, and 1 stays.
        tt3_inserisci_terreno(ind)
        For i As Integer = 0 To st2_nro - 1
            For j As Integer = 0 To st2_strnro(i) - 1
                If st2_strtt(i, j) >= ind Then
                    st2_strtt(i, j) += 1
                End If
            Next
        Next
        Return 0
    End Function

    Friend Sub db3_elimina_tipoterreno(pter As Integer)
        ' Layers using the deleted type fall back to type 0, and references above it drop by one.
        tt3_elimina_terreno(pter)
        For i As Integer = 0 To st2_nro - 1
            For j As Integer = 0 To st2_strnro(i) - 1
                If st2_strtt(i, j) = pter Then
                    st2_strtt(i, j) = 0
                ElseIf st2_strtt(i, j) > pter Then
                    st2_strtt(i, j) -= 1
                End If
            Next
        Next
    End Sub

    Friend Sub db3_svuota_tipiterreno()
        ' Layers are reset to type 0, and one NonCoesivo type is added after clearing so that
        ' index 0 stays valid for every layer.
        For i As Integer = 0 To st2_nro - 1
            For j As Integer = 0 To st2_strnro(i) - 1
                st2_strtt(i, j) = 0
            Next
        Next
        tt3_svuota_terreni()
        tt3_aggiungi_terreno(CategoriaTerreno.NonCoesivo)
    End Sub

    Friend Sub db3_elimina_tipiterreno_inutilizzati()
        ' The index advances only when the type is kept, because after a deletion the next type
        ' has slid into position ite. With types 0..3 and type 1 unused, 1 is deleted and old type
        ' 2, now at 1, is tested next.
        Dim ite As Integer = 0
        While ite < tt2_nro
            If Not st3_tipoterreno_utilizzato_(ite, False) Then
                tt3_elimina_terreno(ite)
                For i As Integer = 0 To st2_nro - 1
                    For j As Integer = 0 To st2_strnro(i) - 1
                        If st2_strtt(i, j) > ite Then
                            st2_strtt(i, j) -= 1
                        End If
                    Next
                Next
            Else
                ite += 1
            End If
        End While
    End Sub

    Friend Sub db3_elimina_tipiterreno_duplicati()
        ' Each type is compared with every later one. A later duplicate is deleted and its layers
        ' are redirected to ite1, which keeps its index because ite1 is lower than ite2.
        Dim ite1 As Integer = 0
        While ite1 < tt2_nro
            Dim ite2 As Integer = ite1 + 1
            While ite2 < tt2_nro
                If tt3_uguale_terreno_(ite1, ite2) Then
                    tt3_elimina_terreno(ite2)
                    For i As Integer = 0 To st2_nro - 1
                        For j As Integer = 0 To st2_strnro(i) - 1
                            If st2_strtt(i, j) > ite2 Then
                                st2_strtt(i, j) -= 1
                            ElseIf st2_strtt(i, j) = ite2 Then
                                st2_strtt(i, j) = ite1
                            End If
                        Next
                    Next
                Else
                    ' As in the unused-type sweep, ite2 moves on only when nothing was removed at
                    ' that position.
                    ite2 += 1
                End If
            End While
            ite1 += 1
        End While
    End Sub

    'stratigrafie
    Friend Sub db3_assegna_stratigrafia(ist As Integer, ipm As Integer)
        ' Layer count of the entry's current stratigraphy, read before pm2_ist changes.
        Dim nold As Integer = st2_strnro(pm2_ist(ipm))
        Dim nnew As Integer = st2_strnro(ist)
        pm2_ist(ipm) = ist
        ' Only layers present in the new stratigraphy but not in the old one get default cards.
        ' Going from 3 to 5 layers fills layers 3 and 4, while going to fewer layers fills none.
        For i As Integer = nold To nnew - 1
            pm3_schedaqb_assegna_predef(ipm, i)
            pm3_schedaqs_assegna_predef(ipm, i)
            pm3_schedara_assegna_predef(ipm, i)
            pm3_schedatr_assegna_predef(ipm, i)
            pm3_schedaks_assegna_predef(ipm, i)
        Next
    End Sub

    Friend Function db3_aggiungi_stratigrafia() As Integer
        ' Stratigraphies are capped at 20; 1 means the table is full.
        If st2_nro >= 20 Then
            Return 1
        End If
        st3_aggiungi_stratigrafia()
        Return 0
    End Function

    Friend Function db3_duplica_stratigrafia(ind As Integer) As Integer
        If st2_nro >= 20 Then
            Return 1
        End If
        ' Appends an empty stratigraphy and copies stratigraphy ind into it.
        st3_aggiungi_stratigrafia()
        st3_copia_stratigrafia(ind, st2_nro - 1)
        Return 0
    End Function

    Friend Function db3_inserisci_stratigrafia(ind As Integer) As Integer
        If st2_nro >= 20 Then
            Return 1
        End If
        st3_inserisci_stratigrafia(ind)
        ' References at or above ind move up one so each pm2 entry keeps its original
        ' stratigraphy.
        For i As Integer = 0 To pm2_nro - 1
            If pm2_ist(i) >= ind Then
                pm2_ist(i) += 1
            End If
        Next
        Return 0
    End Function

    Friend Sub db3_elimina_stratigrafia(ind As Integer)
        st3_elimina_stratigrafia(ind)
        For i As Integer = 0 To pm2_nro - 1
            ' Entries using the deleted stratigraphy fall back to stratigraphy 0, and higher
            ' references drop by one.
            If pm2_ist(i) = ind Then
                pm2_ist(i) = 0
            ElseIf pm2_ist(i) > ind Then
                pm2_ist(i) -= 1
            End If
        Next
    End Sub

    Friend Sub db3_svuota_stratigrafie()
        ' One empty stratigraphy is re-added after clearing so that the index 0 every entry now
        ' holds remains valid.
        For i As Integer = 0 To pm2_nro - 1
            pm2_ist(i) = 0
        Next
        st3_svuota_stratigrafie()
        st3_aggiungi_stratigrafia()
    End Sub

    Friend Sub db3_elimina_stratigrafie_inutilizzate()
        ' Same sweep as for soil types: ist advances only when the stratigraphy at that position
        ' is still used.
        Dim ist As Integer = 0
        While ist < st2_nro
            If Not pm3_stratigrafia_utilizzata_(ist) Then
                st3_elimina_stratigrafia(ist)
                For i As Integer = 0 To pm2_nro - 1
                    If pm2_ist(i) > ist Then
                        pm2_ist(i) -= 1
                    End If
                Next
            Else
                ist += 1
            End If
        End While
    End Sub

    Friend Function db3_leggi_ctlstratigrafia(ind As Integer, gte As CtlStratigrafia) As Integer
        ' Loads a control into stratigraphy slot ind. Returns 1 for 20 or more layers, 2 for 20 or
        ' more water tables, and 3 when one new soil type per layer would bring the type table to
        ' 20 or more (15 types plus 5 layers is refused). Nothing is written until all checks
        ' pass.
        If gte.StrNumero >= 20 Then
            Return 1
        End If
        If gte.FalNumero >= 20 Then
            Return 2
        End If
        If tt2_nro + gte.StrNumero >= 20 Then
            Return 3
        End If
        st2_nome(ind) = gte.Nome
        st2_strnro(ind) = gte.StrNumero
        Dim z As Double = gte.z0
        ' Every layer gets its own new soil type even if an equal one exists;
        ' db3_elimina_tipiterreno_duplicati can merge such types.
        For i As Integer = 0 To gte.StrNumero - 1
            tt3_aggiungi_terreno(CategoriaTerreno.NonCoesivo)
            tt3_leggi_ctlstrato(tt2_nro - 1, gte.Strato(i))
            st2_strtt(ind, i) = tt2_nro - 1
            ' Layer tops are built downward from z0 by subtracting each height. A z0 of 0 with
            ' heights 2 and 3 gives tops 0 and -2, and a bottom of -5 stored in st2_strz1.
            st2_strz0(ind, i) = z
            st2_strdic(ind, i) = False
            z -= gte.Strato(i).Altezza
        Next
        st2_strz1(ind) = z
        st2_falnro(ind) = gte.FalNumero
        For i As Integer = 0 To gte.FalNumero - 1
            st2_falz0(ind, i) = gte.Falda(i).z0
            st2_falz1(ind, i) = gte.Falda(i).z1
            st2_falgw(ind, i) = gte.Falda(i).Gw
            st2_faluzp(ind, i) = gte.Falda(i).UsaZp
            st2_falzp(ind, i) = gte.Falda(i).zp
            ' Each loaded water table is marked active, and db3_scrivi_ctlstratigrafia exports
            ' only active ones.
            st2_falatt(ind, i) = True
        Next
        st2_cm_slu(ind) = gte.CedimTotSlu
        st2_cm_slei(ind) = gte.CedimTotSleImm
        st2_cm_slel(ind) = gte.CedimTotSleLun
        st2_pfd(ind) = gte.PeriodoFondamentale
        Return 0
    End Function

    Friend Sub db3_scrivi_ctlstratigrafia(ind As Integer, gte As CtlStratigrafia)
        ' The control is cleared first so only stratigraphy ind's data ends up in it.
        gte.StrSvuota()
        gte.Nome = st2_nome(ind)
        For i As Integer = 0 To st2_strnro(ind) - 1
            If i = 0 Then
                gte.z0 = st3_strato_z0_(ind, i)
            End If
            gte.StrAggiungi()
            ' Height is derived from each layer's top and bottom, reversing the accumulation in
            ' db3_leggi_ctlstratigrafia. Strato(i) is the layer just added because exactly one is
            ' added per pass.
            gte.Strato(gte.StrNumero - 1).Altezza = st3_strato_z0_(ind, i) - st3_strato_z1_(ind, i)
            tt3_scrivi_ctlstrato(st2_strtt(ind, i), gte.Strato(i))
        Next
        gte.FalSvuota()
        For i As Integer = 0 To st2_falnro(ind) - 1
            ' Inactive water tables are skipped, so the control's FalNumero can be lower than
            ' st2_falnro.
            If st2_falatt(ind, i) Then
                gte.FalAggiungi()
                gte.Falda(gte.FalNumero - 1).z0 = st2_falz0(ind, i)
                gte.Falda(gte.FalNumero - 1).z1 = st2_falz1(ind, i)
                gte.Falda(gte.FalNumero - 1).Gw = st2_falgw(ind, i)
                gte.Falda(gte.FalNumero - 1).UsaZp = st2_faluzp(ind, i)
                gte.Falda(gte.FalNumero - 1).zp = st2_falzp(ind, i)
            End If
        Next
        gte.CedimTotSlu = st2_cm_slu(ind)
        gte.CedimTotSleImm = st2_cm_slei(ind)
        gte.CedimTotSleLun = st2_cm_slel(ind)
        gte.PeriodoFondamentale = st2_pfd(ind)
    End Sub

    Friend Function db3_dati_intstrati_(ite As Integer, ByRef istr As Integer, ByRef iter As Integer, ByRef isond As IGeoSondaggioVerticale, ByRef lspt As IList(Of IGeoProvaSPT), ByRef lcpt As IList(Of IGeoProvaCPT)) As Boolean
        ' Outputs are reset first, so on the False path istr and iter are -1 and the references
        ' are Nothing.
        isond = Nothing
        lspt = Nothing
        lcpt = Nothing
        istr = -1
        iter = -1
        Dim ctl As CtlStratigrafia
        Dim geo As GeoStrPiana2d
        Dim i, j As Integer
        Dim listaspt As List(Of GeoProvaSPT)
        Dim ctlspt As CtlProvaSpt
        Dim listacpt As List(Of GeoProvaCPT)
        Dim ctlcpt As CtlProvaCpt
        ' Takes the first stratigraphy, in index order, that contains soil type ite, together with
        ' the layer index st3_indice_tipoterreno_ reports for it.
        For i = 0 To g_db.st2_nro - 1
            j = g_db.st3_indice_tipoterreno_(i, ite)
            If j >= 0 Then
                istr = i
                iter = j
                Exit For
            End If
        Next
        If istr < 0 OrElse iter < 0 Then
            Return False
        End If
        ' The stratigraphy passes through a CtlStratigrafia filled by db3_scrivi_ctlstratigrafia,
        ' and GeoStrPiana2d then turns it into the vertical sounding.
        ctl = New CtlStratigrafia()
        g_db.db3_scrivi_ctlstratigrafia(istr, ctl)
        geo = New GeoStrPiana2d()
        geo.CopiaDatiDaCtl(ctl)
        isond = geo.SondaggioVerticale()
        ' Only tests referenced by pm2 entries are included, and when none are used the output
        ' stays Nothing rather than an empty list.
        If g_db.pm3_numero_provespt_utilizzate_() > 0 Then
            listaspt = New List(Of GeoProvaSPT)()
            For i = 0 To g_db.ps2_nro - 1
                If g_db.pm3_provaspt_utilizzata_(i) Then
                    ctlspt = New CtlProvaSpt()
                    g_db.db3_scrivi_ctlprovaspt(i, ctlspt)
                    listaspt.Add(New GeoProvaSPT())
                    listaspt(listaspt.Count - 1).CopiaDatiDaCtl(ctlspt)
                End If
            Next
            ' The List is turned into an array before being returned through the IList reference.
            lspt = listaspt.ToArray()
        End If
        If g_db.pm3_numero_provecpt_utilizzate_() > 0 Then
            listacpt = New List(Of GeoProvaCPT)()
            For i = 0 To g_db.pc2_nro - 1
                If g_db.pm3_provacpt_utilizzata_(i) Then
                    ctlcpt = New CtlProvaCpt()
                    g_db.db3_scrivi_ctlprovacpt(i, ctlcpt)
                    listacpt.Add(New GeoProvaCPT())
                    listacpt(listacpt.Count - 1).CopiaDatiDaCtl(ctlcpt)
                End If
            Next
            lcpt = listacpt.ToArray()
        End If
        Return True
    End Function

    'strati
    Friend Sub db3_assegna_strato(istr As Integer, ind As Integer, iter As Integer)
        ' No range check is done: iter must be a valid soil type index and ind an existing layer
        ' of istr.
        st2_strtt(istr, ind) = iter
    End Sub

    Friend Function db3_aggiungi_strato(istr As Integer) As Integer
        ' Layers per stratigraphy are capped at 20. After the append, each pm2 entry using istr
        ' gets default cards for the new last layer, st2_strnro(istr)-1.
        If st2_strnro(istr) >= 20 Then
            Return 1
        End If
        st3_aggiungi_strato(istr)
        For i As Integer = 0 To pm2_nro - 1
            If pm2_ist(i) = istr Then
                pm3_schedaqb_assegna_predef(i, st2_strnro(istr) - 1)
                pm3_schedaqs_assegna_predef(i, st2_strnro(istr) - 1)
                pm3_schedara_assegna_predef(i, st2_strnro(istr) - 1)
                pm3_schedatr_assegna_predef(i, st2_strnro(istr) - 1)
                pm3_schedaks_assegna_predef(i, st2_strnro(istr) - 1)
            End If
        Next
        Return 0
    End Function

    Friend Function db3_inserisci_strato(istr As Integer, ind As Integer) As Integer
        If st2_strnro(istr) >= 20 Then
            Return 1
        End If
        ' After st3 inserts layer ind, each entry using istr shifts its per-layer card indices up
        ' one, copying from the top down so nothing is overwritten before it is moved. With 5
        ' layers now and ind 1, position 3 goes to 4, 2 to 3 and 1 to 2, while slot 1 keeps its
        ' old value.
        st3_inserisci_strato(istr, ind)
        For i As Integer = 0 To pm2_nro - 1
            If pm2_ist(i) = istr Then
                For j As Integer = st2_strnro(istr) - 2 To ind Step -1
                    pm2_isqb(i, j + 1) = pm2_isqb(i, j)
                    pm2_isqs(i, j + 1) = pm2_isqs(i, j)
                    pm2_isra(i, j + 1) = pm2_isra(i, j)
                    pm2_istr(i, j + 1) = pm2_istr(i, j)
                    pm2_isks(i, j + 1) = pm2_isks(i, j)
                Next
            End If
        Next
        Return 0
    End Function

    Friend Function db3_taglia_strato(istr As Integer, ind As Integer) As Integer
        If st2_strnro(istr) >= 20 Then
            Return 1
        End If
        ' Same shift as db3_inserisci_strato, so positions ind and ind+1 end up with the same card
        ' indices, taken from the layer that was at ind.
        st3_taglia_strato(istr, ind)
        For i As Integer = 0 To pm2_nro - 1
            If pm2_ist(i) = istr Then
                For j As Integer = st2_strnro(istr) - 2 To ind Step -1
                    pm2_isqb(i, j + 1) = pm2_isqb(i, j)
                    pm2_isqs(i, j + 1) = pm2_isqs(i, j)
                    pm2_isra(i, j + 1) = pm2_isra(i, j)
                    pm2_istr(i, j + 1) = pm2_istr(i, j)
                    pm2_isks(i, j + 1) = pm2_isks(i, j)
                Next
            End If
        Next
        Return 0
    End Function

    'prove spt
    Friend Function db3_aggiungi_provaspt() As Integer
        ' SPT tests are capped at 20; 1 means the table is full.
        If ps2_nro >= 20 Then
            Return 1
        End If
        ps3_aggiungi_prova()
        Return 0
    End Function

    Friend Function db3_duplica_provaspt(ind As Integer) As Integer
        If ps2_nro >= 20 Then
            Return 1
        End If
        ' Appends an empty test and copies test ind into it.
        ps3_aggiungi_prova()
        ps3_copia_prova(ind, ps2_nro - 1)
        Return 0
    End Function

    Friend Function db3_inserisci_provaspt(ind As Integer) As Integer
        If ps2_nro >= 20 Then
            Return 1
        End If
        ps3_inserisci_prova(ind)
        ' References at or above ind move up one so each entry keeps pointing at its original
        ' tests.
        For i As Integer = 0 To pm2_nro - 1
            For j As Integer = 0 To pm2_nspt(i) - 1
                If pm2_ispt(i, j) >= ind Then
                    pm2_ispt(i, j) += 1
                End If
            Next
        Next
        Return 0
    End Function

    Friend Sub db3_elimina_provaspt(ppro As Integer)
        ' The While condition re-reads pm2_nspt(i) on every pass, and j stays put after a removal
        ' so the item now in that slot is also examined.
        ps3_elimina_prova(ppro)
        For i As Integer = 0 To pm2_nro - 1
            Dim j As Integer = 0
            While j <> pm2_nspt(i)
                If pm2_ispt(i, j) = ppro Then
                    pm3_elimina_spt(i, j)
                Else
                    j += 1
                End If
            End While
            ' References equal to ppro were removed above, so only higher ones drop: deleting test
            ' 2 turns 4 into 3.
            For k As Integer = 0 To pm2_nspt(i) - 1
                If pm2_ispt(i, k) >= ppro Then
                    pm2_ispt(i, k) -= 1
                End If
            Next
        Next
    End Sub

    Friend Sub db3_svuota_provespt()
        ' References are reset to -1 and counts to 0 before the test table is cleared.
        For i As Integer = 0 To pm2_nro - 1
            For j As Integer = 0 To pm2_nspt(i) - 1
                pm2_ispt(i, j) = -1
            Next
            pm2_nspt(i) = 0
        Next
        ps3_svuota_prove()
    End Sub

    Friend Sub db3_elimina_provespt_inutilizzate()
        ' ipr advances only when the test is kept, as in the other unused-item sweeps.
        Dim ipr As Integer = 0
        While ipr < ps2_nro
            If Not pm3_provaspt_utilizzata_(ipr) Then
                ps3_elimina_prova(ipr)
                For i As Integer = 0 To pm2_nro - 1
                    For j As Integer = 0 To pm2_nspt(i) - 1
                        If pm2_ispt(i, j) > ipr Then
                            pm2_ispt(i, j) -= 1
                        End If
                    Next
                Next
            Else
                ipr += 1
            End If
        End While
    End Sub

    Friend Function db3_leggi_ctlprovaspt(ind As Integer, gte As CtlProvaSpt) As Integer
        ' Loads up to 1999 readings into test ind, and 2000 or more returns 1 with nothing
        ' changed. Convert.ToInt32 rounds a fractional count to the nearest integer with halves to
        ' even, so 12.5 is stored as 12.
        If gte.SptNumero >= 2000 Then
            Return 1
        End If
        ps2_nome(ind) = gte.Nome
        ps2_ptnro(ind) = gte.SptNumero
        For i As Integer = 0 To gte.SptNumero - 1
            ps2_ptz(ind, i) = gte.Dato(i).z
            ps2_ptn(ind, i) = Convert.ToInt32(gte.Dato(i).Nspt)
        Next
        Return 0
    End Function

    Friend Sub db3_scrivi_ctlprovaspt(ind As Integer, gte As CtlProvaSpt)
        ' The control is cleared first, then each stored reading is appended as its depth and its
        ' count converted back to Double.
        gte.SptSvuota()
        gte.Nome = ps2_nome(ind)
        For i As Integer = 0 To ps2_ptnro(ind) - 1
            gte.SptAggiungi(ps2_ptz(ind, i), CDbl(ps2_ptn(ind, i)))
        Next
    End Sub

    'prove cpt
    Friend Function db3_aggiungi_provacpt() As Integer
        ' CPT tests are capped at 20; 1 means the table is full.
        If pc2_nro >= 20 Then
            Return 1
        End If
        pc3_aggiungi_prova()
        Return 0
    End Function

    Friend Function db3_duplica_provacpt(ind As Integer) As Integer
        If pc2_nro >= 20 Then
            Return 1
        End If
        ' Appends an empty test and copies test ind into it.
        pc3_aggiungi_prova()
        pc3_copia_prova(ind, pc2_nro - 1)
        Return 0
    End Function

    Friend Function db3_inserisci_provacpt(ind As Integer) As Integer
        If pc2_nro >= 20 Then
            Return 1
        End If
        ' References at or above ind move up one so entries keep their original CPT tests.
        pc3_inserisci_prova(ind)
        For i As Integer = 0 To pm2_nro - 1
            For j As Integer = 0 To pm2_ncpt(i) - 1
                If pm2_icpt(i, j) >= ind Then
                    pm2_icpt(i, j) += 1
                End If
            Next
        Next
        Return 0
    End Function

    Friend Sub db3_elimina_provacpt(ppro As Integer)
        ' Same removal as for SPT: matching references go through pm3_elimina_cpt with j held in
        ' place, then higher references drop by one.
        pc3_elimina_prova(ppro)
        For i As Integer = 0 To pm2_nro - 1
            Dim j As Integer = 0
            While j <> pm2_ncpt(i)
                If pm2_icpt(i, j) = ppro Then
                    pm3_elimina_cpt(i, j)
                Else
                    j += 1
                End If
            End While
            For k As Integer = 0 To pm2_ncpt(i) - 1
                If pm2_icpt(i, k) >= ppro Then
                    pm2_icpt(i, k) -= 1
                End If
            Next
        Next
    End Sub

    Friend Sub db3_svuota_provecpt()
        ' References are reset to -1 and counts to 0, then the CPT table is cleared.
        For i As Integer = 0 To pm2_nro - 1
            For j As Integer = 0 To pm2_ncpt(i) - 1
                pm2_icpt(i, j) = -1
            Next
            pm2_ncpt(i) = 0
        Next
        pc3_svuota_prove()
    End Sub

End Class
