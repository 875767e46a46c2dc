Imports OmniaIS
Imports OmniaIS.Mat

''' <summary>
''' Holds all results in fixed-size arrays. Bounds are inclusive, so a (25000) array has 25001
''' entries. Each so2_/dv2_ Double array of (25000, 200) takes about 25001 × 201 × 8 bytes, roughly
''' 40 MB, and the class holds twelve of them. A (case, section, point) triple reaches its data only
''' through the compact row stored in pm2_pspm.
''' </summary>
Friend Class DBRisultati

    '=================================================================================================================
    'SEZIONE: PUNTI MAGLIA
    '
    Public pm2_pspm(50, 128, 300) As Integer    ' (cas, pses, pm) = rigasoll (-1: non esistente)
    ''' <summary>
    ''' Valid compact rows run from 0 to pm2_snro - 1. The counter is rebuilt from 0 by
    ''' db3_crea_casi_puntimaglia_, and rows are handed out in order of point, then case, then
    ''' section.
    ''' </summary>
    Public pm2_snro As Integer                  ' Numero reale dei punti maglia con sollecitazione nel database (spazialmente unici) (-1: caso singolo non verificato)
    ''' <summary>
    ''' Indexed by the compact row taken from pm2_pspm, not by case, section or point directly.
    ''' </summary>
    Public pm2_sNx(25000) As Double             ' Vettore compatto degli NX (-1: coeff sic.)
    ''' <summary>
    ''' Same indexing as pm2_sNx: the compact row taken from pm2_pspm, not case, section or point.
    ''' pm3_soll_Ny_ and pm3_soll_Ny are the only accessors that translate a (case, section, point)
    ''' triple into a row here. The pm3_soll_Ny_minmax overloads read this array directly, but only
    ''' after checking that the row exists.
    ''' </summary>
    Public pm2_sNy(25000) As Double             ' Vettore compatto degli NY (-1: coeff sic.)
    ''' <summary>
    ''' Read and written at the compact row through pm3_soll_Nz_ and pm3_soll_Nz. The
    ''' pm3_soll_Nz_minmax overloads scan it directly, but only at rows that pm2_pspm actually
    ''' assigns. Entries past pm2_snro - 1 keep whatever the last reset left, which is 0.0 after
    ''' db3_db_azzera_punti_maglia.
    ''' </summary>
    Public pm2_sNz(25000) As Double             ' Vettore compatto degli NZ (-1: coeff sic.)
    ''' <summary>
    ''' Compact-row array for Mx. It follows the same rules as the other pm2_s* arrays: one value
    ''' per (case, section, point) that has a row, and 0.0 reported by pm3_soll_Mx_ when no row
    ''' exists.
    ''' </summary>
    Public pm2_sMx(25000) As Double             ' Vettore compatto degli MX (-1: coeff sic.)
    ''' <summary>
    ''' Compact-row array for My, reached through pm3_soll_My_ and pm3_soll_My. The min/max scans in
    ''' pm3_soll_My_minmax compare only values at rows that exist, so entries of unassigned rows
    ''' never influence an extreme.
    ''' </summary>
    Public pm2_sMy(25000) As Double             ' Vettore compatto degli MY (-1: coeff sic.)
    ''' <summary>
    ''' Compact-row array for Mz. Like the other five pm2_s* arrays, it is cleared to 0.0 by
    ''' db3_db_azzera_punti_maglia over all 25001 entries.
    ''' </summary>
    Public pm2_sMz(25000) As Double             ' Vettore compatto degli MZ (-1: coeff sic.)
    ''' <summary>
    ''' Indexed by point. Every pm3_ver_por_*, tp3_prg_lista_* and so3_lista_* method reads the
    ''' point's type through here. A negative value makes them return 0 or Nothing.
    ''' </summary>
    Public pm2_itp(300) As Integer              ' Indice della tipologia palo
    ''' <summary>
    ''' Number of verification slots used for (case, point). pm3_ver_agg_ caps it at 20, so slots
    ''' 0..19 are the only ones ever filled.
    ''' </summary>
    Public pm2_vnro(50, 300) As Integer         ' Numero di verifiche geotecniche, strutturali e su fusto memorizzate in base sol dati.
    ''' <summary>
    ''' Slot order per (case, point) follows db3_crea_veri_puntimaglia_: geotechnical types first,
    ''' then structural, then shaft. pm3_ver_ind_ returns the first slot whose type matches.
    ''' </summary>
    Public pm2_vtip(50, 300, 20) As TipoVerificaPalo    ' Tipo della verifica geo/str/fus salvata in base sol dati.
    ''' <summary>
    ''' First index is the compact row, second is the verification slot returned by pm3_ver_ind_.
    ''' </summary>
    Public pm2_vok(25000, 20) As RisultatoVerificaPalo  ' Esito della verifica fs minore di 1 (OK è 0, NGO è 1, NONE è -999).
    ''' <summary>
    ''' Indexed by (compact row, slot). pm3_ver_ind_ can only return slots below pm2_vnro, which
    ''' pm3_ver_agg_ caps at 20, so lookups made through that function stay within columns 0..19.
    ''' Column 20 exists only because bounds are inclusive.
    ''' </summary>
    Public pm2_vfs(25000, 20) As Double         ' Fattore di sicurezza (FS>=0).
    ''' <summary>
    ''' Accessed by pm3_ver_sd_ and pm3_ver_sd. It is scanned by pm3_ver_sd_minmax and by the
    ''' pm3_ver_sd_min/max searches, which read a combination without a compact row as 0.0 instead
    ''' of skipping it.
    ''' </summary>
    Public pm2_vsd(25000, 20) As Double         ' Valore della sollecitazione agente nell'esplicazione della verifica.
    ''' <summary>
    ''' Accessed by pm3_ver_rd_ and pm3_ver_rd. The pm3_ver_rd_* searches find the section with the
    ''' lowest or highest stored value. Ties keep the earliest section and case visited.
    ''' </summary>
    Public pm2_vrd(25000, 20) As Double         ' Valore della resistenza calcolata nell'esplicazione della verifica.
    ''' <summary>
    ''' First explanation variable per (compact row, slot), reached through pm3_ver_dv1_ and
    ''' pm3_ver_dv1. Only pm3_ver_dv1_minmax scans it. No min/max section search exists for it.
    ''' </summary>
    Public pm2_vdv1(25000, 20) As Double        ' Variabile 1 dell'esplicazione della verifica.
    ''' <summary>
    ''' Second explanation variable, reached through pm3_ver_dv2_ and pm3_ver_dv2 and scanned by
    ''' pm3_ver_dv2_minmax. Its layout is the same as pm2_vdv1.
    ''' </summary>
    Public pm2_vdv2(25000, 20) As Double        ' Variabile 2 dell'esplicazione della verifica.
    ''' <summary>
    ''' Third explanation variable, reached through pm3_ver_dv3_ and pm3_ver_dv3 and scanned by
    ''' pm3_ver_dv3_minmax. Its layout is the same as pm2_vdv1.
    ''' </summary>
    Public pm2_vdv3(25000, 20) As Double        ' Variabile 3 dell'esplicazione della verifica.
    ''' <summary>
    ''' Maps (compact row, verification slot) to a detail row of the dv2_ arrays. Only the overload
    ''' of pm3_ver_agg_ that takes db reserves detail rows. It gives each section of the case its
    ''' own row.
    ''' </summary>
    Public pm2_vdv(25000, 20) As Integer        ' Indirizzamento vettore pm_dv se vale -1 non vi è corrispondenza con la tabella "DatiVerifiche".
    ''' <summary>
    ''' Next free detail row. pm3_ver_agg_ keeps it below 25000 before it reserves a block.
    ''' </summary>
    Public pm2_dvnro As Integer                 ' Numero reale dei dati delle esplicazioni nel database.

    '=================================================================================================================
    'SEZIONE: TIPOLOGIE DI CALCOLO
    '
    Public tp2_nro As Integer                   ' Numero delle tipologie presenti nel database di input
    ''' <summary>
    ''' Arrays in this section indexed (50) or (type, profile) belong to the type alone. Those
    ''' indexed (case, type, …) hold one value set per case and type.
    ''' </summary>
    Public tp2_ipm(50) As Integer               ' Puntatore alla medesima geometria con larghezza nulla
    ''' <summary>
    ''' Number of profiles for the type. tp3_prg_*_da_z_ and every tp3_prg_lista_* and so3/dv3 lista
    ''' method use it as the profile count.
    ''' </summary>
    Public tp2_prn(50) As Integer               ' Numero dei profili geometrici (se <=0 non esiste)
    ''' <summary>
    ''' tp3_prg_*_da_z_ expects the Coordinata values to decrease with the profile index, because
    ''' the bracket test is prz(ipr) &gt;= z &gt; prz(ipr + 1). Two consecutive profiles may share a
    ''' Coordinata and differ in the rest of the MatCoordLim value.
    ''' </summary>
    Public tp2_prz(50, 200) As MatCoordLim      ' Ascisse dei profili geometrici
    ''' <summary>
    ''' Indexed (case, type, profile), with the profile index running to tp2_prn(type) - 1.
    ''' </summary>
    Public tp2_prsvt(50, 50, 200) As Double     ' Spessori strati equivalenti
    ''' <summary>
    ''' Indexed (case, type, profile), like tp2_prsvt. tp3_prg_pne_da_z_ interpolates it along
    ''' tp2_prz, and tp3_prg_lista_pne_ applies the tolerance rule that turns an all-small list into
    ''' Nothing.
    ''' </summary>
    Public tp2_prpne(50, 50, 200) As Double     ' Pressioni nette
    ''' <summary>
    ''' Per-profile values reached through tp3_prg_sv1_, tp3_prg_sv1_da_z_ and tp3_prg_lista_sv1_.
    ''' The profile index must stay below tp2_prn(type) for the interpolation and list methods to
    ''' read it.
    ''' </summary>
    Public tp2_prsv1(50, 50, 200) As Double     ' Spessori strati 1 verifiche capacità
    ''' <summary>
    ''' Per-profile values for tp3_prg_fsc_*. db3_db_azzera_tipologie_calcolo resets all 201 profile
    ''' entries of each (case, type) pair, not only the ones below tp2_prn.
    ''' </summary>
    Public tp2_prfsc(50, 50, 200) As Double     ' Fascia di suolo a rischio liquefazione
    ''' <summary>
    ''' Per-profile values for tp3_prg_fst_*. They share the same z lookup rules as every other
    ''' (case, type, profile) array in this section.
    ''' </summary>
    Public tp2_prfst(50, 50, 200) As Double     ' Fascia di suolo fine per trazione
    ''' <summary>
    ''' Per-profile values for tp3_prg_plc_*. Nothing in this class derives them; they hold whatever
    ''' the setter tp3_prg_plc last stored.
    ''' </summary>
    Public tp2_prplc(50, 50, 200) As Double     ' Porosità del terreno locale
    ''' <summary>
    ''' Per-profile values for tp3_prg_kso_*. They are a separate array from tp2_pKso and
    ''' tp2_pKsoParz, which are indexed by layer instead of profile.
    ''' </summary>
    Public tp2_prkso(50, 50, 200) As Double     ' Coefficiente di spinta a riposo
    ''' <summary>
    ''' Per-profile values for tp3_prg_liqcrr_*. Their list method uses the ±toll zeroing rule,
    ''' unlike tp2_liqfs.
    ''' </summary>
    Public tp2_liqcrr(50, 50, 200) As Double    ' Coefficiente resistenza resistenza ridotta ai cicli per verifiche a liquefazione
    ''' <summary>
    ''' Per-profile values for tp3_prg_liqcsr_*. Reads go through the same exact-match,
    ''' stacked-profile and interpolation order as tp3_prg_svt_da_z_.
    ''' </summary>
    Public tp2_liqcsr(50, 50, 200) As Double    ' Coefficiente di sforzo ridotto ai cicli per verifiche a liquefazione
    ''' <summary>
    ''' Only this profile array has a list method, tp3_prg_lista_liqfs_, that clips values to
    ''' ±valmax. It never zeroes them by tolerance, so it returns a full list even when every entry
    ''' is 0.
    ''' </summary>
    Public tp2_liqfs(50, 50, 200) As Double     ' Fattore di sicurezza a liquefazione
    ''' <summary>
    ''' Indexed (case, type, layer), with the layer index running 0..20.
    ''' </summary>
    Public tp2_pQstParz(50, 50, 20) As Double       ' Carico geologico limite lungo il fusto (parziale per strato) da tp2_pQstParz
    ''' <summary>
    ''' Layer-indexed like tp2_pQstParz, with the layer running 0..20. It is read by
    ''' pm3_ver_por_SDstParz_ for a point and by tp3_por_SDstParz_ for a type.
    ''' </summary>
    Public tp2_pSDstParz(50, 50, 20) As Double       ' Carico geologico limite lungo il fusto (parziale per strato) da tp2_pQstParz
    ''' <summary>
    ''' Holds one value per (case, type), with no layer index. pm3_ver_por_Qst_ returns it for a
    ''' point by going through pm2_itp.
    ''' </summary>
    Public tp2_pQst(50, 50) As Double               ' Carico geologico limite lungo il fusto (totale) da tp2_pQst
    ''' <summary>
    ''' Layer-indexed (case, type, layer) array, read by pm3_ver_por_QscParz_ and tp3_por_QscParz_.
    ''' </summary>
    Public tp2_pQscParz(50, 50, 20) As Double       ' Carico structural limite lungo il fusto (parziale per strato) da tp2_pQScStrato
    ''' <summary>
    ''' Layer-indexed companion of tp2_pQscParz, read by pm3_ver_por_SDscParz_ and
    ''' tp3_por_SDscParz_.
    ''' </summary>
    Public tp2_pSDscParz(50, 50, 20) As Double       ' Carico structural limite lungo il fusto (parziale per strato) da tp2_pQScStrato
    ''' <summary>
    ''' Holds one value per (case, type), returned for a point by pm3_ver_por_Qsc_.
    ''' </summary>
    Public tp2_pQsc(50, 50) As Double               ' Carico structural resistito lungo il fusto (totale effettivo)
    ''' <summary>
    ''' Holds one value per (case, type), returned for a point by pm3_ver_por_Qbc_.
    ''' </summary>
    Public tp2_pQbc(50, 50) As Double               ' Carico structural resistito punta (totale effettivo)
    ''' <summary>
    ''' Holds one value per (case, type), returned for a point by pm3_ver_por_SDbc_.
    ''' </summary>
    Public tp2_pSDbc(50, 50) As Double               ' Carico SD resistito punta (totale effettivo)
    ''' <summary>
    ''' Holds one value per (case, type), returned for a point by pm3_ver_por_Qtt_.
    ''' </summary>
    Public tp2_pQtt(50, 50) As Double               ' Carico geotecnico di trazione amissibile complessivo del palo (della tipologia e caso di calcolo indicato)
    ''' <summary>
    ''' Holds one value per (case, type), returned for a point by pm3_ver_por_Qtc_.
    ''' </summary>
    Public tp2_pQtc(50, 50) As Double               ' Carico structural resistito lungo il fusto effettivo totale (non limite come Qst e Qsc)
    ''' <summary>
    ''' Layer-indexed (case, type, layer) array. Only tp3_por_TrcParz_ and tp3_por_TrcParz reach it;
    ''' no point-level pm3_ver_por_ wrapper exists.
    ''' </summary>
    Public tp2_pTrcParz(50, 50, 20) As Double       ' Trazione caratteristica del terreno (parziale per strato) da tp3_pQstParz
    ''' <summary>
    ''' Holds one value per (case, type), returned for a point by pm3_ver_por_Trtr_.
    ''' </summary>
    Public tp2_pTrtr(50, 50) As Double              ' Trazione ridotta del terreno (parziale per strato) da tp3_pQstParz (eta minori di 1 e moltiplicata per Qst)
    ''' <summary>
    ''' Holds one value per (case, type), returned for a point by pm3_ver_por_Trro_.
    ''' </summary>
    Public tp2_pTrro(50, 50) As Double              ' Trazione della roccia (parziale per strato) da tp3_pQstParz
    ''' <summary>
    ''' Layer-indexed array reached only by type through tp3_por_KsoParz_ and tp3_por_KsoParz.
    ''' </summary>
    Public tp2_pKsoParz(50, 50, 20) As Double       ' Coefficiente di attrito laterale radiale (parziale per strato) da tp2_pQstParz
    ''' <summary>
    ''' Holds one value per (case, type), reached through tp3_por_Kso_ and tp3_por_Kso.
    ''' </summary>
    Public tp2_pKso(50, 50) As Double               ' Coefficiente di attrito laterale radiale (totale)
    ''' <summary>
    ''' db3_db_scrivi_curmob_ stores at most 19 points, so the (…, 20) point arrays always have
    ''' spare room.
    ''' </summary>
    Public tp2_mMnp(50, 50) As Integer              ' Numero di punti che definiscono la curva di mobilizzazione del terreno
    ''' <summary>
    ''' Written from cm.PuntoX by db3_db_scrivi_curmob_. It is read back in point order by
    ''' db3_db_leggi_curmob and tp3_mob_lista_x_. Only indices below tp2_mMnp(case, type) are
    ''' meaningful.
    ''' </summary>
    Public tp2_mMcx(50, 50, 20) As Double           ' Punti del diagramma forza-spostamento del terreno (valore delle x)
    ''' <summary>
    ''' Written from cm.PuntoY alongside tp2_mMcx, with the same point index. tp3_mob_lista_y_
    ''' returns Nothing when every y value lies within ±toll.
    ''' </summary>
    Public tp2_mMcy(50, 50, 20) As Double           ' Punti del diagramma forza-spostamento del terreno (valore delle y).
    ''' <summary>
    ''' Layer-indexed (case, type, layer) array, reached through tp3_gru_ModE1ms_ and
    ''' tp3_gru_ModE1ms.
    ''' </summary>
    Public tp2_gModE1ms(50, 50, 20) As Double   ' Modulo edometrico in condizioni di mobilizzazione massima
    ''' <summary>
    ''' Holds one value per (case, type), reached through tp3_gru_ModE1msm_ and tp3_gru_ModE1msm.
    ''' This class never computes it from tp2_gModE1ms; it only stores what the setter writes.
    ''' </summary>
    Public tp2_gModE1msm(50, 50) As Double      ' Media pesata del modulo edometrico in condizioni di mobilizzazione massima
    ''' <summary>
    ''' Holds one value per (case, type), reached through tp3_gru_ModE1mb_ and tp3_gru_ModE1mb.
    ''' </summary>
    Public tp2_gModE1mb(50, 50) As Double          ' Modulo edometrico considerato per gli spostamenti e cedimenti del palo dopo il raggiungimento della portata limite
    ''' <summary>
    ''' Layer-indexed (case, type, layer) array, reached through tp3_ici_MmaxInt_ and
    ''' tp3_ici_MmaxInt.
    ''' </summary>
    Public tp2_iciMmaxi(50, 50, 20) As Double   ' Modulo elastico calcolato nell'ipotesi di zona inflessa semiinfinitamente rigida

    '=================================================================================================================
    'SEZIONE: SPOSTAMENTI
    '
    Public sp2_tpTx(25000) As Double                ' Spostamenti vari tutto il palo dipendente da (icas, ises, i)
    ''' <summary>
    ''' Same compact-row indexing as sp2_tpTx, reached through sp3_tpTy_ and sp3_tpTy.
    ''' </summary>
    Public sp2_tpTy(25000) As Double                ' Spostamenti vari tutto il palo dipendente da (icas, ises, i)
    ''' <summary>
    ''' Same compact-row indexing as sp2_tpTx, reached through sp3_tpTz_ and sp3_tpTz.
    ''' </summary>
    Public sp2_tpTz(25000) As Double                ' Spostamenti vari tutto il palo dipendente da (icas, ises, i)

    '=================================================================================================================
    'SEZIONE: SOLLECITAZIONI
    '
    Public so2_Nx(25000, 200) As Double             ' Nx di trascinamento in ogni strato Kg - [ic*5000+is*100+i]
    ''' <summary>
    ''' Same (compact row, profile) layout as so2_Nx. It is reached through so3_Ny_, so3_Ny and
    ''' so3_lista_Ny_, and also feeds the TagY variants of pm3_soll_val.
    ''' </summary>
    Public so2_Ny(25000, 200) As Double             ' Ny trascinamento Kg - [ic*5000+is*100+i]
    ''' <summary>
    ''' Same layout as so2_Nx. It feeds NorZ and NorZAss in pm3_soll_val.
    ''' </summary>
    Public so2_Nz(25000, 200) As Double             ' Nz trascinamento Kg - [ic*5000+is*100+i]
    ''' <summary>
    ''' Same layout as so2_Nx. It feeds MomX, MomXAss and the MomXYAss resultant in pm3_soll_val.
    ''' </summary>
    Public so2_Mx(25000, 200) As Double             ' Mx trascinamento Kgm - [ic*5000+is*100+i]
    ''' <summary>
    ''' Same layout as so2_Nx. It feeds MomY, MomYAss and the MomXYAss resultant in pm3_soll_val.
    ''' </summary>
    Public so2_My(25000, 200) As Double             ' My trascinamento Kgm - [ic*5000+is*100+i]
    ''' <summary>
    ''' Same layout as so2_Nx. It feeds TorZ and TorZAss in pm3_soll_val.
    ''' </summary>
    Public so2_Mz(25000, 200) As Double             ' Mz trascinamento Kgm - [ic*5000+is*100+i]

    '=================================================================================================================
    'SEZIONE: VERIFICHE GEOTECNICHE
    '
    Public dv2_vok(25000, 200) As RisultatoVerificaPalo   ' Esito della verifica fs minore di 1 (OK è 0, NGO è 1, NONE è -999).
    ''' <summary>
    ''' Detail-row array reached through dv3_fs_ and dv3_fs. dv3_lista_fs_ clips its values to
    ''' ±valmax.
    ''' </summary>
    Public dv2_vfs(25000, 200) As Double            ' Fattore di sicurezza.
    ''' <summary>
    ''' Detail-row array reached through dv3_sd_, dv3_sd and dv3_lista_sd_. The list returns the raw
    ''' values.
    ''' </summary>
    Public dv2_vsd(25000, 200) As Double            ' Valore della sollecitazione agente nell'esplicazione della verifica
    ''' <summary>
    ''' Detail-row array reached through dv3_rd_, dv3_rd and dv3_lista_rd_. The list returns the raw
    ''' values.
    ''' </summary>
    Public dv2_vrd(25000, 200) As Double            ' Valore della resistenza calcolata nell'esplicazione della verifica
    ''' <summary>
    ''' Detail-row array reached through the dv3_dv1 accessors. Its list method applies the ±toll
    ''' zeroing rule.
    ''' </summary>
    Public dv2_dv1(25000, 200) As Double            ' Variabile 1 dell'esplicazione della verifica.
    ''' <summary>
    ''' Detail-row array reached through the dv3_dv2 accessors, with the same tolerance rule as
    ''' dv2_dv1.
    ''' </summary>
    Public dv2_dv2(25000, 200) As Double            ' Variabile 2 dell'esplicazione della verifica.
    ''' <summary>
    ''' Detail-row array reached through the dv3_dv3 accessors, with the same tolerance rule as
    ''' dv2_dv1.
    ''' </summary>
    Public dv2_dv3(25000, 200) As Double            ' Variabile 3 dell'esplicazione della verifica.

#Region "Routines di gestione interna del Database"

    '=================================================================================================================
    'ROUTINES DI GESTIONE
    '
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub db3_db_azzera()
        ' Resets every section. pm2_pspm must go back to -1 before db3_crea_casi_puntimaglia_
        ' runs, because that routine only writes the combinations that exist.
        Call Me.db3_db_azzera_punti_maglia()
        ' The five resets write disjoint groups of arrays, so their relative order has no effect
        ' on the final state.
        Call Me.db3_db_azzera_tipologie_calcolo()
        ' Clears only the three displacement arrays. It does not touch pm2_pspm, so displacements
        ' become 0.0 while the row mapping stays valid.
        Call Me.db3_db_azzera_spostamenti()
        ' This is the largest single reset, because it clears six arrays of 25001 × 201 entries
        ' each.
        Call Me.db3_db_azzera_sollecitazioni()
        ' Clears the dv2_ detail arrays. The pm2_vdv map to them is reset separately inside
        ' db3_db_azzera_punti_maglia.
        Call Me.db3_db_azzera_verifiche()
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub db3_db_azzera_punti_maglia()

        ' Every (case, section, point) is marked as having no compact row. Combinations that
        ' db3_crea_casi_puntimaglia_ does not visit therefore keep reading as 0.
        For icas As Integer = 0 To 50
            ' The loops cover every case 0..50, section 0..128 and point 0..300, which is 51 × 129
            ' × 301 = 1,980,339 writes.
            For ises As Integer = 0 To 128
                ' The point dimension runs to 300, matching the upper bound of pm2_pspm and
                ' pm2_itp.
                For ipm As Integer = 0 To 300
                    ' -1 is the sentinel that every accessor tests with "< 0" before it indexes a
                    ' compact-row array.
                    Me.pm2_pspm(icas, ises, ipm) = -1
                Next
            Next
        Next
        ' Resetting the counters is enough for db3_crea_* to restart from row 0. The value loops
        ' that follow clear data left over from an earlier run.
        Me.pm2_snro = 0
        ' The range includes row 25000, which db3_crea_casi_puntimaglia_ never assigns because it
        ' stops at 24999.
        For is1 As Integer = 0 To 25000
            Me.pm2_sNx(is1) = 0.0#
            Me.pm2_sNy(is1) = 0.0#
            Me.pm2_sNz(is1) = 0.0#
            Me.pm2_sMx(is1) = 0.0#
            Me.pm2_sMy(is1) = 0.0#
            Me.pm2_sMz(is1) = 0.0#
        Next
        ' Points are reset to type 0, not -1. The pm2_itp(ppm) < 0 guards only take effect after a
        ' caller stores -1.
        For ipm As Integer = 0 To 300
            Me.pm2_itp(ipm) = 0
        Next
        ' pm2_vnro has to be 0 before db3_crea_veri_puntimaglia_ runs, because pm3_ver_agg_
        ' appends after the current count.
        For icas As Integer = 0 To 50
            ' pm2_vnro and pm2_vtip are indexed (case, point), with no section, so a slot covers
            ' every section of the case.
            For ipm As Integer = 0 To 300
                ' After this reset, pm3_ver_ind_ finds no slot for any type, so every pm3_ver_*
                ' search returns its -1 defaults until slots are added.
                Me.pm2_vnro(icas, ipm) = 0
                ' iver runs to 20, clearing the one spare column that pm3_ver_agg_ never fills.
                For iver As Integer = 0 To 20
                    ' Nessuno marks an unused slot. pm3_ver_ind_ only looks at slots below
                    ' pm2_vnro, so this value is never matched as a real type.
                    Me.pm2_vtip(icas, ipm, iver) = TipoVerificaPalo.Nessuno
                Next
            Next
        Next
        ' db3_crea_veri_puntimaglia_ resets this counter again, so detail rows restart at 0 even
        ' when it is called without this reset.
        Me.pm2_dvnro = 0
        ' This loop runs 25001 × 21 times. pm2_vdv is reset to -1 here, and only pm3_ver_agg_ with
        ' db gives it a detail row.
        For is1 As Integer = 0 To 25000
            ' The inner loop clears all 21 slot columns of each compact row.
            For iver As Integer = 0 To 20
                Me.pm2_vfs(is1, iver) = 0.0#
                Me.pm2_vsd(is1, iver) = 0.0#
                Me.pm2_vrd(is1, iver) = 0.0#
                Me.pm2_vdv1(is1, iver) = 0.0#
                Me.pm2_vdv2(is1, iver) = 0.0#
                Me.pm2_vdv3(is1, iver) = 0.0#
                ' With Nessuno stored, pm3_ver_ok_ reports valdef for the combination until
                ' pm3_ver_ok writes Superata or NonSuperata.
                Me.pm2_vok(is1, iver) = RisultatoVerificaPalo.Nessuno
                ' Setting pm2_vdv to -1 makes every dv3_ accessor return 0.0, valdef or Nothing
                ' until a new detail block is reserved.
                Me.pm2_vdv(is1, iver) = -1
            Next
        Next
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub db3_db_azzera_tipologie_calcolo()

        ' Clears the per-type profile geometry and the per-case results. tp2_nro is only zeroed
        ' here, never counted up.
        Me.tp2_nro = 0
        ' Per-type data covers indices 0..50, the same range as the type dimension of the per-case
        ' arrays.
        For ipt As Integer = 0 To 50
            ' tp2_ipm is only cleared here. No method in this class reads it.
            Me.tp2_ipm(ipt) = 0
            ' A count of 0 makes every tp3_*_da_z_ loop run zero times and return 0.0, and makes
            ' every list method return Nothing.
            Me.tp2_prn(ipt) = 0
            For ipr As Integer = 0 To 200
                ' MatCoordLim.Zero clears the stored coordinate. Nothing is interpolated from
                ' these entries while tp2_prn is 0.
                Me.tp2_prz(ipt, ipr) = MatCoordLim.Zero
            Next
        Next
        ' Case and type both run 0..50, so the per-case arrays are cleared for 51 × 51 pairs.
        For icas As Integer = 0 To 50
            For ipt As Integer = 0 To 50
                ' The layer index runs 0..20, matching the third bound of the layer arrays.
                For ins As Integer = 0 To 20
                    Me.tp2_pQstParz(icas, ipt, ins) = 0.0#
                    Me.tp2_pSDstParz(icas, ipt, ins) = 0.0#
                    Me.tp2_pQscParz(icas, ipt, ins) = 0.0#
                    Me.tp2_pSDscParz(icas, ipt, ins) = 0.0#
                    Me.tp2_pTrcParz(icas, ipt, ins) = 0.0#
                    Me.tp2_pKsoParz(icas, ipt, ins) = 0.0#
                    Me.tp2_gModE1ms(icas, ipt, ins) = 0.0#
                    Me.tp2_iciMmaxi(icas, ipt, ins) = 0.0#
                Next
                ' Per-(case, type) scalars are cleared once per pair, outside the layer loop.
                Me.tp2_gModE1msm(icas, ipt) = 0.0#
                Me.tp2_gModE1mb(icas, ipt) = 0.0#
                Me.tp2_pQst(icas, ipt) = 0.0#
                Me.tp2_pQsc(icas, ipt) = 0.0#
                Me.tp2_pQbc(icas, ipt) = 0.0#
                Me.tp2_pSDbc(icas, ipt) = 0.0#
                Me.tp2_pQtt(icas, ipt) = 0.0#
                Me.tp2_pQtc(icas, ipt) = 0.0#
                Me.tp2_pTrtr(icas, ipt) = 0.0#
                Me.tp2_pTrro(icas, ipt) = 0.0#
                Me.tp2_pKso(icas, ipt) = 0.0#
                ' A point count of 0 makes db3_db_leggi_curmob leave its curve empty and makes
                ' tp3_mob_lista_y_ return Nothing.
                Me.tp2_mMnp(icas, ipt) = 0
                ' The curve point arrays are cleared over all 21 entries, although
                ' db3_db_scrivi_curmob_ stores at most 19.
                For ist As Integer = 0 To 20
                    Me.tp2_mMcx(icas, ipt, ist) = 0.0#
                    Me.tp2_mMcy(icas, ipt, ist) = 0.0#
                Next
                ' The profile loop writes ten arrays for each of the 201 profile entries, about
                ' 522,801 iterations over all pairs.
                For ipr As Integer = 0 To 200
                    Me.tp2_prsvt(icas, ipt, ipr) = 0.0#
                    Me.tp2_prpne(icas, ipt, ipr) = 0.0#
                    Me.tp2_prsv1(icas, ipt, ipr) = 0.0#
                    Me.tp2_prfsc(icas, ipt, ipr) = 0.0#
                    Me.tp2_prfst(icas, ipt, ipr) = 0.0#
                    Me.tp2_prplc(icas, ipt, ipr) = 0.0#
                    Me.tp2_prkso(icas, ipt, ipr) = 0.0#
                    Me.tp2_liqcrr(icas, ipt, ipr) = 0.0#
                    Me.tp2_liqcsr(icas, ipt, ipr) = 0.0#
                    Me.tp2_liqfs(icas, ipt, ipr) = 0.0#
                Next
            Next
        Next

    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub db3_db_azzera_spostamenti()

        ' All 25001 compact rows are cleared, including rows past pm2_snro.
        For ix2 As Integer = 0 To 25000
            Me.sp2_tpTx(ix2) = 0.0#
            Me.sp2_tpTy(ix2) = 0.0#
            Me.sp2_tpTz(ix2) = 0.0#
        Next

    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub db3_db_azzera_sollecitazioni()

        ' About 5 million iterations, because each so2_ array has 25001 × 201 entries.
        For ix1 As Integer = 0 To 25000
            ' The full profile dimension 0..200 is cleared, regardless of each type's tp2_prn.
            For ipr As Integer = 0 To 200
                Me.so2_Nx(ix1, ipr) = 0.0#
                Me.so2_Ny(ix1, ipr) = 0.0#
                Me.so2_Nz(ix1, ipr) = 0.0#
                Me.so2_Mx(ix1, ipr) = 0.0#
                Me.so2_My(ix1, ipr) = 0.0#
                Me.so2_Mz(ix1, ipr) = 0.0#
            Next
        Next

    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub db3_db_azzera_verifiche()

        ' dv2_vok goes back to Nessuno. dv3_ok_ then reports valdef for every detail row not
        ' written since.
        For iv1 As Integer = 0 To 25000
            ' All 25001 detail rows are cleared, including those past pm2_dvnro.
            For ipr As Integer = 0 To 200
                Me.dv2_vfs(iv1, ipr) = 0.0#
                Me.dv2_vsd(iv1, ipr) = 0.0#
                Me.dv2_vrd(iv1, ipr) = 0.0#
                Me.dv2_vok(iv1, ipr) = RisultatoVerificaPalo.Nessuno
                Me.dv2_dv1(iv1, ipr) = 0.0#
                Me.dv2_dv2(iv1, ipr) = 0.0#
                Me.dv2_dv3(iv1, ipr) = 0.0#
            Next
        Next

    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function db3_crea_casi_puntimaglia_(ByVal db As DBPalificate) As Boolean
        ' Only the counter restarts. pm2_pspm entries that are not reassigned keep their previous
        ' value, so db3_db_azzera_punti_maglia must run first.
        Me.pm2_snro = 0
        ' Point is the outer loop. Example: two points, case 0 with 3 sections and case 1 with 1
        ' section. Point 0 gets rows 0, 1, 2 for case 0 and row 3 for case 1, and point 1 gets
        ' rows 4 to 7.
        For ipm As Integer = 0 To db.pm2_nro - 1
            ' Cases with different section counts use different numbers of rows per point, so the
            ' row of a given case cannot be computed arithmetically. It has to be read from
            ' pm2_pspm.
            For icas As Integer = 0 To db.cc2_nro - 1
                ' db.cc2_nses(icas) must not exceed 129, the section bound of pm2_pspm.
                For is1 As Integer = 0 To db.cc2_nses(icas) - 1
                    ' The check runs before the write, so the last row used is 24999. On False,
                    ' the rows already assigned stay in place and the remaining combinations keep
                    ' -1.
                    If Me.pm2_snro >= 25000 Then
                        Return False
                    End If
                    ' The write needs icas ≤ 50, is1 ≤ 128 and ipm ≤ 300, the upper bounds of
                    ' pm2_pspm. The counts coming from db must respect them.
                    Me.pm2_pspm(icas, is1, ipm) = Me.pm2_snro
                    ' pm2_snro ends equal to the number of rows assigned, which is the total of
                    ' the section counts over all cases, multiplied by the number of points.
                    Me.pm2_snro = Me.pm2_snro + 1
                Next
            Next
        Next
        ' True means every (point, case, section) got a row. After True, pm3_ver_agg_ with db can
        ' find rows for every section it checks.
        Return True
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function db3_crea_veri_puntimaglia_(ByVal db As DBPalificate) As Boolean
        ' Each group's list is fetched again for each case of the point.
        Dim vgeo_mgl() As TipoVerificaPalo
        Dim vstr_mgl() As TipoVerificaPalo
        Dim vstr_fus() As TipoVerificaPalo

        ' Detail rows restart from 0. pm2_vnro is not reset here, so slots append to whatever
        ' db3_db_azzera_punti_maglia left.
        Me.pm2_dvnro = 0

        ' Points are the outer loop, but slots are counted per (case, point), so the visiting
        ' order only decides which detail rows each block receives.
        For ipm As Integer = 0 To db.pm2_nro - 1
            For icas As Integer = 0 To db.cc2_nro - 1
                ' Geotechnical and structural types only record the slot type. They get no detail
                ' rows in the dv2_ arrays.
                vgeo_mgl = db.tp3_lista_ver_geo_pl_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
                ' The position in vgeo_mgl is not the slot index. The slot is whatever pm2_vnro
                ' held when pm3_ver_agg_ ran, because filtered-out types leave no gap.
                For i1 As Integer = 0 To vgeo_mgl.Length - 1
                    ' db.cc3_ver_adatto_ decides per case whether a candidate type becomes a slot,
                    ' so the same point can have different slot lists in different cases.
                    If db.cc3_ver_adatto_(icas, vgeo_mgl(i1)) Then
                        ' A False from pm3_ver_agg_ stops the whole build. Slots and detail rows
                        ' already added stay in place, and later points get no slots.
                        If Not Me.pm3_ver_agg_(icas, ipm, vgeo_mgl(i1)) Then
                            Return False
                        End If
                    End If
                Next
                ' Structural types are appended after the geotechnical ones. This ordering is what
                ' gives geotechnical types the lower slot indices.
                vstr_mgl = db.tp3_lista_ver_str_pl_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
                ' If a structural type already appears as a geotechnical slot, it is added again,
                ' but pm3_ver_ind_ only ever returns the first match.
                For i1 As Integer = 0 To vstr_mgl.Length - 1
                    If db.cc3_ver_adatto_(icas, vstr_mgl(i1)) Then
                        ' This is the no-db overload, so pm2_vdv stays -1 for these slots and the
                        ' dv3_ accessors return defaults for them.
                        If Not Me.pm3_ver_agg_(icas, ipm, vstr_mgl(i1)) Then
                            Return False
                        End If
                    End If
                Next
                ' Shaft verifications use the overload that takes db. It reserves one detail row
                ' per section of the case, so db3_crea_casi_puntimaglia_ must have run first.
                vstr_fus = db.tp3_lista_ver_str_fus_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
                ' Shaft types come last, so they take the highest slot indices for the (case,
                ' point).
                For i1 As Integer = 0 To vstr_fus.Length - 1
                    If db.cc3_ver_adatto_(icas, vstr_fus(i1)) Then
                        ' Besides the 20-slot limit, this call can fail on detail capacity or on a
                        ' section without a compact row. Any such failure also stops the build.
                        If Not Me.pm3_ver_agg_(db, icas, ipm, vstr_fus(i1)) Then
                            Return False
                        End If
                    End If
                Next
            Next
        Next

        ' True means every eligible type found a slot and, for shaft types, a detail block.
        Return True
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function db3_db_scrivi_curmob_(ByVal itip As Integer, ByVal icas As Integer, ByVal cm As MatFunLineaSpezzata) As Integer
        ' The point arrays hold 21 entries, but the limit keeps at most 19 points.
        If cm.Numero >= 20 Then
            ' 1 reports rejection and nothing is written, so any curve stored earlier for (icas,
            ' itip) stays as it was.
            Return 1
        End If
        ' The count is stored before the points. A reader that sees the new count also sees any
        ' stale points past the old count, until the loop below overwrites them.
        Me.tp2_mMnp(icas, itip) = cm.Numero
        ' Writes cover indices 0..Numero-1, at most 0..18 given the guard above.
        For ix As Integer = 0 To cm.Numero - 1
            Me.tp2_mMcx(icas, itip, ix) = cm.PuntoX(ix)
            Me.tp2_mMcy(icas, itip, ix) = cm.PuntoY(ix)
        Next
        ' 0 reports success, the opposite convention to the Boolean returns of the db3_crea_
        ' methods.
        Return 0
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub db3_db_leggi_curmob(ByVal itip As Integer, ByVal icas As Integer, ByVal cm As MatFunLineaSpezzata)
        ' The caller's curve is emptied first, so the result holds only the stored points and
        ' nothing left from before the call.
        cm.Svuota()
        ' A count of 0 leaves cm empty.
        For ix As Integer = 0 To Me.tp2_mMnp(icas, itip) - 1
            ' Points are appended in stored order, so the curve gets the same point sequence that
            ' db3_db_scrivi_curmob_ wrote.
            cm.PuntoAggiungi(Me.tp2_mMcx(icas, itip, ix), Me.tp2_mMcy(icas, itip, ix))
        Next
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
#End Region

    '=================================================================================================================
    'PUNTI MAGLIA: SOLLECITAZIONI
    '
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_soll_Nx_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer) As Double
        ' A missing row returns 0.0, the same value as a stored zero, so callers cannot tell the
        ' two apart from the result alone.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        ' The row found in pm2_pspm is used directly. Rows from 0 to pm2_snro - 1 all lie inside
        ' the 25000 bound.
        Return Me.pm2_sNx(Me.pm2_pspm(pcas, pses, ppm))
    End Function
    ''' <summary>
    ''' Writes to a combination without a compact row are dropped with no signal to the caller.
    ''' </summary>
    Friend Sub pm3_soll_Nx(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        ' Only existing rows are written, so a write never grows pm2_snro or creates a mapping.
        Me.pm2_sNx(Me.pm2_pspm(pcas, pses, ppm)) = v
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_soll_Ny_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer) As Double
        ' Same -1 guard as pm3_soll_Nx_, applied before pm2_sNy is read.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        ' The guard above makes sure only a mapped row is read.
        Return Me.pm2_sNy(Me.pm2_pspm(pcas, pses, ppm))
    End Function
    ''' <summary>
    ''' Writes for a combination without a row are dropped, as in pm3_soll_Nx.
    ''' </summary>
    Friend Sub pm3_soll_Ny(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        ' The value lands at the same compact row that pm3_soll_Ny_ reads back.
        Me.pm2_sNy(Me.pm2_pspm(pcas, pses, ppm)) = v
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_soll_Nz_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer) As Double
        ' Same -1 guard, applied to pm2_sNz.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        ' The row lookup is repeated here instead of being stored in a local.
        Return Me.pm2_sNz(Me.pm2_pspm(pcas, pses, ppm))
    End Function
    ''' <summary>
    ''' Setter for pm2_sNz. It does nothing for unmapped combinations.
    ''' </summary>
    Friend Sub pm3_soll_Nz(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.pm2_sNz(Me.pm2_pspm(pcas, pses, ppm)) = v
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_soll_Mx_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer) As Double
        ' Same -1 guard, applied to pm2_sMx.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.pm2_sMx(Me.pm2_pspm(pcas, pses, ppm))
    End Function
    ''' <summary>
    ''' Setter for pm2_sMx. It does nothing for unmapped combinations.
    ''' </summary>
    Friend Sub pm3_soll_Mx(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.pm2_sMx(Me.pm2_pspm(pcas, pses, ppm)) = v
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_soll_My_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer) As Double
        ' Same -1 guard, applied to pm2_sMy.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.pm2_sMy(Me.pm2_pspm(pcas, pses, ppm))
    End Function
    ''' <summary>
    ''' Setter for pm2_sMy. It does nothing for unmapped combinations.
    ''' </summary>
    Friend Sub pm3_soll_My(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.pm2_sMy(Me.pm2_pspm(pcas, pses, ppm)) = v
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_soll_Mz_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer) As Double
        ' Same -1 guard, applied to pm2_sMz.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.pm2_sMz(Me.pm2_pspm(pcas, pses, ppm))
    End Function
    ''' <summary>
    ''' Setter for pm2_sMz. It does nothing for unmapped combinations.
    ''' </summary>
    Friend Sub pm3_soll_Mz(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.pm2_sMz(Me.pm2_pspm(pcas, pses, ppm)) = v
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub pm3_soll_Nx_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        ' All outputs start at 0.0 with indices -1. Callers tell a real result from "nothing
        ' found" by the indices, never by the values.
        smin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' Each case is reduced on its own first, then compared. On equal values across cases the
        ' lower case index wins.
        If pcas < 0 Then
            ' pses and ppm are passed through unchanged, so the section and point wildcards apply
            ' inside every case.
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim smin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim smax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' This call resolves to the ten-argument overload, which has no case outputs. The
                ' case index is filled in below from icas.
                Me.pm3_soll_Nx_minmax(db, icas, pses, ppm, smin1, ipmmin1, isesmin1, smax1, ipmmax1, isesmax1)
                ' A case that yields no stored value (indices -1) is skipped, so it cannot push
                ' its default 0 into the result.
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    ' Strict "<" keeps the earlier case on equal values. Example: case 0 and case
                    ' 1 both give a minimum of -5, so icasmin stays 0.
                    If icasmin < 0 OrElse smin1 < smin Then
                        smin = smin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    ' The max side works independently of the min side, so the minimum and the
                    ' maximum can come from different cases.
                    If icasmax < 0 OrElse smax1 > smax Then
                        smax = smax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' For a single case the case index is set even when the inner call finds nothing.
            ' Callers should test ipmmin/isesmin, not icasmin, to know whether a value exists.
            icasmin = pcas
            ' pcas is not range-checked here. The inner overload reads db.cc2_nses(pcas) and
            ' pm2_pspm(pcas, ...) with it.
            icasmax = pcas
            ' The inner call overwrites smin, smax and the point and section indices, but never
            ' the case indices set just above.
            Me.pm3_soll_Nx_minmax(db, pcas, pses, ppm, smin, ipmmin, isesmin, smax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Single-case scan. pcas must be a valid case, because db.cc2_nses(pcas) is read without a
    ''' check.
    ''' </summary>
    Friend Sub pm3_soll_Nx_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        isesmax = -1
        ' Both wildcards set means a scan over every point and every section of case pcas.
        If pses < 0 AndAlso ppm < 0 Then
            ' Points are the outer loop. With equal values, the result keeps the lowest point, and
            ' within it the lowest section.
            For ipm As Integer = 0 To db.pm2_nro - 1
                For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                    ' Combinations without a compact row are skipped, not read as 0. Only stored
                    ' values take part in min and max.
                    If Me.pm2_pspm(pcas, ises, ipm) >= 0 Then
                        ' s is read directly from pm2_sNx at the mapped row, which is the same
                        ' value pm3_soll_Nx_ would return.
                        Dim s As Double = Me.pm2_sNx(Me.pm2_pspm(pcas, ises, ipm))
                        ' The first stored value seeds both min and max, so all-negative or
                        ' all-positive data gives correct extremes.
                        If ipmmin < 0 Then
                            smin = s
                            isesmin = ises
                            ipmmin = ipm
                            smax = s
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            ' Strict comparisons mean a later equal value never replaces the
                            ' stored extreme.
                            If s < smin Then
                                smin = s
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If s > smax Then
                                smax = s
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    End If
                Next
            Next
        ElseIf pses < 0 Then
            ' With only pses as a wildcard, the point is fixed at ppm and the scan runs over the
            ' sections of pcas.
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                If Me.pm2_pspm(pcas, ises, ppm) >= 0 Then
                    Dim s As Double = Me.pm2_sNx(Me.pm2_pspm(pcas, ises, ppm))
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = ises
                        ' The point output is simply ppm, because only the section varies in this
                        ' branch.
                        ipmmin = ppm
                        smax = s
                        ipmmax = ppm
                        isesmax = ises
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = ises
                            ipmmin = ppm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ppm
                            isesmax = ises
                        End If
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            ' With only ppm as a wildcard, the section is fixed at pses and the scan runs over
            ' every point.
            For ipm As Integer = 0 To db.pm2_nro - 1
                If Me.pm2_pspm(pcas, pses, ipm) >= 0 Then
                    Dim s As Double = Me.pm2_sNx(Me.pm2_pspm(pcas, pses, ipm))
                    If ipmmin < 0 Then
                        smin = s
                        ' The section output is simply pses, because only the point varies.
                        isesmin = pses
                        ipmmin = ipm
                        smax = s
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' Fully specified lookup. When the row is missing, the outputs keep their defaults of
            ' 0 and -1.
            If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
                Return
            End If
            ' The row is known to exist at this point, so the lookup reads stored data.
            Dim s As Double = Me.pm2_sNx(Me.pm2_pspm(pcas, pses, ppm))
            smin = s
            isesmin = pses
            ipmmin = ppm
            ' min and max coincide for a single value.
            smax = smin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub pm3_soll_Ny_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' As in the Nx version, a negative pcas scans every case and keeps the extreme of the
        ' per-case results.
        If pcas < 0 Then
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim smin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim smax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' Each case is reduced first by the single-case overload, so only per-case
                ' extremes are compared in this loop.
                Me.pm3_soll_Ny_minmax(db, icas, pses, ppm, smin1, ipmmin1, isesmin1, smax1, ipmmax1, isesmax1)
                ' A case with no mapped combination returns indices -1 and is skipped here.
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    If icasmin < 0 OrElse smin1 < smin Then
                        smin = smin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                ' The max side is filtered separately, although both sides come back -1 together
                ' when a case has no data.
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    If icasmax < 0 OrElse smax1 > smax Then
                        smax = smax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' For a fixed case, the case outputs are set even when nothing is found. The point and
            ' section indices carry the "found" information.
            icasmin = pcas
            icasmax = pcas
            Me.pm3_soll_Ny_minmax(db, pcas, pses, ppm, smin, ipmmin, isesmin, smax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Same scan as the Nx single-case overload, applied to pm2_sNy.
    ''' </summary>
    Friend Sub pm3_soll_Ny_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        isesmax = -1
        ' Full scan of case pcas over points and sections. Unmapped combinations are skipped, not
        ' counted as 0.
        If pses < 0 AndAlso ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                    If Me.pm2_pspm(pcas, ises, ipm) >= 0 Then
                        ' The first mapped value seeds both extremes. Example: values 3, -2, 7
                        ' give smin = -2 and smax = 7.
                        Dim s As Double = Me.pm2_sNy(Me.pm2_pspm(pcas, ises, ipm))
                        If ipmmin < 0 Then
                            smin = s
                            isesmin = ises
                            ipmmin = ipm
                            smax = s
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            If s < smin Then
                                smin = s
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If s > smax Then
                                smax = s
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    End If
                Next
            Next
        ElseIf pses < 0 Then
            ' Section scan for fixed point ppm. It returns -1 indices when no section of ppm is
            ' mapped in pcas.
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                If Me.pm2_pspm(pcas, ises, ppm) >= 0 Then
                    Dim s As Double = Me.pm2_sNy(Me.pm2_pspm(pcas, ises, ppm))
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = ises
                        ipmmin = ppm
                        smax = s
                        ipmmax = ppm
                        isesmax = ises
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = ises
                            ipmmin = ppm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ppm
                            isesmax = ises
                        End If
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            ' Point scan at fixed section pses. pses must be below 129, the section bound of
            ' pm2_pspm.
            For ipm As Integer = 0 To db.pm2_nro - 1
                If Me.pm2_pspm(pcas, pses, ipm) >= 0 Then
                    Dim s As Double = Me.pm2_sNy(Me.pm2_pspm(pcas, pses, ipm))
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = pses
                        ipmmin = ipm
                        smax = s
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' A fully specified but unmapped combination leaves every output at its default of 0.0
            ' and -1.
            If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
                Return
            End If
            ' A single mapped value makes min and max the same entry.
            Dim s As Double = Me.pm2_sNy(Me.pm2_pspm(pcas, pses, ppm))
            smin = s
            isesmin = pses
            ipmmin = ppm
            smax = smin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub pm3_soll_Nz_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' Negative pcas selects the all-cases scan, exactly as in the Nx and Ny versions.
        If pcas < 0 Then
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim smin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim smax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' The inner call works on pm2_sNz only. The structure is identical to the Nx
                ' overloads.
                Me.pm3_soll_Nz_minmax(db, icas, pses, ppm, smin1, ipmmin1, isesmin1, smax1, ipmmax1, isesmax1)
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    ' On equal minima the lowest case index is kept.
                    If icasmin < 0 OrElse smin1 < smin Then
                        smin = smin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    ' On equal maxima the lowest case index is kept.
                    If icasmax < 0 OrElse smax1 > smax Then
                        smax = smax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' The case outputs are fixed to pcas before the inner call fills the rest.
            icasmin = pcas
            icasmax = pcas
            Me.pm3_soll_Nz_minmax(db, pcas, pses, ppm, smin, ipmmin, isesmin, smax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Same scan as the Nx single-case overload, applied to pm2_sNz.
    ''' </summary>
    Friend Sub pm3_soll_Nz_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        isesmax = -1
        ' The scan covers all points and all sections of pcas for Nz.
        If pses < 0 AndAlso ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                    If Me.pm2_pspm(pcas, ises, ipm) >= 0 Then
                        ' Only values at mapped rows reach this comparison.
                        Dim s As Double = Me.pm2_sNz(Me.pm2_pspm(pcas, ises, ipm))
                        If ipmmin < 0 Then
                            smin = s
                            isesmin = ises
                            ipmmin = ipm
                            smax = s
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            If s < smin Then
                                smin = s
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If s > smax Then
                                smax = s
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    End If
                Next
            Next
        ElseIf pses < 0 Then
            ' The scan covers sections of point ppm for Nz.
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                If Me.pm2_pspm(pcas, ises, ppm) >= 0 Then
                    Dim s As Double = Me.pm2_sNz(Me.pm2_pspm(pcas, ises, ppm))
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = ises
                        ipmmin = ppm
                        smax = s
                        ipmmax = ppm
                        isesmax = ises
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = ises
                            ipmmin = ppm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ppm
                            isesmax = ises
                        End If
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            ' The scan covers points at section pses for Nz.
            For ipm As Integer = 0 To db.pm2_nro - 1
                If Me.pm2_pspm(pcas, pses, ipm) >= 0 Then
                    Dim s As Double = Me.pm2_sNz(Me.pm2_pspm(pcas, pses, ipm))
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = pses
                        ipmmin = ipm
                        smax = s
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' An unmapped single combination returns the defaults.
            If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
                Return
            End If
            Dim s As Double = Me.pm2_sNz(Me.pm2_pspm(pcas, pses, ppm))
            smin = s
            isesmin = pses
            ipmmin = ppm
            smax = smin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub pm3_soll_Mx_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' Negative pcas scans every case for Mx.
        If pcas < 0 Then
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim smin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim smax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' The ten-argument overload for Mx reduces each case first.
                Me.pm3_soll_Mx_minmax(db, icas, pses, ppm, smin1, ipmmin1, isesmin1, smax1, ipmmax1, isesmax1)
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    ' The case with the lowest Mx minimum wins. Ties keep the earlier case.
                    If icasmin < 0 OrElse smin1 < smin Then
                        smin = smin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    ' The case with the highest Mx maximum wins. Ties keep the earlier case.
                    If icasmax < 0 OrElse smax1 > smax Then
                        smax = smax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' With a fixed case, the case indices are simply pcas.
            icasmin = pcas
            icasmax = pcas
            Me.pm3_soll_Mx_minmax(db, pcas, pses, ppm, smin, ipmmin, isesmin, smax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Same scan as the Nx single-case overload, applied to pm2_sMx.
    ''' </summary>
    Friend Sub pm3_soll_Mx_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        isesmax = -1
        ' The scan covers all points and sections of pcas for Mx.
        If pses < 0 AndAlso ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                    If Me.pm2_pspm(pcas, ises, ipm) >= 0 Then
                        ' The sign is kept, so the minimum is the most negative moment, not the
                        ' smallest magnitude. Magnitude searches go through the Ass variants of
                        ' pm3_soll_val.
                        Dim s As Double = Me.pm2_sMx(Me.pm2_pspm(pcas, ises, ipm))
                        If ipmmin < 0 Then
                            smin = s
                            isesmin = ises
                            ipmmin = ipm
                            smax = s
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            If s < smin Then
                                smin = s
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If s > smax Then
                                smax = s
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    End If
                Next
            Next
        ElseIf pses < 0 Then
            ' The scan covers sections of point ppm for Mx.
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                If Me.pm2_pspm(pcas, ises, ppm) >= 0 Then
                    Dim s As Double = Me.pm2_sMx(Me.pm2_pspm(pcas, ises, ppm))
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = ises
                        ipmmin = ppm
                        smax = s
                        ipmmax = ppm
                        isesmax = ises
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = ises
                            ipmmin = ppm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ppm
                            isesmax = ises
                        End If
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            ' The scan covers points at section pses for Mx.
            For ipm As Integer = 0 To db.pm2_nro - 1
                If Me.pm2_pspm(pcas, pses, ipm) >= 0 Then
                    Dim s As Double = Me.pm2_sMx(Me.pm2_pspm(pcas, pses, ipm))
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = pses
                        ipmmin = ipm
                        smax = s
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' An unmapped single combination returns the defaults.
            If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
                Return
            End If
            Dim s As Double = Me.pm2_sMx(Me.pm2_pspm(pcas, pses, ppm))
            smin = s
            isesmin = pses
            ipmmin = ppm
            smax = smin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub pm3_soll_My_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' Negative pcas scans every case for My.
        If pcas < 0 Then
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim smin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim smax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' The per-case reduction for My is done by the ten-argument overload.
                Me.pm3_soll_My_minmax(db, icas, pses, ppm, smin1, ipmmin1, isesmin1, smax1, ipmmax1, isesmax1)
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    ' The case comparison keeps the first case on equal My minima.
                    If icasmin < 0 OrElse smin1 < smin Then
                        smin = smin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    ' The case comparison keeps the first case on equal My maxima.
                    If icasmax < 0 OrElse smax1 > smax Then
                        smax = smax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' With a fixed case, the case indices are simply pcas.
            icasmin = pcas
            icasmax = pcas
            Me.pm3_soll_My_minmax(db, pcas, pses, ppm, smin, ipmmin, isesmin, smax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Same scan as the Nx single-case overload, applied to pm2_sMy.
    ''' </summary>
    Friend Sub pm3_soll_My_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        isesmax = -1
        ' The scan covers all points and sections of pcas for My.
        If pses < 0 AndAlso ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                    If Me.pm2_pspm(pcas, ises, ipm) >= 0 Then
                        ' The signed value is read from pm2_sMy at the mapped row.
                        Dim s As Double = Me.pm2_sMy(Me.pm2_pspm(pcas, ises, ipm))
                        If ipmmin < 0 Then
                            smin = s
                            isesmin = ises
                            ipmmin = ipm
                            smax = s
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            If s < smin Then
                                smin = s
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If s > smax Then
                                smax = s
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    End If
                Next
            Next
        ElseIf pses < 0 Then
            ' The scan covers sections of point ppm for My.
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                If Me.pm2_pspm(pcas, ises, ppm) >= 0 Then
                    Dim s As Double = Me.pm2_sMy(Me.pm2_pspm(pcas, ises, ppm))
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = ises
                        ipmmin = ppm
                        smax = s
                        ipmmax = ppm
                        isesmax = ises
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = ises
                            ipmmin = ppm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ppm
                            isesmax = ises
                        End If
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            ' The scan covers points at section pses for My.
            For ipm As Integer = 0 To db.pm2_nro - 1
                If Me.pm2_pspm(pcas, pses, ipm) >= 0 Then
                    Dim s As Double = Me.pm2_sMy(Me.pm2_pspm(pcas, pses, ipm))
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = pses
                        ipmmin = ipm
                        smax = s
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' An unmapped single combination returns the defaults.
            If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
                Return
            End If
            Dim s As Double = Me.pm2_sMy(Me.pm2_pspm(pcas, pses, ppm))
            smin = s
            isesmin = pses
            ipmmin = ppm
            smax = smin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub pm3_soll_Mz_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' Negative pcas scans every case for Mz.
        If pcas < 0 Then
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim smin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim smax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' The per-case reduction for Mz is done by the ten-argument overload.
                Me.pm3_soll_Mz_minmax(db, icas, pses, ppm, smin1, ipmmin1, isesmin1, smax1, ipmmax1, isesmax1)
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    ' The case comparison keeps the first case on equal Mz minima.
                    If icasmin < 0 OrElse smin1 < smin Then
                        smin = smin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    ' The case comparison keeps the first case on equal Mz maxima.
                    If icasmax < 0 OrElse smax1 > smax Then
                        smax = smax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' With a fixed case, the case indices are simply pcas.
            icasmin = pcas
            icasmax = pcas
            Me.pm3_soll_Mz_minmax(db, pcas, pses, ppm, smin, ipmmin, isesmin, smax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Same scan as the Nx single-case overload, applied to pm2_sMz.
    ''' </summary>
    Friend Sub pm3_soll_Mz_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByRef smin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        isesmax = -1
        ' The scan covers all points and sections of pcas for Mz.
        If pses < 0 AndAlso ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                    If Me.pm2_pspm(pcas, ises, ipm) >= 0 Then
                        ' The signed value is read from pm2_sMz at the mapped row.
                        Dim s As Double = Me.pm2_sMz(Me.pm2_pspm(pcas, ises, ipm))
                        If ipmmin < 0 Then
                            smin = s
                            isesmin = ises
                            ipmmin = ipm
                            smax = s
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            If s < smin Then
                                smin = s
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If s > smax Then
                                smax = s
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    End If
                Next
            Next
        ElseIf pses < 0 Then
            ' The scan covers sections of point ppm for Mz.
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                If Me.pm2_pspm(pcas, ises, ppm) >= 0 Then
                    Dim s As Double = Me.pm2_sMz(Me.pm2_pspm(pcas, ises, ppm))
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = ises
                        ipmmin = ppm
                        smax = s
                        ipmmax = ppm
                        isesmax = ises
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = ises
                            ipmmin = ppm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ppm
                            isesmax = ises
                        End If
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            ' The scan covers points at section pses for Mz.
            For ipm As Integer = 0 To db.pm2_nro - 1
                If Me.pm2_pspm(pcas, pses, ipm) >= 0 Then
                    Dim s As Double = Me.pm2_sMz(Me.pm2_pspm(pcas, pses, ipm))
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = pses
                        ipmmin = ipm
                        smax = s
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' An unmapped single combination returns the defaults.
            If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
                Return
            End If
            Dim s As Double = Me.pm2_sMz(Me.pm2_pspm(pcas, pses, ppm))
            smin = s
            isesmin = pses
            ipmmin = ppm
            smax = smin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_soll_val(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal ppr As Integer, ByVal pcas As Integer, ByVal pses As Integer, ByVal cs As TipoSollecitazionePalo) As Double
        ' v stays 0.0 when cs matches none of the listed cases.
        Dim v As Double = 0.0#
        ' The plain cases return signed values. The Ass cases return magnitudes, and the XY cases
        ' return two-component resultants.
        Select Case cs
            Case TipoSollecitazionePalo.TagX
                ' so3_Nx_ reads so2_Nx at profile ppr of the mapped row, and returns 0.0 when the
                ' combination has no row.
                v = Me.so3_Nx_(pcas, pses, ppm, ppr)
            Case TipoSollecitazionePalo.TagY
                v = Me.so3_Ny_(pcas, pses, ppm, ppr)
            Case TipoSollecitazionePalo.NorZ
                v = Me.so3_Nz_(pcas, pses, ppm, ppr)
            Case TipoSollecitazionePalo.MomX
                v = Me.so3_Mx_(pcas, pses, ppm, ppr)
            Case TipoSollecitazionePalo.MomY
                v = Me.so3_My_(pcas, pses, ppm, ppr)
            Case TipoSollecitazionePalo.TorZ
                v = Me.so3_Mz_(pcas, pses, ppm, ppr)
            ' The Ass variants compare magnitudes, so a value of -50 ranks above 30 in the max
            ' searches.
            Case TipoSollecitazionePalo.TagXAss
                ' Math.Abs of an unmapped 0.0 is still 0.0, so an unmapped section never beats
                ' real data in a max search. It can still win a min search.
                v = Math.Abs(Me.so3_Nx_(pcas, pses, ppm, ppr))
            Case TipoSollecitazionePalo.TagYAss
                v = Math.Abs(Me.so3_Ny_(pcas, pses, ppm, ppr))
            Case TipoSollecitazionePalo.NorZAss
                v = Math.Abs(Me.so3_Nz_(pcas, pses, ppm, ppr))
            Case TipoSollecitazionePalo.MomXAss
                v = Math.Abs(Me.so3_Mx_(pcas, pses, ppm, ppr))
            Case TipoSollecitazionePalo.MomYAss
                v = Math.Abs(Me.so3_My_(pcas, pses, ppm, ppr))
            Case TipoSollecitazionePalo.TorZAss
                v = Math.Abs(Me.so3_Mz_(pcas, pses, ppm, ppr))
            ' Resultant of the two shear components. Example: Nx = 3 and Ny = 4 give 5.
            Case TipoSollecitazionePalo.TagXYAss
                ' Example: Nx = -6 and Ny = 8 give 10. The signs are lost, so the result is never
                ' negative.
                v = Math.Sqrt(Me.so3_Nx_(pcas, pses, ppm, ppr) * Me.so3_Nx_(pcas, pses, ppm, ppr) + Me.so3_Ny_(pcas, pses, ppm, ppr) * Me.so3_Ny_(pcas, pses, ppm, ppr))
            ' Resultant of the two bending moments, computed in the same way as TagXYAss.
            Case TipoSollecitazionePalo.MomXYAss
                ' Example: Mx = 5 and My = -12 give 13.
                v = Math.Sqrt(Me.so3_Mx_(pcas, pses, ppm, ppr) * Me.so3_Mx_(pcas, pses, ppm, ppr) + Me.so3_My_(pcas, pses, ppm, ppr) * Me.so3_My_(pcas, pses, ppm, ppr))
        End Select
        ' The value returned here is what every pm3_soll_minmax overload compares.
        Return v
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub pm3_soll_min(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal ppr As Integer, ByVal pcas As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_min As Double, ByRef ises_min As Integer)
        ' ises_max is a local that is filled and then discarded. Only the minimum side reaches the
        ' caller.
        Dim ises_max As Integer
        Dim v_max As Double = 0.0#
        ises_max = -1
        ' This calls the section-level overload, because the argument list has both ppr and pcas
        ' as single integers.
        Me.pm3_soll_minmax(db, ppm, ppr, pcas, cs, v_min, ises_min, v_max, ises_max)
    End Sub
    ''' <summary>
    ''' This mirrors pm3_soll_min but keeps the max side. The min outputs are locals that are
    ''' discarded.
    ''' </summary>
    Friend Sub pm3_soll_max(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal ppr As Integer, ByVal pcas As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_max As Double, ByRef ises_max As Integer)
        Dim ises_min As Integer
        Dim v_min As Double = 0.0#
        ises_min = -1
        ' The same section-level search runs as in pm3_soll_min.
        Me.pm3_soll_minmax(db, ppm, ppr, pcas, cs, v_min, ises_min, v_max, ises_max)
    End Sub
    ''' <summary>
    ''' Scans the sections of one case at one profile. Sections without a compact row read as 0
    ''' through so3_* and take part in the comparison. With no sections both indices stay -1.
    ''' </summary>
    Friend Sub pm3_soll_minmax(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal ppr As Integer, ByVal pcas As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_min As Double, ByRef ises_min As Integer, ByRef v_max As Double, ByRef ises_max As Integer)
        ' Defaults are 0.0 and -1. With no sections, the loop does not run and these are returned.
        v_min = 0.0#
        ises_min = -1
        v_max = 0.0#
        ises_max = -1
        ' pcas must be a real case index, because this overload has no case wildcard.
        For ises As Integer = 0 To db.cc2_nses(pcas) - 1
            ' ppr is not checked against tp2_prn of the point's type. A profile past that count
            ' reads whatever is stored in so2_.
            Dim v As Double = Me.pm3_soll_val(db, ppm, ppr, pcas, ises, cs)
            ' Testing ises_min < 0 makes the first section seed the extreme, so a default 0 never
            ' wins over real data.
            If ises_min < 0 OrElse v < v_min Then
                ' The first section always seeds the minimum, thanks to the ises_min < 0 test.
                v_min = v
                ises_min = ises
            End If
            ' The max side is seeded independently by the same first section.
            If ises_max < 0 OrElse v > v_max Then
                v_max = v
                ises_max = ises
            End If
        Next
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub pm3_soll_min(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_min As Double, ByRef ipr_min As Integer, ByRef ises_min As Integer)
        ' The max locals are discarded after the call.
        Dim ipr_max, ises_max As Integer
        Dim v_max As Double = 0.0#
        ipr_max = -1
        ises_max = -1
        ' This resolves to the profile-level overload, which searches every profile and every
        ' section.
        Me.pm3_soll_minmax(db, ppm, pcas, cs, v_min, ipr_min, ises_min, v_max, ipr_max, ises_max)
    End Sub
    ''' <summary>
    ''' This mirrors pm3_soll_min for the maximum.
    ''' </summary>
    Friend Sub pm3_soll_max(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_max As Double, ByRef ipr_max As Integer, ByRef ises_max As Integer)
        Dim ipr_min, ises_min As Integer
        Dim v_min As Double = 0.0#
        ipr_min = -1
        ises_min = -1
        ' The same profile-level search runs, keeping only the max side.
        Me.pm3_soll_minmax(db, ppm, pcas, cs, v_min, ipr_min, ises_min, v_max, ipr_max, ises_max)
    End Sub
    ''' <summary>
    ''' Scans every profile of the point's type and, inside each, every section. The reported pair
    ''' (ipr, ises) is where the extreme occurs.
    ''' </summary>
    Friend Sub pm3_soll_minmax(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_min As Double, ByRef ipr_min As Integer, ByRef ises_min As Integer, ByRef v_max As Double, ByRef ipr_max As Integer, ByRef ises_max As Integer)
        v_min = 0.0#
        ipr_min = -1
        ises_min = -1
        v_max = 0.0#
        ipr_max = -1
        ises_max = -1
        ' A point without a type, or a type with no profiles, returns with all indices -1.
        If Me.pm2_itp(ppm) < 0 Then
            Return
        End If
        ' The profile count comes from the point's type, so all cases of a point scan the same
        ' profiles.
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 Then
            Return
        End If
        ' Profiles are scanned in index order, which is what the tie rule relies on.
        For ipr As Integer = 0 To nprg - 1
            Dim vmin As Double = 0.0#
            Dim isesmin As Integer = -1
            Dim vmax As Double = 0.0#
            Dim isesmax As Integer = -1
            ' Each profile is reduced over its sections before it is compared with the other
            ' profiles.
            Me.pm3_soll_minmax(db, ppm, ipr, pcas, cs, vmin, isesmin, vmax, isesmax)
            ' On ties the lower profile index is kept.
            If ipr_min < 0 OrElse vmin < v_min Then
                ' The section of the chosen profile is copied along, so the (profile, section)
                ' pair stays consistent.
                v_min = vmin
                ipr_min = ipr
                ises_min = isesmin
            End If
            ' ipr_max can be set while ises_max stays -1, which happens when the case has no
            ' sections.
            If ipr_max < 0 OrElse vmax > v_max Then
                v_max = vmax
                ipr_max = ipr
                ises_max = isesmax
            End If
        Next
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub pm3_soll_min(ByVal db As DBPalificate, ByVal ppm() As Integer, ByVal pcas As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_min As Double, ByRef ipm_min As Integer, ByRef ipr_min As Integer, ByRef ises_min As Integer)
        ' The max locals are discarded.
        Dim ipm_max, ipr_max, ises_max As Integer
        Dim v_max As Double = 0.0#
        ipm_max = -1
        ipr_max = -1
        ises_max = -1
        ' This resolves to the point-list overload.
        Me.pm3_soll_minmax(db, ppm, pcas, cs, v_min, ipm_min, ipr_min, ises_min, v_max, ipm_max, ipr_max, ises_max)
    End Sub
    ''' <summary>
    ''' This mirrors pm3_soll_min for the maximum over a point list.
    ''' </summary>
    Friend Sub pm3_soll_max(ByVal db As DBPalificate, ByVal ppm() As Integer, ByVal pcas As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_max As Double, ByRef ipm_max As Integer, ByRef ipr_max As Integer, ByRef ises_max As Integer)
        Dim ipm_min, ipr_min, ises_min As Integer
        Dim v_min As Double = 0.0#
        ipm_min = -1
        ipr_min = -1
        ises_min = -1
        ' The same point-list search runs, keeping only the max side.
        Me.pm3_soll_minmax(db, ppm, pcas, cs, v_min, ipm_min, ipr_min, ises_min, v_max, ipm_max, ipr_max, ises_max)
    End Sub
    ''' <summary>
    ''' Extends the profile and section search to a list of points. The reported ipm_min/ipm_max is
    ''' the point number from the list, not its position in ppm.
    ''' </summary>
    Friend Sub pm3_soll_minmax(ByVal db As DBPalificate, ByVal ppm() As Integer, ByVal pcas As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_min As Double, ByRef ipm_min As Integer, ByRef ipr_min As Integer, ByRef ises_min As Integer, ByRef v_max As Double, ByRef ipm_max As Integer, ByRef ipr_max As Integer, ByRef ises_max As Integer)
        ' Defaults stay in place when no listed point has a type with profiles.
        v_min = 0.0#
        ipm_min = -1
        ipr_min = -1
        ises_min = -1
        v_max = 0.0#
        ipm_max = -1
        ipr_max = -1
        ises_max = -1
        ' An empty point list returns the defaults of 0 and -1.
        If ppm.Length <= 0 Then
            Return
        End If
        ' Points are visited in list order. Ties keep the earlier entry, and duplicate entries
        ' cannot change the result.
        For i As Integer = 0 To ppm.Length - 1
            Dim vmin As Double = 0.0#
            Dim iprmin As Integer = -1
            Dim isesmin As Integer = -1
            Dim vmax As Double = 0.0#
            Dim iprmax As Integer = -1
            Dim isesmax As Integer = -1
            ' Each point is reduced over its profiles and sections first.
            Me.pm3_soll_minmax(db, ppm(i), pcas, cs, vmin, iprmin, isesmin, vmax, iprmax, isesmax)
            ' A point is considered only when it produced a profile index, meaning it has a type
            ' with at least one profile.
            If iprmin >= 0 Then
                ' The strict "<" after the first accepted point keeps the earliest minimum.
                If ipm_min < 0 OrElse vmin < v_min Then
                    v_min = vmin
                    ipm_min = ppm(i)
                    ipr_min = iprmin
                    ises_min = isesmin
                End If
            End If
            ' The same profile-index guard filters the max side.
            If iprmax >= 0 Then
                If ipm_max < 0 OrElse vmax > v_max Then
                    v_max = vmax
                    ipm_max = ppm(i)
                    ipr_max = iprmax
                    ises_max = isesmax
                End If
            End If
        Next
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub pm3_soll_min(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas() As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_min As Double, ByRef ipr_min As Integer, ByRef icas_min As Integer, ByRef ises_min As Integer)
        ' The max locals are discarded.
        Dim icas_max, ipr_max, ises_max As Integer
        Dim v_max As Double = 0.0#
        ipr_max = -1
        icas_max = -1
        ises_max = -1
        ' This resolves to the case-list overload.
        Me.pm3_soll_minmax(db, ppm, pcas, cs, v_min, ipr_min, icas_min, ises_min, v_max, ipr_max, icas_max, ises_max)
    End Sub
    ''' <summary>
    ''' This mirrors pm3_soll_min for the maximum over a case list.
    ''' </summary>
    Friend Sub pm3_soll_max(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas() As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_max As Double, ByRef ipr_max As Integer, ByRef icas_max As Integer, ByRef ises_max As Integer)
        Dim icas_min, ipr_min, ises_min As Integer
        Dim v_min As Double = 0.0#
        ipr_min = -1
        icas_min = -1
        ises_min = -1
        ' The same case-list search runs, keeping only the max side.
        Me.pm3_soll_minmax(db, ppm, pcas, cs, v_min, ipr_min, icas_min, ises_min, v_max, ipr_max, icas_max, ises_max)
    End Sub
    ''' <summary>
    ''' Same search as the point-list overload, but over a list of cases for one point.
    ''' icas_min/icas_max hold the case number from pcas.
    ''' </summary>
    Friend Sub pm3_soll_minmax(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas() As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_min As Double, ByRef ipr_min As Integer, ByRef icas_min As Integer, ByRef ises_min As Integer, ByRef v_max As Double, ByRef ipr_max As Integer, ByRef icas_max As Integer, ByRef ises_max As Integer)
        v_min = 0.0#
        ipr_min = -1
        icas_min = -1
        ises_min = -1
        v_max = 0.0#
        ipr_max = -1
        icas_max = -1
        ises_max = -1
        ' An empty case list returns the defaults.
        If pcas.Length <= 0 Then
            Return
        End If
        ' Cases are visited in list order, so ties keep the earlier entry.
        For i As Integer = 0 To pcas.Length - 1
            Dim vmin As Double = 0.0#
            Dim iprmin As Integer = -1
            Dim isesmin As Integer = -1
            Dim vmax As Double = 0.0#
            Dim iprmax As Integer = -1
            Dim isesmax As Integer = -1
            ' Every case uses the same point, so the profile set is the same in each iteration.
            Me.pm3_soll_minmax(db, ppm, pcas(i), cs, vmin, iprmin, isesmin, vmax, iprmax, isesmax)
            ' iprmin depends only on the point's type, so either every listed case passes this
            ' test or none does.
            If iprmin >= 0 Then
                If icas_min < 0 OrElse vmin < v_min Then
                    v_min = vmin
                    ipr_min = iprmin
                    ' The stored case number comes from the list, so a list like {4, 2} reports 4
                    ' or 2, never 0 or 1.
                    icas_min = pcas(i)
                    ises_min = isesmin
                End If
            End If
            If iprmax >= 0 Then
                If icas_max < 0 OrElse vmax > v_max Then
                    v_max = vmax
                    ipr_max = iprmax
                    icas_max = pcas(i)
                    ises_max = isesmax
                End If
            End If
        Next
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Sub pm3_soll_min(ByVal db As DBPalificate, ByVal ppm() As Integer, ByVal pcas() As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_min As Double, ByRef ipm_min As Integer, ByRef ipr_min As Integer, ByRef icas_min As Integer, ByRef ises_min As Integer)
        ' The max locals are discarded.
        Dim icas_max, ipm_max, ipr_max, ises_max As Integer
        Dim v_max As Double = 0.0#
        ipm_max = -1
        ipr_max = -1
        icas_max = -1
        ises_max = -1
        ' This resolves to the cross-product overload.
        Me.pm3_soll_minmax(db, ppm, pcas, cs, v_min, ipm_min, ipr_min, icas_min, ises_min, v_max, ipm_max, ipr_max, icas_max, ises_max)
    End Sub
    ''' <summary>
    ''' This mirrors pm3_soll_min for the maximum over points and cases.
    ''' </summary>
    Friend Sub pm3_soll_max(ByVal db As DBPalificate, ByVal ppm() As Integer, ByVal pcas() As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_max As Double, ByRef ipm_max As Integer, ByRef ipr_max As Integer, ByRef icas_max As Integer, ByRef ises_max As Integer)
        Dim icas_min, ipm_min, ipr_min, ises_min As Integer
        Dim v_min As Double = 0.0#
        ipm_min = -1
        ipr_min = -1
        icas_min = -1
        ises_min = -1
        ' The same cross-product search runs, keeping only the max side.
        Me.pm3_soll_minmax(db, ppm, pcas, cs, v_min, ipm_min, ipr_min, icas_min, ises_min, v_max, ipm_max, ipr_max, icas_max, ises_max)
    End Sub
    ''' <summary>
    ''' Full cross product of points and cases. With an empty ppm or pcas it returns the defaults of
    ''' 0 and -1.
    ''' </summary>
    Friend Sub pm3_soll_minmax(ByVal db As DBPalificate, ByVal ppm() As Integer, ByVal pcas() As Integer, ByVal cs As TipoSollecitazionePalo, ByRef v_min As Double, ByRef ipm_min As Integer, ByRef ipr_min As Integer, ByRef icas_min As Integer, ByRef ises_min As Integer, ByRef v_max As Double, ByRef ipm_max As Integer, ByRef ipr_max As Integer, ByRef icas_max As Integer, ByRef ises_max As Integer)
        v_min = 0.0#
        ipm_min = -1
        ipr_min = -1
        icas_min = -1
        ises_min = -1
        v_max = 0.0#
        ipm_max = -1
        ipr_max = -1
        icas_max = -1
        ises_max = -1
        ' An empty point list skips the whole block, which gives the same defaults as an empty
        ' case list.
        If ppm.Length > 0 Then
            If pcas.Length <= 0 Then
                Return
            End If
            ' Points are the outer loop. Ties therefore favour the earliest point, then the
            ' earliest case within it.
            For i As Integer = 0 To ppm.Length - 1
                ' Each (point, case) pair is reduced over profiles and sections first, then
                ' compared. Ties keep the earliest pair in list order.
                For j As Integer = 0 To pcas.Length - 1
                    Dim vmin As Double = 0.0#
                    Dim iprmin As Integer = -1
                    Dim isesmin As Integer = -1
                    Dim vmax As Double = 0.0#
                    Dim iprmax As Integer = -1
                    Dim isesmax As Integer = -1
                    ' Every pair is reduced by the profile-level overload.
                    Me.pm3_soll_minmax(db, ppm(i), pcas(j), cs, vmin, iprmin, isesmin, vmax, iprmax, isesmax)
                    If iprmin >= 0 Then
                        ' ipm_min < 0 marks that nothing has been accepted yet. It seeds the
                        ' minimum from the first pair that has profiles.
                        If ipm_min < 0 OrElse vmin < v_min Then
                            v_min = vmin
                            ipm_min = ppm(i)
                            ipr_min = iprmin
                            icas_min = pcas(j)
                            ises_min = isesmin
                        End If
                    End If
                    If iprmax >= 0 Then
                        ' The max side uses its own seed test on ipm_max.
                        If ipm_max < 0 OrElse vmax > v_max Then
                            v_max = vmax
                            ipm_max = ppm(i)
                            ipr_max = iprmax
                            icas_max = pcas(j)
                            ises_max = isesmax
                        End If
                    End If
                Next
            Next
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_soll_minmax(ByVal db As DBPalificate, ByVal ppm() As Integer, ByVal pcas() As Integer, ByVal cs() As TipoSollecitazionePalo) As IndiciMaxSoll()
        ' Any empty input gives an empty array, never Nothing.
        If ppm.Length <= 0 OrElse pcas.Length <= 0 OrElse cs.Length <= 0 Then
            Return New IndiciMaxSoll() {}
        End If
        ' One entry is created per distinct (point, case) pair. Each entry accumulates the
        ' quantities and signs whose extremes fall there.
        Dim lista As New List(Of IndiciMaxSoll)
        ' Every quantity in cs gets one min search and one max search over the same points and
        ' cases.
        For ics As Integer = 0 To cs.Length - 1
            Dim vmin As Double = 0.0#
            Dim ipmmin As Integer = -1
            Dim iprmin As Integer = -1
            Dim icasmin As Integer = -1
            Dim isesmin As Integer = -1
            Dim vmax As Double = 0.0#
            Dim ipmmax As Integer = -1
            Dim iprmax As Integer = -1
            Dim icasmax As Integer = -1
            Dim isesmax As Integer = -1
            ' This is the cross-product search for a single quantity.
            Me.pm3_soll_minmax(db, ppm, pcas, cs(ics), vmin, ipmmin, iprmin, icasmin, isesmin, vmax, ipmmax, iprmax, icasmax, isesmax)
            ' Linear search over the list, so the cost grows with the square of the number of
            ' entries. This is fine for the few quantities usually passed in cs.
            Dim imin As Integer = -1
            For iv As Integer = 0 To lista.Count - 1
                ' Entries are matched on point and case only. Profile and section are not stored,
                ' so two extremes at different depths of the same pair merge into one entry.
                If lista(iv).PuntoMaglia = ipmmin AndAlso lista(iv).Caso = icasmin Then
                    imin = iv
                    Exit For
                End If
            Next
            ' When the search found nothing, ipmmin and icasmin are -1 and an entry with those
            ' indices is still added or merged.
            If imin < 0 Then
                ' Example: the minimum of NorZ at point 3, case 1 creates an entry for (3, 1)
                ' tagged NorZ with Negativo.
                lista.Add(New IndiciMaxSoll(ipmmin, icasmin, cs(ics), Segno.Negativo))
            Else
                ' If the maximum of MomX also falls at (3, 1), the same entry gets MomX with
                ' Positivo instead of a new entry being added.
                lista(imin).Aggiungi(cs(ics), Segno.Negativo)
            End If
            Dim imax As Integer = -1
            For iv As Integer = 0 To lista.Count - 1
                If lista(iv).PuntoMaglia = ipmmax AndAlso lista(iv).Caso = icasmax Then
                    imax = iv
                    Exit For
                End If
            Next
            ' The max result goes through the same lookup, so the min and max of one quantity can
            ' share an entry.
            If imax < 0 Then
                lista.Add(New IndiciMaxSoll(ipmmax, icasmax, cs(ics), Segno.Positivo))
            Else
                lista(imax).Aggiungi(cs(ics), Segno.Positivo)
            End If
        Next
        ' The array keeps the order of first appearance, following cs order with the min before
        ' the max.
        Return lista.ToArray()
    End Function

    '=================================================================================================================
    'PUNTI MAGLIA: VERIFICHE
    '
    '-----------------------------------------------------------------------------------------------------------------
    Private Function pm3_ver_agg_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo) As Boolean
        ' Allows at most 20 slots per (case, point). Past that the type is not recorded and the
        ' caller gets False.
        If Me.pm2_vnro(pcas, ppm) >= 20 Then
            ' At the limit nothing changes: pm2_vnro stays 20 and no slot type is overwritten.
            Return False
        End If
        ' The new slot index is the current count, so slots fill 0, 1, 2 … with no gaps.
        Me.pm2_vtip(pcas, ppm, Me.pm2_vnro(pcas, ppm)) = tver
        ' The count is incremented only after the type is written, so pm3_ver_ind_ never sees a
        ' slot without a type.
        Me.pm2_vnro(pcas, ppm) += 1
        ' True tells db3_crea_veri_puntimaglia_ to go on with the next type.
        Return True
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Private Function pm3_ver_agg_(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo) As Boolean
        ' The same 20-slot limit applies as in the overload without db.
        If Me.pm2_vnro(pcas, ppm) >= 20 Then
            Return False
        End If
        ' Detail capacity is checked before anything is written, so a False leaves pm2_dvnro and
        ' the slot list unchanged.
        If Me.pm2_dvnro + db.cc2_nses(pcas) >= 25000 Then
            ' Example: pm2_dvnro = 24990 with 10 sections gives 25000, which is rejected. With 9
            ' sections the call goes ahead, and the rows used end at 24998.
            Return False
        End If
        ' Every section must already have a compact row. This pass runs separately from the write
        ' loop so a missing row cannot leave a partly reserved block.
        For ises As Integer = 0 To db.cc2_nses(pcas) - 1
            ' A section without a compact row rejects the whole type for this (case, point).
            ' Nothing has been reserved yet at this point.
            If Me.pm2_pspm(pcas, ises, ppm) < 0 Then
                Return False
            End If
        Next
        ' Detail rows are handed out in section order, so the block for this slot is contiguous.
        For ises As Integer = 0 To db.cc2_nses(pcas) - 1
            ' The detail row belongs to the compact row of that section and to the slot index
            ' about to be used. The slot index is therefore read before pm2_vnro is incremented
            ' below.
            Me.pm2_vdv(Me.pm2_pspm(pcas, ises, ppm), Me.pm2_vnro(pcas, ppm)) = Me.pm2_dvnro
            ' pm2_dvnro ends as the total number of detail rows reserved since the last reset.
            Me.pm2_dvnro += 1
        Next
        ' The slot type is written after all of its detail rows exist.
        Me.pm2_vtip(pcas, ppm, Me.pm2_vnro(pcas, ppm)) = tver
        Me.pm2_vnro(pcas, ppm) += 1
        ' True means the slot and its full detail block are in place.
        Return True
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_ind_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo) As Integer
        ' The scan is linear over the slots in use. If a type was added twice, only the lower slot
        ' can ever be returned.
        For iver As Integer = 0 To Me.pm2_vnro(pcas, ppm) - 1
            If Me.pm2_vtip(pcas, ppm, iver) = tver Then
                Return iver
            End If
        Next
        ' -1 tells the callers that (pcas, ppm) has no slot of this type. Every search then skips
        ' the point or returns its defaults.
        Return -1
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_fs_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer) As Double
        ' Same row guard as the internal-force getters. iver itself is not checked.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        ' iver is normally a slot returned by pm3_ver_ind_ for the same (case, point).
        Return Me.pm2_vfs(Me.pm2_pspm(pcas, pses, ppm), iver)
    End Function
    ''' <summary>
    ''' The write is dropped when the combination has no row. The slot is not checked against
    ''' pm2_vnro.
    ''' </summary>
    Friend Sub pm3_ver_fs(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.pm2_vfs(Me.pm2_pspm(pcas, pses, ppm), iver) = v
    End Sub
    ''' <summary>
    ''' Same case, section and point wildcards as pm3_soll_Nx_minmax, applied to the safety factor
    ''' of verification type tver. A point without that type for the case is skipped.
    ''' </summary>
    Friend Sub pm3_ver_fs_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef fmin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef fmax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        ' Defaults are 0.0 and -1, as in the internal-force searches.
        fmin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        fmax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' Negative pcas scans every case, passing the section and point wildcards through.
        If pcas < 0 Then
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim fmin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim fmax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' The ten-argument overload resolves the slot of tver separately for each case and
                ' point.
                Me.pm3_ver_fs_minmax(db, icas, pses, ppm, tver, fmin1, ipmmin1, isesmin1, fmax1, ipmmax1, isesmax1)
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    ' On equal factors across cases the lower case index is kept.
                    If icasmin < 0 OrElse fmin1 < fmin Then
                        fmin = fmin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    ' On equal maxima across cases the lower case index is kept.
                    If icasmax < 0 OrElse fmax1 > fmax Then
                        fmax = fmax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' With a fixed case, the case outputs are simply pcas.
            icasmin = pcas
            icasmax = pcas
            Me.pm3_ver_fs_minmax(db, pcas, pses, ppm, tver, fmin, ipmmin, isesmin, fmax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Unlike the internal-force scans, sections without a compact row are not skipped. They read
    ''' as 0 through pm3_ver_fs_ and can become the minimum.
    ''' </summary>
    Friend Sub pm3_ver_fs_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef fmin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef fmax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        fmin = 0.0#
        ipmmin = -1
        isesmin = -1
        fmax = 0.0#
        ipmmax = -1
        isesmax = -1
        If pses < 0 AndAlso ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' The slot is looked up per point, because the same type can sit at different
                ' slots on different points.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    ' All sections of the case are read for a point that carries the type.
                    For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                        Dim f As Double = Me.pm3_ver_fs_(pcas, ises, ipm, iver)
                        ' The first section of the first qualifying point seeds both extremes.
                        If ipmmin < 0 Then
                            fmin = f
                            isesmin = ises
                            ipmmin = ipm
                            fmax = f
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            ' Strict comparison: equal factors keep the earliest point and
                            ' section.
                            If f < fmin Then
                                fmin = f
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If f > fmax Then
                                fmax = f
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    Next
                End If
            Next
        ElseIf pses < 0 Then
            ' When the point does not carry this verification type in the case, nothing is
            ' reported.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            ' No slot means the outputs stay at their defaults.
            If iver < 0 Then
                Return
            End If
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                ' A section without a row contributes 0.0 through pm3_ver_fs_.
                Dim f As Double = Me.pm3_ver_fs_(pcas, ises, ppm, iver)
                If ipmmin < 0 Then
                    fmin = f
                    isesmin = ises
                    ipmmin = ppm
                    fmax = f
                    ipmmax = ppm
                    isesmax = ises
                Else
                    If f < fmin Then
                        fmin = f
                        isesmin = ises
                        ipmmin = ppm
                    End If
                    If f > fmax Then
                        fmax = f
                        ipmmax = ppm
                        isesmax = ises
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' Points without the type are skipped, so the scan covers only points that carry
                ' it in this case.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    ' pses is used as given for every point.
                    Dim f As Double = Me.pm3_ver_fs_(pcas, pses, ipm, iver)
                    If ipmmin < 0 Then
                        fmin = f
                        isesmin = pses
                        ipmmin = ipm
                        fmax = f
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If f < fmin Then
                            fmin = f
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If f > fmax Then
                            fmax = f
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' The single lookup needs a slot. Without one the defaults are returned.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            If iver < 0 Then
                Return
            End If
            ' The value is read even when the combination has no row, in which case it is 0.0.
            fmin = Me.pm3_ver_fs_(pcas, pses, ppm, iver)
            isesmin = pses
            ipmmin = ppm
            fmax = fmin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_fs_min_(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas As Integer, ByVal tver As TipoVerificaPalo) As Integer
        Dim fsmin As Double
        ' The slot for this point and case is resolved once, before the section loop.
        Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
        ' No slot returns -1, the same value as "no sections".
        If iver < 0 Then
            Return -1
        End If
        Dim isesmin As Integer = -1
        fsmin = 0.0#
        ' With a case that has zero sections the loop does not run, and -1 is returned even though
        ' the slot exists.
        For ises As Integer = 0 To db.cc2_nses(pcas) - 1
            ' The first section seeds the minimum.
            If isesmin < 0 Then
                isesmin = ises
                fsmin = Me.pm3_ver_fs_(pcas, ises, ppm, iver)
            Else
                Dim fs As Double = Me.pm3_ver_fs_(pcas, ises, ppm, iver)
                ' Strict "<" keeps the earliest section on ties.
                If fs < fsmin Then
                    isesmin = ises
                    fsmin = fs
                End If
            End If
        Next
        ' Only the section index is returned. Callers read the factor again with pm3_ver_fs_ when
        ' they need it.
        Return isesmin
    End Function
    ''' <summary>
    ''' Searches every case and section of one point for the lowest safety factor of type tver. pcas
    ''' and pses stay -1 when no case carries the type.
    ''' </summary>
    Friend Sub pm3_ver_fs_min(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef pcas As Integer, ByRef pses As Integer)
        pcas = -1
        pses = -1
        Dim fsmin As Double = 0.0#
        ' Every case is visited, so slots can differ between cases for the same point.
        For icas As Integer = 0 To db.cc2_nro - 1
            ' Cases in which the point lacks the type are skipped.
            Dim iver As Integer = Me.pm3_ver_ind_(icas, ppm, tver)
            If iver >= 0 Then
                For ises As Integer = 0 To db.cc2_nses(icas) - 1
                    ' pcas < 0 signals that no value has been taken yet. The first section of the
                    ' first qualifying case seeds fsmin.
                    If pcas < 0 OrElse pses < 0 Then
                        pcas = icas
                        pses = ises
                        fsmin = Me.pm3_ver_fs_(icas, ises, ppm, iver)
                    Else
                        Dim fs As Double = Me.pm3_ver_fs_(icas, ises, ppm, iver)
                        ' Strict comparison keeps the earliest case and section on equal factors.
                        If fs < fsmin Then
                            pcas = icas
                            pses = ises
                            fsmin = fs
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reduces each point to its worst (case, section) first and reads the factor again to compare
    ''' points. pppm is the point number, not its position in ppm.
    ''' </summary>
    Friend Sub pm3_ver_fs_min(ByVal db As DBPalificate, ByVal ppm() As Integer, ByVal tver As TipoVerificaPalo, ByRef pppm As Integer, ByRef pcas As Integer, ByRef pses As Integer)
        pppm = -1
        pcas = -1
        pses = -1
        Dim fsmin As Double = 0.0#
        ' Points are visited in list order, so ties favour earlier entries.
        For i As Integer = 0 To ppm.Length - 1
            Dim icas As Integer = -1
            Dim ises As Integer = -1
            ' The single-point overload returns only the case and section of the worst factor.
            Me.pm3_ver_fs_min(db, ppm(i), tver, icas, ises)
            If icas >= 0 AndAlso ises >= 0 Then
                ' The slot is looked up again for the returned case, because the slot index
                ' depends on the case.
                Dim iver As Integer = Me.pm3_ver_ind_(icas, ppm(i), tver)
                If iver >= 0 Then
                    ' The factor is read again because the inner call does not return it.
                    Dim fs As Double = Me.pm3_ver_fs_(icas, ises, ppm(i), iver)
                    ' The first qualifying point seeds the result.
                    If pppm < 0 OrElse fs < fsmin Then
                        fsmin = fs
                        pppm = ppm(i)
                        pcas = icas
                        pses = ises
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same as the previous overload, but restricted to one case. pcas must be valid because
    ''' cc2_nses(pcas) is read directly.
    ''' </summary>
    Friend Sub pm3_ver_fs_min(ByVal db As DBPalificate, ByVal ppm() As Integer, ByVal pcas As Integer, ByVal tver As TipoVerificaPalo, ByRef pppm As Integer, ByRef pses As Integer)
        pppm = -1
        pses = -1
        Dim fsmin As Double = 0.0#
        ' The slot is resolved for each listed point in the fixed case pcas.
        For i As Integer = 0 To ppm.Length - 1
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm(i), tver)
            If iver >= 0 Then
                ' Every section of the case is read for each qualifying point.
                For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                    Dim fs As Double = Me.pm3_ver_fs_(pcas, ises, ppm(i), iver)
                    ' The combined test seeds from the first value, then keeps strictly lower
                    ' ones.
                    If pppm < 0 OrElse pses < 0 OrElse fs < fsmin Then
                        pppm = ppm(i)
                        pses = ises
                        fsmin = fs
                    End If
                Next
            End If
        Next
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_fs_max_(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas As Integer, ByVal tver As TipoVerificaPalo) As Integer
        Dim fsmax As Double
        ' The slot is resolved once for the point and case.
        Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
        If iver < 0 Then
            Return -1
        End If
        Dim isesmax As Integer = -1
        fsmax = 0.0#
        ' With zero sections the loop does not run and -1 is returned.
        For ises As Integer = 0 To db.cc2_nses(pcas) - 1
            If isesmax < 0 Then
                isesmax = ises
                fsmax = Me.pm3_ver_fs_(pcas, ises, ppm, iver)
            Else
                Dim fs As Double = Me.pm3_ver_fs_(pcas, ises, ppm, iver)
                ' Strict ">" keeps the earliest section among equal maxima.
                If fs > fsmax Then
                    isesmax = ises
                    fsmax = fs
                End If
            End If
        Next
        ' Only the section index is returned.
        Return isesmax
    End Function
    ''' <summary>
    ''' Mirror of pm3_ver_fs_min for the highest safety factor across all cases of one point.
    ''' </summary>
    Friend Sub pm3_ver_fs_max(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef pcas As Integer, ByRef pses As Integer)
        pcas = -1
        pses = -1
        Dim fsmax As Double = 0.0#
        ' Every case is scanned for the highest factor of this point.
        For icas As Integer = 0 To db.cc2_nro - 1
            Dim iver As Integer = Me.pm3_ver_ind_(icas, ppm, tver)
            If iver >= 0 Then
                For ises As Integer = 0 To db.cc2_nses(icas) - 1
                    If pcas < 0 OrElse pses < 0 Then
                        pcas = icas
                        pses = ises
                        fsmax = Me.pm3_ver_fs_(icas, ises, ppm, iver)
                    Else
                        Dim fs As Double = Me.pm3_ver_fs_(icas, ises, ppm, iver)
                        ' Strict ">" keeps the earliest case and section on ties.
                        If fs > fsmax Then
                            pcas = icas
                            pses = ises
                            fsmax = fs
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of the point-list minimum search, keeping the highest safety factor.
    ''' </summary>
    Friend Sub pm3_ver_fs_max(ByVal db As DBPalificate, ByVal ppm() As Integer, ByVal tver As TipoVerificaPalo, ByRef pppm As Integer, ByRef pcas As Integer, ByRef pses As Integer)
        pppm = -1
        pcas = -1
        pses = -1
        Dim fsmax As Double = 0.0#
        For i As Integer = 0 To ppm.Length - 1
            Dim icas As Integer = -1
            Dim ises As Integer = -1
            ' This reduces each listed point to its best case and section.
            Me.pm3_ver_fs_max(db, ppm(i), tver, icas, ises)
            If icas >= 0 AndAlso ises >= 0 Then
                ' The slot depends on the case just returned, so it is looked up again.
                Dim iver As Integer = Me.pm3_ver_ind_(icas, ppm(i), tver)
                If iver >= 0 Then
                    ' The factor is read again because the inner call returns only indices.
                    Dim fs As Double = Me.pm3_ver_fs_(icas, ises, ppm(i), iver)
                    ' Strict ">" keeps the earlier point on equal factors.
                    If pppm < 0 OrElse fs > fsmax Then
                        fsmax = fs
                        pppm = ppm(i)
                        pcas = icas
                        pses = ises
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of the single-case point-list minimum search, keeping the highest safety factor.
    ''' </summary>
    Friend Sub pm3_ver_fs_max(ByVal db As DBPalificate, ByVal ppm() As Integer, ByVal pcas As Integer, ByVal tver As TipoVerificaPalo, ByRef pppm As Integer, ByRef pses As Integer)
        pppm = -1
        pses = -1
        Dim fsmax As Double = 0.0#
        For i As Integer = 0 To ppm.Length - 1
            ' This uses the fixed-case slot for each listed point.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm(i), tver)
            If iver >= 0 Then
                For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                    Dim fs As Double = Me.pm3_ver_fs_(pcas, ises, ppm(i), iver)
                    ' The first value seeds the result, then only strictly higher ones replace it.
                    If pppm < 0 OrElse pses < 0 OrElse fs > fsmax Then
                        pppm = ppm(i)
                        pses = ises
                        fsmax = fs
                    End If
                Next
            End If
        Next
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_sd_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer) As Double
        ' Same row guard as pm3_ver_fs_, applied to pm2_vsd.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        ' The slot iver is used without a check against pm2_vnro.
        Return Me.pm2_vsd(Me.pm2_pspm(pcas, pses, ppm), iver)
    End Function
    ''' <summary>
    ''' Setter for pm2_vsd. Unmapped writes are dropped.
    ''' </summary>
    Friend Sub pm3_ver_sd(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.pm2_vsd(Me.pm2_pspm(pcas, pses, ppm), iver) = v
    End Sub
    ''' <summary>
    ''' Same wildcard rules as pm3_ver_fs_minmax, applied to the acting value stored in pm2_vsd.
    ''' </summary>
    Friend Sub pm3_ver_sd_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef smin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' Negative pcas scans every case for the acting value of type tver.
        If pcas < 0 Then
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim smin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim smax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' The per-case reduction is done by the ten-argument overload.
                Me.pm3_ver_sd_minmax(db, icas, pses, ppm, tver, smin1, ipmmin1, isesmin1, smax1, ipmmax1, isesmax1)
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    ' On equal acting values the lower case index is kept.
                    If icasmin < 0 OrElse smin1 < smin Then
                        smin = smin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    ' On equal maxima the lower case index is kept.
                    If icasmax < 0 OrElse smax1 > smax Then
                        smax = smax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' With a fixed case, the case outputs are simply pcas.
            icasmin = pcas
            icasmax = pcas
            Me.pm3_ver_sd_minmax(db, pcas, pses, ppm, tver, smin, ipmmin, isesmin, smax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Sections without a compact row read as 0 and take part in the comparison.
    ''' </summary>
    Friend Sub pm3_ver_sd_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef smin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        isesmax = -1
        If pses < 0 AndAlso ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' The slot of tver is found per point, and points without it are skipped.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                        ' Unmapped sections read as 0.0 and are compared like stored values.
                        Dim s As Double = Me.pm3_ver_sd_(pcas, ises, ipm, iver)
                        If ipmmin < 0 Then
                            smin = s
                            isesmin = ises
                            ipmmin = ipm
                            smax = s
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            ' Strict comparisons keep the earliest point and section.
                            If s < smin Then
                                smin = s
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If s > smax Then
                                smax = s
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    Next
                End If
            Next
        ElseIf pses < 0 Then
            ' The point must carry the type. Otherwise the defaults are returned.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            If iver < 0 Then
                Return
            End If
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                ' The value of every section of the case is read at that slot.
                Dim s As Double = Me.pm3_ver_sd_(pcas, ises, ppm, iver)
                If ipmmin < 0 Then
                    smin = s
                    isesmin = ises
                    ipmmin = ppm
                    smax = s
                    ipmmax = ppm
                    isesmax = ises
                Else
                    If s < smin Then
                        smin = s
                        isesmin = ises
                        ipmmin = ppm
                    End If
                    If s > smax Then
                        smax = s
                        ipmmax = ppm
                        isesmax = ises
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' This scans points at fixed section pses, skipping points without the type.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    ' pses is used for every point without a bounds check.
                    Dim s As Double = Me.pm3_ver_sd_(pcas, pses, ipm, iver)
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = pses
                        ipmmin = ipm
                        smax = s
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' A single lookup needs the slot to exist.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            If iver < 0 Then
                Return
            End If
            ' The value is read whether or not the combination has a row.
            smin = Me.pm3_ver_sd_(pcas, pses, ppm, iver)
            isesmin = pses
            ipmmin = ppm
            smax = smin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    ''' <summary>
    ''' Returns the section with the lowest acting value for one point and case, or -1 when the type
    ''' is absent.
    ''' </summary>
    Friend Function pm3_ver_sd_min_(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas As Integer, ByVal tver As TipoVerificaPalo) As Integer
        ' The slot lookup decides whether any value exists.
        Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
        If iver < 0 Then
            Return -1
        End If
        Dim isesmin As Integer = -1
        Dim sdmin As Double = 0.0#
        ' Zero sections give -1 even when the slot exists.
        For ises As Integer = 0 To db.cc2_nses(pcas) - 1
            If isesmin < 0 Then
                isesmin = ises
                sdmin = Me.pm3_ver_sd_(pcas, ises, ppm, iver)
            Else
                Dim sd As Double = Me.pm3_ver_sd_(pcas, ises, ppm, iver)
                ' Strict "<" keeps the first section on ties.
                If sd < sdmin Then
                    isesmin = ises
                    sdmin = sd
                End If
            End If
        Next
        Return isesmin
    End Function
    ''' <summary>
    ''' Lowest acting value over every case and section of one point. The outputs stay -1 if no case
    ''' carries the type.
    ''' </summary>
    Friend Sub pm3_ver_sd_min(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef pcas As Integer, ByRef pses As Integer)
        pcas = -1
        pses = -1
        Dim sdmin As Double = 0.0#
        ' Cases are scanned in index order.
        For icas As Integer = 0 To db.cc2_nro - 1
            Dim iver As Integer = Me.pm3_ver_ind_(icas, ppm, tver)
            If iver >= 0 Then
                For ises As Integer = 0 To db.cc2_nses(icas) - 1
                    ' The first qualifying value seeds sdmin.
                    If pcas < 0 OrElse pses < 0 Then
                        pcas = icas
                        pses = ises
                        sdmin = Me.pm3_ver_sd_(icas, ises, ppm, iver)
                    Else
                        Dim sd As Double = Me.pm3_ver_sd_(icas, ises, ppm, iver)
                        ' Strict "<" keeps the earliest case and section on ties.
                        If sd < sdmin Then
                            pcas = icas
                            pses = ises
                            sdmin = sd
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the section with the highest acting value, or -1 when the type is absent.
    ''' </summary>
    Friend Function pm3_ver_sd_max_(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas As Integer, ByVal tver As TipoVerificaPalo) As Integer
        ' The slot lookup decides whether any value exists.
        Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
        If iver < 0 Then
            Return -1
        End If
        Dim isesmax As Integer = -1
        Dim sdmax As Double = 0.0#
        ' Zero sections give -1.
        For ises As Integer = 0 To db.cc2_nses(pcas) - 1
            If isesmax < 0 Then
                isesmax = ises
                sdmax = Me.pm3_ver_sd_(pcas, ises, ppm, iver)
            Else
                Dim sd As Double = Me.pm3_ver_sd_(pcas, ises, ppm, iver)
                ' Strict ">" keeps the first section on ties.
                If sd > sdmax Then
                    isesmax = ises
                    sdmax = sd
                End If
            End If
        Next
        Return isesmax
    End Function
    ''' <summary>
    ''' Highest acting value over every case and section of one point.
    ''' </summary>
    Friend Sub pm3_ver_sd_max(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef pcas As Integer, ByRef pses As Integer)
        pcas = -1
        pses = -1
        Dim sdmax As Double = 0.0#
        ' Cases are scanned in index order for the highest acting value.
        For icas As Integer = 0 To db.cc2_nro - 1
            Dim iver As Integer = Me.pm3_ver_ind_(icas, ppm, tver)
            If iver >= 0 Then
                For ises As Integer = 0 To db.cc2_nses(icas) - 1
                    If pcas < 0 OrElse pses < 0 Then
                        pcas = icas
                        pses = ises
                        sdmax = Me.pm3_ver_sd_(icas, ises, ppm, iver)
                    Else
                        Dim sd As Double = Me.pm3_ver_sd_(icas, ises, ppm, iver)
                        ' Strict ">" keeps the earliest case and section on ties.
                        If sd > sdmax Then
                            pcas = icas
                            pses = ises
                            sdmax = sd
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_rd_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer) As Double
        ' Same row guard as the other verification getters, applied to pm2_vrd.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        ' iver is not checked here.
        Return Me.pm2_vrd(Me.pm2_pspm(pcas, pses, ppm), iver)
    End Function
    ''' <summary>
    ''' Setter for pm2_vrd. Unmapped writes are dropped.
    ''' </summary>
    Friend Sub pm3_ver_rd(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.pm2_vrd(Me.pm2_pspm(pcas, pses, ppm), iver) = v
    End Sub
    ''' <summary>
    ''' Same wildcard rules as pm3_ver_fs_minmax, applied to the resistance stored in pm2_vrd.
    ''' </summary>
    Friend Sub pm3_ver_rd_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef rmin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef rmax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        rmin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        rmax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' Negative pcas scans every case for the resistance of type tver.
        If pcas < 0 Then
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim rmin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim rmax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' The per-case reduction is done by the ten-argument overload.
                Me.pm3_ver_rd_minmax(db, icas, pses, ppm, tver, rmin1, ipmmin1, isesmin1, rmax1, ipmmax1, isesmax1)
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    ' On equal resistances the lower case index is kept.
                    If icasmin < 0 OrElse rmin1 < rmin Then
                        rmin = rmin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    ' On equal maxima the lower case index is kept.
                    If icasmax < 0 OrElse rmax1 > rmax Then
                        rmax = rmax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' With a fixed case, the case outputs are simply pcas.
            icasmin = pcas
            icasmax = pcas
            Me.pm3_ver_rd_minmax(db, pcas, pses, ppm, tver, rmin, ipmmin, isesmin, rmax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Sections without a compact row read as 0 and take part in the comparison.
    ''' </summary>
    Friend Sub pm3_ver_rd_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef rmin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef rmax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        rmin = 0.0#
        ipmmin = -1
        isesmin = -1
        rmax = 0.0#
        ipmmax = -1
        isesmax = -1
        If pses < 0 AndAlso ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' The slot is resolved per point, and points without it are skipped.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                        ' Unmapped sections contribute 0.0.
                        Dim r As Double = Me.pm3_ver_rd_(pcas, ises, ipm, iver)
                        If ipmmin < 0 Then
                            rmin = r
                            isesmin = ises
                            ipmmin = ipm
                            rmax = r
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            If r < rmin Then
                                rmin = r
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If r > rmax Then
                                rmax = r
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    Next
                End If
            Next
        ElseIf pses < 0 Then
            ' The point must carry the type. Otherwise the defaults are returned.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            If iver < 0 Then
                Return
            End If
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                ' Every section of pcas is read at the found slot.
                Dim r As Double = Me.pm3_ver_rd_(pcas, ises, ppm, iver)
                If ipmmin < 0 Then
                    rmin = r
                    isesmin = ises
                    ipmmin = ppm
                    rmax = r
                    ipmmax = ppm
                    isesmax = ises
                Else
                    If r < rmin Then
                        rmin = r
                        isesmin = ises
                        ipmmin = ppm
                    End If
                    If r > rmax Then
                        rmax = r
                        ipmmax = ppm
                        isesmax = ises
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' Points without the type are skipped.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    Dim r As Double = Me.pm3_ver_rd_(pcas, pses, ipm, iver)
                    If ipmmin < 0 Then
                        rmin = r
                        isesmin = pses
                        ipmmin = ipm
                        rmax = r
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If r < rmin Then
                            rmin = r
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If r > rmax Then
                            rmax = r
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' A single lookup needs the slot.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            If iver < 0 Then
                Return
            End If
            ' The value is read at pses, and is 0.0 when unmapped.
            rmin = Me.pm3_ver_rd_(pcas, pses, ppm, iver)
            isesmin = pses
            ipmmin = ppm
            rmax = rmin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    ''' <summary>
    ''' Returns the section with the lowest resistance for one point and case, or -1.
    ''' </summary>
    Friend Function pm3_ver_rd_min_(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas As Integer, ByVal tver As TipoVerificaPalo) As Integer
        ' The slot lookup decides whether a result exists.
        Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
        If iver < 0 Then
            Return -1
        End If
        Dim isesmin As Integer = -1
        Dim rdmin As Double = 0.0#
        ' Zero sections give -1.
        For ises As Integer = 0 To db.cc2_nses(pcas) - 1
            If isesmin < 0 Then
                isesmin = ises
                rdmin = Me.pm3_ver_rd_(pcas, ises, ppm, iver)
            Else
                Dim rd As Double = Me.pm3_ver_rd_(pcas, ises, ppm, iver)
                ' Strict "<" keeps the first section on ties.
                If rd < rdmin Then
                    isesmin = ises
                    rdmin = rd
                End If
            End If
        Next
        Return isesmin
    End Function
    ''' <summary>
    ''' Lowest resistance over every case and section of one point.
    ''' </summary>
    Friend Sub pm3_ver_rd_min(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef pcas As Integer, ByRef pses As Integer)
        pcas = -1
        pses = -1
        Dim rdmin As Double = 0.0#
        ' Cases are scanned in index order.
        For icas As Integer = 0 To db.cc2_nro - 1
            Dim iver As Integer = Me.pm3_ver_ind_(icas, ppm, tver)
            If iver >= 0 Then
                For ises As Integer = 0 To db.cc2_nses(icas) - 1
                    ' The first qualifying value seeds rdmin.
                    If pcas < 0 OrElse pses < 0 Then
                        pcas = icas
                        pses = ises
                        rdmin = Me.pm3_ver_rd_(icas, ises, ppm, iver)
                    Else
                        Dim rd As Double = Me.pm3_ver_rd_(icas, ises, ppm, iver)
                        ' Strict "<" keeps the earliest case and section.
                        If rd < rdmin Then
                            pcas = icas
                            pses = ises
                            rdmin = rd
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the section with the highest resistance for one point and case, or -1.
    ''' </summary>
    Friend Function pm3_ver_rd_max_(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal pcas As Integer, ByVal tver As TipoVerificaPalo) As Integer
        ' The slot lookup decides whether a result exists.
        Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
        If iver < 0 Then
            Return -1
        End If
        Dim isesmax As Integer = -1
        Dim rdmax As Double = 0.0#
        ' Zero sections give -1.
        For ises As Integer = 0 To db.cc2_nses(pcas) - 1
            If isesmax < 0 Then
                isesmax = ises
                rdmax = Me.pm3_ver_rd_(pcas, ises, ppm, iver)
            Else
                Dim rd As Double = Me.pm3_ver_rd_(pcas, ises, ppm, iver)
                ' Strict ">" keeps the first section on ties.
                If rd > rdmax Then
                    isesmax = ises
                    rdmax = rd
                End If
            End If
        Next
        Return isesmax
    End Function
    ''' <summary>
    ''' Highest resistance over every case and section of one point.
    ''' </summary>
    Friend Sub pm3_ver_rd_max(ByVal db As DBPalificate, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef pcas As Integer, ByRef pses As Integer)
        pcas = -1
        pses = -1
        Dim rdmax As Double = 0.0#
        ' Cases are scanned in index order for the highest resistance.
        For icas As Integer = 0 To db.cc2_nro - 1
            Dim iver As Integer = Me.pm3_ver_ind_(icas, ppm, tver)
            If iver >= 0 Then
                For ises As Integer = 0 To db.cc2_nses(icas) - 1
                    If pcas < 0 OrElse pses < 0 Then
                        pcas = icas
                        pses = ises
                        rdmax = Me.pm3_ver_rd_(icas, ises, ppm, iver)
                    Else
                        Dim rd As Double = Me.pm3_ver_rd_(icas, ises, ppm, iver)
                        ' Strict ">" keeps the earliest case and section.
                        If rd > rdmax Then
                            pcas = icas
                            pses = ises
                            rdmax = rd
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_dv1_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer) As Double
        ' Same row guard, applied to pm2_vdv1.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.pm2_vdv1(Me.pm2_pspm(pcas, pses, ppm), iver)
    End Function
    ''' <summary>
    ''' Setter for pm2_vdv1. Unmapped writes are dropped.
    ''' </summary>
    Friend Sub pm3_ver_dv1(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.pm2_vdv1(Me.pm2_pspm(pcas, pses, ppm), iver) = v
    End Sub
    ''' <summary>
    ''' Same wildcard rules as pm3_ver_fs_minmax, applied to the first explanation variable.
    ''' </summary>
    Friend Sub pm3_ver_dv1_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef smin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' Negative pcas scans every case for the first explanation variable.
        If pcas < 0 Then
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim smin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim smax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' The per-case reduction is done by the ten-argument overload.
                Me.pm3_ver_dv1_minmax(db, icas, pses, ppm, tver, smin1, ipmmin1, isesmin1, smax1, ipmmax1, isesmax1)
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    ' The lower case index is kept on ties.
                    If icasmin < 0 OrElse smin1 < smin Then
                        smin = smin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    ' The lower case index is kept on ties.
                    If icasmax < 0 OrElse smax1 > smax Then
                        smax = smax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' With a fixed case, the case outputs are simply pcas.
            icasmin = pcas
            icasmax = pcas
            Me.pm3_ver_dv1_minmax(db, pcas, pses, ppm, tver, smin, ipmmin, isesmin, smax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Sections without a compact row read as 0 and take part in the comparison.
    ''' </summary>
    Friend Sub pm3_ver_dv1_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef smin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        isesmax = -1
        If pses < 0 AndAlso ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' The slot is resolved per point, and points without it are skipped.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                        ' Unmapped sections contribute 0.0.
                        Dim s As Double = Me.pm3_ver_dv1_(pcas, ises, ipm, iver)
                        If ipmmin < 0 Then
                            smin = s
                            isesmin = ises
                            ipmmin = ipm
                            smax = s
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            If s < smin Then
                                smin = s
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If s > smax Then
                                smax = s
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    Next
                End If
            Next
        ElseIf pses < 0 Then
            ' The point must carry the type. Otherwise the defaults are returned.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            If iver < 0 Then
                Return
            End If
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                Dim s As Double = Me.pm3_ver_dv1_(pcas, ises, ppm, iver)
                If ipmmin < 0 Then
                    smin = s
                    isesmin = ises
                    ipmmin = ppm
                    smax = s
                    ipmmax = ppm
                    isesmax = ises
                Else
                    If s < smin Then
                        smin = s
                        isesmin = ises
                        ipmmin = ppm
                    End If
                    If s > smax Then
                        smax = s
                        ipmmax = ppm
                        isesmax = ises
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' Points without the type are skipped.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    Dim s As Double = Me.pm3_ver_dv1_(pcas, pses, ipm, iver)
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = pses
                        ipmmin = ipm
                        smax = s
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' A single lookup needs the slot.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            If iver < 0 Then
                Return
            End If
            smin = Me.pm3_ver_dv1_(pcas, pses, ppm, iver)
            isesmin = pses
            ipmmin = ppm
            smax = smin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_dv2_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer) As Double
        ' Same row guard, applied to pm2_vdv2.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.pm2_vdv2(Me.pm2_pspm(pcas, pses, ppm), iver)
    End Function
    ''' <summary>
    ''' Setter for pm2_vdv2. Unmapped writes are dropped.
    ''' </summary>
    Friend Sub pm3_ver_dv2(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.pm2_vdv2(Me.pm2_pspm(pcas, pses, ppm), iver) = v
    End Sub
    ''' <summary>
    ''' Same wildcard rules as pm3_ver_fs_minmax, applied to the second explanation variable.
    ''' </summary>
    Friend Sub pm3_ver_dv2_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef smin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' Negative pcas scans every case for the second explanation variable.
        If pcas < 0 Then
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim smin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim smax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' The per-case reduction is done by the ten-argument overload.
                Me.pm3_ver_dv2_minmax(db, icas, pses, ppm, tver, smin1, ipmmin1, isesmin1, smax1, ipmmax1, isesmax1)
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    If icasmin < 0 OrElse smin1 < smin Then
                        smin = smin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    If icasmax < 0 OrElse smax1 > smax Then
                        smax = smax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' With a fixed case, the case outputs are simply pcas.
            icasmin = pcas
            icasmax = pcas
            Me.pm3_ver_dv2_minmax(db, pcas, pses, ppm, tver, smin, ipmmin, isesmin, smax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Sections without a compact row read as 0 and take part in the comparison.
    ''' </summary>
    Friend Sub pm3_ver_dv2_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef smin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        isesmax = -1
        If pses < 0 AndAlso ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' The slot is resolved per point, and points without it are skipped.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                        Dim s As Double = Me.pm3_ver_dv2_(pcas, ises, ipm, iver)
                        If ipmmin < 0 Then
                            smin = s
                            isesmin = ises
                            ipmmin = ipm
                            smax = s
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            If s < smin Then
                                smin = s
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If s > smax Then
                                smax = s
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    Next
                End If
            Next
        ElseIf pses < 0 Then
            ' The point must carry the type. Otherwise the defaults are returned.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            If iver < 0 Then
                Return
            End If
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                Dim s As Double = Me.pm3_ver_dv2_(pcas, ises, ppm, iver)
                If ipmmin < 0 Then
                    smin = s
                    isesmin = ises
                    ipmmin = ppm
                    smax = s
                    ipmmax = ppm
                    isesmax = ises
                Else
                    If s < smin Then
                        smin = s
                        isesmin = ises
                        ipmmin = ppm
                    End If
                    If s > smax Then
                        smax = s
                        ipmmax = ppm
                        isesmax = ises
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' Points without the type are skipped.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    Dim s As Double = Me.pm3_ver_dv2_(pcas, pses, ipm, iver)
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = pses
                        ipmmin = ipm
                        smax = s
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' A single lookup needs the slot.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            If iver < 0 Then
                Return
            End If
            smin = Me.pm3_ver_dv2_(pcas, pses, ppm, iver)
            isesmin = pses
            ipmmin = ppm
            smax = smin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_dv3_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer) As Double
        ' Same row guard, applied to pm2_vdv3.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.pm2_vdv3(Me.pm2_pspm(pcas, pses, ppm), iver)
    End Function
    ''' <summary>
    ''' Setter for pm2_vdv3. Unmapped writes are dropped.
    ''' </summary>
    Friend Sub pm3_ver_dv3(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal iver As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.pm2_vdv3(Me.pm2_pspm(pcas, pses, ppm), iver) = v
    End Sub
    ''' <summary>
    ''' Same wildcard rules as pm3_ver_fs_minmax, applied to the third explanation variable.
    ''' </summary>
    Friend Sub pm3_ver_dv3_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef smin As Double, ByRef ipmmin As Integer, ByRef icasmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef icasmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        icasmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        icasmax = -1
        isesmax = -1
        ' Negative pcas scans every case for the third explanation variable.
        If pcas < 0 Then
            For icas As Integer = 0 To db.cc2_nro - 1
                Dim smin1 As Double = 0.0#
                Dim ipmmin1 As Integer = -1
                Dim isesmin1 As Integer = -1
                Dim smax1 As Double = 0.0#
                Dim ipmmax1 As Integer = -1
                Dim isesmax1 As Integer = -1
                ' The per-case reduction is done by the ten-argument overload.
                Me.pm3_ver_dv3_minmax(db, icas, pses, ppm, tver, smin1, ipmmin1, isesmin1, smax1, ipmmax1, isesmax1)
                If ipmmin1 >= 0 AndAlso isesmin1 >= 0 Then
                    If icasmin < 0 OrElse smin1 < smin Then
                        smin = smin1
                        ipmmin = ipmmin1
                        icasmin = icas
                        isesmin = isesmin1
                    End If
                End If
                If ipmmax1 >= 0 AndAlso isesmax1 >= 0 Then
                    If icasmax < 0 OrElse smax1 > smax Then
                        smax = smax1
                        ipmmax = ipmmax1
                        icasmax = icas
                        isesmax = isesmax1
                    End If
                End If
            Next
        Else
            ' With a fixed case, the case outputs are simply pcas.
            icasmin = pcas
            icasmax = pcas
            Me.pm3_ver_dv3_minmax(db, pcas, pses, ppm, tver, smin, ipmmin, isesmin, smax, ipmmax, isesmax)
        End If
    End Sub
    ''' <summary>
    ''' Sections without a compact row read as 0 and take part in the comparison.
    ''' </summary>
    Friend Sub pm3_ver_dv3_minmax(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByRef smin As Double, ByRef ipmmin As Integer, ByRef isesmin As Integer, ByRef smax As Double, ByRef ipmmax As Integer, ByRef isesmax As Integer)
        smin = 0.0#
        ipmmin = -1
        isesmin = -1
        smax = 0.0#
        ipmmax = -1
        isesmax = -1
        If pses < 0 AndAlso ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' The slot is resolved per point, and points without it are skipped.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                        Dim s As Double = Me.pm3_ver_dv3_(pcas, ises, ipm, iver)
                        If ipmmin < 0 Then
                            smin = s
                            isesmin = ises
                            ipmmin = ipm
                            smax = s
                            ipmmax = ipm
                            isesmax = ises
                        Else
                            If s < smin Then
                                smin = s
                                isesmin = ises
                                ipmmin = ipm
                            End If
                            If s > smax Then
                                smax = s
                                ipmmax = ipm
                                isesmax = ises
                            End If
                        End If
                    Next
                End If
            Next
        ElseIf pses < 0 Then
            ' The point must carry the type. Otherwise the defaults are returned.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            If iver < 0 Then
                Return
            End If
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                Dim s As Double = Me.pm3_ver_dv3_(pcas, ises, ppm, iver)
                If ipmmin < 0 Then
                    smin = s
                    isesmin = ises
                    ipmmin = ppm
                    smax = s
                    ipmmax = ppm
                    isesmax = ises
                Else
                    If s < smin Then
                        smin = s
                        isesmin = ises
                        ipmmin = ppm
                    End If
                    If s > smax Then
                        smax = s
                        ipmmax = ppm
                        isesmax = ises
                    End If
                End If
            Next
        ElseIf ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' Points without the type are skipped.
                Dim iver As Integer = Me.pm3_ver_ind_(pcas, ipm, tver)
                If iver >= 0 Then
                    Dim s As Double = Me.pm3_ver_dv3_(pcas, pses, ipm, iver)
                    If ipmmin < 0 Then
                        smin = s
                        isesmin = pses
                        ipmmin = ipm
                        smax = s
                        ipmmax = ipm
                        isesmax = pses
                    Else
                        If s < smin Then
                            smin = s
                            isesmin = pses
                            ipmmin = ipm
                        End If
                        If s > smax Then
                            smax = s
                            ipmmax = ipm
                            isesmax = pses
                        End If
                    End If
                End If
            Next
        Else
            ' A single lookup needs the slot.
            Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
            If iver < 0 Then
                Return
            End If
            smin = Me.pm3_ver_dv3_(pcas, pses, ppm, iver)
            isesmin = pses
            ipmmin = ppm
            smax = smin
            ipmmax = ppm
            isesmax = pses
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_ok_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByVal valdef As RisultatoVerificaPalo) As RisultatoVerificaPalo
        ' All three arguments must be real indices, because pm2_pspm is read with them directly.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return valdef
        End If
        ' This overload finds the slot from tver itself, unlike pm3_ver_fs_, which takes a slot
        ' index.
        Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
        If iver < 0 Then
            Return valdef
        End If
        ' Only Superata and NonSuperata are passed through. Nessuno, or any other stored value,
        ' becomes valdef.
        If Me.pm2_vok(Me.pm2_pspm(pcas, pses, ppm), iver) = RisultatoVerificaPalo.Superata Then
            Return RisultatoVerificaPalo.Superata
        End If
        If Me.pm2_vok(Me.pm2_pspm(pcas, pses, ppm), iver) = RisultatoVerificaPalo.NonSuperata Then
            Return RisultatoVerificaPalo.NonSuperata
        End If
        Return valdef
    End Function
    ''' <summary>
    ''' The outcome is dropped when the row is missing or the point has no slot of type tver in this
    ''' case.
    ''' </summary>
    Friend Sub pm3_ver_ok(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByVal v As RisultatoVerificaPalo)
        ' An unmapped combination drops the outcome.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        ' The slot is looked up by type, so callers pass the type, not the slot index.
        Dim iver As Integer = Me.pm3_ver_ind_(pcas, ppm, tver)
        If iver < 0 Then
            Return
        End If
        ' Only the compact-row table is written. The per-profile dv2_vok values are set separately
        ' through dv3_ok.
        Me.pm2_vok(Me.pm2_pspm(pcas, pses, ppm), iver) = v
    End Sub
    ''' <summary>
    ''' Combines outcomes over the wildcard dimensions. Any NonSuperata returns at once. Otherwise
    ''' Superata if at least one passed, else valdef. Example: {valdef, Superata, NonSuperata} gives
    ''' NonSuperata.
    ''' </summary>
    Friend Function pm3_ver_ok_(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal tver As TipoVerificaPalo, ByVal valdef As RisultatoVerificaPalo) As RisultatoVerificaPalo
        ' Each case goes back through this function with a real case index, so the section and
        ' point wildcards still apply inside it.
        If pcas < 0 Then
            ' ris starts at valdef and moves only to Superata, because NonSuperata returns at
            ' once.
            Dim ris As RisultatoVerificaPalo = valdef
            For icas As Integer = 0 To db.cc2_nro - 1
                ' The recursive call always has icas ≥ 0, so it never comes back to this branch.
                Dim r As RisultatoVerificaPalo = Me.pm3_ver_ok_(db, icas, pses, ppm, tver, valdef)
                ' Example: cases giving valdef, Superata, NonSuperata return NonSuperata at the
                ' third case, before any later case is read.
                If r = RisultatoVerificaPalo.NonSuperata Then
                    Return RisultatoVerificaPalo.NonSuperata
                End If
                If r = RisultatoVerificaPalo.Superata Then
                    ' A single Superata is enough to replace valdef in the result.
                    ris = RisultatoVerificaPalo.Superata
                End If
            Next
            ' valdef is returned when no case produced an outcome.
            Return ris
        End If
        ' Sections are the outer loop here, while the other scans loop over points first. Only the
        ' order of the early exit changes, not the result.
        If pses < 0 AndAlso ppm < 0 Then
            ' The same accumulation is used for the section-and-point wildcard.
            Dim ris As RisultatoVerificaPalo = valdef
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                For ipm As Integer = 0 To db.pm2_nro - 1
                    ' This calls the overload without db, with real indices, so unmapped
                    ' combinations give valdef.
                    Dim r As RisultatoVerificaPalo = Me.pm3_ver_ok_(pcas, ises, ipm, tver, valdef)
                    If r = RisultatoVerificaPalo.NonSuperata Then
                        Return RisultatoVerificaPalo.NonSuperata
                    End If
                    If r = RisultatoVerificaPalo.Superata Then
                        ris = RisultatoVerificaPalo.Superata
                    End If
                Next
            Next
            Return ris
        End If
        If pses < 0 Then
            ' With only pses as a wildcard, each section of point ppm is checked.
            Dim ris As RisultatoVerificaPalo = valdef
            For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                Dim r As RisultatoVerificaPalo = Me.pm3_ver_ok_(pcas, ises, ppm, tver, valdef)
                If r = RisultatoVerificaPalo.NonSuperata Then
                    Return RisultatoVerificaPalo.NonSuperata
                End If
                If r = RisultatoVerificaPalo.Superata Then
                    ris = RisultatoVerificaPalo.Superata
                End If
            Next
            Return ris
        End If
        If ppm < 0 Then
            ' With only ppm as a wildcard, every point at section pses is checked.
            Dim ris As RisultatoVerificaPalo = valdef
            For ipm As Integer = 0 To db.pm2_nro - 1
                Dim r As RisultatoVerificaPalo = Me.pm3_ver_ok_(pcas, pses, ipm, tver, valdef)
                If r = RisultatoVerificaPalo.NonSuperata Then
                    Return RisultatoVerificaPalo.NonSuperata
                End If
                If r = RisultatoVerificaPalo.Superata Then
                    ris = RisultatoVerificaPalo.Superata
                End If
            Next
            Return ris
        End If
        ' With no wildcard left, the overload without db answers directly.
        Return Me.pm3_ver_ok_(pcas, pses, ppm, tver, valdef)
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_por_QstParz_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal pstr As Integer) As Double
        ' A negative type gives 0.0. Points reset by db3_db_azzera_punti_maglia have type 0, not
        ' -1.
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        ' pstr is passed as the layer index, which must lie within 0..20.
        Return Me.tp3_por_QstParz_(pcas, Me.pm2_itp(ppm), pstr)
    End Function
    ''' <summary>
    ''' Same type guard, then a delegation to the type-level getter.
    ''' </summary>
    Friend Function pm3_ver_por_SDstParz_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal pstr As Integer) As Double
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.tp3_por_SDstParz_(pcas, Me.pm2_itp(ppm), pstr)
    End Function
    ''' <summary>
    ''' Returns the per-(case, type) total for the point's type.
    ''' </summary>
    Friend Function pm3_ver_por_Qst_(ByVal pcas As Integer, ByVal ppm As Integer) As Double
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        ' All points of the same type share this value in a case.
        Return Me.tp3_por_Qst_(pcas, Me.pm2_itp(ppm))
    End Function
    ''' <summary>
    ''' Same type guard. pstr must lie within 0..20.
    ''' </summary>
    Friend Function pm3_ver_por_QscParz_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal pstr As Integer) As Double
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.tp3_por_QscParz_(pcas, Me.pm2_itp(ppm), pstr)
    End Function
    ''' <summary>
    ''' Same type guard, delegating to tp3_por_SDscParz_.
    ''' </summary>
    Friend Function pm3_ver_por_SDscParz_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal pstr As Integer) As Double
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.tp3_por_SDscParz_(pcas, Me.pm2_itp(ppm), pstr)
    End Function
    ''' <summary>
    ''' Returns the per-(case, type) value for the point's type.
    ''' </summary>
    Friend Function pm3_ver_por_Qsc_(ByVal pcas As Integer, ByVal ppm As Integer) As Double
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.tp3_por_Qsc_(pcas, Me.pm2_itp(ppm))
    End Function
    ''' <summary>
    ''' Same type guard, delegating to tp3_por_Qbc_.
    ''' </summary>
    Friend Function pm3_ver_por_Qbc_(ByVal pcas As Integer, ByVal ppm As Integer) As Double
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.tp3_por_Qbc_(pcas, Me.pm2_itp(ppm))
    End Function
    ''' <summary>
    ''' Same type guard, delegating to tp3_por_SDbc_.
    ''' </summary>
    Friend Function pm3_ver_por_SDbc_(ByVal pcas As Integer, ByVal ppm As Integer) As Double
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.tp3_por_SDbc_(pcas, Me.pm2_itp(ppm))
    End Function
    ''' <summary>
    ''' Same type guard, delegating to tp3_por_Qtt_.
    ''' </summary>
    Friend Function pm3_ver_por_Qtt_(ByVal pcas As Integer, ByVal ppm As Integer) As Double
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.tp3_por_Qtt_(pcas, Me.pm2_itp(ppm))
    End Function
    ''' <summary>
    ''' Same type guard, delegating to tp3_por_Qtc_.
    ''' </summary>
    Friend Function pm3_ver_por_Qtc_(ByVal pcas As Integer, ByVal ppm As Integer) As Double
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.tp3_por_Qtc_(pcas, Me.pm2_itp(ppm))
    End Function
    ''' <summary>
    ''' Same type guard, delegating to tp3_por_Trtr_.
    ''' </summary>
    Friend Function pm3_ver_por_Trtr_(ByVal pcas As Integer, ByVal ppm As Integer) As Double
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.tp3_por_Trtr_(pcas, Me.pm2_itp(ppm))
    End Function
    ''' <summary>
    ''' Same type guard, delegating to tp3_por_Trro_.
    ''' </summary>
    Friend Function pm3_ver_por_Trro_(ByVal pcas As Integer, ByVal ppm As Integer) As Double
        If Me.pm2_itp(ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.tp3_por_Trro_(pcas, Me.pm2_itp(ppm))
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_ok_(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal valdef As RisultatoVerificaPalo) As RisultatoVerificaPalo
        Dim vstr_fus() As TipoVerificaPalo
        Dim vgeo_mgl() As TipoVerificaPalo
        Dim vstr_mgl() As TipoVerificaPalo
        ' ris starts at valdef and becomes Superata only when some type passed and none failed.
        Dim ris As RisultatoVerificaPalo = valdef
        Dim r As RisultatoVerificaPalo = RisultatoVerificaPalo.Nessuno
        ' The lists come from db for the point's pile. A type absent from the slot list of this
        ' case adds valdef, not a failure.
        vgeo_mgl = db.tp3_lista_ver_geo_pl_(db.pm2_tpa(ppm), db.pm2_ipa(ppm))
        ' The candidate type lists are the same ones db3_crea_veri_puntimaglia_ used, but without
        ' the per-case suitability filter.
        For i1 As Integer = 0 To vgeo_mgl.Length - 1
            ' This calls the overload without db, so pcas, pses and ppm must be real indices here.
            r = Me.pm3_ver_ok_(pcas, pses, ppm, vgeo_mgl(i1), valdef)
            If r = RisultatoVerificaPalo.NonSuperata Then
                Return RisultatoVerificaPalo.NonSuperata
            End If
            If r = RisultatoVerificaPalo.Superata Then
                ris = RisultatoVerificaPalo.Superata
            End If
        Next
        ' Structural types are checked only when no geotechnical type failed.
        vstr_mgl = db.tp3_lista_ver_str_pl_(db.pm2_tpa(ppm), db.pm2_ipa(ppm))
        For i1 As Integer = 0 To vstr_mgl.Length - 1
            r = Me.pm3_ver_ok_(pcas, pses, ppm, vstr_mgl(i1), valdef)
            If r = RisultatoVerificaPalo.NonSuperata Then
                Return RisultatoVerificaPalo.NonSuperata
            End If
            If r = RisultatoVerificaPalo.Superata Then
                ris = RisultatoVerificaPalo.Superata
            End If
        Next
        ' Shaft types are checked last.
        vstr_fus = db.tp3_lista_ver_str_fus_(db.pm2_tpa(ppm), db.pm2_ipa(ppm))
        For i1 As Integer = 0 To vstr_fus.Length - 1
            ' The compact-row outcome is what is read here. The per-profile dv2_vok values are not
            ' consulted.
            r = Me.pm3_ver_ok_(pcas, pses, ppm, vstr_fus(i1), valdef)
            If r = RisultatoVerificaPalo.NonSuperata Then
                Return RisultatoVerificaPalo.NonSuperata
            End If
            If r = RisultatoVerificaPalo.Superata Then
                ris = RisultatoVerificaPalo.Superata
            End If
        Next
        ' valdef means no listed type had a stored outcome for this combination.
        Return ris
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_ok_tot_(ByVal db As DBPalificate, ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal valdef As RisultatoVerificaPalo) As RisultatoVerificaPalo
        ' ris works the same way as in pm3_ver_ok_, but across three grouped passes.
        Dim ris As RisultatoVerificaPalo = valdef
        Dim r As RisultatoVerificaPalo = RisultatoVerificaPalo.Nessuno
        Dim vgeo_mgl() As TipoVerificaPalo
        Dim vstr_mgl() As TipoVerificaPalo
        Dim vstr_fus() As TipoVerificaPalo
        ' The three groups are scanned one after another. A failure in the geotechnical group
        ' returns before the structural and shaft checks run.
        If ppm < 0 Then
            ' With ppm < 0 every point is covered by each group in turn.
            For ipm As Integer = 0 To db.pm2_nro - 1
                vgeo_mgl = db.tp3_lista_ver_geo_pl_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
                For i1 As Integer = 0 To vgeo_mgl.Length - 1
                    ' This calls the db overload that takes tver, so pcas and pses may still be
                    ' wildcards.
                    r = Me.pm3_ver_ok_(db, pcas, pses, ipm, vgeo_mgl(i1), valdef)
                    If r = RisultatoVerificaPalo.NonSuperata Then
                        Return RisultatoVerificaPalo.NonSuperata
                    End If
                    If r = RisultatoVerificaPalo.Superata Then
                        ris = RisultatoVerificaPalo.Superata
                    End If
                Next
            Next
        Else
            ' For a single point, its own geotechnical list is used.
            vgeo_mgl = db.tp3_lista_ver_geo_pl_(db.pm2_tpa(ppm), db.pm2_ipa(ppm))
            For i1 As Integer = 0 To vgeo_mgl.Length - 1
                r = Me.pm3_ver_ok_(db, pcas, pses, ppm, vgeo_mgl(i1), valdef)
                If r = RisultatoVerificaPalo.NonSuperata Then
                    Return RisultatoVerificaPalo.NonSuperata
                End If
                If r = RisultatoVerificaPalo.Superata Then
                    ris = RisultatoVerificaPalo.Superata
                End If
            Next
        End If
        ' The structural pass repeats the point handling of the geotechnical pass.
        If ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                vstr_mgl = db.tp3_lista_ver_str_pl_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
                For i1 As Integer = 0 To vstr_mgl.Length - 1
                    r = Me.pm3_ver_ok_(db, pcas, pses, ipm, vstr_mgl(i1), valdef)
                    If r = RisultatoVerificaPalo.NonSuperata Then
                        Return RisultatoVerificaPalo.NonSuperata
                    End If
                    If r = RisultatoVerificaPalo.Superata Then
                        ris = RisultatoVerificaPalo.Superata
                    End If
                Next
            Next
        Else
            vstr_mgl = db.tp3_lista_ver_str_pl_(db.pm2_tpa(ppm), db.pm2_ipa(ppm))
            For i1 As Integer = 0 To vstr_mgl.Length - 1
                r = Me.pm3_ver_ok_(db, pcas, pses, ppm, vstr_mgl(i1), valdef)
                If r = RisultatoVerificaPalo.NonSuperata Then
                    Return RisultatoVerificaPalo.NonSuperata
                End If
                If r = RisultatoVerificaPalo.Superata Then
                    ris = RisultatoVerificaPalo.Superata
                End If
            Next
        End If
        ' The shaft pass comes last.
        If ppm < 0 Then
            For ipm As Integer = 0 To db.pm2_nro - 1
                vstr_fus = db.tp3_lista_ver_str_fus_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
                For i1 As Integer = 0 To vstr_fus.Length - 1
                    r = Me.pm3_ver_ok_(db, pcas, pses, ipm, vstr_fus(i1), valdef)
                    If r = RisultatoVerificaPalo.NonSuperata Then
                        Return RisultatoVerificaPalo.NonSuperata
                    End If
                    If r = RisultatoVerificaPalo.Superata Then
                        ris = RisultatoVerificaPalo.Superata
                    End If
                Next
            Next
        Else
            vstr_fus = db.tp3_lista_ver_str_fus_(db.pm2_tpa(ppm), db.pm2_ipa(ppm))
            For i1 As Integer = 0 To vstr_fus.Length - 1
                r = Me.pm3_ver_ok_(db, pcas, pses, ppm, vstr_fus(i1), valdef)
                If r = RisultatoVerificaPalo.NonSuperata Then
                    Return RisultatoVerificaPalo.NonSuperata
                End If
                If r = RisultatoVerificaPalo.Superata Then
                    ris = RisultatoVerificaPalo.Superata
                End If
            Next
        End If
        ' valdef is returned when no type in any group had an outcome.
        Return ris
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function pm3_ver_lista_pm_(ByVal db As DBPalificate, ByVal risver As RisultatoVerificaPalo, ByVal pcas As Integer, ByVal pses As Integer, ByVal valdef As RisultatoVerificaPalo) As Integer()
        ' Points are added in ascending order.
        Dim lista As New List(Of Integer)
        ' With pses < 0 a point's outcome covers all sections. One failing section marks the point
        ' NonSuperata and stops its section loop.
        If pses < 0 Then
            ' Every point is classified against case pcas, which must be a real case index.
            For ipm As Integer = 0 To db.pm2_nro - 1
                Dim ris As RisultatoVerificaPalo = valdef
                For ises As Integer = 0 To db.cc2_nses(pcas) - 1
                    ' This overload combines every verification type of the point for one section.
                    Dim r As RisultatoVerificaPalo = Me.pm3_ver_ok_(db, pcas, ises, ipm, valdef)
                    If r = RisultatoVerificaPalo.NonSuperata Then
                        ris = RisultatoVerificaPalo.NonSuperata
                        Exit For
                    End If
                    If r = RisultatoVerificaPalo.Superata Then
                        ris = RisultatoVerificaPalo.Superata
                    End If
                Next
                ' Example: with risver = valdef, the list holds points that have no stored outcome
                ' in any section.
                If risver = ris Then
                    lista.Add(ipm)
                End If
            Next
        Else
            For ipm As Integer = 0 To db.pm2_nro - 1
                ' With a fixed section, one combined outcome per point decides membership.
                Dim r As RisultatoVerificaPalo = Me.pm3_ver_ok_(db, pcas, pses, ipm, valdef)
                If risver = r Then
                    lista.Add(ipm)
                End If
            Next
        End If
        ' Returns an empty array, not Nothing, when no point matches.
        Return lista.ToArray()
    End Function
    ''' <summary>
    ''' Lists the cases where point ppm, combined over all sections and verification types, has
    ''' outcome risver.
    ''' </summary>
    Friend Function pm3_ver_lista_cs_(ByVal db As DBPalificate, ByVal risver As RisultatoVerificaPalo, ByVal ppm As Integer, ByVal valdef As RisultatoVerificaPalo) As Integer()
        Dim lista As New List(Of Integer)
        ' Cases are added in ascending order.
        For icas As Integer = 0 To db.cc2_nro - 1
            Dim ris As RisultatoVerificaPalo = valdef
            For ises As Integer = 0 To db.cc2_nses(icas) - 1
                ' Each section of the case is combined over all of the point's verification types.
                Dim r As RisultatoVerificaPalo = Me.pm3_ver_ok_(db, icas, ises, ppm, valdef)
                If r = RisultatoVerificaPalo.NonSuperata Then
                    ris = RisultatoVerificaPalo.NonSuperata
                    Exit For
                End If
                If r = RisultatoVerificaPalo.Superata Then
                    ris = RisultatoVerificaPalo.Superata
                End If
            Next
            ' The comparison is exact, so risver must be one of Superata, NonSuperata or valdef to
            ' match anything.
            If risver = ris Then
                lista.Add(icas)
            End If
        Next
        ' Returns an empty array when no case matches.
        Return lista.ToArray()
    End Function

    '=================================================================================================================
    'TIPOLOGIE DI CALCOLO
    '
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_sigla_tipologia_(ByVal ind As Integer) As String
        ' The label is the index plus one. Example: ind 0 gives "TP1".
        Return String.Format("TP{0}", ind + 1)
    End Function
    ''' <summary>
    ''' Collects the points whose stored type index equals itip, in ascending order. An empty result
    ''' is a zero-length array.
    ''' </summary>
    Friend Function tp3_lista_pm_(ByVal db As DBPalificate, ByVal itip As Integer) As Integer()
        Dim lista As New List(Of Integer)
        ' Only points below db.pm2_nro are considered.
        For ipm As Integer = 0 To db.pm2_nro - 1
            ' After db3_db_azzera_punti_maglia every pm2_itp is 0, so itip = 0 matches every point
            ' whose type was never set.
            If Me.pm2_itp(ipm) = itip Then
                lista.Add(ipm)
            End If
        Next
        Return lista.ToArray()
    End Function
    Friend Function tp3_prg_nro_(ByVal itip As Integer) As Integer
        ' No range check is done. itip must lie within 0..50.
        Return Me.tp2_prn(itip)
    End Function
    Friend Function tp3_prg_z_(ByVal itip As Integer, ByVal ipr As Integer) As MatCoordLim
        ' Returns the stored MatCoordLim itself, not only its Coordinata.
        Return Me.tp2_prz(itip, ipr)
    End Function
    ''' <summary>
    ''' With inv the coordinates are negated, reversing their sign convention for display. A type
    ''' with no profiles gives a zero-length array.
    ''' </summary>
    Friend Function tp3_lista_prg_z_(ByVal itip As Integer, ByVal inv As Boolean) As Double()
        ' The count of the given type, not of a point, so no pm2_itp guard is needed.
        Dim nprg As Integer = Me.tp2_prn(itip)
        Dim lista(nprg - 1) As Double
        If inv Then
            For ipr As Integer = 0 To nprg - 1
                ' The negation flips the sign of every coordinate, so decreasing coordinates
                ' become increasing.
                lista(ipr) = -Me.tp2_prz(itip, ipr).Coordinata
            Next
        Else
            For ipr As Integer = 0 To nprg - 1
                ' Coordinates are returned unchanged without inv.
                lista(ipr) = Me.tp2_prz(itip, ipr).Coordinata
            Next
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_prg_svt_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer) As Double
        ' No bounds check. The profile index must lie within 0..200.
        Return Me.tp2_prsvt(pcas, itip, ipr)
    End Function
    Friend Sub tp3_prg_svt(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer, ByVal v As Double)
        ' This only stores the value. The z lookups read it on the next call.
        Me.tp2_prsvt(pcas, itip, ipr) = v
    End Sub
    ''' <summary>
    ''' Returns the value at coordinate z along the type's profiles. An exact MatCoordLim match
    ''' comes first. Next comes a following profile at the same Coordinata, then linear
    ''' interpolation between two bracketing profiles. Outside the profile range the result is 0.
    ''' </summary>
    Friend Function tp3_prg_svt_da_z_(ByVal pcas As Integer, ByVal itip As Integer, ByVal z As MatCoordLim) As Double
        ' Profiles are scanned in order, and the first rule that applies decides the result.
        For ipr As Integer = 0 To Me.tp2_prn(itip) - 1
            ' Full MatCoordLim equality, not only Coordinata, decides an exact match.
            If Me.tp2_prz(itip, ipr) = z Then
                Return Me.tp2_prsvt(pcas, itip, ipr)
            End If
            ' When the next profile has the same Coordinata but a different MatCoordLim, its value
            ' is returned. This is how z selects between two profiles stacked at one depth.
            If ipr < Me.tp2_prn(itip) - 1 AndAlso Me.tp2_prz(itip, ipr + 1) <> z Then
                ' The next profile is returned when z has its Coordinata but equals neither it nor
                ' the current one.
                If Me.tp2_prz(itip, ipr + 1).Coordinata = z.Coordinata Then
                    Return Me.tp2_prsvt(pcas, itip, ipr + 1)
                End If
                ' The bracket needs prz(ipr) >= z > prz(ipr + 1), so lz is always negative and
                ' never zero. Example: profiles at 0 and -2 with values 10 and 20, z = -0.5: dz =
                ' -0.5, lz = -2, dv = 10, result 12.5.
                If Me.tp2_prz(itip, ipr).Coordinata >= z.Coordinata AndAlso Me.tp2_prz(itip, ipr + 1).Coordinata < z.Coordinata Then
                    ' dz is the distance from the upper profile, and is 0 or negative inside the
                    ' bracket.
                    Dim dz As Double = z.Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    ' lz is the full bracket width, and is negative because coordinates decrease.
                    Dim lz As Double = Me.tp2_prz(itip, ipr + 1).Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    ' dv is the change of value across the bracket.
                    Dim dv As Double = Me.tp2_prsvt(pcas, itip, ipr + 1) - Me.tp2_prsvt(pcas, itip, ipr)
                    ' Linear interpolation. When dz is 0 the current profile's value is returned.
                    Return Me.tp2_prsvt(pcas, itip, ipr) + dv * dz / lz
                End If
            End If
        Next
        ' 0.0 is also returned when the type has no profiles.
        Return 0.0#
    End Function
    ''' <summary>
    ''' Returns the per-profile values for the point's type in this case. Values within ±toll become
    ''' 0. It returns Nothing, not an empty array, when the point has no type, the type has no
    ''' profiles, or every value is within toll.
    ''' </summary>
    Friend Function tp3_prg_lista_svt_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' A point without a type gives Nothing before any profile is read.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        ' The profile count comes from the point's type.
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        ' Stays True only while every value is within toll. Callers test for Nothing to skip a
        ' diagram with no data.
        Dim nulla As Boolean = True
        ' Each profile is tested against toll on its magnitude.
        For ipr As Integer = 0 To nprg - 1
            ' Example: toll = 0.01 turns 0.004 and -0.009 into 0.0, but keeps 0.02.
            If Math.Abs(Me.tp2_prsvt(pcas, Me.pm2_itp(ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.tp2_prsvt(pcas, Me.pm2_itp(ppm), ipr)
                nulla = False
            End If
        Next
        ' Nothing is returned here even though a list of zeros was built.
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_prg_pne_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer) As Double
        ' No bounds check. Indices must lie within the array bounds.
        Return Me.tp2_prpne(pcas, itip, ipr)
    End Function
    Friend Sub tp3_prg_pne(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer, ByVal v As Double)
        Me.tp2_prpne(pcas, itip, ipr) = v
    End Sub
    ''' <summary>
    ''' Same lookup and interpolation rules as tp3_prg_svt_da_z_, applied to tp2_prpne.
    ''' </summary>
    Friend Function tp3_prg_pne_da_z_(ByVal pcas As Integer, ByVal itip As Integer, ByVal z As MatCoordLim) As Double
        ' The rules are those of tp3_prg_svt_da_z_: exact match first, then a stacked profile,
        ' then interpolation.
        For ipr As Integer = 0 To Me.tp2_prn(itip) - 1
            If Me.tp2_prz(itip, ipr) = z Then
                Return Me.tp2_prpne(pcas, itip, ipr)
            End If
            If ipr < Me.tp2_prn(itip) - 1 AndAlso Me.tp2_prz(itip, ipr + 1) <> z Then
                If Me.tp2_prz(itip, ipr + 1).Coordinata = z.Coordinata Then
                    Return Me.tp2_prpne(pcas, itip, ipr + 1)
                End If
                ' The bracket requires the upper profile at or above z and the next strictly
                ' below.
                If Me.tp2_prz(itip, ipr).Coordinata >= z.Coordinata AndAlso Me.tp2_prz(itip, ipr + 1).Coordinata < z.Coordinata Then
                    Dim dz As Double = z.Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim lz As Double = Me.tp2_prz(itip, ipr + 1).Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim dv As Double = Me.tp2_prpne(pcas, itip, ipr + 1) - Me.tp2_prpne(pcas, itip, ipr)
                    ' Linear interpolation of tp2_prpne across the bracket.
                    Return Me.tp2_prpne(pcas, itip, ipr) + dv * dz / lz
                End If
            End If
        Next
        ' Outside the profile range 0.0 is returned.
        Return 0.0#
    End Function
    ''' <summary>
    ''' Same rules as tp3_prg_lista_svt_. Nothing means no type, no profiles, or all values within
    ''' ±toll.
    ''' </summary>
    Friend Function tp3_prg_lista_pne_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        For ipr As Integer = 0 To nprg - 1
            ' Values within ±toll are replaced with 0.0.
            If Math.Abs(Me.tp2_prpne(pcas, Me.pm2_itp(ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.tp2_prpne(pcas, Me.pm2_itp(ppm), ipr)
                nulla = False
            End If
        Next
        ' A list of only small values gives Nothing.
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_prg_sv1_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer) As Double
        ' No bounds check. Indices must lie within the array bounds.
        Return Me.tp2_prsv1(pcas, itip, ipr)
    End Function
    Friend Sub tp3_prg_sv1(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer, ByVal v As Double)
        Me.tp2_prsv1(pcas, itip, ipr) = v
    End Sub
    ''' <summary>
    ''' Same lookup and interpolation rules as tp3_prg_svt_da_z_, applied to tp2_prsv1.
    ''' </summary>
    Friend Function tp3_prg_sv1_da_z_(ByVal pcas As Integer, ByVal itip As Integer, ByVal z As MatCoordLim) As Double
        ' Same z lookup order as tp3_prg_svt_da_z_.
        For ipr As Integer = 0 To Me.tp2_prn(itip) - 1
            If Me.tp2_prz(itip, ipr) = z Then
                Return Me.tp2_prsv1(pcas, itip, ipr)
            End If
            If ipr < Me.tp2_prn(itip) - 1 AndAlso Me.tp2_prz(itip, ipr + 1) <> z Then
                If Me.tp2_prz(itip, ipr + 1).Coordinata = z.Coordinata Then
                    Return Me.tp2_prsv1(pcas, itip, ipr + 1)
                End If
                ' The bracket test mirrors the other profile lookups.
                If Me.tp2_prz(itip, ipr).Coordinata >= z.Coordinata AndAlso Me.tp2_prz(itip, ipr + 1).Coordinata < z.Coordinata Then
                    Dim dz As Double = z.Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim lz As Double = Me.tp2_prz(itip, ipr + 1).Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim dv As Double = Me.tp2_prsv1(pcas, itip, ipr + 1) - Me.tp2_prsv1(pcas, itip, ipr)
                    ' Linear interpolation of tp2_prsv1.
                    Return Me.tp2_prsv1(pcas, itip, ipr) + dv * dz / lz
                End If
            End If
        Next
        ' Outside the profile range 0.0 is returned.
        Return 0.0#
    End Function
    ''' <summary>
    ''' Same rules as tp3_prg_lista_svt_, applied to tp2_prsv1.
    ''' </summary>
    Friend Function tp3_prg_lista_sv1_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        For ipr As Integer = 0 To nprg - 1
            ' The tolerance test is applied per profile.
            If Math.Abs(Me.tp2_prsv1(pcas, Me.pm2_itp(ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.tp2_prsv1(pcas, Me.pm2_itp(ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_prg_fsc_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer) As Double
        ' No bounds check on the indices.
        Return Me.tp2_prfsc(pcas, itip, ipr)
    End Function
    Friend Sub tp3_prg_fsc(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer, ByVal v As Double)
        Me.tp2_prfsc(pcas, itip, ipr) = v
    End Sub
    ''' <summary>
    ''' Same lookup and interpolation rules as tp3_prg_svt_da_z_, applied to tp2_prfsc.
    ''' </summary>
    Friend Function tp3_prg_fsc_da_z_(ByVal pcas As Integer, ByVal itip As Integer, ByVal z As MatCoordLim) As Double
        ' Same z lookup order as tp3_prg_svt_da_z_.
        For ipr As Integer = 0 To Me.tp2_prn(itip) - 1
            If Me.tp2_prz(itip, ipr) = z Then
                Return Me.tp2_prfsc(pcas, itip, ipr)
            End If
            If ipr < Me.tp2_prn(itip) - 1 AndAlso Me.tp2_prz(itip, ipr + 1) <> z Then
                If Me.tp2_prz(itip, ipr + 1).Coordinata = z.Coordinata Then
                    Return Me.tp2_prfsc(pcas, itip, ipr + 1)
                End If
                ' The bracket needs decreasing coordinates.
                If Me.tp2_prz(itip, ipr).Coordinata >= z.Coordinata AndAlso Me.tp2_prz(itip, ipr + 1).Coordinata < z.Coordinata Then
                    Dim dz As Double = z.Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim lz As Double = Me.tp2_prz(itip, ipr + 1).Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim dv As Double = Me.tp2_prfsc(pcas, itip, ipr + 1) - Me.tp2_prfsc(pcas, itip, ipr)
                    ' Linear interpolation of tp2_prfsc.
                    Return Me.tp2_prfsc(pcas, itip, ipr) + dv * dz / lz
                End If
            End If
        Next
        Return 0.0#
    End Function
    ''' <summary>
    ''' Same rules as tp3_prg_lista_svt_, applied to tp2_prfsc.
    ''' </summary>
    Friend Function tp3_prg_lista_fsc_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        For ipr As Integer = 0 To nprg - 1
            ' The tolerance test is applied per profile.
            If Math.Abs(Me.tp2_prfsc(pcas, Me.pm2_itp(ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.tp2_prfsc(pcas, Me.pm2_itp(ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_prg_fst_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer) As Double
        ' No bounds check on the indices.
        Return Me.tp2_prfst(pcas, itip, ipr)
    End Function
    Friend Sub tp3_prg_fst(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer, ByVal v As Double)
        Me.tp2_prfst(pcas, itip, ipr) = v
    End Sub
    ''' <summary>
    ''' Same lookup and interpolation rules as tp3_prg_svt_da_z_, applied to tp2_prfst.
    ''' </summary>
    Friend Function tp3_prg_fst_da_z_(ByVal pcas As Integer, ByVal itip As Integer, ByVal z As MatCoordLim) As Double
        ' Same z lookup order as tp3_prg_svt_da_z_.
        For ipr As Integer = 0 To Me.tp2_prn(itip) - 1
            If Me.tp2_prz(itip, ipr) = z Then
                Return Me.tp2_prfst(pcas, itip, ipr)
            End If
            If ipr < Me.tp2_prn(itip) - 1 AndAlso Me.tp2_prz(itip, ipr + 1) <> z Then
                If Me.tp2_prz(itip, ipr + 1).Coordinata = z.Coordinata Then
                    Return Me.tp2_prfst(pcas, itip, ipr + 1)
                End If
                ' The bracket needs decreasing coordinates.
                If Me.tp2_prz(itip, ipr).Coordinata >= z.Coordinata AndAlso Me.tp2_prz(itip, ipr + 1).Coordinata < z.Coordinata Then
                    Dim dz As Double = z.Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim lz As Double = Me.tp2_prz(itip, ipr + 1).Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim dv As Double = Me.tp2_prfst(pcas, itip, ipr + 1) - Me.tp2_prfst(pcas, itip, ipr)
                    ' Linear interpolation of tp2_prfst.
                    Return Me.tp2_prfst(pcas, itip, ipr) + dv * dz / lz
                End If
            End If
        Next
        Return 0.0#
    End Function
    ''' <summary>
    ''' Same rules as tp3_prg_lista_svt_, applied to tp2_prfst.
    ''' </summary>
    Friend Function tp3_prg_lista_fst_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        For ipr As Integer = 0 To nprg - 1
            ' The tolerance test is applied per profile.
            If Math.Abs(Me.tp2_prfst(pcas, Me.pm2_itp(ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.tp2_prfst(pcas, Me.pm2_itp(ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_prg_plc_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer) As Double
        ' No bounds check on the indices.
        Return Me.tp2_prplc(pcas, itip, ipr)
    End Function
    Friend Sub tp3_prg_plc(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer, ByVal v As Double)
        Me.tp2_prplc(pcas, itip, ipr) = v
    End Sub
    ''' <summary>
    ''' Same lookup and interpolation rules as tp3_prg_svt_da_z_, applied to tp2_prplc.
    ''' </summary>
    Friend Function tp3_prg_plc_da_z_(ByVal pcas As Integer, ByVal itip As Integer, ByVal z As MatCoordLim) As Double
        ' Same z lookup order as tp3_prg_svt_da_z_.
        For ipr As Integer = 0 To Me.tp2_prn(itip) - 1
            If Me.tp2_prz(itip, ipr) = z Then
                Return Me.tp2_prplc(pcas, itip, ipr)
            End If
            If ipr < Me.tp2_prn(itip) - 1 AndAlso Me.tp2_prz(itip, ipr + 1) <> z Then
                If Me.tp2_prz(itip, ipr + 1).Coordinata = z.Coordinata Then
                    Return Me.tp2_prplc(pcas, itip, ipr + 1)
                End If
                ' The bracket needs decreasing coordinates.
                If Me.tp2_prz(itip, ipr).Coordinata >= z.Coordinata AndAlso Me.tp2_prz(itip, ipr + 1).Coordinata < z.Coordinata Then
                    Dim dz As Double = z.Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim lz As Double = Me.tp2_prz(itip, ipr + 1).Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim dv As Double = Me.tp2_prplc(pcas, itip, ipr + 1) - Me.tp2_prplc(pcas, itip, ipr)
                    ' Linear interpolation of tp2_prplc.
                    Return Me.tp2_prplc(pcas, itip, ipr) + dv * dz / lz
                End If
            End If
        Next
        Return 0.0#
    End Function
    ''' <summary>
    ''' Same rules as tp3_prg_lista_svt_, applied to tp2_prplc.
    ''' </summary>
    Friend Function tp3_prg_lista_plc_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        For ipr As Integer = 0 To nprg - 1
            ' The tolerance test is applied per profile.
            If Math.Abs(Me.tp2_prplc(pcas, Me.pm2_itp(ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.tp2_prplc(pcas, Me.pm2_itp(ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_prg_kso_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer) As Double
        ' No bounds check on the indices.
        Return Me.tp2_prkso(pcas, itip, ipr)
    End Function
    Friend Sub tp3_prg_kso(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer, ByVal v As Double)
        Me.tp2_prkso(pcas, itip, ipr) = v
    End Sub
    ''' <summary>
    ''' Same lookup and interpolation rules as tp3_prg_svt_da_z_, applied to tp2_prkso.
    ''' </summary>
    Friend Function tp3_prg_kso_da_z_(ByVal pcas As Integer, ByVal itip As Integer, ByVal z As MatCoordLim) As Double
        ' Same z lookup order as tp3_prg_svt_da_z_.
        For ipr As Integer = 0 To Me.tp2_prn(itip) - 1
            If Me.tp2_prz(itip, ipr) = z Then
                Return Me.tp2_prkso(pcas, itip, ipr)
            End If
            If ipr < Me.tp2_prn(itip) - 1 AndAlso Me.tp2_prz(itip, ipr + 1) <> z Then
                If Me.tp2_prz(itip, ipr + 1).Coordinata = z.Coordinata Then
                    Return Me.tp2_prkso(pcas, itip, ipr + 1)
                End If
                ' The bracket needs decreasing coordinates.
                If Me.tp2_prz(itip, ipr).Coordinata >= z.Coordinata AndAlso Me.tp2_prz(itip, ipr + 1).Coordinata < z.Coordinata Then
                    Dim dz As Double = z.Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim lz As Double = Me.tp2_prz(itip, ipr + 1).Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim dv As Double = Me.tp2_prkso(pcas, itip, ipr + 1) - Me.tp2_prkso(pcas, itip, ipr)
                    ' Linear interpolation of tp2_prkso.
                    Return Me.tp2_prkso(pcas, itip, ipr) + dv * dz / lz
                End If
            End If
        Next
        Return 0.0#
    End Function
    ''' <summary>
    ''' Same rules as tp3_prg_lista_svt_, applied to tp2_prkso.
    ''' </summary>
    Friend Function tp3_prg_lista_kso_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        For ipr As Integer = 0 To nprg - 1
            ' The tolerance test is applied per profile.
            If Math.Abs(Me.tp2_prkso(pcas, Me.pm2_itp(ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.tp2_prkso(pcas, Me.pm2_itp(ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_prg_liqcrr_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer) As Double
        ' No bounds check on the indices.
        Return Me.tp2_liqcrr(pcas, itip, ipr)
    End Function
    Friend Sub tp3_prg_liqcrr(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer, ByVal v As Double)
        Me.tp2_liqcrr(pcas, itip, ipr) = v
    End Sub
    ''' <summary>
    ''' Same lookup and interpolation rules as tp3_prg_svt_da_z_, applied to tp2_liqcrr.
    ''' </summary>
    Friend Function tp3_prg_liqcrr_da_z_(ByVal pcas As Integer, ByVal itip As Integer, ByVal z As MatCoordLim) As Double
        ' Same z lookup order as tp3_prg_svt_da_z_.
        For ipr As Integer = 0 To Me.tp2_prn(itip) - 1
            If Me.tp2_prz(itip, ipr) = z Then
                Return Me.tp2_liqcrr(pcas, itip, ipr)
            End If
            If ipr < Me.tp2_prn(itip) - 1 AndAlso Me.tp2_prz(itip, ipr + 1) <> z Then
                If Me.tp2_prz(itip, ipr + 1).Coordinata = z.Coordinata Then
                    Return Me.tp2_liqcrr(pcas, itip, ipr + 1)
                End If
                ' The bracket needs decreasing coordinates.
                If Me.tp2_prz(itip, ipr).Coordinata >= z.Coordinata AndAlso Me.tp2_prz(itip, ipr + 1).Coordinata < z.Coordinata Then
                    Dim dz As Double = z.Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim lz As Double = Me.tp2_prz(itip, ipr + 1).Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim dv As Double = Me.tp2_liqcrr(pcas, itip, ipr + 1) - Me.tp2_liqcrr(pcas, itip, ipr)
                    ' Linear interpolation of tp2_liqcrr.
                    Return Me.tp2_liqcrr(pcas, itip, ipr) + dv * dz / lz
                End If
            End If
        Next
        Return 0.0#
    End Function
    ''' <summary>
    ''' Same rules as tp3_prg_lista_svt_, applied to tp2_liqcrr.
    ''' </summary>
    Friend Function tp3_prg_lista_liqcrr_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        For ipr As Integer = 0 To nprg - 1
            ' The tolerance test is applied per profile.
            If Math.Abs(Me.tp2_liqcrr(pcas, Me.pm2_itp(ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.tp2_liqcrr(pcas, Me.pm2_itp(ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_prg_liqcsr_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer) As Double
        ' No bounds check on the indices.
        Return Me.tp2_liqcsr(pcas, itip, ipr)
    End Function
    Friend Sub tp3_prg_liqcsr(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer, ByVal v As Double)
        Me.tp2_liqcsr(pcas, itip, ipr) = v
    End Sub
    ''' <summary>
    ''' Same lookup and interpolation rules as tp3_prg_svt_da_z_, applied to tp2_liqcsr.
    ''' </summary>
    Friend Function tp3_prg_liqcsr_da_z_(ByVal pcas As Integer, ByVal itip As Integer, ByVal z As MatCoordLim) As Double
        ' Same z lookup order as tp3_prg_svt_da_z_.
        For ipr As Integer = 0 To Me.tp2_prn(itip) - 1
            If Me.tp2_prz(itip, ipr) = z Then
                Return Me.tp2_liqcsr(pcas, itip, ipr)
            End If
            If ipr < Me.tp2_prn(itip) - 1 AndAlso Me.tp2_prz(itip, ipr + 1) <> z Then
                If Me.tp2_prz(itip, ipr + 1).Coordinata = z.Coordinata Then
                    Return Me.tp2_liqcsr(pcas, itip, ipr + 1)
                End If
                ' The bracket needs decreasing coordinates.
                If Me.tp2_prz(itip, ipr).Coordinata >= z.Coordinata AndAlso Me.tp2_prz(itip, ipr + 1).Coordinata < z.Coordinata Then
                    Dim dz As Double = z.Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim lz As Double = Me.tp2_prz(itip, ipr + 1).Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim dv As Double = Me.tp2_liqcsr(pcas, itip, ipr + 1) - Me.tp2_liqcsr(pcas, itip, ipr)
                    ' Linear interpolation of tp2_liqcsr.
                    Return Me.tp2_liqcsr(pcas, itip, ipr) + dv * dz / lz
                End If
            End If
        Next
        Return 0.0#
    End Function
    ''' <summary>
    ''' Same rules as tp3_prg_lista_svt_, applied to tp2_liqcsr.
    ''' </summary>
    Friend Function tp3_prg_lista_liqcsr_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        For ipr As Integer = 0 To nprg - 1
            ' The tolerance test is applied per profile.
            If Math.Abs(Me.tp2_liqcsr(pcas, Me.pm2_itp(ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.tp2_liqcsr(pcas, Me.pm2_itp(ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_prg_liqfs_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer) As Double
        ' No bounds check on the indices.
        Return Me.tp2_liqfs(pcas, itip, ipr)
    End Function
    Friend Sub tp3_prg_liqfs(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipr As Integer, ByVal v As Double)
        Me.tp2_liqfs(pcas, itip, ipr) = v
    End Sub
    ''' <summary>
    ''' Same lookup and interpolation rules as tp3_prg_svt_da_z_, applied to tp2_liqfs.
    ''' </summary>
    Friend Function tp3_prg_liqfs_da_z_(ByVal pcas As Integer, ByVal itip As Integer, ByVal z As MatCoordLim) As Double
        ' Same z lookup order as tp3_prg_svt_da_z_.
        For ipr As Integer = 0 To Me.tp2_prn(itip) - 1
            If Me.tp2_prz(itip, ipr) = z Then
                Return Me.tp2_liqfs(pcas, itip, ipr)
            End If
            If ipr < Me.tp2_prn(itip) - 1 AndAlso Me.tp2_prz(itip, ipr + 1) <> z Then
                If Me.tp2_prz(itip, ipr + 1).Coordinata = z.Coordinata Then
                    Return Me.tp2_liqfs(pcas, itip, ipr + 1)
                End If
                ' The bracket needs decreasing coordinates.
                If Me.tp2_prz(itip, ipr).Coordinata >= z.Coordinata AndAlso Me.tp2_prz(itip, ipr + 1).Coordinata < z.Coordinata Then
                    Dim dz As Double = z.Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim lz As Double = Me.tp2_prz(itip, ipr + 1).Coordinata - Me.tp2_prz(itip, ipr).Coordinata
                    Dim dv As Double = Me.tp2_liqfs(pcas, itip, ipr + 1) - Me.tp2_liqfs(pcas, itip, ipr)
                    ' Linear interpolation of tp2_liqfs. It is not clipped here, unlike in the
                    ' list method.
                    Return Me.tp2_liqfs(pcas, itip, ipr) + dv * dz / lz
                End If
            End If
        Next
        Return 0.0#
    End Function
    ''' <summary>
    ''' Unlike the other profile lists, values are clipped instead of zeroed, and an all-zero list
    ''' is still returned. Example: with valmax = 10, the values 35 and -35 become 10 and -10.
    ''' </summary>
    Friend Function tp3_prg_lista_liqfs_(ByVal pcas As Integer, ByVal ppm As Integer, ByVal valmax As Double) As Double()
        ' No type gives Nothing. This and an empty profile set are the only Nothing cases.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        ' Every profile is copied, including zeros.
        For ipr As Integer = 0 To nprg - 1
            lista(ipr) = Me.tp2_liqfs(pcas, Me.pm2_itp(ppm), ipr)
            ' Only magnitudes strictly above valmax are clipped, so a value equal to valmax is
            ' kept as it is.
            If Math.Abs(lista(ipr)) > valmax Then
                ' Math.Sign keeps the sign of the value and gives 0 for 0. Clipping never changes
                ' the sign.
                lista(ipr) = valmax * Math.Sign(lista(ipr))
            End If
        Next
        ' The list always has tp2_prn entries.
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_por_QstParz_(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer) As Double
        ' Layer index istr must lie within 0..20.
        Return Me.tp2_pQstParz(pcas, itip, istr)
    End Function
    ''' <summary>
    ''' Plain store. Nothing derived is updated.
    ''' </summary>
    Friend Sub tp3_por_QstParz(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer, ByVal v As Double)
        Me.tp2_pQstParz(pcas, itip, istr) = v
    End Sub
    Friend Function tp3_por_SDstParz_(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer) As Double
        Return Me.tp2_pSDstParz(pcas, itip, istr)
    End Function
    Friend Sub tp3_por_SDstParz(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer, ByVal v As Double)
        Me.tp2_pSDstParz(pcas, itip, istr) = v
    End Sub
    ''' <summary>
    ''' Per-(case, type) scalar, with no layer index.
    ''' </summary>
    Friend Function tp3_por_Qst_(ByVal pcas As Integer, ByVal itip As Integer) As Double
        Return Me.tp2_pQst(pcas, itip)
    End Function
    Friend Sub tp3_por_Qst(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Double)
        Me.tp2_pQst(pcas, itip) = v
    End Sub
    ''' <summary>
    ''' Layer index istr must lie within 0..20.
    ''' </summary>
    Friend Function tp3_por_QscParz_(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer) As Double
        Return Me.tp2_pQscParz(pcas, itip, istr)
    End Function
    Friend Sub tp3_por_QscParz(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer, ByVal v As Double)
        Me.tp2_pQscParz(pcas, itip, istr) = v
    End Sub
    Friend Function tp3_por_SDscParz_(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer) As Double
        Return Me.tp2_pSDscParz(pcas, itip, istr)
    End Function
    Friend Sub tp3_por_SDscParz(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer, ByVal v As Double)
        Me.tp2_pSDscParz(pcas, itip, istr) = v
    End Sub
    ''' <summary>
    ''' Per-(case, type) scalar.
    ''' </summary>
    Friend Function tp3_por_Qsc_(ByVal pcas As Integer, ByVal itip As Integer) As Double
        Return Me.tp2_pQsc(pcas, itip)
    End Function
    Friend Sub tp3_por_Qsc(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Double)
        Me.tp2_pQsc(pcas, itip) = v
    End Sub
    ''' <summary>
    ''' Per-(case, type) scalar, also reached by point through pm3_ver_por_Qbc_.
    ''' </summary>
    Friend Function tp3_por_Qbc_(ByVal pcas As Integer, ByVal itip As Integer) As Double
        Return Me.tp2_pQbc(pcas, itip)
    End Function
    Friend Sub tp3_por_Qbc(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Double)
        Me.tp2_pQbc(pcas, itip) = v
    End Sub
    ''' <summary>
    ''' Per-(case, type) scalar, also reached by point through pm3_ver_por_SDbc_.
    ''' </summary>
    Friend Function tp3_por_SDbc_(ByVal pcas As Integer, ByVal itip As Integer) As Double
        Return Me.tp2_pSDbc(pcas, itip)
    End Function
    Friend Sub tp3_por_SDbc(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Double)
        Me.tp2_pSDbc(pcas, itip) = v
    End Sub
    ''' <summary>
    ''' Per-(case, type) scalar, also reached by point through pm3_ver_por_Qtt_.
    ''' </summary>
    Friend Function tp3_por_Qtt_(ByVal pcas As Integer, ByVal itip As Integer) As Double
        Return Me.tp2_pQtt(pcas, itip)
    End Function
    Friend Sub tp3_por_Qtt(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Double)
        Me.tp2_pQtt(pcas, itip) = v
    End Sub
    ''' <summary>
    ''' Per-(case, type) scalar, also reached by point through pm3_ver_por_Qtc_.
    ''' </summary>
    Friend Function tp3_por_Qtc_(ByVal pcas As Integer, ByVal itip As Integer) As Double
        Return Me.tp2_pQtc(pcas, itip)
    End Function
    Friend Sub tp3_por_Qtc(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Double)
        Me.tp2_pQtc(pcas, itip) = v
    End Sub
    ''' <summary>
    ''' Layer index istr must lie within 0..20. It is reached only by type.
    ''' </summary>
    Friend Function tp3_por_TrcParz_(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer) As Double
        Return Me.tp2_pTrcParz(pcas, itip, istr)
    End Function
    Friend Sub tp3_por_TrcParz(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer, ByVal v As Double)
        Me.tp2_pTrcParz(pcas, itip, istr) = v
    End Sub
    ''' <summary>
    ''' Per-(case, type) scalar, also reached by point through pm3_ver_por_Trtr_.
    ''' </summary>
    Friend Function tp3_por_Trtr_(ByVal pcas As Integer, ByVal itip As Integer) As Double
        Return Me.tp2_pTrtr(pcas, itip)
    End Function
    Friend Sub tp3_por_Trtr(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Double)
        Me.tp2_pTrtr(pcas, itip) = v
    End Sub
    ''' <summary>
    ''' Per-(case, type) scalar, also reached by point through pm3_ver_por_Trro_.
    ''' </summary>
    Friend Function tp3_por_Trro_(ByVal pcas As Integer, ByVal itip As Integer) As Double
        Return Me.tp2_pTrro(pcas, itip)
    End Function
    Friend Sub tp3_por_Trro(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Double)
        Me.tp2_pTrro(pcas, itip) = v
    End Sub
    ''' <summary>
    ''' Layer index istr must lie within 0..20. It is reached only by type.
    ''' </summary>
    Friend Function tp3_por_KsoParz_(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer) As Double
        Return Me.tp2_pKsoParz(pcas, itip, istr)
    End Function
    Friend Sub tp3_por_KsoParz(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer, ByVal v As Double)
        Me.tp2_pKsoParz(pcas, itip, istr) = v
    End Sub
    ''' <summary>
    ''' Per-(case, type) scalar.
    ''' </summary>
    Friend Function tp3_por_Kso_(ByVal pcas As Integer, ByVal itip As Integer) As Double
        Return Me.tp2_pKso(pcas, itip)
    End Function
    Friend Sub tp3_por_Kso(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Double)
        Me.tp2_pKso(pcas, itip) = v
    End Sub
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_mob_nropc_(ByVal pcas As Integer, ByVal itip As Integer) As Integer
        ' Returns the stored point count of the curve.
        Return Me.tp2_mMnp(pcas, itip)
    End Function
    ''' <summary>
    ''' Unlike db3_db_scrivi_curmob_, this setter stores the count with no limit. The readers then
    ''' use points 0..v-1, which must lie within 0..20.
    ''' </summary>
    Friend Sub tp3_mob_nropc(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Integer)
        Me.tp2_mMnp(pcas, itip) = v
    End Sub
    Friend Function tp3_mob_x_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipt As Integer) As Double
        ' No bounds check on ipt.
        Return Me.tp2_mMcx(pcas, itip, ipt)
    End Function
    Friend Sub tp3_mob_x(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipt As Integer, ByVal v As Double)
        Me.tp2_mMcx(pcas, itip, ipt) = v
    End Sub
    ''' <summary>
    ''' Returns a zero-length array when the curve has no points. tp3_mob_lista_y_ returns Nothing
    ''' in that case.
    ''' </summary>
    Friend Function tp3_mob_lista_x_(ByVal pcas As Integer, ByVal itip As Integer) As Double()
        ' The list length follows tp2_mMnp directly.
        Dim npt As Integer = Me.tp2_mMnp(pcas, itip)
        ' A count of 0 declares an upper bound of -1, which gives a zero-length array.
        Dim lista(npt - 1) As Double
        For ipt As Integer = 0 To npt - 1
            lista(ipt) = Me.tp2_mMcx(pcas, itip, ipt)
        Next
        Return lista
    End Function
    Friend Function tp3_mob_y_(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipt As Integer) As Double
        ' No bounds check on ipt.
        Return Me.tp2_mMcy(pcas, itip, ipt)
    End Function
    Friend Sub tp3_mob_y(ByVal pcas As Integer, ByVal itip As Integer, ByVal ipt As Integer, ByVal v As Double)
        Me.tp2_mMcy(pcas, itip, ipt) = v
    End Sub
    ''' <summary>
    ''' Like the profile lists, this returns Nothing when there are no points or every y value is
    ''' within ±toll.
    ''' </summary>
    Friend Function tp3_mob_lista_y_(ByVal pcas As Integer, ByVal itip As Integer, ByVal toll As Double) As Double()
        ' Unlike tp3_mob_lista_x_, an empty curve gives Nothing here.
        Dim npt As Integer = Me.tp2_mMnp(pcas, itip)
        If npt <= 0 Then
            Return Nothing
        End If
        Dim lista(npt - 1) As Double
        Dim nulla As Boolean = True
        For ipt As Integer = 0 To npt - 1
            ' Example: toll = 0.5 turns 0.3 into 0.0, but keeps -0.7.
            If Math.Abs(Me.tp2_mMcy(pcas, itip, ipt)) <= toll Then
                lista(ipt) = 0.0#
            Else
                lista(ipt) = Me.tp2_mMcy(pcas, itip, ipt)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function tp3_gru_ModE1ms_(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer) As Double
        ' Layer index istr must lie within 0..20.
        Return Me.tp2_gModE1ms(pcas, itip, istr)
    End Function
    Friend Sub tp3_gru_ModE1ms(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer, ByVal v As Double)
        Me.tp2_gModE1ms(pcas, itip, istr) = v
    End Sub
    Friend Function tp3_gru_ModE1msm_(ByVal pcas As Integer, ByVal itip As Integer) As Double
        ' Per-(case, type) scalar.
        Return Me.tp2_gModE1msm(pcas, itip)
    End Function
    Friend Sub tp3_gru_ModE1msm(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Double)
        Me.tp2_gModE1msm(pcas, itip) = v
    End Sub
    Friend Function tp3_gru_ModE1mb_(ByVal pcas As Integer, ByVal itip As Integer) As Double
        ' Per-(case, type) scalar.
        Return Me.tp2_gModE1mb(pcas, itip)
    End Function
    Friend Sub tp3_gru_ModE1mb(ByVal pcas As Integer, ByVal itip As Integer, ByVal v As Double)
        Me.tp2_gModE1mb(pcas, itip) = v
    End Sub
    Friend Function tp3_ici_MmaxInt_(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer) As Double
        ' Layer index istr must lie within 0..20.
        Return Me.tp2_iciMmaxi(pcas, itip, istr)
    End Function
    Friend Sub tp3_ici_MmaxInt(ByVal pcas As Integer, ByVal itip As Integer, ByVal istr As Integer, ByVal v As Double)
        Me.tp2_iciMmaxi(pcas, itip, istr) = v
    End Sub

    '=================================================================================================================
    'SPOSTAMENTI
    '
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function sp3_tpTx_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer) As Double
        ' An unmapped combination reads as 0.0 displacement.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.sp2_tpTx(Me.pm2_pspm(pcas, pses, ppm))
    End Function
    ''' <summary>
    ''' Writes for unmapped combinations are dropped.
    ''' </summary>
    Friend Sub sp3_tpTx(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.sp2_tpTx(Me.pm2_pspm(pcas, pses, ppm)) = v
    End Sub
    Friend Function sp3_tpTy_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer) As Double
        ' Same row guard, applied to sp2_tpTy.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.sp2_tpTy(Me.pm2_pspm(pcas, pses, ppm))
    End Function
    ''' <summary>
    ''' Writes for unmapped combinations are dropped.
    ''' </summary>
    Friend Sub sp3_tpTy(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.sp2_tpTy(Me.pm2_pspm(pcas, pses, ppm)) = v
    End Sub
    Friend Function sp3_tpTz_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer) As Double
        ' Same row guard, applied to sp2_tpTz.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.sp2_tpTz(Me.pm2_pspm(pcas, pses, ppm))
    End Function
    ''' <summary>
    ''' Writes for unmapped combinations are dropped.
    ''' </summary>
    Friend Sub sp3_tpTz(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.sp2_tpTz(Me.pm2_pspm(pcas, pses, ppm)) = v
    End Sub

    '=================================================================================================================
    'SOLLECITAZIONI
    '
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function so3_Nx_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' A missing row gives 0.0 for any profile index.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        ' ipr is not checked against tp2_prn. It must lie within 0..200.
        Return Me.so2_Nx(Me.pm2_pspm(pcas, pses, ppm), ipr)
    End Function
    ''' <summary>
    ''' Writes to unmapped combinations are dropped.
    ''' </summary>
    Friend Sub so3_Nx(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.so2_Nx(Me.pm2_pspm(pcas, pses, ppm), ipr) = v
    End Sub
    ''' <summary>
    ''' Per-profile Nx along the pile for one case, section and point. It returns Nothing when the
    ''' point has no type, the type has no profiles, the combination has no row, or every value is
    ''' within ±toll.
    ''' </summary>
    Friend Function so3_lista_Nx_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' A missing type gives Nothing before nprg is read.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        ' The row check comes after the type check, so a point without a type returns Nothing
        ' before pm2_pspm is read.
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        ' All tp2_prn profiles of the point's type are copied.
        For ipr As Integer = 0 To nprg - 1
            ' Example: toll = 1 turns 0.8 into 0.0, but keeps -1.5.
            If Math.Abs(Me.so2_Nx(Me.pm2_pspm(pcas, pses, ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.so2_Nx(Me.pm2_pspm(pcas, pses, ppm), ipr)
                nulla = False
            End If
        Next
        ' An all-small list gives Nothing, the same result as a missing row.
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function so3_Ny_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' Same row guard, applied to so2_Ny.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.so2_Ny(Me.pm2_pspm(pcas, pses, ppm), ipr)
    End Function
    ''' <summary>
    ''' Writes to unmapped combinations are dropped.
    ''' </summary>
    Friend Sub so3_Ny(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.so2_Ny(Me.pm2_pspm(pcas, pses, ppm), ipr) = v
    End Sub
    ''' <summary>
    ''' Same rules as so3_lista_Nx_, applied to so2_Ny.
    ''' </summary>
    Friend Function so3_lista_Ny_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        ' Each profile is tested against toll.
        For ipr As Integer = 0 To nprg - 1
            If Math.Abs(Me.so2_Ny(Me.pm2_pspm(pcas, pses, ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.so2_Ny(Me.pm2_pspm(pcas, pses, ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function so3_Nz_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' Same row guard, applied to so2_Nz.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.so2_Nz(Me.pm2_pspm(pcas, pses, ppm), ipr)
    End Function
    ''' <summary>
    ''' Writes to unmapped combinations are dropped.
    ''' </summary>
    Friend Sub so3_Nz(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.so2_Nz(Me.pm2_pspm(pcas, pses, ppm), ipr) = v
    End Sub
    ''' <summary>
    ''' Same rules as so3_lista_Nx_, applied to so2_Nz.
    ''' </summary>
    Friend Function so3_lista_Nz_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        ' Each profile is tested against toll.
        For ipr As Integer = 0 To nprg - 1
            If Math.Abs(Me.so2_Nz(Me.pm2_pspm(pcas, pses, ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.so2_Nz(Me.pm2_pspm(pcas, pses, ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function so3_Mx_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' Same row guard, applied to so2_Mx.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.so2_Mx(Me.pm2_pspm(pcas, pses, ppm), ipr)
    End Function
    ''' <summary>
    ''' Writes to unmapped combinations are dropped.
    ''' </summary>
    Friend Sub so3_Mx(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.so2_Mx(Me.pm2_pspm(pcas, pses, ppm), ipr) = v
    End Sub
    ''' <summary>
    ''' Same rules as so3_lista_Nx_, applied to so2_Mx.
    ''' </summary>
    Friend Function so3_lista_Mx_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        ' Each profile is tested against toll.
        For ipr As Integer = 0 To nprg - 1
            If Math.Abs(Me.so2_Mx(Me.pm2_pspm(pcas, pses, ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.so2_Mx(Me.pm2_pspm(pcas, pses, ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function so3_My_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' Same row guard, applied to so2_My.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.so2_My(Me.pm2_pspm(pcas, pses, ppm), ipr)
    End Function
    ''' <summary>
    ''' Writes to unmapped combinations are dropped.
    ''' </summary>
    Friend Sub so3_My(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.so2_My(Me.pm2_pspm(pcas, pses, ppm), ipr) = v
    End Sub
    ''' <summary>
    ''' Same rules as so3_lista_Nx_, applied to so2_My.
    ''' </summary>
    Friend Function so3_lista_My_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        ' Each profile is tested against toll.
        For ipr As Integer = 0 To nprg - 1
            If Math.Abs(Me.so2_My(Me.pm2_pspm(pcas, pses, ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.so2_My(Me.pm2_pspm(pcas, pses, ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function so3_Mz_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' Same row guard, applied to so2_Mz.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        Return Me.so2_Mz(Me.pm2_pspm(pcas, pses, ppm), ipr)
    End Function
    ''' <summary>
    ''' Writes to unmapped combinations are dropped.
    ''' </summary>
    Friend Sub so3_Mz(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        Me.so2_Mz(Me.pm2_pspm(pcas, pses, ppm), ipr) = v
    End Sub
    ''' <summary>
    ''' Same rules as so3_lista_Nx_, applied to so2_Mz.
    ''' </summary>
    Friend Function so3_lista_Mz_(ByVal pcas As Integer, ByVal pses As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        ' Each profile is tested against toll.
        For ipr As Integer = 0 To nprg - 1
            If Math.Abs(Me.so2_Mz(Me.pm2_pspm(pcas, pses, ppm), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.so2_Mz(Me.pm2_pspm(pcas, pses, ppm), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function

    '=================================================================================================================
    'DATI DELLE VERIFICHE
    '
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function dv3_fs_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' First lookup: combination to compact row.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        ' Only values below 0 are treated as having no detail row. Any other stored index is used
        ' as is.
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return 0.0#
        End If
        ' Second lookup: (compact row, slot) to detail row. Only then is the profile index
        ' applied.
        Return Me.dv2_vfs(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
    End Function
    ''' <summary>
    ''' Writes are dropped when either lookup has no row.
    ''' </summary>
    Friend Sub dv3_fs(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        ' Both lookups must succeed for the write to take place.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return
        End If
        ' The value lands in the detail row reserved for this section and slot.
        Me.dv2_vfs(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr) = v
    End Sub
    ''' <summary>
    ''' Returns per-profile safety factors clipped to ±valmax with the sign kept, so a very large
    ''' factor stays plottable. No tolerance is applied, and zeros are returned as they are.
    ''' </summary>
    Friend Function dv3_lista_fs_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal valmax As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        ' Nothing covers four cases: no type, no profiles, no compact row, or no detail row for
        ' this slot.
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 OrElse Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        ' Every profile of the point's type is copied.
        For ipr As Integer = 0 To nprg - 1
            lista(ipr) = Me.dv2_vfs(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
            ' Example: valmax = 5 clips 12 to 5 and -9 to -5, and leaves 3 unchanged.
            If Math.Abs(lista(ipr)) > valmax Then
                lista(ipr) = valmax * Math.Sign(lista(ipr))
            End If
        Next
        ' The list always has tp2_prn entries.
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function dv3_sd_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' Same two-step lookup as dv3_fs_.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return 0.0#
        End If
        Return Me.dv2_vsd(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
    End Function
    ''' <summary>
    ''' Writes are dropped when either lookup fails.
    ''' </summary>
    Friend Sub dv3_sd(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return
        End If
        Me.dv2_vsd(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr) = v
    End Sub
    ''' <summary>
    ''' Returns the acting values with no clipping or tolerance. An all-zero list is still returned.
    ''' </summary>
    Friend Function dv3_lista_sd_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 OrElse Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        ' The values are copied unchanged.
        For ipr As Integer = 0 To nprg - 1
            lista(ipr) = Me.dv2_vsd(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
        Next
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function dv3_rd_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' Same two-step lookup as dv3_fs_.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return 0.0#
        End If
        Return Me.dv2_vrd(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
    End Function
    ''' <summary>
    ''' Writes are dropped when either lookup fails.
    ''' </summary>
    Friend Sub dv3_rd(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return
        End If
        Me.dv2_vrd(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr) = v
    End Sub
    ''' <summary>
    ''' Returns the resistances with no clipping or tolerance. An all-zero list is still returned.
    ''' </summary>
    Friend Function dv3_lista_rd_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 OrElse Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        ' The values are copied unchanged.
        For ipr As Integer = 0 To nprg - 1
            lista(ipr) = Me.dv2_vrd(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
        Next
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function dv3_ok_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal valdef As RisultatoVerificaPalo) As RisultatoVerificaPalo
        ' An unmapped combination gives valdef.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return valdef
        End If
        ' A slot without a detail row gives valdef.
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return valdef
        End If
        ' Only Superata and NonSuperata pass through. Nessuno becomes valdef.
        If Me.dv2_vok(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr) = RisultatoVerificaPalo.Superata Then
            Return RisultatoVerificaPalo.Superata
        End If
        If Me.dv2_vok(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr) = RisultatoVerificaPalo.NonSuperata Then
            Return RisultatoVerificaPalo.NonSuperata
        End If
        Return valdef
    End Function
    ''' <summary>
    ''' Writes are dropped when either lookup fails.
    ''' </summary>
    Friend Sub dv3_ok(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As RisultatoVerificaPalo)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return
        End If
        Me.dv2_vok(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr) = v
    End Sub
    ''' <summary>
    ''' Returns the stored outcomes as they are. Nessuno is not mapped to a default here.
    ''' </summary>
    Friend Function dv3_lista_ok_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer) As RisultatoVerificaPalo()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 OrElse Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As RisultatoVerificaPalo
        ' Stored outcomes are copied as they are, so entries never written stay Nessuno.
        For ipr As Integer = 0 To nprg - 1
            lista(ipr) = Me.dv2_vok(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
        Next
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function dv3_dv1_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' Same two-step lookup as dv3_fs_.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return 0.0#
        End If
        Return Me.dv2_dv1(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
    End Function
    ''' <summary>
    ''' Writes are dropped when either lookup fails.
    ''' </summary>
    Friend Sub dv3_dv1(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return
        End If
        Me.dv2_dv1(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr) = v
    End Sub
    ''' <summary>
    ''' Same tolerance rule as the other lists. Nothing also covers a slot without a detail row.
    ''' </summary>
    Friend Function dv3_lista_dv1_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 OrElse Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        For ipr As Integer = 0 To nprg - 1
            ' Each profile is tested against toll.
            If Math.Abs(Me.dv2_dv1(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.dv2_dv1(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function dv3_dv2_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' Same two-step lookup as dv3_fs_.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return 0.0#
        End If
        Return Me.dv2_dv2(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
    End Function
    ''' <summary>
    ''' Writes are dropped when either lookup fails.
    ''' </summary>
    Friend Sub dv3_dv2(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return
        End If
        Me.dv2_dv2(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr) = v
    End Sub
    ''' <summary>
    ''' Same rules as dv3_lista_dv1_, applied to the second explanation variable.
    ''' </summary>
    Friend Function dv3_lista_dv2_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 OrElse Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        For ipr As Integer = 0 To nprg - 1
            ' Each profile is tested against toll.
            If Math.Abs(Me.dv2_dv2(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.dv2_dv2(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
                nulla = False
            End If
        Next
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------
    Friend Function dv3_dv3_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer) As Double
        ' Same two-step lookup as dv3_fs_.
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return 0.0#
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return 0.0#
        End If
        Return Me.dv2_dv3(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
    End Function
    ''' <summary>
    ''' Writes are dropped when either lookup fails.
    ''' </summary>
    Friend Sub dv3_dv3(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal ipr As Integer, ByVal v As Double)
        If Me.pm2_pspm(pcas, pses, ppm) < 0 Then
            Return
        End If
        If Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return
        End If
        Me.dv2_dv3(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr) = v
    End Sub
    ''' <summary>
    ''' Same rules as dv3_lista_dv1_, applied to the third explanation variable.
    ''' </summary>
    Friend Function dv3_lista_dv3_(ByVal pcas As Integer, ByVal pses As Integer, ByVal iver As Integer, ByVal ppm As Integer, ByVal toll As Double) As Double()
        ' No type gives Nothing.
        If Me.pm2_itp(ppm) < 0 Then
            Return Nothing
        End If
        Dim nprg As Integer = Me.tp2_prn(Me.pm2_itp(ppm))
        If nprg <= 0 OrElse Me.pm2_pspm(pcas, pses, ppm) < 0 OrElse Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver) < 0 Then
            Return Nothing
        End If
        Dim lista(nprg - 1) As Double
        Dim nulla As Boolean = True
        For ipr As Integer = 0 To nprg - 1
            ' Each profile is tested against toll.
            If Math.Abs(Me.dv2_dv3(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)) <= toll Then
                lista(ipr) = 0.0#
            Else
                lista(ipr) = Me.dv2_dv3(Me.pm2_vdv(Me.pm2_pspm(pcas, pses, ppm), iver), ipr)
                nulla = False
            End If
        Next
        ' An all-small list gives Nothing.
        If nulla Then
            Return Nothing
        End If
        Return lista
    End Function
    '-----------------------------------------------------------------------------------------------------------------

End Class
