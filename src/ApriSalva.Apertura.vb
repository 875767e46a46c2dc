Partial Module ApriSalva
    ''' <summary>
    ''' Loads a saved project into g_db one name/value pair at a time. Only fields named in the file
    ''' are written. Everything else keeps the value it had before the call: either the defaults set
    ''' below or whatever g_db already held. Array subscripts come straight from the file's indices,
    ''' so the g_db arrays must already be large enough for every index the file uses.
    ''' </summary>
    Friend Sub file_apri(ByVal nomefile As String)

#Disable Warning BC40000 ' Il tipo o il membro è obsoleto
        'Inserisco dei valori standard per cercare di gestire le versioni precedenti !!!!!
        g_db.no2_n08_arm_pmals0a = True
        ' These values are set before reading, so a file without these keys still ends with a
        ' defined value. A file that has the keys overrides them in the loop below.
        g_db.no2_n08_arm_pmals1a = False
        ' The 10 is written into no2_n08_arm_pmals1n only; no2_n08_arm_pmals1, read further down,
        ' gets no value before the loop, so a file without it leaves it as g_db held it before
        ' this call.
        g_db.no2_n08_arm_pmals1n = 10
        ' These four are the only single-valued g_db fields this routine sets before reading.
        ' Every other scalar the file does not name keeps its earlier value, so loading two files
        ' in a row can leave the second project holding values from the first.
        g_db.no2_n08_mat_lelas = True
        ' Covers subscripts 0 to 10, that is 11 entries, so tm2_ntri and tm2_tinr must hold at
        ' least 11. File entries at any of these subscripts replace the defaults; the rest stay 0
        ' and IniezioneIGU.
        For i1 As Integer = 0 To 10
            ' Subscripts above 10 are not cleared here, so if tm2_ntri or tm2_tinr has more than
            ' 11 entries, slots from 11 upward keep their earlier contents unless the file lists
            ' them.
            g_db.tm2_ntri(i1) = 0
            ' Both arrays are reset for the same i1, so each subscript from 0 to 10 is cleared in
            ' both at once; a file entry for one of them later leaves the other at its default.
            g_db.tm2_tinr(i1) = TipoIniezioneMicropalo.IniezioneIGU
        Next
