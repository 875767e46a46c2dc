' Builds the calculation sections of the report: the table of input actions, the grouping of piles
' into types, the bearing-capacity detail and summary, and the stress detail for the most loaded
' points. Each routine reads input data from DBPalificate and, except the action table, results
' from DBRisultati. Paragraphs, titles and tables are created against the shared RelRelazione,
' while calculation blocks are built separately and added with EleInserisci. Every routine that
' uses results first checks that ri holds at least one pile type, and otherwise writes a red error
' paragraph and stops. Quantities pass through umcon, so header unit symbols and cell numbers
' follow the same unit convention.
Partial Module Relazione


#Region "Dati Calcolo"

    '17.1 Dati generali del calcolo [come da definizione dati]

    Private Sub rel_dati_azioni(ByVal db As DBPalificate,
                                ByVal umcon As OmniaIS.UMisConvenzioni,
                                ByVal rel As OmniaIS.RelRelazione)
        ' Lists the actions given as input and picks the layout from db.cc2_orso. It takes no
        ' DBRisultati, so its output does not depend on calculation results. The default text
        ' options in c supply OpzioniSimbolo for header units and OpzioniNumero for cell values.
        Dim c As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito
        Dim ele_par As OmniaIS.RelEParagrafo
        Dim ele_tab As OmniaIS.RelETabella = Nothing
        Dim col As OmniaIS.RelTabCella
        Dim rig As OmniaIS.RelTabRiga = Nothing
        col = Nothing
        ele_par = Nothing
        ' The two handled origins print the same nine-column header (Punto, Caso, Ses., Nz, Vx,
        ' Vy, Mx, My, Tz), and only the row loops and data accessors differ. A new column
        ' therefore has to be added in both branches, in both the header and the rows.
        Select Case db.cc2_orso
            ' Per-point origin, where actions are stored for every point, case and set.
            Case Module1.OrigineSollecitazioni.PuntiMaglia
                ele_par = New OmniaIS.RelEParagrafo(rel)
                ele_par.Inserisci("Le azioni sono applicate direttamente in testa ai pali, " &
                                  "espresse rispetto al sistema di riferimento globale.")
                ele_tab = New OmniaIS.RelETabella(rel)
                rig = New OmniaIS.RelTabRiga(ele_tab)
                col = New OmniaIS.RelTabCella(rig)
                ' Each header cell calls StileCrea before writing Stile.SfoColore, which gives the
                ' header row its light gray background.
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("Punto")
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("Caso")
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("Ses.")
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("N")
                col.Inserisci("z", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                ' After the symbol and its subscript, the force unit symbol from umcon is
                ' appended, matching the unit the data cells below use with OpzioniNumero.
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniSimbolo)
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("V")
                col.Inserisci("x", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniSimbolo)
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("V")
                col.Inserisci("y", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniSimbolo)
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("M")
                col.Inserisci("x", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniSimbolo)
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("M")
                col.Inserisci("y", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniSimbolo)
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("T")
                col.Inserisci("z", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniSimbolo)
                ' Rows are grouped by point, then by case, then by set, and each point and each
                ' case opens its own full-width label row. Example: 2 points and 2 cases with 3
                ' and 1 sets give 1 + (1+3) + (1+1) = 7 rows per point, so 14 rows after the
                ' header.
                For ipm As Integer = 0 To db.pm2_nro - 1
                    rig = New OmniaIS.RelTabRiga(ele_tab)
                    col = New OmniaIS.RelTabCella(rig)
                    ' A span of 9 covers all header columns, so the label fills the whole row.
                    col.IntervalloColonne = 9
                    col.Inserisci("Punto maglia:" & db.pm3_nome_punto_(ipm, True, True),
                                  New OmniaIS.RelStileTes(False, True))
                    For icc As Integer = 0 To db.cc2_nro - 1
                        rig = New OmniaIS.RelTabRiga(ele_tab)
                        col = New OmniaIS.RelTabCella(rig)
                        col.IntervalloColonne = 9
                        col.Inserisci("    Caso: " & db.cc3_nome_caso_(icc, True, True),
                                      New OmniaIS.RelStileTes(False, True))
                        ' cc2_nses(icc) can differ from case to case; a case with zero sets still
                        ' prints its label row but no data rows.
                        For ises As Integer = 0 To db.cc2_nses(icc) - 1
                            rig = New OmniaIS.RelTabRiga(ele_tab)
                            col = New OmniaIS.RelTabCella(rig)
                            ' The point and case codes are repeated on every data row even though
                            ' the group rows already name them, so each row can be read on its
                            ' own.
                            col.Inserisci(db.pm3_sigla_punto_(ipm))
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_sigla_caso_(icc))
                            col = New OmniaIS.RelTabCella(rig)
                            ' Set numbers are shown 1-based, so index 0 prints as 1.
                            col.Inserisci(String.Format("{0}", ises + 1))
                            col = New OmniaIS.RelTabCella(rig)
                            ' All values are indexed (case, set, point). The Vx and Vy columns
                            ' take the Nx and Ny accessors below, and the Tz column takes Mz, each
                            ' with the unit type of its header.
                            col.Inserisci(db.cc3_soll_pm_Nz_(icc, ises, ipm),
                                          OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniNumero)
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_soll_pm_Nx_(icc, ises, ipm),
                                          OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniNumero)
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_soll_pm_Ny_(icc, ises, ipm),
                                          OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniNumero)
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_soll_pm_Mx_(icc, ises, ipm),
                                          OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniNumero)
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_soll_pm_My_(icc, ises, ipm),
                                          OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniNumero)
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_soll_pm_Mz_(icc, ises, ipm),
                                          OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniNumero)
                        Next
                    Next
                Next

            ' Here the actions are given for the foundation as a whole rather than per pile, so
            ' there are no point or case group rows; each step, case and set yields one flat row.
            Case Module1.OrigineSollecitazioni.EntitaOscura
                ele_par = New OmniaIS.RelEParagrafo(rel)
                ele_par.Inserisci("Le azioni sono applicate sulla fondazione, " &
                                  "espresse rispetto al sistema di riferimento globale.")
                ele_tab = New OmniaIS.RelETabella(rel)
                rig = New OmniaIS.RelTabRiga(ele_tab)
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("Punto")
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("Caso")
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("Ses.")
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("N")
                col.Inserisci("z", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniSimbolo)
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("V")
                col.Inserisci("x", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniSimbolo)
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("V")
                col.Inserisci("y", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniSimbolo)
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("M")
                col.Inserisci("x", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniSimbolo)
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("M")
                col.Inserisci("y", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniSimbolo)
                col = New OmniaIS.RelTabCella(rig)
                col.StileCrea()
                col.Stile.SfoColore = Color.LightGray
                col.Inserisci("T")
                col.Inserisci("z", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniSimbolo)
                ' The row count is eo2_npas times the sum of sets over all cases. With 3 steps and
                ' cases of 3 and 1 sets, that is 3 × 4 = 12 data rows.
                For ipas As Integer = 0 To db.eo2_npas - 1
                    For icc As Integer = 0 To db.cc2_nro - 1
                        For ises As Integer = 0 To db.cc2_nses(icc) - 1
                            rig = New OmniaIS.RelTabRiga(ele_tab)
                            col = New OmniaIS.RelTabCella(rig)
                            ' The "Punto" column holds the 1-based step number ipas + 1, not a
                            ' point code.
                            col.Inserisci(String.Format("{0}", ipas + 1))
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_sigla_caso_(icc))
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(String.Format("{0}", ises + 1))
                            col = New OmniaIS.RelTabCella(rig)
                            ' Values are indexed (case, set, step), with the same
                            ' column-to-accessor order as the per-point branch.
                            col.Inserisci(db.cc3_soll_eo_Nz_(icc, ises, ipas),
                                          OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniNumero)
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_soll_eo_Nx_(icc, ises, ipas),
                                          OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniNumero)
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_soll_eo_Ny_(icc, ises, ipas),
                                          OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniNumero)
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_soll_eo_Mx_(icc, ises, ipas),
                                          OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniNumero)
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_soll_eo_My_(icc, ises, ipas),
                                          OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniNumero)
                            col = New OmniaIS.RelTabCella(rig)
                            col.Inserisci(db.cc3_soll_eo_Mz_(icc, ises, ipas),
                                          OmniaIS.UMisConvenzioni.Tipologia.M, umcon, c.OpzioniNumero)
                        Next
                    Next
                Next

            ' Any other origin value writes a red error paragraph and no table.
            Case Else
                ele_par = New OmniaIS.RelEParagrafo(rel)
                ele_par.Inserisci("ERRORE: AZIONI NON DEFINITE", New OmniaIS.RelStileTes(Color.Red))
        End Select
    End Sub

    ''' <summary>
    ''' Describes how the calculation grouped piles into types. The output depends only on
    ''' ri.tp2_nro and db.pm2_nro: zero types is an error, one type gives at most a sentence, and
    ''' two or more give a table mapping each type to its points.
    ''' </summary>
    Private Sub rel_calc_tipologie(ByVal db As DBPalificate,
                                   ByVal ri As DBRisultati,
                                   ByVal umcon As OmniaIS.UMisConvenzioni,
                                   ByVal rel As OmniaIS.RelRelazione)
        Dim c As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito
        Dim ele_par As OmniaIS.RelEParagrafo
        Dim ele_tab As OmniaIS.RelETabella = Nothing
        Dim col As OmniaIS.RelTabCella
        Dim rig As OmniaIS.RelTabRiga = Nothing
        col = Nothing
        ele_par = Nothing

        ' Zero types means no results are stored, so the red error is written and nothing else
        ' follows.
        If ri.tp2_nro = 0 Then
            ele_par = New OmniaIS.RelEParagrafo(rel)
            ele_par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
            Exit Sub
        End If

        ' With one type, the sentence is only written when there is more than one point; a single
        ' pile leaves this section empty.
        If ri.tp2_nro = 1 Then
            If db.pm2_nro > 1 Then
                ele_par = New OmniaIS.RelEParagrafo(rel)
                ele_par.Inserisci("Tutti i pali rientrano della stessa tipologia.")
            Else
                'se ho un solo palo non stampo nulla
            End If
        Else
            ele_par = New OmniaIS.RelEParagrafo(rel)
            ele_par.Inserisci("Nel progetto si distinguono ")
            ele_par.Inserisci(String.Format("{0}", ri.tp2_nro))
            ele_par.Inserisci(" tipologie di pali.")

            ' A two-column table: the type code in bold, then the codes of all points assigned to
            ' that type.
            ele_tab = New OmniaIS.RelETabella(rel)
            rig = New OmniaIS.RelTabRiga(ele_tab)
            col = New OmniaIS.RelTabCella(rig)
            col.StileCrea()
            col.Stile.SfoColore = Color.LightGray
            col.Inserisci("Tipologia")
            col = New OmniaIS.RelTabCella(rig)
            col.StileCrea()
            col.Stile.SfoColore = Color.LightGray
            col.Inserisci("Punti maglia associati")

            For ii As Integer = 0 To ri.tp2_nro - 1
                rig = New OmniaIS.RelTabRiga(ele_tab)
                col = New OmniaIS.RelTabCella(rig)
                col.Inserisci(ri.tp3_sigla_tipologia_(ii), New OmniaIS.RelStileTes(False, True))
                col = New OmniaIS.RelTabCella(rig)
                ' tp3_lista_pm_ returns the point indices of type ii, which are then resolved to
                ' codes through db.
                Dim ipm() As Integer = ri.tp3_lista_pm_(db, ii)
                For jj As Integer = 0 To ipm.Length - 1
                    ' Codes are joined with "|" and no spaces, so points with codes A, B, C print
                    ' as "A|B|C". An empty list leaves the cell empty.
                    If jj > 0 Then
                        col.Inserisci("|")
                    End If
                    col.Inserisci(db.pm3_sigla_punto_(ipm(jj)))
                Next
            Next
        End If


    End Sub

    ''' <summary>
    ''' Writes the bearing-capacity section, one block per pile type. For each type it gives the
    ''' full calculation for the worst situation, either once over all cases or once per applicable
    ''' case depending on rel_par_b24_(), then a summary table of capacities for every case. livtit
    ''' is the heading level for type titles, and deeper content uses liv.
    ''' </summary>
    Private Sub rel_calc_portate(ByVal db As DBPalificate,
                                 ByVal ri As DBRisultati,
                                 ByVal umcon As OmniaIS.UMisConvenzioni,
                                 ByVal rel As OmniaIS.RelRelazione,
                                 ByVal livtit As Integer)
        Dim c As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito
        Dim ele_par As OmniaIS.RelEParagrafo
        Dim ele_tab As OmniaIS.RelETabella = Nothing
        Dim col As OmniaIS.RelTabCella
        Dim rig As OmniaIS.RelTabRiga = Nothing
        col = Nothing
        ele_par = Nothing

        ' The same zero-type guard as the other result sections: an error paragraph and an early
        ' exit.
        If ri.tp2_nro = 0 Then
            ele_par = New OmniaIS.RelEParagrafo(rel)
            ele_par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
            Exit Sub
        End If

        ' The intro mirrors rel_calc_tipologie: nothing for a single pile of a single type, a
        ' sentence for one type over many points, and a count of types otherwise.
        If ri.tp2_nro = 1 Then
            If db.pm2_nro > 1 Then
                ele_par = New OmniaIS.RelEParagrafo(rel)
                ele_par.Inserisci("Il seguente calcolo di capacità portante vale per tutti i pali.")
            Else
                'se ho un solo palo non stampo nulla
            End If
        Else
            ele_par = New OmniaIS.RelEParagrafo(rel)
            ele_par.Inserisci("Segue il calcolo per ciascuna delle ")
            ele_par.Inserisci(String.Format("{0}", ri.tp2_nro))
            ele_par.Inserisci(" tipologie di pali.")
        End If

        For ii As Integer = 0 To ri.tp2_nro - 1
            Dim ele_tit As OmniaIS.RelETitolo
            Dim liv As Integer = 0
            ' A type title is written only when there are several types, and everything below it
            ' then moves one level down (liv = livtit + 1). With a single type, liv stays at
            ' livtit.
            If ri.tp2_nro > 1 Then
                ' The type description comes from the type of the point tp2_ipm(ii) recorded for
                ' this type, looked up through db.pm2_tpa.
                Dim val_tit As String = String.Format("Tipologia: {0} ({1})",
                                                      ri.tp3_sigla_tipologia_(ii),
                                                      db.tp3_testo_esteso_tipo_(db.pm2_tpa(ri.tp2_ipm(ii))))
                ele_tit = New OmniaIS.RelETitolo(val_tit, livtit, rel)
                liv = livtit + 1
            Else
                liv = livtit
            End If

            ' The worst-case search only considers the points of the current type.
            Dim ipm() As Integer = ri.tp3_lista_pm_(db, ii)

            ' When rel_par_b24_() is true, one worst situation is searched across all points,
            ' cases and sets of this type. Otherwise the search is repeated for each case that
            ' suits the capacity check.
            If Relazione.rel_par_b24_() Then
                ' The indices start at -1. If any is still negative after the search, it is
                ' treated as no result and an error is printed instead of the calculation.
                Dim ipm_min As Integer = -1
                Dim icc_min As Integer = -1
                Dim ises_min As Integer = -1

                'cerco il coeff. minimo
                ri.pm3_ver_fs_min(db, ipm, Module1.TipoVerificaPalo.GeoCapacitaPortante, ipm_min, icc_min, ises_min)

                ele_par = New OmniaIS.RelEParagrafo(rel)
                ele_par.Inserisci("Si riporta integralmente il calcolo di capacità portante per la situazione peggiore (coef. di sicurezza minore): ")
                If ipm_min < 0 OrElse icc_min < 0 OrElse ises_min < 0 Then
                    ele_par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                Else
                    ele_par.Inserisci(String.Format("Punto maglia {0}, ", db.pm3_sigla_punto_(ipm_min)))
                    ele_par.Inserisci(String.Format("Caso {0} ({1}).",
                                                    db.cc3_sigla_caso_(icc_min),
                                                    db.cc3_testo_esteso_tipo_(db.cc2_tipo(icc_min))))

                    ' No case title comes before this block, so it gets level liv - 1, while the
                    ' per-case branch below uses liv under its own case title. The block is not
                    ' created with rel and only reaches the report through EleInserisci after a
                    ' successful calculation.
                    Dim ele_ei As OmniaIS.RelEInsElementi = New OmniaIS.RelEInsElementi(OmniaIS.RelEInsElementi.OpzioneLivTitoli.Automatico, liv - 1)
                    ' calc_portata_ recomputes the capacity for the chosen point and case and
                    ' writes its detail into ele_ei. A False result discards the block and prints
                    ' the error instead, and errors go to OmniaIS.Err.PattumieraErroriEsteso.
                    If Not Calcoli.calc_portata_(db, ipm_min, icc_min, ele_ei, umcon, OmniaIS.Err.PattumieraErroriEsteso) Then
                        ele_par = New OmniaIS.RelEParagrafo(rel)
                        ele_par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                    Else
                        rel.EleInserisci(ele_ei)
                    End If
                End If
            Else
                ele_par = New OmniaIS.RelEParagrafo(rel)
                ele_par.Inserisci("Si riporta integralmente il calcolo di capacità portante per ciascun caso di carico, " &
                                  "con riferimento al palo cui corrisponde la situazione peggiore (coef. di sicurezza minore).")

                ' The loop covers all cases in db; the type only restricts the points searched.
                For icc As Integer = 0 To db.cc2_nro - 1
                    ' Cases not suited to the capacity check are skipped entirely, without a
                    ' title.
                    If Not db.cc3_ver_adatto_(icc, Module1.TipoVerificaPalo.GeoCapacitaPortante) Then Continue For
                    Dim val_tit As String = String.Format("Caso {0} ({1})",
                                                          db.cc3_sigla_caso_(icc),
                                                          db.cc3_testo_esteso_tipo_(db.cc2_tipo(icc)))

                    ' In the per-case search the case is fixed, so only the point and the set are
                    ' searched over the type's points.
                    Dim ipm_min As Integer = -1
                    Dim ises_min As Integer = -1

                    'cerco il coeff. minimo
                    ri.pm3_ver_fs_min(db, ipm, icc, Module1.TipoVerificaPalo.GeoCapacitaPortante, ipm_min, ises_min)
                    ' The case title is still written when no minimum is found, ending with a
                    ' period, so every applicable case appears with either its calculation or an
                    ' error.
                    If ipm_min < 0 OrElse ises_min < 0 Then
                        val_tit &= "."
                        ele_tit = New OmniaIS.RelETitolo(val_tit, liv, rel)
                        ele_par = New OmniaIS.RelEParagrafo(rel)
                        ele_par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                    Else
                        ' With case code C1 and worst point P3, the title reads "Caso C1 (case
                        ' type text), Punto maglia P3."
                        val_tit &= String.Format(", Punto maglia {0}.", db.pm3_sigla_punto_(ipm_min))
                        ele_tit = New OmniaIS.RelETitolo(val_tit, liv, rel)

                        ' The block sits at level liv, directly after the case title written at
                        ' the same level.
                        Dim ele_ei As OmniaIS.RelEInsElementi = New OmniaIS.RelEInsElementi(OmniaIS.RelEInsElementi.OpzioneLivTitoli.Automatico, liv)
                        If Not Calcoli.calc_portata_(db, ipm_min, icc, ele_ei, umcon, OmniaIS.Err.PattumieraErroriEsteso) Then
                            ele_par = New OmniaIS.RelEParagrafo(rel)
                            ele_par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                        Else
                            rel.EleInserisci(ele_ei)
                        End If
                    End If
                Next
            End If

            ' The summary is written for every type whichever branch ran above. Its loop covers
            ' all cases, including those skipped by cc3_ver_adatto_.
            ele_par = New OmniaIS.RelEParagrafo(rel)
            ele_par.Inserisci("Si riassume in seguito il valore di capacità portante per tutti i casi.")

            ' Six columns: the case code, then lateral capacity in tension and in compression,
            ' base capacity in compression, and total capacity in tension and in compression, all
            ' in the force unit of umcon.
            ele_tab = New OmniaIS.RelETabella(rel)
            rig = New OmniaIS.RelTabRiga(ele_tab)
            col = New OmniaIS.RelTabCella(rig)
            col.StileCrea()
            col.Stile.SfoColore = Color.LightGray
            col.Inserisci("Caso")
            col = New OmniaIS.RelTabCella(rig)
            col.StileCrea()
            col.Stile.SfoColore = Color.LightGray
            col.Inserisci("Qst")
            col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniSimbolo)
            col = New OmniaIS.RelTabCella(rig)
            col.StileCrea()
            col.Stile.SfoColore = Color.LightGray
            col.Inserisci("Qsc")
            col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniSimbolo)
            col = New OmniaIS.RelTabCella(rig)
            col.StileCrea()
            col.Stile.SfoColore = Color.LightGray
            col.Inserisci("Qbc")
            col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniSimbolo)
            col = New OmniaIS.RelTabCella(rig)
            col.StileCrea()
            col.Stile.SfoColore = Color.LightGray
            col.Inserisci("Qtt")
            col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniSimbolo)
            col = New OmniaIS.RelTabCella(rig)
            col.StileCrea()
            col.Stile.SfoColore = Color.LightGray
            col.Inserisci("Qtc")
            col.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniSimbolo)

            For icc As Integer = 0 To db.cc2_nro - 1
                rig = New OmniaIS.RelTabRiga(ele_tab)
                col = New OmniaIS.RelTabCella(rig)
                col.Inserisci(db.cc3_sigla_caso_(icc), New OmniaIS.RelStileTes(False, True))
                col = New OmniaIS.RelTabCella(rig)
                ' Capacities are read per (case, type) from ri, so the table shows stored results
                ' and does not recompute them.
                col.Inserisci(ri.tp3_por_Qst_(icc, ii), OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniNumero)
                col = New OmniaIS.RelTabCella(rig)
                col.Inserisci(ri.tp3_por_Qsc_(icc, ii), OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniNumero)
                col = New OmniaIS.RelTabCella(rig)
                col.Inserisci(ri.tp3_por_Qbc_(icc, ii), OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniNumero)
                col = New OmniaIS.RelTabCella(rig)
                ' The two totals are printed in bold so they stand out from their components.
                col.Inserisci(ri.tp3_por_Qtt_(icc, ii),
                              OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniNumero, New OmniaIS.RelStileTes(False, True))
                col = New OmniaIS.RelTabCella(rig)
                col.Inserisci(ri.tp3_por_Qtc_(icc, ii),
                              OmniaIS.UMisConvenzioni.Tipologia.F, umcon, c.OpzioniNumero, New OmniaIS.RelStileTes(False, True))
            Next
            ' A closing legend row; a span of 6 joins all columns of the table, and it is set
            ' after the text is inserted.
            rig = New OmniaIS.RelTabRiga(ele_tab)
            col = New OmniaIS.RelTabCella(rig)
            col.Inserisci("Qst = Portata Laterale in Trazione | Qsc = Portata Laterale in Compressione | Qbc = Portata di Base in Compressione | ")
            col.Inserisci("Qtt = Portata TOTALE in Trazione | Qtc = Portata TOTALE in Compressione")
            col.IntervalloColonne = 6
        Next
    End Sub

    ''' <summary>
    ''' Writes the stress detail for the most loaded points, per pile type and split into SLU and
    ''' SLE case groups. For each group, pm3_soll_minmax returns the extreme indices for the chosen
    ''' stress kinds, and rel_calc_soll_dati prints each one. livtit is the level of the type
    ''' titles, or of the group titles when there is only one type.
    ''' </summary>
    Private Sub rel_calc_soll(ByVal db As DBPalificate,
                              ByVal ri As DBRisultati,
                              ByVal umcon As OmniaIS.UMisConvenzioni,
                              ByVal rel As OmniaIS.RelRelazione,
                              ByVal livtit As Integer)
        Dim vtipsol() As Module1.TipoSollecitazionePalo
        Dim ele_par As OmniaIS.RelEParagrafo = Nothing

        ' Zero-type guard, as in the other result sections.
        If ri.tp2_nro = 0 Then
            ele_par = New OmniaIS.RelEParagrafo(rel)
            ele_par.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
            Exit Sub
        End If

        ' The introduction is written only when rel_par_b18_() or rel_par_b19_() is set; the
        ' detail below is produced either way.
        If rel_par_b18_() OrElse rel_par_b19_() Then
            ele_par = New OmniaIS.RelEParagrafo(rel)
            ele_par.Inserisci("Si riporta di seguito il dettaglio delle sollecitazioni calcolate, solo per i punti maglia con i pali più sollecitati")
            ' The end of the sentence depends on the type count: several types add the per-type
            ' clause, and one type just closes the sentence.
            If ri.tp2_nro > 1 Then
                ele_par.Inserisci(", separatamente per ciascuna tipologia di palo utilizzata.")
            Else
                ele_par.Inserisci(".")
            End If
            ele_par.Inserisci(" Le caratteristiche di sollecitazione sono espresse nel sistema di riferimento locale del palo.")
        End If

        ' These three stress kinds, NorZ, TagXYAss and MomXYAss, are used for every extreme search
        ' in this method.
        vtipsol = New Module1.TipoSollecitazionePalo() {Module1.TipoSollecitazionePalo.NorZ,
                                                        Module1.TipoSollecitazionePalo.TagXYAss,
                                                        Module1.TipoSollecitazionePalo.MomXYAss}

        ' The same search and output run once per type, using only that type's points.
        For ii As Integer = 0 To ri.tp2_nro - 1
            Dim ele_tit As OmniaIS.RelETitolo
            ' A type title appears only when there are several types, and the group titles then go
            ' one level deeper.
            If ri.tp2_nro > 1 Then
                ele_tit = New OmniaIS.RelETitolo("Tipologia: " & ri.tp3_sigla_tipologia_(ii),
                                                 livtit, rel)
            End If

            Dim ipm() As Integer = ri.tp3_lista_pm_(db, ii)
            Dim vtipcas() As Integer
            Dim ris_som() As IndiciMaxSoll

            '1) SLU
            vtipcas = db.cc3_lista_casi_(Module1.TipoCaso.SLU, Module1.TipoCaso.SLU_GEO, Module1.TipoCaso.SLU_EQU, Module1.TipoCaso.SLU_INC)

            ' Extremes are searched among the type's points and only in the cases whose type is in
            ' vtipcas. An empty array means no case of this group gave a result.
            ris_som = ri.pm3_soll_minmax(db, ipm, vtipcas, vtipsol)
            ' The group title is written only when there is something to list, so a project
            ' without SLU cases prints no empty "Casi a SLU" heading.
            If ris_som.Length > 0 Then
                If ri.tp2_nro > 1 Then
                    ele_tit = New OmniaIS.RelETitolo("Casi a SLU", livtit + 1, rel)
                Else
                    ele_tit = New OmniaIS.RelETitolo("Casi a SLU", livtit, rel)
                End If
                ' Each element of ris_som identifies one extreme, which rel_calc_soll_dati writes
                ' into the report.
                For jj As Integer = 0 To ris_som.Length - 1
                    Relazione.rel_calc_soll_dati(db, ri, umcon, rel, ris_som(jj))
                Next
            Else
                'non faccio nulla
            End If

            '2) SLE
            vtipcas = db.cc3_lista_casi_(Module1.TipoCaso.Rara, Module1.TipoCaso.Frequente, Module1.TipoCaso.Quasi_Permamente, Module1.TipoCaso.SLD)

            ' The SLE group is handled exactly like SLU: a search, a conditional title under the
            ' same level rule, then one detail per extreme.
            ris_som = ri.pm3_soll_minmax(db, ipm, vtipcas, vtipsol)
            If ris_som.Length > 0 Then
                If ri.tp2_nro > 1 Then
                    ele_tit = New OmniaIS.RelETitolo("Casi a SLE", livtit + 1, rel)
                Else
                    ele_tit = New OmniaIS.RelETitolo("Casi a SLE", livtit, rel)
                End If
                For jj As Integer = 0 To ris_som.Length - 1
                    Relazione.rel_calc_soll_dati(db, ri, umcon, rel, ris_som(jj))
                Next
            Else
                'non faccio nulla
            End If


        Next
    End Sub

#End Region

End Module
