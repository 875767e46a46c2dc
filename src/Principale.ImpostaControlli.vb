' Prepares the main form's controls before use, all inside the single routine CtrImposta. It
' switches three toolbar combo boxes to owner drawing and creates and flags the named layers of
' the two CAD views. It sets the initial expand and check state of the drawing-options tree, fills
' two option lists with fixed entries, and defines the columns of five data grids plus a few
' numeric boxes. Units come from g_dp.UnitaMisura and one column list comes from g_db, so both
' must be loaded before the routine runs. Layer names are plain strings, and each one is passed
' again as the key of its state setters.
Imports OmniaIS
Imports OmniaIS.UMis
Imports p_leggi3D

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Controlli"

    ''' <summary>
    ''' Runs top to bottom, and its only branch sets one tree check box. Each grid is sized with
    ''' GriImposta before its GriTitoloColonne entries are filled. Each CAD view's layers are
    ''' created with Crea before their states are set. AddHandler does not check for an existing
    ''' subscription, so each call of this routine attaches the DrawItem handlers once more.
    ''' </summary>
    Private Sub CtrImposta()

        ' Controlli Cad
        ' -------------

        ' Tool inputGrafico
        c_tool_inp.Visible = False
        ' With OwnerDrawFixed the combo box stops painting its items itself. It raises DrawItem
        ' for each item at a fixed height, and the handler attached on the next line has to do all
        ' the drawing.
        c_tool_dis_pma.ComboBox.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
        ' The ComboBox property exposes the underlying combo box, which is where DrawMode lives
        ' and DrawItem is raised.
        AddHandler c_tool_dis_pma.ComboBox.DrawItem, AddressOf c_tool_dis_pma_DrawItem
        ' Same pairing for the second combo box: draw mode first, then its own DrawItem handler.
        c_tool_dis_cas.ComboBox.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
        AddHandler c_tool_dis_cas.ComboBox.DrawItem, AddressOf c_tool_dis_cas_DrawItem
        ' The third combo follows the same pattern. Each of the three combos gets its own handler,
        ' so their items can be painted differently.
        c_tool_dis_ses.ComboBox.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
        AddHandler c_tool_dis_ses.ComboBox.DrawItem, AddressOf c_tool_dis_ses_DrawItem

        ' Cad
        c_cad.CadSospendiDisegno = True
        ' The three layers EntitaOscura, PuntiMaglia and PuntiSoll each get all three states set
        ' to True. The name string is repeated as the key of every setter, so a rename has to
        ' change each occurrence in step.
        c_cad.CadLivelli.Crea("EntitaOscura", False)
        c_cad.CadLivelli.StatoIntrappolabile("EntitaOscura") = True
        c_cad.CadLivelli.StatoSelezionabile("EntitaOscura") = True
        c_cad.CadLivelli.StatoLeggibile("EntitaOscura") = True
        ' Same creation and three True states as EntitaOscura, for the PuntiMaglia layer.
        c_cad.CadLivelli.Crea("PuntiMaglia", False)
        c_cad.CadLivelli.StatoIntrappolabile("PuntiMaglia") = True
        c_cad.CadLivelli.StatoSelezionabile("PuntiMaglia") = True
        c_cad.CadLivelli.StatoLeggibile("PuntiMaglia") = True
        ' Same creation and three True states, for the PuntiSoll layer.
        c_cad.CadLivelli.Crea("PuntiSoll", False)
        c_cad.CadLivelli.StatoIntrappolabile("PuntiSoll") = True
        c_cad.CadLivelli.StatoSelezionabile("PuntiSoll") = True
        c_cad.CadLivelli.StatoLeggibile("PuntiSoll") = True
        '
        c_cad.CadLivelli.Crea("InfoVerifiche", False)
        ' InfoVerifiche is the one layer with mixed flags. StatoSelezionabile is True, while
        ' StatoIntrappolabile and StatoLeggibile are False.
        c_cad.CadLivelli.StatoIntrappolabile("InfoVerifiche") = False
        c_cad.CadLivelli.StatoSelezionabile("InfoVerifiche") = True
        c_cad.CadLivelli.StatoLeggibile("InfoVerifiche") = False
        'temporanei
        c_cad.CadLivelli.Crea("TemporaneoEntitaOscura", False)
        ' Each Temporaneo layer pairs by name with one of the three layers above. It gets all
        ' three states False, the exact opposite of its counterpart.
        c_cad.CadLivelli.StatoLeggibile("TemporaneoEntitaOscura") = False
        c_cad.CadLivelli.StatoIntrappolabile("TemporaneoEntitaOscura") = False
        c_cad.CadLivelli.StatoSelezionabile("TemporaneoEntitaOscura") = False
        c_cad.CadLivelli.Crea("TemporaneoPuntiMaglia", False)
        c_cad.CadLivelli.StatoLeggibile("TemporaneoPuntiMaglia") = False
        c_cad.CadLivelli.StatoIntrappolabile("TemporaneoPuntiMaglia") = False
        c_cad.CadLivelli.StatoSelezionabile("TemporaneoPuntiMaglia") = False
        c_cad.CadLivelli.Crea("TemporaneoPuntiSoll", False)
        c_cad.CadLivelli.StatoLeggibile("TemporaneoPuntiSoll") = False
        c_cad.CadLivelli.StatoIntrappolabile("TemporaneoPuntiSoll") = False
        c_cad.CadLivelli.StatoSelezionabile("TemporaneoPuntiSoll") = False
        '
        c_cad.CadSospendiDisegno = False
        ' Called only after CadSospendiDisegno is back to False, so the layer creation and flags
        ' above are complete before CtrAttivaTrappola receives the c_cad view.
        Call CtrAttivaTrappola(False, 50, 50, c_cad)

        ' Cad di dettaglio
        c_cad_det.CadSospendiDisegno = True
        ' The detail view gets a single layer, DettaglioPalo, with all three states False. It is
        ' set inside its own CadSospendiDisegno True/False pair, independently of c_cad.
        c_cad_det.CadLivelli.Crea("DettaglioPalo", False)
        c_cad_det.CadLivelli.StatoLeggibile("DettaglioPalo") = False
        c_cad_det.CadLivelli.StatoIntrappolabile("DettaglioPalo") = False
        c_cad_det.CadLivelli.StatoSelezionabile("DettaglioPalo") = False
        c_cad_det.CadSospendiDisegno = False

        ' Controlli in Opzioni Disegno
        '
        ' Albero
        c_od_alb.Nodes.Find("c_od_nod_pm", True)(0).Expand()
        ' Nodes.Find with True searches the whole tree by node key and returns an array. Indexing
        ' it with (0) throws IndexOutOfRangeException when no node has that key, so a key renamed
        ' in the tree stops the routine here. After these lines pm, sol and ver are expanded, and
        ' eo, pas and arm are collapsed.
        c_od_alb.Nodes.Find("c_od_nod_eo", True)(0).Collapse()
        c_od_alb.Nodes.Find("c_od_nod_pas", True)(0).Collapse()
        c_od_alb.Nodes.Find("c_od_nod_arm", True)(0).Collapse()
        c_od_alb.Nodes.Find("c_od_nod_sol", True)(0).Expand()
        c_od_alb.Nodes.Find("c_od_nod_ver", True)(0).Expand()
        ' The c_od_nod_pm_nndw check box starts checked only when g_db.gr2_orda equals either of
        ' the two OrigineDati values tested here. Both branches assign Checked explicitly, so any
        ' earlier state of the box is overwritten.
        If g_db.gr2_orda = OrigineDati.MacroguscioDolmen OrElse g_db.gr2_orda = OrigineDati.VincoliDolmen Then
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = True
        Else
            c_od_alb.Nodes.Find("c_od_nod_pm_nndw", True)(0).Checked = False
        End If
        '
        ' Stili di rappresentazione
        c_od_scco.BeginUpdate()
        ' Clearing before adding keeps the list at exactly six entries even if the routine runs
        ' again. BeginUpdate and EndUpdate around the adds hold back repainting until the list is
        ' complete.
        c_od_scco.Items.Clear()
        ' Each entry's position is its index. 0 is no map, 1 normal force at the head, 2 to 4 the
        ' three vertical settlement variants, and 5 the fs=Rd/Sd capacity ratio. Reordering these
        ' lines changes the index each choice yields.
        c_od_scco.Items.Add("Nessuna mappa")
        c_od_scco.Items.Add("Sforzo normale in testa")
        c_od_scco.Items.Add("Cedimento verticale (isolato)")
        c_od_scco.Items.Add("Cedimento verticale (interazione)")
        c_od_scco.Items.Add("Cedimento verticale (totale)")
        c_od_scco.Items.Add("Capacità portante fs=Rd/Sd")
        c_od_scco.EndUpdate()
        ' Index 0 selects "Nessuna mappa", so the list starts with no map chosen. Assigning
        ' SelectedIndex raises SelectedIndexChanged, so any handler wired to that event runs here.
        c_od_scco.SelectedIndex = 0
        '
        ' Controlli parametri
        ' -------------------

        ' Coordinate pali
        c_pma.GriImposta(0, 10, False)
        '
        ' 0: x
        c_pma.GriTitoloColonne(0).Titolo = "X"
        ' The second argument of GriImposta, 10, equals the number of column blocks that follow, 0
        ' to 9. Each GriTitoloColonne entry is addressed by that column number.
        c_pma.GriTitoloColonne(0).Descrizione = "Coordinata X"
        c_pma.GriTitoloColonne(0).Larghezza = 60
        c_pma.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_pma.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        ' IndiceTipologia turns the ConvenzionaleDiUtente typology into a unit index at the moment
        ' this line runs. The column keeps that index even if g_dp's units change later, until the
        ' routine runs again.
        c_pma.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiUtente)
        c_pma.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        ' 1: y
        c_pma.GriTitoloColonne(1).Titolo = "Y"
        c_pma.GriTitoloColonne(1).Descrizione = "Coordinata Y"
        c_pma.GriTitoloColonne(1).Larghezza = 60
        c_pma.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_pma.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_pma.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiUtente)
        c_pma.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 2: tipo.
        c_pma.GriTitoloColonne(2).Titolo = "Tipo"
        c_pma.GriTitoloColonne(2).Descrizione = "Tipologia di palo"
        c_pma.GriTitoloColonne(2).Larghezza = 85
        c_pma.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.TestoElenco
        ' The choices come from g_db.tp3_testo_esteso_tipo_ for four TipoPalo values. The order of
        ' this array is the order in which they are offered in the cell, from PaloCircolareCA to
        ' PaloGenerico.
        c_pma.GriTitoloColonne(2).TipoDatoElenco = New String() _
            {g_db.tp3_testo_esteso_tipo_(TipoPalo.PaloCircolareCA),
             g_db.tp3_testo_esteso_tipo_(TipoPalo.Micropalo),
             g_db.tp3_testo_esteso_tipo_(TipoPalo.PaloViteAcciaio),
             g_db.tp3_testo_esteso_tipo_(TipoPalo.PaloGenerico)}
        '
        ' 3: ind
        c_pma.GriTitoloColonne(3).Titolo = "Ind."
        ' Ind. is a plain Testo column, so no grandezza, unit or rounding is set for it, unlike
        ' the numeric columns around it.
        c_pma.GriTitoloColonne(3).Descrizione = "Indice del tipo palo"
        c_pma.GriTitoloColonne(3).Larghezza = 30
        c_pma.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Testo
        '
        ' 4: beta
        c_pma.GriTitoloColonne(4).Titolo = "Beta"
        c_pma.GriTitoloColonne(4).Descrizione = "Rotazione antioraria rispetto all'asse x (0-360 [°])"
        c_pma.GriTitoloColonne(4).Larghezza = 40
        c_pma.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_pma.GriTitoloColonne(4).TipoDatoGrandezza = UMisGrandezza.AngoloPiano
        ' Unlike X and Y, the angle columns use unit index 0 directly rather than a user typology.
        ' The 0-360 range appears only in Descrizione, and nothing set here limits the value.
        c_pma.GriTitoloColonne(4).TipoDatoIndiceUnita = 0
        c_pma.GriTitoloColonne(4).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 5: teta
        c_pma.GriTitoloColonne(5).Titolo = "Teta"
        ' Teta is configured exactly like Beta: plane angle, unit index 0 and number rounding.
        ' Only the title, description and the 0-90 range in the text differ.
        c_pma.GriTitoloColonne(5).Descrizione = "Inclinazione rispetto alla verticale (0-90 [°])"
        c_pma.GriTitoloColonne(5).Larghezza = 40
        c_pma.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_pma.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.AngoloPiano
        c_pma.GriTitoloColonne(5).TipoDatoIndiceUnita = 0
        c_pma.GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 6: rot
        c_pma.GriTitoloColonne(6).Titolo = "Rot"
        c_pma.GriTitoloColonne(6).Descrizione = "Rotazione in testa al palo"
        c_pma.GriTitoloColonne(6).Larghezza = 50
        c_pma.GriTitoloColonne(6).TipoDato = CtrGriStringhe.TabTipoDato.TestoElenco
        ' Two fixed choices, Impedita then Libera, offered in that order.
        c_pma.GriTitoloColonne(6).TipoDatoElenco = New String() {"Impedita", "Libera"}
        '
        ' 7: str
        c_pma.GriTitoloColonne(7).Titolo = "Str."
        ' Str., Nome and N3D are plain Testo columns like Ind., with no unit or rounding options.
        c_pma.GriTitoloColonne(7).Descrizione = "Indice della stratigrafia utilizzata"
        c_pma.GriTitoloColonne(7).Larghezza = 30
        c_pma.GriTitoloColonne(7).TipoDato = CtrGriStringhe.TabTipoDato.Testo
        '
        ' 8: de
        c_pma.GriTitoloColonne(8).Titolo = "Nome"
        c_pma.GriTitoloColonne(8).Descrizione = "Nome del punto maglia"
        c_pma.GriTitoloColonne(8).Larghezza = 50
        c_pma.GriTitoloColonne(8).TipoDato = CtrGriStringhe.TabTipoDato.Testo
        '
        ' 9: n3d
        c_pma.GriTitoloColonne(9).Titolo = "N3D"
        ' N3D is the last of the ten columns, index 9, matching the count given to GriImposta.
        c_pma.GriTitoloColonne(9).Descrizione = "Nome del nodo 3D corrispondente"
        c_pma.GriTitoloColonne(9).Larghezza = 30
        c_pma.GriTitoloColonne(9).TipoDato = CtrGriStringhe.TabTipoDato.Testo

        ' Punti soll
        '
        ' 0: zppo
        c_eos_zppo.NumGrandezza = UMisGrandezza.Lunghezza
        ' The numeric boxes use NumGrandezza, NumIndiceUnita and NumOpzioni, the single-field
        ' equivalents of the grid column settings. They take the same user length unit as the
        ' coordinate columns.
        c_eos_zppo.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiUtente)
        c_eos_zppo.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 1: hstr, hmag
        c_eos_hstr.NumGrandezza = UMisGrandezza.Lunghezza
        ' hstr and hmag share block 1 and get identical length, unit and rounding settings.
        c_eos_hstr.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiUtente)
        c_eos_hstr.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        c_eos_hmag.NumGrandezza = UMisGrandezza.Lunghezza
        c_eos_hmag.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiUtente)
        c_eos_hmag.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 2: fmag
        c_eos_fmag.NumGrandezza = UMisGrandezza.Lunghezza
        ' fmag is also a length with the user unit, so all four numeric boxes in this group
        ' convert the same way.
        c_eos_fmag.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiUtente)
        c_eos_fmag.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' Punti con vincoli solo esterni
        c_eosver.GriImposta(0, 2, False)
        '
        ' 0: x
        c_eosver.GriTitoloColonne(0).Titolo = "X"
        ' c_eosver is sized for two columns. X and Y are configured exactly like the first two
        ' columns of c_pma.
        c_eosver.GriTitoloColonne(0).Descrizione = "Coordinata X"
        c_eosver.GriTitoloColonne(0).Larghezza = 60
        c_eosver.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_eosver.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_eosver.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiUtente)
        c_eosver.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        ' 1: y
        c_eosver.GriTitoloColonne(1).Titolo = "Y"
        c_eosver.GriTitoloColonne(1).Descrizione = "Coordinata Y"
        c_eosver.GriTitoloColonne(1).Larghezza = 60
        c_eosver.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_eosver.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_eosver.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiUtente)
        c_eosver.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' Punti con vincoli derivanti da pali
        c_eospas.GriImposta(0, 6, False)
        '
        ' 0: x
        c_eospas.GriTitoloColonne(0).Titolo = "X"
        ' c_eospas is sized for six columns. It adds Z to the X and Y pair, and Z uses the same
        ' length unit and rounding.
        c_eospas.GriTitoloColonne(0).Descrizione = "Coordinata X"
        c_eospas.GriTitoloColonne(0).Larghezza = 60
        c_eospas.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_eospas.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_eospas.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiUtente)
        c_eospas.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 1: y
        c_eospas.GriTitoloColonne(1).Titolo = "Y"
        c_eospas.GriTitoloColonne(1).Descrizione = "Coordinata Y"
        c_eospas.GriTitoloColonne(1).Larghezza = 60
        c_eospas.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_eospas.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_eospas.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiUtente)
        c_eospas.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 2: z
        c_eospas.GriTitoloColonne(2).Titolo = "Z"
        c_eospas.GriTitoloColonne(2).Descrizione = "Coordinata Z"
        c_eospas.GriTitoloColonne(2).Larghezza = 60
        c_eospas.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_eospas.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_eospas.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiUtente)
        c_eospas.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 3: ind
        c_eospas.GriTitoloColonne(3).Titolo = "Str."
        c_eospas.GriTitoloColonne(3).Descrizione = "Indice della sezione utilizzata"
        c_eospas.GriTitoloColonne(3).Larghezza = 30
        c_eospas.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Testo
        '
        ' 4: beta
        c_eospas.GriTitoloColonne(4).Titolo = "Beta"
        ' Beta here matches Beta in c_pma: plane angle in unit index 0 with number rounding.
        c_eospas.GriTitoloColonne(4).Descrizione = "Rotazione antioraria rispetto all'asse x (0-360 [°])"
        c_eospas.GriTitoloColonne(4).Larghezza = 40
        c_eospas.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_eospas.GriTitoloColonne(4).TipoDatoGrandezza = UMisGrandezza.AngoloPiano
        c_eospas.GriTitoloColonne(4).TipoDatoIndiceUnita = 0
        c_eospas.GriTitoloColonne(4).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 5: nome
        c_eospas.GriTitoloColonne(5).Titolo = "Nome"
        ' Nome is wider here, 80, than the Nome column of c_pma, 50.
        c_eospas.GriTitoloColonne(5).Descrizione = "Nome del punto"
        c_eospas.GriTitoloColonne(5).Larghezza = 80
        c_eospas.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.Testo

        ' Carichi applicati
        c_car_appl.GriImposta(0, 7, False)
        ' Both load grids are sized for seven columns. Column 0 is a point index, followed by Nz,
        ' Mx, My, Tx, Ty and Mz in that order, so column numbers do not follow axis order.
        c_car_appl.GriTitoloColLar = 1
        '
        ' 0: pun
        c_car_appl.GriTitoloColonne(0).Titolo = "Punto"
        c_car_appl.GriTitoloColonne(0).Descrizione = "Indice del punto"
        c_car_appl.GriTitoloColonne(0).Larghezza = 40
        c_car_appl.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Testo
        ' Column 0 of the two load grids is the only place in this routine where SolaLettura is
        ' set.
        c_car_appl.GriTitoloColonne(0).SolaLettura = True
        '
        ' 1: nz
        c_car_appl.GriTitoloColonne(1).Titolo = "Nz"
        c_car_appl.GriTitoloColonne(1).Descrizione = "Forza diretta lungo l'asse Z"
        c_car_appl.GriTitoloColonne(1).Larghezza = 50
        c_car_appl.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_appl.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Forza
        ' Forces use UMisGrandezza.Forza with the ConvenzionaleDiForza typology. Moments use
        ' Coppia with ConvenzionaleDiCoppia, as in the Mx, My and Mz columns.
        c_car_appl.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiForza)
        c_car_appl.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 2: mx
        c_car_appl.GriTitoloColonne(2).Titolo = "Mx"
        ' Moment columns are wider, 70, than force columns, 50, in both load grids.
        c_car_appl.GriTitoloColonne(2).Descrizione = "Momento attorno all'asse X"
        c_car_appl.GriTitoloColonne(2).Larghezza = 70
        c_car_appl.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_appl.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Coppia
        c_car_appl.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiCoppia)
        c_car_appl.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 3: my
        c_car_appl.GriTitoloColonne(3).Titolo = "My"
        c_car_appl.GriTitoloColonne(3).Descrizione = "Momento attorno all'asse Y"
        c_car_appl.GriTitoloColonne(3).Larghezza = 70
        c_car_appl.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_appl.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Coppia
        c_car_appl.GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiCoppia)
        c_car_appl.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 4: tx
        c_car_appl.GriTitoloColonne(4).Titolo = "Tx"
        c_car_appl.GriTitoloColonne(4).Descrizione = "Forza diretta lungo l'asse X"
        c_car_appl.GriTitoloColonne(4).Larghezza = 50
        c_car_appl.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_appl.GriTitoloColonne(4).TipoDatoGrandezza = UMisGrandezza.Forza
        c_car_appl.GriTitoloColonne(4).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiForza)
        c_car_appl.GriTitoloColonne(4).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 5: ty
        c_car_appl.GriTitoloColonne(5).Titolo = "Ty"
        c_car_appl.GriTitoloColonne(5).Descrizione = "Forza diretta lungo l'asse Y"
        c_car_appl.GriTitoloColonne(5).Larghezza = 50
        c_car_appl.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_appl.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Forza
        c_car_appl.GriTitoloColonne(5).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiForza)
        c_car_appl.GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero
        '
        ' 6: mz
        c_car_appl.GriTitoloColonne(6).Titolo = "Mz"
        c_car_appl.GriTitoloColonne(6).Descrizione = "Momento attorno all'asse Z"
        c_car_appl.GriTitoloColonne(6).Larghezza = 70
        c_car_appl.GriTitoloColonne(6).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_appl.GriTitoloColonne(6).TipoDatoGrandezza = UMisGrandezza.Coppia
        c_car_appl.GriTitoloColonne(6).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiCoppia)
        c_car_appl.GriTitoloColonne(6).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Numero

        ' Carichi calcolati
        c_car_calc.GriImposta(0, 7, False)
        ' c_car_calc repeats the c_car_appl layout column for column. The differences are in the
        ' number options: NonArrotondare instead of Numero, and an OrdinePredefinito on every
        ' numeric column.
        c_car_calc.GriTitoloColLar = 1
        '
        ' 0: pun
        c_car_calc.GriTitoloColonne(0).Titolo = "Punto"
        c_car_calc.GriTitoloColonne(0).Descrizione = "Indice del punto"
        c_car_calc.GriTitoloColonne(0).Larghezza = 40
        c_car_calc.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Testo
        c_car_calc.GriTitoloColonne(0).SolaLettura = True
        '
        ' 1: nz
        c_car_calc.GriTitoloColonne(1).Titolo = "Nz"
        c_car_calc.GriTitoloColonne(1).Descrizione = "Forza diretta lungo l'asse Z"
        c_car_calc.GriTitoloColonne(1).Larghezza = 50
        c_car_calc.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_calc.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Forza
        c_car_calc.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiForza)
        ' Values in this grid are shown without the Numero rounding used in the applied-load grid.
        c_car_calc.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NonArrotondare
        ' OrdinePredefinito is 1 on the three force columns Nz, Tx and Ty, and 0 on the three
        ' moment columns Mx, My and Mz.
        c_car_calc.GriTitoloColonne(1).TipoDatoOpzioniNumero.OrdinePredefinito = 1
        '
        ' 2: mx
        c_car_calc.GriTitoloColonne(2).Titolo = "Mx"
        c_car_calc.GriTitoloColonne(2).Descrizione = "Momento attorno all'asse X"
        c_car_calc.GriTitoloColonne(2).Larghezza = 70
        c_car_calc.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_calc.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Coppia
        c_car_calc.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiCoppia)
        c_car_calc.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NonArrotondare
        ' Moment column: OrdinePredefinito 0, the same as My and Mz.
        c_car_calc.GriTitoloColonne(2).TipoDatoOpzioniNumero.OrdinePredefinito = 0
        '
        ' 3: my
        c_car_calc.GriTitoloColonne(3).Titolo = "My"
        c_car_calc.GriTitoloColonne(3).Descrizione = "Momento attorno all'asse Y"
        c_car_calc.GriTitoloColonne(3).Larghezza = 70
        c_car_calc.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_calc.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Coppia
        c_car_calc.GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiCoppia)
        c_car_calc.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NonArrotondare
        c_car_calc.GriTitoloColonne(3).TipoDatoOpzioniNumero.OrdinePredefinito = 0
        '
        ' 4: tx
        c_car_calc.GriTitoloColonne(4).Titolo = "Tx"
        c_car_calc.GriTitoloColonne(4).Descrizione = "Forza diretta lungo l'asse X"
        c_car_calc.GriTitoloColonne(4).Larghezza = 50
        c_car_calc.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_calc.GriTitoloColonne(4).TipoDatoGrandezza = UMisGrandezza.Forza
        c_car_calc.GriTitoloColonne(4).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiForza)
        c_car_calc.GriTitoloColonne(4).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NonArrotondare
        ' Force column: OrdinePredefinito 1, the same as Nz and Ty.
        c_car_calc.GriTitoloColonne(4).TipoDatoOpzioniNumero.OrdinePredefinito = 1
        '
        ' 5: ty
        c_car_calc.GriTitoloColonne(5).Titolo = "Ty"
        c_car_calc.GriTitoloColonne(5).Descrizione = "Forza diretta lungo l'asse Y"
        c_car_calc.GriTitoloColonne(5).Larghezza = 50
        c_car_calc.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_calc.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Forza
        c_car_calc.GriTitoloColonne(5).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiForza)
        ' Force column: OrdinePredefinito 1, with no rounding like every numeric column of this
        ' grid.
        c_car_calc.GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NonArrotondare
        c_car_calc.GriTitoloColonne(5).TipoDatoOpzioniNumero.OrdinePredefinito = 1
        '
        ' 6: mz
        c_car_calc.GriTitoloColonne(6).Titolo = "Mz"
        c_car_calc.GriTitoloColonne(6).Descrizione = "Momento attorno all'asse Z"
        c_car_calc.GriTitoloColonne(6).Larghezza = 70
        c_car_calc.GriTitoloColonne(6).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
        c_car_calc.GriTitoloColonne(6).TipoDatoGrandezza = UMisGrandezza.Coppia
        c_car_calc.GriTitoloColonne(6).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.ConvenzionaleDiCoppia)
        c_car_calc.GriTitoloColonne(6).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NonArrotondare
        ' Mz closes the seventh column, index 6, matching the count given to GriImposta for
        ' c_car_calc.
        c_car_calc.GriTitoloColonne(6).TipoDatoOpzioniNumero.OrdinePredefinito = 0

        ' Altri opzioni
        c_od_fslim.BeginUpdate()
        ' Same clear-then-fill pattern as c_od_scco. Padding before each number gives all five
        ' labels the same length, for example "Max fs =   2.0" and "Max fs = 100.0".
        c_od_fslim.Items.Clear()
        c_od_fslim.Items.Add("Max fs =   2.0")
        c_od_fslim.Items.Add("Max fs =   5.0")
        c_od_fslim.Items.Add("Max fs =  10.0")
        c_od_fslim.Items.Add("Max fs =  50.0")
        c_od_fslim.Items.Add("Max fs = 100.0")
        c_od_fslim.EndUpdate()
        ' Index 2 is "Max fs =  10.0", the third entry, since the indexes run 0 → 2.0, 1 → 5.0, 2
        ' → 10.0, 3 → 50.0 and 4 → 100.0. The limit exists in this list only as text.
        c_od_fslim.SelectedIndex = 2

    End Sub

#End Region

End Class