#Enable Warning BC40000 ' Il tipo o il membro è obsoleto

        'PROVA A LEGGERE *************************************************************************
        Dim il As New OmniaIS.AppApriFile.InfoProgramma()
        ' iv holds one pair at a time. il goes to IniziaLettura together with the file name.
        Dim iv As New OmniaIS.AppApriFile.InfoDato

        ' IniziaLettura sits before the Try, so if it throws, the Finally with TerminaLettura is
        ' never entered and the exception reaches the caller with the defaults above already in
        ' g_db. LeggiValore takes no file name, so this call has to come first; il is passed here
        ' and not used again in this routine.
        OmniaIS.AppApriFile.IniziaLettura(nomefile, il)
        ' i is used only by the section loop after the file has been read.
        Dim i As Integer
        ' There is no Catch. An exception raised while reading or storing a pair, such as a
        ' subscript outside an array's bounds, runs TerminaLettura and then goes to the caller:
        ' pairs already applied stay in g_db, later pairs are never read, and the
        ' se3_sezione_limiti loop after End Try is skipped.
        Try
            ' Each call gives iv the next stored pair, and the loop ends at the first False. The same
            ' iv instance serves every pair.
            While OmniaIS.AppApriFile.LeggiValore(iv) = True
                ' A name with no matching Case falls through with nothing done, so keys this code does
                ' not know are skipped rather than rejected. If a name appears more than once, the
                ' last occurrence wins. Matching is on the whole name, so a renamed key needs its old
                ' Case kept alongside the new one for older files, as with se2_bw and qs2_busdo_ti.
                Select Case iv.Nome
                    ' No gr2_ target is an array, so any Indice the file attaches to these names
                    ' is not read and each name fills one field.
                    Case "gr2_desc" : g_db.gr2_desc = iv.Valore
                    Case "gr2_orda" : g_db.gr2_orda = iv.ValoreInteger
                    Case "gr2_dwm_idmg" : g_db.gr2_dwm_idmg = iv.ValoreInteger
                    Case "gr2_dwm_nnvi" : g_db.gr2_dwm_nnvi = iv.Valore
                    ' gr2_dw_imps, gr2_dw_impc and gr2_dw_imst are separate Booleans with separate
                    ' keys; a file can set any subset of them, and the flags it leaves out keep
                    ' their earlier g_db values.
                    Case "gr2_dw_imps" : g_db.gr2_dw_imps = iv.ValoreBoolean
                    Case "gr2_dw_impc" : g_db.gr2_dw_impc = iv.ValoreBoolean
                    Case "gr2_dw_imst" : g_db.gr2_dw_imst = iv.ValoreBoolean

                    ' Counts such as pm2_nro are read like any other value. Nothing here checks them
                    ' against the indices of the element entries, and the loop does not care whether
                    ' the count comes before or after the elements in the file.
                    Case "pm2_nro" : g_db.pm2_nro = iv.ValoreInteger
                    ' The file's index is used as the subscript with no offset: an entry with
                    ' Indice(0) = 3 sets pm2_xpm(3).
                    Case "pm2_xpm" : g_db.pm2_xpm(iv.Indice(0)) = iv.ValoreDouble
                    ' pm2_xpm and pm2_ypm are filled by separate entries, so an element that has a
                    ' "pm2_xpm" entry but no "pm2_ypm" entry keeps its earlier pm2_ypm value at
                    ' that subscript.
                    Case "pm2_ypm" : g_db.pm2_ypm(iv.Indice(0)) = iv.ValoreDouble
                    ' pm2_tpa and pm2_ipa take whatever integer ValoreInteger returns; nothing in
                    ' this routine compares them with another count or range before storing.
                    Case "pm2_tpa" : g_db.pm2_tpa(iv.Indice(0)) = iv.ValoreInteger
                    Case "pm2_ipa" : g_db.pm2_ipa(iv.Indice(0)) = iv.ValoreInteger
                    Case "pm2_beta" : g_db.pm2_beta(iv.Indice(0)) = iv.ValoreDouble
                    Case "pm2_teta" : g_db.pm2_teta(iv.Indice(0)) = iv.ValoreDouble
                    Case "pm2_vtpa" : g_db.pm2_vtpa(iv.Indice(0)) = iv.ValoreInteger
                    Case "pm2_ist" : g_db.pm2_ist(iv.Indice(0)) = iv.ValoreInteger
                    ' Two-subscript entries take Indice(0) and Indice(1), in that order, as the first
                    ' and second dimension.
                    Case "pm2_isqb" : g_db.pm2_isqb(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    ' For example, a "pm2_isqs" entry with Indice(0) = 3, Indice(1) = 1 and value
                    ' 7 sets pm2_isqs(3, 1) = 7 and touches no other slot of that array, not even
                    ' the rest of row 3.
                    Case "pm2_isqs" : g_db.pm2_isqs(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "pm2_isra" : g_db.pm2_isra(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "pm2_istr" : g_db.pm2_istr(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "pm2_isks" : g_db.pm2_isks(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "pm2_nspt" : g_db.pm2_nspt(iv.Indice(0)) = iv.ValoreInteger
                    ' This routine does not link pm2_ispt to pm2_nspt, or pm2_icpt to pm2_ncpt:
                    ' the second subscript accepted here is limited only by the array's own upper
                    ' bound, not by the count stored for the same element.
                    Case "pm2_ispt" : g_db.pm2_ispt(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "pm2_ncpt" : g_db.pm2_ncpt(iv.Indice(0)) = iv.ValoreInteger
                    Case "pm2_icpt" : g_db.pm2_icpt(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    ' Text fields take iv.Valore as it is, with no numeric conversion. Numbers and
                    ' flags go through ValoreInteger, ValoreDouble or ValoreBoolean to match the
                    ' field.
                    Case "pm2_nome" : g_db.pm2_nome(iv.Indice(0)) = iv.Valore
                    ' pm2_nodo3d is read as an Integer per element, while pm2_ig_dx and pm2_ig_dy
                    ' below go through ValoreDouble.
                    Case "pm2_nodo3d" : g_db.pm2_nodo3d(iv.Indice(0)) = iv.ValoreInteger
                    Case "pm2_ig_dx" : g_db.pm2_ig_dx(iv.Indice(0)) = iv.ValoreDouble
                    Case "pm2_ig_dy" : g_db.pm2_ig_dy(iv.Indice(0)) = iv.ValoreDouble

                    ' tc2_nro is overwritten only when the file names it, and the tc2_ arrays are
                    ' not cleared first, so slots beyond a smaller new count still hold data from
                    ' whatever was loaded before.
                    Case "tc2_nro" : g_db.tc2_nro = iv.ValoreInteger
                    Case "tc2_desc" : g_db.tc2_desc(iv.Indice(0)) = iv.Valore
                    ' tc2_lun, tc2_db0 and tc2_db1 are Doubles at the same Indice(0) as tc2_desc;
                    ' an element whose entries are spread through the file is assembled piece by
                    ' piece as each key arrives.
                    Case "tc2_lun" : g_db.tc2_lun(iv.Indice(0)) = iv.ValoreDouble
                    Case "tc2_db0" : g_db.tc2_db0(iv.Indice(0)) = iv.ValoreDouble
                    Case "tc2_db1" : g_db.tc2_db1(iv.Indice(0)) = iv.ValoreDouble
                    Case "tc2_tip" : g_db.tc2_tip(iv.Indice(0)) = iv.ValoreInteger
                    Case "tc2_cls" : g_db.tc2_cls(iv.Indice(0)) = iv.ValoreInteger
                    Case "tc2_bar" : g_db.tc2_bar(iv.Indice(0)) = iv.ValoreInteger
                    ' The tc2_al_ keys mix ranks: tc2_al_nc, tc2_al_cf, tc2_al_frt, tc2_al_frnd
                    ' and tc2_al_frcm take one subscript, while tc2_al_nf, tc2_al_fi, tc2_al_z0
                    ' and tc2_al_z1 take two, so each Case must match its own array's rank.
                    Case "tc2_al_nc" : g_db.tc2_al_nc(iv.Indice(0)) = iv.ValoreInteger
                    Case "tc2_al_cf" : g_db.tc2_al_cf(iv.Indice(0)) = iv.ValoreDouble
                    Case "tc2_al_frt" : g_db.tc2_al_frt(iv.Indice(0)) = iv.ValoreInteger
                    Case "tc2_al_frnd" : g_db.tc2_al_frnd(iv.Indice(0)) = iv.ValoreDouble
                    Case "tc2_al_frcm" : g_db.tc2_al_frcm(iv.Indice(0)) = iv.ValoreDouble
                    ' With Indice(0) = 1, Indice(1) = 0 and value 4, this sets tc2_al_nf(1, 0) =
                    ' 4; tc2_al_nc(1) is a different key and is not changed by it.
                    Case "tc2_al_nf" : g_db.tc2_al_nf(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "tc2_al_fi" : g_db.tc2_al_fi(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tc2_al_z0" : g_db.tc2_al_z0(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tc2_al_z1" : g_db.tc2_al_z1(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    ' The tc2_at_ keys split the same way: tc2_at_nc, tc2_at_ts, tc2_at_lpnd and
                    ' tc2_at_lpcm take one subscript, and tc2_at_ps, tc2_at_fi, tc2_at_z0 and
                    ' tc2_at_z1 take two.
                    Case "tc2_at_nc" : g_db.tc2_at_nc(iv.Indice(0)) = iv.ValoreInteger
                    Case "tc2_at_ts" : g_db.tc2_at_ts(iv.Indice(0)) = iv.ValoreInteger
                    Case "tc2_at_lpnd" : g_db.tc2_at_lpnd(iv.Indice(0)) = iv.ValoreDouble
                    Case "tc2_at_lpcm" : g_db.tc2_at_lpcm(iv.Indice(0)) = iv.ValoreDouble
                    Case "tc2_at_ps" : g_db.tc2_at_ps(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tc2_at_fi" : g_db.tc2_at_fi(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tc2_at_z0" : g_db.tc2_at_z0(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tc2_at_z1" : g_db.tc2_at_z1(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble

                    ' Apart from tm2_ntri and tm2_tinr, no tm2_ array is reset before the loop, so
                    ' every tm2_ slot the file omits keeps the value g_db held before this call,
                    ' whatever tm2_nro now says.
                    Case "tm2_nro" : g_db.tm2_nro = iv.ValoreInteger
                    Case "tm2_desc" : g_db.tm2_desc(iv.Indice(0)) = iv.Valore
                    Case "tm2_lun" : g_db.tm2_lun(iv.Indice(0)) = iv.ValoreDouble
                    Case "tm2_taf" : g_db.tm2_taf(iv.Indice(0)) = iv.ValoreInteger
                    Case "tm2_lta" : g_db.tm2_lta(iv.Indice(0)) = iv.ValoreDouble
                    Case "tm2_din" : g_db.tm2_din(iv.Indice(0)) = iv.ValoreDouble
                    Case "tm2_des" : g_db.tm2_des(iv.Indice(0)) = iv.ValoreDouble
                    Case "tm2_dpr" : g_db.tm2_dpr(iv.Indice(0)) = iv.ValoreDouble
                    Case "tm2_acc" : g_db.tm2_acc(iv.Indice(0)) = iv.ValoreInteger
                    Case "tm2_cls" : g_db.tm2_cls(iv.Indice(0)) = iv.ValoreInteger
                    Case "tm2_prmi" : g_db.tm2_prmi(iv.Indice(0)) = iv.ValoreDouble
                    Case "tm2_prme" : g_db.tm2_prme(iv.Indice(0)) = iv.ValoreDouble
                    ' Replaces the 0 set at the top, only for the subscript given in this entry.
                    Case "tm2_ntri" : g_db.tm2_ntri(iv.Indice(0)) = iv.ValoreInteger
                    ' tm2_trih takes Doubles and tm2_trit Integers on the same two-subscript grid;
                    ' an entry with indices 2 and 4 and value 1.5 sets tm2_trih(2, 4) = 1.5, and
                    ' tm2_ntri(2) is neither read nor changed.
                    Case "tm2_trih" : g_db.tm2_trih(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tm2_trit" : g_db.tm2_trit(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    ' The integer is stored into the same array whose default is IniezioneIGU.
                    ' Subscripts the file leaves out keep that default.
                    Case "tm2_tinr" : g_db.tm2_tinr(iv.Indice(0)) = iv.ValoreInteger

                    ' tv2_nro is a scalar, tv2_connro a one-subscript count, and the tv2_con
                    ' arrays below take two subscripts; all three kinds are stored independently
                    ' of one another.
                    Case "tv2_nro" : g_db.tv2_nro = iv.ValoreInteger
                    Case "tv2_desc" : g_db.tv2_desc(iv.Indice(0)) = iv.Valore
                    Case "tv2_lta" : g_db.tv2_lta(iv.Indice(0)) = iv.ValoreDouble
                    Case "tv2_pth" : g_db.tv2_pth(iv.Indice(0)) = iv.ValoreDouble
                    Case "tv2_ptl" : g_db.tv2_ptl(iv.Indice(0)) = iv.ValoreDouble
                    Case "tv2_pts" : g_db.tv2_pts(iv.Indice(0)) = iv.ValoreDouble
                    Case "tv2_connro" : g_db.tv2_connro(iv.Indice(0)) = iv.ValoreInteger
                    ' For example, a "tv2_conh" entry with indices 0 and 2 and value 3.0 sets
                    ' tv2_conh(0, 2) = 3.0; the other tv2_con arrays at (0, 2) are filled only by
                    ' their own entries.
                    Case "tv2_conh" : g_db.tv2_conh(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tv2_condi" : g_db.tv2_condi(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tv2_conde" : g_db.tv2_conde(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tv2_conds" : g_db.tv2_conds(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tv2_conps" : g_db.tv2_conps(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tv2_conssi" : g_db.tv2_conssi(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tv2_consse" : g_db.tv2_consse(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    ' tv2_conacc and tv2_conacs are the two Integer arrays in this two-subscript
                    ' run; the others go through ValoreDouble.
                    Case "tv2_conacc" : g_db.tv2_conacc(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "tv2_conacs" : g_db.tv2_conacs(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    ' tv2_rcs is the only Boolean in the tv2_ group, and tv2_cls is the only
                    ' Integer among its one-subscript arrays besides tv2_connro.
                    Case "tv2_rcs" : g_db.tv2_rcs(iv.Indice(0)) = iv.ValoreBoolean
                    Case "tv2_cls" : g_db.tv2_cls(iv.Indice(0)) = iv.ValoreInteger

                    ' Key suffixes do not fix an array's rank across prefixes: tc2_cls and tc2_bar
                    ' take one subscript, but tg2_cls and tg2_bar take two, so a new Case has to
                    ' follow the rank of its own target array.
                    Case "tg2_nro" : g_db.tg2_nro = iv.ValoreInteger
                    Case "tg2_desc" : g_db.tg2_desc(iv.Indice(0)) = iv.Valore
                    Case "tg2_connro" : g_db.tg2_connro(iv.Indice(0)) = iv.ValoreInteger
                    Case "tg2_conh" : g_db.tg2_conh(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tg2_cons0" : g_db.tg2_cons0(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "tg2_cons1" : g_db.tg2_cons1(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    ' tg2_tip takes one subscript and sits among two-subscript tg2_ arrays; only
                    ' Indice(0) is read for it.
                    Case "tg2_tip" : g_db.tg2_tip(iv.Indice(0)) = iv.ValoreInteger
                    Case "tg2_conms" : g_db.tg2_conms(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "tg2_cls" : g_db.tg2_cls(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "tg2_bar" : g_db.tg2_bar(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "tg2_acc" : g_db.tg2_acc(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    ' The tg2_al_ and tg2_at_ arrays all take two subscripts, unlike the tc2_al_
                    ' and tc2_at_ groups, where several take one.
                    Case "tg2_al_cf" : g_db.tg2_al_cf(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tg2_al_frt" : g_db.tg2_al_frt(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "tg2_al_frnd" : g_db.tg2_al_frnd(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tg2_al_frcm" : g_db.tg2_al_frcm(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tg2_al_fpnd" : g_db.tg2_al_fpnd(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tg2_al_fpcm" : g_db.tg2_al_fpcm(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tg2_at_ts" : g_db.tg2_at_ts(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "tg2_at_lpnd" : g_db.tg2_at_lpnd(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tg2_at_lpcm" : g_db.tg2_at_lpcm(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tg2_at_ps" : g_db.tg2_at_ps(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tg2_at_fi" : g_db.tg2_at_fi(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble

                    ' Besides being stored, se2_nro sets the bound of the loop after End Try: with
                    ' se2_nro = 3 that loop calls se3_sezione_limiti for i = 0, 1 and 2, and a
                    ' negative se2_nro, like 0, gives no calls.
                    Case "se2_nro" : g_db.se2_nro = iv.ValoreInteger
                    ' se2_tipo, se2_desc and se2_ncon take one subscript, se2_tcon and se2_nver
                    ' take two, and se2_zver, se2_yver and se2_rver take three.
                    Case "se2_tipo" : g_db.se2_tipo(iv.Indice(0)) = iv.ValoreInteger
                    Case "se2_desc" : g_db.se2_desc(iv.Indice(0)) = iv.Valore
                    Case "se2_ncon" : g_db.se2_ncon(iv.Indice(0)) = iv.ValoreInteger
                    Case "se2_tcon" : g_db.se2_tcon(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "se2_nver" : g_db.se2_nver(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    ' Three subscripts, Indice(0), Indice(1) and Indice(2), map in that order to the
                    ' array's three dimensions.
                    Case "se2_zver" : g_db.se2_zver(iv.Indice(0), iv.Indice(1), iv.Indice(2)) = iv.ValoreDouble
                    ' For example, a "se2_yver" entry with indices 1, 0 and 5 and value 0.25 sets
                    ' se2_yver(1, 0, 5) = 0.25, leaving se2_zver and se2_rver at that position to
                    ' their own entries.
                    Case "se2_yver" : g_db.se2_yver(iv.Indice(0), iv.Indice(1), iv.Indice(2)) = iv.ValoreDouble
                    Case "se2_rver" : g_db.se2_rver(iv.Indice(0), iv.Indice(1), iv.Indice(2)) = iv.ValoreDouble
                    ' Older files store a single width under "se2_bw". It goes into se2_bwz, and
                    ' se2_bwy is reset to 0. Keys are applied in file order, so a "se2_bwy" read after
                    ' this line keeps its value, while one read before it is overwritten with 0.
                    Case "se2_bw" : g_db.se2_bwz(iv.Indice(0)) = iv.ValoreDouble : g_db.se2_bwy(iv.Indice(0)) = 0
                    ' A file that stores "se2_bwz" directly bypasses the se2_bwy reset done by the
                    ' "se2_bw" Case. If both "se2_bw" and "se2_bwz" appear for the same subscript,
                    ' the one read later decides se2_bwz.
                    Case "se2_bwz" : g_db.se2_bwz(iv.Indice(0)) = iv.ValoreDouble
                    Case "se2_bwy" : g_db.se2_bwy(iv.Indice(0)) = iv.ValoreDouble
                    ' se2_nrofer is a one-subscript Integer; the three arrays below take two
                    ' subscripts.
                    Case "se2_nrofer" : g_db.se2_nrofer(iv.Indice(0)) = iv.ValoreInteger
                    ' se2_Zfer, se2_Yfer and se2_Dfer are matched with a capital letter after the
                    ' underscore. Select Case on strings follows the Option Compare setting,
                    ' binary by default, so under it a key spelled "se2_zfer" would match no Case
                    ' and be skipped.
                    Case "se2_Zfer" : g_db.se2_Zfer(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "se2_Yfer" : g_db.se2_Yfer(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "se2_Dfer" : g_db.se2_Dfer(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble

                    ' The first five eo2_ keys are scalars, with eo2_desc taken as text and the
                    ' rest as Doubles; eo2_nver and eo2_npas are scalar counts, and the other eo2_
                    ' names are one-subscript arrays.
                    Case "eo2_desc" : g_db.eo2_desc = iv.Valore
                    Case "eo2_zppo" : g_db.eo2_zppo = iv.ValoreDouble
                    Case "eo2_hstr" : g_db.eo2_hstr = iv.ValoreDouble
                    Case "eo2_hmag" : g_db.eo2_hmag = iv.ValoreDouble
                    Case "eo2_fmag" : g_db.eo2_fmag = iv.ValoreDouble
                    Case "eo2_nver" : g_db.eo2_nver = iv.ValoreInteger
                    ' eo2_xver and eo2_yver are filled by separate entries at the same Indice(0),
                    ' so a missing entry for either leaves that slot with its earlier value.
                    Case "eo2_xver" : g_db.eo2_xver(iv.Indice(0)) = iv.ValoreDouble
                    Case "eo2_yver" : g_db.eo2_yver(iv.Indice(0)) = iv.ValoreDouble
                    Case "eo2_npas" : g_db.eo2_npas = iv.ValoreInteger
                    ' eo2_xpas through eo2_3pas share Indice(0); eo2_spas and eo2_3pas are
                    ' Integers, eo2_dpas is text from Valore, and the rest are Doubles.
                    Case "eo2_xpas" : g_db.eo2_xpas(iv.Indice(0)) = iv.ValoreDouble
                    Case "eo2_ypas" : g_db.eo2_ypas(iv.Indice(0)) = iv.ValoreDouble
                    Case "eo2_zpas" : g_db.eo2_zpas(iv.Indice(0)) = iv.ValoreDouble
                    Case "eo2_spas" : g_db.eo2_spas(iv.Indice(0)) = iv.ValoreInteger
                    Case "eo2_rpas" : g_db.eo2_rpas(iv.Indice(0)) = iv.ValoreDouble
                    Case "eo2_dpas" : g_db.eo2_dpas(iv.Indice(0)) = iv.Valore
                    Case "eo2_3pas" : g_db.eo2_3pas(iv.Indice(0)) = iv.ValoreInteger

                    ' cc2_orso is a single value read on its own; the cc2_ arrays below are indexed
                    ' separately.
                    Case "cc2_orso" : g_db.cc2_orso = iv.ValoreInteger
                    ' cc2_nro is a scalar; cc2_nome and cc2_desc are one-subscript text arrays,
                    ' cc2_tipo and cc2_nses Integers, and cc2_sism a Boolean.
                    Case "cc2_nro" : g_db.cc2_nro = iv.ValoreInteger
                    Case "cc2_nome" : g_db.cc2_nome(iv.Indice(0)) = iv.Valore
                    Case "cc2_desc" : g_db.cc2_desc(iv.Indice(0)) = iv.Valore
                    Case "cc2_tipo" : g_db.cc2_tipo(iv.Indice(0)) = iv.ValoreInteger
                    Case "cc2_sism" : g_db.cc2_sism(iv.Indice(0)) = iv.ValoreBoolean
                    Case "cc2_nses" : g_db.cc2_nses(iv.Indice(0)) = iv.ValoreInteger
                    ' Uses the same three-subscript layout as se2_zver.
                    Case "cc2_pspm" : g_db.cc2_pspm(iv.Indice(0), iv.Indice(1), iv.Indice(2)) = iv.ValoreInteger
                    ' cc2_pseo takes Integers in three subscripts like cc2_pspm; an entry with
                    ' indices 0, 1 and 2 and value 5 sets cc2_pseo(0, 1, 2) = 5.
                    Case "cc2_pseo" : g_db.cc2_pseo(iv.Indice(0), iv.Indice(1), iv.Indice(2)) = iv.ValoreInteger

                    ' The six ss2_ arrays are one-subscript Doubles beside the scalar ss2_nro;
                    ' their names carry a capital letter, so the Option Compare setting decides
                    ' whether differently cased keys match, as for se2_Zfer.
                    Case "ss2_nro" : g_db.ss2_nro = iv.ValoreInteger
                    Case "ss2_Nx" : g_db.ss2_Nx(iv.Indice(0)) = iv.ValoreDouble
                    Case "ss2_Ny" : g_db.ss2_Ny(iv.Indice(0)) = iv.ValoreDouble
                    Case "ss2_Nz" : g_db.ss2_Nz(iv.Indice(0)) = iv.ValoreDouble
                    Case "ss2_Mx" : g_db.ss2_Mx(iv.Indice(0)) = iv.ValoreDouble
                    Case "ss2_My" : g_db.ss2_My(iv.Indice(0)) = iv.ValoreDouble
                    Case "ss2_Mz" : g_db.ss2_Mz(iv.Indice(0)) = iv.ValoreDouble

                    ' tt2_nro is a scalar; tt2_nome and tt2_desc are two separate text arrays at
                    ' the same Indice(0).
                    Case "tt2_nro" : g_db.tt2_nro = iv.ValoreInteger
                    Case "tt2_nome" : g_db.tt2_nome(iv.Indice(0)) = iv.Valore
                    Case "tt2_desc" : g_db.tt2_desc(iv.Indice(0)) = iv.Valore
                    ' tt2_ucol is a Boolean per element, stored apart from the colour in tt2_col;
                    ' reading one never changes the other.
                    Case "tt2_ucol" : g_db.tt2_ucol(iv.Indice(0)) = iv.ValoreBoolean
                    ' A colour is stored as one 32-bit ARGB integer with alpha in the top byte, so
                    ' every opaque colour is a negative number. For example, -16777216 (&HFF000000) is
                    ' opaque black.
                    Case "tt2_col" : g_db.tt2_col(iv.Indice(0)) = Drawing.Color.FromArgb(iv.ValoreInteger)
                    ' tt2_tip, tt2_tecl, tt2_rore and tt2_roco are one-subscript Integers.
                    Case "tt2_tip" : g_db.tt2_tip(iv.Indice(0)) = iv.ValoreInteger
                    Case "tt2_tecl" : g_db.tt2_tecl(iv.Indice(0)) = iv.ValoreInteger
                    Case "tt2_rore" : g_db.tt2_rore(iv.Indice(0)) = iv.ValoreInteger
                    Case "tt2_roco" : g_db.tt2_roco(iv.Indice(0)) = iv.ValoreInteger
                    ' Three runs follow one pattern, a one-subscript Integer then two-subscript
                    ' arrays: tt2_nvcfi with text tt2_dscfi and Doubles tt2_c and tt2_fi, tt2_nvsu
                    ' with tt2_dssu and tt2_su, and tt2_nvqum with tt2_dsqum and tt2_qum.
                    Case "tt2_nvcfi" : g_db.tt2_nvcfi(iv.Indice(0)) = iv.ValoreInteger
                    ' For example, a "tt2_dscfi" entry with indices 2 and 0 stores its raw text in
                    ' tt2_dscfi(2, 0), while a "tt2_c" entry at the same indices fills tt2_c(2, 0)
                    ' with a Double.
                    Case "tt2_dscfi" : g_db.tt2_dscfi(iv.Indice(0), iv.Indice(1)) = iv.Valore
                    Case "tt2_c" : g_db.tt2_c(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tt2_fi" : g_db.tt2_fi(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tt2_nvsu" : g_db.tt2_nvsu(iv.Indice(0)) = iv.ValoreInteger
                    Case "tt2_dssu" : g_db.tt2_dssu(iv.Indice(0), iv.Indice(1)) = iv.Valore
                    Case "tt2_su" : g_db.tt2_su(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "tt2_nvqum" : g_db.tt2_nvqum(iv.Indice(0)) = iv.ValoreInteger
                    Case "tt2_dsqum" : g_db.tt2_dsqum(iv.Indice(0), iv.Indice(1)) = iv.Valore
                    Case "tt2_qum" : g_db.tt2_qum(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    ' tt2_gd, tt2_gt, tt2_mode1, tt2_modg1 and tt2_vs are one-subscript Doubles;
                    ' tt2_liqu is the one Integer among them.
                    Case "tt2_gd" : g_db.tt2_gd(iv.Indice(0)) = iv.ValoreDouble
                    Case "tt2_gt" : g_db.tt2_gt(iv.Indice(0)) = iv.ValoreDouble
                    Case "tt2_mode1" : g_db.tt2_mode1(iv.Indice(0)) = iv.ValoreDouble
                    Case "tt2_modg1" : g_db.tt2_modg1(iv.Indice(0)) = iv.ValoreDouble
                    Case "tt2_liqu" : g_db.tt2_liqu(iv.Indice(0)) = iv.ValoreInteger
                    Case "tt2_vs" : g_db.tt2_vs(iv.Indice(0)) = iv.ValoreDouble

                    ' st2_nro is a scalar and st2_nome a one-subscript text array; st2_strnro and
                    ' st2_falnro are one-subscript counts beside the two-subscript st2_str and
                    ' st2_fal arrays.
                    Case "st2_nro" : g_db.st2_nro = iv.ValoreInteger
                    Case "st2_nome" : g_db.st2_nome(iv.Indice(0)) = iv.Valore
                    Case "st2_strnro" : g_db.st2_strnro(iv.Indice(0)) = iv.ValoreInteger
                    ' st2_strtt takes Integers, st2_strz0 Doubles and st2_strdic Booleans, all
                    ' with two subscripts; st2_strz1, by contrast, takes only Indice(0).
                    Case "st2_strtt" : g_db.st2_strtt(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger
                    Case "st2_strz0" : g_db.st2_strz0(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "st2_strdic" : g_db.st2_strdic(iv.Indice(0), iv.Indice(1)) = iv.ValoreBoolean
                    Case "st2_strz1" : g_db.st2_strz1(iv.Indice(0)) = iv.ValoreDouble
                    Case "st2_falnro" : g_db.st2_falnro(iv.Indice(0)) = iv.ValoreInteger
                    ' st2_falz0, st2_falz1, st2_falgw and st2_falzp are Doubles and st2_falatt and
                    ' st2_faluzp Booleans, all on the same two-subscript grid.
                    Case "st2_falz0" : g_db.st2_falz0(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "st2_falz1" : g_db.st2_falz1(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "st2_falgw" : g_db.st2_falgw(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "st2_falatt" : g_db.st2_falatt(iv.Indice(0), iv.Indice(1)) = iv.ValoreBoolean
                    Case "st2_faluzp" : g_db.st2_faluzp(iv.Indice(0), iv.Indice(1)) = iv.ValoreBoolean
                    Case "st2_falzp" : g_db.st2_falzp(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    ' st2_cm_slu, st2_cm_slei, st2_cm_slel and st2_pfd are one-subscript Doubles.
                    Case "st2_cm_slu" : g_db.st2_cm_slu(iv.Indice(0)) = iv.ValoreDouble
                    Case "st2_cm_slei" : g_db.st2_cm_slei(iv.Indice(0)) = iv.ValoreDouble
                    Case "st2_cm_slel" : g_db.st2_cm_slel(iv.Indice(0)) = iv.ValoreDouble
                    Case "st2_pfd" : g_db.st2_pfd(iv.Indice(0)) = iv.ValoreDouble

                    ' ps2_ and pc2_ share one layout, a scalar count, a one-subscript text name, a
                    ' one-subscript Integer ptnro and a two-subscript ptz; they differ in the
                    ' other two-subscript arrays, ps2_ptn as Integer versus pc2_ptqc and pc2_ptfs
                    ' as Double.
                    Case "ps2_nro" : g_db.ps2_nro = iv.ValoreInteger
                    Case "ps2_nome" : g_db.ps2_nome(iv.Indice(0)) = iv.Valore
                    Case "ps2_ptnro" : g_db.ps2_ptnro(iv.Indice(0)) = iv.ValoreInteger
                    Case "ps2_ptz" : g_db.ps2_ptz(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    ' For example, a "ps2_ptn" entry with indices 0 and 3 and value 2 sets
                    ' ps2_ptn(0, 3) = 2.
                    Case "ps2_ptn" : g_db.ps2_ptn(iv.Indice(0), iv.Indice(1)) = iv.ValoreInteger

                    Case "pc2_nro" : g_db.pc2_nro = iv.ValoreInteger
                    Case "pc2_nome" : g_db.pc2_nome(iv.Indice(0)) = iv.Valore
                    Case "pc2_ptnro" : g_db.pc2_ptnro(iv.Indice(0)) = iv.ValoreInteger
                    ' pc2_ptz, pc2_ptqc and pc2_ptfs are written by separate entries on the same
                    ' grid, so a slot present for one may be absent for the others.
                    Case "pc2_ptz" : g_db.pc2_ptz(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "pc2_ptqc" : g_db.pc2_ptqc(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble
                    Case "pc2_ptfs" : g_db.pc2_ptfs(iv.Indice(0), iv.Indice(1)) = iv.ValoreDouble

                    ' Every qb2_ subgroup, asseg through avvit, has an _at Boolean and a _co
                    ' Double at the same Indice(0); they are distinct keys, so a file can carry
                    ' one without the other and the absent one keeps its earlier value.
                    Case "qb2_nro" : g_db.qb2_nro = iv.ValoreInteger
                    Case "qb2_desc" : g_db.qb2_desc(iv.Indice(0)) = iv.Valore
                    Case "qb2_asseg_at" : g_db.qb2_asseg_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_asseg_co" : g_db.qb2_asseg_co(iv.Indice(0)) = iv.ValoreDouble
                    ' qb2_asseg_pll and the four qb2_asseg_sd arrays are one-subscript Doubles
                    ' beside qb2_asseg_at and qb2_asseg_co.
                    Case "qb2_asseg_pll" : g_db.qb2_asseg_pll(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_asseg_sdi" : g_db.qb2_asseg_sdi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_asseg_sdt" : g_db.qb2_asseg_sdt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_asseg_sde" : g_db.qb2_asseg_sde(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_asseg_sdm" : g_db.qb2_asseg_sdm(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_vesic_at" : g_db.qb2_vesic_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_vesic_co" : g_db.qb2_vesic_co(iv.Indice(0)) = iv.ValoreDouble
                    ' qb2_vesic_mdp and qb2_vesic_mfp are Integers, each followed by a Double pair
                    ' ending in 0 and 1.
                    Case "qb2_vesic_mdp" : g_db.qb2_vesic_mdp(iv.Indice(0)) = iv.ValoreInteger
                    Case "qb2_vesic_dp0" : g_db.qb2_vesic_dp0(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_vesic_dp1" : g_db.qb2_vesic_dp1(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_vesic_mfp" : g_db.qb2_vesic_mfp(iv.Indice(0)) = iv.ValoreInteger
                    Case "qb2_vesic_fp0" : g_db.qb2_vesic_fp0(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_vesic_fp1" : g_db.qb2_vesic_fp1(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_prspt_at" : g_db.qb2_prspt_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_prspt_co" : g_db.qb2_prspt_co(iv.Indice(0)) = iv.ValoreDouble
                    ' qb2_prspt_ts and qb2_prcpt_ts are Integers; qb2_prcpt_nd is a Double found
                    ' only in the prcpt subgroup.
                    Case "qb2_prspt_ts" : g_db.qb2_prspt_ts(iv.Indice(0)) = iv.ValoreInteger
                    Case "qb2_prcpt_at" : g_db.qb2_prcpt_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_prcpt_co" : g_db.qb2_prcpt_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_prcpt_ts" : g_db.qb2_prcpt_ts(iv.Indice(0)) = iv.ValoreInteger
                    Case "qb2_prcpt_nd" : g_db.qb2_prcpt_nd(iv.Indice(0)) = iv.ValoreDouble
                    ' qb2_jalan_, qb2_reone_ and qb2_berez_ hold only the _at and _co pair.
                    Case "qb2_jalan_at" : g_db.qb2_jalan_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_jalan_co" : g_db.qb2_jalan_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_reone_at" : g_db.qb2_reone_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_reone_co" : g_db.qb2_reone_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_berez_at" : g_db.qb2_berez_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_berez_co" : g_db.qb2_berez_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_coesi_at" : g_db.qb2_coesi_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_coesi_co" : g_db.qb2_coesi_co(iv.Indice(0)) = iv.ValoreDouble
                    ' qb2_coesi_tnc is an Integer, qb2_coesi_nc0 a Double and qb2_coesi_urc a
                    ' Boolean, all one-subscript.
                    Case "qb2_coesi_tnc" : g_db.qb2_coesi_tnc(iv.Indice(0)) = iv.ValoreInteger
                    Case "qb2_coesi_nc0" : g_db.qb2_coesi_nc0(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_coesi_urc" : g_db.qb2_coesi_urc(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_asgit_at" : g_db.qb2_asgit_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_asgit_co" : g_db.qb2_asgit_co(iv.Indice(0)) = iv.ValoreDouble
                    ' In the qb2_asgit_ subgroup mqb, nqn, ncc and mzc are Integers, nqcor is a
                    ' Boolean, and nq0, nc0 and zc0 are Doubles.
                    Case "qb2_asgit_mqb" : g_db.qb2_asgit_mqb(iv.Indice(0)) = iv.ValoreInteger
                    Case "qb2_asgit_nqn" : g_db.qb2_asgit_nqn(iv.Indice(0)) = iv.ValoreInteger
                    Case "qb2_asgit_nqcor" : g_db.qb2_asgit_nqcor(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_asgit_nq0" : g_db.qb2_asgit_nq0(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_asgit_ncc" : g_db.qb2_asgit_ncc(iv.Indice(0)) = iv.ValoreInteger
                    Case "qb2_asgit_nc0" : g_db.qb2_asgit_nc0(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_asgit_mzc" : g_db.qb2_asgit_mzc(iv.Indice(0)) = iv.ValoreInteger
                    Case "qb2_asgit_zc0" : g_db.qb2_asgit_zc0(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_rocci_at" : g_db.qb2_rocci_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_rocci_co" : g_db.qb2_rocci_co(iv.Indice(0)) = iv.ValoreDouble
                    ' qb2_rocci_mpq is an Integer followed by the Doubles qb2_rocci_mpq0 and
                    ' qb2_rocci_mpq1.
                    Case "qb2_rocci_mpq" : g_db.qb2_rocci_mpq(iv.Indice(0)) = iv.ValoreInteger
                    Case "qb2_rocci_mpq0" : g_db.qb2_rocci_mpq0(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_rocci_mpq1" : g_db.qb2_rocci_mpq1(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_avvit_at" : g_db.qb2_avvit_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qb2_avvit_co" : g_db.qb2_avvit_co(iv.Indice(0)) = iv.ValoreDouble
                    ' qb2_avvit_mqb is an Integer; qb2_avvit_ncqcm and qb2_avvit_conc0 are
                    ' Doubles.
                    Case "qb2_avvit_mqb" : g_db.qb2_avvit_mqb(iv.Indice(0)) = iv.ValoreInteger
                    Case "qb2_avvit_ncqcm" : g_db.qb2_avvit_ncqcm(iv.Indice(0)) = iv.ValoreDouble
                    Case "qb2_avvit_conc0" : g_db.qb2_avvit_conc0(iv.Indice(0)) = iv.ValoreDouble

                    ' Every qs2_ subgroup, asseg through avvit, also has an _at Boolean and a _co
                    ' Double at Indice(0), read as separate keys just as in the qb2_ block.
                    Case "qs2_nro" : g_db.qs2_nro = iv.ValoreInteger
                    Case "qs2_desc" : g_db.qs2_desc(iv.Indice(0)) = iv.Valore
                    Case "qs2_asseg_at" : g_db.qs2_asseg_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_asseg_co" : g_db.qs2_asseg_co(iv.Indice(0)) = iv.ValoreDouble
                    ' qs2_asseg_fsc, qs2_asseg_fst, qs2_asseg_sdc and qs2_asseg_sdt are
                    ' one-subscript Doubles.
                    Case "qs2_asseg_fsc" : g_db.qs2_asseg_fsc(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_asseg_fst" : g_db.qs2_asseg_fst(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_asseg_sdc" : g_db.qs2_asseg_sdc(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_asseg_sdt" : g_db.qs2_asseg_sdt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_at" : g_db.qs2_gener_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_gener_co" : g_db.qs2_gener_co(iv.Indice(0)) = iv.ValoreDouble
                    ' qs2_gener_mk is an Integer and qs2_gener_k a Double; the twelve keys after
                    ' them come in _pi and _pt pairs for k1, k1cp, k1co, k1a, k1l and k1sa.
                    Case "qs2_gener_mk" : g_db.qs2_gener_mk(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_gener_k" : g_db.qs2_gener_k(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1_pi" : g_db.qs2_gener_k1_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1_pt" : g_db.qs2_gener_k1_pt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1cp_pi" : g_db.qs2_gener_k1cp_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1cp_pt" : g_db.qs2_gener_k1cp_pt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1co_pi" : g_db.qs2_gener_k1co_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1co_pt" : g_db.qs2_gener_k1co_pt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1a_pi" : g_db.qs2_gener_k1a_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1a_pt" : g_db.qs2_gener_k1a_pt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1l_pi" : g_db.qs2_gener_k1l_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1l_pt" : g_db.qs2_gener_k1l_pt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1sa_pi" : g_db.qs2_gener_k1sa_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_k1sa_pt" : g_db.qs2_gener_k1sa_pt(iv.Indice(0)) = iv.ValoreDouble
                    ' qs2_gener_md and qs2_gener_d mirror mk and k, with the same six _pi and _pt
                    ' pairs for d1, d1cp, d1co, d1a, d1l and d1sa, then qs2_gener_dp as a last
                    ' Double.
                    Case "qs2_gener_md" : g_db.qs2_gener_md(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_gener_d" : g_db.qs2_gener_d(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1_pi" : g_db.qs2_gener_d1_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1_pt" : g_db.qs2_gener_d1_pt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1cp_pi" : g_db.qs2_gener_d1cp_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1cp_pt" : g_db.qs2_gener_d1cp_pt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1co_pi" : g_db.qs2_gener_d1co_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1co_pt" : g_db.qs2_gener_d1co_pt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1a_pi" : g_db.qs2_gener_d1a_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1a_pt" : g_db.qs2_gener_d1a_pt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1l_pi" : g_db.qs2_gener_d1l_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1l_pt" : g_db.qs2_gener_d1l_pt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1sa_pi" : g_db.qs2_gener_d1sa_pi(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_d1sa_pt" : g_db.qs2_gener_d1sa_pt(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_gener_dp" : g_db.qs2_gener_dp(iv.Indice(0)) = iv.ValoreDouble
                    ' qs2_kulha_pk is the one Integer in the kulha subgroup; df, kk and dp are
                    ' Doubles.
                    Case "qs2_kulha_at" : g_db.qs2_kulha_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_kulha_co" : g_db.qs2_kulha_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_kulha_df" : g_db.qs2_kulha_df(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_kulha_pk" : g_db.qs2_kulha_pk(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_kulha_kk" : g_db.qs2_kulha_kk(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_kulha_dp" : g_db.qs2_kulha_dp(iv.Indice(0)) = iv.ValoreDouble
                    ' qs2_meyer_, qs2_debee_, qs2_reese_ and qs2_reone_ hold only the _at and _co
                    ' pair.
                    Case "qs2_meyer_at" : g_db.qs2_meyer_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_meyer_co" : g_db.qs2_meyer_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_debee_at" : g_db.qs2_debee_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_debee_co" : g_db.qs2_debee_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_reese_at" : g_db.qs2_reese_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_reese_co" : g_db.qs2_reese_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_reone_at" : g_db.qs2_reone_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_reone_co" : g_db.qs2_reone_co(iv.Indice(0)) = iv.ValoreDouble
                    ' qs2_meard_gc and qs2_meard_zm are one-subscript Doubles after the pair.
                    Case "qs2_meard_at" : g_db.qs2_meard_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_meard_co" : g_db.qs2_meard_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_meard_gc" : g_db.qs2_meard_gc(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_meard_zm" : g_db.qs2_meard_zm(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_at" : g_db.qs2_malfa_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_malfa_co" : g_db.qs2_malfa_co(iv.Indice(0)) = iv.ValoreDouble
                    ' qs2_malfa_mi and qs2_malfa_mt are Integers; the sixteen malfa keys after
                    ' them are all Doubles at Indice(0).
                    Case "qs2_malfa_mi" : g_db.qs2_malfa_mi(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_malfa_mt" : g_db.qs2_malfa_mt(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_malfa_mi0a" : g_db.qs2_malfa_mi0a(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mt0a" : g_db.qs2_malfa_mt0a(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mt1a" : g_db.qs2_malfa_mt1a(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mt2p" : g_db.qs2_malfa_mt2p(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mi2a" : g_db.qs2_malfa_mi2a(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mt3a" : g_db.qs2_malfa_mt3a(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mi2acp" : g_db.qs2_malfa_mi2acp(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mt3acp" : g_db.qs2_malfa_mt3acp(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mi2aco" : g_db.qs2_malfa_mi2aco(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mt3aco" : g_db.qs2_malfa_mt3aco(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mi2aa" : g_db.qs2_malfa_mi2aa(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mt3aa" : g_db.qs2_malfa_mt3aa(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mi2al" : g_db.qs2_malfa_mi2al(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mt3al" : g_db.qs2_malfa_mt3al(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mi2asa" : g_db.qs2_malfa_mi2asa(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_malfa_mt3asa" : g_db.qs2_malfa_mt3asa(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_mbeta_at" : g_db.qs2_mbeta_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_mbeta_co" : g_db.qs2_mbeta_co(iv.Indice(0)) = iv.ValoreDouble
                    ' qs2_mbeta_mb is an Integer; qs2_mbeta_mb0d and qs2_mbeta_mb0k are Doubles.
                    Case "qs2_mbeta_mb" : g_db.qs2_mbeta_mb(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_mbeta_mb0d" : g_db.qs2_mbeta_mb0d(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_mbeta_mb0k" : g_db.qs2_mbeta_mb0k(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_busdo_at" : g_db.qs2_busdo_at(iv.Indice(0)) = iv.ValoreBoolean
                    ' qs2_busdo_co and qs2_busdo_cd are Doubles and qs2_busdo_mqs an Integer; the
                    ' injection type comes in through one of the two keys below.
                    Case "qs2_busdo_co" : g_db.qs2_busdo_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_busdo_cd" : g_db.qs2_busdo_cd(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_busdo_mqs" : g_db.qs2_busdo_mqs(iv.Indice(0)) = iv.ValoreInteger
                    ' Older key for the injection type. The value 1 maps to Tubo21Es6 and every other
                    ' integer maps to Es2Es4.
                    Case "qs2_busdo_ti"
                        ' For example, Indice(0) = 4 with value 1 sets qs2_busdo_tin(4) to
                        ' Tubo21Es6, while values 0, 2 or -1 at that subscript all give Es2Es4,
                        ' because only equality with 1 is tested.
                        If iv.ValoreInteger = 1 Then
                            g_db.qs2_busdo_tin(iv.Indice(0)) = OmniaIS.GeoPaloMetQsBustamanteDoix.TipoIniezione.Tubo21Es6
                        Else
                            g_db.qs2_busdo_tin(iv.Indice(0)) = OmniaIS.GeoPaloMetQsBustamanteDoix.TipoIniezione.Es2Es4
                        End If
                    ' Newer files store the enum value itself. If a file holds both this key and
                    ' "qs2_busdo_ti", whichever is read last decides qs2_busdo_tin.
                    Case "qs2_busdo_tin" : g_db.qs2_busdo_tin(iv.Indice(0)) = iv.ValoreInteger
                    ' qs2_busdo_bp_cn and qs2_busdo_bp_cs are one-subscript Doubles.
                    Case "qs2_busdo_bp_cn" : g_db.qs2_busdo_bp_cn(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_busdo_bp_cs" : g_db.qs2_busdo_bp_cs(iv.Indice(0)) = iv.ValoreDouble

                    ' qs2_asgit_mqs, qs2_asgit_qsc and qs2_asgit_mzc are Integers, qs2_asgit_ckn
                    ' and qs2_asgit_zc0 Doubles, and qs2_asgit_lqn a Boolean.
                    Case "qs2_asgit_at" : g_db.qs2_asgit_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_asgit_co" : g_db.qs2_asgit_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_asgit_mqs" : g_db.qs2_asgit_mqs(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_asgit_ckn" : g_db.qs2_asgit_ckn(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_asgit_qsc" : g_db.qs2_asgit_qsc(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_asgit_mzc" : g_db.qs2_asgit_mzc(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_asgit_zc0" : g_db.qs2_asgit_zc0(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_asgit_lqn" : g_db.qs2_asgit_lqn(iv.Indice(0)) = iv.ValoreBoolean
                    ' qs2_rocci_rfq is a Double; mfm and mrf are Integers, each followed by
                    ' Doubles, mfm1r and mfm1f for the first and mrf1 and mrf2 for the second.
                    Case "qs2_rocci_at" : g_db.qs2_rocci_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_rocci_co" : g_db.qs2_rocci_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_rocci_rfq" : g_db.qs2_rocci_rfq(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_rocci_mfm" : g_db.qs2_rocci_mfm(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_rocci_mfm1r" : g_db.qs2_rocci_mfm1r(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_rocci_mfm1f" : g_db.qs2_rocci_mfm1f(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_rocci_mrf" : g_db.qs2_rocci_mrf(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_rocci_mrf1" : g_db.qs2_rocci_mrf1(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_rocci_mrf2" : g_db.qs2_rocci_mrf2(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_avvit_at" : g_db.qs2_avvit_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "qs2_avvit_co" : g_db.qs2_avvit_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_avvit_mqs" : g_db.qs2_avvit_mqs(iv.Indice(0)) = iv.ValoreInteger
                    ' From mknca to maccs1 the avvit keys alternate an Integer with a Double of
                    ' the same name plus 1, for mknca, mkncs, mdnca, mdncs, macca and maccs. For
                    ' example, "qs2_avvit_macca" with Indice(0) = 0 fills qs2_avvit_macca(0) as an
                    ' Integer, and "qs2_avvit_macca1" fills qs2_avvit_macca1(0) as a Double.
                    Case "qs2_avvit_mknca" : g_db.qs2_avvit_mknca(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_avvit_mknca1" : g_db.qs2_avvit_mknca1(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_avvit_mkncs" : g_db.qs2_avvit_mkncs(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_avvit_mkncs1" : g_db.qs2_avvit_mkncs1(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_avvit_mdnca" : g_db.qs2_avvit_mdnca(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_avvit_mdnca1" : g_db.qs2_avvit_mdnca1(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_avvit_mdncs" : g_db.qs2_avvit_mdncs(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_avvit_mdncs1" : g_db.qs2_avvit_mdncs1(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_avvit_macca" : g_db.qs2_avvit_macca(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_avvit_macca1" : g_db.qs2_avvit_macca1(iv.Indice(0)) = iv.ValoreDouble
                    Case "qs2_avvit_maccs" : g_db.qs2_avvit_maccs(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_avvit_maccs1" : g_db.qs2_avvit_maccs1(iv.Indice(0)) = iv.ValoreDouble
                    ' qs2_avvit_mzc and qs2_avvit_zc0 repeat the Integer and Double pairing seen
                    ' in qb2_asgit_ and qs2_asgit_.
                    Case "qs2_avvit_mzc" : g_db.qs2_avvit_mzc(iv.Indice(0)) = iv.ValoreInteger
                    Case "qs2_avvit_zc0" : g_db.qs2_avvit_zc0(iv.Indice(0)) = iv.ValoreDouble

                    ' ra2_ has no _at and _co pairs: ra2_metodo is an Integer per element, and the
                    ' asseg, meyad and ghaly keys that follow are one-subscript arrays.
                    Case "ra2_nro" : g_db.ra2_nro = iv.ValoreInteger
                    Case "ra2_desc" : g_db.ra2_desc(iv.Indice(0)) = iv.Valore
                    Case "ra2_metodo" : g_db.ra2_metodo(iv.Indice(0)) = iv.ValoreInteger
                    Case "ra2_asseg_rat" : g_db.ra2_asseg_rat(iv.Indice(0)) = iv.ValoreDouble
                    Case "ra2_asseg_sdt" : g_db.ra2_asseg_sdt(iv.Indice(0)) = iv.ValoreDouble
                    Case "ra2_meyad_dp" : g_db.ra2_meyad_dp(iv.Indice(0)) = iv.ValoreDouble
                    ' ra2_ghaly_tdr, ra2_ghaly_dr0, ra2_ghaly_tfi and ra2_ghaly_tgd go through
                    ' ValoreInteger, while ra2_ghaly_fi0 and ra2_ghaly_gd0 go through
                    ' ValoreDouble.
                    Case "ra2_ghaly_tdr" : g_db.ra2_ghaly_tdr(iv.Indice(0)) = iv.ValoreInteger
                    Case "ra2_ghaly_dr0" : g_db.ra2_ghaly_dr0(iv.Indice(0)) = iv.ValoreInteger
                    Case "ra2_ghaly_tfi" : g_db.ra2_ghaly_tfi(iv.Indice(0)) = iv.ValoreInteger
                    Case "ra2_ghaly_fi0" : g_db.ra2_ghaly_fi0(iv.Indice(0)) = iv.ValoreDouble
                    Case "ra2_ghaly_tgd" : g_db.ra2_ghaly_tgd(iv.Indice(0)) = iv.ValoreInteger
                    Case "ra2_ghaly_gd0" : g_db.ra2_ghaly_gd0(iv.Indice(0)) = iv.ValoreDouble

                    ' tr2_ returns to the _at and _co pairs, for asseg, coesi, brhan and broms;
                    ' tr2_asseg_plc, tr2_coesi_dp and tr2_coesi_kc are Doubles.
                    Case "tr2_nro" : g_db.tr2_nro = iv.ValoreInteger
                    Case "tr2_desc" : g_db.tr2_desc(iv.Indice(0)) = iv.Valore
                    Case "tr2_asseg_at" : g_db.tr2_asseg_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "tr2_asseg_co" : g_db.tr2_asseg_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "tr2_asseg_plc" : g_db.tr2_asseg_plc(iv.Indice(0)) = iv.ValoreDouble
                    Case "tr2_coesi_at" : g_db.tr2_coesi_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "tr2_coesi_co" : g_db.tr2_coesi_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "tr2_coesi_dp" : g_db.tr2_coesi_dp(iv.Indice(0)) = iv.ValoreDouble
                    Case "tr2_coesi_kc" : g_db.tr2_coesi_kc(iv.Indice(0)) = iv.ValoreDouble
                    Case "tr2_brhan_at" : g_db.tr2_brhan_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "tr2_brhan_co" : g_db.tr2_brhan_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "tr2_broms_at" : g_db.tr2_broms_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "tr2_broms_co" : g_db.tr2_broms_co(iv.Indice(0)) = iv.ValoreDouble
                    ' tr2_broms_mpl is the only Integer in the tr2_ block.
                    Case "tr2_broms_mpl" : g_db.tr2_broms_mpl(iv.Indice(0)) = iv.ValoreInteger

                    ' ks2_ keeps the _at and _co pairs, for asseg, linea and palto.
                    Case "ks2_nro" : g_db.ks2_nro = iv.ValoreInteger
                    Case "ks2_desc" : g_db.ks2_desc(iv.Indice(0)) = iv.Valore
                    Case "ks2_asseg_at" : g_db.ks2_asseg_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "ks2_asseg_co" : g_db.ks2_asseg_co(iv.Indice(0)) = iv.ValoreDouble
                    Case "ks2_asseg_kso" : g_db.ks2_asseg_kso(iv.Indice(0)) = iv.ValoreDouble
                    Case "ks2_linea_at" : g_db.ks2_linea_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "ks2_linea_co" : g_db.ks2_linea_co(iv.Indice(0)) = iv.ValoreDouble
                    ' ks2_linea_mks is an Integer; ks2_linea_ta, ks2_linea_cb and ks2_linea_ki are
                    ' Doubles.
                    Case "ks2_linea_mks" : g_db.ks2_linea_mks(iv.Indice(0)) = iv.ValoreInteger
                    Case "ks2_linea_ta" : g_db.ks2_linea_ta(iv.Indice(0)) = iv.ValoreDouble
                    Case "ks2_linea_cb" : g_db.ks2_linea_cb(iv.Indice(0)) = iv.ValoreDouble
                    Case "ks2_linea_ki" : g_db.ks2_linea_ki(iv.Indice(0)) = iv.ValoreDouble
                    Case "ks2_palto_at" : g_db.ks2_palto_at(iv.Indice(0)) = iv.ValoreBoolean
                    Case "ks2_palto_co" : g_db.ks2_palto_co(iv.Indice(0)) = iv.ValoreDouble
                    ' ks2_palto_mkl and ks2_palto_men are Integers, each followed by a Double,
                    ' ks2_palto_kl and ks2_palto_en.
                    Case "ks2_palto_mkl" : g_db.ks2_palto_mkl(iv.Indice(0)) = iv.ValoreInteger
                    Case "ks2_palto_kl" : g_db.ks2_palto_kl(iv.Indice(0)) = iv.ValoreDouble
                    Case "ks2_palto_men" : g_db.ks2_palto_men(iv.Indice(0)) = iv.ValoreInteger
                    Case "ks2_palto_en" : g_db.ks2_palto_en(iv.Indice(0)) = iv.ValoreDouble

                    ' Every sd2_ key is a single integer with no per-element index, so each name can
                    ' appear only once to matter.
                    Case "sd2_qb_inf_nco" : g_db.sd2_qb_inf_nco = iv.ValoreInteger
                    ' The 75 sd2_ keys form a grid: five prefixes qb, qs, ra, tr and ks, five
                    ' middles inf, tri, eli, mic and avv, and three endings nco, coe and roc, each
                    ' combination its own scalar field.
                    Case "sd2_qb_inf_coe" : g_db.sd2_qb_inf_coe = iv.ValoreInteger
                    Case "sd2_qb_inf_roc" : g_db.sd2_qb_inf_roc = iv.ValoreInteger
                    Case "sd2_qb_tri_nco" : g_db.sd2_qb_tri_nco = iv.ValoreInteger
                    Case "sd2_qb_tri_coe" : g_db.sd2_qb_tri_coe = iv.ValoreInteger
                    Case "sd2_qb_tri_roc" : g_db.sd2_qb_tri_roc = iv.ValoreInteger
                    Case "sd2_qb_eli_nco" : g_db.sd2_qb_eli_nco = iv.ValoreInteger
                    Case "sd2_qb_eli_coe" : g_db.sd2_qb_eli_coe = iv.ValoreInteger
                    Case "sd2_qb_eli_roc" : g_db.sd2_qb_eli_roc = iv.ValoreInteger
                    Case "sd2_qb_mic_nco" : g_db.sd2_qb_mic_nco = iv.ValoreInteger
                    Case "sd2_qb_mic_coe" : g_db.sd2_qb_mic_coe = iv.ValoreInteger
                    Case "sd2_qb_mic_roc" : g_db.sd2_qb_mic_roc = iv.ValoreInteger
                    Case "sd2_qb_avv_nco" : g_db.sd2_qb_avv_nco = iv.ValoreInteger
                    Case "sd2_qb_avv_coe" : g_db.sd2_qb_avv_coe = iv.ValoreInteger
                    Case "sd2_qb_avv_roc" : g_db.sd2_qb_avv_roc = iv.ValoreInteger
                    ' The qs block repeats the qb block name for name with qs in place of qb, and
                    ' the ra, tr and ks blocks below do the same, so each middle and ending
                    ' appears once per block.
                    Case "sd2_qs_inf_nco" : g_db.sd2_qs_inf_nco = iv.ValoreInteger
                    Case "sd2_qs_inf_coe" : g_db.sd2_qs_inf_coe = iv.ValoreInteger
                    Case "sd2_qs_inf_roc" : g_db.sd2_qs_inf_roc = iv.ValoreInteger
                    Case "sd2_qs_tri_nco" : g_db.sd2_qs_tri_nco = iv.ValoreInteger
                    Case "sd2_qs_tri_coe" : g_db.sd2_qs_tri_coe = iv.ValoreInteger
                    Case "sd2_qs_tri_roc" : g_db.sd2_qs_tri_roc = iv.ValoreInteger
                    Case "sd2_qs_eli_nco" : g_db.sd2_qs_eli_nco = iv.ValoreInteger
                    Case "sd2_qs_eli_coe" : g_db.sd2_qs_eli_coe = iv.ValoreInteger
                    Case "sd2_qs_eli_roc" : g_db.sd2_qs_eli_roc = iv.ValoreInteger
                    Case "sd2_qs_mic_nco" : g_db.sd2_qs_mic_nco = iv.ValoreInteger
                    Case "sd2_qs_mic_coe" : g_db.sd2_qs_mic_coe = iv.ValoreInteger
                    Case "sd2_qs_mic_roc" : g_db.sd2_qs_mic_roc = iv.ValoreInteger
                    Case "sd2_qs_avv_nco" : g_db.sd2_qs_avv_nco = iv.ValoreInteger
                    Case "sd2_qs_avv_coe" : g_db.sd2_qs_avv_coe = iv.ValoreInteger
                    Case "sd2_qs_avv_roc" : g_db.sd2_qs_avv_roc = iv.ValoreInteger
                    Case "sd2_ra_inf_nco" : g_db.sd2_ra_inf_nco = iv.ValoreInteger
                    Case "sd2_ra_inf_coe" : g_db.sd2_ra_inf_coe = iv.ValoreInteger
                    Case "sd2_ra_inf_roc" : g_db.sd2_ra_inf_roc = iv.ValoreInteger
                    Case "sd2_ra_tri_nco" : g_db.sd2_ra_tri_nco = iv.ValoreInteger
                    Case "sd2_ra_tri_coe" : g_db.sd2_ra_tri_coe = iv.ValoreInteger
                    Case "sd2_ra_tri_roc" : g_db.sd2_ra_tri_roc = iv.ValoreInteger
                    Case "sd2_ra_eli_nco" : g_db.sd2_ra_eli_nco = iv.ValoreInteger
                    Case "sd2_ra_eli_coe" : g_db.sd2_ra_eli_coe = iv.ValoreInteger
                    Case "sd2_ra_eli_roc" : g_db.sd2_ra_eli_roc = iv.ValoreInteger
                    Case "sd2_ra_mic_nco" : g_db.sd2_ra_mic_nco = iv.ValoreInteger
                    Case "sd2_ra_mic_coe" : g_db.sd2_ra_mic_coe = iv.ValoreInteger
                    Case "sd2_ra_mic_roc" : g_db.sd2_ra_mic_roc = iv.ValoreInteger
                    Case "sd2_ra_avv_nco" : g_db.sd2_ra_avv_nco = iv.ValoreInteger
                    Case "sd2_ra_avv_coe" : g_db.sd2_ra_avv_coe = iv.ValoreInteger
                    Case "sd2_ra_avv_roc" : g_db.sd2_ra_avv_roc = iv.ValoreInteger
                    Case "sd2_tr_inf_nco" : g_db.sd2_tr_inf_nco = iv.ValoreInteger
                    Case "sd2_tr_inf_coe" : g_db.sd2_tr_inf_coe = iv.ValoreInteger
                    Case "sd2_tr_inf_roc" : g_db.sd2_tr_inf_roc = iv.ValoreInteger
                    Case "sd2_tr_tri_nco" : g_db.sd2_tr_tri_nco = iv.ValoreInteger
                    Case "sd2_tr_tri_coe" : g_db.sd2_tr_tri_coe = iv.ValoreInteger
                    Case "sd2_tr_tri_roc" : g_db.sd2_tr_tri_roc = iv.ValoreInteger
                    Case "sd2_tr_eli_nco" : g_db.sd2_tr_eli_nco = iv.ValoreInteger
                    Case "sd2_tr_eli_coe" : g_db.sd2_tr_eli_coe = iv.ValoreInteger
                    Case "sd2_tr_eli_roc" : g_db.sd2_tr_eli_roc = iv.ValoreInteger
                    Case "sd2_tr_mic_nco" : g_db.sd2_tr_mic_nco = iv.ValoreInteger
                    Case "sd2_tr_mic_coe" : g_db.sd2_tr_mic_coe = iv.ValoreInteger
                    Case "sd2_tr_mic_roc" : g_db.sd2_tr_mic_roc = iv.ValoreInteger
                    Case "sd2_tr_avv_nco" : g_db.sd2_tr_avv_nco = iv.ValoreInteger
                    Case "sd2_tr_avv_coe" : g_db.sd2_tr_avv_coe = iv.ValoreInteger
                    Case "sd2_tr_avv_roc" : g_db.sd2_tr_avv_roc = iv.ValoreInteger
                    Case "sd2_ks_inf_nco" : g_db.sd2_ks_inf_nco = iv.ValoreInteger
                    Case "sd2_ks_inf_coe" : g_db.sd2_ks_inf_coe = iv.ValoreInteger
                    Case "sd2_ks_inf_roc" : g_db.sd2_ks_inf_roc = iv.ValoreInteger
                    Case "sd2_ks_tri_nco" : g_db.sd2_ks_tri_nco = iv.ValoreInteger
                    Case "sd2_ks_tri_coe" : g_db.sd2_ks_tri_coe = iv.ValoreInteger
                    Case "sd2_ks_tri_roc" : g_db.sd2_ks_tri_roc = iv.ValoreInteger
                    Case "sd2_ks_eli_nco" : g_db.sd2_ks_eli_nco = iv.ValoreInteger
                    Case "sd2_ks_eli_coe" : g_db.sd2_ks_eli_coe = iv.ValoreInteger
                    Case "sd2_ks_eli_roc" : g_db.sd2_ks_eli_roc = iv.ValoreInteger
                    Case "sd2_ks_mic_nco" : g_db.sd2_ks_mic_nco = iv.ValoreInteger
                    Case "sd2_ks_mic_coe" : g_db.sd2_ks_mic_coe = iv.ValoreInteger
                    Case "sd2_ks_mic_roc" : g_db.sd2_ks_mic_roc = iv.ValoreInteger
                    Case "sd2_ks_avv_nco" : g_db.sd2_ks_avv_nco = iv.ValoreInteger
                    Case "sd2_ks_avv_coe" : g_db.sd2_ks_avv_coe = iv.ValoreInteger
                    Case "sd2_ks_avv_roc" : g_db.sd2_ks_avv_roc = iv.ValoreInteger

                    ' vv2_liq_mcal, vv2_ccr_mcal and vv2_ici_mcal are scalar Integers, one per
                    ' vv2_ subgroup, each read on its own.
                    Case "vv2_liq_mcal" : g_db.vv2_liq_mcal = iv.ValoreInteger
                    Case "vv2_liq_zmax" : g_db.vv2_liq_zmax = iv.ValoreDouble
                    ' vv2_liq_1_crr_spt and vv2_liq_1_crr_cpt are independent Booleans.
                    Case "vv2_liq_1_crr_spt" : g_db.vv2_liq_1_crr_spt = iv.ValoreBoolean
                    Case "vv2_liq_1_crr_cpt" : g_db.vv2_liq_1_crr_cpt = iv.ValoreBoolean
                    Case "vv2_ccr_mcal" : g_db.vv2_ccr_mcal = iv.ValoreInteger
                    Case "vv2_ccr_fspk" : g_db.vv2_ccr_fspk = iv.ValoreDouble
                    Case "vv2_ici_mcal" : g_db.vv2_ici_mcal = iv.ValoreInteger
                    ' vv2_ici_1_fri is an Integer and vv2_ici_1_fri1_delta a Double; vv2_ici_ndmom
                    ' is the last vv2_ key.
                    Case "vv2_ici_1_fri" : g_db.vv2_ici_1_fri = iv.ValoreInteger
                    Case "vv2_ici_1_fri1_delta" : g_db.vv2_ici_1_fri1_delta = iv.ValoreDouble
                    Case "vv2_ici_ndmom" : g_db.vv2_ici_ndmom = iv.ValoreDouble

                    ' From here to the wz2_ keys, every no2_ target is a scalar except the
                    ' tab6p4piv, tab6p6piii, cls, bar and acc arrays; no2_norma, no2_n08_meta and
                    ' no2_n08_appr are Integers.
                    Case "no2_norma" : g_db.no2_norma = iv.ValoreInteger
                    Case "no2_n08_meta" : g_db.no2_n08_meta = iv.ValoreInteger
                    Case "no2_n08_appr" : g_db.no2_n08_appr = iv.ValoreInteger
                    ' no2_n08_sism_loc is the one text field in the sism group; lat, lon and vn
                    ' are Doubles.
                    Case "no2_n08_sism_loc" : g_db.no2_n08_sism_loc = iv.Valore
                    Case "no2_n08_sism_lat" : g_db.no2_n08_sism_lat = iv.ValoreDouble
                    Case "no2_n08_sism_lon" : g_db.no2_n08_sism_lon = iv.ValoreDouble
                    Case "no2_n08_sism_vn" : g_db.no2_n08_sism_vn = iv.ValoreDouble
                    ' no2_n08_sism_cu, no2_n08_sism_ct and no2_n08_sism_cs are Integers.
                    Case "no2_n08_sism_cu" : g_db.no2_n08_sism_cu = iv.ValoreInteger
                    Case "no2_n08_sism_ct" : g_db.no2_n08_sism_ct = iv.ValoreInteger
                    Case "no2_n08_sism_cs" : g_db.no2_n08_sism_cs = iv.ValoreInteger
                    ' The slu and sle keys share the suffixes tsl, f0 and ag, with tsl an Integer
                    ' and f0 and ag Doubles.
                    Case "no2_n08_sism_slu_tsl" : g_db.no2_n08_sism_slu_tsl = iv.ValoreInteger
                    Case "no2_n08_sism_slu_f0" : g_db.no2_n08_sism_slu_f0 = iv.ValoreDouble
                    Case "no2_n08_sism_slu_ag" : g_db.no2_n08_sism_slu_ag = iv.ValoreDouble
                    Case "no2_n08_sism_sle_tsl" : g_db.no2_n08_sism_sle_tsl = iv.ValoreInteger
                    Case "no2_n08_sism_sle_f0" : g_db.no2_n08_sism_sle_f0 = iv.ValoreDouble
                    Case "no2_n08_sism_sle_ag" : g_db.no2_n08_sism_sle_ag = iv.ValoreDouble
                    ' no2_n08_sism_mw and no2_n08_sism_fsl are scalar Doubles.
                    Case "no2_n08_sism_mw" : g_db.no2_n08_sism_mw = iv.ValoreDouble
                    Case "no2_n08_sism_fsl" : g_db.no2_n08_sism_fsl = iv.ValoreDouble

                    ' Partial safety factors are plain Doubles. Any factor the file omits keeps its
                    ' previous value in g_db, because this routine does not reset them before reading.
                    Case "no2_n08_tab6p2pi_equ_gg1f" : g_db.no2_n08_tab6p2pi_equ_gg1f = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_equ_gg1s" : g_db.no2_n08_tab6p2pi_equ_gg1s = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_equ_gg2f" : g_db.no2_n08_tab6p2pi_equ_gg2f = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_equ_gg2s" : g_db.no2_n08_tab6p2pi_equ_gg2s = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_equ_gqif" : g_db.no2_n08_tab6p2pi_equ_gqif = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_equ_gqis" : g_db.no2_n08_tab6p2pi_equ_gqis = iv.ValoreDouble

                    ' The equ, str and geo groups of tab6p2pi use the same six suffixes, gg1f,
                    ' gg1s, gg2f, gg2s, gqif and gqis, eighteen Double keys in all.
                    Case "no2_n08_tab6p2pi_str_gg1f" : g_db.no2_n08_tab6p2pi_str_gg1f = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_str_gg1s" : g_db.no2_n08_tab6p2pi_str_gg1s = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_str_gg2f" : g_db.no2_n08_tab6p2pi_str_gg2f = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_str_gg2s" : g_db.no2_n08_tab6p2pi_str_gg2s = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_str_gqif" : g_db.no2_n08_tab6p2pi_str_gqif = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_str_gqis" : g_db.no2_n08_tab6p2pi_str_gqis = iv.ValoreDouble

                    Case "no2_n08_tab6p2pi_geo_gg1f" : g_db.no2_n08_tab6p2pi_geo_gg1f = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_geo_gg1s" : g_db.no2_n08_tab6p2pi_geo_gg1s = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_geo_gg2f" : g_db.no2_n08_tab6p2pi_geo_gg2f = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_geo_gg2s" : g_db.no2_n08_tab6p2pi_geo_gg2s = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_geo_gqif" : g_db.no2_n08_tab6p2pi_geo_gqif = iv.ValoreDouble
                    Case "no2_n08_tab6p2pi_geo_gqis" : g_db.no2_n08_tab6p2pi_geo_gqis = iv.ValoreDouble

                    ' The m1 and m2 groups of tab6p2pii share the five suffixes gcoe, gfi, gsu,
                    ' gqu and ggt.
                    Case "no2_n08_tab6p2pii_m1_gcoe" : g_db.no2_n08_tab6p2pii_m1_gcoe = iv.ValoreDouble
                    Case "no2_n08_tab6p2pii_m1_gfi" : g_db.no2_n08_tab6p2pii_m1_gfi = iv.ValoreDouble
                    Case "no2_n08_tab6p2pii_m1_gsu" : g_db.no2_n08_tab6p2pii_m1_gsu = iv.ValoreDouble
                    Case "no2_n08_tab6p2pii_m1_gqu" : g_db.no2_n08_tab6p2pii_m1_gqu = iv.ValoreDouble
                    Case "no2_n08_tab6p2pii_m1_ggt" : g_db.no2_n08_tab6p2pii_m1_ggt = iv.ValoreDouble

                    Case "no2_n08_tab6p2pii_m2_gcoe" : g_db.no2_n08_tab6p2pii_m2_gcoe = iv.ValoreDouble
                    Case "no2_n08_tab6p2pii_m2_gfi" : g_db.no2_n08_tab6p2pii_m2_gfi = iv.ValoreDouble
                    Case "no2_n08_tab6p2pii_m2_gsu" : g_db.no2_n08_tab6p2pii_m2_gsu = iv.ValoreDouble
                    Case "no2_n08_tab6p2pii_m2_gqu" : g_db.no2_n08_tab6p2pii_m2_gqu = iv.ValoreDouble
                    Case "no2_n08_tab6p2pii_m2_ggt" : g_db.no2_n08_tab6p2pii_m2_ggt = iv.ValoreDouble

                    ' The r1, r2 and r3 groups of tab6p4pii each have twelve suffixes, the stems
                    ' gbc, gsc, gst and gtc followed by i, then t, then e, thirty-six Doubles in
                    ' all.
                    Case "no2_n08_tab6p4pii_r1_gbci" : g_db.no2_n08_tab6p4pii_r1_gbci = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r1_gsci" : g_db.no2_n08_tab6p4pii_r1_gsci = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r1_gsti" : g_db.no2_n08_tab6p4pii_r1_gsti = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r1_gtci" : g_db.no2_n08_tab6p4pii_r1_gtci = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r1_gbct" : g_db.no2_n08_tab6p4pii_r1_gbct = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r1_gsct" : g_db.no2_n08_tab6p4pii_r1_gsct = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r1_gstt" : g_db.no2_n08_tab6p4pii_r1_gstt = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r1_gtct" : g_db.no2_n08_tab6p4pii_r1_gtct = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r1_gbce" : g_db.no2_n08_tab6p4pii_r1_gbce = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r1_gsce" : g_db.no2_n08_tab6p4pii_r1_gsce = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r1_gste" : g_db.no2_n08_tab6p4pii_r1_gste = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r1_gtce" : g_db.no2_n08_tab6p4pii_r1_gtce = iv.ValoreDouble

                    Case "no2_n08_tab6p4pii_r2_gbci" : g_db.no2_n08_tab6p4pii_r2_gbci = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r2_gsci" : g_db.no2_n08_tab6p4pii_r2_gsci = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r2_gsti" : g_db.no2_n08_tab6p4pii_r2_gsti = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r2_gtci" : g_db.no2_n08_tab6p4pii_r2_gtci = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r2_gbct" : g_db.no2_n08_tab6p4pii_r2_gbct = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r2_gsct" : g_db.no2_n08_tab6p4pii_r2_gsct = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r2_gstt" : g_db.no2_n08_tab6p4pii_r2_gstt = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r2_gtct" : g_db.no2_n08_tab6p4pii_r2_gtct = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r2_gbce" : g_db.no2_n08_tab6p4pii_r2_gbce = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r2_gsce" : g_db.no2_n08_tab6p4pii_r2_gsce = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r2_gste" : g_db.no2_n08_tab6p4pii_r2_gste = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r2_gtce" : g_db.no2_n08_tab6p4pii_r2_gtce = iv.ValoreDouble

                    Case "no2_n08_tab6p4pii_r3_gbci" : g_db.no2_n08_tab6p4pii_r3_gbci = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r3_gsci" : g_db.no2_n08_tab6p4pii_r3_gsci = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r3_gsti" : g_db.no2_n08_tab6p4pii_r3_gsti = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r3_gtci" : g_db.no2_n08_tab6p4pii_r3_gtci = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r3_gbct" : g_db.no2_n08_tab6p4pii_r3_gbct = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r3_gsct" : g_db.no2_n08_tab6p4pii_r3_gsct = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r3_gstt" : g_db.no2_n08_tab6p4pii_r3_gstt = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r3_gtct" : g_db.no2_n08_tab6p4pii_r3_gtct = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r3_gbce" : g_db.no2_n08_tab6p4pii_r3_gbce = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r3_gsce" : g_db.no2_n08_tab6p4pii_r3_gsce = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r3_gste" : g_db.no2_n08_tab6p4pii_r3_gste = iv.ValoreDouble
                    Case "no2_n08_tab6p4pii_r3_gtce" : g_db.no2_n08_tab6p4pii_r3_gtce = iv.ValoreDouble

                    ' The row count and the per-row arrays below are read independently. Each row
                    ' lands at its own Indice(0).
                    Case "no2_n08_tab6p4piv_nro" : g_db.no2_n08_tab6p4piv_nro = iv.ValoreInteger
                    ' For example, an entry with Indice(0) = 2 and value 5 sets
                    ' no2_n08_tab6p4piv_n(2) = 5, whether no2_n08_tab6p4piv_nro has been read yet
                    ' or not.
                    Case "no2_n08_tab6p4piv_n" : g_db.no2_n08_tab6p4piv_n(iv.Indice(0)) = iv.ValoreInteger
                    ' no2_n08_tab6p4piv_csi3 and no2_n08_tab6p4piv_csi4 are Doubles at the same
                    ' subscript as no2_n08_tab6p4piv_n.
                    Case "no2_n08_tab6p4piv_csi3" : g_db.no2_n08_tab6p4piv_csi3(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_tab6p4piv_csi4" : g_db.no2_n08_tab6p4piv_csi4(iv.Indice(0)) = iv.ValoreDouble

                    ' The r1, r2 and r3 gt keys of tab6p4pvi are scalar Doubles.
                    Case "no2_n08_tab6p4pvi_r1_gt" : g_db.no2_n08_tab6p4pvi_r1_gt = iv.ValoreDouble
                    Case "no2_n08_tab6p4pvi_r2_gt" : g_db.no2_n08_tab6p4pvi_r2_gt = iv.ValoreDouble
                    Case "no2_n08_tab6p4pvi_r3_gt" : g_db.no2_n08_tab6p4pvi_r3_gt = iv.ValoreDouble

                    ' no2_n08_tab6p6pi_r3_grat and no2_n08_tab6p6pi_r3_grap are scalar Doubles.
                    Case "no2_n08_tab6p6pi_r3_grat" : g_db.no2_n08_tab6p6pi_r3_grat = iv.ValoreDouble
                    Case "no2_n08_tab6p6pi_r3_grap" : g_db.no2_n08_tab6p6pi_r3_grap = iv.ValoreDouble

                    ' The count and rows are read independently, as in the tab6p4piv group.
                    Case "no2_n08_tab6p6piii_nro" : g_db.no2_n08_tab6p6piii_nro = iv.ValoreInteger
                    ' no2_n08_tab6p6piii_n is an Integer per row and csia3 and csia4 are Doubles,
                    ' the same layout as tab6p4piv.
                    Case "no2_n08_tab6p6piii_n" : g_db.no2_n08_tab6p6piii_n(iv.Indice(0)) = iv.ValoreInteger
                    Case "no2_n08_tab6p6piii_csia3" : g_db.no2_n08_tab6p6piii_csia3(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_tab6p6piii_csia4" : g_db.no2_n08_tab6p6piii_csia4(iv.Indice(0)) = iv.ValoreDouble

                    ' Counts in these material tables are scalars. Each property is a separate array
                    ' indexed by the entry's Indice(0), so one material's properties are spread across
                    ' several arrays at the same subscript.
                    Case "no2_n08_cls_nro" : g_db.no2_n08_cls_nro = iv.ValoreInteger
                    ' no2_n08_cls_cla is an Integer, no2_n08_cls_no text, and fck, ec2, ecu, nu
                    ' and gc are Doubles.
                    Case "no2_n08_cls_cla" : g_db.no2_n08_cls_cla(iv.Indice(0)) = iv.ValoreInteger
                    Case "no2_n08_cls_no" : g_db.no2_n08_cls_no(iv.Indice(0)) = iv.Valore
                    Case "no2_n08_cls_fck" : g_db.no2_n08_cls_fck(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_cls_ec2" : g_db.no2_n08_cls_ec2(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_cls_ecu" : g_db.no2_n08_cls_ecu(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_cls_nu" : g_db.no2_n08_cls_nu(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_cls_gc" : g_db.no2_n08_cls_gc(iv.Indice(0)) = iv.ValoreDouble

                    Case "no2_n08_cls_nro" : g_db.no2_n08_cls_nro = iv.ValoreInteger
                    ' no2_n08_cls_acc and no2_n08_cls_pv are one-subscript Doubles at the same
                    ' subscript as the other no2_n08_cls_ arrays.
                    Case "no2_n08_cls_acc" : g_db.no2_n08_cls_acc(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_cls_pv" : g_db.no2_n08_cls_pv(iv.Indice(0)) = iv.ValoreDouble

                    ' The bar table has a scalar count, the Integers cla and tlc, the text no, and
                    ' Doubles from fyk to pv.
                    Case "no2_n08_bar_nro" : g_db.no2_n08_bar_nro = iv.ValoreInteger
                    Case "no2_n08_bar_cla" : g_db.no2_n08_bar_cla(iv.Indice(0)) = iv.ValoreInteger
                    Case "no2_n08_bar_tlc" : g_db.no2_n08_bar_tlc(iv.Indice(0)) = iv.ValoreInteger
                    Case "no2_n08_bar_no" : g_db.no2_n08_bar_no(iv.Indice(0)) = iv.Valore
                    Case "no2_n08_bar_fyk" : g_db.no2_n08_bar_fyk(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_bar_euk" : g_db.no2_n08_bar_euk(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_bar_ftfyk" : g_db.no2_n08_bar_ftfyk(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_bar_me" : g_db.no2_n08_bar_me(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_bar_gs" : g_db.no2_n08_bar_gs(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_bar_pv" : g_db.no2_n08_bar_pv(iv.Indice(0)) = iv.ValoreDouble

                    ' The acc table has two text arrays, no2_n08_acc_no and no2_n08_acc_nn, the
                    ' Integers cla and tp, and Doubles for the rest.
                    Case "no2_n08_acc_nro" : g_db.no2_n08_acc_nro = iv.ValoreInteger
                    Case "no2_n08_acc_cla" : g_db.no2_n08_acc_cla(iv.Indice(0)) = iv.ValoreInteger
                    Case "no2_n08_acc_no" : g_db.no2_n08_acc_no(iv.Indice(0)) = iv.Valore
                    Case "no2_n08_acc_nn" : g_db.no2_n08_acc_nn(iv.Indice(0)) = iv.Valore
                    Case "no2_n08_acc_fyk0" : g_db.no2_n08_acc_fyk0(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_acc_fyk1" : g_db.no2_n08_acc_fyk1(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_acc_ftk0" : g_db.no2_n08_acc_ftk0(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_acc_ftk1" : g_db.no2_n08_acc_ftk1(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_acc_me" : g_db.no2_n08_acc_me(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_acc_nu" : g_db.no2_n08_acc_nu(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_acc_tp" : g_db.no2_n08_acc_tp(iv.Indice(0)) = iv.ValoreInteger
                    ' no2_n08_acc_gm0 to no2_n08_acc_gm3 are four separate Double arrays, each
                    ' filled only by its own key.
                    Case "no2_n08_acc_gm0" : g_db.no2_n08_acc_gm0(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_acc_gm1" : g_db.no2_n08_acc_gm1(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_acc_gm2" : g_db.no2_n08_acc_gm2(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_acc_gm3" : g_db.no2_n08_acc_gm3(iv.Indice(0)) = iv.ValoreDouble
                    Case "no2_n08_acc_pv" : g_db.no2_n08_acc_pv(iv.Indice(0)) = iv.ValoreDouble

                    ' no2_n08_amb_con, no2_n08_csi_mic and no2_n08_csi_avv are scalar Integers.
                    Case "no2_n08_amb_con" : g_db.no2_n08_amb_con = iv.ValoreInteger
                    Case "no2_n08_csi_mic" : g_db.no2_n08_csi_mic = iv.ValoreInteger
                    Case "no2_n08_csi_avv" : g_db.no2_n08_csi_avv = iv.ValoreInteger
                    ' Replaces the True set before reading; a file without this key keeps True.
                    Case "no2_n08_arm_pmals0a" : g_db.no2_n08_arm_pmals0a = iv.ValoreBoolean
                    ' no2_n08_arm_pmals0 is a separate key from the flag no2_n08_arm_pmals0a;
                    ' reading either leaves the other as it was.
                    Case "no2_n08_arm_pmals0" : g_db.no2_n08_arm_pmals0 = iv.ValoreDouble
                    ' Replaces the False set before reading; a file without this key keeps False.
                    Case "no2_n08_arm_pmals1a" : g_db.no2_n08_arm_pmals1a = iv.ValoreBoolean
                    ' Replaces the 10 set before reading. The file value is read as a Double.
                    Case "no2_n08_arm_pmals1n" : g_db.no2_n08_arm_pmals1n = iv.ValoreDouble
                    ' no2_n08_arm_pmals1 is likewise independent of no2_n08_arm_pmals1a and
                    ' no2_n08_arm_pmals1n.
                    Case "no2_n08_arm_pmals1" : g_db.no2_n08_arm_pmals1 = iv.ValoreDouble
                    ' Replaces the True set before reading; a file without this key keeps True.
                    Case "no2_n08_mat_lelas" : g_db.no2_n08_mat_lelas = iv.ValoreBoolean
                    ' no2_n08_anc_ndmin, no2_n08_anc_lamin and no2_n08_anc_cmbd are scalar Doubles
                    ' and the last no2_ keys.
                    Case "no2_n08_anc_ndmin" : g_db.no2_n08_anc_ndmin = iv.ValoreDouble
                    Case "no2_n08_anc_lamin" : g_db.no2_n08_anc_lamin = iv.ValoreDouble
                    Case "no2_n08_anc_cmbd" : g_db.no2_n08_anc_cmbd = iv.ValoreDouble

                    ' Every wz2_t01_ target is a scalar; wz2_t01_nf and wz2_t01_icvl are text, and
                    ' the rest are Booleans, Doubles, Integers or a Color as their conversion
                    ' shows.
                    Case "wz2_t01_nf" : g_db.wz2_t01_nf = iv.Valore
                    Case "wz2_t01_csa" : g_db.wz2_t01_csa = iv.ValoreBoolean
                    Case "wz2_t01_csv" : g_db.wz2_t01_csv = iv.ValoreDouble
                    ' wz2_t01_ndc, wz2_t01_iobsv, wz2_t01_nmel and wz2_t01_icsc are Integers.
                    Case "wz2_t01_ndc" : g_db.wz2_t01_ndc = iv.ValoreInteger
                    Case "wz2_t01_iobsv" : g_db.wz2_t01_iobsv = iv.ValoreInteger
                    Case "wz2_t01_teb" : g_db.wz2_t01_teb = iv.ValoreBoolean
                    Case "wz2_t01_nmel" : g_db.wz2_t01_nmel = iv.ValoreInteger
                    Case "wz2_t01_icsc" : g_db.wz2_t01_icsc = iv.ValoreInteger
                    Case "wz2_t01_icul" : g_db.wz2_t01_icul = iv.ValoreBoolean
                    ' wz2_t01_icvl is text taken from Valore, while wz2_t01_icvc below is a Color
                    ' built from an Integer.
                    Case "wz2_t01_icvl" : g_db.wz2_t01_icvl = iv.Valore
                    Case "wz2_t01_icuc" : g_db.wz2_t01_icuc = iv.ValoreBoolean
                    ' Uses the same ARGB integer encoding as tt2_col.
                    Case "wz2_t01_icvc" : g_db.wz2_t01_icvc = Drawing.Color.FromArgb(iv.ValoreInteger)
                    ' wz2_t01_ilad is a Boolean and wz2_t01_ilad_d the Double read under the same
                    ' stem.
                    Case "wz2_t01_ilad" : g_db.wz2_t01_ilad = iv.ValoreBoolean
                    Case "wz2_t01_ilad_d" : g_db.wz2_t01_ilad_d = iv.ValoreDouble
                    ' wz2_t01_icfl is a Boolean followed by four Doubles, x0, x1, y0 and y1, each
                    ' a separate key.
                    Case "wz2_t01_icfl" : g_db.wz2_t01_icfl = iv.ValoreBoolean
                    Case "wz2_t01_icfl_x0" : g_db.wz2_t01_icfl_x0 = iv.ValoreDouble
                    Case "wz2_t01_icfl_x1" : g_db.wz2_t01_icfl_x1 = iv.ValoreDouble
                    Case "wz2_t01_icfl_y0" : g_db.wz2_t01_icfl_y0 = iv.ValoreDouble
                    Case "wz2_t01_icfl_y1" : g_db.wz2_t01_icfl_y1 = iv.ValoreDouble
                    ' wz2_t01_icfd is a Boolean followed by the Doubles wz2_t01_icfd_min and
                    ' wz2_t01_icfd_max.
                    Case "wz2_t01_icfd" : g_db.wz2_t01_icfd = iv.ValoreBoolean
                    Case "wz2_t01_icfd_min" : g_db.wz2_t01_icfd_min = iv.ValoreDouble
                    Case "wz2_t01_icfd_max" : g_db.wz2_t01_icfd_max = iv.ValoreDouble

                    ' wz2_t02_tpa and wz2_t02_ipa are arrays indexed by Indice(0), while wz2_t02_ist,
                    ' wz2_t02_isp and wz2_t02_icp are single values.
                    Case "wz2_t02_npa" : g_db.wz2_t02_npa = iv.ValoreInteger
                    ' For example, an entry with Indice(0) = 1 and value 6 sets wz2_t02_tpa(1) =
                    ' 6; wz2_t02_npa is stored separately and does not limit this subscript.
                    Case "wz2_t02_tpa" : g_db.wz2_t02_tpa(iv.Indice(0)) = iv.ValoreInteger
                    Case "wz2_t02_ipa" : g_db.wz2_t02_ipa(iv.Indice(0)) = iv.ValoreInteger
                    Case "wz2_t02_ist" : g_db.wz2_t02_ist = iv.ValoreInteger
                    Case "wz2_t02_isp" : g_db.wz2_t02_isp = iv.ValoreInteger
                    Case "wz2_t02_icp" : g_db.wz2_t02_icp = iv.ValoreInteger
                    Case "wz2_t02_lc_n" : g_db.wz2_t02_lc_n = iv.ValoreInteger 'DA LASCIARE PER RENDERE COMPATIBILI
                    ' wz2_t02_lc_no holds text and wz2_t02_lc_nr and wz2_t02_lc_nc hold Integers,
                    ' all one-subscript, beside the scalar wz2_t02_lc_n.
                    Case "wz2_t02_lc_no" : g_db.wz2_t02_lc_no(iv.Indice(0)) = iv.Valore
                    Case "wz2_t02_lc_nr" : g_db.wz2_t02_lc_nr(iv.Indice(0)) = iv.ValoreInteger
                    Case "wz2_t02_lc_nc" : g_db.wz2_t02_lc_nc(iv.Indice(0)) = iv.ValoreInteger
                    ' wz2_t02_fz, wz2_t02_flz, wz2_t02_flx, wz2_t02_fly and wz2_t02_fp are scalar
                    ' Doubles.
                    Case "wz2_t02_fz" : g_db.wz2_t02_fz = iv.ValoreDouble
                    Case "wz2_t02_flz" : g_db.wz2_t02_flz = iv.ValoreDouble
                    Case "wz2_t02_flx" : g_db.wz2_t02_flx = iv.ValoreDouble
                    Case "wz2_t02_fly" : g_db.wz2_t02_fly = iv.ValoreDouble
                    Case "wz2_t02_fp" : g_db.wz2_t02_fp = iv.ValoreDouble
                    ' The slu and sle keys share the suffixes nd and cpp, all scalar Doubles;
                    ' wz2_t02_sle_cpp is the last name this Select recognises.
                    Case "wz2_t02_slu_nd" : g_db.wz2_t02_slu_nd = iv.ValoreDouble
                    Case "wz2_t02_slu_cpp" : g_db.wz2_t02_slu_cpp = iv.ValoreDouble
                    Case "wz2_t02_sle_nd" : g_db.wz2_t02_sle_nd = iv.ValoreDouble
                    Case "wz2_t02_sle_cpp" : g_db.wz2_t02_sle_cpp = iv.ValoreDouble
                End Select
            End While
        Finally
            ' Ends the reading begun by IniziaLettura. It is reached after LeggiValore has
            ' returned False and also when the loop leaves with an exception.
            OmniaIS.AppApriFile.TerminaLettura()
        End Try
        '************************************************************************************

        For i = 0 To g_db.se2_nro - 1
            ' This runs once per section, only after the whole file has been read, so every se2_
            ' value in the file, including se2_nro, is already in g_db. With se2_nro at 0 the body
            ' never runs.
            Call g_db.se3_sezione_limiti(i, "", "", 0)
        Next
    End Sub

End Module
