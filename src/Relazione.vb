' Writes parts of a technical report into a RelRelazione from the data held in a DBPalificate:
' pile types, soil types and stratigraphies. Top-level routines add paragraphs, tables and images
' to rel in the order they run, so call order sets the order of the report. Row helpers fill one
' RelTabRiga cell by cell, and rel_dati_tipoterreno_ returns a table not yet attached that the
' caller inserts. Numbers and unit symbols are formatted through umcon with OpzTesto.Predefinito,
' and the rel_par_* flags switch optional tables and drawings on or off.
Imports IS_Esterni.verifiche
Imports IS_Esterni.GeoStab
Imports IS_Esterni.GeoPar
Imports OmniaIS.UMis
Imports OmniaIS
Partial Module Relazione
#Region "Relazione dati principali"

    ''' <summary>
    ''' Fills one table row for steel screw pile ipal (TipoPalo.PaloViteAcciaio). The pile has
    ''' tv2_connro(ipal) segments, and most cells list one value per segment joined by "|": three
    ''' segments give "v0|v1|v2". Cells are created in a fixed order, so this sequence sets the
    ''' column order of the table the row belongs to.
    ''' </summary>
    Private Sub rel_dati_pali_tv_riga(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione, tabr As OmniaIS.RelTabRiga, ByVal ipal As Integer)
        Dim optnum As UMis.OpzTesto = OpzTesto.Predefinito
        Dim tabc As RelTabCella
        'sigla
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tp3_sigla_palo_(TipoPalo.PaloViteAcciaio, ipal), New RelStileTes(False, True))
        'nome
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tp3_nome_palo_(TipoPalo.PaloViteAcciaio, ipal, True, True))
        ' With more than one segment the name cell gets a second line with the count, e.g. "(3
        ' tratti)". A single-segment pile shows only its name.
        If (db.tv2_connro(ipal) > 1) Then
            tabc.ACapo()
            tabc.Inserisci(String.Format("({0} tratti)", db.tv2_connro(ipal)))
        End If
        'inserisco i singoli diametri, separandoli con il carattere "|"
        tabc = New RelTabCella(tabr)
        Dim k As Integer
        ' The separator goes before every value except the first. With zero segments the loop body
        ' never runs and the cell stays empty, and the same holds for every per-segment loop
        ' below.
        For k = 0 To db.tv2_connro(ipal) - 1 Step 1
            If (k > 0) Then tabc.Inserisci("|")
            tabc.Inserisci(db.tv2_condi(ipal, k), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
        Next
        'inserisco i singoli diametri, separandoli con il carattere "|"
        tabc = New RelTabCella(tabr)
        ' This second per-segment calibre cell reads tv2_conde, while the cell above reads
        ' tv2_condi.
        For k = 0 To db.tv2_connro(ipal) - 1 Step 1
            If (k > 0) Then tabc.Inserisci("|")
            tabc.Inserisci(db.tv2_conde(ipal, k), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
        Next
        'spira
        tabc = New RelTabCella(tabr)
        For k = 0 To db.tv2_connro(ipal) - 1 Step 1
            If (k > 0) Then tabc.Inserisci("|")
            ' A segment without a spiral (tv3_concio_ha_spira_ False) prints "-" instead of a
            ' number, so the k-th entry still lines up with the k-th entry of the other
            ' per-segment cells.
            If (db.tv3_concio_ha_spira_(ipal, k)) Then
                tabc.Inserisci(db.tv2_conds(ipal, k), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
            Else
                tabc.Inserisci("-")
            End If
        Next
        'passo
        tabc = New RelTabCella(tabr)
        For k = 0 To db.tv2_connro(ipal) - 1 Step 1
            If (k > 0) Then tabc.Inserisci("|")
            ' The pitch follows the same rule as the spiral diameter: a number only for segments
            ' that have a spiral, "-" otherwise.
            If (db.tv3_concio_ha_spira_(ipal, k)) Then
                tabc.Inserisci(db.tv2_conps(ipal, k), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
            Else
                tabc.Inserisci("-")
            End If
        Next
        'altezza
        tabc = New RelTabCella(tabr)
        ' Heights: from the second segment on, each value follows a "|". Only the first segment
        ' can be prefixed by tv2_lta and "+", and only when tv2_lta is positive. For example
        ' lta=0.5 with heights 2 and 3 prints "0.5+2|3", in umcon units.
        For k = 0 To db.tv2_connro(ipal) - 1 Step 1
            If (k > 0) Then
                tabc.Inserisci("|")
                tabc.Inserisci(db.tv2_conh(ipal, k), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
            Else
                'primo tratto
                If (db.tv2_lta(ipal) > 0.0) Then
                    'palo con riporto eccentrico
                    tabc.Inserisci(db.tv2_lta(ipal), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
                    tabc.Inserisci("+")
                End If
                tabc.Inserisci(db.tv2_conh(ipal, k), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
            End If
        Next
        ' Multi-segment piles get a second line "tot=" with tv3_lunghezza_(ipal, True, False). A
        ' single-segment pile skips it.
        If (db.tv2_connro(ipal) > 1) Then
            tabc.ACapo()
            tabc.Inserisci("tot=")
            tabc.Inserisci(db.tv3_lunghezza_(ipal, True, False), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
        End If
        'peso totale del palo
        tabc = New RelTabCella(tabr)
        ' The weight is formatted with the PaloPeso tipology, not PaloCalibro, so it gets weight
        ' units.
        tabc.Inserisci(db.tv3_peso_(ipal, False), UMisConvenzioni.Tipologia.PaloPeso, umcon, optnum.OpzioniNumero)
        'acciaio tubo
        tabc = New RelTabCella(tabr)
        For k = 0 To db.tv2_connro(ipal) - 1 Step 1
            If (k > 0) Then tabc.Inserisci("|")
            tabc.Inserisci(db.no3_acc_tv_nome_(ipal, k, True, True))
        Next
        'acciaio spira
        tabc = New RelTabCella(tabr)
        ' The spiral steel name is printed only for segments with a spiral. Other segments show
        ' "-", as in the spiral diameter and pitch cells.
        For k = 0 To db.tv2_connro(ipal) - 1 Step 1
            If (k > 0) Then tabc.Inserisci("|")
            If (db.tv3_concio_ha_spira_(ipal, k)) Then
                tabc.Inserisci(db.no3_acc_tv_spi_nome_(ipal, k, True, True))
            Else
                tabc.Inserisci("-")
            End If
        Next
        'calcestruzzo
        tabc = New RelTabCella(tabr)
        ' The concrete cell holds a material name only when tv2_rcs(ipal) is True, otherwise " -
        ' ".
        If (db.tv2_rcs(ipal)) Then
            tabc.Inserisci(db.no3_cls_tv_nome_(ipal, True, True))
        Else
            tabc.Inserisci(" - ")
        End If
        'punta di infissione
        tabc = New RelTabCella(tabr)
        ' The tip is printed as three dimensions joined by "×" (ptl×pth×pts) when tv3_ha_punta_ is
        ' True, otherwise " - ".
        If (db.tv3_ha_punta_(ipal)) Then
            tabc.Inserisci(db.tv2_ptl(ipal), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
            tabc.Inserisci("×")
            tabc.Inserisci(db.tv2_pth(ipal), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
            tabc.Inserisci("×")
            tabc.Inserisci(db.tv2_pts(ipal), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
        Else
            tabc.Inserisci(" - ")
        End If

    End Sub


    ''' <summary>
    ''' Writes the generic pile section (TipoPalo.PaloGenerico). It starts with a sentence giving
    ''' how many types are used, then adds an optional summary table when rel_par_b8_ is True and an
    ''' optional drawing per used type when rel_par_b5_ is True. The two flags are checked
    ''' separately, so either part can appear without the other.
    ''' </summary>
    Private Sub rel_dati_pali_tg(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione)
        Dim optnum As UMis.OpzTesto = OpzTesto.Predefinito
        'numero totale dei pali generici utilizzati
        Dim numpg As Integer = db.pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloGenerico)
        ' A zero or negative count ends the routine before anything is added to rel, so the
        ' section is absent rather than empty.
        If (numpg <= 0) Then Exit Sub
        Dim par As RelEParagrafo
        par = New RelEParagrafo(rel)
        ' The wording follows the count: numpg=3 gives "...sono utilizzate 3 tipologie
        ' distinte...", and numpg=1 gives the fixed singular sentence.
        If (numpg > 1) Then
            par.Inserisci(String.Format("Nel progetto sono utilizzate {0} tipologie distinte di palo generico in C.A.", numpg))
        Else
            par.Inserisci("Nel progetto è utilizzata una sola tipologia di palo generico in C.A.")
        End If
        Dim tab As RelETabella
        Dim tabr As RelTabRiga
        'Dichiara il tipo di letturs e la tabella da utilizzare per la struttura
        Dim i As Integer
        ' Table layout: the first row is the header from rel_dati_pali_tg_titolo, then one row per
        ' used type from rel_dati_pali_tg_riga. Both helpers must add their cells in the same
        ' order, or values end up under the wrong heading.
        If (rel_par_b8_()) Then
            par = New RelEParagrafo(rel)
            tab = New RelETabella(rel)
            tabr = New RelTabRiga(tab)
            rel_dati_pali_tg_titolo(db, umcon, rel, tabr)
            'inserisci i dati delle pali in forma schematica
            For i = 0 To db.tg2_nro - 1 Step 1
                If (Not db.pm3_tipopalo_utilizzato_(TipoPalo.PaloGenerico, i)) Then Continue For
                tabr = New RelTabRiga(tab)
                rel_dati_pali_tg_riga(db, umcon, rel, tabr, i)
            Next
        End If
        Dim j As Integer
        If (rel_par_b5_()) Then
            'dati dettagliati 
            For j = 0 To db.tg2_nro - 1 Step 1
                ' Uses the same used-type filter as the table, so drawings are made only for types
                ' that are in use.
                If (Not db.pm3_tipopalo_utilizzato_(TipoPalo.PaloGenerico, j)) Then Continue For
                'Disegno della sezione
                par = New RelEParagrafo(rel)
                ' GetTempFileName creates an empty temporary file and returns its path.
                ' file_prop_tipopalo then writes the drawing of type j into it, using rel_par_b6_,
                ' rel_par_b7_, rel_par_i4_ and a white colour. RelEImmagine reads that path as a
                ' metafile.
                Dim file As String = IO.Path.GetTempFileName()
                file_prop_tipopalo(file, db, TipoPalo.PaloGenerico, j, rel_par_b6_(), rel_par_b7_(), rel_par_i4_(), Drawing.Color.White)
                ' The image is sized with RidottoSoloLarghezza and the rel_par_d0_/rel_par_d1_
                ' values. Its caption is the full pile name.
                Dim rimg As RelEImmagine = New RelEImmagine(file, OmniaIS.RelImmagine.RelImgFormato.MetaFile, RelStileImm.RelDimImmagine.RidottoSoloLarghezza, rel_par_d0_(), rel_par_d1_(), rel)
                rimg.DidInserisci(db.tp3_nome_palo_(TipoPalo.PaloGenerico, j, True, True))
                ' An empty paragraph is created on rel after each image as well as before it.
                par = New RelEParagrafo(rel)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Builds the header row for the generic pile table: nine light-gray cells in the same order
    ''' rel_dati_pali_tg_riga fills them. Where a column has units, the unit symbol from umcon
    ''' follows the label. For example "L" is followed by the PaloLunghezza symbol, so the header
    ''' matches the units of the values.
    ''' </summary>
    Private Sub rel_dati_pali_tg_titolo(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione, tabr As OmniaIS.RelTabRiga)
        Dim optnum As UMis.OpzTesto = OpzTesto.Predefinito
        Dim tabc As RelTabCella
        'sigla
        tabc = New RelTabCella(tabr)
        ' Each header cell gets its own style from StileCrea, and the background colour is then
        ' set on that style.
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Palo")
        'nome
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Nome")
        'diametro medio
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Ø med.")
        tabc.Inserisci(UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniSimbolo)
        'diametro base
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Ø bas.")
        tabc.Inserisci(UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniSimbolo)
        'lunghezza
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("L")
        tabc.Inserisci(UMisConvenzioni.Tipologia.PaloLunghezza, umcon, optnum.OpzioniSimbolo)
        'peso
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("W")
        tabc.Inserisci(UMisConvenzioni.Tipologia.PaloPeso, umcon, optnum.OpzioniSimbolo)
        'tipo di infissione
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Tipo")
        'calcestruzzo
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Cls")
        'acciaio
        tabc = New RelTabCella(tabr)
        tabc.StileCrea()
        tabc.Stile.SfoColore = Drawing.Color.LightGray
        tabc.Inserisci("Acc.")
    End Sub

    ''' <summary>
    ''' Fills one data row for generic pile ipal, cell for cell under the headers from
    ''' rel_dati_pali_tg_titolo. Each value is formatted with the same tipology its header uses for
    ''' the unit symbol (PaloCalibro, PaloLunghezza or PaloPeso).
    ''' </summary>
    Private Sub rel_dati_pali_tg_riga(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione, tabr As OmniaIS.RelTabRiga, ByVal ipal As Integer)
        Dim optnum As UMis.OpzTesto = OpzTesto.Predefinito
        Dim tabc As RelTabCella
        'sigla
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tp3_sigla_palo_(TipoPalo.PaloGenerico, ipal), New RelStileTes(False, True))
        'nome
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tp3_nome_palo_(TipoPalo.PaloGenerico, ipal, True, True))
        'diametro medio
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tg3_diametro_med_(ipal), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
        'diametro base
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tg3_diametro_qb_(ipal), UMisConvenzioni.Tipologia.PaloCalibro, umcon, optnum.OpzioniNumero)
        'lunghezza
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tg3_lunghezza_(ipal), UMisConvenzioni.Tipologia.PaloLunghezza, umcon, optnum.OpzioniNumero)
        'peso del palo
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.tg3_peso_(ipal), UMisConvenzioni.Tipologia.PaloPeso, umcon, optnum.OpzioniNumero)
        'tipo di infissione
        tabc = New RelTabCella(tabr)
        ' tg2_tip codes 0 to 3 map to the four installation labels. Any other code shows "ERRORE"
        ' in red, so bad data shows up in the report instead of stopping it.
        Select Case db.tg2_tip(ipal)
            Case 0
                tabc.Inserisci("Infisso")
            Case 1
                tabc.Inserisci("Trivellato")
            Case 2
                tabc.Inserisci("A elica continua")
            Case 3
                tabc.Inserisci("Iniettato in pressione")
            Case Else
                tabc.Inserisci("ERRORE", New RelStileTes(Drawing.Color.Red))
        End Select
        'calcestruzzo
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.no3_cls_tg_nome_(ipal, 0, True, True))
        'acciaio
        tabc = New RelTabCella(tabr)
        tabc.Inserisci(db.no3_bar_tg_nome_(ipal, 0, True, True))

    End Sub

    ''' <summary>
    ''' Soil data comes in two parts, soil types first and then stratigraphies. That call order is
    ''' the order in the report.
    ''' </summary>
    Private Sub rel_dati_strati(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione)
        '1)List delle tipologie di terreno stratigrafico definite
        rel_dati_strati_tipiterreno(db, umcon, rel)
        '2)List delle stratigrfie definite
        rel_dati_strati_stratigrafie(db, umcon, rel)
    End Sub

    ''' <summary>
    ''' Writes an introductory sentence that depends on the count, then one table per used soil
    ''' type.
    ''' </summary>
    Private Sub rel_dati_strati_tipiterreno(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione)
        Dim std As RelEParagrafo
        'controlla quante tp.terreno sono utilizzate
        Dim numt As Integer = db.pm3_numero_tipiterreno_utilizzati_(True)
        ' When no soil type is used, a red warning paragraph is written and the routine returns,
        ' so no sentence or table follows.
        If (numt <= 0) Then
            std = New RelEParagrafo(rel)
            std.Inserisci("ATTENZIONE: NON E' DEFINITO ALCUNA TIPOLOGIA DI TERRENO!", New RelStileTes(Drawing.Color.Red))
            Exit Sub
        End If
        ' numt=4 gives "Nel calcolo sono utilizzati 4 tipi di terreno..." built from three
        ' inserts. A count of 1 gives a fixed singular sentence.
        If (numt > 1) Then
            std = New RelEParagrafo(rel)
            std.Inserisci("Nel calcolo sono utilizzati ")
            std.Inserisci(String.Format("{0}", numt))
            std.Inserisci(" tipi di terreno, le cui caratteristiche sono di seguito elencate.")
        Else
            std = New RelEParagrafo(rel)
            std.Inserisci("Seguono le caratteristiche meccaniche del terreno utilizzato nei calcoli.")
        End If
        Dim tte As RelETabella
        Dim i As Integer
        ' Scans every defined soil type (tt2_nro) and keeps those for which
        ' st3_tipoterreno_utilizzato_(i, True) is True. Each table comes back from
        ' rel_dati_tipoterreno_ not yet attached and is appended with EleInserisci.
        For i = 0 To db.tt2_nro - 1 Step 1
            If (Not db.st3_tipoterreno_utilizzato_(i, True)) Then Continue For
            tte = rel_dati_tipoterreno_(db, umcon, i)
            rel.EleInserisci(tte)
        Next i

    End Sub

    ''' <summary>
    ''' Same pattern for stratigraphies: a warning or an introductory sentence, then one table per
    ''' used stratigraphy. When rel_par_b9_ is True, a drawing follows each table.
    ''' </summary>
    Private Sub rel_dati_strati_stratigrafie(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione)
        Dim std As RelEParagrafo
        'controlla quante stratigrafie sono utilizzate
        Dim numt As Integer = db.pm3_numero_stratigrafie_utilizzate_
        ' When no stratigraphy is used, a red warning is written and nothing else.
        If (numt <= 0) Then
            std = New RelEParagrafo(rel)
            std.Inserisci("ATTENZIONE: NON E' DEFINITA ALCUNA STRATIGRAFIA!", New RelStileTes(Drawing.Color.Red))
            Exit Sub
        End If
        If (numt > 1) Then
            std = New RelEParagrafo(rel)
            std.Inserisci("Nel calcolo sono utilizzate ")
            std.Inserisci(String.Format("{0}", numt))
            std.Inserisci(" stratigrafie, le cui caratteristiche sono di seguito elencate.")
        Else
            std = New RelEParagrafo(rel)
            std.Inserisci("Seguono le caratteristiche della stratigrafia utilizzata nei calcoli.")
        End If
        Dim te2 As RelETabella
        Dim i As Integer
        For i = 0 To db.st2_nro - 1 Step 1
            If (Not db.pm3_stratigrafia_utilizzata_(i)) Then Continue For

            ' The table comes back not yet attached and is appended here, so it sits right after
            ' the previous content of rel.
            te2 = rel_dati_stratigrafia_(db, umcon, i)
            rel.EleInserisci(te2)

            ' The drawing is created inside the same iteration, so each drawing follows its own
            ' stratigraphy's table and comes before the next one.
            If (rel_par_b9_()) Then
                std = New RelEParagrafo(rel)

                Dim file As String = IO.Path.GetTempFileName()
                ' Same temp-file route as the pile drawings: file_prop_stratigrafia writes
                ' stratigraphy i into the new temp file using rel_par_b10_, rel_par_b11_ and
                ' rel_par_i4_. The image is then captioned with the stratigraphy name.
                file_prop_stratigrafia(file, db, i, rel_par_b10_(), rel_par_b11_(), rel_par_i4_, Drawing.Color.White)
                Dim rimg As RelEImmagine = New RelEImmagine(file, OmniaIS.RelImmagine.RelImgFormato.MetaFile, RelStileImm.RelDimImmagine.RidottoSoloLarghezza, rel_par_d0_(), rel_par_d1_(), rel)
                rimg.DidInserisci(db.st3_nome_stratigrafia_(i, True, True))
                std = New RelEParagrafo(rel)
            End If
        Next
    End Sub

#End Region

#Region "Relazione dati comuni"

    ''' <summary>
    ''' Returns a new table for soil type pter that is not yet attached to any report; callers add
    ''' it with EleInserisci. Layout uses six columns. Row 1 has the code plus a name/class cell
    ''' spanning 5. Rows 2 and 3 hold six labels and six values. Row 4 has three modulus/velocity
    ''' labels plus "Liquefazione" spanning 3. Row 5 has their values and a susceptibility sentence.
    ''' An optional last row holds the description across all 6 columns.
    ''' </summary>
    Friend Function rel_dati_tipoterreno_(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal pter As Integer) As RelETabella
        Dim optnum As UMis.OpzTesto = OpzTesto.Predefinito

        Dim res As RelETabella = Nothing
        Dim r As RelTabRiga = Nothing
        Dim c As RelTabCella = Nothing

        'creazione della tabella
        res = New RelETabella()
        r = New RelTabRiga(res)
        'sigla
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray
        c.Inserisci(db.tt3_sigla_terreno_(pter), New RelStileTes(False, True))
        'nome
        c.IntervalloColonne = 1
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray

        ' A non-empty name goes on its own line above the classification, and an empty name adds
        ' no blank line.
        If Not String.IsNullOrEmpty(db.tt2_nome(pter)) Then
            c.Inserisci(db.tt2_nome(pter))
            c.ACapo()
        End If

        ' The classification depends on tt2_tip. Loose soils show the subgroup description of
        ' tt2_tecl. Rocky soils show the continuity class and the strength class, separated by a
        ' space. Any other type shows " - ".
        Select Case db.tt2_tip(pter)
            Case OmniaIS.Geo.TipoTerreno.Sciolto
                c.Inserisci(OmniaIS.GeoClasseTerreno.DescrizioneSottoGruppo(db.tt2_tecl(pter), True))
            Case OmniaIS.Geo.TipoTerreno.Roccioso
                c.Inserisci(OmniaIS.GeoClasseRoccia.DescrizioneClasseContinuita(db.tt2_roco(pter)))
                c.Inserisci(" ")
                c.Inserisci(OmniaIS.GeoClasseRoccia.DescrizioneClasseResistenza(db.tt2_rore(pter), True))
            Case Else
                c.Inserisci(" - ")
        End Select
        ' A span of 5 makes row 1 cover 1+5=6 columns, the same width as the six-cell rows that
        ' follow.
        c.IntervalloColonne = 5
        'la seconda riga dovrà contenere le grndezze
        r = New RelTabRiga(res)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray
        ' Each label is built from pieces: a base letter, sometimes in the Greek character style,
        ' then a subscript, then the unit symbol for that tipology from umcon.
        c.Inserisci("g", RelStileTes.RelCarTipo.Greca)
        c.Inserisci("d", RelStileTes.RelPosTesto.Pedice)
        c.Inserisci(UMisConvenzioni.Tipologia.TerrenoPesoSpecifico, umcon, optnum.OpzioniSimbolo)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray
        c.Inserisci("g", RelStileTes.RelCarTipo.Greca)
        c.Inserisci("t", RelStileTes.RelPosTesto.Pedice)
        c.Inserisci(UMisConvenzioni.Tipologia.TerrenoPesoSpecifico, umcon, optnum.OpzioniSimbolo)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray
        c.Inserisci("c'")
        c.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
        c.Inserisci(UMisConvenzioni.Tipologia.TerrenoPRT, umcon, optnum.OpzioniSimbolo)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray
        c.Inserisci("j", RelStileTes.RelCarTipo.Greca)
        c.Inserisci("'")
        c.Inserisci("k", RelStileTes.RelPosTesto.Pedice)
        ' The angle unit always uses the SI system, whatever umcon says. The values at the phi
        ' column use the same, so label and numbers agree.
        c.Inserisci(UMisGrandezza.AngoloPiano, UMisSistema.SistemaSI, optnum.OpzioniSimbolo)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray
        c.Inserisci("s")
        c.Inserisci("u,k", RelStileTes.RelPosTesto.Pedice)
        c.Inserisci(UMisConvenzioni.Tipologia.TerrenoPRT, umcon, optnum.OpzioniSimbolo)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray
        c.Inserisci("q")
        c.Inserisci("u,k", RelStileTes.RelPosTesto.Pedice)
        c.Inserisci(UMisConvenzioni.Tipologia.TerrenoPRT, umcon, optnum.OpzioniSimbolo)
        'valori delle grandezze
        r = New RelTabRiga(res)
        'gd
        c = New RelTabCella(r)
        c.Inserisci(db.tt2_gd(pter), UMisConvenzioni.Tipologia.TerrenoPesoSpecifico, umcon, optnum.OpzioniNumero)
        'gt
        c = New RelTabCella(r)
        c.Inserisci(db.tt2_gt(pter), UMisConvenzioni.Tipologia.TerrenoPesoSpecifico, umcon, optnum.OpzioniNumero)
        'coesione efficace
        c = New RelTabCella(r)
        ' Cohesion and friction angle both use the count tt2_nvcfi, so their cells list matching
        ' pairs. nvcfi=2 gives "c0|c1" here and "fi0|fi1" in the next cell, and zero gives " - "
        ' in both.
        If (db.tt2_nvcfi(pter) <= 0) Then
            c.Inserisci(" - ")
        Else
            Dim i As Integer
            For i = 0 To db.tt2_nvcfi(pter) - 1 Step 1
                If (i > 0) Then
                    c.Inserisci("|")
                End If
                c.Inserisci(db.tt2_c(pter, i), UMisConvenzioni.Tipologia.TerrenoPRT, umcon, optnum.OpzioniNumero)
            Next
        End If
        'angolo di attrito interno
        c = New RelTabCella(r)
        If (db.tt2_nvcfi(pter) <= 0) Then
            c.Inserisci(" - ")
        Else
            Dim i As Integer
            For i = 0 To db.tt2_nvcfi(pter) - 1 Step 1
                If (i > 0) Then
                    c.Inserisci("|")
                End If
                c.Inserisci(db.tt2_fi(pter, i), OmniaIS.UMisGrandezza.AngoloPiano, OmniaIS.UMisSistema.SistemaSI, optnum.OpzioniNumero)
            Next
        End If
        'resistenza non drenata
        c = New RelTabCella(r)
        ' Undrained strength has its own count tt2_nvsu, so its number of values can differ from
        ' the cohesion/angle pairs.
        If (db.tt2_nvsu(pter) <= 0) Then
            c.Inserisci(" - ")
        Else
            Dim i As Integer
            For i = 0 To db.tt2_nvsu(pter) - 1 Step 1
                If (i > 0) Then
                    c.Inserisci("|")
                End If
                c.Inserisci(db.tt2_su(pter, i), UMisConvenzioni.Tipologia.TerrenoPRT, umcon, optnum.OpzioniNumero)
            Next
        End If
        'resistenza a compressione
        c = New RelTabCella(r)
        ' Compressive strength uses its own count tt2_nvqum, with " - " when the count is zero or
        ' less.
        If (db.tt2_nvqum(pter) <= 0) Then
            c.Inserisci(" - ")
        Else
            Dim i As Integer
            For i = 0 To db.tt2_nvqum(pter) - 1 Step 1
                If (i > 0) Then
                    c.Inserisci("|")
                End If
                c.Inserisci(db.tt2_qum(pter, i), UMisConvenzioni.Tipologia.TerrenoPRT, umcon, optnum.OpzioniNumero)
            Next
        End If
        '-- LIQUEFAZIONE 
        'linea delle denominazioni 
        r = New RelTabRiga(res)
        'moduli e velocità
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray
        c.Inserisci("E")
        c.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        c.Inserisci(UMisConvenzioni.Tipologia.TerrenoPRT, umcon, optnum.OpzioniSimbolo)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray
        c.Inserisci("G")
        c.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        c.Inserisci(UMisConvenzioni.Tipologia.TerrenoPRT, umcon, optnum.OpzioniSimbolo)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray
        c.Inserisci("V")
        c.Inserisci("s", RelStileTes.RelPosTesto.Pedice)
        ' The velocity label uses the fixed SI system, matching the converted value written in row
        ' 5.
        c.Inserisci(UMisGrandezza.Velocita, UMisSistema.SistemaSI, optnum.OpzioniSimbolo)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Drawing.Color.LightGray
        ' A span of 3 makes this row 3+3=6 columns wide.
        c.IntervalloColonne = 3
        c.Inserisci("Liquefazione")

        '-- 
        'linea dei valori
        r = New RelTabRiga(res)
        'Eliq
        c = New RelTabCella(r)
        c.Inserisci(db.tt2_mode1(pter), UMisConvenzioni.Tipologia.TerrenoPRT, umcon, optnum.OpzioniNumero)
        'Gliq
        c = New RelTabCella(r)
        c.Inserisci(db.tt2_modg1(pter), UMisConvenzioni.Tipologia.TerrenoPRT, umcon, optnum.OpzioniNumero)
        'Vliq
        c = New RelTabCella(r)
        ' tt2_vs is converted from UMis.UnitaVelocita.Mp_d to Mp_s before it is shown in SI
        ' velocity units, matching the label row.
        c.Inserisci(UMis.ConvertiVelocita(db.tt2_vs(pter), UMis.UnitaVelocita.Mp_d, UMis.UnitaVelocita.Mp_s), UMisGrandezza.Velocita, UMisSistema.SistemaSI, optnum.OpzioniNumero)
        'descrizione
        c = New RelTabCella(r)
        ' The sentence cell spans 3 so it sits under the "Liquefazione" label.
        c.IntervalloColonne = 3
        ' Only tt2_liqu equal to 0 gives the "not susceptible" text. Any other value, including
        ' negative ones, gives the susceptible sentence.
        If (db.tt2_liqu(pter) = 0) Then
            c.Inserisci("Questo terreno non è suscettibile di liquefazione.")
        Else
            c.Inserisci("Questo terreno, in condizioni opportune, è suscettibile di liquefazione.")
        End If

        '--   End liquefazione

        If (Not String.IsNullOrEmpty(db.tt2_desc(pter))) Then
            ' The description row is added only when tt2_desc is non-empty. It spans all 6
            ' columns, with a label in the RelStileTes(False, True) style, a space, and then the
            ' text.
            r = New RelTabRiga(res)
            c = New RelTabCella(r)
            c.IntervalloColonne = 6
            c.Inserisci("Descrizione:", New RelStileTes(False, True))
            c.Inserisci(" ")
            c.Inserisci(db.tt2_desc(pter))
        End If

        Return res
    End Function

#End Region



End Module
