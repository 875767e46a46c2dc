' Builds the seismic-action, liquefaction, kinematic-interaction and material sections of the
' report by writing paragraphs and tables into an OmniaIS.RelRelazione from values held in a
' DBPalificate. Every routine reads db and writes to rel. The material routines use umcon to print
' values and unit symbols in the chosen unit conventions. The three seismic routines write text
' only when the selected standard is NTC08, and otherwise leave the report unchanged. The concrete
' and steel routines each write a grey header row, hand one row per used material to a row helper
' that appends to the table it is given, and end with a closing paragraph.
Partial Module Relazione
#Region "Tabelle e grafici"

    ''' <summary>
    ''' Writes the seismic action paragraphs in a fixed order: site and category data, the ultimate
    ''' limit state parameters, the optional minimum longitudinal reinforcement requirements for
    ''' piles of type PaloCircolareCA, an optional elastic-range note, and finally the
    ''' serviceability limit state parameters.
    ''' </summary>
    Private Sub rel_dati_norma_sisma_azione(ByVal db As DBPalificate, ByVal umcon As OmniaIS.UMisConvenzioni, ByVal rel As OmniaIS.RelRelazione)

        ' With any other standard nothing at all is written by this routine.
        If db.no2_norma = NormativaUtilizzata.NTC08 Then
            Dim par As OmniaIS.RelEParagrafo
            With rel
                ' Each New RelEParagrafo built on rel is where the following Inserisci calls land;
                ' reassigning par leaves the earlier paragraph as written and starts the next one.
                par = New OmniaIS.RelEParagrafo(rel)
                par.Inserisci("Per definire l'azione sismica di progetto, viene valutata in riferimento ai dati seguenti (accelerazione di picco, categorie di sottosuolo e condizioni topografiche.")
                ' The locality is optional: a null or empty string skips the label, the value and
                ' its full stop, while longitude and latitude are always printed.
                If Not String.IsNullOrEmpty(db.no2_n08_sism_loc) Then
                    par.Inserisci(" Località: ")
                    ' RelStileTes(False, True) is the style used for every data value in these
                    ' paragraphs, so values are set apart from the fixed wording around them.
                    par.Inserisci(db.no2_n08_sism_loc, New OmniaIS.RelStileTes(False, True))
                    par.Inserisci(".")
                End If
                par.Inserisci(" Longitudine: ")
                ' N6 prints six decimals with the current culture's separators, so 12.5 becomes
                ' 12.500000 where the decimal mark is a point; the degree unit follows in
                ' brackets.
                par.Inserisci(String.Format("{0:N6}", db.no2_n08_sism_lon), New OmniaIS.RelStileTes(False, True))
                par.Inserisci("[°]. Latitudine: ")
                par.Inserisci(String.Format("{0:N6}", db.no2_n08_sism_lat), New OmniaIS.RelStileTes(False, True))
                par.Inserisci("[°]. Vita nominale dell'opera: ")
                ' Nominal life gets one decimal, so 50 prints as 50.0 before the years unit.
                par.Inserisci(String.Format("{0:N1}", db.no2_n08_sism_vn), New OmniaIS.RelStileTes(False, True))
                par.Inserisci("[anni]. Classe d'uso: ")
                ' Each class of use maps to a Roman numeral; any value outside the four known
                ' members prints NON DEFINITA instead of failing, so an unset field still yields a
                ' readable sentence.
                Select Case db.no2_n08_sism_cu
                    Case OmniaIS.NorNTC14gen08.ClasseDUso.CU1
                        par.Inserisci("I", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.ClasseDUso.CU2
                        par.Inserisci("II", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.ClasseDUso.CU3
                        par.Inserisci("III", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.ClasseDUso.CU4
                        par.Inserisci("IV", New OmniaIS.RelStileTes(False, True))
                    Case Else
                        par.Inserisci("NON DEFINITA", New OmniaIS.RelStileTes(False, True))
                End Select
                par.Inserisci(". Categoria topografica: ")
                ' Same pattern as the class of use: the four topographic categories print their
                ' own names, and anything else prints NON DEFINITA.
                Select Case db.no2_n08_sism_ct
                    Case OmniaIS.NorNTC14gen08.CategoriaTopografica.T1
                        par.Inserisci("T1", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.CategoriaTopografica.T2
                        par.Inserisci("T2", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.CategoriaTopografica.T3
                        par.Inserisci("T3", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.CategoriaTopografica.T4
                        par.Inserisci("T4", New OmniaIS.RelStileTes(False, True))
                    Case Else
                        par.Inserisci("NON DEFINITA", New OmniaIS.RelStileTes(False, True))
                End Select
                par.Inserisci(". Categoria di sottosuolo: ")
                ' Seven subsoil categories are recognised, S1 and S2 included; any other value
                ' falls to NON DEFINITA.
                Select Case db.no2_n08_sism_cs
                    Case OmniaIS.NorNTC14gen08.CategoriaSottosuolo.A
                        par.Inserisci("A", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.CategoriaSottosuolo.B
                        par.Inserisci("B", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.CategoriaSottosuolo.C
                        par.Inserisci("C", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.CategoriaSottosuolo.D
                        par.Inserisci("D", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.CategoriaSottosuolo.E
                        par.Inserisci("E", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.CategoriaSottosuolo.S1
                        par.Inserisci("S1", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.CategoriaSottosuolo.S2
                        par.Inserisci("S2", New OmniaIS.RelStileTes(False, True))
                    Case Else
                        par.Inserisci("NON DEFINITA", New OmniaIS.RelStileTes(False, True))
                End Select
                ' Closes the first paragraph; the next New RelEParagrafo starts a separate
                ' paragraph for the ultimate limit states.
                par.Inserisci(".")

                par = New OmniaIS.RelEParagrafo(rel)
                par.Inserisci("Gli stati limite ultimi sismici adottano i parametri seguenti.")
                par.Inserisci(" Stato limite: ")
                ' Only SLV and SLC are recognised here; the masculine NON DEFINITO agrees with the
                ' words Stato limite.
                Select Case db.no2_n08_sism_slu_tsl
                    Case OmniaIS.NorNTC14gen08.TipoSLUSismico.SLV
                        par.Inserisci("SLV", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.TipoSLUSismico.SLC
                        par.Inserisci("SLC", New OmniaIS.RelStileTes(False, True))
                    Case Else
                        par.Inserisci("NON DEFINITO", New OmniaIS.RelStileTes(False, True))
                End Select
                ' F0 and ag are made of a base letter followed by a subscript run, so each symbol
                ' is inserted in separate pieces in this order.
                par.Inserisci(". F")
                par.Inserisci("0", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                par.Inserisci(": ")
                ' Both seismic parameters use four decimals, so 2.4 prints as 2.4000.
                par.Inserisci(String.Format("{0:N4}", db.no2_n08_sism_slu_f0), New OmniaIS.RelStileTes(False, True))
                par.Inserisci(". a")
                par.Inserisci("g", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                par.Inserisci(": ")
                par.Inserisci(String.Format("{0:N4}", db.no2_n08_sism_slu_ag), New OmniaIS.RelStileTes(False, True))
                ' The acceleration unit is assembled from plain text, a superscript 2 and the
                ' closing bracket.
                par.Inserisci(" [m/s.")
                par.Inserisci("2", OmniaIS.RelStileTes.RelPosTesto.Apice)
                par.Inserisci("].")

                ' The reinforcement requirements are written only when at least one pile of type
                ' PaloCircolareCA is in use; with zero such piles both checks below are skipped
                ' whatever their flags.
                If db.pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloCircolareCA) > 0 Then
                    ' Needs both the enable flag and a positive percentage, so an enabled option
                    ' with a zero percentage prints nothing.
                    If db.no2_n08_arm_pmals0a AndAlso db.no2_n08_arm_pmals0 > 0 Then
                        par = New OmniaIS.RelEParagrafo(rel)
                        par.Inserisci("Si richiede una percentuale minima di armatura longitudinale, per l'intera lunghezza del palo, pari allo ")
                        par.Inserisci(String.Format("{0:N2}", db.no2_n08_arm_pmals0), New OmniaIS.RelStileTes(False, True))
                        par.Inserisci("%.")
                    End If
                    ' Needs its flag, a positive number of diameters and a positive percentage;
                    ' for example 2 and 0.6 print as 2.0 diameters and 0.60%.
                    If db.no2_n08_arm_pmals1a AndAlso db.no2_n08_arm_pmals1n > 0 AndAlso db.no2_n08_arm_pmals1 > 0 Then
                        par = New OmniaIS.RelEParagrafo(rel)
                        par.Inserisci("Per lo sviluppo di potenziali cerniere plastiche, per ")
                        par.Inserisci(String.Format("{0:N1}", db.no2_n08_arm_pmals1n), New OmniaIS.RelStileTes(False, True))
                        par.Inserisci(" diametri dalla testa del palo, si richiede una percentuale minima di armatura longitudinale pari allo ")
                        par.Inserisci(String.Format("{0:N2}", db.no2_n08_arm_pmals1), New OmniaIS.RelStileTes(False, True))
                        par.Inserisci("%.")
                    End If
                End If

                ' This note appears only when the elastic-range option is set.
                If db.no2_n08_mat_lelas Then
                    par = New OmniaIS.RelEParagrafo(rel)
                    par.Inserisci("La deformazione dei materiali strutturali è limitata all'interno del campo elastico.")
                End If

                ' The serviceability block mirrors the ultimate one, but it reads the sle fields
                ' and recognises SLO or SLD.
                par = New OmniaIS.RelEParagrafo(rel)
                par.Inserisci("Gli stati limite di esercizio sismici adottano i parametri seguenti.")
                par.Inserisci(" Stato limite: ")
                Select Case db.no2_n08_sism_sle_tsl
                    Case OmniaIS.NorNTC14gen08.TipoSLESismico.SLO
                        par.Inserisci("SLO", New OmniaIS.RelStileTes(False, True))
                    Case OmniaIS.NorNTC14gen08.TipoSLESismico.SLD
                        par.Inserisci("SLD", New OmniaIS.RelStileTes(False, True))
                    Case Else
                        par.Inserisci("NON DEFINITO", New OmniaIS.RelStileTes(False, True))
                End Select
                par.Inserisci(". F")
                par.Inserisci("0", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                par.Inserisci(": ")
                par.Inserisci(String.Format("{0:N4}", db.no2_n08_sism_sle_f0), New OmniaIS.RelStileTes(False, True))
                par.Inserisci(". a")
                par.Inserisci("g", OmniaIS.RelStileTes.RelPosTesto.Pedice)
                par.Inserisci(": ")
                par.Inserisci(String.Format("{0:N4}", db.no2_n08_sism_sle_ag), New OmniaIS.RelStileTes(False, True))
                par.Inserisci(" [m/s.")
                par.Inserisci("2", OmniaIS.RelStileTes.RelPosTesto.Apice)
                par.Inserisci("].")
            End With
        End If
    End Sub
    ''' <summary>
    ''' Writes a single liquefaction paragraph whose wording depends on the calculation method held
    ''' in vv2_liq_mcal; nothing is written unless the standard is NTC08.
    ''' </summary>
    Private Sub rel_dati_norma_sisma_liquef(ByVal db As DBPalificate, ByVal umcon As OmniaIS.UMisConvenzioni, ByVal rel As OmniaIS.RelRelazione)

        If db.no2_norma = NormativaUtilizzata.NTC08 Then
            With rel
                Dim par As OmniaIS.RelEParagrafo
                ' Simplified method: the text states that every potentially liquefiable layer is
                ' taken to liquefy and contributes no strength or stiffness.
                If db.vv2_liq_mcal = OmniaIS.Geo.MCalLiquefazione.Semplificato Then
                    par = New OmniaIS.RelEParagrafo(rel)
                    par.Inserisci("La stabilità nei confronti della ")
                    par.Inserisci("liquefazione", New OmniaIS.RelStileTes(False, True))
                    par.Inserisci(" [7.11.3.4] a titolo di maggior cautela, viene svolta considerando che tutti i terreni potenzialmente liquefacibili, identificati dalla relazione geologica,")
                    par.Inserisci(" vadano in effetti incontro a liquefazione durante il sisma.")
                    par.Inserisci(" Nel modello di calcolo, si considera che tutti questi strati non diano alcun contributo di resistenza e rigidezza.")
                    par.Inserisci(" La palificata, pertanto, potrà trasferire le proprie azioni soltanto sul rimanente terreno stabile.")
                ElseIf db.vv2_liq_mcal = OmniaIS.Geo.MCalLiquefazione.Ordinario Then
                    par = New OmniaIS.RelEParagrafo(rel)
                    par.Inserisci("La stabilità nei confronti della ")
                    par.Inserisci("liquefazione", New OmniaIS.RelStileTes(False, True))
                    par.Inserisci(" [7.11.3.4], è valutata col metodo proposto da Idriss e Boulanger (2004), che necessita, oltre all'accelerazione massima al suolo,")
                    par.Inserisci(" di prove penetrometriche e del valore della magnitudo Mw.")
                    par.Inserisci(" La magnitudo momento di riferimento stimata è Mw = ")
                    par.Inserisci(String.Format("{0:N2}", db.no2_n08_sism_mw), New OmniaIS.RelStileTes(False, True))
                    par.Inserisci(" (si veda per riferimento il database e la Mappa di Pericolosità Sismica elaborata dall'INGV - www.ingv.it).")
                    par.Inserisci(" Il coefficiente di sicurezza a liquefazione minimo non è indicato dalla normativa italiana, quello adottato (CRR/CSR) è ")
                    par.Inserisci(String.Format("{0:N2}", db.no2_n08_sism_fsl), New OmniaIS.RelStileTes(False, True))
                    par.Inserisci(" (si veda per riferimento Eurocodice 8 – EN 1998-5 4.1.4).")
                    par.Inserisci(" Nel modello di calcolo, si considera che tutti gli strati non stabili nei confronti della liquefazione non diano alcun contributo di resistenza e rigidezza.")
                    par.Inserisci(" La palificata, pertanto, potrà trasferire le proprie azioni soltanto sul rimanente terreno stabile.")
                Else
                    par = New OmniaIS.RelEParagrafo(rel)
                    par.Inserisci("Si escludono verifiche a ")
                    par.Inserisci("liquefazione", New OmniaIS.RelStileTes(False, True))
                    par.Inserisci(", perchè il caso in esame rientra almeno in una delle cinque circostanze elencate nello specifico paragrafo [7.11.3.4.2].")
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Writes one paragraph on kinematic interaction along the pile. It either describes the
    ''' calculated increase and the reduction factor applied to it, or states that the increase is
    ''' neglected. NTC08 only.
    ''' </summary>
    Private Sub rel_dati_norma_sisma_intcin(ByVal db As DBPalificate, ByVal umcon As OmniaIS.UMisConvenzioni, ByVal rel As OmniaIS.RelRelazione)

        If db.no2_norma = NormativaUtilizzata.NTC08 Then
            With rel
                Dim par As OmniaIS.RelEParagrafo
                ' Only the Calcola option leads to the calculated description; every other value
                ' of vv2_ici_mcal yields the neglected-increase text.
                If db.vv2_ici_mcal = OmniaIS.Geo.MCalPaloIntCinematica.Calcola Then
                    par = New OmniaIS.RelEParagrafo(rel)
                    par.Inserisci("L'incremento di sollecitazioni lungo il palo, dovuto all'")
                    par.Inserisci("interazione cinematica", New OmniaIS.RelStileTes(False, True))
                    par.Inserisci(", è valutato secondo le indicazioni di Nikolaou (2001). ")
                    par.Inserisci("Questo metodo fornisce il valore del massimo momento flettente in corrispondenza dell'interfaccia fra due strati di terreno ")
                    par.Inserisci("aventi diversa rigidezza, in condizioni ideali di moto stazionario con frequenza prossima a quella fondamentale del deposito. ")
                    par.Inserisci("La sollecitazione calcolata viene sommata a quella già presente. ")
                    par.Inserisci("I terremoti reali, di natura transitoria, provocano azioni di minore entità rispetto al caso ideale considerato ")
                    par.Inserisci("dagli Autori del metodo (eccitazione sismica stazionaria), ")

                    ' vv2_ici_1_fri chooses how the reduction factor is obtained: 1 prints the
                    ' stored value vv2_ici_1_fri1_delta, 2 and 3 print a factor computed from Mw,
                    ' and any other value states that no factor is applied.
                    Select Case db.vv2_ici_1_fri
                        Case 1
                            par.Inserisci("perciò si moltiplicano le sollecitazioni calcolate per un fattore pari a ")
                            ' Unlike the other values in these paragraphs, this factor is inserted
                            ' in plain text without a value style.
                            par.Inserisci(String.Format("{0:N2}", db.vv2_ici_1_fri1_delta))
                        Case 2
                            par.Inserisci("perciò si moltiplicano le sollecitazioni calcolate per un fattore pari a ")
                            ' The second argument of interazione_delta_ picks the case; 0 goes
                            ' with the sentence for a deposit period close to the predominant
                            ' periods of the excitation.
                            par.Inserisci(String.Format("{0:N2}", Calcoli.interazione_delta_(db.no2_n08_sism_mw, 0)))
                            par.Inserisci(", essendo il periodo naturale del deposito prossimo ai periodi predominanti dell'eccitazione sismica" & _
                                          " (Nikolaou et al. 2001, Seed et al. 1975)")
                        Case 3
                            par.Inserisci("perciò si moltiplicano le sollecitazioni calcolate per un fattore pari a ")
                            ' Same call with 1, paired with the sentence for a deposit period far
                            ' from the predominant periods.
                            par.Inserisci(String.Format("{0:N2}", Calcoli.interazione_delta_(db.no2_n08_sism_mw, 1)))
                            par.Inserisci(", essendo il periodo naturale del deposito lontano dai periodi predominanti dell'eccitazione sismica" & _
                                          " (Nikolaou et al. 2001, Seed et al. 1975)")
                        Case Else
                            par.Inserisci("ma, a favore di sicurezza, non si applica alcun fattore riduttore")
                    End Select
                    ' None of the four branches ends its sentence, so this single full stop closes
                    ' it in every case.
                    par.Inserisci(".")
                Else
                    ' The neglected-increase paragraph already ends with its own full stop, so
                    ' nothing follows it.
                    par = New OmniaIS.RelEParagrafo(rel)
                    par.Inserisci("Si trascura l'incremento di sollecitazioni lungo il palo, dovuto all'")
                    par.Inserisci("interazione cinematica", New OmniaIS.RelStileTes(False, True))
                    par.Inserisci(", perchè il caso in esame non rientra tra quelli previsti nello specifico paragrafo [7.11.5.3.2]" & _
                                  " (media o alta sismicità, sottosuoli di tipo D o peggiori).")
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Writes the concrete section: a table of characteristic strength, partial factor, design
    ''' strength and elastic modulus, an introductory sentence, a second table of allowed service
    ''' stresses, and an environmental conditions sentence. Unlike the seismic routines, it does not
    ''' check the selected standard.
    ''' </summary>
    Private Sub rel_dati_norma_materiali_cls(ByVal db As DBPalificate, ByVal umcon As OmniaIS.UMisConvenzioni, ByVal rel As OmniaIS.RelRelazione)

        ' opz supplies the symbol options for the header units; each row helper creates its own
        ' opz for the numbers.
        Dim opz As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito
        With rel
            Dim par As OmniaIS.RelEParagrafo
            'Apre tabella
            Dim tab As OmniaIS.RelETabella = New OmniaIS.RelETabella(rel)
            Dim rig As OmniaIS.RelTabRiga
            Dim cel As OmniaIS.RelTabCella

            'Intestazione della tabella
            rig = New OmniaIS.RelTabRiga(tab)
            ' Each header cell gets its own style object before its background is set to light
            ' grey; the header row is created first so that it comes before every material row.
            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("Tipo")

            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("f")
            cel.Inserisci("ck", OmniaIS.RelStileTes.RelPosTesto.Pedice)
            ' Appends the stress unit symbol for the current conventions, so the header shows the
            ' unit in which umcon prints the row values.
            cel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)

            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            ' With SimboloGreco the letter g is printed as its Greek counterpart, which with
            ' subscript c forms the concrete partial factor symbol.
            cel.Inserisci("g", OmniaIS.RelStileTes.RelCarTipo.SimboloGreco)
            cel.Inserisci("c", OmniaIS.RelStileTes.RelPosTesto.Pedice)

            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("f")
            cel.Inserisci("cd", OmniaIS.RelStileTes.RelPosTesto.Pedice)
            cel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)

            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("E")
            cel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)

            'Ogni tipo di materiale forma una riga
            For imat As Integer = 0 To db.no2_n08_cls_nro - 1
                ' Only materials flagged as used are listed. Indices run from 0 to no2_n08_cls_nro
                ' - 1, so with a count of zero the table keeps only its header row.
                If db.tp3_ntc08_cls_utilizzato_(imat, True) Then
                    rel_dati_norma_materiali_cls_tab0_riga(db, umcon, rel, tab, imat)
                End If
            Next imat

            'Chiude tabella e inserisce paragrafo
            par = New OmniaIS.RelEParagrafo(rel)
            ' This sentence sits between the two tables and introduces the second one.
            par.Inserisci("Di seguito sono elencate le tensioni massime ammesse in esercizio.")

            'Apre tabella
            tab = New OmniaIS.RelETabella(rel)
            'Intestazione della tabella
            rig = New OmniaIS.RelTabRiga(tab)
            ' The second table gets its own three-column header; tab has been reassigned, so the
            ' rows below go to this table.
            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("Tipo")

            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("s", OmniaIS.RelStileTes.RelCarTipo.SimboloGreco)
            ' The stress symbols carry a superscript (-) and a subscript naming the combination,
            ' either rare or quasi-permanent.
            cel.Inserisci("(-)", OmniaIS.RelStileTes.RelPosTesto.Apice)
            cel.Inserisci("cls, rara", OmniaIS.RelStileTes.RelPosTesto.Pedice)
            cel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)

            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("s", OmniaIS.RelStileTes.RelCarTipo.SimboloGreco)
            cel.Inserisci("(-)", OmniaIS.RelStileTes.RelPosTesto.Apice)
            cel.Inserisci("cls, q.p.", OmniaIS.RelStileTes.RelPosTesto.Pedice)
            cel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)

            'Ogni tipo di materiale forma una riga
            For imat As Integer = 0 To db.no2_n08_cls_nro - 1
                ' The same used-material filter applies to both tables, so they list the same
                ' materials in the same order.
                If db.tp3_ntc08_cls_utilizzato_(imat, True) Then
                    rel_dati_norma_materiali_cls_tab1_riga(db, umcon, rel, tab, imat)
                End If
            Next imat

            'Chiude tabella e inserisce paragrafo
            Select Case db.no2_n08_amb_con
                ' Only conditions A, B and C produce a sentence; with any other value nothing is
                ' added and the section ends with the second table.
                Case OmniaIS.NorNTC14gen08.CondizioniAmbientali.A
                    par = New OmniaIS.RelEParagrafo(rel)
                    par.Inserisci("Condizioni ambientali: a (poco aggressivo) [4.1.2.2.4.3].")
                Case OmniaIS.NorNTC14gen08.CondizioniAmbientali.B
                    par = New OmniaIS.RelEParagrafo(rel)
                    par.Inserisci("Condizioni ambientali: b (moderatemente aggressivo) [4.1.2.2.4.3].")
                Case OmniaIS.NorNTC14gen08.CondizioniAmbientali.C
                    par = New OmniaIS.RelEParagrafo(rel)
                    par.Inserisci("Condizioni ambientali: c (molto aggressivo) [4.1.2.2.4.3].")
            End Select

        End With
    End Sub
    ''' <summary>
    ''' Appends one row for material pmat to the first concrete table, in the header's column order:
    ''' name, fck, partial factor, fcd, E.
    ''' </summary>
    Private Sub rel_dati_norma_materiali_cls_tab0_riga(ByVal db As DBPalificate, ByVal umcon As OmniaIS.UMisConvenzioni, _
                                                       ByVal rel As OmniaIS.RelRelazione, ByVal tab As OmniaIS.RelETabella, ByVal pmat As Integer)

        Dim opz As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito
        Dim rig As OmniaIS.RelTabRiga
        Dim cel As OmniaIS.RelTabCella

        'Nome del materiale
        rig = New OmniaIS.RelTabRiga(tab)
        cel = New OmniaIS.RelTabCella(rig)
        ' The name comes from no3_ntc08_nome_cls_ with both flags True, the same call the second
        ' table uses, so both tables show the same label.
        cel.Inserisci(db.no3_ntc08_nome_cls_(pmat, True, True))

        'Dati del materiale
        cel = New OmniaIS.RelTabCella(rig)
        ' Stresses are passed as numbers with the TensioneMPa type, so umcon prints them in the
        ' chosen unit, matching the symbol in the header.
        cel.Inserisci(db.no3_ntc08_cls_fck_(pmat), OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
        cel = New OmniaIS.RelTabCella(rig)
        ' The partial factor has no unit and is printed directly with two decimals, so 1.5 prints
        ' as 1.50.
        cel.Inserisci(String.Format("{0:N2}", db.no3_ntc08_cls_gc_(pmat)))
        cel = New OmniaIS.RelTabCella(rig)
        cel.Inserisci(db.no3_ntc08_cls_fcd_(pmat), OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
        cel = New OmniaIS.RelTabCella(rig)
        ' OrdineBase is changed only after fck and fcd have been written, so within this row the
        ' change affects the elastic modulus cell alone.
        opz.OpzioniNumero.OrdineBase = 0
        cel.Inserisci(db.no3_ntc08_cls_Ecm_(pmat), OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
    End Sub
    ''' <summary>
    ''' Appends one row to the service-stress table: the name, then the rare and quasi-permanent
    ''' allowed stresses. NorNTC14gen08 computes both from the material's fck; they are not read
    ''' from db.
    ''' </summary>
    Private Sub rel_dati_norma_materiali_cls_tab1_riga(ByVal db As DBPalificate, ByVal umcon As OmniaIS.UMisConvenzioni, _
                                                       ByVal rel As OmniaIS.RelRelazione, ByVal tab As OmniaIS.RelETabella, ByVal pmat As Integer)

        Dim opz As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito

        Dim rig As OmniaIS.RelTabRiga
        Dim cel As OmniaIS.RelTabCella

        'Nome del materiale
        rig = New OmniaIS.RelTabRiga(tab)
        cel = New OmniaIS.RelTabCella(rig)
        cel.Inserisci(db.no3_ntc08_nome_cls_(pmat, True, True))

        'Dati del materiale
        cel = New OmniaIS.RelTabCella(rig)
        cel.Inserisci(OmniaIS.NorNTC14gen08.SleTensEseClsRara(db.no3_ntc08_cls_fck_(pmat)), OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
        cel = New OmniaIS.RelTabCella(rig)
        cel.Inserisci(OmniaIS.NorNTC14gen08.SleTensEseClsQPerm(db.no3_ntc08_cls_fck_(pmat)), OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
    End Sub

    ''' <summary>
    ''' Writes the reinforcing steel table with fyk, partial factor, fyd, elastic modulus and
    ''' allowed rare stress, followed by a sentence on the homogenisation coefficient. Like the
    ''' concrete routine, it does not check the selected standard.
    ''' </summary>
    Private Sub rel_dati_norma_materiali_bar(ByVal db As DBPalificate, ByVal umcon As OmniaIS.UMisConvenzioni, ByVal rel As OmniaIS.RelRelazione)

        Dim opz As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito

        With rel
            Dim par As OmniaIS.RelEParagrafo
            'Apre tabella
            Dim tab As OmniaIS.RelETabella = New OmniaIS.RelETabella(rel)
            Dim rig As OmniaIS.RelTabRiga
            Dim cel As OmniaIS.RelTabCella
            'Intestazione della tabella
            rig = New OmniaIS.RelTabRiga(tab)
            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("Tipo")

            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("f")
            cel.Inserisci("yk", OmniaIS.RelStileTes.RelPosTesto.Pedice)
            cel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)

            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("g", OmniaIS.RelStileTes.RelCarTipo.SimboloGreco)
            cel.Inserisci("s", OmniaIS.RelStileTes.RelPosTesto.Pedice)

            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("f")
            cel.Inserisci("yd", OmniaIS.RelStileTes.RelPosTesto.Pedice)
            cel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)

            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("E")
            cel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)

            cel = New OmniaIS.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.SfoColore = Color.LightGray
            cel.Inserisci("s", OmniaIS.RelStileTes.RelCarTipo.SimboloGreco)
            cel.Inserisci("acc, rara", OmniaIS.RelStileTes.RelPosTesto.Pedice)
            cel.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniSimbolo)

            ' Steel materials follow the same rule as concrete: only used ones are listed, with
            ' indices 0 to no2_n08_bar_nro - 1, and none when the count is zero.
            For imat As Integer = 0 To db.no2_n08_bar_nro - 1
                If db.tp3_ntc08_bar_utilizzato_(imat, True) Then
                    rel_dati_norma_materiali_bar_tab1_riga(db, umcon, rel, tab, imat)
                End If
            Next imat

            'Chiude tabella e inserisce paragrafo
            par = New OmniaIS.RelEParagrafo(rel)
            ' The sentence describes the coefficient as a ratio of elastic moduli, but no value is
            ' printed here.
            par.Inserisci("Il coefficiente di omogeneizzazione, per le verifiche in esercizio, è definito dal rapporto dei moduli elastici dei materiali.")

        End With
    End Sub
    ''' <summary>
    ''' Builds one steel row in the same column order as the header written by
    ''' rel_dati_norma_materiali_bar.
    ''' </summary>
    Private Sub rel_dati_norma_materiali_bar_tab1_riga(ByVal db As DBPalificate, ByVal umcon As OmniaIS.UMisConvenzioni, _
                                                       ByVal rel As OmniaIS.RelRelazione, ByVal tab As OmniaIS.RelETabella, ByVal pmat As Integer)

        Dim opz As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito
        Dim rig As OmniaIS.RelTabRiga
        Dim cel As OmniaIS.RelTabCella

        'Nome del materiale
        rig = New OmniaIS.RelTabRiga(tab)
        cel = New OmniaIS.RelTabCella(rig)
        cel.Inserisci(db.no3_ntc08_nome_bar_(pmat, True, True))

        'Dati del materiale
        cel = New OmniaIS.RelTabCella(rig)
        ' Every stress cell in this row uses the default number options; unlike the concrete row,
        ' OrdineBase is never changed.
        cel.Inserisci(db.no3_ntc08_bar_fyk_(pmat), OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
        cel = New OmniaIS.RelTabCella(rig)
        ' The steel partial factor has no unit and is printed with two decimals, as in the
        ' concrete table.
        cel.Inserisci(String.Format("{0:N2}", db.no3_ntc08_bar_gs_(pmat)))
        cel = New OmniaIS.RelTabCella(rig)
        cel.Inserisci(db.no3_ntc08_bar_fyd_(pmat), OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
        cel = New OmniaIS.RelTabCella(rig)
        cel.Inserisci(db.no3_ntc08_bar_Es_(pmat), OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
        cel = New OmniaIS.RelTabCella(rig)
        ' The allowed rare stress is derived from fyk by NorNTC14gen08 and is not stored in db, so
        ' it follows any change to fyk.
        cel.Inserisci(OmniaIS.NorNTC14gen08.SleTensEseBarRara(db.no3_ntc08_bar_fyk_(pmat)), OmniaIS.UMisConvenzioni.Tipologia.TensioneMPa, umcon, opz.OpzioniNumero)
    End Sub
#End Region
End Module
