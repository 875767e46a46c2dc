' Sets up every control of FormTipoPalo in one pass: the drawing status area, the CAD levels, the
' pile-type selector and the inputs of the round concrete pile, micropile, steel screw pile and
' generic pile tabs. Numeric fields get a quantity, a unit index read from g_dp.UnitaMisura and a
' rounding method. Material combos are filled from g_db lists, fixed-choice combos get literal
' items, and sample grids get their column layout. Only after all of that does it call the list
' refresh, type selection, update and CAD drawing routines. In demo mode it then disables the
' length inputs.
Imports OmniaIS


Partial Public Class FormTipoPalo
    Inherits Form

#Region "Controllo"

    ''' <summary>
    ''' Runs the whole set-up once. The material loops below append without clearing, so those
    ''' combos must start empty for each item's position to equal its g_db index.
    ''' </summary>
    Private Sub CtrImposta()

        '--------------------------------------------------------------------------------
        'Elementi nastro strumenti del disegno
        '--------------------------------------------------------------------------------
        '
        c_tool_inp.Visible = False
        '
        c_status_cmdtitolo.Text = "Nessun comando attivo."
        ' With the input strip hidden just above, this puts the status area in its idle state: a
        ' neutral message and the grey indicator from WinCtr.RisPallaGrigia.
        c_status_cmdtitolo.Image = WinCtr.RisPallaGrigia()
        '
        '--------------------------------------------------------------------------------
        'Caratterizzazione livelli e trappola
        '--------------------------------------------------------------------------------
        '
        c_cad.CadSospendiDisegno = True
        '
        c_cad.CadLivelli.Crea("Disegno", False)
        ' Disegno gets all three flags set to True. The three temporary levels below only have
        ' StatoLeggibile set, and it is set to False.
        c_cad.CadLivelli.StatoIntrappolabile("Disegno") = True
        c_cad.CadLivelli.StatoSelezionabile("Disegno") = True
        c_cad.CadLivelli.StatoLeggibile("Disegno") = True
        '
        c_cad.CadLivelli.Crea("TemporaneoMicTra", False)
        ' One temporary level per suffix, MicTra, VitCon and GenCon. For these levels
        ' StatoLeggibile is the only flag touched.
        c_cad.CadLivelli.StatoLeggibile("TemporaneoMicTra") = False
        '
        c_cad.CadLivelli.Crea("TemporaneoVitCon", False)
        c_cad.CadLivelli.StatoLeggibile("TemporaneoVitCon") = False
        '
        c_cad.CadLivelli.Crea("TemporaneoGenCon", False)
        ' Drawing stays suspended from before the first Crea until just after this line, so all
        ' four levels are defined before the CAD can redraw. CadSospendiDisegno is back to False
        ' before CtrAttivaTrappola runs.
        c_cad.CadLivelli.StatoLeggibile("TemporaneoGenCon") = False
        '
        c_cad.CadSospendiDisegno = False
        '
        CtrAttivaTrappola(True, 50, 50)
        '
        '--------------------------------------------------------------------------------
        'ComboBox del tipo di palo
        '--------------------------------------------------------------------------------
        '
        c_cb_tipo.BeginUpdate()
        '
        c_cb_tipo.Items.Add(g_db.tp3_testo_esteso_tipo_(TipoPalo.PaloCircolareCA))
        ' Item positions follow the Add order: 0 is PaloCircolareCA, 1 Micropalo, 2
        ' PaloViteAcciaio and 3 PaloGenerico. Any code that maps SelectedIndex back to a TipoPalo
        ' relies on this order.
        c_cb_tipo.Items.Add(g_db.tp3_testo_esteso_tipo_(TipoPalo.Micropalo))
        c_cb_tipo.Items.Add(g_db.tp3_testo_esteso_tipo_(TipoPalo.PaloViteAcciaio))
        ' BeginUpdate only suspends repainting. The SelectedIndex = 0 assignment below still
        ' raises the combo's selection-change event, at a point where the tab controls further
        ' down are not yet configured.
        c_cb_tipo.Items.Add(g_db.tp3_testo_esteso_tipo_(TipoPalo.PaloGenerico))
        '
        c_cb_tipo.SelectedIndex = 0
        '
        c_cb_tipo.EndUpdate()
        '
        '--------------------------------------------------------------------------------
        'Inizializzazione del Tab Palo tondo in cemento armato
        '--------------------------------------------------------------------------------
        '
        'Geometria - Lunghezza
        c_circ_l.NumGrandezza = UMisGrandezza.Lunghezza
        ' Overall lengths take the index of the Lunghezza unit type, while diameters such as the
        ' two below take LunghezzaS. Each index is looked up here, once, at set-up time.
        c_circ_l.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        ' Every numeric field and numeric grid column in this method uses the Passante rounding
        ' method. The fields whose names end in nd receive only this option, with no quantity or
        ' unit index.
        c_circ_l.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Diametro esterno
        c_circ_ds.NumGrandezza = UMisGrandezza.Lunghezza
        c_circ_ds.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_circ_ds.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Diametro interno
        c_circ_di.NumGrandezza = UMisGrandezza.Lunghezza
        ' The inner diameter gets exactly the same quantity, unit type and rounding as the outer
        ' one, so both are shown in the same unit.
        c_circ_di.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_circ_di.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Tipo
        c_circ_tp.BeginUpdate()
        ' Clear before Add keeps this fixed list at exactly three entries. Positions are 0
        ' Infisso, 1 Trivellato and 2 A elica continua.
        c_circ_tp.Items.Clear()
        c_circ_tp.Items.Add("Infisso")
        c_circ_tp.Items.Add("Trivellato")
        c_circ_tp.Items.Add("A elica continua")
        c_circ_tp.EndUpdate()
        '
        'Calcestruzzo
        c_circ_cls.BeginUpdate()
        '
        Dim i2 As Integer
        ' The loop runs from 0 to no2_n08_cls_nro - 1, so there is one entry per concrete and the
        ' list stays empty when the count is 0. Because the list starts empty and is appended in
        ' order, item i2 is database entry i2.
        For i2 = 0 To g_db.no2_n08_cls_nro - 1
            ' Every no3_ntc08_nome_ call in this method passes the same two True arguments.
            c_circ_cls.Items.Add(g_db.no3_ntc08_nome_cls_(i2, True, True))
        Next
        '
        c_circ_cls.EndUpdate()
        '
        'Barre longitudinali
        c_circ_bar.BeginUpdate()
        '
        Dim i0 As Integer
        ' Same pattern for the longitudinal bars, driven by no2_n08_bar_nro. With a count of 3,
        ' for example, items 0, 1 and 2 are added and item 1 is bar entry 1.
        For i0 = 0 To g_db.no2_n08_bar_nro - 1
            c_circ_bar.Items.Add(g_db.no3_ntc08_nome_bar_(i0, True, True))
        Next
        '
        c_circ_bar.EndUpdate()
        '
        'Armatura cava formata a caldo - Lunghezza di un tronchino o lunghezza totale
        c_circ_al_cf.NumGrandezza = UMisGrandezza.Lunghezza
        ' The hot-formed cage length uses the overall Lunghezza unit type, like the pile length,
        ' not the LunghezzaS type used for diameters.
        c_circ_al_cf.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_circ_al_cf.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Armatura cava formata a caldo - Forma della testa
        c_circ_al_frt.BeginUpdate()
        ' Three head-shape options, cleared first. The same three strings in the same order go
        ' into c_gene_al_frt, so a given position names the same shape on both tabs.
        c_circ_al_frt.Items.Clear()
        c_circ_al_frt.Items.Add("Nessuno")
        c_circ_al_frt.Items.Add("Estendi primo campo")
        c_circ_al_frt.Items.Add("Estendi primo campo con piego")
        ' Every BeginUpdate in this method is closed by its EndUpdate before the next control is
        ' configured.
        c_circ_al_frt.EndUpdate()
        'Armatura cava formata a caldo - Forma della parte conica finale
        c_circ_al_frcm.NumGrandezza = UMisGrandezza.Lunghezza
        ' c_circ_al_frcm is set up as a length. Its companion c_circ_al_frnd just below receives
        ' only the rounding option.
        c_circ_al_frcm.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_circ_al_frcm.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        'Armatura cava formata a caldo - Forma della parte conica finale
        c_circ_al_frnd.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        'Armatura cava formata a caldo - Campioni
        c_circ_al_cam.GriImposta(0, 4, False)
        ' GriImposta is called before any column is addressed, and its 4 matches columns 0 to 3
        ' configured below. The title column width is then set to 20.
        c_circ_al_cam.GriTitoloColLar = 20
        c_circ_al_cam.GriTitoloColonne(0).Titolo = "Z0"
        c_circ_al_cam.GriTitoloColonne(0).Descrizione = "Coordinata iniziale del campo, rispetto a testa palo"
        c_circ_al_cam.GriTitoloColonne(0).Larghezza = 60
        ' Columns 0 and 1 are the start and end of a field measured from the pile head, both in
        ' the Lunghezza unit type. For example, a row with Z0 = 0 and Z1 = 5 covers the first five
        ' units of the pile.
        c_circ_al_cam.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_circ_al_cam.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_circ_al_cam.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_circ_al_cam.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_circ_al_cam.GriTitoloColonne(1).Titolo = "Z1"
        c_circ_al_cam.GriTitoloColonne(1).Descrizione = "Coordinata finale del campo, rispetto a testa palo"
        c_circ_al_cam.GriTitoloColonne(1).Larghezza = 60
        c_circ_al_cam.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_circ_al_cam.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_circ_al_cam.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_circ_al_cam.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_circ_al_cam.GriTitoloColonne(2).Titolo = "n"
        c_circ_al_cam.GriTitoloColonne(2).Descrizione = "Numero di barre"
        c_circ_al_cam.GriTitoloColonne(2).Larghezza = 60
        c_circ_al_cam.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        ' The bar-count column is numeric with quantity Nessuna and no unit index. It holds a
        ' plain number, unlike the three length columns around it.
        c_circ_al_cam.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Nessuna
        c_circ_al_cam.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_circ_al_cam.GriTitoloColonne(3).Titolo = "Ø"
        c_circ_al_cam.GriTitoloColonne(3).Descrizione = "Diametro"
        c_circ_al_cam.GriTitoloColonne(3).Larghezza = 60
        c_circ_al_cam.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_circ_al_cam.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        ' The diameter column uses LunghezzaS, matching the diameter fields above, while Z0 and Z1
        ' use Lunghezza.
        c_circ_al_cam.GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_circ_al_cam.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        'Armatura a traliccio - Forma del traliccio
        c_circ_at_ts.BeginUpdate()
        ' Staffe is at position 0 and Spirale at 1, the same order used for c_gene_at_ts on the
        ' generic tab.
        c_circ_at_ts.Items.Clear()
        c_circ_at_ts.Items.Add("Staffe (anelli)")
        c_circ_at_ts.Items.Add("Spirale")
        c_circ_at_ts.EndUpdate()
        'Armatura a traliccio - Lunghezza di passo minimo, Diametro del traliccio, Campioni
        'Armatura a traliccio - Lunghezza di passo minimo
        c_circ_at_lpcm.NumGrandezza = UMisGrandezza.Lunghezza
        ' Minimum step length uses the Lunghezza unit type, while c_circ_at_lpnd below receives
        ' only the rounding option.
        c_circ_at_lpcm.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_circ_at_lpcm.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        'Armatura a traliccio - Armatura a traliccio - Lunghezza di passo minimo
        c_circ_at_lpnd.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        'Armatura a traliccio - Campioni
        c_circ_at_cam.GriImposta(0, 4, False)
        ' The truss sample grid has the same four-column layout as c_circ_al_cam, with one
        ' difference: column 2 is the step S, a Lunghezza quantity, instead of a unitless bar
        ' count.
        c_circ_at_cam.GriTitoloColLar = 20
        c_circ_at_cam.GriTitoloColonne(0).Titolo = "Z0"
        c_circ_at_cam.GriTitoloColonne(0).Descrizione = "Coordinata iniziale del campo, rispetto a testa palo"
        c_circ_at_cam.GriTitoloColonne(0).Larghezza = 60
        c_circ_at_cam.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_circ_at_cam.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_circ_at_cam.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_circ_at_cam.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_circ_at_cam.GriTitoloColonne(1).Titolo = "Z1"
        c_circ_at_cam.GriTitoloColonne(1).Descrizione = "Coordinata finale del campo, rispetto a testa palo"
        c_circ_at_cam.GriTitoloColonne(1).Larghezza = 60
        c_circ_at_cam.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_circ_at_cam.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_circ_at_cam.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_circ_at_cam.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_circ_at_cam.GriTitoloColonne(2).Titolo = "S"
        c_circ_at_cam.GriTitoloColonne(2).Descrizione = "Passo"
        c_circ_at_cam.GriTitoloColonne(2).Larghezza = 60
        c_circ_at_cam.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_circ_at_cam.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_circ_at_cam.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_circ_at_cam.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_circ_at_cam.GriTitoloColonne(3).Titolo = "Ø"
        c_circ_at_cam.GriTitoloColonne(3).Descrizione = "Diametro"
        c_circ_at_cam.GriTitoloColonne(3).Larghezza = 60
        c_circ_at_cam.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_circ_at_cam.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        ' As in the other grid, only the diameter column uses LunghezzaS; the Z0, Z1 and step
        ' columns use Lunghezza.
        c_circ_at_cam.GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_circ_at_cam.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        '--------------------------------------------------------------------------------
        'Inizializzazione del Tab Micropalo
        '--------------------------------------------------------------------------------
        '
        'Geometria - Lunghezza
        c_micr_l.NumGrandezza = UMisGrandezza.Lunghezza
        ' Micropile fields follow the same split as the round pile: the length uses Lunghezza and
        ' the three diameters below use LunghezzaS.
        c_micr_l.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_micr_l.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Diametro perforazione
        c_micr_dp.NumGrandezza = UMisGrandezza.Lunghezza
        c_micr_dp.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_micr_dp.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Diametro esterno
        c_micr_de.NumGrandezza = UMisGrandezza.Lunghezza
        c_micr_de.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_micr_de.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Diametro interno
        c_micr_di.NumGrandezza = UMisGrandezza.Lunghezza
        c_micr_di.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_micr_di.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Acciaio
        c_micr_acc.BeginUpdate()
        '
        Dim i9 As Integer
        ' Steel entries come from no2_n08_acc_nro and no3_ntc08_nome_acc_. This same source also
        ' fills the screw pile conductor and sector combos and the generic strand combo.
        For i9 = 0 To g_db.no2_n08_acc_nro - 1
            c_micr_acc.Items.Add(g_db.no3_ntc08_nome_acc_(i9, True, True))
        Next
        '
        c_micr_acc.EndUpdate()
        '
        'Calcestruzzo
        c_micr_cls.BeginUpdate()
        '
        Dim i5 As Integer
        ' This second concrete list is filled from the same g_db source as c_circ_cls, so equal
        ' positions name the same concrete in both combos.
        For i5 = 0 To g_db.no2_n08_cls_nro - 1
            c_micr_cls.Items.Add(g_db.no3_ntc08_nome_cls_(i5, True, True))
        Next
        '
        c_micr_cls.EndUpdate()
        '
        'Tipo di iniezione ed intasamento
        'il GriImposta deve essere richiamato la primissima volta
        'e poi tutte le volte che cambia di colonne o di larghezza totale
        c_micr_tinr.BeginUpdate()
        ' Four injection types, cleared first. Their order, 0 to 3, is repeated word for word in
        ' the grid column below.
        c_micr_tinr.Items.Clear()
        c_micr_tinr.Items.Add("Colatura a gravità")
        c_micr_tinr.Items.Add("Iniezione a debole pressione")
        c_micr_tinr.Items.Add("Iniezione IGU (>= 1 MPa)")
        c_micr_tinr.Items.Add("Iniezione IRS (> 2 MPa)")
        c_micr_tinr.EndUpdate()
        ' This grid has two columns, segment height and injection type, matching the 2 passed to
        ' GriImposta.
        c_micr_tri.GriImposta(0, 2, False)
        c_micr_tri.GriTitoloColLar = 20
        c_micr_tri.GriTitoloColonne(0).Titolo = "H"
        c_micr_tri.GriTitoloColonne(0).Descrizione = "Altezza del tratto (usualmente 30 o 50 cm)"
        c_micr_tri.GriTitoloColonne(0).Larghezza = 60
        c_micr_tri.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_micr_tri.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_micr_tri.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_micr_tri.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        ' Column 1 is 180 wide, against 60 for column 0, to leave room for the injection labels.
        c_micr_tri.GriTitoloColonne(1).Titolo = "Iniezione"
        c_micr_tri.GriTitoloColonne(1).Descrizione = "Tipologia di iniezione"
        c_micr_tri.GriTitoloColonne(1).Larghezza = 180
        ' Column 1 is of type ElencoIndice and takes its entries from TipoDatoElenco. Unlike the
        ' numeric columns, it gets no quantity, unit or rounding settings.
        c_micr_tri.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.ElencoIndice
        ' The array repeats the c_micr_tinr items in the same order, so position 2 is Iniezione
        ' IGU in both. A change to one list has to be made in the other as well.
        c_micr_tri.GriTitoloColonne(1).TipoDatoElenco = New String() {"Colatura a gravità", "Iniezione a debole pressione", "Iniezione IGU (>= 1 MPa)", "Iniezione IRS (> 2 MPa)"}
        'Lunghezza attiva
        c_micr_la.NumGrandezza = UMisGrandezza.Lunghezza
        ' Active length uses the Lunghezza unit type, like the micropile length above.
        c_micr_la.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_micr_la.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        'Tipo di ancoraggio finale
        c_micr_taf.BeginUpdate()
        ' Five anchor options, cleared first: positions 0 Per aderenza through 4 Piastra quadrata
        ' nervata.
        c_micr_taf.Items.Clear()
        c_micr_taf.Items.Add("Per aderenza")
        c_micr_taf.Items.Add("Barre")
        c_micr_taf.Items.Add("Barre saldate")
        c_micr_taf.Items.Add("Piastra circolare nervata")
        c_micr_taf.Items.Add("Piastra quadrata nervata")
        c_micr_taf.EndUpdate()
        ' The anchor type list is filled but left disabled, and nothing in this method enables it
        ' again.
        c_micr_taf.Enabled = False
        '
        '--------------------------------------------------------------------------------
        'Inizializzazione del Tab Palo a vite in acciaio
        '--------------------------------------------------------------------------------
        '
        'Geometria - Diametro testa
        c_vite_conh.NumGrandezza = UMisGrandezza.Lunghezza
        ' The screw pile head field uses the Lunghezza unit type, while the six geometric fields
        ' below it all use LunghezzaS.
        c_vite_conh.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_vite_conh.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Diametro esterno
        c_vite_condi.NumGrandezza = UMisGrandezza.Lunghezza
        c_vite_condi.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_vite_condi.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Diametro interno
        c_vite_conde.NumGrandezza = UMisGrandezza.Lunghezza
        c_vite_conde.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_vite_conde.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Spessore sull'asse
        c_vite_conds.NumGrandezza = UMisGrandezza.Lunghezza
        c_vite_conds.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_vite_conds.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Passo della vite
        c_vite_conps.NumGrandezza = UMisGrandezza.Lunghezza
        c_vite_conps.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_vite_conps.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Spessore sulla superficie laterale
        c_vite_conssi.NumGrandezza = UMisGrandezza.Lunghezza
        c_vite_conssi.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_vite_conssi.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Geometria - Settore della sezione
        c_vite_consse.NumGrandezza = UMisGrandezza.Lunghezza
        c_vite_consse.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_vite_consse.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        'Armatura orizzontale all'apice
        '
        'Armatura orizzontale all'apice - Lunghezza totale del tirante (bulbo compreso)
        c_vite_lta.NumGrandezza = UMisGrandezza.Lunghezza
        ' The tie-rod total length, bulb included, uses the overall Lunghezza unit type.
        c_vite_lta.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_vite_lta.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        'Armatura orizzontale all'apice - Calcestruzzo (bulbo)
        c_vite_cls.BeginUpdate()
        '
        Dim i4 As Integer
        ' A third concrete list from the same g_db source, here for the bulb, again with item i4
        ' matching entry i4.
        For i4 = 0 To g_db.no2_n08_cls_nro - 1
            c_vite_cls.Items.Add(g_db.no3_ntc08_nome_cls_(i4, True, True))
        Next
        '
        c_vite_cls.EndUpdate()
        'Armatura orizzontale all'apice - Lunghezza del picchetto quadrato
        c_vite_pth.NumGrandezza = UMisGrandezza.Lunghezza
        ' The two square stake fields and the end thickness below all use LunghezzaS.
        c_vite_pth.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_vite_pth.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        'Armatura orizzontale all'apice - Lunghezza del picchetto quadrato
        c_vite_ptl.NumGrandezza = UMisGrandezza.Lunghezza
        c_vite_ptl.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_vite_ptl.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        'Armatura orizzontale all'apice - Spessore al termine del picchetto quadrato
        c_vite_pts.NumGrandezza = UMisGrandezza.Lunghezza
        c_vite_pts.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_vite_pts.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        'Armatura orizzontale all'apice - Acciaio del conduttore
        c_vite_conacc.BeginUpdate()
        '
        Dim ia1 As Integer
        ' The conductor and sector steels each get their own full copy of the steel list, so each
        ' can take any grade independently of the other.
        For ia1 = 0 To g_db.no2_n08_acc_nro - 1
            c_vite_conacc.Items.Add(g_db.no3_ntc08_nome_acc_(ia1, True, True))
        Next
        '
        c_vite_conacc.EndUpdate()
        'Armatura orizzontale all'apice - Acciaio del settore
        c_vite_conacs.BeginUpdate()
        '
        Dim ia2 As Integer
        For ia2 = 0 To g_db.no2_n08_acc_nro - 1
            c_vite_conacs.Items.Add(g_db.no3_ntc08_nome_acc_(ia2, True, True))
        Next
        '
        c_vite_conacs.EndUpdate()
        '
        '--------------------------------------------------------------------------------
        'Inizializzazione del Tab Palo generico
        '--------------------------------------------------------------------------------
        '
        'Geometria - Tipo
        c_gene_tp.BeginUpdate()
        ' The generic tab offers Micropalo as a fourth entry at position 3, after the same three
        ' entries that c_circ_tp has at positions 0 to 2.
        c_gene_tp.Items.Clear()
        c_gene_tp.Items.Add("Infisso")
        c_gene_tp.Items.Add("Trivellato")
        c_gene_tp.Items.Add("A elica continua")
        c_gene_tp.Items.Add("Micropalo")
        c_gene_tp.EndUpdate()
        'Geometria - Materiale
        c_gene_conms.BeginUpdate()
        ' The material combo holds a single entry, C.A., at position 0.
        c_gene_conms.Items.Clear()
        c_gene_conms.Items.Add("C.A.")
        c_gene_conms.EndUpdate()
        'Geometria - Calcestruzzo
        c_gene_cls.BeginUpdate()
        '
        Dim jc As Integer
        ' The concrete, bar and strand lists on the generic tab reuse the same three g_db sources
        ' as the other tabs.
        For jc = 0 To g_db.no2_n08_cls_nro - 1
            c_gene_cls.Items.Add(g_db.no3_ntc08_nome_cls_(jc, True, True))
        Next
        '
        c_gene_cls.EndUpdate()
        'Acciaio
        '... - Barre longitudinali
        c_gene_bar.BeginUpdate()
        '
        Dim kc As Integer
        For kc = 0 To g_db.no2_n08_bar_nro - 1
            c_gene_bar.Items.Add(g_db.no3_ntc08_nome_bar_(kc, True, True))
        Next
        '
        c_gene_bar.EndUpdate()
        'Acciaio - Trefoli/Funi/Fili/Tondini
        c_gene_acc.BeginUpdate()
        '
        Dim jf As Integer
        For jf = 0 To g_db.no2_n08_acc_nro - 1
            c_gene_acc.Items.Add(g_db.no3_ntc08_nome_acc_(jf, True, True))
        Next
        '
        c_gene_acc.EndUpdate()
        'Geometria - Lunghezza totale
        c_gene_l.NumGrandezza = UMisGrandezza.Lunghezza
        ' The generic total length uses Lunghezza and is one of the four length fields disabled in
        ' demo mode.
        c_gene_l.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_gene_l.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        'Armatura lineare
        c_gene_al_cf.NumGrandezza = UMisGrandezza.Lunghezza
        ' Among the linear reinforcement fields, al_cf, al_frcm and al_fpcm are lengths in the
        ' Lunghezza unit type, while al_frnd and al_fpnd receive only the rounding option.
        c_gene_al_cf.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_gene_al_cf.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_gene_al_frnd.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_gene_al_frcm.NumGrandezza = UMisGrandezza.Lunghezza
        c_gene_al_frcm.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_gene_al_frcm.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_gene_al_fpnd.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_gene_al_fpcm.NumGrandezza = UMisGrandezza.Lunghezza
        c_gene_al_fpcm.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_gene_al_fpcm.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        ' This head-shape list is identical in text and order to c_circ_al_frt.
        c_gene_al_frt.BeginUpdate()
        c_gene_al_frt.Items.Clear()
        c_gene_al_frt.Items.Add("Nessuno")
        c_gene_al_frt.Items.Add("Estendi primo campo")
        c_gene_al_frt.Items.Add("Estendi primo campo con piego")
        c_gene_al_frt.EndUpdate()
        'Armatura monoassiale a traliccio
        c_gene_at_ts.BeginUpdate()
        c_gene_at_ts.Items.Clear()
        c_gene_at_ts.Items.Add("Staffe (anelli)")
        c_gene_at_ts.Items.Add("Spirale")
        c_gene_at_ts.EndUpdate()
        'Armatura monoassiale a traliccio
        c_gene_at_lpnd.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        ' Here lpcm, ps and fi are lengths. Only fi uses LunghezzaS, while lpnd above receives
        ' just the rounding option.
        c_gene_at_lpcm.NumGrandezza = UMisGrandezza.Lunghezza
        c_gene_at_lpcm.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_gene_at_lpcm.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_gene_at_ps.NumGrandezza = UMisGrandezza.Lunghezza
        c_gene_at_ps.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_gene_at_ps.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        c_gene_at_fi.NumGrandezza = UMisGrandezza.Lunghezza
        c_gene_at_fi.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.LunghezzaS)
        c_gene_at_fi.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
        '
        '--------------------------------------------------------------------------------
        'Ricaratterizzazione
        '--------------------------------------------------------------------------------
        '
        CtrAggiornaListeSez()
        ' These refreshes run only after every combo and grid above has been filled and
        ' configured. Then the pile type is selected, the form is updated and the CAD is drawn
        ' with CtrDisegnaCad(True).
        CtrAggiornaLista()
        '
        CtrSelezionaTipo()
        ' When g_dp.DemoAttiva is set, the block that follows disables the length field of each of
        ' the four tabs. It runs after these routines, so its Enabled = False is the last setting
        ' applied during set-up.
        CtrAggiorna()
        '
        CtrDisegnaCad(True)
        '
        '--------------------------------------------------------------------------------
        'DEMO - Cancellazione di funzionalita'
        '--------------------------------------------------------------------------------
        '
        If g_dp.DemoAttiva Then
            '... - Geometria
            '...... - Tab 1
            c_circ_l.Enabled = False
            '...... - Tab 3
            c_micr_l.Enabled = False
            '...... - Tab 4
            c_vite_conh.Enabled = False
            '...... - Tab 5
            c_gene_l.Enabled = False
        End If
        '
    End Sub

#End Region

End Class
