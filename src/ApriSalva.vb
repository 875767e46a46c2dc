' Writes the whole project held in g_db to one named file through AppSalvaFile, in a single fixed
' pass that reads g_db and changes nothing. The routine opens the save with the file name plus
' g_dp.TitoloProg and g_dp.Release, then passes every field to SalvaValore as a string key, a
' value and zero to three integer indices, and finally calls TerminaSalvataggio; these three
' stages must run in that order. Each variable-length table is written as its count first and then
' its rows, and the loop bounds come from counts held in g_db, so every count must fit the
' allocated size of the arrays it bounds. Colour fields are turned into packed ARGB integers
' before they are written.
Imports OmniaIS

Partial Module ApriSalva

#Region "Salvataggio"

    ''' <summary>
    ''' Takes the destination path and does not check it or any count. An empty path or a count
    ''' larger than its array's upper bound therefore shows up as an exception, either from
    ''' AppSalvaFile or from the array read. No Try/Finally wraps the body, so such an exception
    ''' leaves the routine before TerminaSalvataggio runs, and it reaches the caller. Reads always
    ''' happen at the moment of each call, so the file holds g_db as it stands while the method
    ''' runs.
    ''' </summary>
    Friend Sub file_salva(nomefile As String)

        '*************************************************
        ' Inizio salvataggio file
        '*************************************************
        AppSalvaFile.IniziaSalvataggio(nomefile, g_dp.TitoloProg, g_dp.Release)


        '*************************************************
        ' Generale
        '*************************************************
        AppSalvaFile.SalvaValore("gr2_desc", g_db.gr2_desc)
        ' The general block holds only scalars, so each key is written once with no index. These
        ' values follow gr2_desc directly and are written before any table count.
        AppSalvaFile.SalvaValore("gr2_orda", g_db.gr2_orda)
        ' Each SalvaValore call here passes just a key and a value; the overload used depends on
        ' the declared type of the g_db field, which this routine never converts.
        AppSalvaFile.SalvaValore("gr2_dwm_idmg", g_db.gr2_dwm_idmg)
        AppSalvaFile.SalvaValore("gr2_dwm_nnvi", g_db.gr2_dwm_nnvi)
        AppSalvaFile.SalvaValore("gr2_dw_imps", g_db.gr2_dw_imps)
        AppSalvaFile.SalvaValore("gr2_dw_impc", g_db.gr2_dw_impc)
        AppSalvaFile.SalvaValore("gr2_dw_imst", g_db.gr2_dw_imst)


        '*********************************
        ' Palificate tabella 1 (dimensioni)
        '*********************************
        AppSalvaFile.SalvaValore("pm2_nro", g_db.pm2_nro)
        ' Runs one pass per pm2 row, with i1 from 0 to pm2_nro - 1. A count of 0, or any negative
        ' value, runs zero iterations, so only the pm2_nro key is written. Every per-row value
        ' carries i1 as its first index, which lets one key name such as pm2_xpm appear once per
        ' row without collisions. Example: pm2_nro = 3 writes rows 0, 1 and 2, and each row starts
        ' with the eight single-index keys below.
        For i1 As Integer = 0 To g_db.pm2_nro - 1

            ' Per-row scalars of row i1. Each array must have at least pm2_nro entries. If one is
            ' shorter, the read throws at that statement, and the keys already written for the row
            ' stay passed to AppSalvaFile.
            AppSalvaFile.SalvaValore("pm2_xpm", g_db.pm2_xpm(i1), i1)
            AppSalvaFile.SalvaValore("pm2_ypm", g_db.pm2_ypm(i1), i1)
            AppSalvaFile.SalvaValore("pm2_tpa", g_db.pm2_tpa(i1), i1)
            AppSalvaFile.SalvaValore("pm2_ipa", g_db.pm2_ipa(i1), i1)
            AppSalvaFile.SalvaValore("pm2_beta", g_db.pm2_beta(i1), i1)
            AppSalvaFile.SalvaValore("pm2_teta", g_db.pm2_teta(i1), i1)
            AppSalvaFile.SalvaValore("pm2_vtpa", g_db.pm2_vtpa(i1), i1)
            ' pm2_ist is written before the loop it controls. Its value is used as an index into
            ' st2_strnro, and that entry's layer count becomes the bound of the inner loop.
            AppSalvaFile.SalvaValore("pm2_ist", g_db.pm2_ist(i1), i1)
            ' The inner bound is not saved next to these values. It comes from st2_strnro, which
            ' is written much later in the stratigraphy section. Example: pm2_ist(0) = 2 and
            ' st2_strnro(2) = 4 make i2 run 0..3, writing five keys per step, so 20 calls for row
            ' 0. pm2_ist(i1) must be a valid index into st2_strnro, and the five pm2_is* arrays
            ' need a second dimension at least that large.
            For i2 As Integer = 0 To g_db.st2_strnro(g_db.pm2_ist(i1)) - 1
                ' Both indices go with each value, row i1 and layer i2, so entries of different
                ' rows stay distinct under the same key name.
                AppSalvaFile.SalvaValore("pm2_isqb", g_db.pm2_isqb(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("pm2_isqs", g_db.pm2_isqs(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("pm2_isra", g_db.pm2_isra(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("pm2_istr", g_db.pm2_istr(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("pm2_isks", g_db.pm2_isks(i1, i2), i1, i2)
            Next
            ' Count of pm2_ispt entries for this row, written ahead of the entries it bounds.
            ' pm2_nspt(i1) = 0 writes the count and no pm2_ispt values.
            AppSalvaFile.SalvaValore("pm2_nspt", g_db.pm2_nspt(i1), i1)
            ' The bound is the per-row count, so rows of one table can carry lists of different
            ' lengths. Example: counts 2 and 0 for rows 0 and 1 give pm2_ispt at (0,0) and (0,1)
            ' only.
            For i2 As Integer = 0 To g_db.pm2_nspt(i1) - 1
                AppSalvaFile.SalvaValore("pm2_ispt", g_db.pm2_ispt(i1, i2), i1, i2)
            Next
            ' pm2_ncpt follows the same count-then-values layout as pm2_nspt, with an independent
            ' length per row.
            AppSalvaFile.SalvaValore("pm2_ncpt", g_db.pm2_ncpt(i1), i1)
            For i2 As Integer = 0 To g_db.pm2_ncpt(i1) - 1
                AppSalvaFile.SalvaValore("pm2_icpt", g_db.pm2_icpt(i1, i2), i1, i2)
            Next
            ' Name, node and offsets close each row. They come after the two variable-length
            ' lists, so where they sit in the sequence of keys depends on the counts written just
            ' above.
            AppSalvaFile.SalvaValore("pm2_nome", g_db.pm2_nome(i1), i1)
            AppSalvaFile.SalvaValore("pm2_nodo3d", g_db.pm2_nodo3d(i1), i1)
            AppSalvaFile.SalvaValore("pm2_ig_dx", g_db.pm2_ig_dx(i1), i1)
            AppSalvaFile.SalvaValore("pm2_ig_dy", g_db.pm2_ig_dy(i1), i1)


        Next

        '********************************
        ' Palificate tabella 2  (caratteristiche)
        '********************************
        AppSalvaFile.SalvaValore("tc2_nro", g_db.tc2_nro)
        ' One pass per tc2 row, i1 from 0 to tc2_nro - 1. As with pm2, a count of zero or less
        ' skips the loop and leaves only tc2_nro in the file.
        For i1 As Integer = 0 To g_db.tc2_nro - 1
            AppSalvaFile.SalvaValore("tc2_desc", g_db.tc2_desc(i1), i1)
            AppSalvaFile.SalvaValore("tc2_lun", g_db.tc2_lun(i1), i1)
            AppSalvaFile.SalvaValore("tc2_db0", g_db.tc2_db0(i1), i1)
            AppSalvaFile.SalvaValore("tc2_db1", g_db.tc2_db1(i1), i1)
            ' Flat per-row values, each indexed by i1 alone. The arrays must hold at least tc2_nro
            ' entries.
            AppSalvaFile.SalvaValore("tc2_tip", g_db.tc2_tip(i1), i1)
            AppSalvaFile.SalvaValore("tc2_cls", g_db.tc2_cls(i1), i1)
            AppSalvaFile.SalvaValore("tc2_bar", g_db.tc2_bar(i1), i1)
            ' tc2_al_nc is saved here and also decides, a few lines below, how many tc2_al_nf, fi,
            ' z0 and z1 rows are written for this entry.
            AppSalvaFile.SalvaValore("tc2_al_nc", g_db.tc2_al_nc(i1), i1)
            AppSalvaFile.SalvaValore("tc2_al_cf", g_db.tc2_al_cf(i1), i1)
            AppSalvaFile.SalvaValore("tc2_al_frt", g_db.tc2_al_frt(i1), i1)
            AppSalvaFile.SalvaValore("tc2_al_frnd", g_db.tc2_al_frnd(i1), i1)
            AppSalvaFile.SalvaValore("tc2_al_frcm", g_db.tc2_al_frcm(i1), i1)
            ' A count of zero or less still writes one row at index 0, so every tc2 entry always
            ' has at least one set of the four tc2_al values. Example: tc2_al_nc = 0 writes only
            ' row 0, while tc2_al_nc = 3 goes through the Else branch and writes rows 0, 1 and 2.
            ' For any count below 1 the file therefore holds one row although the saved count is
            ' smaller.
            If g_db.tc2_al_nc(i1) <= 0 Then
                ' Index 0 is passed explicitly, so the arrays need a second dimension of at least
                ' 1 even for entries whose count is 0.
                AppSalvaFile.SalvaValore("tc2_al_nf", g_db.tc2_al_nf(i1, 0), i1, 0)
                AppSalvaFile.SalvaValore("tc2_al_fi", g_db.tc2_al_fi(i1, 0), i1, 0)
                AppSalvaFile.SalvaValore("tc2_al_z0", g_db.tc2_al_z0(i1, 0), i1, 0)
                AppSalvaFile.SalvaValore("tc2_al_z1", g_db.tc2_al_z1(i1, 0), i1, 0)
            Else
                ' A positive count writes exactly tc2_al_nc rows, and the four arrays need a
                ' second dimension at least that large.
                For i2 As Integer = 0 To g_db.tc2_al_nc(i1) - 1
                    AppSalvaFile.SalvaValore("tc2_al_nf", g_db.tc2_al_nf(i1, i2), i1, i2)
                    AppSalvaFile.SalvaValore("tc2_al_fi", g_db.tc2_al_fi(i1, i2), i1, i2)
                    AppSalvaFile.SalvaValore("tc2_al_z0", g_db.tc2_al_z0(i1, i2), i1, i2)
                    AppSalvaFile.SalvaValore("tc2_al_z1", g_db.tc2_al_z1(i1, i2), i1, i2)
                Next
            End If
            ' The tc2_at group repeats the scheme: the count tc2_at_nc first, then three scalars,
            ' then the rows chosen by the branch below.
            AppSalvaFile.SalvaValore("tc2_at_nc", g_db.tc2_at_nc(i1), i1)
            AppSalvaFile.SalvaValore("tc2_at_ts", g_db.tc2_at_ts(i1), i1)
            AppSalvaFile.SalvaValore("tc2_at_lpnd", g_db.tc2_at_lpnd(i1), i1)
            AppSalvaFile.SalvaValore("tc2_at_lpcm", g_db.tc2_at_lpcm(i1), i1)
            ' Mirrors the tc2_al branch. A non-positive tc2_at_nc writes a single row at index 0,
            ' and a positive count writes that many rows. Example: tc2_at_nc = 2 writes tc2_at_ps,
            ' fi, z0 and z1 at (i1,0) and (i1,1), eight calls. tc2_at_nc = -1 writes four calls at
            ' (i1,0).
            If g_db.tc2_at_nc(i1) <= 0 Then
                AppSalvaFile.SalvaValore("tc2_at_ps", g_db.tc2_at_ps(i1, 0), i1, 0)
                AppSalvaFile.SalvaValore("tc2_at_fi", g_db.tc2_at_fi(i1, 0), i1, 0)
                AppSalvaFile.SalvaValore("tc2_at_z0", g_db.tc2_at_z0(i1, 0), i1, 0)
                AppSalvaFile.SalvaValore("tc2_at_z1", g_db.tc2_at_z1(i1, 0), i1, 0)
            Else
                For i2 As Integer = 0 To g_db.tc2_at_nc(i1) - 1
                    AppSalvaFile.SalvaValore("tc2_at_ps", g_db.tc2_at_ps(i1, i2), i1, i2)
                    AppSalvaFile.SalvaValore("tc2_at_fi", g_db.tc2_at_fi(i1, i2), i1, i2)
                    AppSalvaFile.SalvaValore("tc2_at_z0", g_db.tc2_at_z0(i1, i2), i1, i2)
                    AppSalvaFile.SalvaValore("tc2_at_z1", g_db.tc2_at_z1(i1, i2), i1, i2)
                Next
            End If
        Next

        '*********************************
        ' Palificate tabella 3  (materiali)
        '*********************************
        AppSalvaFile.SalvaValore("tm2_nro", g_db.tm2_nro)
        ' One pass per tm2 row, i1 from 0 to tm2_nro - 1. Each row writes eleven flat values, then
        ' a variable-length pair list, then tm2_tinr.
        For i1 As Integer = 0 To g_db.tm2_nro - 1
            AppSalvaFile.SalvaValore("tm2_desc", g_db.tm2_desc(i1), i1)
            AppSalvaFile.SalvaValore("tm2_lun", g_db.tm2_lun(i1), i1)
            AppSalvaFile.SalvaValore("tm2_lta", g_db.tm2_lta(i1), i1)
            AppSalvaFile.SalvaValore("tm2_din", g_db.tm2_din(i1), i1)
            AppSalvaFile.SalvaValore("tm2_des", g_db.tm2_des(i1), i1)
            AppSalvaFile.SalvaValore("tm2_dpr", g_db.tm2_dpr(i1), i1)
            AppSalvaFile.SalvaValore("tm2_acc", g_db.tm2_acc(i1), i1)
            AppSalvaFile.SalvaValore("tm2_cls", g_db.tm2_cls(i1), i1)
            AppSalvaFile.SalvaValore("tm2_taf", g_db.tm2_taf(i1), i1)
            AppSalvaFile.SalvaValore("tm2_prmi", g_db.tm2_prmi(i1), i1)
            AppSalvaFile.SalvaValore("tm2_prme", g_db.tm2_prme(i1), i1)
            ' tm2_ntri comes before its pairs. Each pair stores tm2_trih and tm2_trit at (i1, i2).
            ' Example: tm2_ntri(1) = 3 writes six values for row 1, and a count of 0 writes none.
            AppSalvaFile.SalvaValore("tm2_ntri", g_db.tm2_ntri(i1), i1)
            For i2 As Integer = 0 To g_db.tm2_ntri(i1) - 1
                AppSalvaFile.SalvaValore("tm2_trih", g_db.tm2_trih(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tm2_trit", g_db.tm2_trit(i1, i2), i1, i2)
            Next
            ' Written after the pair list, so it closes the tm2 row whatever the list length.
            AppSalvaFile.SalvaValore("tm2_tinr", g_db.tm2_tinr(i1), i1)
        Next

        '********************************
        ' Palificate tabella 4  (tipi vincolo )
        '********************************
        AppSalvaFile.SalvaValore("tv2_nro", g_db.tv2_nro)
        ' One pass per tv2 row. tv2_connro(i1) bounds an inner list of nine values per entry,
        ' written at (i1, i2).
        For i1 As Integer = 0 To g_db.tv2_nro - 1
            AppSalvaFile.SalvaValore("tv2_desc", g_db.tv2_desc(i1), i1)
            AppSalvaFile.SalvaValore("tv2_lta", g_db.tv2_lta(i1), i1)
            AppSalvaFile.SalvaValore("tv2_pth", g_db.tv2_pth(i1), i1)
            AppSalvaFile.SalvaValore("tv2_ptl", g_db.tv2_ptl(i1), i1)
            AppSalvaFile.SalvaValore("tv2_pts", g_db.tv2_pts(i1), i1)
            AppSalvaFile.SalvaValore("tv2_connro", g_db.tv2_connro(i1), i1)
            ' Nine keys per inner entry, so tv2_connro(i1) = 2 produces 18 calls. A zero count
            ' writes none of them, and only tv2_rcs and tv2_cls follow the count.
            For i2 As Integer = 0 To g_db.tv2_connro(i1) - 1
                AppSalvaFile.SalvaValore("tv2_conh", g_db.tv2_conh(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tv2_condi", g_db.tv2_condi(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tv2_conde", g_db.tv2_conde(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tv2_conds", g_db.tv2_conds(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tv2_conps", g_db.tv2_conps(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tv2_conssi", g_db.tv2_conssi(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tv2_consse", g_db.tv2_consse(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tv2_conacc", g_db.tv2_conacc(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tv2_conacs", g_db.tv2_conacs(i1, i2), i1, i2)
            Next
            ' Scalar tail of the tv2 row, written after the inner list.
            AppSalvaFile.SalvaValore("tv2_rcs", g_db.tv2_rcs(i1), i1)
            AppSalvaFile.SalvaValore("tv2_cls", g_db.tv2_cls(i1), i1)
        Next

        '********************************
        ' Gruppi tabella 1  (dimensioni)
        '********************************
        AppSalvaFile.SalvaValore("tg2_nro", g_db.tg2_nro)
        ' One pass per tg2 row. tg2_connro(i1) bounds two separate inner loops for the same row.
        For i1 As Integer = 0 To g_db.tg2_nro - 1
            AppSalvaFile.SalvaValore("tg2_desc", g_db.tg2_desc(i1), i1)
            AppSalvaFile.SalvaValore("tg2_connro", g_db.tg2_connro(i1), i1)
            ' The first pass over tg2_connro writes three values per inner entry.
            For i2 As Integer = 0 To g_db.tg2_connro(i1) - 1
                AppSalvaFile.SalvaValore("tg2_conh", g_db.tg2_conh(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_cons0", g_db.tg2_cons0(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_cons1", g_db.tg2_cons1(i1, i2), i1, i2)
            Next
            ' tg2_tip sits between the two passes. For each row the sequence of keys is therefore
            ' every conh/cons0/cons1 entry, then tg2_tip, then the second set. Reordering these
            ' loops changes the order of keys in the file.
            AppSalvaFile.SalvaValore("tg2_tip", g_db.tg2_tip(i1), i1)

            ' The second pass reuses the same count and the same (i1, i2) indices and adds fifteen
            ' keys per inner entry. Example: tg2_connro(0) = 2 gives 2 × 3 + 1 + 2 × 15 = 37 calls
            ' for row 0 after tg2_desc and the count. The fifteen arrays need a second dimension
            ' of at least tg2_connro(i1).
            For i2 As Integer = 0 To g_db.tg2_connro(i1) - 1
                AppSalvaFile.SalvaValore("tg2_conms", g_db.tg2_conms(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_cls", g_db.tg2_cls(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_bar", g_db.tg2_bar(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_acc", g_db.tg2_acc(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_al_frt", g_db.tg2_al_frt(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_al_frnd", g_db.tg2_al_frnd(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_al_frcm", g_db.tg2_al_frcm(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_al_fpnd", g_db.tg2_al_fpnd(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_al_fpcm", g_db.tg2_al_fpcm(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_al_cf", g_db.tg2_al_cf(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_at_ts", g_db.tg2_at_ts(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_at_lpnd", g_db.tg2_at_lpnd(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_at_lpcm", g_db.tg2_at_lpcm(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_at_ps", g_db.tg2_at_ps(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tg2_at_fi", g_db.tg2_at_fi(i1, i2), i1, i2)
            Next

        Next

        '********************************
        ' Sezioni caratteristiche
        '********************************
        AppSalvaFile.SalvaValore("se2_nro", g_db.se2_nro)
        ' Section rows have three nested levels: row i1, contour i2 bounded by se2_ncon(i1), and
        ' vertex i3 bounded by se2_nver(i1, i2).
        For i1 As Integer = 0 To g_db.se2_nro - 1
            AppSalvaFile.SalvaValore("se2_tipo", g_db.se2_tipo(i1), i1)
            AppSalvaFile.SalvaValore("se2_desc", g_db.se2_desc(i1), i1)
            AppSalvaFile.SalvaValore("se2_ncon", g_db.se2_ncon(i1), i1)
            ' The bound is read for each row, so sections may differ in how many contours they
            ' have. se2_ncon(i1) = 0 skips both nested loops.
            For i2 As Integer = 0 To g_db.se2_ncon(i1) - 1
                AppSalvaFile.SalvaValore("se2_tcon", g_db.se2_tcon(i1, i2), i1, i2)
                ' Each contour's own vertex count is written before its vertices, so two contours
                ' of one section may carry different numbers of vertices.
                AppSalvaFile.SalvaValore("se2_nver", g_db.se2_nver(i1, i2), i1, i2)
                ' Vertex values carry all three indices. Example: se2_ncon(0) = 2 with
                ' se2_nver(0,0) = 4 and se2_nver(0,1) = 3 writes 7 vertices, that is 21 vertex
                ' values, plus two se2_tcon and two se2_nver values.
                For i3 As Integer = 0 To g_db.se2_nver(i1, i2) - 1
                    AppSalvaFile.SalvaValore("se2_zver", g_db.se2_zver(i1, i2, i3), i1, i2, i3)
                    AppSalvaFile.SalvaValore("se2_yver", g_db.se2_yver(i1, i2, i3), i1, i2, i3)
                    AppSalvaFile.SalvaValore("se2_rver", g_db.se2_rver(i1, i2, i3), i1, i2, i3)
                Next
            Next

            ' Two scalars of the section, written only after every contour and vertex.
            AppSalvaFile.SalvaValore("se2_bwz", g_db.se2_bwz(i1), i1)
            AppSalvaFile.SalvaValore("se2_bwy", g_db.se2_bwy(i1), i1)
            ' se2_nrofer(i1) bounds a second, independent list of three values per entry at (i1,
            ' i2). A count of 0 leaves these keys out for the section.
            AppSalvaFile.SalvaValore("se2_nrofer", g_db.se2_nrofer(i1), i1)
            For i2 As Integer = 0 To g_db.se2_nrofer(i1) - 1
                AppSalvaFile.SalvaValore("se2_Zfer", g_db.se2_Zfer(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("se2_Yfer", g_db.se2_Yfer(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("se2_Dfer", g_db.se2_Dfer(i1, i2), i1, i2)
            Next

        Next

        '*********************************
        ' Effetti super-ottagono
        '*********************************
        AppSalvaFile.SalvaValore("eo2_desc", g_db.eo2_desc)
        ' The eo2 block is not a table of rows. Its scalars are written once, with no index.
        AppSalvaFile.SalvaValore("eo2_zppo", g_db.eo2_zppo)
        AppSalvaFile.SalvaValore("eo2_hstr", g_db.eo2_hstr)
        AppSalvaFile.SalvaValore("eo2_hmag", g_db.eo2_hmag)
        AppSalvaFile.SalvaValore("eo2_fmag", g_db.eo2_fmag)
        ' eo2_nver bounds a one-dimensional vertex list whose entries take the single index i0.
        AppSalvaFile.SalvaValore("eo2_nver", g_db.eo2_nver)
        For i0 As Integer = 0 To g_db.eo2_nver - 1
            AppSalvaFile.SalvaValore("eo2_xver", g_db.eo2_xver(i0), i0)
            AppSalvaFile.SalvaValore("eo2_yver", g_db.eo2_yver(i0), i0)
        Next
        ' eo2_npas bounds the list below and is used again as the bound of the cc2_pseo loop in
        ' the combination section. Its value therefore also controls how many cc2_pseo entries
        ' each combination writes.
        AppSalvaFile.SalvaValore("eo2_npas", g_db.eo2_npas)
        ' Seven values per entry, each with index i1 alone.
        For i1 As Integer = 0 To g_db.eo2_npas - 1
            AppSalvaFile.SalvaValore("eo2_xpas", g_db.eo2_xpas(i1), i1)
            AppSalvaFile.SalvaValore("eo2_ypas", g_db.eo2_ypas(i1), i1)
            AppSalvaFile.SalvaValore("eo2_zpas", g_db.eo2_zpas(i1), i1)
            AppSalvaFile.SalvaValore("eo2_spas", g_db.eo2_spas(i1), i1)
            AppSalvaFile.SalvaValore("eo2_rpas", g_db.eo2_rpas(i1), i1)
            AppSalvaFile.SalvaValore("eo2_dpas", g_db.eo2_dpas(i1), i1)
            AppSalvaFile.SalvaValore("eo2_3pas", g_db.eo2_3pas(i1), i1)
        Next

        '*********************************
        ' Combinazione combinazione
        '*********************************
        AppSalvaFile.SalvaValore("cc2_orso", g_db.cc2_orso)
        ' cc2_orso is a single scalar written before the combination count.
        AppSalvaFile.SalvaValore("cc2_nro", g_db.cc2_nro)
        ' One pass per combination, i1 from 0 to cc2_nro - 1.
        For i1 As Integer = 0 To g_db.cc2_nro - 1
            AppSalvaFile.SalvaValore("cc2_nome", g_db.cc2_nome(i1), i1)
            AppSalvaFile.SalvaValore("cc2_desc", g_db.cc2_desc(i1), i1)
            AppSalvaFile.SalvaValore("cc2_tipo", g_db.cc2_tipo(i1), i1)
            AppSalvaFile.SalvaValore("cc2_sism", g_db.cc2_sism(i1), i1)
            ' cc2_nses(i1) bounds the second index of the two three-dimensional arrays below.
            AppSalvaFile.SalvaValore("cc2_nses", g_db.cc2_nses(i1), i1)

            ' For every i2, the third index first runs over all pm2 rows and then over all eo2
            ' entries, using the global counts pm2_nro and eo2_npas written earlier. Example:
            ' cc2_nses(0) = 2, pm2_nro = 3 and eo2_npas = 4 write 2 × (3 + 4) = 14 values for
            ' combination 0. Adding or removing pm2 rows changes how many cc2_pspm values every
            ' combination writes, so the third dimension of both arrays must follow those counts.
            For i2 As Integer = 0 To g_db.cc2_nses(i1) - 1
                For i3 As Integer = 0 To g_db.pm2_nro - 1
                    AppSalvaFile.SalvaValore("cc2_pspm", g_db.cc2_pspm(i1, i2, i3), i1, i2, i3)
                Next
                For i3 As Integer = 0 To g_db.eo2_npas - 1
                    AppSalvaFile.SalvaValore("cc2_pseo", g_db.cc2_pseo(i1, i2, i3), i1, i2, i3)
                Next
            Next
        Next

        '********************************
        ' Sollecitazioni
        '********************************
        AppSalvaFile.SalvaValore("ss2_nro", g_db.ss2_nro)
        ' Six scalar components per entry, all indexed by i1. A non-positive ss2_nro writes only
        ' the count.
        For i1 As Integer = 0 To g_db.ss2_nro - 1
            AppSalvaFile.SalvaValore("ss2_Nx", g_db.ss2_Nx(i1), i1)
            AppSalvaFile.SalvaValore("ss2_Ny", g_db.ss2_Ny(i1), i1)
            AppSalvaFile.SalvaValore("ss2_Nz", g_db.ss2_Nz(i1), i1)
            AppSalvaFile.SalvaValore("ss2_Mx", g_db.ss2_Mx(i1), i1)
            AppSalvaFile.SalvaValore("ss2_My", g_db.ss2_My(i1), i1)
            AppSalvaFile.SalvaValore("ss2_Mz", g_db.ss2_Mz(i1), i1)
        Next

        '*****************************************************
        ' Tabella terreni 2
        '*****************************************************
        AppSalvaFile.SalvaValore("tt2_nro", g_db.tt2_nro)
        ' One pass per tt2 row. Each row holds three independent variable-length lists plus
        ' scalars before and after them.
        For i1 As Integer = 0 To g_db.tt2_nro - 1
            AppSalvaFile.SalvaValore("tt2_nome", g_db.tt2_nome(i1), i1)
            AppSalvaFile.SalvaValore("tt2_desc", g_db.tt2_desc(i1), i1)
            AppSalvaFile.SalvaValore("tt2_ucol", g_db.tt2_ucol(i1), i1)
            ' tt2_col holds a System.Drawing.Color. ToArgb packs alpha, red, green and blue into
            ' one Int32, and that integer is what gets written. Turning it back into a colour goes
            ' through Color.FromArgb.
            AppSalvaFile.SalvaValore("tt2_col", g_db.tt2_col(i1).ToArgb(), i1)
            AppSalvaFile.SalvaValore("tt2_tip", g_db.tt2_tip(i1), i1)
            AppSalvaFile.SalvaValore("tt2_tecl", g_db.tt2_tecl(i1), i1)
            AppSalvaFile.SalvaValore("tt2_rore", g_db.tt2_rore(i1), i1)
            AppSalvaFile.SalvaValore("tt2_roco", g_db.tt2_roco(i1), i1)
            ' tt2_nvcfi bounds triples of tt2_dscfi, tt2_c and tt2_fi at (i1, i2).
            AppSalvaFile.SalvaValore("tt2_nvcfi", g_db.tt2_nvcfi(i1), i1)
            For i2 As Integer = 0 To g_db.tt2_nvcfi(i1) - 1
                AppSalvaFile.SalvaValore("tt2_dscfi", g_db.tt2_dscfi(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tt2_c", g_db.tt2_c(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tt2_fi", g_db.tt2_fi(i1, i2), i1, i2)
            Next
            ' tt2_nvsu here and tt2_nvqum below follow the same count-then-values layout, each
            ' with its own count. The three lists of one row may therefore have different lengths,
            ' for example 3, 0 and 1 entries.
            AppSalvaFile.SalvaValore("tt2_nvsu", g_db.tt2_nvsu(i1), i1)
            For i2 As Integer = 0 To g_db.tt2_nvsu(i1) - 1
                AppSalvaFile.SalvaValore("tt2_dssu", g_db.tt2_dssu(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tt2_su", g_db.tt2_su(i1, i2), i1, i2)
            Next
            AppSalvaFile.SalvaValore("tt2_nvqum", g_db.tt2_nvqum(i1), i1)
            For i2 As Integer = 0 To g_db.tt2_nvqum(i1) - 1
                AppSalvaFile.SalvaValore("tt2_dsqum", g_db.tt2_dsqum(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("tt2_qum", g_db.tt2_qum(i1, i2), i1, i2)
            Next
            ' The remaining soil scalars follow all three lists, so where they sit in the key
            ' sequence depends on the three counts.
            AppSalvaFile.SalvaValore("tt2_gd", g_db.tt2_gd(i1), i1)
            AppSalvaFile.SalvaValore("tt2_gt", g_db.tt2_gt(i1), i1)
            AppSalvaFile.SalvaValore("tt2_mode1", g_db.tt2_mode1(i1), i1)
            AppSalvaFile.SalvaValore("tt2_modg1", g_db.tt2_modg1(i1), i1)
            AppSalvaFile.SalvaValore("tt2_liqu", g_db.tt2_liqu(i1), i1)
            AppSalvaFile.SalvaValore("tt2_vs", g_db.tt2_vs(i1), i1)
        Next

        '*********************************
        ' Stratigrafie 2
        '*********************************
        AppSalvaFile.SalvaValore("st2_nro", g_db.st2_nro)
        ' Stratigraphy rows. The st2_strnro(i1) written here is the same layer count used earlier
        ' to bound the pm2_is* loops, so a change in how layers are counted affects both sections.
        For i1 As Integer = 0 To g_db.st2_nro - 1
            AppSalvaFile.SalvaValore("st2_nome", g_db.st2_nome(i1), i1)
            AppSalvaFile.SalvaValore("st2_strnro", g_db.st2_strnro(i1), i1)
            ' Three values per layer at (i1, i2).
            For i2 As Integer = 0 To g_db.st2_strnro(i1) - 1
                AppSalvaFile.SalvaValore("st2_strtt", g_db.st2_strtt(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("st2_strz0", g_db.st2_strz0(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("st2_strdic", g_db.st2_strdic(i1, i2), i1, i2)
            Next
            ' st2_strz1 is one value per row, written after the layer list, not one per layer.
            AppSalvaFile.SalvaValore("st2_strz1", g_db.st2_strz1(i1), i1)
            ' st2_falnro bounds a second, independent list of six values per entry. Example:
            ' st2_falnro(0) = 1 writes st2_falz0 through st2_falzp once, at (0, 0).
            AppSalvaFile.SalvaValore("st2_falnro", g_db.st2_falnro(i1), i1)
            For i2 As Integer = 0 To g_db.st2_falnro(i1) - 1
                AppSalvaFile.SalvaValore("st2_falz0", g_db.st2_falz0(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("st2_falz1", g_db.st2_falz1(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("st2_falgw", g_db.st2_falgw(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("st2_falatt", g_db.st2_falatt(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("st2_faluzp", g_db.st2_faluzp(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("st2_falzp", g_db.st2_falzp(i1, i2), i1, i2)
            Next
            ' Scalars closing each stratigraphy row.
            AppSalvaFile.SalvaValore("st2_cm_slu", g_db.st2_cm_slu(i1), i1)
            AppSalvaFile.SalvaValore("st2_cm_slei", g_db.st2_cm_slei(i1), i1)
            AppSalvaFile.SalvaValore("st2_cm_slel", g_db.st2_cm_slel(i1), i1)
            AppSalvaFile.SalvaValore("st2_pfd", g_db.st2_pfd(i1), i1)
        Next

        '******************************************
        ' Piano sondaggi penetrometrici 2
        '******************************************
        AppSalvaFile.SalvaValore("ps2_nro", g_db.ps2_nro)
        ' ps2 rows: a name, then ps2_ptnro(i1) pairs of ps2_ptz and ps2_ptn at (i1, i2). Example:
        ' ps2_ptnro(0) = 5 writes ten point values for row 0.
        For i1 As Integer = 0 To g_db.ps2_nro - 1
            AppSalvaFile.SalvaValore("ps2_nome", g_db.ps2_nome(i1), i1)
            AppSalvaFile.SalvaValore("ps2_ptnro", g_db.ps2_ptnro(i1), i1)
            For i2 As Integer = 0 To g_db.ps2_ptnro(i1) - 1
                AppSalvaFile.SalvaValore("ps2_ptz", g_db.ps2_ptz(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("ps2_ptn", g_db.ps2_ptn(i1, i2), i1, i2)
            Next
        Next

        '******************************************
        ' Piano sondaggi con piezocono  2
        '******************************************
        AppSalvaFile.SalvaValore("pc2_nro", g_db.pc2_nro)
        ' pc2 rows follow the ps2 layout but store three values per point: pc2_ptz, pc2_ptqc and
        ' pc2_ptfs.
        For i1 As Integer = 0 To g_db.pc2_nro - 1
            AppSalvaFile.SalvaValore("pc2_nome", g_db.pc2_nome(i1), i1)
            AppSalvaFile.SalvaValore("pc2_ptnro", g_db.pc2_ptnro(i1), i1)
            For i2 As Integer = 0 To g_db.pc2_ptnro(i1) - 1
                AppSalvaFile.SalvaValore("pc2_ptz", g_db.pc2_ptz(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("pc2_ptqc", g_db.pc2_ptqc(i1, i2), i1, i2)
                AppSalvaFile.SalvaValore("pc2_ptfs", g_db.pc2_ptfs(i1, i2), i1, i2)
            Next
        Next

        '******************************************
        ' Metodo di calcolo q-stato limite-pali portata
        '******************************************
        AppSalvaFile.SalvaValore("qb2_nro", g_db.qb2_nro)
        ' qb2 rows have no inner counts: every field is one value per row, indexed by i1 only.
        ' Each row writes 54 keys, so qb2_nro = 2 gives 108 calls after the count.
        For i1 As Integer = 0 To g_db.qb2_nro - 1

            AppSalvaFile.SalvaValore("qb2_desc", g_db.qb2_desc(i1), i1)
            ' The fields are grouped by a shared infix (asseg, vesic, prspt, prcpt and so on).
            ' Every group begins with its _at and _co keys, followed by that group's own
            ' parameters, if it has any.
            AppSalvaFile.SalvaValore("qb2_asseg_at", g_db.qb2_asseg_at(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asseg_co", g_db.qb2_asseg_co(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asseg_pll", g_db.qb2_asseg_pll(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asseg_sdi", g_db.qb2_asseg_sdi(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asseg_sdt", g_db.qb2_asseg_sdt(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asseg_sde", g_db.qb2_asseg_sde(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asseg_sdm", g_db.qb2_asseg_sdm(i1), i1)

            AppSalvaFile.SalvaValore("qb2_vesic_at", g_db.qb2_vesic_at(i1), i1)
            AppSalvaFile.SalvaValore("qb2_vesic_co", g_db.qb2_vesic_co(i1), i1)
            AppSalvaFile.SalvaValore("qb2_vesic_mdp", g_db.qb2_vesic_mdp(i1), i1)
            AppSalvaFile.SalvaValore("qb2_vesic_dp0", g_db.qb2_vesic_dp0(i1), i1)
            AppSalvaFile.SalvaValore("qb2_vesic_dp1", g_db.qb2_vesic_dp1(i1), i1)
            AppSalvaFile.SalvaValore("qb2_vesic_mfp", g_db.qb2_vesic_mfp(i1), i1)
            AppSalvaFile.SalvaValore("qb2_vesic_fp0", g_db.qb2_vesic_fp0(i1), i1)
            AppSalvaFile.SalvaValore("qb2_vesic_fp1", g_db.qb2_vesic_fp1(i1), i1)

            AppSalvaFile.SalvaValore("qb2_prspt_at", g_db.qb2_prspt_at(i1), i1)
            AppSalvaFile.SalvaValore("qb2_prspt_co", g_db.qb2_prspt_co(i1), i1)
            AppSalvaFile.SalvaValore("qb2_prspt_ts", g_db.qb2_prspt_ts(i1), i1)

            AppSalvaFile.SalvaValore("qb2_prcpt_at", g_db.qb2_prcpt_at(i1), i1)
            AppSalvaFile.SalvaValore("qb2_prcpt_co", g_db.qb2_prcpt_co(i1), i1)
            AppSalvaFile.SalvaValore("qb2_prcpt_ts", g_db.qb2_prcpt_ts(i1), i1)
            AppSalvaFile.SalvaValore("qb2_prcpt_nd", g_db.qb2_prcpt_nd(i1), i1)


            ' These two-key groups hold only the _at and _co pair, with no further parameters.
            AppSalvaFile.SalvaValore("qb2_jalan_at", g_db.qb2_jalan_at(i1), i1)
            AppSalvaFile.SalvaValore("qb2_jalan_co", g_db.qb2_jalan_co(i1), i1)


            AppSalvaFile.SalvaValore("qb2_reone_at", g_db.qb2_reone_at(i1), i1)
            AppSalvaFile.SalvaValore("qb2_reone_co", g_db.qb2_reone_co(i1), i1)


            AppSalvaFile.SalvaValore("qb2_berez_at", g_db.qb2_berez_at(i1), i1)
            AppSalvaFile.SalvaValore("qb2_berez_co", g_db.qb2_berez_co(i1), i1)

            ' Groups with more parameters keep the same _at, _co opening. Here five keys, coesi_at
            ' through coesi_urc, all indexed by i1.
            AppSalvaFile.SalvaValore("qb2_coesi_at", g_db.qb2_coesi_at(i1), i1)
            AppSalvaFile.SalvaValore("qb2_coesi_co", g_db.qb2_coesi_co(i1), i1)
            AppSalvaFile.SalvaValore("qb2_coesi_tnc", g_db.qb2_coesi_tnc(i1), i1)
            AppSalvaFile.SalvaValore("qb2_coesi_nc0", g_db.qb2_coesi_nc0(i1), i1)
            AppSalvaFile.SalvaValore("qb2_coesi_urc", g_db.qb2_coesi_urc(i1), i1)

            AppSalvaFile.SalvaValore("qb2_asgit_at", g_db.qb2_asgit_at(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asgit_co", g_db.qb2_asgit_co(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asgit_mqb", g_db.qb2_asgit_mqb(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asgit_nqn", g_db.qb2_asgit_nqn(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asgit_nqcor", g_db.qb2_asgit_nqcor(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asgit_nq0", g_db.qb2_asgit_nq0(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asgit_ncc", g_db.qb2_asgit_ncc(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asgit_nc0", g_db.qb2_asgit_nc0(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asgit_mzc", g_db.qb2_asgit_mzc(i1), i1)
            AppSalvaFile.SalvaValore("qb2_asgit_zc0", g_db.qb2_asgit_zc0(i1), i1)

            AppSalvaFile.SalvaValore("qb2_rocci_at", g_db.qb2_rocci_at(i1), i1)
            AppSalvaFile.SalvaValore("qb2_rocci_co", g_db.qb2_rocci_co(i1), i1)
            AppSalvaFile.SalvaValore("qb2_rocci_mpq", g_db.qb2_rocci_mpq(i1), i1)
            AppSalvaFile.SalvaValore("qb2_rocci_mpq0", g_db.qb2_rocci_mpq0(i1), i1)
            AppSalvaFile.SalvaValore("qb2_rocci_mpq1", g_db.qb2_rocci_mpq1(i1), i1)

            AppSalvaFile.SalvaValore("qb2_avvit_at", g_db.qb2_avvit_at(i1), i1)
            AppSalvaFile.SalvaValore("qb2_avvit_co", g_db.qb2_avvit_co(i1), i1)
            AppSalvaFile.SalvaValore("qb2_avvit_mqb", g_db.qb2_avvit_mqb(i1), i1)
            AppSalvaFile.SalvaValore("qb2_avvit_ncqcm", g_db.qb2_avvit_ncqcm(i1), i1)
            AppSalvaFile.SalvaValore("qb2_avvit_conc0", g_db.qb2_avvit_conc0(i1), i1)

        Next
        '******************************************
        ' Metodo di calcolo q-stato limite-pali superficie
        '******************************************
        AppSalvaFile.SalvaValore("qs2_nro", g_db.qs2_nro)
        ' qs2 rows use the same flat layout as qb2: one value per key per row, grouped by infix,
        ' with _at and _co first in each group.
        For i1 As Integer = 0 To g_db.qs2_nro - 1

            AppSalvaFile.SalvaValore("qs2_desc", g_db.qs2_desc(i1), i1)

            AppSalvaFile.SalvaValore("qs2_asseg_at", g_db.qs2_asseg_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asseg_co", g_db.qs2_asseg_co(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asseg_fsc", g_db.qs2_asseg_fsc(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asseg_fst", g_db.qs2_asseg_fst(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asseg_sdc", g_db.qs2_asseg_sdc(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asseg_sdt", g_db.qs2_asseg_sdt(i1), i1)

            AppSalvaFile.SalvaValore("qs2_gener_at", g_db.qs2_gener_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_co", g_db.qs2_gener_co(i1), i1)
            ' The gener group saves a k block and a d block with matching structure. Each has an
            ' m-prefixed key, a plain key, then six _pi/_pt pairs with the endings (none), cp, co,
            ' a, l and sa. qs2_gener_dp follows the d block.
            AppSalvaFile.SalvaValore("qs2_gener_mk", g_db.qs2_gener_mk(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k", g_db.qs2_gener_k(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1_pi  ", g_db.qs2_gener_k1_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1_pt  ", g_db.qs2_gener_k1_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1cp_pi", g_db.qs2_gener_k1cp_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1cp_pt", g_db.qs2_gener_k1cp_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1co_pi", g_db.qs2_gener_k1co_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1co_pt", g_db.qs2_gener_k1co_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1a_pi ", g_db.qs2_gener_k1a_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1a_pt ", g_db.qs2_gener_k1a_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1l_pi ", g_db.qs2_gener_k1l_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1l_pt ", g_db.qs2_gener_k1l_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1sa_pi", g_db.qs2_gener_k1sa_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_k1sa_pt", g_db.qs2_gener_k1sa_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_md", g_db.qs2_gener_md(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d", g_db.qs2_gener_d(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1_pi  ", g_db.qs2_gener_d1_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1_pt  ", g_db.qs2_gener_d1_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1cp_pi", g_db.qs2_gener_d1cp_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1cp_pt", g_db.qs2_gener_d1cp_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1co_pi", g_db.qs2_gener_d1co_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1co_pt", g_db.qs2_gener_d1co_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1a_pi ", g_db.qs2_gener_d1a_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1a_pt ", g_db.qs2_gener_d1a_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1l_pi ", g_db.qs2_gener_d1l_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1l_pt ", g_db.qs2_gener_d1l_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1sa_pi", g_db.qs2_gener_d1sa_pi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_d1sa_pt", g_db.qs2_gener_d1sa_pt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_gener_dp", g_db.qs2_gener_dp(i1), i1)

            ' From here on each infix group again opens with _at and _co. Only the number of extra
            ' keys differs, from none for meyer, debee, reese and reone to eighteen for malfa.
            AppSalvaFile.SalvaValore("qs2_kulha_at", g_db.qs2_kulha_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_kulha_co", g_db.qs2_kulha_co(i1), i1)
            AppSalvaFile.SalvaValore("qs2_kulha_df", g_db.qs2_kulha_df(i1), i1)
            AppSalvaFile.SalvaValore("qs2_kulha_pk", g_db.qs2_kulha_pk(i1), i1)
            AppSalvaFile.SalvaValore("qs2_kulha_kk", g_db.qs2_kulha_kk(i1), i1)
            AppSalvaFile.SalvaValore("qs2_kulha_dp", g_db.qs2_kulha_dp(i1), i1)

            AppSalvaFile.SalvaValore("qs2_meyer_at", g_db.qs2_meyer_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_meyer_co", g_db.qs2_meyer_co(i1), i1)

            AppSalvaFile.SalvaValore("qs2_debee_at", g_db.qs2_debee_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_debee_co", g_db.qs2_debee_co(i1), i1)

            AppSalvaFile.SalvaValore("qs2_reese_at", g_db.qs2_reese_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_reese_co", g_db.qs2_reese_co(i1), i1)

            AppSalvaFile.SalvaValore("qs2_reone_at", g_db.qs2_reone_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_reone_co", g_db.qs2_reone_co(i1), i1)

            AppSalvaFile.SalvaValore("qs2_meard_at", g_db.qs2_meard_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_meard_co", g_db.qs2_meard_co(i1), i1)
            AppSalvaFile.SalvaValore("qs2_meard_gc", g_db.qs2_meard_gc(i1), i1)
            AppSalvaFile.SalvaValore("qs2_meard_zm", g_db.qs2_meard_zm(i1), i1)

            AppSalvaFile.SalvaValore("qs2_malfa_at", g_db.qs2_malfa_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_co", g_db.qs2_malfa_co(i1), i1)
            ' After its four plain m keys, the malfa group ends with mi2/mt3 pairs whose endings
            ' a, acp, aco, aa, al and asa follow the same cp, co, a, l, sa pattern as the gener
            ' pairs.
            AppSalvaFile.SalvaValore("qs2_malfa_mi", g_db.qs2_malfa_mi(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mt", g_db.qs2_malfa_mt(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mi0a", g_db.qs2_malfa_mi0a(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mt0a", g_db.qs2_malfa_mt0a(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mt1a", g_db.qs2_malfa_mt1a(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mt2p", g_db.qs2_malfa_mt2p(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mi2a", g_db.qs2_malfa_mi2a(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mt3a", g_db.qs2_malfa_mt3a(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mi2acp", g_db.qs2_malfa_mi2acp(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mt3acp", g_db.qs2_malfa_mt3acp(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mi2aco", g_db.qs2_malfa_mi2aco(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mt3aco", g_db.qs2_malfa_mt3aco(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mi2aa", g_db.qs2_malfa_mi2aa(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mt3aa", g_db.qs2_malfa_mt3aa(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mi2al", g_db.qs2_malfa_mi2al(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mt3al", g_db.qs2_malfa_mt3al(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mi2asa", g_db.qs2_malfa_mi2asa(i1), i1)
            AppSalvaFile.SalvaValore("qs2_malfa_mt3asa", g_db.qs2_malfa_mt3asa(i1), i1)

            ' Remaining qs2 groups follow the same pattern: the _at and _co keys, then parameters,
            ' all single-index.
            AppSalvaFile.SalvaValore("qs2_mbeta_at", g_db.qs2_mbeta_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_mbeta_co", g_db.qs2_mbeta_co(i1), i1)
            AppSalvaFile.SalvaValore("qs2_mbeta_mb", g_db.qs2_mbeta_mb(i1), i1)
            AppSalvaFile.SalvaValore("qs2_mbeta_mb0d", g_db.qs2_mbeta_mb0d(i1), i1)
            AppSalvaFile.SalvaValore("qs2_mbeta_mb0k", g_db.qs2_mbeta_mb0k(i1), i1)

            AppSalvaFile.SalvaValore("qs2_busdo_at", g_db.qs2_busdo_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_busdo_co", g_db.qs2_busdo_co(i1), i1)
            AppSalvaFile.SalvaValore("qs2_busdo_cd", g_db.qs2_busdo_cd(i1), i1)
            AppSalvaFile.SalvaValore("qs2_busdo_mqs", g_db.qs2_busdo_mqs(i1), i1)
            AppSalvaFile.SalvaValore("qs2_busdo_tin", g_db.qs2_busdo_tin(i1), i1)
            AppSalvaFile.SalvaValore("qs2_busdo_bp_cn", g_db.qs2_busdo_bp_cn(i1), i1)
            AppSalvaFile.SalvaValore("qs2_busdo_bp_cs", g_db.qs2_busdo_bp_cs(i1), i1)

            AppSalvaFile.SalvaValore("qs2_asgit_at", g_db.qs2_asgit_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asgit_co", g_db.qs2_asgit_co(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asgit_mqs", g_db.qs2_asgit_mqs(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asgit_ckn", g_db.qs2_asgit_ckn(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asgit_qsc", g_db.qs2_asgit_qsc(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asgit_mzc", g_db.qs2_asgit_mzc(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asgit_zc0", g_db.qs2_asgit_zc0(i1), i1)
            AppSalvaFile.SalvaValore("qs2_asgit_lqn", g_db.qs2_asgit_lqn(i1), i1)

            AppSalvaFile.SalvaValore("qs2_rocci_at", g_db.qs2_rocci_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_rocci_co", g_db.qs2_rocci_co(i1), i1)
            AppSalvaFile.SalvaValore("qs2_rocci_rfq", g_db.qs2_rocci_rfq(i1), i1)
            AppSalvaFile.SalvaValore("qs2_rocci_mfm", g_db.qs2_rocci_mfm(i1), i1)
            AppSalvaFile.SalvaValore("qs2_rocci_mfm1r", g_db.qs2_rocci_mfm1r(i1), i1)
            AppSalvaFile.SalvaValore("qs2_rocci_mfm1f", g_db.qs2_rocci_mfm1f(i1), i1)
            AppSalvaFile.SalvaValore("qs2_rocci_mrf", g_db.qs2_rocci_mrf(i1), i1)
            AppSalvaFile.SalvaValore("qs2_rocci_mrf1", g_db.qs2_rocci_mrf1(i1), i1)
            AppSalvaFile.SalvaValore("qs2_rocci_mrf2", g_db.qs2_rocci_mrf2(i1), i1)

            AppSalvaFile.SalvaValore("qs2_avvit_at", g_db.qs2_avvit_at(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_co", g_db.qs2_avvit_co(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_mqs", g_db.qs2_avvit_mqs(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_mknca", g_db.qs2_avvit_mknca(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_mknca1", g_db.qs2_avvit_mknca1(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_mkncs", g_db.qs2_avvit_mkncs(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_mkncs1", g_db.qs2_avvit_mkncs1(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_mdnca", g_db.qs2_avvit_mdnca(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_mdnca1", g_db.qs2_avvit_mdnca1(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_mdncs", g_db.qs2_avvit_mdncs(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_mdncs1", g_db.qs2_avvit_mdncs1(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_macca", g_db.qs2_avvit_macca(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_macca1", g_db.qs2_avvit_macca1(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_maccs", g_db.qs2_avvit_maccs(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_maccs1", g_db.qs2_avvit_maccs1(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_mzc", g_db.qs2_avvit_mzc(i1), i1)
            AppSalvaFile.SalvaValore("qs2_avvit_zc0", g_db.qs2_avvit_zc0(i1), i1)

        Next

        '******************************************
        ' Metodo di calcolo resistenza mobilitata pali in roccia
        '******************************************
        AppSalvaFile.SalvaValore("ra2_nro", g_db.ra2_nro)
        ' ra2 rows: a description, ra2_metodo, then eight parameters, all indexed by i1 only.
        For i1 As Integer = 0 To g_db.ra2_nro - 1

            AppSalvaFile.SalvaValore("ra2_desc", g_db.ra2_desc(i1), i1)
            AppSalvaFile.SalvaValore("ra2_metodo", g_db.ra2_metodo(i1), i1)

            AppSalvaFile.SalvaValore("ra2_asseg_rat", g_db.ra2_asseg_rat(i1), i1)
            AppSalvaFile.SalvaValore("ra2_asseg_sdt", g_db.ra2_asseg_sdt(i1), i1)
            AppSalvaFile.SalvaValore("ra2_meyad_dp", g_db.ra2_meyad_dp(i1), i1)
            AppSalvaFile.SalvaValore("ra2_ghaly_tdr", g_db.ra2_ghaly_tdr(i1), i1)
            AppSalvaFile.SalvaValore("ra2_ghaly_dr0", g_db.ra2_ghaly_dr0(i1), i1)
            AppSalvaFile.SalvaValore("ra2_ghaly_tfi", g_db.ra2_ghaly_tfi(i1), i1)
            AppSalvaFile.SalvaValore("ra2_ghaly_fi0", g_db.ra2_ghaly_fi0(i1), i1)
            AppSalvaFile.SalvaValore("ra2_ghaly_tgd", g_db.ra2_ghaly_tgd(i1), i1)
            AppSalvaFile.SalvaValore("ra2_ghaly_gd0", g_db.ra2_ghaly_gd0(i1), i1)

        Next

        '******************************************
        ' Metodo di calcolo resistenza trazione pali
        '******************************************
        AppSalvaFile.SalvaValore("tr2_nro", g_db.tr2_nro)
        ' tr2 rows: thirteen flat values per row, grouped by infix with _at and _co first.
        For i1 As Integer = 0 To g_db.tr2_nro - 1

            AppSalvaFile.SalvaValore("tr2_desc", g_db.tr2_desc(i1), i1)
            AppSalvaFile.SalvaValore("tr2_asseg_at", g_db.tr2_asseg_at(i1), i1)
            AppSalvaFile.SalvaValore("tr2_asseg_co", g_db.tr2_asseg_co(i1), i1)
            AppSalvaFile.SalvaValore("tr2_asseg_plc", g_db.tr2_asseg_plc(i1), i1)
            AppSalvaFile.SalvaValore("tr2_coesi_at", g_db.tr2_coesi_at(i1), i1)
            AppSalvaFile.SalvaValore("tr2_coesi_co", g_db.tr2_coesi_co(i1), i1)
            AppSalvaFile.SalvaValore("tr2_coesi_dp", g_db.tr2_coesi_dp(i1), i1)
            AppSalvaFile.SalvaValore("tr2_coesi_kc", g_db.tr2_coesi_kc(i1), i1)
            AppSalvaFile.SalvaValore("tr2_brhan_at", g_db.tr2_brhan_at(i1), i1)
            AppSalvaFile.SalvaValore("tr2_brhan_co", g_db.tr2_brhan_co(i1), i1)
            AppSalvaFile.SalvaValore("tr2_broms_at", g_db.tr2_broms_at(i1), i1)
            AppSalvaFile.SalvaValore("tr2_broms_co", g_db.tr2_broms_co(i1), i1)
            AppSalvaFile.SalvaValore("tr2_broms_mpl", g_db.tr2_broms_mpl(i1), i1)

        Next

        '******************************************
        ' Metodo di calcolo rigidezza palo
        '******************************************
        AppSalvaFile.SalvaValore("ks2_nro", g_db.ks2_nro)
        ' ks2 rows: sixteen flat values per row, grouped like the other method tables.
        For i1 As Integer = 0 To g_db.ks2_nro - 1

            AppSalvaFile.SalvaValore("ks2_desc", g_db.ks2_desc(i1), i1)
            AppSalvaFile.SalvaValore("ks2_asseg_at", g_db.ks2_asseg_at(i1), i1)
            AppSalvaFile.SalvaValore("ks2_asseg_co", g_db.ks2_asseg_co(i1), i1)
            AppSalvaFile.SalvaValore("ks2_asseg_kso", g_db.ks2_asseg_kso(i1), i1)
            AppSalvaFile.SalvaValore("ks2_linea_at", g_db.ks2_linea_at(i1), i1)
            AppSalvaFile.SalvaValore("ks2_linea_co", g_db.ks2_linea_co(i1), i1)
            AppSalvaFile.SalvaValore("ks2_linea_mks", g_db.ks2_linea_mks(i1), i1)
            AppSalvaFile.SalvaValore("ks2_linea_ta", g_db.ks2_linea_ta(i1), i1)
            AppSalvaFile.SalvaValore("ks2_linea_cb", g_db.ks2_linea_cb(i1), i1)
            AppSalvaFile.SalvaValore("ks2_linea_ki", g_db.ks2_linea_ki(i1), i1)
            AppSalvaFile.SalvaValore("ks2_palto_at", g_db.ks2_palto_at(i1), i1)
            AppSalvaFile.SalvaValore("ks2_palto_co", g_db.ks2_palto_co(i1), i1)
            AppSalvaFile.SalvaValore("ks2_palto_mkl", g_db.ks2_palto_mkl(i1), i1)
            AppSalvaFile.SalvaValore("ks2_palto_kl", g_db.ks2_palto_kl(i1), i1)
            AppSalvaFile.SalvaValore("ks2_palto_men", g_db.ks2_palto_men(i1), i1)
            AppSalvaFile.SalvaValore("ks2_palto_en", g_db.ks2_palto_en(i1), i1)

        Next

        '******************************************
        ' Sicurezza: coefficienti di sicurezza dei diversi metodi
        '******************************************
        AppSalvaFile.SalvaValore("sd2_qb_inf_nco", g_db.sd2_qb_inf_nco)
        ' The sd2 block is a 5 × 5 × 3 grid of scalars, 75 keys in all. The second part of each
        ' key is one of qb, qs, ra, tr or ks, matching the prefixes of the method tables above.
        ' The third part is one of inf, tri, eli, mic or avv, and the last is one of nco, coe or
        ' roc. The last part varies fastest, then the middle one, so a new key has to be fitted
        ' into that order.
        AppSalvaFile.SalvaValore("sd2_qb_inf_coe", g_db.sd2_qb_inf_coe)
        AppSalvaFile.SalvaValore("sd2_qb_inf_roc", g_db.sd2_qb_inf_roc)
        AppSalvaFile.SalvaValore("sd2_qb_tri_nco", g_db.sd2_qb_tri_nco)
        AppSalvaFile.SalvaValore("sd2_qb_tri_coe", g_db.sd2_qb_tri_coe)
        AppSalvaFile.SalvaValore("sd2_qb_tri_roc", g_db.sd2_qb_tri_roc)
        AppSalvaFile.SalvaValore("sd2_qb_eli_nco", g_db.sd2_qb_eli_nco)
        AppSalvaFile.SalvaValore("sd2_qb_eli_coe", g_db.sd2_qb_eli_coe)
        AppSalvaFile.SalvaValore("sd2_qb_eli_roc", g_db.sd2_qb_eli_roc)
        AppSalvaFile.SalvaValore("sd2_qb_mic_nco", g_db.sd2_qb_mic_nco)
        AppSalvaFile.SalvaValore("sd2_qb_mic_coe", g_db.sd2_qb_mic_coe)
        AppSalvaFile.SalvaValore("sd2_qb_mic_roc", g_db.sd2_qb_mic_roc)
        AppSalvaFile.SalvaValore("sd2_qb_avv_nco", g_db.sd2_qb_avv_nco)
        AppSalvaFile.SalvaValore("sd2_qb_avv_coe", g_db.sd2_qb_avv_coe)
        AppSalvaFile.SalvaValore("sd2_qb_avv_roc", g_db.sd2_qb_avv_roc)
        ' Second group of fifteen, for qs. Each group repeats the inf, tri, eli, mic, avv by nco,
        ' coe, roc pattern.
        AppSalvaFile.SalvaValore("sd2_qs_inf_nco", g_db.sd2_qs_inf_nco)
        AppSalvaFile.SalvaValore("sd2_qs_inf_coe", g_db.sd2_qs_inf_coe)
        AppSalvaFile.SalvaValore("sd2_qs_inf_roc", g_db.sd2_qs_inf_roc)
        AppSalvaFile.SalvaValore("sd2_qs_tri_nco", g_db.sd2_qs_tri_nco)
        AppSalvaFile.SalvaValore("sd2_qs_tri_coe", g_db.sd2_qs_tri_coe)
        AppSalvaFile.SalvaValore("sd2_qs_tri_roc", g_db.sd2_qs_tri_roc)
        AppSalvaFile.SalvaValore("sd2_qs_eli_nco", g_db.sd2_qs_eli_nco)
        AppSalvaFile.SalvaValore("sd2_qs_eli_coe", g_db.sd2_qs_eli_coe)
        AppSalvaFile.SalvaValore("sd2_qs_eli_roc", g_db.sd2_qs_eli_roc)
        AppSalvaFile.SalvaValore("sd2_qs_mic_nco", g_db.sd2_qs_mic_nco)
        AppSalvaFile.SalvaValore("sd2_qs_mic_coe", g_db.sd2_qs_mic_coe)
        AppSalvaFile.SalvaValore("sd2_qs_mic_roc", g_db.sd2_qs_mic_roc)
        AppSalvaFile.SalvaValore("sd2_qs_avv_nco", g_db.sd2_qs_avv_nco)
        AppSalvaFile.SalvaValore("sd2_qs_avv_coe", g_db.sd2_qs_avv_coe)
        AppSalvaFile.SalvaValore("sd2_qs_avv_roc", g_db.sd2_qs_avv_roc)
        ' The ra group of fifteen.
        AppSalvaFile.SalvaValore("sd2_ra_inf_nco", g_db.sd2_ra_inf_nco)
        AppSalvaFile.SalvaValore("sd2_ra_inf_coe", g_db.sd2_ra_inf_coe)
        AppSalvaFile.SalvaValore("sd2_ra_inf_roc", g_db.sd2_ra_inf_roc)
        AppSalvaFile.SalvaValore("sd2_ra_tri_nco", g_db.sd2_ra_tri_nco)
        AppSalvaFile.SalvaValore("sd2_ra_tri_coe", g_db.sd2_ra_tri_coe)
        AppSalvaFile.SalvaValore("sd2_ra_tri_roc", g_db.sd2_ra_tri_roc)
        AppSalvaFile.SalvaValore("sd2_ra_eli_nco", g_db.sd2_ra_eli_nco)
        AppSalvaFile.SalvaValore("sd2_ra_eli_coe", g_db.sd2_ra_eli_coe)
        AppSalvaFile.SalvaValore("sd2_ra_eli_roc", g_db.sd2_ra_eli_roc)
        AppSalvaFile.SalvaValore("sd2_ra_mic_nco", g_db.sd2_ra_mic_nco)
        AppSalvaFile.SalvaValore("sd2_ra_mic_coe", g_db.sd2_ra_mic_coe)
        AppSalvaFile.SalvaValore("sd2_ra_mic_roc", g_db.sd2_ra_mic_roc)
        AppSalvaFile.SalvaValore("sd2_ra_avv_nco", g_db.sd2_ra_avv_nco)
        AppSalvaFile.SalvaValore("sd2_ra_avv_coe", g_db.sd2_ra_avv_coe)
        AppSalvaFile.SalvaValore("sd2_ra_avv_roc", g_db.sd2_ra_avv_roc)
        ' The tr group of fifteen.
        AppSalvaFile.SalvaValore("sd2_tr_inf_nco", g_db.sd2_tr_inf_nco)
        AppSalvaFile.SalvaValore("sd2_tr_inf_coe", g_db.sd2_tr_inf_coe)
        AppSalvaFile.SalvaValore("sd2_tr_inf_roc", g_db.sd2_tr_inf_roc)
        AppSalvaFile.SalvaValore("sd2_tr_tri_nco", g_db.sd2_tr_tri_nco)
        AppSalvaFile.SalvaValore("sd2_tr_tri_coe", g_db.sd2_tr_tri_coe)
        AppSalvaFile.SalvaValore("sd2_tr_tri_roc", g_db.sd2_tr_tri_roc)
        AppSalvaFile.SalvaValore("sd2_tr_eli_nco", g_db.sd2_tr_eli_nco)
        AppSalvaFile.SalvaValore("sd2_tr_eli_coe", g_db.sd2_tr_eli_coe)
        AppSalvaFile.SalvaValore("sd2_tr_eli_roc", g_db.sd2_tr_eli_roc)
        AppSalvaFile.SalvaValore("sd2_tr_mic_nco", g_db.sd2_tr_mic_nco)
        AppSalvaFile.SalvaValore("sd2_tr_mic_coe", g_db.sd2_tr_mic_coe)
        AppSalvaFile.SalvaValore("sd2_tr_mic_roc", g_db.sd2_tr_mic_roc)
        AppSalvaFile.SalvaValore("sd2_tr_avv_nco", g_db.sd2_tr_avv_nco)
        AppSalvaFile.SalvaValore("sd2_tr_avv_coe", g_db.sd2_tr_avv_coe)
        AppSalvaFile.SalvaValore("sd2_tr_avv_roc", g_db.sd2_tr_avv_roc)
        ' The ks group of fifteen, the last of the sd2 grid.
        AppSalvaFile.SalvaValore("sd2_ks_inf_nco", g_db.sd2_ks_inf_nco)
        AppSalvaFile.SalvaValore("sd2_ks_inf_coe", g_db.sd2_ks_inf_coe)
        AppSalvaFile.SalvaValore("sd2_ks_inf_roc", g_db.sd2_ks_inf_roc)
        AppSalvaFile.SalvaValore("sd2_ks_tri_nco", g_db.sd2_ks_tri_nco)
        AppSalvaFile.SalvaValore("sd2_ks_tri_coe", g_db.sd2_ks_tri_coe)
        AppSalvaFile.SalvaValore("sd2_ks_tri_roc", g_db.sd2_ks_tri_roc)
        AppSalvaFile.SalvaValore("sd2_ks_eli_nco", g_db.sd2_ks_eli_nco)
        AppSalvaFile.SalvaValore("sd2_ks_eli_coe", g_db.sd2_ks_eli_coe)
        AppSalvaFile.SalvaValore("sd2_ks_eli_roc", g_db.sd2_ks_eli_roc)
        AppSalvaFile.SalvaValore("sd2_ks_mic_nco", g_db.sd2_ks_mic_nco)
        AppSalvaFile.SalvaValore("sd2_ks_mic_coe", g_db.sd2_ks_mic_coe)
        AppSalvaFile.SalvaValore("sd2_ks_mic_roc", g_db.sd2_ks_mic_roc)
        AppSalvaFile.SalvaValore("sd2_ks_avv_nco", g_db.sd2_ks_avv_nco)
        AppSalvaFile.SalvaValore("sd2_ks_avv_coe", g_db.sd2_ks_avv_coe)
        AppSalvaFile.SalvaValore("sd2_ks_avv_roc", g_db.sd2_ks_avv_roc)

        '********************************
        ' Parametri per valutazione della vulnerabilita'
        '********************************
        '***************************
        '  PERICOLO LIQUEFAZIONE
        '***************************
        AppSalvaFile.SalvaValore("vv2_liq_mcal", g_db.vv2_liq_mcal)
        ' Like ccr and ici below, the liq sub-block opens with its _mcal key, followed by its own
        ' parameters. All vv2 values are scalars with no index.
        AppSalvaFile.SalvaValore("vv2_liq_zmax", g_db.vv2_liq_zmax)
        AppSalvaFile.SalvaValore("vv2_liq_1_crr_spt", g_db.vv2_liq_1_crr_spt)
        AppSalvaFile.SalvaValore("vv2_liq_1_crr_cpt", g_db.vv2_liq_1_crr_cpt)
        '***************************
        '  PERICOLO BUCA CANTIERE
        '***************************
        AppSalvaFile.SalvaValore("vv2_ccr_mcal", g_db.vv2_ccr_mcal)
        ' ccr has just two keys, its _mcal key and one parameter.
        AppSalvaFile.SalvaValore("vv2_ccr_fspk", g_db.vv2_ccr_fspk)
        '***************************
        '  PERICOLO SCARICO DI CARRICO
        '***************************

        AppSalvaFile.SalvaValore("vv2_ici_mcal", g_db.vv2_ici_mcal)
        ' The ici sub-block writes four scalars, starting from vv2_ici_mcal above.
        AppSalvaFile.SalvaValore("vv2_ici_1_fri", g_db.vv2_ici_1_fri)
        AppSalvaFile.SalvaValore("vv2_ici_1_fri1_delta", g_db.vv2_ici_1_fri1_delta)
        AppSalvaFile.SalvaValore("vv2_ici_ndmom", g_db.vv2_ici_ndmom)

        'FINE  PERICOLO SCARICO DI CARRICO

        '********************************
        ' NORME TECNICA - NTC08 - metodo semiprobabilistico
        '********************************
        AppSalvaFile.SalvaValore("no2_norma", g_db.no2_norma)
        ' no2_norma comes before every no2_n08 key, and the n08 values below are written whatever
        ' its value is; no branch here depends on it.
        AppSalvaFile.SalvaValore("no2_n08_meta", g_db.no2_n08_meta)
        AppSalvaFile.SalvaValore("no2_n08_appr", g_db.no2_n08_appr)

        '*************************************************
        ' Siti sismici
        '*************************************************
        AppSalvaFile.SalvaValore("no2_n08_sism_loc", g_db.no2_n08_sism_loc)
        ' Site values are passed straight from g_db, with no rounding or unit change in this
        ' routine.
        AppSalvaFile.SalvaValore("no2_n08_sism_lat", g_db.no2_n08_sism_lat)
        AppSalvaFile.SalvaValore("no2_n08_sism_lon", g_db.no2_n08_sism_lon)
        AppSalvaFile.SalvaValore("no2_n08_sism_vn", g_db.no2_n08_sism_vn)
        AppSalvaFile.SalvaValore("no2_n08_sism_cu", g_db.no2_n08_sism_cu)

        AppSalvaFile.SalvaValore("no2_n08_sism_ct", g_db.no2_n08_sism_ct)
        AppSalvaFile.SalvaValore("no2_n08_sism_cs", g_db.no2_n08_sism_cs)

        AppSalvaFile.SalvaValore("no2_n08_sism_slu_tsl", g_db.no2_n08_sism_slu_tsl)
        ' The slu and sle blocks share one layout, tsl, f0 and ag, so both write the same three
        ' endings.
        AppSalvaFile.SalvaValore("no2_n08_sism_slu_f0", g_db.no2_n08_sism_slu_f0)
        AppSalvaFile.SalvaValore("no2_n08_sism_slu_ag", g_db.no2_n08_sism_slu_ag)

        AppSalvaFile.SalvaValore("no2_n08_sism_sle_tsl", g_db.no2_n08_sism_sle_tsl)
        AppSalvaFile.SalvaValore("no2_n08_sism_sle_f0", g_db.no2_n08_sism_sle_f0)
        AppSalvaFile.SalvaValore("no2_n08_sism_sle_ag", g_db.no2_n08_sism_sle_ag)

        ' Two further site scalars complete this group before the partial-factor tables.
        AppSalvaFile.SalvaValore("no2_n08_sism_mw", g_db.no2_n08_sism_mw)
        AppSalvaFile.SalvaValore("no2_n08_sism_fsl", g_db.no2_n08_sism_fsl)

        '**********************************************************************
        ' Tabella - EQU - Coefficienti parziali per le Azioni
        '**********************************************************************
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_equ_gg1f", g_db.no2_n08_tab6p2pi_equ_gg1f)
        ' The EQU, STR and GEO tables each write the same six endings gg1f, gg1s, gg2f, gg2s, gqif
        ' and gqis, 18 scalars in total.
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_equ_gg1s", g_db.no2_n08_tab6p2pi_equ_gg1s)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_equ_gg2f", g_db.no2_n08_tab6p2pi_equ_gg2f)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_equ_gg2s", g_db.no2_n08_tab6p2pi_equ_gg2s)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_equ_gqif", g_db.no2_n08_tab6p2pi_equ_gqif)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_equ_gqis", g_db.no2_n08_tab6p2pi_equ_gqis)

        '**********************************************************************
        ' Tabella - STR - Coefficienti parziali per le Azioni - A1 - A2
        '**********************************************************************

        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_str_gg1f", g_db.no2_n08_tab6p2pi_str_gg1f)
        ' STR row, same six endings as EQU.
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_str_gg1s", g_db.no2_n08_tab6p2pi_str_gg1s)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_str_gg2f", g_db.no2_n08_tab6p2pi_str_gg2f)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_str_gg2s", g_db.no2_n08_tab6p2pi_str_gg2s)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_str_gqif", g_db.no2_n08_tab6p2pi_str_gqif)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_str_gqis", g_db.no2_n08_tab6p2pi_str_gqis)

        '**********************************************************************
        ' Tabella - GEO - Coefficienti parziali per le Azioni - A1 - A2
        '**********************************************************************

        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_geo_gg1f", g_db.no2_n08_tab6p2pi_geo_gg1f)
        ' GEO row, same six endings.
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_geo_gg1s", g_db.no2_n08_tab6p2pi_geo_gg1s)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_geo_gg2f", g_db.no2_n08_tab6p2pi_geo_gg2f)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_geo_gg2s", g_db.no2_n08_tab6p2pi_geo_gg2s)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_geo_gqif", g_db.no2_n08_tab6p2pi_geo_gqif)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pi_geo_gqis", g_db.no2_n08_tab6p2pi_geo_gqis)

        '****************************************************************
        '  PARAMETRI GEOTECNICI caratterizzati da coefficienti parziali (6.2.II)
        '****************************************************************
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pii_m1_gcoe", g_db.no2_n08_tab6p2pii_m1_gcoe)
        ' Two rows of five factors, m1 then m2, each with the endings gcoe, gfi, gsu, gqu and ggt.
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pii_m1_gfi", g_db.no2_n08_tab6p2pii_m1_gfi)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pii_m1_gsu", g_db.no2_n08_tab6p2pii_m1_gsu)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pii_m1_gqu", g_db.no2_n08_tab6p2pii_m1_gqu)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pii_m1_ggt", g_db.no2_n08_tab6p2pii_m1_ggt)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pii_m2_gcoe", g_db.no2_n08_tab6p2pii_m2_gcoe)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pii_m2_gfi", g_db.no2_n08_tab6p2pii_m2_gfi)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pii_m2_gsu", g_db.no2_n08_tab6p2pii_m2_gsu)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pii_m2_gqu", g_db.no2_n08_tab6p2pii_m2_gqu)
        AppSalvaFile.SalvaValore("no2_n08_tab6p2pii_m2_ggt", g_db.no2_n08_tab6p2pii_m2_ggt)

        '****************************************************************
        '  Fondazioni superficiali (6.4.Vpi - 6.4.Vpii - 6.4.Vpiii)
        '****************************************************************

        '--------------------------------------------------
        '  VALORI DEI COEFFICIENTI GEOTECNICI DA ASSEGNARE AI COMPONENTI DELLA RESISTENZA - R1
        '--------------------------------------------------
        '  MACROELEMENTO PER CARICHI DI COMPRESSIONE INCLINATI rispetto al piano di posa
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gbci", g_db.no2_n08_tab6p4pii_r1_gbci)
        ' The tab6p4pii block writes three rows, r1, r2 and r3, of twelve scalars each, 36 in
        ' total. Within a row, the stems gbc, gsc, gst and gtc are combined with the endings i,
        ' then t, then e.
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gsci", g_db.no2_n08_tab6p4pii_r1_gsci)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gsti", g_db.no2_n08_tab6p4pii_r1_gsti)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gtci", g_db.no2_n08_tab6p4pii_r1_gtci)
        '--------------------------------------------------
        '  MACROELEMENTO PER CARICHI DI COMPRESSIONE CENTRATI/ECCENTRICI rispetto al piano di posa
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gbct", g_db.no2_n08_tab6p4pii_r1_gbct)
        ' Second group of the r1 row, ending t.
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gsct", g_db.no2_n08_tab6p4pii_r1_gsct)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gstt", g_db.no2_n08_tab6p4pii_r1_gstt)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gtct", g_db.no2_n08_tab6p4pii_r1_gtct)
        '--------------------------------------------------
        '  MACROELEMENTO PER CARICHI DI TRAZIONE ECCENTRICI rispetto al piano di posa
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gbce", g_db.no2_n08_tab6p4pii_r1_gbce)
        ' Third group of the r1 row, ending e.
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gsce", g_db.no2_n08_tab6p4pii_r1_gsce)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gste", g_db.no2_n08_tab6p4pii_r1_gste)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r1_gtce", g_db.no2_n08_tab6p4pii_r1_gtce)

        '--------------------------------------------------
        '  VALORI DEI COEFFICIENTI GEOTECNICI DA ASSEGNARE AI COMPONENTI DELLA RESISTENZA - R2
        '--------------------------------------------------
        '  MACROELEMENTO PER CARICHI DI COMPRESSIONE INCLINATI rispetto al piano di posa
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gbci", g_db.no2_n08_tab6p4pii_r2_gbci)
        ' The r2 row repeats the twelve r1 keys with r2 in place of r1.
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gsci", g_db.no2_n08_tab6p4pii_r2_gsci)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gsti", g_db.no2_n08_tab6p4pii_r2_gsti)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gtci", g_db.no2_n08_tab6p4pii_r2_gtci)
        '--------------------------------------------------
        '  MACROELEMENTO PER CARICHI DI COMPRESSIONE CENTRATI/ECCENTRICI rispetto al piano di posa
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gbct", g_db.no2_n08_tab6p4pii_r2_gbct)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gsct", g_db.no2_n08_tab6p4pii_r2_gsct)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gstt", g_db.no2_n08_tab6p4pii_r2_gstt)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gtct", g_db.no2_n08_tab6p4pii_r2_gtct)
        '--------------------------------------------------
        '  MACROELEMENTO PER CARICHI DI TRAZIONE ECCENTRICI rispetto al piano di posa
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gbce", g_db.no2_n08_tab6p4pii_r2_gbce)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gsce", g_db.no2_n08_tab6p4pii_r2_gsce)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gste", g_db.no2_n08_tab6p4pii_r2_gste)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r2_gtce", g_db.no2_n08_tab6p4pii_r2_gtce)

        '--------------------------------------------------
        '  VALORI DEI COEFFICIENTI GEOTECNICI DA ASSEGNARE AI COMPONENTI DELLA RESISTENZA - R3
        '--------------------------------------------------
        '  MACROELEMENTO PER CARICHI DI COMPRESSIONE INCLINATI rispetto al piano di posa
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gbci", g_db.no2_n08_tab6p4pii_r3_gbci)
        ' The r3 row, same twelve keys.
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gsci", g_db.no2_n08_tab6p4pii_r3_gsci)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gsti", g_db.no2_n08_tab6p4pii_r3_gsti)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gtci", g_db.no2_n08_tab6p4pii_r3_gtci)
        '--------------------------------------------------
        '  MACROELEMENTO PER CARICHI DI COMPRESSIONE CENTRATI/ECCENTRICI rispetto al piano di posa
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gbct", g_db.no2_n08_tab6p4pii_r3_gbct)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gsct", g_db.no2_n08_tab6p4pii_r3_gsct)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gstt", g_db.no2_n08_tab6p4pii_r3_gstt)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gtct", g_db.no2_n08_tab6p4pii_r3_gtct)
        '--------------------------------------------------
        '  MACROELEMENTO PER CARICHI DI TRAZIONE ECCENTRICI rispetto al piano di posa
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gbce", g_db.no2_n08_tab6p4pii_r3_gbce)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gsce", g_db.no2_n08_tab6p4pii_r3_gsce)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gste", g_db.no2_n08_tab6p4pii_r3_gste)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pii_r3_gtce", g_db.no2_n08_tab6p4pii_r3_gtce)

        '--------------------------------------------------
        '  FATTORI DI CAPACITA' PORTANTE                   6.4.Vpiv   - tabella 6.4.IV
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p4piv_nro", g_db.no2_n08_tab6p4piv_nro)
        ' Count-then-rows table: each row stores n, csi3 and csi4 at index i1, and a zero or
        ' negative count writes only the count.
        For i1 As Integer = 0 To g_db.no2_n08_tab6p4piv_nro - 1
            AppSalvaFile.SalvaValore("no2_n08_tab6p4piv_n", g_db.no2_n08_tab6p4piv_n(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_tab6p4piv_csi3", g_db.no2_n08_tab6p4piv_csi3(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_tab6p4piv_csi4", g_db.no2_n08_tab6p4piv_csi4(i1), i1)
        Next

        '--------------------------------------------------
        '  Righe della tabella 6.4.VI
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pvi_r1_gt", g_db.no2_n08_tab6p4pvi_r1_gt)
        ' One scalar each for r1, r2 and r3. This is a fixed trio, not a looped table.
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pvi_r2_gt", g_db.no2_n08_tab6p4pvi_r2_gt)
        AppSalvaFile.SalvaValore("no2_n08_tab6p4pvi_r3_gt", g_db.no2_n08_tab6p4pvi_r3_gt)

        '--------------------------------------------------
        '  Tabella 6.6.I
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p6pi_r3_grat", g_db.no2_n08_tab6p6pi_r3_grat)
        ' Two scalars, both in the r3 row.
        AppSalvaFile.SalvaValore("no2_n08_tab6p6pi_r3_grap", g_db.no2_n08_tab6p6pi_r3_grap)

        '--------------------------------------------------
        '  Tabella 6.6.III
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_tab6p6piii_nro", g_db.no2_n08_tab6p6piii_nro)
        ' Same layout as tab6p4piv: the count, then n, csia3 and csia4 per row.
        For i1 As Integer = 0 To g_db.no2_n08_tab6p6piii_nro - 1
            AppSalvaFile.SalvaValore("no2_n08_tab6p6piii_n", g_db.no2_n08_tab6p6piii_n(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_tab6p6piii_csia3", g_db.no2_n08_tab6p6piii_csia3(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_tab6p6piii_csia4", g_db.no2_n08_tab6p6piii_csia4(i1), i1)
        Next
        '--------------------------------------------------
        '  TABELLA CLASSI resistenza calcestruzzo  cfr. 11.2.6
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_cls_nro", g_db.no2_n08_cls_nro)
        ' Class rows with nine values each at index i1. no2_n08_cls_nro = 0 writes the count
        ' alone.
        For i1 As Integer = 0 To g_db.no2_n08_cls_nro - 1
            AppSalvaFile.SalvaValore("no2_n08_cls_cla", g_db.no2_n08_cls_cla(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_cls_no", g_db.no2_n08_cls_no(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_cls_fck", g_db.no2_n08_cls_fck(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_cls_ec2", g_db.no2_n08_cls_ec2(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_cls_ecu", g_db.no2_n08_cls_ecu(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_cls_nu", g_db.no2_n08_cls_nu(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_cls_gc", g_db.no2_n08_cls_gc(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_cls_acc", g_db.no2_n08_cls_acc(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_cls_pv", g_db.no2_n08_cls_pv(i1), i1)
        Next
        '--------------------------------------------------
        '  TABELLA BARRE acciaio per c.a.  cfr. 11.3.2
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_bar_nro", g_db.no2_n08_bar_nro)
        ' Bar rows with nine values each at index i1.
        For i1 As Integer = 0 To g_db.no2_n08_bar_nro - 1
            AppSalvaFile.SalvaValore("no2_n08_bar_cla", g_db.no2_n08_bar_cla(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_bar_tlc", g_db.no2_n08_bar_tlc(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_bar_no", g_db.no2_n08_bar_no(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_bar_fyk", g_db.no2_n08_bar_fyk(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_bar_euk", g_db.no2_n08_bar_euk(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_bar_ftfyk", g_db.no2_n08_bar_ftfyk(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_bar_me", g_db.no2_n08_bar_me(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_bar_gs", g_db.no2_n08_bar_gs(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_bar_pv", g_db.no2_n08_bar_pv(i1), i1)
        Next
        '--------------------------------------------------
        '  TABELLA classe dell'acciaio per c.a.p.  cfr. 11.3.3.1 e 2
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_acc_nro", g_db.no2_n08_acc_nro)
        ' Rows with fifteen values each. gm0 to gm3 are four separate fields written under four
        ' keys, not one indexed array.
        For i1 As Integer = 0 To g_db.no2_n08_acc_nro - 1
            AppSalvaFile.SalvaValore("no2_n08_acc_cla", g_db.no2_n08_acc_cla(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_no", g_db.no2_n08_acc_no(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_nn", g_db.no2_n08_acc_nn(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_fyk0", g_db.no2_n08_acc_fyk0(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_fyk1", g_db.no2_n08_acc_fyk1(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_ftk0", g_db.no2_n08_acc_ftk0(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_ftk1", g_db.no2_n08_acc_ftk1(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_me", g_db.no2_n08_acc_me(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_nu", g_db.no2_n08_acc_nu(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_tp", g_db.no2_n08_acc_tp(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_gm0", g_db.no2_n08_acc_gm0(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_gm1", g_db.no2_n08_acc_gm1(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_gm2", g_db.no2_n08_acc_gm2(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_gm3", g_db.no2_n08_acc_gm3(i1), i1)
            AppSalvaFile.SalvaValore("no2_n08_acc_pv", g_db.no2_n08_acc_pv(i1), i1)
        Next

        '--------------------------------------------------
        '  Parametri vari: ambiente, coefficienti, armature, materiali, ancoraggi
        '--------------------------------------------------
        AppSalvaFile.SalvaValore("no2_n08_amb_con", g_db.no2_n08_amb_con)
        ' The rest of the norm parameters are scalars.
        AppSalvaFile.SalvaValore("no2_n08_csi_mic", g_db.no2_n08_csi_mic)
        AppSalvaFile.SalvaValore("no2_n08_csi_avv", g_db.no2_n08_csi_avv)
        ' Five arm_pmals values with different suffixes, each written as its own key.
        AppSalvaFile.SalvaValore("no2_n08_arm_pmals0a", g_db.no2_n08_arm_pmals0a)
        AppSalvaFile.SalvaValore("no2_n08_arm_pmals0", g_db.no2_n08_arm_pmals0)
        AppSalvaFile.SalvaValore("no2_n08_arm_pmals1a", g_db.no2_n08_arm_pmals1a)
        AppSalvaFile.SalvaValore("no2_n08_arm_pmals1n", g_db.no2_n08_arm_pmals1n)
        AppSalvaFile.SalvaValore("no2_n08_arm_pmals1", g_db.no2_n08_arm_pmals1)
        AppSalvaFile.SalvaValore("no2_n08_mat_lelas", g_db.no2_n08_mat_lelas)
        ' Two anc scalars, then anc_cmbd, which ends the no2 section.
        AppSalvaFile.SalvaValore("no2_n08_anc_ndmin", g_db.no2_n08_anc_ndmin)
        AppSalvaFile.SalvaValore("no2_n08_anc_lamin", g_db.no2_n08_anc_lamin)
        AppSalvaFile.SalvaValore("no2_n08_anc_cmbd", g_db.no2_n08_anc_cmbd)

        '********************************
        '   WzArch Opzioni
        '********************************
        AppSalvaFile.SalvaValore("wz2_t01_nf", g_db.wz2_t01_nf)
        ' The wz2_t01 options are all scalars and follow wz2_t01_nf. The block has no counts and
        ' no loops.
        AppSalvaFile.SalvaValore("wz2_t01_csa", g_db.wz2_t01_csa)
        AppSalvaFile.SalvaValore("wz2_t01_csv", g_db.wz2_t01_csv)
        AppSalvaFile.SalvaValore("wz2_t01_ndc", g_db.wz2_t01_ndc)
        AppSalvaFile.SalvaValore("wz2_t01_iobsv", g_db.wz2_t01_iobsv)
        AppSalvaFile.SalvaValore("wz2_t01_teb", g_db.wz2_t01_teb)
        AppSalvaFile.SalvaValore("wz2_t01_nmel", g_db.wz2_t01_nmel)
        AppSalvaFile.SalvaValore("wz2_t01_icsc", g_db.wz2_t01_icsc)
        AppSalvaFile.SalvaValore("wz2_t01_icul", g_db.wz2_t01_icul)
        AppSalvaFile.SalvaValore("wz2_t01_icvl", g_db.wz2_t01_icvl)

        AppSalvaFile.SalvaValore("wz2_t01_icuc", g_db.wz2_t01_icuc)
        ' Only wz2_t01_icvc gets the ToArgb conversion here, the same treatment as tt2_col. The
        ' other ic* keys are passed unchanged, so their stored type is whatever g_db declares.
        AppSalvaFile.SalvaValore("wz2_t01_icvc", g_db.wz2_t01_icvc.ToArgb())

        AppSalvaFile.SalvaValore("wz2_t01_ilad", g_db.wz2_t01_ilad)
        AppSalvaFile.SalvaValore("wz2_t01_ilad_d", g_db.wz2_t01_ilad_d)
        ' The icfl group writes a flag-named key and then four bounds, x0, x1, y0 and y1.
        AppSalvaFile.SalvaValore("wz2_t01_icfl", g_db.wz2_t01_icfl)
        AppSalvaFile.SalvaValore("wz2_t01_icfl_x0", g_db.wz2_t01_icfl_x0)
        AppSalvaFile.SalvaValore("wz2_t01_icfl_x1", g_db.wz2_t01_icfl_x1)
        AppSalvaFile.SalvaValore("wz2_t01_icfl_y0", g_db.wz2_t01_icfl_y0)
        AppSalvaFile.SalvaValore("wz2_t01_icfl_y1", g_db.wz2_t01_icfl_y1)
        ' The icfd group writes its key, then min and max.
        AppSalvaFile.SalvaValore("wz2_t01_icfd", g_db.wz2_t01_icfd)
        AppSalvaFile.SalvaValore("wz2_t01_icfd_min", g_db.wz2_t01_icfd_min)
        AppSalvaFile.SalvaValore("wz2_t01_icfd_max", g_db.wz2_t01_icfd_max)

        '********************************
        '   WzArch Input wz2_t02: Impalcato:vincoli
        '********************************
        AppSalvaFile.SalvaValore("wz2_t02_npa", g_db.wz2_t02_npa)
        ' wz2_t02_npa bounds pairs of tpa and ipa at index i1. They are separate arrays from
        ' pm2_tpa and pm2_ipa and are saved independently.
        For i1 As Integer = 0 To g_db.wz2_t02_npa - 1
            AppSalvaFile.SalvaValore("wz2_t02_tpa", g_db.wz2_t02_tpa(i1), i1)
            AppSalvaFile.SalvaValore("wz2_t02_ipa", g_db.wz2_t02_ipa(i1), i1)
        Next

        ' Three scalars between the two looped lists of this block.
        AppSalvaFile.SalvaValore("wz2_t02_ist", g_db.wz2_t02_ist)
        AppSalvaFile.SalvaValore("wz2_t02_isp", g_db.wz2_t02_isp)
        AppSalvaFile.SalvaValore("wz2_t02_icp", g_db.wz2_t02_icp)
        AppSalvaFile.SalvaValore("wz2_t02_lc_n", g_db.wz2_t02_lc_n)
        ' wz2_t02_lc_n bounds triples of no, nr and nc indexed by i1. A count of 0 writes only the
        ' count.
        For i1 As Integer = 0 To g_db.wz2_t02_lc_n - 1
            AppSalvaFile.SalvaValore("wz2_t02_lc_no", g_db.wz2_t02_lc_no(i1), i1)
            AppSalvaFile.SalvaValore("wz2_t02_lc_nr", g_db.wz2_t02_lc_nr(i1), i1)
            AppSalvaFile.SalvaValore("wz2_t02_lc_nc", g_db.wz2_t02_lc_nc(i1), i1)
        Next
        ' Scalars closing the wz2_t02 block, written after both lists.
        AppSalvaFile.SalvaValore("wz2_t02_fz", g_db.wz2_t02_fz)
        AppSalvaFile.SalvaValore("wz2_t02_flz", g_db.wz2_t02_flz)
        AppSalvaFile.SalvaValore("wz2_t02_flx", g_db.wz2_t02_flx)
        AppSalvaFile.SalvaValore("wz2_t02_fly", g_db.wz2_t02_fly)
        AppSalvaFile.SalvaValore("wz2_t02_fp", g_db.wz2_t02_fp)
        AppSalvaFile.SalvaValore("wz2_t02_slu_nd", g_db.wz2_t02_slu_nd)
        AppSalvaFile.SalvaValore("wz2_t02_slu_cpp", g_db.wz2_t02_slu_cpp)
        AppSalvaFile.SalvaValore("wz2_t02_sle_nd", g_db.wz2_t02_sle_nd)
        ' Last value written before the TerminaSalvataggio call that follows, which closes the
        ' sequence opened by IniziaSalvataggio. New fields therefore belong above that call.
        AppSalvaFile.SalvaValore("wz2_t02_sle_cpp", g_db.wz2_t02_sle_cpp)

        '*************************************************
        ' Termina Salvataggio 
        '*************************************************
        AppSalvaFile.TerminaSalvataggio()

    End Sub

#End Region

End Module
