' Builds printable reports for pile foundations and for a mixed raft-and-pile foundation using the
' report object model: titles, paragraphs, tables, rows and cells. Each element is created with
' its parent (report, table or row) passed to the constructor, so the order in which they are
' created is the order they appear in. The first routine fills a report through the
' bearing-capacity calculation and renders it to HTML only if that calculation succeeds. The
' second function only assembles and returns its report. It prints the raft data, each pile type,
' the soils and stratigraphy actually used, the capacities of the raft alone and of each isolated
' pile, and finally one comparison table per pile type listing every configuration.
Imports IS_OmniaISBase
Imports IS_OmniaISExtra
Imports IS_Risorse
Imports IS_Geotecnica

Partial Module Relazione

    ''' <summary>
    ''' Renders the bearing-capacity report for the pile data at indices ipm and icas, using the
    ''' program-wide unit settings in g_dp.
    ''' </summary>
    Friend Sub rel_temp_portata(ByVal db As DBPalificate, ByVal ipm As Integer, ByVal icas As Integer)
        Dim rel As OmniaIS.RelRelazione

        rel = New OmniaIS.RelRelazione

        ' The calculation writes its results into rel and sends errors to the extended error sink.
        ' A False result returns before any HTML is produced, so no partial report is shown.
        If Not Calcoli.calc_portata_(db, ipm, icas, rel, g_dp.UnitaMisura, OmniaIS.Err.PattumieraErroriEsteso) Then
            Exit Sub
        End If

        ' Hands the completed report to the application to be generated as HTML.
        OmniaIS.App.RelGeneraHtml(rel, True)

    End Sub

    '''<summary>
    ''' Analisi fondazione mista
    ''' Stampa 1
    '''</summary>
    Friend Function rel_temp_macro01_(ByVal mc As MacroFondazioneMista, _
                                      ByVal umcon As OmniaIS.UMisConvenzioni) As OmniaIS.RelRelazione

        Dim tit As OmniaIS.RelETitolo = Nothing
        Dim par As OmniaIS.RelEParagrafo = Nothing
        Dim tab As OmniaIS.RelETabella = Nothing
        Dim rig As OmniaIS.RelTabRiga = Nothing
        Dim cop As OmniaIS.RelTabCella = Nothing

        Dim optTestoSimboliMis As OmniaIS.UMis.OpzTesto
        Dim rel As OmniaIS.RelRelazione
        Dim j As Integer
        Dim i As Integer
        Dim k As Integer
        Dim ic As Integer


        ' One option set serves two purposes: its OpzioniSimbolo part is used in header cells to
        ' print only the unit symbol, and its OpzioniNumero part is used in data cells to print
        ' only the converted number.
        optTestoSimboliMis = OmniaIS.UMis.OpzTesto.Predefinito


        rel = New OmniaIS.RelRelazione


        tit = New OmniaIS.RelETitolo("Analisi fondazione mista.", 1, rel)

        par = New OmniaIS.RelEParagrafo(rel)
        par.Inserisci("Dati della platea", New OmniaIS.RelStileTes(False, True))

        tab = New OmniaIS.RelETabella(rel)

        ' Every header cell gets its own style with a light grey background, followed by a label
        ' and then the unit symbol for that quantity. The data row below must keep the same column
        ' order: B, L, H, W.
        rig = New OmniaIS.RelTabRiga(tab)
        cop = New OmniaIS.RelTabCella(rig)
        cop.StileCrea()
        cop.Stile.SfoColore = Color.LightGray
        cop.Inserisci("B")
        cop.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniSimbolo)

        cop = New OmniaIS.RelTabCella(rig)
        cop.StileCrea()
        cop.Stile.SfoColore = Color.LightGray
        cop.Inserisci("L")
        cop.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniSimbolo)

        cop = New OmniaIS.RelTabCella(rig)
        cop.StileCrea()
        cop.Stile.SfoColore = Color.LightGray
        cop.Inserisci("H")
        cop.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniSimbolo)

        cop = New OmniaIS.RelTabCella(rig)
        cop.StileCrea()
        cop.Stile.SfoColore = Color.LightGray
        cop.Inserisci("W")
        cop.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, optTestoSimboliMis.OpzioniSimbolo)

        ' Data row for the raft: the two plan dimensions, the height and the weight, each
        ' converted with the same unit kind as its header.
        rig = New OmniaIS.RelTabRiga(tab)
        cop = New OmniaIS.RelTabCella(rig)
        cop.Inserisci(mc.FondazioneLatoX, OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniNumero)
        cop = New OmniaIS.RelTabCella(rig)
        cop.Inserisci(mc.FondazioneLatoY, OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniNumero)
        cop = New OmniaIS.RelTabCella(rig)
        cop.Inserisci(mc.FondazioneAltezzaZ, OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniNumero)
        cop = New OmniaIS.RelTabCella(rig)
        cop.Inserisci(mc.PesoFondazione, OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, optTestoSimboliMis.OpzioniNumero)

        ' NumeroPali counts pile types, not individual piles. The heading includes "j+1 of N" only
        ' when there is more than one type. For example, with two types the second heading reads
        ' "tipologia 2 di 2".
        For j = 0 To mc.NumeroPali - 1
            par = New OmniaIS.RelEParagrafo(rel)

            If (mc.NumeroPali > 1) Then
                par.Inserisci(String.Format("Dati del palo, tipologia {0} di {1}", j + 1, mc.NumeroPali), New OmniaIS.RelStileTes(False, True))
            Else
                par.Inserisci(String.Format("Dati del palo"), New OmniaIS.RelStileTes(False, True))
            End If

            tab = New OmniaIS.RelETabella(rel)
            rig = New OmniaIS.RelTabRiga(tab)

            ' The default indexer mc(j) gives the pile type, which selects the matching pair of
            ' header and row helpers. PaloIndice(j) picks the pile's entry in mc.Dati. A type
            ' outside these four cases leaves this table without a header or data row.
            Select Case mc(j)
                Case TipoPalo.PaloCircolareCA
                    ''Relazione_Calc_U.vb : rel_dati_pali_tc_titolo rel_dati_pali_tc_riga
                    rig = New OmniaIS.RelTabRiga(tab)
                    rel_dati_pali_tc_titolo(mc.Dati, umcon, rel, rig)

                    rig = New OmniaIS.RelTabRiga(tab)
                    rel_dati_pali_tc_riga(mc.Dati, umcon, rel, rig, mc.PaloIndice(j))

                Case TipoPalo.Micropalo
                    ''Relazione_Calc_U.vb : rel_dati_pali_tm_titolo rel_dati_pali_tm_riga
                    rig = New OmniaIS.RelTabRiga(tab)
                    rel_dati_pali_tm_titolo(mc.Dati, umcon, rel, rig)

                    rig = New OmniaIS.RelTabRiga(tab)
                    rel_dati_pali_tm_riga(mc.Dati, umcon, rel, rig, mc.PaloIndice(j))

                Case TipoPalo.PaloViteAcciaio
                    ''Relazione_Calc_U.vb : rel_dati_pali_tv_titolo rel_dati_pali_tv_riga
                    rig = New OmniaIS.RelTabRiga(tab)
                    rel_dati_pali_tv_titolo(mc.Dati, umcon, rel, rig)

                    rig = New OmniaIS.RelTabRiga(tab)
                    rel_dati_pali_tv_riga(mc.Dati, umcon, rel, rig, mc.PaloIndice(j))

                Case TipoPalo.PaloGenerico
                    ''Relazione_Calc_U.vb : rel_dati_pali_tg_titolo rel_dati_pali_tg_riga
                    rig = New OmniaIS.RelTabRiga(tab)
                    rel_dati_pali_tg_titolo(mc.Dati, umcon, rel, rig)

                    rig = New OmniaIS.RelTabRiga(tab)
                    rel_dati_pali_tg_riga(mc.Dati, umcon, rel, rig, mc.PaloIndice(j))

            End Select

        Next

        par = New OmniaIS.RelEParagrafo(rel)
        par.Inserisci("Dati della stratigrafia", New OmniaIS.RelStileTes(False, True))

        ' Only soil types used by the selected stratigraphy are printed, and each is followed by a
        ' fresh paragraph. The stratigraphy table itself comes after all of them.
        For k = 0 To mc.Dati.tt2_nro - 1
            If mc.Dati.st3_tipoterreno_utilizzato_(k, mc.StratigrafiaIndice) Then
                rel.EleInserisci(rel_dati_tipoterreno_(mc.Dati, umcon, k))
                par = New OmniaIS.RelEParagrafo(rel)
            End If
        Next
        rel.EleInserisci(rel_dati_stratigrafia_(mc.Dati, umcon, mc.StratigrafiaIndice))

        ''confronto tra le configurazioni
        par = New OmniaIS.RelEParagrafo(rel)
        par.Inserisci("Confronto tra le configurazioni", New OmniaIS.RelStileTes(False, True))

        par = New OmniaIS.RelEParagrafo(rel)
        ' The values for the raft alone are printed with their unit symbol inline because
        ' optTestoSimboliMis is passed whole here, not split into its number or symbol part.
        par.Inserisci("Capacità portante della platea priva di pali, a SLU: ")
        par.Inserisci(mc.RisSluCapPortPlatea, OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, optTestoSimboliMis)
        par.ACapo()
        par.Inserisci("Cedimento corrispondente alla mobilitazione della capacità portante, a SLU: ")
        par.Inserisci(mc.RisSluCedPlatea, OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis)

        For i = 0 To mc.NumeroPali - 1
            par = New OmniaIS.RelEParagrafo(rel)
            ' The heading names the pile type through the data store's naming helper, using the
            ' same type and index pair as the pile data section above.
            par.Inserisci(String.Format("Tipologia di palo {0} di {1}, {2}.", i + 1, mc.NumeroPali, mc.Dati.tp3_nome_palo_(mc(i), mc.PaloIndice(i), True, False)), New OmniaIS.RelStileTes(False, True))
            par = New OmniaIS.RelEParagrafo(rel)

            ' The same two capacities, lateral (Qs) and base (Qb), are printed in both branches.
            ' Only the wording changes, adding "tipologia i+1 di N" when there are several types.
            If (mc.NumeroPali > 1) Then
                par.Inserisci(String.Format("Capacità portante laterale, del singolo palo isolato, a SLU (tipologia {0} di {1}): ", i + 1, mc.NumeroPali))
                par.Inserisci(mc.RisSluCapPortPaloQs(i), OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, optTestoSimboliMis)
                par.ACapo()
                par.Inserisci(String.Format("Capacità portante di base, del singolo palo isolato, a SLU (tipologia {0} di {1}): ", i + 1, mc.NumeroPali))
                par.Inserisci(mc.RisSluCapPortPaloQb(i), OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, optTestoSimboliMis)
            Else
                par.Inserisci("Capacità portante laterale, del singolo palo isolato, a SLU: ")
                par.Inserisci(mc.RisSluCapPortPaloQs(i), OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, optTestoSimboliMis)
                par.ACapo()
                par.Inserisci("Capacità portante di base, del singolo palo isolato, a SLU: ")
                par.Inserisci(mc.RisSluCapPortPaloQb(i), OmniaIS.UMisConvenzioni.Tipologia.Forza, umcon, optTestoSimboliMis)
            End If

            tab = New OmniaIS.RelETabella(rel)

            rig = New OmniaIS.RelTabRiga(tab)

            ' Header row of the comparison table. It has nine columns, and the legend row at the
            ' end must span the same number.
            rig = New OmniaIS.RelTabRiga(tab)
            cop = New OmniaIS.RelTabCella(rig)
            cop.StileCrea()
            cop.Stile.SfoColore = Color.LightGray
            cop.Inserisci("Conf.")

            cop = New OmniaIS.RelTabCella(rig)
            cop.StileCrea()
            cop.Stile.SfoColore = Color.LightGray
            cop.Inserisci("n.rig.")

            cop = New OmniaIS.RelTabCella(rig)
            cop.StileCrea()
            cop.Stile.SfoColore = Color.LightGray
            cop.Inserisci("n.col.")

            cop = New OmniaIS.RelTabCella(rig)
            cop.StileCrea()
            cop.Stile.SfoColore = Color.LightGray
            cop.Inserisci("f.s. platea")

            cop = New OmniaIS.RelTabCella(rig)
            cop.StileCrea()
            cop.Stile.SfoColore = Color.LightGray
            cop.Inserisci("ced. platea")
            cop.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniSimbolo)

            cop = New OmniaIS.RelTabCella(rig)
            cop.StileCrea()
            cop.Stile.SfoColore = Color.LightGray
            cop.Inserisci("f.s. pali")

            cop = New OmniaIS.RelTabCella(rig)
            cop.StileCrea()
            cop.Stile.SfoColore = Color.LightGray
            cop.Inserisci("ced. pali")
            cop.Inserisci(OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniSimbolo)

            cop = New OmniaIS.RelTabCella(rig)
            cop.StileCrea()
            cop.Stile.SfoColore = Color.LightGray
            cop.Inserisci("Ltot")
            ' The Ltot and Vtot symbols are taken by a fixed dimension index instead of from
            ' umcon. The values below are divided by constants before printing, so the symbol and
            ' the divisor have to be changed together.
            cop.Inserisci(OmniaIS.UMis.TestoSimboloDaIndice(OmniaIS.UMis.Dimensione.Lunghezza, _
                                                    OmniaIS.UMis.TipoDimensione.NonSpecificato, _
                                                    1, _
                                                    1, _
                                                    optTestoSimboliMis.OpzioniSimbolo))

            cop = New OmniaIS.RelTabCella(rig)
            cop.StileCrea()
            cop.Stile.SfoColore = Color.LightGray
            cop.Inserisci("Vtot")
            cop.Inserisci(OmniaIS.UMis.TestoSimboloDaIndice(OmniaIS.UMis.Dimensione.Volume, _
                                        OmniaIS.UMis.TipoDimensione.NonSpecificato, _
                                        1, _
                                        1, _
                                        optTestoSimboliMis.OpzioniSimbolo))

            ' One row per configuration, each showing results for pile type i only. A
            ' configuration therefore appears once in every pile type's table.
            For ic = 0 To mc.NumeroConfigurazioni - 1
                rig = New OmniaIS.RelTabRiga(tab)
                cop = New OmniaIS.RelTabCella(rig)
                cop.Inserisci(mc.Configurazione(ic).Nome, New OmniaIS.RelStileTes(False, True))
                cop = New OmniaIS.RelTabCella(rig)
                cop.Inserisci(String.Format("{0}", mc.Configurazione(ic).NumRig))
                cop = New OmniaIS.RelTabCella(rig)
                cop.Inserisci(String.Format("{0}", mc.Configurazione(ic).NumCol))
                cop = New OmniaIS.RelTabCella(rig)
                ' Safety factors are plain numbers formatted with two decimals in the current
                ' culture, so 1.236 prints as "1.24".
                cop.Inserisci(String.Format("{0:N2}", mc.Configurazione(ic).RisSluFsCapPortPlatea))
                cop = New OmniaIS.RelTabCella(rig)
                cop.Inserisci(mc.Configurazione(ic).RisSleCedPlatea, OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniNumero)
                cop = New OmniaIS.RelTabCella(rig)
                cop.Inserisci(String.Format("{0:N2}", mc.Configurazione(ic).RisSluFsCapPortPali(i)))
                cop = New OmniaIS.RelTabCella(rig)
                ' The "isolated + interaction =" breakdown is written only when the total is
                ' positive and finite. For example, a total of 0 or +Infinity prints just that
                ' total, without the two parts.
                If mc.Configurazione(ic).RisSleCedPaliTot(i) > 0 AndAlso Not Double.IsInfinity(mc.Configurazione(ic).RisSleCedPaliTot(i)) Then
                    cop.Inserisci(mc.Configurazione(ic).RisSleCedPaliIsolato(i), OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniNumero)
                    cop.Inserisci("+")
                    cop.Inserisci(mc.Configurazione(ic).RisSleCedPaliInterazione(i), OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniNumero)
                    cop.Inserisci("=")
                End If
                cop.Inserisci(mc.Configurazione(ic).RisSleCedPaliTot(i), OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, umcon, optTestoSimboliMis.OpzioniNumero)
                cop = New OmniaIS.RelTabCella(rig)
                ' The configuration's default indexer supplies the value for pile type i, divided
                ' by 100 and printed with one decimal. A stored 2500 therefore shows as "25.0".
                ' Vtot is scaled the same way by 1000000.
                cop.Inserisci(String.Format("{0:N1}", mc.Configurazione(ic)(i) / 100))
                cop = New OmniaIS.RelTabCella(rig)
                cop.Inserisci(String.Format("{0:N1}", mc.Configurazione(ic).RisPaliVolume(i) / 1000000))
            Next

            rig = New OmniaIS.RelTabRiga(tab)
            cop = New OmniaIS.RelTabCella(rig)
            ' The legend cell spans all nine columns of the header. Adding or removing a column
            ' means updating this span and the legend text below.
            cop.IntervalloColonne = 9
            cop.Inserisci("n.rig. = n° di righe di pali")
            cop.Inserisci("  |  ")
            cop.Inserisci("n.col. = n° di colonne di pali")
            cop.Inserisci("  |  ")
            cop.Inserisci("f.s. platea = coeff. di sicurezza a capacità portante per platea senza pali")
            cop.Inserisci("  |  ")
            cop.Inserisci("ced. platea = cedimento atteso per platea senza pali")
            cop.Inserisci("  |  ")
            cop.Inserisci("f.s. pali = coeff. di sicurezza a capacità portante per platea su pali con azioni affidate ai soli pali")
            cop.Inserisci("  |  ")
            cop.Inserisci("ced. pali = cedimento atteso per platea su pali con azioni affidate ai soli pali (isolato+interazione)")
            cop.Inserisci("  |  ")
            cop.Inserisci("Ltot = lunghezza totale dei pali")
            cop.Inserisci("  |  ")
            cop.Inserisci("Vtot = volume totale dei pali")
            cop.Inserisci(".")

        Next

        ' The report is returned after the last pile type's table. If NumeroPali is zero, it ends
        ' at the raft-alone capacity paragraph.
        Return rel

    End Function

End Module
