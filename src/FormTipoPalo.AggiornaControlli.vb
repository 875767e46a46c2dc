' Copies the data of the pile held in m_tpa (its kind) and m_ipa (its index within that kind) from
' the shared g_db store into the form's controls, and redraws that pile in the c_cad drawing
' control. CtrAggiornaLista keeps the pile list in step with the store and selects the current
' pile. CtrAggiornaListeSez fills the two section combo boxes. CtrAggiorna fills the page of
' whichever of the four pile kinds is current and enables or disables the fields that depend on
' stored choices. These methods write controls from g_db, so a change made in the store shows on
' screen only after they run again, and CtrAggiornaListeSez must run before CtrAggiorna for a
' generic pile.
Imports OmniaIS

Partial Public Class FormTipoPalo
    Inherits System.Windows.Forms.Form


#Region "Gestione interfaccia utente"

    'Aggiorna la lista dei tipi palo
    '-------------------------------
    Private Sub CtrAggiornaLista()

        'Numero di pali
        Dim nt As Integer = g_db.tp3_nro_()

        'Gestione lista
        c_lsttpa.BeginUpdate()

        'Ricrea la lista se cambiato il numero di elementi
        If c_lsttpa.Items.Count <> nt Then
            ' The list is rebuilt only when its item count differs from the number of piles in the
            ' store; with an equal count the existing items are kept as they are. The rebuild
            ' walks every global index from 0 to nt - 1, passes it with ta and ip to
            ' tp3_indice_parziale, and wraps the resulting kind and index in a PrxLstPalo item, so
            ' a list position equals the store's global index.
            c_lsttpa.Items.Clear()
            Dim ta As TipoPalo
            Dim ip As Integer
            For i As Integer = 0 To nt - 1
                g_db.tp3_indice_parziale(i, ta, ip)
                c_lsttpa.Items.Add(New PrxLstPalo(g_db, ta, ip))
            Next
        End If

        'Determina indice selezionato
        Dim ils As Integer = g_db.tp3_indice_globale_(m_tpa, m_ipa)

        'Seleziona nella lista
        If c_lsttpa.SelectedIndex <> ils AndAlso ils >= 0 AndAlso ils < c_lsttpa.Items.Count Then
            ' tp3_indice_globale_ maps the current kind and index back to a list position. The
            ' range check keeps a negative or too large result away from SelectedIndex, which
            ' would throw ArgumentOutOfRangeException; in that case the previous selection stays.
            ' The assignment happens only when the position actually differs.
            c_lsttpa.SelectedIndex = ils
        End If

        'Fine gestione lista
        c_lsttpa.EndUpdate()

    End Sub

    'Aggiorna le liste delle sezioni
    '-------------------------------
    Private Sub CtrAggiornaListeSez()

        'Gestione combobox 0
        c_gene_sez0.BeginUpdate()
        ' Both combo boxes get the same full list of section names, one for each section index
        ' from 0 to se2_nro - 1, so a combo position equals a section index in the store;
        ' CtrAggiorna relies on this when it selects tg2_cons0 and tg2_cons1. The lists are
        ' cleared and refilled on every call.
        c_gene_sez0.Items.Clear()
        For i As Integer = 0 To g_db.se2_nro - 1
            c_gene_sez0.Items.Add(g_db.se3_nome_sezione_(i, True, True))
        Next
        ' Selecting position 0 needs at least one section; with se2_nro = 0 the list is empty and
        ' this assignment throws ArgumentOutOfRangeException.
        c_gene_sez0.SelectedIndex = 0
        c_gene_sez0.EndUpdate()

        'Gestione combobox 1
        c_gene_sez1.BeginUpdate()
        c_gene_sez1.Items.Clear()
        For i As Integer = 0 To g_db.se2_nro - 1
            c_gene_sez1.Items.Add(g_db.se3_nome_sezione_(i, True, True))
        Next
        ' Only a default: the real selection for the current segment is set later by CtrAggiorna,
        ' or cleared when no segment is selected.
        c_gene_sez1.SelectedIndex = 0
        c_gene_sez1.EndUpdate()

    End Sub

    'Aggiorna i controlli nell'interfaccia utente
    '--------------------------------------------
    Private Sub CtrAggiorna()

        'Descrizione
        c_destpa.Text = g_db.tp3_descrizione_(m_tpa, m_ipa)

        ' Sets the description first, then fills only the page that matches m_tpa and leaves the
        ' controls of the other kinds untouched. Enum values are turned into combo positions
        ' through explicit Select Case mappings, so combo order need not follow the enum's numeric
        ' values; any value not named falls back to position 0. Dependent fields are enabled or
        ' disabled in the same pass so the form matches the stored choice.
        Dim ce As String 'Stringa elemento lista
        ' Holds the selected segment position of c_vite_con across the refresh of that list.
        Dim ind As Integer

        Select Case m_tpa

            'Palo circolare in c.a.
            '----------------------
            Case TipoPalo.PaloCircolareCA

                'Geometria
                c_circ_l.NumValore = g_db.tc2_lun(m_ipa)
                c_circ_ds.NumValore = g_db.tc2_db0(m_ipa)
                c_circ_di.NumValore = g_db.tc2_db1(m_ipa)
                ' Type, concrete class and bar type are stored as plain list positions and
                ' assigned directly to SelectedIndex, so their combo items must stay in the
                ' store's order.
                c_circ_tp.SelectedIndex = g_db.tc2_tip(m_ipa)

                'Caratteristiche calcestruzzo e acciaio
                c_circ_cls.SelectedIndex = g_db.tc2_cls(m_ipa)
                c_circ_bar.SelectedIndex = g_db.tc2_bar(m_ipa)

                'Armatura longitudinale
                c_circ_al_cf.NumValore = g_db.tc2_al_cf(m_ipa)
                c_circ_al_frcm.NumValore = g_db.tc2_al_frcm(m_ipa)
                c_circ_al_frnd.NumValore = g_db.tc2_al_frnd(m_ipa)

                ' Lap bar mode: position 1 for extending the first field, 2 for extending it with
                ' a bend, 0 for anything else. Only the bend mode enables c_circ_al_pglab,
                ' c_circ_al_frcm and c_circ_al_frnd; their values were already loaded above, so
                ' while disabled they still show the stored numbers.
                Select Case (g_db.tc2_al_frt(m_ipa))

                    Case TipoFerriRipresa.EstendiPrimoCampo

                        c_circ_al_frt.SelectedIndex = 1
                        c_circ_al_pglab.Enabled = False
                        c_circ_al_frcm.Enabled = False
                        c_circ_al_frnd.Enabled = False

                    Case TipoFerriRipresa.EstendiPrimoCampoConPiego

                        c_circ_al_frt.SelectedIndex = 2
                        c_circ_al_pglab.Enabled = True
                        c_circ_al_frcm.Enabled = True
                        c_circ_al_frnd.Enabled = True

                    Case Else

                        c_circ_al_frt.SelectedIndex = 0
                        c_circ_al_pglab.Enabled = False
                        c_circ_al_frcm.Enabled = False
                        c_circ_al_frnd.Enabled = False

                End Select

                ' A field count of zero or less means constant longitudinal reinforcement: the
                ' grid has a single row from 0 to the pile length, the first two columns are
                ' read-only, c_circ_al_camagg and c_circ_al_cameli are disabled, and columns 2 and
                ' 3 take the values of field 0.
                If g_db.tc2_al_nc(m_ipa) <= 0 Then

                    'Armatura costante selezionata
                    c_circ_al_ac.Checked = True

                    'Griglia armatura longitudinale
                    c_circ_al_cam.GriNumRig = 1
                    c_circ_al_cam.GriTitoloColonne(0).SolaLettura = True
                    c_circ_al_cam.GriTitoloColonne(1).SolaLettura = True
                    c_circ_al_cam.GriTitoloRighe(0).Titolo = "1"
                    c_circ_al_cam.GriTitoloRighe(0).Descrizione = "Armatura costante"
                    c_circ_al_cam.GriValoreNumero(0, 0) = 0.0
                    ' Example: with tc2_lun = 1200 the single row spans 0 to 1200.
                    c_circ_al_cam.GriValoreNumero(0, 1) = g_db.tc2_lun(m_ipa)
                    c_circ_al_cam.GriValoreNumero(0, 2) = g_db.tc2_al_nf(m_ipa, 0)
                    c_circ_al_cam.GriValoreNumero(0, 3) = g_db.tc2_al_fi(m_ipa, 0)
                    c_circ_al_camagg.Enabled = False
                    c_circ_al_cameli.Enabled = False

                Else

                    'Armatura costante non selezionata
                    c_circ_al_ac.Checked = False

                    'Griglia armatura longitudinale
                    c_circ_al_cam.GriNumRig = g_db.tc2_al_nc(m_ipa)
                    ' With fields present the first two columns become editable and the grid has
                    ' one row per field, titled with its one-based number.
                    c_circ_al_cam.GriTitoloColonne(0).SolaLettura = False
                    c_circ_al_cam.GriTitoloColonne(1).SolaLettura = False
                    For i As Integer = 0 To g_db.tc2_al_nc(m_ipa) - 1
                        c_circ_al_cam.GriTitoloRighe(i).Titolo = String.Format("{0}", i + 1)
                        c_circ_al_cam.GriTitoloRighe(i).Descrizione = String.Format("Campo {0}", i + 1)
                        ' Field start and end are shown with the opposite sign of the stored
                        ' values: a stored z0 of -300 appears as 300, and a stored 300 as -300.
                        c_circ_al_cam.GriValoreNumero(i, 0) = -g_db.tc2_al_z0(m_ipa, i)
                        c_circ_al_cam.GriValoreNumero(i, 1) = -g_db.tc2_al_z1(m_ipa, i)
                        c_circ_al_cam.GriValoreNumero(i, 2) = g_db.tc2_al_nf(m_ipa, i)
                        c_circ_al_cam.GriValoreNumero(i, 3) = g_db.tc2_al_fi(m_ipa, i)
                    Next i
                    c_circ_al_camagg.Enabled = True
                    c_circ_al_cameli.Enabled = True

                End If

                'Armatura trasversale
                Select Case g_db.tc2_at_ts(m_ipa)
                    ' Spiral stirrups select position 1 and disable c_circ_at_pglab,
                    ' c_circ_at_lpcm and c_circ_at_lpnd; any other stirrup type selects 0 and
                    ' enables them. The two values are loaded afterwards in both cases, so
                    ' disabled fields still show the stored numbers.
                    Case TipoStaffe.Spirale
                        c_circ_at_ts.SelectedIndex = 1
                        c_circ_at_pglab.Enabled = False
                        c_circ_at_lpcm.Enabled = False
                        c_circ_at_lpnd.Enabled = False
                    Case Else
                        c_circ_at_ts.SelectedIndex = 0
                        c_circ_at_pglab.Enabled = True
                        c_circ_at_lpcm.Enabled = True
                        c_circ_at_lpnd.Enabled = True
                End Select
                c_circ_at_lpcm.NumValore = g_db.tc2_at_lpcm(m_ipa)
                c_circ_at_lpnd.NumValore = g_db.tc2_at_lpnd(m_ipa)

                ' Same constant-versus-fields layout as the longitudinal grid, with tc2_at_ps and
                ' tc2_at_fi in columns 2 and 3.
                If g_db.tc2_at_nc(m_ipa) <= 0 Then

                    'Armatura costante selezionata
                    c_circ_at_ac.Checked = True

                    'Griglia armatura trasversale
                    c_circ_at_cam.GriNumRig = 1
                    c_circ_at_cam.GriTitoloColonne(0).SolaLettura = True
                    c_circ_at_cam.GriTitoloColonne(1).SolaLettura = True
                    c_circ_at_cam.GriTitoloRighe(0).Titolo = "1"
                    c_circ_at_cam.GriTitoloRighe(0).Descrizione = "Armatura costante"
                    c_circ_at_cam.GriValoreNumero(0, 0) = 0.0
                    c_circ_at_cam.GriValoreNumero(0, 1) = g_db.tc2_lun(m_ipa)
                    c_circ_at_cam.GriValoreNumero(0, 2) = g_db.tc2_at_ps(m_ipa, 0)
                    c_circ_at_cam.GriValoreNumero(0, 3) = g_db.tc2_at_fi(m_ipa, 0)
                    c_circ_at_camagg.Enabled = False
                    c_circ_at_cameli.Enabled = False

                Else

                    'Armatura costante non selezionata
                    c_circ_at_ac.Checked = False

                    'Griglia armatura trasversale
                    c_circ_at_cam.GriNumRig = g_db.tc2_at_nc(m_ipa)
                    c_circ_at_cam.GriTitoloColonne(0).SolaLettura = False
                    c_circ_at_cam.GriTitoloColonne(1).SolaLettura = False
                    For i As Integer = 0 To g_db.tc2_at_nc(m_ipa) - 1
                        c_circ_at_cam.GriTitoloRighe(i).Titolo = String.Format("{0}", i + 1)
                        c_circ_at_cam.GriTitoloRighe(i).Descrizione = String.Format("Campo {0}", i + 1)
                        ' Negated on display exactly as in the longitudinal grid.
                        c_circ_at_cam.GriValoreNumero(i, 0) = -g_db.tc2_at_z0(m_ipa, i)
                        c_circ_at_cam.GriValoreNumero(i, 1) = -g_db.tc2_at_z1(m_ipa, i)
                        c_circ_at_cam.GriValoreNumero(i, 2) = g_db.tc2_at_ps(m_ipa, i)
                        c_circ_at_cam.GriValoreNumero(i, 3) = g_db.tc2_at_fi(m_ipa, i)
                    Next i
                    c_circ_at_camagg.Enabled = True
                    c_circ_at_cameli.Enabled = True

                End If

            'Micropalo
            '---------
            Case TipoPalo.Micropalo

                'Geometria
                c_micr_l.NumValore = g_db.tm2_lun(m_ipa)
                c_micr_di.NumValore = g_db.tm2_din(m_ipa)
                c_micr_de.NumValore = g_db.tm2_des(m_ipa)
                c_micr_dp.NumValore = g_db.tm2_dpr(m_ipa)

                'Caratteristiche acciaio
                c_micr_acc.SelectedIndex = g_db.tm2_acc(m_ipa)
                c_micr_cls.SelectedIndex = g_db.tm2_cls(m_ipa)

                'Caratteristiche iniezioni
                Select Case g_db.tm2_tinr(m_ipa)
                    ' Injection type mapping: 1, 2 and 3 for the three named types, 0 for any
                    ' other value. The same mapping is applied per row to column 1 of the
                    ' c_micr_tri grid below.
                    Case TipoIniezioneMicropalo.DebolePressione
                        c_micr_tinr.SelectedIndex = 1
                    Case TipoIniezioneMicropalo.IniezioneIGU
                        c_micr_tinr.SelectedIndex = 2
                    Case TipoIniezioneMicropalo.IniezioneIRS
                        c_micr_tinr.SelectedIndex = 3
                    Case Else
                        c_micr_tinr.SelectedIndex = 0
                End Select

                'Tratti speciali
                c_micr_tri.GriNumRig = g_db.tm2_ntri(m_ipa)
                ' One grid row per special stretch: column 0 gets tm2_trih, column 1 is a choice
                ' cell set by position through GriValoreIndice. With tm2_ntri = 0 the grid has no
                ' rows and the loop does not run.
                For i As Integer = 0 To g_db.tm2_ntri(m_ipa) - 1
                    c_micr_tri.GriTitoloRighe(i).Titolo = String.Format("{0}", i + 1)
                    c_micr_tri.GriTitoloRighe(i).Descrizione = String.Format("Tratto {0}", i + 1)
                    c_micr_tri.GriValoreNumero(i, 0) = g_db.tm2_trih(m_ipa, i)
                    Select Case g_db.tm2_trit(m_ipa, i)
                        Case TipoIniezioneMicropalo.DebolePressione
                            c_micr_tri.GriValoreIndice(i, 1) = 1
                        Case TipoIniezioneMicropalo.IniezioneIGU
                            c_micr_tri.GriValoreIndice(i, 1) = 2
                        Case TipoIniezioneMicropalo.IniezioneIRS
                            c_micr_tri.GriValoreIndice(i, 1) = 3
                        Case Else
                            c_micr_tri.GriValoreIndice(i, 1) = 0
                    End Select
                Next i

                'Ancoraggio in fondazione
                c_micr_la.NumValore = g_db.tm2_lta(m_ipa)
                ' Foundation anchorage mapping: positions 1 to 4 for the four named kinds, 0 for
                ' any other value.
                Select Case g_db.tm2_taf(m_ipa)
                    Case TipoAncoraggioFondazione.Barre
                        c_micr_taf.SelectedIndex = 1
                    Case TipoAncoraggioFondazione.BarreSaldate
                        c_micr_taf.SelectedIndex = 2
                    Case TipoAncoraggioFondazione.PiastraCircolare
                        c_micr_taf.SelectedIndex = 3
                    Case TipoAncoraggioFondazione.PiastraQuadrata
                        c_micr_taf.SelectedIndex = 4
                    Case Else
                        c_micr_taf.SelectedIndex = 0
                End Select
                ' The stored value is multiplied by 100 and rounded to Integer by CInt, so 0.35
                ' becomes 35; CInt rounds exact halves to the even neighbour, so 0.125 gives 12.
                c_micr_prmi.Value = CInt(100 * g_db.tm2_prmi(m_ipa))
                c_micr_prme.Value = CInt(100 * g_db.tm2_prme(m_ipa))


            'Palo vite acciaio
            '-----------------
            Case TipoPalo.PaloViteAcciaio

                'Lista dei conci
                ind = c_vite_con.SelectedIndex
                ' The old selection was read into ind before this refresh. When the segment count
                ' changed the list is cleared and refilled, which drops the selection; with the
                ' same count each text is overwritten in place, so changed lengths show without a
                ' rebuild. An item reads like "Concio 2, L = 150.00 cm", with the N2 separators of
                ' the current culture.
                c_vite_con.BeginUpdate()
                If c_vite_con.Items.Count <> g_db.tv2_connro(m_ipa) Then
                    c_vite_con.Items.Clear()
                    For i As Integer = 0 To g_db.tv2_connro(m_ipa) - 1
                        ce = String.Format("Concio {0}, L = {1:N2} cm", i + 1, g_db.tv2_conh(m_ipa, i))
                        c_vite_con.Items.Add(ce)
                    Next i
                Else
                    For i As Integer = 0 To g_db.tv2_connro(m_ipa) - 1
                        ce = String.Format("Concio {0}, L = {1:N2} cm", i + 1, g_db.tv2_conh(m_ipa, i))
                        c_vite_con.Items(i) = ce
                    Next i
                End If
                ' Restores the old selection when it still fits the list; with ind = -1 this
                ' simply clears the selection, and when the list was rebuilt shorter than ind + 1
                ' it stays without a selection. ind is then read again so the code below uses the
                ' position that is actually selected.
                If c_vite_con.SelectedIndex <> ind AndAlso ind < c_vite_con.Items.Count Then c_vite_con.SelectedIndex = ind
                ind = c_vite_con.SelectedIndex
                c_vite_con.EndUpdate()

                'Proprietà del concio selezionato
                If m_ipa < 0 OrElse ind < 0 Then

                    'Gestione campi in assenza di concio selezionato
                    GroupBox10.Text = "Nessun concio selezionato"
                    ' With no segment selected, or a negative pile index, every segment field is
                    ' disabled and reset to 0 or to no selection, so values of a previous segment
                    ' do not stay on screen.
                    c_vite_conh.Enabled = False
                    c_vite_condi.Enabled = False
                    c_vite_conde.Enabled = False
                    c_vite_conds.Enabled = False
                    c_vite_conps.Enabled = False
                    c_vite_conssi.Enabled = False
                    c_vite_consse.Enabled = False
                    c_vite_conacc.Enabled = False
                    c_vite_conacs.Enabled = False
                    c_vite_con_dacat.Enabled = False
                    c_vite_conh.NumValore = 0.0
                    c_vite_condi.NumValore = 0.0
                    c_vite_conde.NumValore = 0.0
                    c_vite_conds.NumValore = 0.0
                    c_vite_conps.NumValore = 0.0
                    c_vite_conssi.NumValore = 0.0
                    c_vite_consse.NumValore = 0.0
                    c_vite_conacc.SelectedIndex = -1
                    c_vite_conacs.SelectedIndex = -1

                Else

                    'Gestione campi in presenza di concio selezionato
                    GroupBox10.Text = String.Format("Proprietà del concio selezionato (Concio {0}):", ind + 1)
                    ' The length field stays disabled while g_dp.DemoAttiva is set; every other
                    ' segment field is enabled whenever a segment is selected.
                    c_vite_conh.Enabled = Not g_dp.DemoAttiva
                    c_vite_condi.Enabled = True
                    c_vite_conde.Enabled = True
                    c_vite_conds.Enabled = True
                    c_vite_conps.Enabled = True
                    c_vite_conssi.Enabled = True
                    c_vite_consse.Enabled = True
                    c_vite_conacc.Enabled = True
                    c_vite_conacs.Enabled = True
                    c_vite_con_dacat.Enabled = True
                    c_vite_conh.NumValore = g_db.tv2_conh(m_ipa, ind)
                    c_vite_condi.NumValore = g_db.tv2_condi(m_ipa, ind)
                    c_vite_conde.NumValore = g_db.tv2_conde(m_ipa, ind)
                    c_vite_conds.NumValore = g_db.tv2_conds(m_ipa, ind)
                    c_vite_conps.NumValore = g_db.tv2_conps(m_ipa, ind)
                    c_vite_conssi.NumValore = g_db.tv2_conssi(m_ipa, ind)
                    c_vite_consse.NumValore = g_db.tv2_consse(m_ipa, ind)
                    ' Both steel choices are stored as list positions and assigned directly.
                    c_vite_conacc.SelectedIndex = g_db.tv2_conacc(m_ipa, ind)
                    c_vite_conacs.SelectedIndex = g_db.tv2_conacs(m_ipa, ind)

                End If

                'Proprietà generali
                c_vite_lta.NumValore = g_db.tv2_lta(m_ipa)
                c_vite_pth.NumValore = g_db.tv2_pth(m_ipa)
                c_vite_ptl.NumValore = g_db.tv2_ptl(m_ipa)
                c_vite_pts.NumValore = g_db.tv2_pts(m_ipa)
                ' The stored flag tv2_rcs both checks the box and enables c_vite_cls, so the
                ' concrete class is editable only while the flag is set; its selection is loaded
                ' either way.
                c_vite_rcs.Checked = g_db.tv2_rcs(m_ipa)
                c_vite_cls.Enabled = g_db.tv2_rcs(m_ipa)
                c_vite_cls.SelectedIndex = g_db.tv2_cls(m_ipa)

            'Palo generico
            '-------------
            Case TipoPalo.PaloGenerico

                'Tipologia
                Dim ind1 As Integer, ce1 As String
                ' The segment selection is read first, before any control on this page is changed;
                ' the list then goes through the same rebuild-or-overwrite and restore steps as
                ' the screw pile list above.
                ind1 = c_gene_con.SelectedIndex
                c_gene_tp.SelectedIndex = g_db.tg2_tip(m_ipa)

                'Lista dei conci
                c_gene_con.BeginUpdate()
                If c_gene_con.Items.Count <> g_db.tg2_connro(m_ipa) Then
                    c_gene_con.Items.Clear()
                    For i As Integer = 0 To g_db.tg2_connro(m_ipa) - 1
                        ce1 = String.Format("Concio {0}, L = {1:N2} cm", i + 1, g_db.tg2_conh(m_ipa, i))
                        c_gene_con.Items.Add(ce1)
                    Next i
                Else
                    For i As Integer = 0 To g_db.tg2_connro(m_ipa) - 1
                        ce1 = String.Format("Concio {0}, L = {1:N2} cm", i + 1, g_db.tg2_conh(m_ipa, i))
                        c_gene_con.Items(i) = ce1
                    Next i
                End If
                If c_gene_con.SelectedIndex <> ind1 AndAlso ind1 < c_gene_con.Items.Count Then c_gene_con.SelectedIndex = ind1
                ind1 = c_gene_con.SelectedIndex
                c_gene_con.EndUpdate()

                'Proprietà del concio selezionato
                If m_ipa < 0 OrElse ind1 < 0 Then

                    'Gestione campi in assenza di concio selezionato
                    GroupBox6.Text = "Nessun concio selezionato"
                    ' All three group boxes are disabled as a whole and their fields reset, so
                    ' nothing from a previously selected segment stays visible.
                    GroupBox13.Text = "Nessun concio selezionato"
                    GroupBox14.Text = "Nessun concio selezionato"
                    GroupBox6.Enabled = False
                    GroupBox13.Enabled = False
                    GroupBox14.Enabled = False
                    c_gene_l.NumValore = 0.0
                    c_gene_sez0.SelectedIndex = -1
                    c_gene_sez1.SelectedIndex = -1
                    c_gene_conms.SelectedIndex = -1
                    c_gene_cls.SelectedIndex = -1
                    c_gene_bar.SelectedIndex = -1
                    c_gene_acc.SelectedIndex = -1
                    c_gene_al_frt.SelectedIndex = -1
                    c_gene_al_frnd.NumValore = 0.0
                    c_gene_al_frcm.NumValore = 0.0
                    c_gene_al_fpnd.NumValore = 0.0
                    c_gene_al_fpcm.NumValore = 0.0
                    c_gene_at_ts.SelectedIndex = -1
                    c_gene_at_ps.NumValore = 0.0
                    c_gene_at_fi.NumValore = 0.0
                    c_gene_at_lpnd.NumValore = 0.0
                    c_gene_at_lpcm.NumValore = 0.0

                Else

                    'Gestione campi in presenza di concio selezionato
                    GroupBox6.Text = String.Format("Proprietà del concio selezionato (Concio {0}):", ind1 + 1)
                    ' Group titles carry the one-based segment number, so position 0 reads as
                    ' Concio 1.
                    GroupBox13.Text = String.Format("Armatura longitudinale (Concio {0}):", ind1 + 1)
                    GroupBox14.Text = String.Format("Armatura trasversale (Concio {0}):", ind1 + 1)
                    GroupBox6.Enabled = True
                    GroupBox13.Enabled = True
                    GroupBox14.Enabled = True

                    'Gestione sez0, sez1, L
                    c_gene_l.Enabled = Not g_dp.DemoAttiva
                    ' The structural material decides which material combos are usable: CA selects
                    ' position 0 in c_gene_conms and enables c_gene_cls and c_gene_bar; steel
                    ' enables only c_gene_acc; any other value disables all three. Only the CA
                    ' case selects an entry in c_gene_conms, the others leave it without a
                    ' selection.
                    Select Case g_db.tg2_conms(m_ipa, ind1)
                        Case MaterialeStrutturale.CA
                            c_gene_conms.SelectedIndex = 0
                            c_gene_cls.Enabled = True
                            c_gene_bar.Enabled = True
                            c_gene_acc.Enabled = False
                        Case MaterialeStrutturale.Acciaio
                            c_gene_conms.SelectedIndex = -1
                            c_gene_cls.Enabled = False
                            c_gene_bar.Enabled = False
                            c_gene_acc.Enabled = True
                        Case Else
                            c_gene_conms.SelectedIndex = -1
                            c_gene_cls.Enabled = False
                            c_gene_bar.Enabled = False
                            c_gene_acc.Enabled = False
                    End Select
                    c_gene_l.NumValore = g_db.tg2_conh(m_ipa, ind1)
                    ' Section indices from the store are used directly as positions in the lists
                    ' filled by CtrAggiornaListeSez, so that method must have run since the set of
                    ' sections last changed; an index beyond the list throws.
                    c_gene_sez0.SelectedIndex = g_db.tg2_cons0(m_ipa, ind1)
                    c_gene_sez1.SelectedIndex = g_db.tg2_cons1(m_ipa, ind1)
                    ' All three material selections are loaded even when their combo is disabled.
                    c_gene_cls.SelectedIndex = g_db.tg2_cls(m_ipa, ind1)
                    c_gene_bar.SelectedIndex = g_db.tg2_bar(m_ipa, ind1)
                    c_gene_acc.SelectedIndex = g_db.tg2_acc(m_ipa, ind1)

                    'Gestione armatura longitudinale
                    c_gene_al_cf.NumValore = g_db.tg2_al_cf(m_ipa, ind1)
                    c_gene_al_frnd.NumValore = g_db.tg2_al_frnd(m_ipa, ind1)
                    c_gene_al_frcm.NumValore = g_db.tg2_al_frcm(m_ipa, ind1)
                    c_gene_al_fpnd.NumValore = g_db.tg2_al_fpnd(m_ipa, ind1)
                    c_gene_al_fpcm.NumValore = g_db.tg2_al_fpcm(m_ipa, ind1)
                    ' Lap bar mode for the segment: extending the first field enables
                    ' c_gene_al_cf, c_gene_al_frcm and c_gene_al_frnd; with a bend it also enables
                    ' c_gene_al_fpcm and c_gene_al_fpnd; any other value disables all five. The
                    ' values were loaded just before, so disabled fields still show the stored
                    ' numbers.
                    Select Case g_db.tg2_al_frt(m_ipa, ind1)
                        Case TipoFerriRipresa.EstendiPrimoCampo
                            c_gene_al_frt.SelectedIndex = 1
                            c_gene_al_cf.Enabled = True
                            c_gene_al_frcm.Enabled = True
                            c_gene_al_frnd.Enabled = True
                            c_gene_al_fpcm.Enabled = False
                            c_gene_al_fpnd.Enabled = False
                        Case TipoFerriRipresa.EstendiPrimoCampoConPiego
                            c_gene_al_frt.SelectedIndex = 2
                            c_gene_al_cf.Enabled = True
                            c_gene_al_frcm.Enabled = True
                            c_gene_al_frnd.Enabled = True
                            c_gene_al_fpcm.Enabled = True
                            c_gene_al_fpnd.Enabled = True
                        Case Else
                            c_gene_al_frt.SelectedIndex = 0
                            c_gene_al_cf.Enabled = False
                            c_gene_al_frcm.Enabled = False
                            c_gene_al_frnd.Enabled = False
                            c_gene_al_fpcm.Enabled = False
                            c_gene_al_fpnd.Enabled = False
                    End Select

                    'Gestione armatura trasversale
                    Select Case g_db.tg2_at_ts(m_ipa, ind1)
                        ' As for the circular pile, spiral stirrups disable c_gene_at_lpcm and
                        ' c_gene_at_lpnd, while their values are still loaded below.
                        Case TipoStaffe.Spirale
                            c_gene_at_ts.SelectedIndex = 1
                            c_gene_at_lpcm.Enabled = False
                            c_gene_at_lpnd.Enabled = False
                        Case Else
                            c_gene_at_ts.SelectedIndex = 0
                            c_gene_at_lpcm.Enabled = True
                            c_gene_at_lpnd.Enabled = True
                    End Select
                    c_gene_at_lpnd.NumValore = g_db.tg2_at_lpnd(m_ipa, ind1)
                    c_gene_at_lpcm.NumValore = g_db.tg2_at_lpcm(m_ipa, ind1)
                    c_gene_at_ps.NumValore = g_db.tg2_at_ps(m_ipa, ind1)
                    c_gene_at_fi.NumValore = g_db.tg2_at_fi(m_ipa, ind1)

                End If

        End Select

    End Sub

    'Aggiorna il menu contestuale del cad
    '------------------------------------
    Friend Sub CtrAggiornaMenuCad()

        'Aggiorna griglia
        c_cmcad_gri.Checked = c_cad.CadTrappolaAttiva AndAlso c_cad.CadTrappolaTipoAttivo(CadTipoTrappola.Griglia)
        ' The grid item is checked only when snapping is active and the grid snap type is among
        ' the active types. Step and origin are shown as text with two decimals, so a step of 25
        ' reads as 25.00.
        c_cmcad_grix.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaPassoX)
        c_cmcad_griy.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaPassoY)
        c_cmcad_grix0.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaOrigine.x)
        c_cmcad_griy0.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaOrigine.y)

    End Sub
