' Writes two calculation sections of a pile report: the bearing-capacity section and the stress
' section. Each section first checks ri.tp2_nro. When it is zero, the section writes only a red
' error paragraph. Otherwise it loops over each typology z and uses ri.tp3_lista_pm_ to limit the
' work to that typology's points. A typology title is added only when there is more than one
' typology, and every heading below it then moves down one level. rel_calc_portate writes full
' calculations through calc_portata_ and ends with a summary table for each typology.
' rel_calc_soll selects the worst points for the SLU and SLE case groups and passes each selection
' to rel_calc_soll_dati.
Option Explicit On

Imports OmniaIS.UMisConvenzioni

Partial Module Relazione

    '
    ' SEZIONE RELAZIONE: CALCOLI
    '

    Private Sub rel_calc_portate(ByVal db As DBPalificate,
                                 ByVal ri As DBRisultati,
                                 ByVal umcon As OmniaIS.UMisConvenzioni,
                                 ByVal rel As OmniaIS.RelRelazione,
                                 ByVal livtit As Integer)

        ' One option set serves the whole table: OpzioniSimbolo formats the unit symbols in the
        ' header cells and OpzioniNumero formats the numeric cells, so the headers and the values
        ' follow the same convention.
        Dim opzsimb As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito      ' predefinite con pedice
        Dim ETab As OmniaIS.RelETabella = Nothing
        Dim ETRig As OmniaIS.RelTabRiga = Nothing
        Dim ETCel As OmniaIS.RelTabCella = Nothing
        Dim EPar As OmniaIS.RelEParagrafo = Nothing
        Dim ETit As OmniaIS.RelETitolo
        Dim EIns As OmniaIS.RelEInsElementi

        ' -----------------------------------------------------------------------------------
        '  parte in prosa
        ' -----------------------------------------------------------------------------------

        ' tipologie: controllo
        If ri.tp2_nro = 0 Then
            ' With no typologies only this error paragraph is written and the method returns, so
            ' neither the prose nor any table appears.
            EPar = New OmniaIS.RelEParagrafo(rel)
            EPar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
            Exit Sub
        End If

        ' tipologie: testo iniziale
        If ri.tp2_nro = 1 Then
            ' With a single typology the sentence is added only when db.pm2_nro is above 1;
            ' otherwise no introductory text is written at all.
            If db.pm2_nro > 1 Then
                EPar = New OmniaIS.RelEParagrafo(rel)
                EPar.Inserisci("Il seguente calcolo di capacità portante vale per tutti i pali.")
            End If
        Else
            ' For example, tp2_nro = 3 gives "Segue il calcolo per ciascuna delle 3 tipologie di
            ' pali."
            EPar = New OmniaIS.RelEParagrafo(rel)
            EPar.Inserisci("Segue il calcolo per ciascuna delle ")
            EPar.Inserisci(String.Format("{0}", ri.tp2_nro))
            EPar.Inserisci(" tipologie di pali.")
        End If

        ' -----------------------------------------------------------------------------------
        '  ciclo sulle tipologie
        ' -----------------------------------------------------------------------------------

        For z = 0 To ri.tp2_nro - 1

            ' n and m are declared inside the loop and receive the worst point and case indices in
            ' the per-case branch.
            Dim n, m As Integer
            Dim s As String
            Dim ncapp As Integer

            ' ncapp is the heading level for everything nested under this typology. Example:
            ' livtit = 2 with three typologies puts the typology titles at level 2 and ncapp at 3;
            ' with one typology there is no typology title and ncapp stays 2.
            ncapp = 0

            If ri.tp2_nro > 1 Then
                ' più tipologie
                s = String.Format("Tipologia: {0} ({1})", ri.tp3_sigla_tipologia_(z), db.tp3_testo_esteso_tipo_(db.pm2_tpa(ri.tp2_ipm(z))))
                ' The extended description is reached through the point index ri.tp2_ipm(z) and
                ' that point's db.pm2_tpa entry.
                ETit = New OmniaIS.RelETitolo(s, livtit, rel)
                ncapp = CInt(livtit + 1)
            Else
                ' una sola tipologia
                ncapp = CInt(livtit)
            End If

            ' lpm holds the points of typology z; both the worst-case search and the per-case
            ' search look only inside this list.
            Dim lpm() As Integer = ri.tp3_lista_pm_(db, z)
            Dim ipm, icc, lpm1 As Integer

            ' rel_par_b24_ selects between one full calculation for the single worst point and
            ' case pair, and one calculation for each suitable load case.
            If rel_par_b24_() Then
                '
                ' 1) calcolo critico
                ' ---------------------------------------------------------

                ' individuazione del palo e della combinazione peggiori
                ipm = -1
                ' All three outputs are preset to -1, and the check below treats any value still
                ' negative as no result.
                icc = -1
                lpm1 = -1
                ri.pm3_ver_fs_min(db, lpm, TipoVerificaPalo.GeoCapacitaPortante, ipm, icc, lpm1)

                ' introduzione del paragrafo
                EPar = New OmniaIS.RelEParagrafo(rel)
                EPar.Inserisci("Si riporta integralmente il calcolo di capacità portante per la situazione peggiore (coef. di sicurezza minore): ")
                ' On failure the error text is appended to the same introductory paragraph, so the
                ' sentence ends with the red message and no calculation follows.
                If ipm < 0 OrElse icc < 0 OrElse lpm1 < 0 Then
                    ' solo messaggio di errore nel paragrafo
                    EPar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                Else
                    ' messaggio e calcolo
                    EPar.Inserisci(String.Format("Punto maglia {0}, ", db.pm3_sigla_punto_(ipm)))
                    EPar.Inserisci(String.Format("Caso {0} ({1}).", db.cc3_sigla_caso_(icc), db.cc3_testo_esteso_tipo_(db.cc2_tipo(icc))))

                    ' calcolo
                    EIns = New OmniaIS.RelEInsElementi(1, ncapp - 1)
                    ' calc_portata_ fills EIns, and EIns is inserted into rel only when the call
                    ' succeeds; on failure a separate error paragraph takes its place. Here EIns
                    ' is created with ncapp - 1, whereas the per-case branch uses ncapp under its
                    ' own case title.
                    If Not (calc_portata_(db, ipm, icc, EIns, umcon, OmniaIS.Err.PattumieraErroriEsteso)) Then
                        EPar = New OmniaIS.RelEParagrafo(rel)
                        EPar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                    Else
                        rel.EleInserisci(EIns)
                    End If

                End If

            Else
                '
                ' 2) calcolo per ciascun caso di carico
                ' ---------------------------------------------------------

                EPar = New OmniaIS.RelEParagrafo(rel)
                ' In this branch a title is written for each suitable case, and the worst pile is
                ' searched separately for each case.
                EPar.Inserisci("Si riporta integralmente il calcolo di capacità portante per ciascun caso di carico, con riferimento al palo cui corrisponde la situazione peggiore (coef. di sicurezza minore).")

                ' ciclo sui casi
                For i = 0 To db.cc2_nro - 1

                    ' Cases not suited to the GeoCapacitaPortante check are skipped completely,
                    ' with no title and no calculation.
                    If Not db.cc3_ver_adatto_(i, TipoVerificaPalo.GeoCapacitaPortante) Then Continue For

                    ' testo titolo
                    s = String.Format("Caso {0} ({1})", db.cc3_sigla_caso_(i), db.cc3_testo_esteso_tipo_(db.cc2_tipo(i)))

                    ' individuazione del palo peggiore
                    n = -1
                    m = -1
                    ' This overload takes the case index i and searches lpm for the worst point in
                    ' that case only; n and m start at -1 so that a missing result can be
                    ' detected.
                    ri.pm3_ver_fs_min(db, lpm, i, TipoVerificaPalo.GeoCapacitaPortante, n, m)

                    ' inserimento calcolo
                    If n < 0 OrElse m < 0 Then
                        ' inserisco solo il testo del titolo e non faccio il calcolo, messaggio di errore

                        ' testo
                        s += "."
                        ' The title is still written, ending with a period, so the list of cases
                        ' stays complete, and the red error follows it.
                        ETit = New OmniaIS.RelETitolo(s, ncapp, rel)

                        ' errore
                        EPar = New OmniaIS.RelEParagrafo(rel)
                        EPar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))

                    Else
                        ' inserisco il testo del paragrafo, così e tutto il resto
                        s += String.Format(", Punto maglia {0}.", db.pm3_sigla_punto_(n))
                        ' The title ends up as "Caso <code> (<type text>), Punto maglia <point
                        ' code>." at level ncapp.
                        ETit = New OmniaIS.RelETitolo(s, ncapp, rel)

                        ' calcolo
                        EIns = New OmniaIS.RelEInsElementi(1, CInt(ncapp))
                        ' The insert logic is the same as in the worst-case branch: EIns reaches
                        ' rel only if calc_portata_ returns True.
                        If Not (calc_portata_(db, n, i, EIns, umcon, OmniaIS.Err.PattumieraErroriEsteso)) Then
                            EPar = New OmniaIS.RelEParagrafo(rel)
                            EPar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
                        Else
                            rel.EleInserisci(EIns)
                        End If

                    End If

                Next

            End If

            ' -----------------------------------------------------------
            ' inserimento tabella riassuntiva dei risultati
            ' -----------------------------------------------------------

            EPar = New OmniaIS.RelEParagrafo(rel)
            EPar.Inserisci("Si riassume in seguito il valore di capacità portante per tutti i casi.")

            ' One summary table is written per typology: a header row, then one row for each load
            ' case, then a legend row.
            ETab = New OmniaIS.RelETabella(rel)
            ETRig = New OmniaIS.RelTabRiga(ETab)

            ' Each header cell gets its own style with a light gray fill; the five quantity
            ' headers also carry the force unit symbol from umcon.
            ETCel = New OmniaIS.RelTabCella(ETRig)
            ETCel.StileCrea()
            ETCel.Stile.SfoColore = Color.LightGray
            ETCel.Inserisci("Caso")

            ETCel = New OmniaIS.RelTabCella(ETRig)
            ETCel.StileCrea()
            ETCel.Stile.SfoColore = Color.LightGray
            ETCel.Inserisci("Qst")
            ETCel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, opzsimb.OpzioniSimbolo)

            ETCel = New OmniaIS.RelTabCella(ETRig)
            ETCel.StileCrea()
            ETCel.Stile.SfoColore = Color.LightGray
            ETCel.Inserisci("Qsc")
            ETCel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, opzsimb.OpzioniSimbolo)

            ETCel = New OmniaIS.RelTabCella(ETRig)
            ETCel.StileCrea()
            ETCel.Stile.SfoColore = Color.LightGray
            ETCel.Inserisci("Qbc")
            ETCel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, opzsimb.OpzioniSimbolo)

            ETCel = New OmniaIS.RelTabCella(ETRig)
            ETCel.StileCrea()
            ETCel.Stile.SfoColore = Color.LightGray
            ETCel.Inserisci("Qtt")
            ETCel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, opzsimb.OpzioniSimbolo)

            ETCel = New OmniaIS.RelTabCella(ETRig)
            ETCel.StileCrea()
            ETCel.Stile.SfoColore = Color.LightGray
            ETCel.Inserisci("Qtc")
            ETCel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, opzsimb.OpzioniSimbolo)

            ' Unlike the calculation loop, this loop does not filter with cc3_ver_adatto_, so
            ' every case in db gets a row.
            For i = 0 To db.cc2_nro - 1
                '
                ' calcolo valori caso
                ETRig = New OmniaIS.RelTabRiga(ETab)

                ETCel = New OmniaIS.RelTabCella(ETRig)
                ' The case code is written with the same RelStileTes(False, True) style that is
                ' used for the two total columns.
                ETCel.Inserisci(db.cc3_sigla_caso_(i), New OmniaIS.RelStileTes(False, True))

                ETCel = New OmniaIS.RelTabCella(ETRig)
                ' Each value is read from ri by case i and typology z, then formatted as a force
                ' in the units of umcon.
                ETCel.Inserisci(ri.tp3_por_Qst_(i, z), Tipologia.Forza, umcon, opzsimb.OpzioniNumero)
                ETCel = New OmniaIS.RelTabCella(ETRig)
                ETCel.Inserisci(ri.tp3_por_Qsc_(i, z), Tipologia.Forza, umcon, opzsimb.OpzioniNumero)
                ETCel = New OmniaIS.RelTabCella(ETRig)
                ETCel.Inserisci(ri.tp3_por_Qbc_(i, z), Tipologia.Forza, umcon, opzsimb.OpzioniNumero)
                ETCel = New OmniaIS.RelTabCella(ETRig)
                ETCel.Inserisci(ri.tp3_por_Qtt_(i, z), Tipologia.Forza, umcon, opzsimb.OpzioniNumero, New OmniaIS.RelStileTes(False, True))
                ETCel = New OmniaIS.RelTabCella(ETRig)
                ETCel.Inserisci(ri.tp3_por_Qtc_(i, z), Tipologia.Forza, umcon, opzsimb.OpzioniNumero, New OmniaIS.RelStileTes(False, True))

            Next

            ' inserimento riga inferiore tabella
            ETRig = New OmniaIS.RelTabRiga(ETab)
            ' The legend is a single cell. IntervalloColonne = 6 matches the six columns of the
            ' header (Caso plus five quantities).
            ETCel = New OmniaIS.RelTabCella(ETRig)
            ETCel.Inserisci("Qst = Portata Laterale in Trazione | Qsc = Portata Laterale in Compressione | Qbc = Portata di Base in Compressione | ")
            ETCel.Inserisci("Qtt = Portata TOTALE in Trazione | Qtc = Portata TOTALE in Compressione")
            ETCel.IntervalloColonne = 6

        Next

    End Sub

    ' SEZIONE RELAZIONE: SOLLECITAZIONI
    ' -----------------------------------------------------------------------------------

    Private Sub rel_calc_soll(ByVal db As DBPalificate,
                              ByVal ri As DBRisultati,
                              ByVal umcon As OmniaIS.UMisConvenzioni,
                              ByVal rel As OmniaIS.RelRelazione,
                              ByVal livtit As Integer)

        ' The layout mirrors rel_calc_portate: the same guard on tp2_nro, then a loop over the
        ' typologies with an optional typology title.
        Dim EPar As OmniaIS.RelEParagrafo = Nothing
        Dim ETit As OmniaIS.RelETitolo

        ' controllo esistenza dati
        If ri.tp2_nro = 0 Then
            ' With no typologies only the error paragraph is written; the optional prose and all
            ' stress tables are skipped.
            EPar = New OmniaIS.RelEParagrafo(rel)
            EPar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New OmniaIS.RelStileTes(Color.Red))
            Exit Sub
        End If

        ' parte in prosa
        If rel_par_b18_() OrElse rel_par_b19_() Then
            ' The prose appears only when either flag is set, and its sentence ending changes with
            ' the number of typologies.
            EPar = New OmniaIS.RelEParagrafo(rel)
            EPar.Inserisci("Si riporta di seguito il dettaglio delle sollecitazioni calcolate, solo per i punti maglia con i pali più sollecitati")
            If ri.tp2_nro > 1 Then
                EPar.Inserisci(", separatamente per ciascuna tipologia di palo utilizzata.")
            Else
                EPar.Inserisci(".")
            End If
            EPar.Inserisci(" Le caratteristiche di sollecitazione sono espresse nel sistema di riferimento locale del palo.")
        End If

        ' calcolo delle sollecitazioni
        Dim lstil() As TipoSollecitazionePalo = {TipoSollecitazionePalo.NorZ, TipoSollecitazionePalo.TagXYAss, TipoSollecitazionePalo.MomXYAss}  ' lista delle caratteristiche di sollecitazione

        ' lstil lists the three stress characteristics (NorZ, TagXYAss, MomXYAss) and is reused
        ' unchanged for every typology and both case groups.
        For z = 0 To ri.tp2_nro - 1
            ' a and lcc are filled twice per typology, first for the SLU group and then for the
            ' SLE group.
            Dim a() As IndiciMaxSoll
            Dim lcc(), lpm() As Integer

            ' When this title is written at livtit, the "Casi a SLU" and "Casi a SLE" headings
            ' below it go to livtit + 1.
            If ri.tp2_nro > 1 Then
                ' più tipologie
                ETit = New OmniaIS.RelETitolo("Tipologia: " & ri.tp3_sigla_tipologia_(z), livtit, rel)
            End If

            ' lista dei punti maglia
            lpm = ri.tp3_lista_pm_(db, z)

            ' lista dei casi a SLU
            lcc = db.cc3_lista_casi_(TipoCaso.SLU, TipoCaso.SLU_GEO, TipoCaso.SLU_EQU, TipoCaso.SLU_INC)

            ' espressioni con il valore massimo assoluto delle sollecitazioni a SLU, poi espressioni con segno
            a = ri.pm3_soll_minmax(db, lpm, lcc, lstil)

            ' scrittura risultati a SLU
            If a.Length > 0 Then

                ' scrivo il titolo solo se ci sono risultati
                If ri.tp2_nro > 1 Then
                    ' più tipologie
                    ETit = New OmniaIS.RelETitolo("Casi a SLU", CInt(livtit + 1), rel)
                Else
                    ' una sola tipologia
                    ETit = New OmniaIS.RelETitolo("Casi a SLU", livtit, rel)
                End If

                ' Each entry of a returned by pm3_soll_minmax is passed whole to
                ' rel_calc_soll_dati. A typology with no SLU entries gets no SLU heading at all.
                For j = 0 To a.Length - 1
                    rel_calc_soll_dati(db, ri, umcon, rel, a(j))
                Next

            End If

            ' lista dei casi a SLE (comprende SLD)
            lcc = db.cc3_lista_casi_(TipoCaso.Rara, TipoCaso.Frequente, TipoCaso.Quasi_Permamente, TipoCaso.SLD)

            ' espressioni con il valore massimo assoluto delle sollecitazioni a SLE, poi espressioni con segno
            a = ri.pm3_soll_minmax(db, lpm, lcc, lstil)

            ' scrittura risultati a SLE
            If a.Length > 0 Then

                ' scrivo il titolo solo se ci sono risultati
                If ri.tp2_nro > 1 Then
                    ' più tipologie
                    ETit = New OmniaIS.RelETitolo("Casi a SLE", CInt(livtit + 1), rel)
                Else
                    ' una sola tipologia
                    ETit = New OmniaIS.RelETitolo("Casi a SLE", livtit, rel)
                End If

                ' The SLE pass repeats the SLU steps with lcc rebuilt for Rara, Frequente,
                ' Quasi_Permamente and SLD, while lpm and lstil stay the same.
                For j = 0 To a.Length - 1
                    rel_calc_soll_dati(db, ri, umcon, rel, a(j))
                Next

            End If

        Next

    End Sub

End Module
