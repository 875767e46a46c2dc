' Writes the input-data sections of a pile-group report: tables for one stratigraphy, for the SPT
' and CPT tests in use, for the grid points, and for the foundation outline. The functions ending
' in an underscore build a table without attaching it, and the caller inserts it, as
' rel_dati_prove_spt does through rel.EleInserisci. The Subs pass rel to each paragraph, table and
' image they construct, so the order of construction is the order in the report. Header cells get
' a light gray background by calling StileCrea before setting Stile.SfoColore. Lengths and
' pressures use the units chosen in umcon.
Imports OmniaIS

Partial Module Relazione

   ''' <summary>
   ''' Builds a detached four-column table for stratigraphy pstr, so the caller must insert it. The
   ''' layer rows and the water-table rows share those four columns, and each group gets its own
   ''' gray header row only when its count is positive.
   ''' </summary>
   Friend Function rel_dati_stratigrafia_(db As DBPalificate, umcon As UMisConvenzioni, pstr As Integer) As RelETabella
      Dim nrc As Integer
      ' OpzioniSimbolo from these default options is used for the unit symbols in header cells,
      ' and OpzioniNumero for the numeric values in data cells.
      Dim mis1 As UMis.OpzTesto = UMis.OpzTesto.Predefinito

      Dim tab As RelETabella = Nothing
      Dim rig As RelTabRiga
      Dim cel As RelTabCella = Nothing

      rig = Nothing
      cel = Nothing

      '--------------------------------------------------------------------------------
      ' creazione della tabella
      tab = New RelETabella
      '--------------------------------------------------------------------------------
      ' Intestazione 0
      rig = New RelTabRiga(tab)
      ' sigla
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      ' The title row spans 1 + 3 columns, which matches the four columns of the detail rows
      ' below.
      cel.Inserisci(db.st3_sigla_stratigrafia_(pstr), New RelStileTes(False, True))
      cel.IntervalloColonne = 1
      ' 
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      ' A zero or negative layer count gives a red warning in place of the count phrase. The
      ' singular and plural phrases end in " - " so that the water-table phrase can follow in the
      ' same cell.
      If db.st2_strnro(pstr) <= 0 Then
         cel.Inserisci("NESSUNO STRATO", New RelStileTes(Color.Red))
      ElseIf db.st2_strnro(pstr) = 1 Then
         cel.Inserisci("Uno strato - ")
      Else
         cel.Inserisci(String.Format("{0} strati - ", db.st2_strnro(pstr)))
      End If
      If db.st2_falnro(pstr) <= 0 Then
         cel.Inserisci("Nessuna falda")
      ElseIf db.st2_falnro(pstr) = 1 Then
         cel.Inserisci("Una falda")
      Else
         cel.Inserisci(String.Format("{0} falde", db.st2_falnro(pstr)))
      End If
      ' The fundamental period is added only when the count returned by
      ' cc3_numero_casi_sism_(True) is positive and the period is above zero. The N1 format rounds
      ' to one decimal in the current culture, so 0.456 is written as 0.5.
      nrc = db.cc3_numero_casi_sism_(True)
      If nrc > 0 AndAlso db.st2_pfd(pstr) > 0.0 Then
         cel.Inserisci(String.Format(" - periodo fondamentale del deposito {0:N1}[s]", db.st2_pfd(pstr)))
      End If
      cel.IntervalloColonne = 3
      '--------------------------------------------------------------------------------
      ' informazioni sugli strati
      Dim i As Integer
      ' With no layers, both the header row and the detail rows are skipped, and the table can go
      ' straight from the title row to the water-table section.
      If db.st2_strnro(pstr) > 0 Then
         ' intestazione
         rig = New RelTabRiga(tab)
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Strato")
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Quota")
         cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Altezza")
         cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Terreno")
         ' dettagli degli strati
         For i = 0 To db.st2_strnro(pstr) - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.Inserisci(String.Format("{0}", i + 1))
            cel = New RelTabCella(rig)
            cel.Inserisci(db.st3_strato_z0_(pstr, i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
            cel = New RelTabCella(rig)
            ' The thickness is the difference between the two levels of the layer. For example, z0
            ' = -2.0 and z1 = -5.5 give a thickness of 3.5 in the length unit from umcon.
            cel.Inserisci(db.st3_strato_z0_(pstr, i) - db.st3_strato_z1_(pstr, i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
            cel = New RelTabCella(rig)
            ' Each layer stores an index into the terrain list, and that index is turned into the
            ' terrain's label here.
            cel.Inserisci(db.tt3_sigla_terreno_(db.st2_strtt(pstr, i)))
         Next
      End If

      '--------------------------------------------------------------------------------
      ' informazioni sulle falde
      If db.st2_falnro(pstr) > 0 Then
         ' intestazione
         rig = New RelTabRiga(tab)
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Falda")
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Quota")
         cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Altezza")
         cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Z piez.")
         cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
         ' dettagli delle falde
         For i = 0 To db.st2_falnro(pstr) - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.Inserisci(String.Format("{0}", i + 1))
            cel = New RelTabCella(rig)
            cel.Inserisci(db.st2_falz0(pstr, i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
            cel = New RelTabCella(rig)
            cel.Inserisci(db.st2_falz0(pstr, i) - db.st2_falz1(pstr, i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
            cel = New RelTabCella(rig)
            ' When db.st2_faluzp is False for this water table, the piezometric column shows " - "
            ' and no number.
            If Not db.st2_faluzp(pstr, i) Then
               cel.Inserisci(" - ")
            Else
               cel.Inserisci(db.st2_falzp(pstr, i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
            End If
         Next
      End If

      '--------------------------------------------------------------------------------
      Return tab
   End Function

   ''' <summary>
   ''' SPT sections are written before CPT sections, and the report follows the order of these two
   ''' calls.
   ''' </summary>
   Private Sub rel_dati_prove(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione)
      rel_dati_prove_spt(db, umcon, rel)
      rel_dati_prove_cpt(db, umcon, rel)
   End Sub

   ''' <summary>
   ''' Appends an intro paragraph to rel, then a data table and an optional drawing for each SPT
   ''' test in use. When no tests are in use, the method exits after the "none" sentence.
   ''' </summary>
   Private Sub rel_dati_prove_spt(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione)

      Dim imm As RelEImmagine
      Dim fimm As String

      '--------------------------------------------------------------------------------
      ' numero e intestazione delle prove
      Dim npv As Integer
      npv = db.pm3_numero_provespt_utilizzate_()
      ' The wording depends on the count: zero returns early, more than one gives a plural
      ' sentence that includes the number, and exactly one gives a singular sentence.
      If npv <= 0 Then
         Dim par As RelEParagrafo
         par = New RelEParagrafo(rel)
         par.Inserisci("Non sono utilizzate prove SPT")
         Exit Sub
      ElseIf npv > 1 Then
         Dim par As RelEParagrafo
         par = New RelEParagrafo(rel)
         par.Inserisci("Nel calcolo sono utilizzate ")
         par.Inserisci(String.Format("{0}", npv))
         par.Inserisci(" prove penetrometriche SPT, i cui dati sono di seguito riportati.")
      Else
         Dim par As RelEParagrafo
         par = New RelEParagrafo(rel)
         par.Inserisci("Seguono i dati della prova penetrometrica SPT utilizzata.")
      End If

      '--------------------------------------------------------------------------------
      ' dettaglio delle prove
      For i As Integer = 0 To db.ps2_nro - 1
         If Not db.pm3_provaspt_utilizzata_(i) Then Continue For
         ' informazioni generali sulle prove
         rel.EleInserisci(rel_dati_provaspt_(db, umcon, i))
         ' When rel_par_b12_() is False, the table stays in the report but the drawing for this
         ' test is skipped.
         If Not rel_par_b12_() Then Continue For
         ' disegno della prova
         fimm = System.IO.Path.GetTempFileName
         file_prop_provaspt(fimm, db, i, rel_par_b13_(), rel_par_d2_(), rel_par_i4_(), Color.White)
         ' Passing rel to the constructor puts the image into the report right after the table
         ' inserted above.
         imm = New RelEImmagine(fimm, RelImmagine.RelImgFormato.BinCOM, RelStileImm.RelDimImmagine.Grande, rel_par_d0_(), rel_par_d1_(), rel)
         ' The caption under the image is the test name returned by db.ps3_nome_prova_.
         imm.DidInserisci(db.ps3_nome_prova_(i, True, True))
      Next

   End Sub

   ''' <summary>
   ''' Follows the same steps as rel_dati_prove_spt, with the CPT count, the CPT tables and the CPT
   ''' drawing routine.
   ''' </summary>
   Private Sub rel_dati_prove_cpt(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione)

      Dim imm As RelEImmagine
      Dim fimm As String

      '--------------------------------------------------------------------------------
      ' numero e intestazione delle prove
      Dim npv As Integer
      npv = db.pm3_numero_provecpt_utilizzate_()
      If npv <= 0 Then
         Dim par As RelEParagrafo
         par = New RelEParagrafo(rel)
         par.Inserisci("Non sono utilizzate prove CPT")
         Exit Sub
      ElseIf npv > 1 Then
         Dim par As RelEParagrafo
         par = New RelEParagrafo(rel)
         par.Inserisci("Nel calcolo sono utilizzate ")
         par.Inserisci(String.Format("{0}", npv))
         par.Inserisci(" prove penetrometriche CPT, i cui dati sono di seguito riportati.")
      Else
         Dim par As RelEParagrafo
         par = New RelEParagrafo(rel)
         par.Inserisci("Seguono i dati della prova penetrometrica CPT utilizzata.")
      End If

      '--------------------------------------------------------------------------------
      ' dettaglio delle prove
      For i As Integer = 0 To db.pc2_nro - 1
         If Not db.pm3_provacpt_utilizzata_(i) Then Continue For

         ' informazioni generali sulle prove
         rel.EleInserisci(rel_dati_provacpt_(db, umcon, i))
         If Not rel_par_b12_() Then Continue For

         ' disegno della prova
         fimm = System.IO.Path.GetTempFileName
         file_prop_provacpt(fimm, db, i, rel_par_b13_(), rel_par_d2_(), rel_par_i4_(), Color.White)
         imm = New RelEImmagine(fimm, RelImmagine.RelImgFormato.BinCOM, RelStileImm.RelDimImmagine.Grande, rel_par_d0_(), rel_par_d1_(), rel)
         imm.DidInserisci(db.pc3_nome_prova_(i, True, True))
      Next
      
   End Sub

   ''' <summary>
   ''' Builds a detached three-column table for SPT test pspt: a title row, a row with the number of
   ''' data points, then a numbered row of level and N for each point.
   ''' </summary>
   Friend Function rel_dati_provaspt_(db As DBPalificate, umcon As UMisConvenzioni, pspt As Integer) As RelETabella
      Dim mis1 As UMis.OpzTesto = UMis.OpzTesto.Predefinito

      Dim tab As RelETabella = Nothing
      Dim rig As RelTabRiga = Nothing
      Dim cel As RelTabCella = Nothing

      '--------------------------------------------------------------------------------
      ' creazione della tabella
      tab = New RelETabella
      ' intestazione della prova
      rig = New RelTabRiga(tab)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci(db.ps3_sigla_prova_(pspt))
      ' The label spans 1 column and the name spans 2, giving the three columns used by the data
      ' rows.
      cel.IntervalloColonne = 1
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci(db.ps2_nome(pspt))
      cel.IntervalloColonne = 2
      rig = New RelTabRiga(tab)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      ' With no data points this gray cell stays empty but still spans all 3 columns.
      If db.ps2_ptnro(pspt) > 0 Then
         cel.Inserisci(String.Format("{0} dati", db.ps2_ptnro(pspt)))
      End If
      cel.IntervalloColonne = 3

      '--------------------------------------------------------------------------------
      ' dettaglio delle prove
      rig = New RelTabRiga(tab)
      ' When there are no data points, one red cell spanning 3 columns takes the place of the
      ' column header row and of all the data rows.
      If db.ps2_ptnro(pspt) <= 0 Then
         cel = New RelTabCella(rig)
         cel.Inserisci("NESSUN DATO", New RelStileTes(Color.Red))
         cel.IntervalloColonne = 3
      Else
         ' Unlike the CPT table, these column headers are created without a style, so they have no
         ' gray background.
         cel = New RelTabCella(rig)
         cel.Inserisci("n°")
         cel = New RelTabCella(rig)
         cel.Inserisci("Quota")
         cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
         cel = New RelTabCella(rig)
         cel.Inserisci("N")
         For i As Integer = 0 To db.ps2_ptnro(pspt) - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.Inserisci(String.Format("{0}", i + 1))
            cel = New RelTabCella(rig)
            cel.Inserisci(db.ps2_ptz(pspt, i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
            cel = New RelTabCella(rig)
            ' N is written with plain String.Format and no unit conversion, because it is a count
            ' of blows and not a length.
            cel.Inserisci(String.Format("{0}", db.ps2_ptn(pspt, i)))
         Next
      End If

      '--------------------------------------------------------------------------------
      Return tab
   End Function

   ''' <summary>
   ''' Builds a detached four-column table for CPT test pcpt, with columns for number, level, qc and
   ''' fs. The column header row is written even when the test has no data points.
   ''' </summary>
   Friend Function rel_dati_provacpt_(db As DBPalificate, umcon As UMisConvenzioni, pcpt As Integer) As RelETabella
      Dim mis1 As UMis.OpzTesto = UMis.OpzTesto.Predefinito

      Dim tab As RelETabella = Nothing
      Dim rig As RelTabRiga = Nothing
      Dim cel As RelTabCella = Nothing

      '--------------------------------------------------------------------------------
      ' creazione della tabella
      tab = New RelETabella
      ' intestazione della prova
      rig = New RelTabRiga(tab)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci(db.pc3_sigla_prova_(pcpt))
      cel.IntervalloColonne = 1
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci(db.pc2_nome(pcpt))
      ' The label spans 1 column and the name spans 3, which matches the four data columns.
      cel.IntervalloColonne = 3
      rig = New RelTabRiga(tab)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      If db.pc2_ptnro(pcpt) > 0 Then
         cel.Inserisci(String.Format("{0} dati", db.pc2_ptnro(pcpt)))
      End If
      cel.IntervalloColonne = 4

      '--------------------------------------------------------------------------------
      ' dettaglio delle prove
      rig = New RelTabRiga(tab)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("n°")
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("Quota")
      cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("qc")
      ' qc and fs are shown in the pressure unit from umcon, while the level uses the length unit.
      cel.Inserisci(UMisConvenzioni.Tipologia.Pressione, umcon, mis1.OpzioniSimbolo)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("fs")
      cel.Inserisci(UMisConvenzioni.Tipologia.Pressione, umcon, mis1.OpzioniSimbolo)
      ' When there are no data points, a single red cell spanning 4 columns follows the header
      ' row.
      If db.pc2_ptnro(pcpt) <= 0 Then
         rig = New RelTabRiga(tab)
         cel = New RelTabCella(rig)
         cel.Inserisci("NESSUN DATO", New RelStileTes(Color.Red))
         cel.IntervalloColonne = 4
      Else
         For i As Integer = 0 To db.pc2_ptnro(pcpt) - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.Inserisci(String.Format("{0}", i + 1))
            cel = New RelTabCella(rig)
            cel.Inserisci(db.pc2_ptz(pcpt, i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
            cel = New RelTabCella(rig)
            cel.Inserisci(db.pc2_ptqc(pcpt, i), UMisConvenzioni.Tipologia.Pressione, umcon, mis1.OpzioniNumero)
            cel = New RelTabCella(rig)
            cel.Inserisci(db.pc2_ptfs(pcpt, i), UMisConvenzioni.Tipologia.Pressione, umcon, mis1.OpzioniNumero)
         Next
      End If

      '--------------------------------------------------------------------------------
      Return tab
   End Function

   ''' <summary>
   ''' Appends to rel a sentence about the grid points and an eleven-column table with one row per
   ''' point. When no points are defined, a red message is written and no table is created.
   ''' </summary>
   Private Sub rel_dati_puntimaglia(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione)

      Dim npm As Integer
      Dim mis1 As UMis.OpzTesto = UMis.OpzTesto.Predefinito
      Dim par As RelEParagrafo

      '--------------------------------------------------------------------------------
      Dim tab As RelETabella = Nothing
      Dim rig As RelTabRiga = Nothing
      Dim cel As RelTabCella = Nothing
      rig = Nothing
      cel = Nothing
      par = Nothing

      '--------------------------------------------------------------------------------
      ' verifica del numero di punti maglia definiti
      npm = db.pm2_nro
      ' The sentence changes with the count: zero gives the red message and returns early, more
      ' than one gives a plural sentence with the number, and exactly one gives a singular
      ' sentence.
      If npm <= 0 Then
         par = New RelEParagrafo(rel)
         par.Inserisci("NON SONO DEFINITI PUNTI MAGLIA.", New RelStileTes(Color.Red))
         Exit Sub
      ElseIf npm > 1 Then

         par = New RelEParagrafo(rel)
         par.Inserisci("La palificata comprende ")
         par.Inserisci(String.Format("{0}", npm))
         par.Inserisci(" punti maglia, a ciascuno dei quali corrispondono delle coordinate, un tipo di palo ed i dati del terreno.")
      Else
         par = New RelEParagrafo(rel)
         par.Inserisci("Il calcolo è svolto su un singolo punto maglia, cui corrisponde un tipo di palo ed i dati geotecnici definiti.")
      End If


      '--------------------------------------------------------------------------------
      tab = New RelETabella(rel)
      ' definizione dell'intestazione
      rig = New RelTabRiga(tab)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("Punto")
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("X")
      cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("Y")
      cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("Palo")
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      ' The two angle columns use UMisSistema.SistemaSI and not umcon, so their unit symbol and
      ' their values do not follow the user's unit choices.
      cel.Inserisci("b", RelStileTes.RelCarTipo.Pedice)
      cel.Inserisci(UMisGrandezza.AngoloPiano, UMisSistema.SistemaSI, mis1.OpzioniSimbolo)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("q", RelStileTes.RelCarTipo.Pedice)
      cel.Inserisci(UMisGrandezza.AngoloPiano, UMisSistema.SistemaSI, mis1.OpzioniSimbolo)
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("Rotaz.")
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("Stratig.")
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("SPT")
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("CPT")
      cel = New RelTabCella(rig)
      cel.StileCrea()
      cel.Stile.SfoColore = Color.LightGray
      cel.Inserisci("Descr.")

      ' informazioni sui punti maglia
      For i As Integer = 0 To db.pm2_nro - 1
         rig = New RelTabRiga(tab)
         cel = New RelTabCella(rig)
         cel.Inserisci(db.pm3_sigla_punto_(i), New RelStileTes(False, True))
         cel = New RelTabCella(rig)
         cel.Inserisci(db.pm2_xpm(i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
         cel = New RelTabCella(rig)
         cel.Inserisci(db.pm2_ypm(i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
         cel = New RelTabCella(rig)
         ' The pile label is found from the pair of values stored for this point, db.pm2_tpa and
         ' db.pm2_ipa.
         cel.Inserisci(db.tp3_sigla_palo_(db.pm2_tpa(i), db.pm2_ipa(i)))
         cel = New RelTabCella(rig)
         cel.Inserisci(db.pm2_beta(i), UMisGrandezza.AngoloPiano, UMisSistema.SistemaSI, mis1.OpzioniNumero)
         cel = New RelTabCella(rig)
         cel.Inserisci(db.pm2_teta(i), UMisGrandezza.AngoloPiano, UMisSistema.SistemaSI, mis1.OpzioniNumero)
         cel = New RelTabCella(rig)
         ' The head restraint is shown as text: Incastro becomes "Impedita", Cerniera becomes
         ' "Libera", and any other value becomes "-".
         Select Case db.pm2_vtpa(i)
            Case VincoloTestaPalo.Incastro
               cel.Inserisci("Impedita")
            Case VincoloTestaPalo.Cerniera
               cel.Inserisci("Libera")
            Case Else
               cel.Inserisci("-")
         End Select
         cel = New RelTabCella(rig)
         ' db.pm2_ist gives the stratigraphy index for the point, and that index is shown as the
         ' stratigraphy's label.
         cel.Inserisci(db.st3_sigla_stratigrafia_(db.pm2_ist(i)))
         cel = New RelTabCella(rig)
         ' The labels of several SPT tests are joined in one cell with "|" placed before every
         ' label except the first. For example, test indices 3 and 0 give sigla(3)|sigla(0), and a
         ' point with no tests shows " - ".
         If db.pm2_nspt(i) > 0 Then
            For k As Integer = 0 To db.pm2_nspt(i) - 1
               If k > 0 Then cel.Inserisci("|")
               cel.Inserisci(db.ps3_sigla_prova_(db.pm2_ispt(i, k)))
            Next
         Else
            cel.Inserisci(" - ")
         End If
         cel = New RelTabCella(rig)
         ' CPT labels are built the same way from db.pm2_icpt, with " - " when the point has no
         ' CPT test.
         If db.pm2_ncpt(i) > 0 Then
            For k As Integer = 0 To db.pm2_ncpt(i) - 1
               If k > 0 Then cel.Inserisci("|")
               cel.Inserisci(db.pc3_sigla_prova_(db.pm2_icpt(i, k)))
            Next
         Else
            cel.Inserisci(" - ")
         End If
         cel = New RelTabCella(rig)
         cel.Inserisci(db.pm2_nome(i))
      Next

   End Sub

   ''' <summary>
   ''' Appends to rel a description of the foundation outline and, when needed, a table of the
   ''' points where loads are applied. Each of the two sections is written only when its own
   ''' condition holds.
   ''' </summary>
   Private Sub rel_dati_entitaoscura(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione)
      Dim mis1 As UMis.OpzTesto = UMis.OpzTesto.Predefinito
      Dim par As RelEParagrafo = Nothing

      Dim tab As RelETabella = Nothing
      Dim rig As RelTabRiga = Nothing
      Dim cel As RelTabCella = Nothing
      rig = Nothing
      cel = Nothing
      par = Nothing

      '--------------------------------------------------------------------------------
      ' descrizione della fondazione / entita' oscura
      If db.eo2_nver > 2 Then
         par = New RelEParagrafo(rel)
         par.Inserisci("I pali sono collegati da una fondazione, il cui contorno è definito da ")
         par.Inserisci(String.Format("{0}", db.eo2_nver))
         par.Inserisci(" vertici.")
         tab = New RelETabella(rel)
         ' definizione dell'intestazione
         rig = New RelTabRiga(tab)
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Vertice")
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("X")
         cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Y")
         cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
         For i As Integer = 0 To db.eo2_nver - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            ' Each vertex row shows the vertex label from db.eo3_sigla_vertice_ and its X and Y
            ' coordinates in the length unit from umcon.
            cel.Inserisci(db.eo3_sigla_vertice_(i), New RelStileTes(False, True))
            cel = New RelTabCella(rig)
            cel.Inserisci(db.eo2_xver(i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
            cel = New RelTabCella(rig)
            cel.Inserisci(db.eo2_yver(i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
         Next
      End If

      '--------------------------------------------------------------------------------
      ' punti di applicazione delle sollecitazioni sulla fondazione
      If db.eo2_npas > 0 AndAlso db.cc2_orso = OrigineSollecitazioni.EntitaOscura Then
         par = New RelEParagrafo(rel)
         ' Exactly one point gives a singular sentence, and two or more give a plural sentence
         ' with the count.
         If db.eo2_npas = 1 Then
            par.Inserisci("Le sollecitazioni sono applicate nel seguente punto sulla fondazione.")
         Else
            par.Inserisci("Le sollecitazioni sono applicate nei seguenti ")
            par.Inserisci(String.Format("{0}", db.eo2_npas))
            par.Inserisci(" punti definiti sulla fondazione.")
         End If
         ' tab is reused for the load-point table. The vertex table was already attached to rel
         ' when it was constructed, so replacing the reference does not remove it from the report.
         tab = New RelETabella(rel)
         ' definizione dell'intestazione
         rig = New RelTabRiga(tab)
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Punto")
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("X")
         cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
         cel = New RelTabCella(rig)
         cel.StileCrea()
         cel.Stile.SfoColore = Color.LightGray
         cel.Inserisci("Y")
         cel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniSimbolo)
         For i As Integer = 0 To db.eo2_npas - 1
            rig = New RelTabRiga(tab)
            cel = New RelTabCella(rig)
            cel.Inserisci(db.eo3_sigla_puntosoll_(i), New RelStileTes(False, True))
            cel = New RelTabCella(rig)
            cel.Inserisci(db.eo2_xpas(i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
            cel = New RelTabCella(rig)
            cel.Inserisci(db.eo2_ypas(i), UMisConvenzioni.Tipologia.Lunghezza, umcon, mis1.OpzioniNumero)
         Next
      End If

      '--------------------------------------------------------------------------------
   End Sub

End Module
