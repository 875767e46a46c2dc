' Builds parts of a pile-foundation calculation report from a DBPalificate database: a table of
' the steel grades in use, the list of load cases, and, for each pile category, a short count
' sentence, an optional table and optional drawings. Each report element (paragraph, table, row,
' cell, image) is tied to its parent when it is constructed, so the order of the constructor calls
' is the order of the content in the finished document. rel_dati_pali checks that at least one
' pile type is in use, then calls the category routines in a fixed order. Each category routine
' builds a header row with a _titolo helper and then one row per used pile type with a _riga
' helper, so the two helpers must create their cells in the same column order. The rel_par_*
' functions act as report switches that decide whether tables and drawings are produced and how
' drawings are sized.
Imports System.Math
Imports OmniaIS

Partial Module Relazione

    '******************************************************************************************************************
    ' GRUPPO DI ROUTINES PER LA GENERAZIONE DELLA RELAZIONE DI CALCOLO
    '******************************************************************************************************************
    Private Sub rel_dati_norma_materiali_acc(
                 ByVal db As DBPalificate,
                 ByVal umcon As UMisConvenzioni,
                 ByVal rel As RelRelazione)

        ' opz stays at the default options; header cells use its OpzioniSimbolo to show a unit
        ' symbol, while rows use OpzioniNumero for the value, both with the same Tipologia, so a
        ' column's symbol and its numbers follow the same unit convention in umcon.
        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        ' These locals are reused for every element; each New RelTabCella is added to the current
        ' row, so the order of the calls sets the column order.
        Dim tabs As RelETabella = Nothing
        Dim tabr As RelTabRiga = Nothing
        Dim tabc As RelTabCella = Nothing

        ' The table is attached to rel as soon as it is built, and this first row becomes the
        ' header; rows added later by rel_dati_norma_materiali_acc_tab1_riga follow it with five
        ' cells in the same order: Tipo, fyk, gamma m0, fyd, E.
        tabs = New RelETabella(rel)
        tabr = New RelTabRiga(tabs)
        tabc = New RelTabCella(tabr)
        ' For every header cell, StileCrea is called before Stile.SfoColore is set, which gives
        ' the header row its light grey background; this pattern repeats for every header cell in
        ' the file.
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Tipo")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("f")
        ' The symbol is built from separate inserts: the base letter, then the subscript text with
        ' the True flag, then the range label, then the unit symbol.
        tabc.Inserisci("yk", True)
        tabc.Inserisci("(0÷40)")
        tabc.Inserisci(UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        ' The letter for this column is inserted with a special character type from RelStileTes,
        ' followed by the m0 suffix; no unit is added because the row shows this value as a plain
        ' formatted number.
        tabc.Inserisci("g", RelStileTes.RelCarTipo.SottoScriptMCor)
        tabc.Inserisci("m0", True)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("f")
        tabc.Inserisci("yd", True)
        tabc.Inserisci("(0÷40)")
        tabc.Inserisci(UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        ' The elastic modulus column uses the same MPa stress category as the strength columns, so
        ' all three numeric columns share one unit convention.
        tabc.Inserisci("E")
        tabc.Inserisci(UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)

        ' Only steel grades flagged as used get a row, scanning indices 0 to no2_n08_acc_nro - 1;
        ' if the count is zero or no grade is used, the table keeps only its header row.
        For pmat As Integer = 0 To db.no2_n08_acc_nro - 1
            If db.tp3_ntc08_acc_utilizzato_(pmat, True) Then
                rel_dati_norma_materiali_acc_tab1_riga(db, umcon, rel, tabs, pmat)
            End If
        Next pmat
    End Sub
    ''' <summary>
    ''' Appends one row for steel grade pmat to tab, with its cells in the same order as the header
    ''' built by the caller; rel is passed but not used here.
    ''' </summary>
    Private Sub rel_dati_norma_materiali_acc_tab1_riga(
                ByVal db As DBPalificate,
                ByVal umcon As UMisConvenzioni,
                ByVal rel As RelRelazione,
                ByVal tab As RelETabella,
                ByVal pmat As Integer)

        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tabr As RelTabRiga
        Dim tabc As RelTabCella

        tabr = New RelTabRiga(tab)
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.no3_ntc08_nome_acc_(pmat, True, True))

        tabc = New RelTabCella(tabr)
        ' The characteristic strength is taken for the SpessoreProfiloAcc.Minore profile thickness
        ' class.
        tabc.Inserisci(db.no3_ntc08_acc_fyk_(pmat, NorNTC14gen08.SpessoreProfiloAcc.Minore), UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
        tabc = New RelTabCella(tabr)
        ' The partial factor is shown as plain text with two decimals under the current culture,
        ' for example 1.05 becomes "1.05", or "1,05" under an Italian culture.
        tabc.Inserisci(String.Format("{0:N2}", db.no3_ntc08_acc_gm0_(pmat)))
        tabc = New RelTabCella(tabr)
        ' The design strength is read with a fixed second argument of 0 for every grade.
        tabc.Inserisci(db.no3_ntc08_acc_fyd_versez_(pmat, 0), UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.no3_ntc08_acc_E_(pmat), UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
    End Sub
    ''' <summary>
    ''' Writes the load-case section: a red warning if no case exists, otherwise a sentence naming
    ''' the approach, a count sentence and a table with one row per case.
    ''' </summary>
    Private Sub rel_dati_norma_casi(
                 ByVal db As DBPalificate,
                 ByVal umcon As UMisConvenzioni,
                 ByVal rel As RelRelazione)

        Dim par As RelEParagrafo = Nothing

        ' With zero or negative cases, only the red warning is written and the method returns, so
        ' neither the approach sentence nor the table appears.
        If db.cc2_nro <= 0 Then
            par = New RelEParagrafo(rel)
            par.Inserisci("ATTENZIONE: NON E' DEFINITO ALCUN CASO DI CARICO!", New RelStileTes(Drawing.Color.Red))
            Exit Sub
        End If

        par = New RelEParagrafo(rel)
        par.Inserisci("Tutte le verifiche sono eseguite secondo l'Approccio ")
        ' Only the two listed approach values complete the sentence with "1." or "2."; any other
        ' value adds nothing after "Approccio ".
        Select Case db.no2_n08_appr
            Case Module1.ApproccioNTC08.Approccio1
                par.Inserisci("1.")
            Case Module1.ApproccioNTC08.Approccio2
                par.Inserisci("2.")
        End Select
        par = New RelEParagrafo(rel)
        ' The sentence is singular for exactly one case; for example, cc2_nro = 3 gives "Si svolge
        ' l'analisi per i seguenti 3 casi di carico."
        If db.cc2_nro = 1 Then
            par.Inserisci("Si svolge l'analisi per il seguente caso di carico.")
        Else
            par.Inserisci(String.Format("Si svolge l'analisi per i seguenti {0} casi di carico.", db.cc2_nro))
        End If


        ' Six header columns; the RelStileTes(False, True) used for the header texts is also used
        ' for the case code in each row.
        Dim tab As New RelETabella(rel)
        Dim tabr As RelTabRiga

        Dim tabc As RelTabCella
        tabr = New RelTabRiga(tab)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Caso", New RelStileTes(False, True))
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Nome", New RelStileTes(False, True))
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Tipo", New RelStileTes(False, True))
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Sisma", New RelStileTes(False, True))
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("n° sestetti", New RelStileTes(False, True))
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Descr.", New RelStileTes(False, True))

        ' Every load case gets a row, in index order from 0 to cc2_nro - 1; unlike the steel and
        ' pile tables, no case is filtered out.
        For ic As Integer = 0 To db.cc2_nro - 1
            tabr = New RelTabRiga(tab)
            tabc = New RelTabCella(tabr)
            tabc.Inserisci(db.cc3_sigla_caso_(ic), New RelStileTes(False, True))
            tabc = New RelTabCella(tabr)
            tabc.Inserisci(db.cc2_nome(ic))
            tabc = New RelTabCella(tabr)
            ' The case's numeric type code cc2_tipo(ic) is passed to cc3_testo_ristretto_tipo_ to
            ' get the short text shown in the table.
            tabc.Inserisci(db.cc3_testo_ristretto_tipo_(db.cc2_tipo(ic)))
            tabc = New RelTabCella(tabr)
            ' The seismic flag is shown as Si or No.
            If db.cc2_sism(ic) Then
                tabc.Inserisci("Si")
            Else
                tabc.Inserisci("No")
            End If
            tabc = New RelTabCella(tabr)
            ' The count of sestetti is written as a plain integer with no unit or grouping format.
            tabc.Inserisci(String.Format("{0}", db.cc2_nses(ic)))
            tabc = New RelTabCella(tabr)
            tabc.Inserisci(db.cc2_desc(ic))
        Next ic
    End Sub
    ''' <summary>
    ''' Entry point for the pile-type section; it writes the red warning only when no pile category
    ''' has any used type, otherwise it delegates to the four category routines.
    ''' </summary>
    Private Sub rel_dati_pali(
                 ByVal db As DBPalificate,
                 ByVal umcon As UMisConvenzioni,
                 ByVal rel As RelRelazione)

        Dim par As RelEParagrafo = Nothing

        ' The nested checks reach the warning only when all four categories report zero or fewer
        ' used types; a positive count in any one of them skips the warning.
        If db.pm3_numero_tipopalo_utilizzati_(Module1.TipoPalo.PaloCircolareCA) <= 0 Then
            If db.pm3_numero_tipopalo_utilizzati_(Module1.TipoPalo.Micropalo) <= 0 Then
                If db.pm3_numero_tipopalo_utilizzati_(Module1.TipoPalo.PaloViteAcciaio) <= 0 Then
                    If db.pm3_numero_tipopalo_utilizzati_(Module1.TipoPalo.PaloGenerico) <= 0 Then
                        par = New RelEParagrafo(rel)
                        par.Inserisci("ATTENZIONE: NON E' DEFINITO ALCUN PALO!", New RelStileTes(Drawing.Color.Red))
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Categories are written in this fixed order; rel_dati_pali_tc, _tm and _tv each return at
        ' once when their own count is zero, so only the categories in use produce text.
        rel_dati_pali_tc(db, umcon, rel)
        rel_dati_pali_tm(db, umcon, rel)
        rel_dati_pali_tv(db, umcon, rel)
        rel_dati_pali_tg(db, umcon, rel)
    End Sub
    ''' <summary>
    ''' Writes the circular reinforced-concrete pile part: a count sentence, then a table when
    ''' rel_par_b8_ is true and one drawing per used type when rel_par_b5_ is true.
    ''' </summary>
    Private Sub rel_dati_pali_tc(
                 ByVal db As DBPalificate,
                 ByVal umcon As UMisConvenzioni,
                 ByVal rel As RelRelazione)

        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim par As RelEParagrafo
        Dim tab As RelETabella
        Dim tabr As RelTabRiga
        Dim tabc As RelTabCella
        Dim nfil As String
        Dim imm As RelEImmagine

        Dim nPalTC As Integer = db.pm3_numero_tipopalo_utilizzati_(Module1.TipoPalo.PaloCircolareCA)
        If nPalTC <= 0 Then Exit Sub

        par = New RelEParagrafo(rel)
        ' Plural wording with the number for two or more types, fixed singular wording for exactly
        ' one; for example, nPalTC = 2 gives "sono utilizzate 2 tipologie distinte".
        If nPalTC > 1 Then
            par.Inserisci(String.Format("Nel progetto sono utilizzate {0} tipologie distinte di palo circolare in C.A.", nPalTC))
        Else
            par.Inserisci("Nel progetto è utilizzata una sola tipologia di palo circolare in C.A.")
        End If

        ' An empty paragraph is written before the table, then the header row is built before any
        ' data row so that it stays first.
        If rel_par_b8_() Then
            par = New RelEParagrafo(rel)
            tab = New RelETabella(rel)
            tabr = New RelTabRiga(tab)
            rel_dati_pali_tc_titolo(db, umcon, rel, tabr)

            ' All tc2_nro types are scanned, but only those marked as used by
            ' pm3_tipopalo_utilizzato_ get a row, so the row count matches nPalTC only if both
            ' functions agree on usage.
            For iPal As Integer = 0 To db.tc2_nro - 1
                If Not db.pm3_tipopalo_utilizzato_(Module1.TipoPalo.PaloCircolareCA, iPal) Then Continue For
                tabr = New RelTabRiga(tab)
                rel_dati_pali_tc_riga(db, umcon, rel, tabr, iPal)
            Next iPal
        End If

        ' The drawings loop applies the same usage filter as the table, so both list the same
        ' types in the same index order.
        If rel_par_b5_() Then
            For iPal As Integer = 0 To db.tc2_nro - 1
                If Not db.pm3_tipopalo_utilizzato_(Module1.TipoPalo.PaloCircolareCA, iPal) Then Continue For

                par = New RelEParagrafo(rel)
                ' GetTempFileName creates an empty uniquely named file and returns its path;
                ' file_prop_tipopalo writes the drawing of this pile type into it, and
                ' RelEImmagine then reads it as a metafile.
                nfil = IO.Path.GetTempFileName()
                file_prop_tipopalo(nfil, db, Module1.TipoPalo.PaloCircolareCA, iPal, rel_par_b6_(), rel_par_b7_(), rel_par_i4_(), Color.White)
                ' The image is sized with the FisicaMmMax mode, using the two rel_par_d* values
                ' converted to Single as its limits.
                imm = New RelEImmagine(nfil, OmniaIS.RelImmagine.RelImgFormato.Metafile, OmniaIS.RelStileImm.RelDimImmagine.FisicaMmMax, Convert.ToSingle(rel_par_d0_()), Convert.ToSingle(rel_par_d1_()), rel)
                ' The caption is the full pile name, from the same call that fills the Nome column
                ' of the table.
                imm.DidInserisci(db.tp3_nome_palo_(Module1.TipoPalo.PaloCircolareCA, iPal, True, True))

                ' An empty paragraph after each image keeps consecutive drawings apart.
                par = New RelEParagrafo(rel)
            Next iPal
        End If

    End Sub
    ''' <summary>
    ''' Builds the nine header cells for circular piles: code, name, top and bottom diameter in mm,
    ''' length, weight, type, concrete and reinforcement; rel_dati_pali_tc_riga must follow this
    ''' order.
    ''' </summary>
    Private Sub rel_dati_pali_tc_titolo(
                 ByVal db As DBPalificate,
                 ByVal umcon As UMisConvenzioni,
                 ByVal rel As RelRelazione,
                 ByVal tabr As RelTabRiga)

        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tabc As RelTabCella

        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Palo")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Nome")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Ø sup.")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Ø inf.")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("L")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("W")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Peso, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Tipo")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Cls")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Acc.")

    End Sub
    ''' <summary>
    ''' Fills one circular-pile row with nine cells in the header's order; the diameters use the
    ''' millimetre length category and the length uses the general length category.
    ''' </summary>
    Private Sub rel_dati_pali_tc_riga(
                 ByVal db As DBPalificate,
                 ByVal umcon As UMisConvenzioni,
                 ByVal rel As RelRelazione,
                 ByVal tabr As RelTabRiga,
                 ByVal ipal As Integer)

        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tabc As RelTabCella

        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tp3_sigla_palo_(Module1.TipoPalo.PaloCircolareCA, ipal), New RelStileTes(False, True))

        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tp3_nome_palo_(Module1.TipoPalo.PaloCircolareCA, ipal, True, True))

        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tc2_db0(ipal), UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniNumero)
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tc2_db1(ipal), UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniNumero)

        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tc2_lun(ipal), UMisConvenzioni.Tipologia.Lunghezza, umcon, opz.OpzioniNumero)
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tc3_peso_(ipal), UMisConvenzioni.Tipologia.Peso, umcon, opz.OpzioniNumero)

        tabc = New RelTabCella(tabr)
        ' The construction type code maps 0 to driven, 1 to bored and 2 to continuous flight
        ' auger; any other code shows ERRORE in red, so a bad value stays visible in the report.
        Select Case db.tc2_tip(ipal)
            Case 0
                tabc.Inserisci("Infisso")
            Case 1
                tabc.Inserisci("Trivellato")
            Case 2
                tabc.Inserisci("A elica continua")
            Case Else
                tabc.Inserisci("ERRORE", New RelStileTes(Color.Red))
        End Select

        tabc = New RelTabCella(tabr)
        ' The concrete and reinforcement names come from separate lookups for the same pile index.
        tabc.Inserisci(db.no3_cls_tc_nome_(ipal, True, True))
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.no3_bar_tc_nome_(ipal, True, True))

    End Sub
    ''' <summary>
    ''' Writes the micropile part with the same structure as rel_dati_pali_tc: count sentence,
    ''' optional table under rel_par_b8_, optional drawings under rel_par_b5_, each filtered by
    ''' usage over indices 0 to tm2_nro - 1.
    ''' </summary>
    Private Sub rel_dati_pali_tm(
                 ByVal db As DBPalificate,
                 ByVal umcon As UMisConvenzioni,
                 ByVal rel As RelRelazione)

        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim par As RelEParagrafo
        Dim tab As RelETabella
        Dim tabr As RelTabRiga
        Dim tabc As RelTabCella
        Dim nfil As String
        Dim imm As RelEImmagine

        Dim nPalTM As Integer = db.pm3_numero_tipopalo_utilizzati_(Module1.TipoPalo.Micropalo)
        If nPalTM <= 0 Then Exit Sub

        par = New RelEParagrafo(rel)
        If nPalTM > 1 Then
            par.Inserisci(String.Format("Nel progetto sono utilizzate {0} tipologie distinte di micropalo.", nPalTM))
        Else
            par.Inserisci("Nel progetto è utilizzata una sola tipologia di micropalo.")
        End If

        If rel_par_b8_() Then
            par = New RelEParagrafo(rel)
            tab = New RelETabella(rel)
            tabr = New RelTabRiga(tab)
            rel_dati_pali_tm_titolo(db, umcon, rel, tabr)

            For iPal As Integer = 0 To db.tm2_nro - 1
                If Not db.pm3_tipopalo_utilizzato_(Module1.TipoPalo.Micropalo, iPal) Then Continue For
                tabr = New RelTabRiga(tab)
                rel_dati_pali_tm_riga(db, umcon, rel, tabr, iPal)
            Next iPal
        End If

        If rel_par_b5_() Then
            For iPal As Integer = 0 To db.tm2_nro - 1
                If Not db.pm3_tipopalo_utilizzato_(Module1.TipoPalo.Micropalo, iPal) Then Continue For

                par = New RelEParagrafo(rel)
                nfil = IO.Path.GetTempFileName()
                file_prop_tipopalo(nfil, db, Module1.TipoPalo.Micropalo, iPal, rel_par_b6_(), rel_par_b7_(), rel_par_i4_(), Color.White)
                imm = New RelEImmagine(nfil, OmniaIS.RelImmagine.RelImgFormato.Metafile, OmniaIS.RelStileImm.RelDimImmagine.FisicaMmMax, Convert.ToSingle(rel_par_d0_()), Convert.ToSingle(rel_par_d1_()), rel)
                imm.DidInserisci(db.tp3_nome_palo_(Module1.TipoPalo.Micropalo, iPal, True, True))

                par = New RelEParagrafo(rel)
            Next iPal
        End If
    End Sub

    ''' <summary>
    ''' Builds the nine micropile header cells: code, name, three diameters in mm, length, weight,
    ''' steel and concrete; here steel comes before concrete, unlike the circular-pile table.
    ''' </summary>
    Private Sub rel_dati_pali_tm_titolo(
         ByVal db As DBPalificate,
         ByVal umcon As UMisConvenzioni,
         ByVal rel As RelRelazione,
         ByVal tabr As RelTabRiga)

        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tabc As RelTabCella

        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Palo")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Nome")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Ø in.")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Ø es.")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Ø pe.")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("L")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("W")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Peso, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Acc.")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Cls")

    End Sub
    ''' <summary>
    ''' Fills one micropile row with nine cells in the header's order.
    ''' </summary>
    Private Sub rel_dati_pali_tm_riga(
         ByVal db As DBPalificate,
         ByVal umcon As UMisConvenzioni,
         ByVal rel As RelRelazione,
         ByVal tabr As RelTabRiga,
         ByVal ipal As Integer)

        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tabc As RelTabCella

        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tp3_sigla_palo_(Module1.TipoPalo.Micropalo, ipal), New RelStileTes(False, True))

        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tp3_nome_palo_(Module1.TipoPalo.Micropalo, ipal, True, True))

        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tm2_din(ipal), UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniNumero)
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tm2_des(ipal), UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniNumero)
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tm2_dpr(ipal), UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniNumero)

        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tm2_lun(ipal), UMisConvenzioni.Tipologia.Lunghezza, umcon, opz.OpzioniNumero)
        tabc = New RelTabCella(tabr)
        ' The weight is read from tm3_peso_ with False as its second argument.
        tabc.Inserisci(db.tm3_peso_(ipal, False), UMisConvenzioni.Tipologia.Peso, umcon, opz.OpzioniNumero)

        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.no3_acc_tm_nome_(ipal, True, True))
        tabc = New RelTabCella(tabr)
        ' The concrete name is shown only when tm2_prmi or tm2_prme is greater than zero; when
        ' both are zero or less, for example 0 and 0, the cell shows " - ".
        If db.tm2_prmi(ipal) > 0 OrElse db.tm2_prme(ipal) > 0 Then
            tabc.Inserisci(db.no3_cls_tm_nome_(ipal, True, True))
        Else
            tabc.Inserisci(" - ")
        End If

    End Sub
    ''' <summary>
    ''' Writes the screw-pile part with the same structure as the other categories, scanning indices
    ''' 0 to tv2_nro - 1 and skipping unused types.
    ''' </summary>
    Private Sub rel_dati_pali_tv(
                 ByVal db As DBPalificate,
                 ByVal umcon As UMisConvenzioni,
                 ByVal rel As RelRelazione)

        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim par As RelEParagrafo
        Dim tab As RelETabella
        Dim tabr As RelTabRiga
        Dim tabc As RelTabCella
        Dim nfil As String
        Dim imm As RelEImmagine

        Dim nPalTV As Integer = db.pm3_numero_tipopalo_utilizzati_(Module1.TipoPalo.PaloViteAcciaio)
        If nPalTV <= 0 Then Exit Sub

        par = New RelEParagrafo(rel)
        If nPalTV > 1 Then
            par.Inserisci(String.Format("Nel progetto sono utilizzate {0} tipologie distinte di palo a vite.", nPalTV))
        Else
            par.Inserisci("Nel progetto è utilizzata una sola tipologia di palo a vite.")
        End If

        If rel_par_b8_() Then
            par = New RelEParagrafo(rel)
            tab = New RelETabella(rel)
            tabr = New RelTabRiga(tab)
            rel_dati_pali_tv_titolo(db, umcon, rel, tabr)

            For iPal As Integer = 0 To db.tv2_nro - 1
                If Not db.pm3_tipopalo_utilizzato_(Module1.TipoPalo.PaloViteAcciaio, iPal) Then Continue For
                tabr = New RelTabRiga(tab)
                rel_dati_pali_tv_riga(db, umcon, rel, tabr, iPal)
            Next iPal
        End If

        If rel_par_b5_() Then
            For iPal As Integer = 0 To db.tv2_nro - 1
                If Not db.pm3_tipopalo_utilizzato_(Module1.TipoPalo.PaloViteAcciaio, iPal) Then Continue For

                par = New RelEParagrafo(rel)
                nfil = IO.Path.GetTempFileName()
                file_prop_tipopalo(nfil, db, Module1.TipoPalo.PaloViteAcciaio, iPal, rel_par_b6_(), rel_par_b7_(), rel_par_i4_(), Color.White)
                imm = New RelEImmagine(nfil, OmniaIS.RelImmagine.RelImgFormato.Metafile, OmniaIS.RelStileImm.RelDimImmagine.FisicaMmMax, Convert.ToSingle(rel_par_d0_()), Convert.ToSingle(rel_par_d1_()), rel)
                imm.DidInserisci(db.tp3_nome_palo_(Module1.TipoPalo.PaloViteAcciaio, iPal, True, True))

                par = New RelEParagrafo(rel)
            Next iPal
        End If

    End Sub
    ''' <summary>
    ''' Builds the eleven screw-pile header cells: code, name, three diameters, the p.s. value in
    ''' mm, length, weight, shaft steel, helix steel, concrete, and puntazza in mm as the last
    ''' column; rel_dati_pali_tv_riga must create its cells in this order.
    ''' </summary>
    Private Sub rel_dati_pali_tv_titolo(
         ByVal db As DBPalificate,
         ByVal umcon As UMisConvenzioni,
         ByVal rel As RelRelazione,
         ByVal tabr As RelTabRiga)

        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tabc As RelTabCella

        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Palo")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Nome")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Øi")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Ø")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Øe")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("p.s.")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("L")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("W")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Peso, umcon, opz.OpzioniSimbolo)
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Acc.fusto")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Acc.spira")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Cls")
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("puntazza")
        tabc.Inserisci(UMisConvenzioni.Tipologia.Lunghezzamm, umcon, opz.OpzioniSimbolo)


    End Sub
    '******************************************************************************************************************

End Module