#End Region

#Region "Funzioni comuni per gestione cad"

    'Disegna nel CAD
    '---------------
    Private Sub CtrDisegnaCad(ByVal ott As Boolean)

        'Blocca aggiornamento cad
        c_cad.CadSospendiDisegno = True
        ' Every call up to the end runs while CadSospendiDisegno is True, and it is reset only on
        ' the last line. Levels and styles are emptied on each call, so the drawing is rebuilt
        ' from scratch; new elements go to the "Disegno" level activated next. ott chooses whether
        ' the view is fitted to the new drawing at the end, otherwise the current view is kept.
        c_cad.CadSvuotaLivelliEStili()

        'Attiva livello di disegno
        c_cad.CadLivelli.Attiva("Disegno")

        'Disegna nel CAD
        dis_prop_tipopalo(g_db, m_tpa, m_ipa, c_cad, True, True)

        'Rende visibili i nodi
        c_cad.CadNodiAttivaTutti()

        'Aggiungi evidenzia sezioni micropali, conci vite, conci palo generico
        CtrDisegnaCadAggiungiEvidenziaMicTra(False)
        ' All three highlight helpers are called, always with False, whatever pile kind m_tpa
        ' holds.
        CtrDisegnaCadAggiungiEvidenziaVitCon(False)
        CtrDisegnaCadAggiungiEvidenziaGenCon(False)

        'Ottimizza vista nel CAD
        If ott Then c_cad.CadVistaOttimizza()

        'Sblocca aggiornamento cad
        c_cad.CadSospendiDisegno = False

    End Sub


#End Region

End Class
