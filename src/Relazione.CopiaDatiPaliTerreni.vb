' Builds the report sections that describe the piles and soils of a DBPalificate project: a data
' row for a steel screw pile, a table and optional drawings for generic piles, and the tables and
' optional drawings for soil types and stratigraphies. Text, tables and images are added to a
' RelRelazione, and every number goes through UMisConvenzioni so its units and formatting follow
' the project conventions. rel_dati_pali_tg writes its intro paragraph, then the header row, then
' one row per used generic pile. rel_dati_strati lists soil types before stratigraphies. Each list
' writes a red warning and stops when nothing is used. rel_dati_tipoterreno_ returns its table,
' and the caller inserts it.
Imports System.Windows
Imports ObteRo.Dati
Imports ObteRo.Combo
Imports OmniaIS
Imports OmniaIS.Simboli

Imports OmniaIS.Geo
Imports System.IO
Imports PuntiHSLib
Imports OmniaIS.RelStileTes


Partial Module Relazione

	#Region "Palificate: Pali di Vite"

	''' <summary>
	''' Fills one row with cells in a fixed order: code, name, four per-segment columns, length,
	''' weight, two steel names, concrete and tip. Values that exist per segment share one cell, in
	''' segment order, joined by "|". For example, with db.tv2_connro(ipal) = 3 the diameter cell
	''' reads "d0|d1|d2".
	''' </summary>
	Private Sub rel_dati_pali_tv_riga(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione, tabr As RelTabRiga, ipal As Int32)
		Dim umopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
		' Sigla e Descrizione palo
		Dim tabcel As New RelTabCella(tabr)
		tabcel.Inserisci(db.tp3_sigla_palo_(TipoPalo.PaloViteAcciaio, ipal), New RelStileTes(False, True))
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tp3_nome_palo_(TipoPalo.PaloViteAcciaio, ipal, True, True))
		' Only piles with more than one segment get a second line under the name showing the
		' segment count.
		If db.tv2_connro(ipal) > 1 Then
			tabcel.ACapo()
			tabcel.Inserisci(String.Format("({0} tratti)", db.tv2_connro(ipal)))
		End If
		' Caratteristiche del palo
		tabcel = New RelTabCella(tabr)
		For iconc As Int32 = 0 To db.tv2_connro(ipal) - 1
			' The separator goes before every value except the first, so the cell never starts or
			' ends with "|".
			If iconc > 0 Then tabcel.Inserisci("|")
			tabcel.Inserisci(db.tv2_condi(ipal, iconc), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
		Next
		tabcel = New RelTabCella(tabr)
		For iconc As Int32 = 0 To db.tv2_connro(ipal) - 1
			If iconc > 0 Then tabcel.Inserisci("|")
			tabcel.Inserisci(db.tv2_conde(ipal, iconc), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
		Next
		tabcel = New RelTabCella(tabr)
		For iconc As Int32 = 0 To db.tv2_connro(ipal) - 1
			If iconc > 0 Then tabcel.Inserisci("|")
			' A segment for which tv3_concio_ha_spira_ is false still puts "-" in its slot. This
			' keeps the positions in this column and the next one aligned with the segment
			' positions in the diameter columns.
			If db.tv3_concio_ha_spira_(ipal, iconc) Then
				tabcel.Inserisci(db.tv2_conds(ipal, iconc), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
			Else
				tabcel.Inserisci("-")
			End If
		Next
		tabcel = New RelTabCella(tabr)
		For iconc As Int32 = 0 To db.tv2_connro(ipal) - 1
			If iconc > 0 Then tabcel.Inserisci("|")
			If db.tv3_concio_ha_spira_(ipal, iconc) Then
				tabcel.Inserisci(db.tv2_conps(ipal, iconc), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
			Else
				tabcel.Inserisci("-")
			End If
		Next
		' This is the length cell. Segments after the first show only their own tv2_conh value.
		' The first segment gets tv2_lta as a prefix with "+" when that value is positive. For
		' example, lta 0.5 and lengths 2 and 3 give "0.5+2|3".
		tabcel = New RelTabCella(tabr)
		For iconc As Int32 = 0 To db.tv2_connro(ipal) - 1
			If iconc > 0 Then
				tabcel.Inserisci("|")
				tabcel.Inserisci(db.tv2_conh(ipal, iconc), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
			Else
				If db.tv2_lta(ipal) > 0 Then
					tabcel.Inserisci(db.tv2_lta(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
					tabcel.Inserisci("+")
				End If
				tabcel.Inserisci(db.tv2_conh(ipal, iconc), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
			End If
		Next
		' A total on a new line is added only for multi-segment piles, because for a single
		' segment the total would repeat the lone value. It uses tv3_lunghezza_(ipal, True,
		' False).
		If db.tv2_connro(ipal) > 1 Then
			tabcel.ACapo()
			tabcel.Inserisci("tot=")
			tabcel.Inserisci(db.tv3_lunghezza_(ipal, True, False), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
		End If
		' Peso
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tv3_peso_(ipal, False), UMisConvenzioni.Tipologia.Peso, umcon, umopz.OpzioniNumero)
		' Nome Acciaio
		tabcel = New RelTabCella(tabr)
		For iconc As Int32 = 0 To db.tv2_connro(ipal) - 1
			If iconc > 0 Then tabcel.Inserisci("|")
			tabcel.Inserisci(db.no3_acc_tv_nome_(ipal, iconc, True, True))
		Next
		tabcel = New RelTabCella(tabr)
		For iconc As Int32 = 0 To db.tv2_connro(ipal) - 1
			If iconc > 0 Then tabcel.Inserisci("|")
			' The spira steel name follows the same rule as the spira dimensions: "-" fills the
			' slot for segments without spira.
			If db.tv3_concio_ha_spira_(ipal, iconc) Then
				tabcel.Inserisci(db.no3_acc_tv_spi_nome_(ipal, iconc, True, True))
			Else
				tabcel.Inserisci("-")
			End If
		Next
		' Nome Calcestruzzo
		tabcel = New RelTabCella(tabr)

		' The concrete name appears only when tv2_rcs is true for this pile. Otherwise the cell
		' shows " - ".
		If db.tv2_rcs(ipal) Then
			tabcel.Inserisci(db.no3_cls_tv_nome_(ipal, True, True))
		Else
			tabcel.Inserisci(" - ")
		End If

		' Punta
		tabcel = New RelTabCella(tabr)
		' The tip cell shows three lengths joined by "×" in the order ptl, pth, pts, or " - " when
		' tv3_ha_punta_ is false.
		If db.tv3_ha_punta_(ipal) Then
			tabcel.Inserisci(db.tv2_ptl(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
			tabcel.Inserisci("×")
			tabcel.Inserisci(db.tv2_pth(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
			tabcel.Inserisci("×")
			tabcel.Inserisci(db.tv2_pts(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
		Else
			tabcel.Inserisci(" - ")
		End If

	End Sub

#End Region

#Region "Palificate: Pali Generici"

	Private Sub rel_dati_pali_tg(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione)
		Dim umopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
		Dim npal As Int32 = db.pm3_numero_tipopalo_utilizzati_(TipoPalo.PaloGenerico)
		' Nothing at all is written when no generic pile type is in use, not even the intro
		' paragraph.
		If npal <= 0 Then Return
		Dim par As RelEParagrafo
		' Tabella con le caratteristiche dei pali
		par = New RelEParagrafo(rel)
		' The wording switches between plural with the count and singular, so a count of 1 never
		' produces "1 tipologie".
		If npal > 1 Then
			par.Inserisci(String.Format("Nel progetto sono utilizzate {0} tipologie distinte di palo generico in C.A.", npal))
		Else
			par.Inserisci("Nel progetto è utilizzata una sola tipologia di palo generico in C.A.")
		End If

		' The table is optional and gated by rel_par_b8_(). Its first row is the header, and each
		' later row is a pile index that passes pm3_tipopalo_utilizzato_, so the table can have
		' fewer data rows than tg2_nro.
		If rel_par_b8_() Then
			par = New RelEParagrafo(rel)
			Dim tab As New RelETabella(rel)
			Dim tabr As RelTabRiga

			tabr = New RelTabRiga(tab)
			rel_dati_pali_tg_titolo(db, umcon, rel, tabr)

			For i As Int32 = 0 To db.tg2_nro - 1
				If Not db.pm3_tipopalo_utilizzato_(TipoPalo.PaloGenerico, i) Then Continue For
				tabr = New RelTabRiga(tab)
				rel_dati_pali_tg_riga(db, umcon, rel, tabr, i)

			Next
		End If

		' Disegno coi riferimenti delle caratteristiche del palo generico
		If rel_par_b5_() Then
			Dim immf As String
			For i As Int32 = 0 To db.tg2_nro - 1
				If Not db.pm3_tipopalo_utilizzato_(TipoPalo.PaloGenerico, i) Then Continue For
				par = New RelEParagrafo(rel)
				' Path.GetTempFileName creates a new empty file with a unique name.
				' file_prop_tipopalo then writes the drawing into it, and the file is embedded as
				' SVG scaled to the page with sizes from rel_par_d0_ and rel_par_d1_.
				immf = Path.GetTempFileName()
				file_prop_tipopalo(immf, db, TipoPalo.PaloGenerico, i, rel_par_b6_(), rel_par_b7_(), rel_par_i4_(), Color.White)
				Dim imm As New RelEImmagine(immf, RelImmagine.RelImgFormato.Svg, RelStileImm.RelDimImmagine.SiAdattaAPagina, CSng(rel_par_d0_()), CSng(rel_par_d1_()), rel)
				' The caption of each drawing is the pile name, the same text as the "Nome" column
				' of the table.
				imm.DidInserisci(db.tp3_nome_palo_(TipoPalo.PaloGenerico, i, True, True))
				par = New RelEParagrafo(rel)
			Next
		End If

	End Sub

	''' <summary>
	''' Writes nine light-grey header cells. Their count and order must match the nine cells that
	''' rel_dati_pali_tg_riga writes per pile. Measured columns also carry the unit symbol of their
	''' UMisConvenzioni type.
	''' </summary>
	Private Sub rel_dati_pali_tg_titolo(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione, tabr As RelTabRiga)
		Dim umopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
		Dim tabcel As RelTabCella
		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("Palo")
		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("Nome")
		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("Ø med.")
		tabcel.Inserisci(UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniSimbolo)

		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		' This column holds tg3_diametro_qb_ in the data rows, formatted as a section length like
		' the mean diameter.
		tabcel.Inserisci("Ø bas.")
		tabcel.Inserisci(UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniSimbolo)

		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("L")
		' Pile length uses the Lunghezza type, not LunghezzaSezione, so its unit can differ from
		' the unit of the diameters.
		tabcel.Inserisci(UMisConvenzioni.Tipologia.Lunghezza, umcon, umopz.OpzioniSimbolo)
		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("W")
		tabcel.Inserisci(UMisConvenzioni.Tipologia.Peso, umcon, umopz.OpzioniSimbolo)

		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("Tipo")

		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("Cls")

		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("Acc.")

	End Sub

	''' <summary>
	''' Writes one data row in the same column order as rel_dati_pali_tg_titolo: code, name, two
	''' diameters, length, weight, type, concrete and bar names.
	''' </summary>
	Private Sub rel_dati_pali_tg_riga(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione, tabr As RelTabRiga, ipal As Int32)
		Dim umopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
		Dim tabcel As RelTabCella
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tp3_sigla_palo_(TipoPalo.PaloGenerico, ipal), New RelStileTes(False, True))
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tp3_nome_palo_(TipoPalo.PaloGenerico, ipal, True, True))
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tg3_diametro_med_(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tg3_diametro_qb_(ipal), UMisConvenzioni.Tipologia.LunghezzaSezione, umcon, umopz.OpzioniNumero)
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tg3_lunghezza_(ipal), UMisConvenzioni.Tipologia.Lunghezza, umcon, umopz.OpzioniNumero)
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tg3_peso_(ipal), UMisConvenzioni.Tipologia.Peso, umcon, umopz.OpzioniNumero)
		tabcel = New RelTabCella(tabr)

		' Only the type codes 0, 1 and 2 have a label. Any other value shows a red "ERRORE"
		' instead of leaving the cell empty, so a bad code stays visible in the report.
		Select Case db.tg2_tip(ipal)
			Case 0 : tabcel.Inserisci("Infisso")
			Case 1 : tabcel.Inserisci("Trivellato")
			Case 2 : tabcel.Inserisci("A elica continua")
			Case Else : tabcel.Inserisci("ERRORE", New RelStileTes(Color.Red))
		End Select

		tabcel = New RelTabCella(tabr)
		' Both material names are read with second argument 0.
		tabcel.Inserisci(db.no3_cls_tg_nome_(ipal, 0, True, True))
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.no3_bar_tg_nome_(ipal, 0, True, True))
	End Sub

#End Region

#Region "Terreno, Categorie"

	''' <summary>
	''' Soil types are written before stratigraphies.
	''' </summary>
	Private Sub rel_dati_strati(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione)
		rel_dati_strati_tipiterreno(db, umcon, rel)
		rel_dati_strati_stratigrafie(db, umcon, rel)
	End Sub

	Private Sub rel_dati_strati_tipiterreno(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione)
		' The count is taken with True, the same flag that the filter below passes to
		' st3_tipoterreno_utilizzato_.
		Dim npter As Int32 = db.pm3_numero_tipiterreno_utilizzati_(True)
		' With no soil type in use, the red warning is the only output and the listing is skipped.
		If npter <= 0 Then
			Dim par As New RelEParagrafo(rel)
			par.Inserisci("ATTENZIONE: NON E' DEFINITO ALCUNA TIPOLOGIA DI TERRENO!", New RelStileTes(Color.Red))
			Return
		ElseIf npter > 1 Then
			Dim par As New RelEParagrafo(rel)
			par.Inserisci("Nel calcolo sono utilizzati ")
			par.Inserisci(String.Format("{0}", npter))
			par.Inserisci(" tipi di terreno, le cui caratteristiche sono di seguito elencate.")
		Else
			Dim par As New RelEParagrafo(rel)
			par.Inserisci("Seguono le caratteristiche meccaniche del terreno utilizzato nei calcoli.")
		End If

		' Indices are scanned from 0 to tt2_nro - 1 and unused ones are skipped. Each used type
		' adds its own table from rel_dati_tipoterreno_.
		For iter As Int32 = 0 To db.tt2_nro - 1
			If Not db.st3_tipoterreno_utilizzato_(iter, True) Then Continue For
			rel.EleInserisci(rel_dati_tipoterreno_(db, umcon, iter))
		Next
	End Sub

	Private Sub rel_dati_strati_stratigrafie(db As DBPalificate, umcon As UMisConvenzioni, rel As RelRelazione)
		Dim nstr As Int32 = db.pm3_numero_stratigrafie_utilizzate_()
		Dim par As RelEParagrafo

		' This follows the same pattern as the soil types: a warning and return for zero, a plural
		' sentence with the count for several, a singular sentence for one.
		If nstr <= 0 Then
			par = New RelEParagrafo(rel)
			par.Inserisci("ATTENZIONE: NON E' DEFINITA ALCUNA STRATIGRAFIA!", New RelStileTes(Color.Red))
			Return
		ElseIf nstr > 1 Then
			par = New RelEParagrafo(rel)
			par.Inserisci("Nel calcolo sono utilizzate ")
			par.Inserisci(String.Format("{0}", nstr))
			par.Inserisci(" stratigrafie, le cui caratteristiche sono di seguito elencate.")
		Else
			par = New RelEParagrafo(rel)
			par.Inserisci("Seguono le caratteristiche della stratigrafia utilizzata nei calcoli.")
		End If

		For iesp As Int32 = 0 To db.st2_nro - 1
			If Not db.pm3_stratigrafia_utilizzata_(iesp) Then Continue For

			' Each stratigraphy table is followed right away by its drawing, when rel_par_b9_()
			' allows it, so table and picture stay paired.
			rel.EleInserisci(rel_dati_stratigrafia_(db, umcon, iesp))

			If rel_par_b9_() Then
				par = New RelEParagrafo(rel)
				Dim immf As String = Path.GetTempFileName()
				' The drawing is written into a fresh temporary file with the b10, b11 and i4
				' parameters, and captioned with the stratigraphy name.
				file_prop_stratigrafia(immf, db, iesp, rel_par_b10_(), rel_par_b11_(), rel_par_i4_(), Color.White)
				Dim imm As New RelEImmagine(immf, RelImmagine.RelImgFormato.Svg, RelStileImm.RelDimImmagine.SiAdattaAPagina, CSng(rel_par_d0_()), CSng(rel_par_d1_()), rel)
				imm.DidInserisci(db.st3_nome_stratigrafia_(iesp, True, True))
				par = New RelEParagrafo(rel)
			End If

		Next
	End Sub

	''' <summary>
	''' Builds a six-column table for soil type pter. It has a title row, two header/value row
	''' pairs, and an optional description row. The IntervalloColonne values (1+5, 3 on the last
	''' cell of the second header pair, 6 for the description) make each row fill the six columns.
	''' </summary>
	Friend Function rel_dati_tipoterreno_(db As DBPalificate, umcon As UMisConvenzioni, pter As Int32) As RelETabella
		Dim umopz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
		Dim tab As RelETabella = Nothing
		Dim tabr As RelTabRiga = Nothing
		Dim tabcel As RelTabCella = Nothing

		tab = New RelETabella()
		tabr = New RelTabRiga(tab)
		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci(db.tt3_sigla_terreno_(pter), New RelStileTes(False, True))
		tabcel.IntervalloColonne = 1
		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		' The name goes on its own line only when it is non-empty, so a missing name leaves no
		' blank first line.
		If Not String.IsNullOrEmpty(db.tt2_nome(pter)) Then
			tabcel.Inserisci(db.tt2_nome(pter))
			tabcel.ACapo()
		End If

		' The class description depends on tt2_tip. A coherent soil shows its subgroup. A rock
		' shows continuity and resistance classes separated by a space. Every other type shows " -
		' ".
		Select Case db.tt2_tip(pter)
			Case Geo.TipoTerreno.TCoerente
				tabcel.Inserisci(GeoClasseTerreno.DescrizioneSottoGruppo(db.tt2_tecl(pter), True))
			Case Geo.TipoTerreno.TLapideo
				tabcel.Inserisci(GeoClasseRoccia.DescrizioneClasseContinuita(db.tt2_roco(pter)))
				tabcel.Inserisci(" ")
				tabcel.Inserisci(GeoClasseRoccia.DescrizioneClasseResistenza(db.tt2_rore(pter), True))
			Case Else
				tabcel.Inserisci(" - ")
		End Select
		tabcel.IntervalloColonne = 5

		tabr = New RelTabRiga(tab)
		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		' Each symbol is built from several runs: a main letter, a second run inserted with
		' RelPosTesto.Base, and then the unit symbol.
		tabcel.Inserisci("g", RelStileTes.RelCarTipo.Corsivo)
		tabcel.Inserisci("d", RelStileTes.RelPosTesto.Base)
		tabcel.Inserisci(UMisConvenzioni.Tipologia.Densita, umcon, umopz.OpzioniSimbolo)

		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("g", RelStileTes.RelCarTipo.Corsivo)
		tabcel.Inserisci("t", RelStileTes.RelPosTesto.Base)
		tabcel.Inserisci(UMisConvenzioni.Tipologia.Densita, umcon, umopz.OpzioniSimbolo)

		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("c'")
		tabcel.Inserisci("k", RelStileTes.RelPosTesto.Base)
		tabcel.Inserisci(UMisConvenzioni.Tipologia.Pressione, umcon, umopz.OpzioniSimbolo)

		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("j", RelStileTes.RelCarTipo.Corsivo)
		tabcel.Inserisci("'")
		tabcel.Inserisci("k", RelStileTes.RelPosTesto.Base)
		' The friction angle uses SistemaSI directly, not umcon, so its unit stays the same
		' whatever the project conventions.
		tabcel.Inserisci(UMisGrandezza.AngoloPiano, UMisSistema.SistemaSI, umopz.OpzioniSimbolo)

		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("s")
		tabcel.Inserisci("u,k", RelStileTes.RelPosTesto.Base)
		tabcel.Inserisci(UMisConvenzioni.Tipologia.Pressione, umcon, umopz.OpzioniSimbolo)

		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("q")
		tabcel.Inserisci("u,k", RelStileTes.RelPosTesto.Base)
		tabcel.Inserisci(UMisConvenzioni.Tipologia.Pressione, umcon, umopz.OpzioniSimbolo)

		tabr = New RelTabRiga(tab)
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tt2_gd(pter), UMisConvenzioni.Tipologia.Densita, umcon, umopz.OpzioniNumero)
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tt2_gt(pter), UMisConvenzioni.Tipologia.Densita, umcon, umopz.OpzioniNumero)
		tabcel = New RelTabCella(tabr)
		' Cohesion and friction both use tt2_nvcfi as their count, so the two cells always hold
		' the same number of "|"-separated values. Index ic pairs each c with its fi.
		If db.tt2_nvcfi(pter) <= 0 Then
			tabcel.Inserisci(" - ")
		Else
			For ic As Int32 = 0 To db.tt2_nvcfi(pter) - 1
				If ic > 0 Then tabcel.Inserisci("|")
				tabcel.Inserisci(db.tt2_c(pter, ic), UMisConvenzioni.Tipologia.Pressione, umcon, umopz.OpzioniNumero)
			Next
		End If
		tabcel = New RelTabCella(tabr)
		If db.tt2_nvcfi(pter) <= 0 Then
			tabcel.Inserisci(" - ")
		Else
			For ic As Int32 = 0 To db.tt2_nvcfi(pter) - 1
				If ic > 0 Then tabcel.Inserisci("|")
				tabcel.Inserisci(db.tt2_fi(pter, ic), UMisGrandezza.AngoloPiano, UMisSistema.SistemaSI, umopz.OpzioniNumero)
			Next
		End If

		tabcel = New RelTabCella(tabr)
		' Each multi-value column shows " - " when its count is zero or negative, so an empty list
		' never leaves a blank cell.
		If db.tt2_nvsu(pter) <= 0 Then
			tabcel.Inserisci(" - ")
		Else
			For ic As Int32 = 0 To db.tt2_nvsu(pter) - 1
				If ic > 0 Then tabcel.Inserisci("|")
				tabcel.Inserisci(db.tt2_su(pter, ic), UMisConvenzioni.Tipologia.Pressione, umcon, umopz.OpzioniNumero)
			Next
		End If

		tabcel = New RelTabCella(tabr)
		If db.tt2_nvqum(pter) <= 0 Then
			tabcel.Inserisci(" - ")
		Else
			For ic As Int32 = 0 To db.tt2_nvqum(pter) - 1
				If ic > 0 Then tabcel.Inserisci("|")
				tabcel.Inserisci(db.tt2_qum(pter, ic), UMisConvenzioni.Tipologia.Pressione, umcon, umopz.OpzioniNumero)
			Next
		End If

		tabr = New RelTabRiga(tab)
		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("E")
		tabcel.Inserisci("s", RelStileTes.RelPosTesto.Base)
		tabcel.Inserisci(UMisConvenzioni.Tipologia.Pressione, umcon, umopz.OpzioniSimbolo)
		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("G")
		tabcel.Inserisci("s", RelStileTes.RelPosTesto.Base)
		tabcel.Inserisci(UMisConvenzioni.Tipologia.Pressione, umcon, umopz.OpzioniSimbolo)
		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.Inserisci("V")
		tabcel.Inserisci("s", RelStileTes.RelPosTesto.Base)
		tabcel.Inserisci(UMisGrandezza.Velocita, UMisSistema.SistemaSI, umopz.OpzioniSimbolo)
		tabcel = New RelTabCella(tabr)
		tabcel.StileCrea()
		tabcel.Stile.SfoColore = Color.LightGray
		tabcel.IntervalloColonne = 3
		tabcel.Inserisci("Liquefazione")
		tabr = New RelTabRiga(tab)
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tt2_mode1(pter), UMisConvenzioni.Tipologia.Pressione, umcon, umopz.OpzioniNumero)
		tabcel = New RelTabCella(tabr)
		tabcel.Inserisci(db.tt2_modg1(pter), UMisConvenzioni.Tipologia.Pressione, umcon, umopz.OpzioniNumero)
		tabcel = New RelTabCella(tabr)
		' tt2_vs is converted from centimetres per second to metres per second before SI
		' formatting. For example, 25000 cm/s is shown as 250 m/s.
		tabcel.Inserisci(UMis.ConvertiVelocita(db.tt2_vs(pter), UMis.UnitaVelocita.CentimetriAlSecondo, UMis.UnitaVelocita.MetriAlSecondo), UMisGrandezza.Velocita, UMisSistema.SistemaSI, umopz.OpzioniNumero)
		tabcel = New RelTabCella(tabr)
		' The liquefaction sentence spans the last three columns, under the "Liquefazione" header,
		' which has the same span.
		tabcel.IntervalloColonne = 3
		If db.tt2_liqu(pter) = False Then
			tabcel.Inserisci("Questo terreno non è suscettibile di liquefazione.")
		Else
			tabcel.Inserisci("Questo terreno, in condizioni opportune, è suscettibile di liquefazione.")
		End If


		' The description row is added only for a non-empty tt2_desc. It spans all six columns,
		' with a bold label before the text.
		If String.IsNullOrEmpty(db.tt2_desc(pter)) = False Then
			tabr = New RelTabRiga(tab)
			tabcel = New RelTabCella(tabr)
			tabcel.IntervalloColonne = 6
			tabcel.Inserisci("Descrizione:", New RelStileTes(False, True))
			tabcel.Inserisci(" ")
			tabcel.Inserisci(db.tt2_desc(pter))
		End If

		Return tab
	End Function


#End Region

End Module
