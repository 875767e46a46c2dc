' Builds parts of a pile-foundation report: a table of the applied actions, a bill-of-quantities
' table for the pile types in use, and a summary of pile typologies. rel_dati_azioni and
' rel_calc_tipologie add paragraphs and tables straight to the RelRelazione they receive.
' rel_computo_pali instead builds a standalone RelETabella and returns it, or Nothing, to its
' caller. It walks the four pile-type collections in a fixed order and hands each used definition
' to a per-type row routine, which fills seven cells to match the seven-column header. Every
' routine reads from DBPalificate and formats numbers through UMisConvenzioni, so each value
' matches the unit symbol in its header.
Imports OmniaIS
Imports ObteRo.Module1

Partial Module Relazione

#Region "Progetto: modello di calcolo - Dati di input"

    ''' <summary>
    ''' Picks the table layout from db.cc2_orso. With PuntiMaglia, the rows are grouped: one
    ''' spanning row per point, then one spanning row per case, then one data row per session. For
    ''' example, 2 points and 3 cases of 2 sessions each give 2 + 2*3 + 2*3*2 = 20 rows under the
    ''' header. With EntitaOscura there are no grouping rows. Any other value produces only a red
    ''' error paragraph.
    ''' </summary>
    Private Sub rel_dati_azioni(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione)

        ' Default text options, shared by the whole table: OpzioniSimbolo formats the unit symbols
        ' in the header cells and OpzioniNumero formats the numeric data cells.
        Dim oppt As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tbe As RelETabella = Nothing
        Dim tbr As RelTabRiga = Nothing
        Dim tbc As RelTabCella = Nothing
        Dim P As RelEParagrafo = Nothing

        ' Each branch builds its own paragraph and table, so only one action table is ever added
        ' per call.
        If db.cc2_orso = OrigineSollecitazioni.PuntiMaglia Then

            P = New RelEParagrafo(rel)
            P.Inserisci("Le azioni sono applicate direttamente in testa ai pali, espresse rispetto al sistema di riferimento globale.")

            ' The table is built with rel, which attaches it to the report at once. The header row
            ' has nine cells and each data row below must also add nine, or the columns drift out
            ' of line.
            tbe = New RelETabella(rel)
            tbr = New RelTabRiga(tbe)
            tbc = New RelTabCella(tbr)
            ' Each header cell calls StileCrea before its Stile is set, and this pattern is
            ' repeated for every shaded cell in the file.
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("Punto")
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("Caso")
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("Ses.")
            tbc = New RelTabCella(tbr)
            ' A column label is made of three pieces: the base letter, the component letter in
            ' superscript, and the unit symbol for the quantity type. This one reads as N, then
            ' superscript z, then the force unit.
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("N") : tbc.Inserisci("z", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniSimbolo)
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("V") : tbc.Inserisci("x", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniSimbolo)
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("V") : tbc.Inserisci("y", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniSimbolo)
            tbc = New RelTabCella(tbr)
            ' Moment columns use ForzaLunghezza, so their symbol is a force-times-length unit, not
            ' a plain force unit.
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("M") : tbc.Inserisci("x", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniSimbolo)
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("M") : tbc.Inserisci("y", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniSimbolo)
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("T") : tbc.Inserisci("z", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniSimbolo)

            ' All loops run from 0 to count - 1, so a count of zero skips the body and leaves just
            ' the header row.
            For ipm As Integer = 0 To db.pm2_nro - 1

                tbr = New RelTabRiga(tbe)
                tbc = New RelTabCella(tbr)
                ' IntervalloColonne = 9 makes this label span the whole nine-column width. Its
                ' text is bold through the RelStileTes(False, True) style.
                tbc.IntervalloColonne = 9 : tbc.Inserisci("Punto maglia:" & db.pm3_nome_punto_(ipm, True, True), New RelStileTes(False, True))

                For ica As Integer = 0 To db.cc2_nro - 1

                    tbr = New RelTabRiga(tbe)
                    tbc = New RelTabCella(tbr)
                    ' The leading spaces indent the case label under its point heading, because
                    ' both headings sit in the same single spanning cell layout.
                    tbc.IntervalloColonne = 9 : tbc.Inserisci("    Caso: " & db.cc3_nome_caso_(ica, True, True), New RelStileTes(False, True))

                    ' The session count comes per case from cc2_nses(ica). A case with zero
                    ' sessions still gets its heading row but no data rows.
                    For ise As Integer = 0 To db.cc2_nses(ica) - 1

                        tbr = New RelTabRiga(tbe)
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.pm3_sigla_punto_(ipm))
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.cc3_sigla_caso_(ica))
                        tbc = New RelTabCella(tbr)
                        ' The session index is shown 1-based, so the inner loop's ise = 0 appears
                        ' as "1".
                        tbc.Inserisci(String.Format("{0}", ise + 1))
                        tbc = New RelTabCella(tbr)
                        ' The cc3_soll_pm_* accessors are indexed as (case, session, point), which
                        ' is not the nesting order of the loops (point, case, session).
                        tbc.Inserisci(db.cc3_soll_pm_Nz_(ica, ise, ipm), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)
                        tbc = New RelTabCella(tbr)
                        ' The Vx and Vy header columns are filled from the Nx and Ny accessors,
                        ' and the T column is filled from Mz. Keep this value order if columns are
                        ' reordered.
                        tbc.Inserisci(db.cc3_soll_pm_Nx_(ica, ise, ipm), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.cc3_soll_pm_Ny_(ica, ise, ipm), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.cc3_soll_pm_Mx_(ica, ise, ipm), UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniNumero)
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.cc3_soll_pm_My_(ica, ise, ipm), UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniNumero)
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.cc3_soll_pm_Mz_(ica, ise, ipm), UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniNumero)

                    Next ise
                Next ica
            Next ipm

        ElseIf db.cc2_orso = OrigineSollecitazioni.EntitaOscura Then

            ' Same nine-column header as the branch above, but the first column holds a 1-based
            ' ipv index instead of a point label.
            P = New RelEParagrafo(rel)
            P.Inserisci("Le azioni sono applicate sulla fondazione, espresse rispetto al sistema di riferimento globale.")

            tbe = New RelETabella(rel)
            tbr = New RelTabRiga(tbe)
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("Punto")
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("Caso")
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("Ses.")
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("N") : tbc.Inserisci("z", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniSimbolo)
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("V") : tbc.Inserisci("x", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniSimbolo)
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("V") : tbc.Inserisci("y", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniSimbolo)
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("M") : tbc.Inserisci("x", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniSimbolo)
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("M") : tbc.Inserisci("y", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniSimbolo)
            tbc = New RelTabCella(tbr)
            tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("T") : tbc.Inserisci("z", RelStileTes.RelPosTesto.Apice) : tbc.Inserisci(UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniSimbolo)

            ' Rows are produced flat, ordered by ipv, then case, then session. The row count is
            ' eo2_npas times the sum of cc2_nses over all cases.
            For ipv As Integer = 0 To db.eo2_npas - 1

                For ica As Integer = 0 To db.cc2_nro - 1

                    For ise As Integer = 0 To db.cc2_nses(ica) - 1

                        tbr = New RelTabRiga(tbe)
                        tbc = New RelTabCella(tbr)
                        ' Printed as ipv + 1, so the first entry in the Punto column reads "1".
                        tbc.Inserisci(String.Format("{0}", ipv + 1))
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.cc3_sigla_caso_(ica))
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(String.Format("{0}", ise + 1))
                        tbc = New RelTabCella(tbr)
                        ' The cc3_soll_eo_* accessors take (case, session, ipv), which mirrors the
                        ' point-maglia accessors with ipv in the point position.
                        tbc.Inserisci(db.cc3_soll_eo_Nz_(ica, ise, ipv), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.cc3_soll_eo_Nx_(ica, ise, ipv), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.cc3_soll_eo_Ny_(ica, ise, ipv), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.cc3_soll_eo_Mx_(ica, ise, ipv), UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniNumero)
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.cc3_soll_eo_My_(ica, ise, ipv), UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniNumero)
                        tbc = New RelTabCella(tbr)
                        tbc.Inserisci(db.cc3_soll_eo_Mz_(ica, ise, ipv), UMisConvenzioni.Tipologia.ForzaLunghezza, umcon, oppt.OpzioniNumero)

                    Next ise
                Next ica
            Next ipv

        Else

            ' Any other cc2_orso value reaches this branch: it adds a red error paragraph and no
            ' table.
            P = New RelEParagrafo(rel)
            P.Inserisci("ERRORE: AZIONI NON DEFINITE", New RelStileTes(Drawing.Color.Red))

        End If


    End Sub

    ''' <summary>
    ''' Returns Nothing before building anything when pm3_numero_tipopalo_utilizzati_ is zero or
    ''' less for all four pile types, so callers must handle a Nothing result. Otherwise it returns
    ''' a table of title, two header rows, one row per used pile definition, and a legend row.
    ''' </summary>
    Friend Function rel_computo_pali(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni) As RelETabella

        Dim oppt As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        '      Tipo
        If db.pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloCircolareCA) <= 0 AndAlso
           db.pm3_numero_tipopalo_utilizzati_(TipoPalo.Micropalo) <= 0 AndAlso
           db.pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloViteAcciaio) <= 0 AndAlso
           db.pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloGenerico) <= 0 Then Return Nothing

        Dim tbe As RelETabella = Nothing
        Dim tbr As RelTabRiga = Nothing
        Dim tbc As RelTabCella = Nothing

        ' Built without a RelRelazione, so the table is not attached to any report here; the
        ' caller decides where it goes.
        tbe = New RelETabella()

        tbr = New RelTabRiga(tbe)
        tbc = New RelTabCella(tbr)
        ' The title cell spans all seven columns, so it fits the width that the header and data
        ' rows define.
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.IntervalloColonne = 7 : tbc.Inserisci("Computo Metrico Estimativo")

        tbr = New RelTabRiga(tbe)
        tbc = New RelTabCella(tbr)
        ' RigaInf = False here and RigaSup = False on "dei lavori" below drop the border between
        ' the two cells, so "Designazione dei lavori" reads as one two-line label.
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Stile.RigaInf = False : tbc.Inserisci("Designazione")
        tbc = New RelTabCella(tbr)
        ' Dimensioni spans the four per-unit columns (par.ug., Ø, L, W) and Quantità spans the two
        ' total columns (L, W). With Designazione that makes 1 + 4 + 2 = 7 columns.
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.IntervalloColonne = 4 : tbc.Inserisci("Dimensioni")
        tbc = New RelTabCella(tbr)
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.IntervalloColonne = 2 : tbc.Inserisci("Quantità")

        tbr = New RelTabRiga(tbe)
        tbc = New RelTabCella(tbr)
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Stile.RigaSup = False : tbc.Inserisci("dei lavori")
        tbc = New RelTabCella(tbr)
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("par.ug.")
        tbc = New RelTabCella(tbr)
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("Ø") : tbc.Inserisci(UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, oppt.OpzioniSimbolo)
        tbc = New RelTabCella(tbr)
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("L") : tbc.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, oppt.OpzioniSimbolo)
        tbc = New RelTabCella(tbr)
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("W") : tbc.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniSimbolo)
        tbc = New RelTabCella(tbr)
        ' The second L and W pair holds the totals, which the row routines compute as count times
        ' unit value.
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("L") : tbc.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, oppt.OpzioniSimbolo)
        tbc = New RelTabCella(tbr)
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("W") : tbc.Inserisci(UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniSimbolo)

        '    Pali circolari in c.a.
        For ipal As Integer = 0 To db.tc2_nro - 1

            ' Definitions that pm3_tipopalo_utilizzato_ reports as unused are skipped, so only
            ' used ones get a row. Rows appear in block order: circular concrete piles, then
            ' micropiles, then screw piles, then generic piles.
            If Not db.pm3_tipopalo_utilizzato_(TipoPalo.PaloCircolareCA, ipal) Then Continue For

            ' The row is attached to tbe before the helper fills it. The helper must add exactly
            ' seven cells to match the header.
            tbr = New RelTabRiga(tbe)

            rel_computo_pali_tc_riga(db, umcon, tbr, ipal)

        Next ipal

        '    Micropali
        For ipal As Integer = 0 To db.tm2_nro - 1

            If Not db.pm3_tipopalo_utilizzato_(TipoPalo.Micropalo, ipal) Then Continue For

            tbr = New RelTabRiga(tbe)

            ' The micropile routine takes the same arguments as the others, but its ipal indexes
            ' the tm2 collection, not the tc2 one.
            rel_computo_pali_tm_riga(db, umcon, tbr, ipal)

        Next ipal

        '    Pali a vite in acciaio
        For ipal As Integer = 0 To db.tv2_nro - 1

            If Not db.pm3_tipopalo_utilizzato_(TipoPalo.PaloViteAcciaio, ipal) Then Continue For

            tbr = New RelTabRiga(tbe)

            rel_computo_pali_tv_riga(db, umcon, tbr, ipal)

        Next ipal

        '    Pali generici
        For ipal As Integer = 0 To db.tg2_nro - 1

            If Not db.pm3_tipopalo_utilizzato_(TipoPalo.PaloGenerico, ipal) Then Continue For

            tbr = New RelTabRiga(tbe)

            rel_computo_pali_tg_riga(db, umcon, tbr, ipal)

        Next ipal

        '   Simbologia
        tbr = New RelTabRiga(tbe)
        ' The legend cell spans all seven columns and explains the abbreviations used in the
        ' header, separated by " | ".
        tbc = New RelTabCella(tbr)
        tbc.IntervalloColonne = 7
        tbc.Inserisci(String.Format("{0} = {1}", "par.ug.", "parti uguali"))
        tbc.Inserisci("  |  ")
        tbc.Inserisci(String.Format("{0} = {1}", "Ø", "Diametro"))
        tbc.Inserisci("  |  ")
        tbc.Inserisci(String.Format("{0} = {1}", "L", "Lunghezza"))
        tbc.Inserisci("  |  ")
        tbc.Inserisci(String.Format("{0} = {1}", "W", "Peso"))

        ' The table is returned even if every loop skipped all its entries, though the guard above
        ' makes that unlikely.
        Return tbe

    End Function
    ''' <summary>
    ''' Fills one row for a circular reinforced-concrete pile definition. The description comes from
    ''' tc2_tip, and an unmatched type prints "ERRORE". The count npt is how many times this
    ''' definition is used, and it scales both totals.
    ''' </summary>
    Private Sub rel_computo_pali_tc_riga(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal tabr As RelTabRiga, ByVal ipal As Integer)

        Dim oppt As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tbc As RelTabCella = Nothing

        Dim npt As Integer = db.pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloCircolareCA, ipal)

        Dim cs0 As String = String.Empty

        '   Tipo
        Select Case db.tc2_tip(ipal)
            Case TipologiaPaloC.Infisso
                cs0 = "Palo infisso, in C.A."
            Case TipologiaPaloC.TrivellatoACorona
                cs0 = "Palo trivellato, in C.A."
            Case TipologiaPaloC.EliocaContinua
                cs0 = "Palo ad elica continua, in C.A."
            Case Else : cs0 = "ERRORE"
        End Select

        '      Designazione
        tbc = New RelTabCella(tabr) : tbc.Inserisci(cs0, New RelStileTes(False, True))
        tbc = New RelTabCella(tabr) : tbc.Inserisci(String.Format("{0}", npt))
        tbc = New RelTabCella(tabr)
        ' When both diameters are equal, one value is printed. Otherwise each bound is formatted
        ' with TestoNumero and the two are joined with "÷", giving text such as "a÷b". This range
        ' path does not pass umcon.
        If db.tc2_db0(ipal) = db.tc2_db1(ipal) Then
            tbc.Inserisci(db.tc2_db0(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, oppt.OpzioniNumero)
        Else
            Dim s1 As String = g_dp.UnitaMisura.TestoNumero(db.tc2_db0(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, oppt.OpzioniNumero)
            Dim s2 As String = g_dp.UnitaMisura.TestoNumero(db.tc2_db1(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, oppt.OpzioniNumero)
            tbc.Inserisci(String.Format("{0}÷{1}", s1, s2))
        End If
        tbc = New RelTabCella(tabr) : tbc.Inserisci(db.tc2_lun(ipal), UMisConvenzioni.Tipologia.Lunghezza, umcon, oppt.OpzioniNumero)
        '      Peso
        tbc = New RelTabCella(tabr) : tbc.Inserisci(db.tc3_peso_(ipal), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)
        ' Totals are the count times the unit value. For example, npt = 4 with a length of 12 and
        ' a weight of 30 gives 48 and 120, in the same units as the unit columns.
        tbc = New RelTabCella(tabr) : tbc.Inserisci(npt * db.tc2_lun(ipal), UMisConvenzioni.Tipologia.Lunghezza, umcon, oppt.OpzioniNumero)
        tbc = New RelTabCella(tabr) : tbc.Inserisci(npt * db.tc3_peso_(ipal), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)

    End Sub
    ''' <summary>
    ''' Fills one row for a micropile definition. The description depends on the injection type in
    ''' tm2_tinr, and an unmatched type prints "ERRORE". The diameter comes from tm2_dpr.
    ''' </summary>
    Private Sub rel_computo_pali_tm_riga(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal tabr As RelTabRiga, ByVal ipal As Integer)

        Dim oppt As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tbc As RelTabCella = Nothing

        Dim npt As Integer = db.pm3_numero_tipopalo_utilizzati_(TipoPalo.Micropalo, ipal)

        Dim cs0 As String = String.Empty

        '   Tipo
        Select Case db.tm2_tinr(ipal)
            Case TipoIniezioneMicropalo.ColaturaAGravita
                cs0 = "Micropalo iniettato per colatura a gravità"
            Case TipoIniezioneMicropalo.DebolePressione
                cs0 = "Micropalo iniettato a debole pressione"
            Case TipoIniezioneMicropalo.IniezioneIGU
                cs0 = "Micropalo iniettato con metodo IGU"
            Case TipoIniezioneMicropalo.IniezioneIRS
                cs0 = "Micropalo iniettato con metodo IRS"
            Case Else : cs0 = "ERRORE"
        End Select

        ' When some segments are injected at specific pressures, their count is added to the
        ' description. For example, tm2_ntri = 3 adds ". Il palo presenta 3 tratti iniettati con
        ' pressioni specifiche.".
        If db.tm2_ntri(ipal) > 0 Then
            cs0 &= String.Format(". Il palo presenta {0} tratti iniettati con pressioni specifiche.", db.tm2_ntri(ipal))
        End If

        '      Designazione
        tbc = New RelTabCella(tabr) : tbc.Inserisci(cs0, New RelStileTes(False, True))
        tbc = New RelTabCella(tabr) : tbc.Inserisci(String.Format("{0}", npt))
        tbc = New RelTabCella(tabr) : tbc.Inserisci(db.tm2_dpr(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, oppt.OpzioniNumero)
        tbc = New RelTabCella(tabr) : tbc.Inserisci(db.tm2_lun(ipal), UMisConvenzioni.Tipologia.Lunghezza, umcon, oppt.OpzioniNumero)
        '      Peso
        tbc = New RelTabCella(tabr) : tbc.Inserisci(db.tm3_peso_(ipal, True), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)
        tbc = New RelTabCella(tabr) : tbc.Inserisci(npt * db.tm2_lun(ipal), UMisConvenzioni.Tipologia.Lunghezza, umcon, oppt.OpzioniNumero)
        tbc = New RelTabCella(tabr) : tbc.Inserisci(npt * db.tm3_peso_(ipal, True), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)

    End Sub
    ''' <summary>
    ''' Fills one row for a steel screw or tubular pile definition. tv3_ha_spira_ picks the
    ''' description, and the diameter shown is tv3_diametro_med_.
    ''' </summary>
    Private Sub rel_computo_pali_tv_riga(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal tabr As RelTabRiga, ByVal ipal As Integer)

        Dim oppt As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tbc As RelTabCella = Nothing

        Dim npt As Integer = db.pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloViteAcciaio, ipal)

        Dim cs0 As String = String.Empty

        '   Tipo
        If db.tv3_ha_spira_(ipal) Then
            cs0 = "Palo a vite"
        Else
            cs0 = "Palo tubolare in acciaio"
        End If

        '      Designazione
        tbc = New RelTabCella(tabr) : tbc.Inserisci(cs0, New RelStileTes(False, True))
        tbc = New RelTabCella(tabr) : tbc.Inserisci(String.Format("{0}", npt))
        tbc = New RelTabCella(tabr) : tbc.Inserisci(db.tv3_diametro_med_(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, oppt.OpzioniNumero)
        ' Length uses tv3_lunghezza_(ipal, True, False). The total length below repeats the same
        ' arguments, which keeps the two columns consistent.
        tbc = New RelTabCella(tabr) : tbc.Inserisci(db.tv3_lunghezza_(ipal, True, False), UMisConvenzioni.Tipologia.Lunghezza, umcon, oppt.OpzioniNumero)
        '      Peso
        tbc = New RelTabCella(tabr) : tbc.Inserisci(db.tv3_peso_(ipal, True), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)
        tbc = New RelTabCella(tabr) : tbc.Inserisci(npt * db.tv3_lunghezza_(ipal, True, False), UMisConvenzioni.Tipologia.Lunghezza, umcon, oppt.OpzioniNumero)
        tbc = New RelTabCella(tabr) : tbc.Inserisci(npt * db.tv3_peso_(ipal, True), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)

    End Sub
    ''' <summary>
    ''' Fills one row for a generic concrete pile definition. The description is built in two steps:
    ''' a base phrase chosen by the segment count, then a suffix chosen by the construction type.
    ''' </summary>
    Private Sub rel_computo_pali_tg_riga(ByVal db As DBPalificate, ByVal umcon As UMisConvenzioni, ByVal tabr As RelTabRiga, ByVal ipal As Integer)

        Dim oppt As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tbc As RelTabCella = Nothing

        Dim npt As Integer = db.pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloGenerico, ipal)

        Dim cs0 As String = String.Empty

        '   Tipo
        If db.tg2_connro(ipal) < 2 Then
            cs0 = "Palo generico, in C.A."
        Else
            cs0 = String.Format("Palo generico formato da {0} conci, in C.A.", db.tg2_connro(ipal))
        End If

        ' There is no Case Else, so a type outside these four adds no suffix and prints no error
        ' text.
        Select Case db.tg2_tip(ipal)
            Case TipologiaPaloG.Infissione : cs0 &= ", infisso"
            Case TipologiaPaloG.Trivellazione : cs0 &= ", trivellato"
            Case TipologiaPaloG.Elica : cs0 &= ", a elica continua"
            Case TipologiaPaloG.IniezioneInPressione : cs0 &= ", iniettato in pressione"
        End Select

        '      Designazione
        tbc = New RelTabCella(tabr) : tbc.Inserisci(cs0, New RelStileTes(False, True))
        tbc = New RelTabCella(tabr) : tbc.Inserisci(String.Format("{0}", npt))
        tbc = New RelTabCella(tabr) : tbc.Inserisci(db.tg3_diametro_med_(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, oppt.OpzioniNumero)
        tbc = New RelTabCella(tabr) : tbc.Inserisci(db.tg3_lunghezza_(ipal), UMisConvenzioni.Tipologia.Lunghezza, umcon, oppt.OpzioniNumero)
        '      Peso
        tbc = New RelTabCella(tabr) : tbc.Inserisci(db.tg3_peso_(ipal), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)
        tbc = New RelTabCella(tabr) : tbc.Inserisci(npt * db.tg3_lunghezza_(ipal), UMisConvenzioni.Tipologia.Lunghezza, umcon, oppt.OpzioniNumero)
        tbc = New RelTabCella(tabr) : tbc.Inserisci(npt * db.tg3_peso_(ipal), UMisConvenzioni.Tipologia.Forza, umcon, oppt.OpzioniNumero)

    End Sub

    ''' <summary>
    ''' Reports pile typologies from ri in three cases. With tp2_nro = 0 it adds a red error
    ''' paragraph. With 1 it adds at most a sentence. With 2 or more it adds a sentence with the
    ''' count and a two-column table listing each typology with its mesh points.
    ''' </summary>
    Private Sub rel_calc_tipologie(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione)

        Dim oppt As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        Dim tbe As RelETabella = Nothing
        Dim tbr As RelTabRiga = Nothing
        Dim tbc As RelTabCella = Nothing
        Dim P As RelEParagrafo = Nothing

        If ri.tp2_nro = 0 Then
            P = New RelEParagrafo(rel)
            P.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Drawing.Color.Red))
            Return
        ElseIf ri.tp2_nro = 1 Then
            ' With a single typology, the sentence is written only when there is more than one
            ' mesh point; with one point it adds nothing.
            If db.pm2_nro > 1 Then
                P = New RelEParagrafo(rel)
                P.Inserisci("Tutti i pali rientrano della stessa tipologia.")
            End If
            Return
        End If

        ' The count is inserted as a separate piece between two fixed strings. For example,
        ' tp2_nro = 3 reads "Nel progetto si distinguono 3 tipologie di pali.".
        P = New RelEParagrafo(rel)
        P.Inserisci("Nel progetto si distinguono ")
        P.Inserisci(String.Format("{0}", ri.tp2_nro))
        P.Inserisci(" tipologie di pali.")

        tbe = New RelETabella(rel)
        tbr = New RelTabRiga(tbe)
        tbc = New RelTabCella(tbr)
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("Tipologia")
        tbc = New RelTabCella(tbr)
        tbc.StileCrea() : tbc.Stile.SfoColore = Drawing.Color.LightGray : tbc.Inserisci("Punti maglia associati")

        For itp As Integer = 0 To ri.tp2_nro - 1

            tbr = New RelTabRiga(tbe)
            tbc = New RelTabCella(tbr)
            tbc.Inserisci(ri.tp3_sigla_tipologia_(itp), New RelStileTes(False, True))
            tbc = New RelTabCella(tbr)

            ' tp3_lista_pm_ returns indexes of mesh points, and their labels go into one cell. The
            ' separator is added before every entry except the first, so three points give "A|B|C"
            ' with no trailing bar. An empty array leaves the cell blank.
            Dim vipm() As Integer = ri.tp3_lista_pm_(db, itp)
            For ipm As Integer = 0 To vipm.Length - 1
                If ipm > 0 Then tbc.Inserisci("|")
                tbc.Inserisci(db.pm3_sigla_punto_(vipm(ipm)))
            Next ipm

        Next itp

    End Sub

#End Region

End Module
