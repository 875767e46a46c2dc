Imports OmniaIS
Imports OmniaIS.Geo

''' <summary>
''' Finestra schede capacità portante per attrito laterale
''' </summary>
''' <remarks>
''' </remarks>
Public Class FormSchedeQs
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"
    'Variabili locali
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' Captured at field initialization, before the constructor may maximize the window. OnResize
    ''' keeps it in step afterwards.
    ''' </summary>
    Private m_wsold As FormWindowState = WindowState
    ''' <summary>
    ''' Index into the g_db sheet arrays. CtrAggiorna reads it for the description and the method
    ''' set.
    ''' </summary>
    Private m_iqs As Integer                    'indice scheda attualmente in uso

    Private m_prc As Principale                 'form principale dell'applicazione
#End Region

#Region "Form"
    ''' <summary>
    ''' Costruttore.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' m_DisattivaEvento starts True, so change events raised while CtrImposta fills the
        ' toolbars are ignored until it is cleared below.
        If g_dp.ParGlo(0).ParBoolean(3) = True Then
            'Stato finestra=Massimizzata
            WindowState = FormWindowState.Maximized
        End If
        'Fissa la posizione della toolbar
        c_tool.Location = New Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
        ' c_tool_inp sits just right of c_tool on the same row. c_cmd_coda_IsCmdRichiesta repeats
        ' this placement each time the input bar is shown.
        c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)
        'Scheda corrente
        m_iqs = 0
        'Imposta interfaccia
        CtrImposta()
        'Reset flag
        m_DisattivaEvento = False
        'Scalatura automatica dei font
        If g_dp.ParGlo(0).ParBoolean(4) = True Then
            ' AutoScaleMode is None, so fonts are scaled here against the 96 DPI baseline when
            ' ParBoolean(4) is set.
            WGui.ScalaFontDpi(Me, 96)
        End If
    End Sub
#End Region

#Region "Proprietà"
    ''' <summary>
    ''' Form principale dell'applicazione
    ''' </summary>
    Friend Property FormPrincipale() As Principale
        Get
            Return m_prc
        End Get
        Set(ByVal value As Principale)
            ' Must be set before the form is used, because the calculate, delete, clear, assign
            ' and command-completed handlers call m_prc directly.
            m_prc = value
        End Set
    End Property
#End Region

#Region "Metodi"
    ''' <summary>
    ''' Aggiorna l'interfaccia utente
    ''' </summary>
    ''' <remarks>
    ''' Metodo chiamato anche dalla form principale.
    ''' </remarks>
    Friend Sub OFAggiorna()
        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True

        'Aggiorna controllo elenco
        CtrAggiornaLista()
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Fa ridisegnare la listbox
        c_lstsqs.Invalidate()
        'Reset flag
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Imposta un punto di perforazione selezionato in precedeza nella form principale (GeoStru/Pali).
    ''' </summary>
    ''' <param name="ipm">indice punto di maglia da attivare</param>
    ''' <remarks></remarks>
    Friend Sub ImpostaPuntoMaglia(ByVal ipm As Integer)
        ' Leaves the form unchanged for a negative index, or for a point whose stratigraphy has no
        ' strata. The combo is then set to ipm + 1 because entry 0 is the sample pile. The current
        ' sheet becomes the one assigned to the point's first stratum.
        If ipm < 0 Then Exit Sub
        'Nro strati >0 ?
        If g_db.st2_strnro(g_db.pm2_ist(ipm)) <= 0 Then Exit Sub
        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna indice punto di maglia
        c_tool_ipm.SelectedIndex = ipm + 1
        'Rende visibile la riga della scheda
        m_iqs = g_db.pm3_schedaqs_(ipm, 0)
        'Aggiorna controllo elenco
        CtrAggiornaLista()
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Visualizza resistenza laterale per lo stato corrente
        c_sqs.QsVisualizzaResistenza()
        'Reset flag
        m_DisattivaEvento = False
    End Sub


    ''' <summary>
    ''' Imposta il controllo utente
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub CtrImposta()
        'Toolbar
        c_tool_inp.Visible = False
        c_status_cmdtitolo.Text = "Nessun comando attivo."
        c_status_cmdtitolo.Image = WinCtr.RisPallaGrigia

        'Imposta toolbar palo 
        c_tool_tipopal.BeginUpdate()
        ' The item order here is the index used by the Select Case blocks in CtrAggiorna, in both
        ' directions. Reordering these items requires changing both places.
        c_tool_tipopal.Items.Clear()
        c_tool_tipopal.Items.Add("Infisso")
        c_tool_tipopal.Items.Add("Trivellato")
        c_tool_tipopal.Items.Add("A elica continua")
        c_tool_tipopal.Items.Add("Micropalo")
        c_tool_tipopal.Items.Add("Avvitato")
        c_tool_tipopal.SelectedIndex = 0
        c_tool_tipopal.EndUpdate()

        'Imposta toolbar terreno 
        c_tool_tipostr.BeginUpdate()
        ' Same rule as the pile list: index 0 non-cohesive, 1 cohesive, 2 rock, matching the
        ' Select Case blocks in CtrAggiorna.
        c_tool_tipostr.Items.Clear()
        c_tool_tipostr.Items.Add("Non coesivo")
        c_tool_tipostr.Items.Add("Coesivo")
        c_tool_tipostr.Items.Add("Roccia")
        c_tool_tipostr.SelectedIndex = 0
        c_tool_tipostr.EndUpdate()

        'Imposta spt cpt
        c_tool_usaspt.Checked = If(g_db.ps2_nro > 0, True, False)
        ' These are initial states only. Both buttons start checked when the project has SPT or
        ' CPT tests, and CtrAggiorna overwrites them whenever a real mesh point is selected.
        c_tool_usacpt.Checked = If(g_db.pc2_nro > 0, True, False)

        'Aggiorna controllo elenco
        CtrAggiornaLista()
        'Aggiorna controlli interfaccia
        CtrAggiorna()
    End Sub
    ''' <summary>
    ''' Aggiorna il controllo elenco delle schede
    ''' </summary>
    ''' <remarks>
    ''' Il controllo viene aggiornato solo se lo stato del database è variato.
    ''' </remarks>
    Private Sub CtrAggiornaLista()
        Dim i As Integer

        c_lstsqs.BeginUpdate()
        ' The list is rebuilt only when the sheet count differs. Edits that keep the count rely on
        ' Invalidate to redraw the owner-drawn rows. The selection moves to m_iqs only when it is
        ' in range; otherwise the old selection stays.
        If c_lstsqs.Items.Count <> g_db.qs2_nro Then
            'Una scheda in più o in meno
            c_lstsqs.Items.Clear()
            For i = 0 To g_db.qs2_nro - 1
                c_lstsqs.Items.Add(New PrxLstSchedaCalcolo(g_db, TipoSchedaCalcolo.Qs, i))
            Next i
        End If
        'Seleziona la scheda corrente
        If c_lstsqs.SelectedIndex <> m_iqs And m_iqs >= 0 And m_iqs < c_lstsqs.Items.Count Then c_lstsqs.SelectedIndex = m_iqs
        c_lstsqs.EndUpdate()
    End Sub
    ''' <summary>
    ''' Aggiorna i controlli dell'interfaccia utente
    ''' </summary>
    ''' <remarks>
    ''' Il controllo elenco schede deve essere già stato dimensionato correttamente.
    ''' </remarks>
    Private Sub CtrAggiorna()
        ' Callers must set m_DisattivaEvento to True first. This routine assigns SelectedIndex and
        ' Checked on toolbar controls, and without the flag their change handlers would call
        ' CtrAggiorna again from inside itself.
        Dim ipm As Integer
        Dim ipm0 As Integer
        Dim istr0 As Integer
        Dim ii As Integer
        Dim dp As GeoDatiPalo
        Dim op As GeoPalo.OpzCalcolo
        Dim pl As IGeoPalo
        Dim str As IGeoStratigrafia
        Dim ps As GeoProvaSPT
        Dim pc As GeoProvaCPT

        'Toolbar punti di maglia 
        ipm = c_tool_ipm.SelectedIndex
        c_tool_ipm.BeginUpdate()
        ' The list holds pm2_nro + 1 entries because entry 0 is the sample pile. Mesh point i sits
        ' at entry i + 1, so SelectedIndex 3 means point 2, and ipm0 below becomes 2.
        If c_tool_ipm.Items.Count <> g_db.pm2_nro + 1 Then
            'Rigenera l'elenco dei punti
            c_tool_ipm.Items.Clear()
            c_tool_ipm.Items.Add("Palo FITTIZIO")
            For ii = 0 To g_db.pm2_nro - 1
                c_tool_ipm.Items.Add(g_db.pm3_nome_punto_(ii, True, True))
            Next ii
        Else
            'Rimpiazza
            c_tool_ipm.Items(0) = "Palo FITTIZIO"
            For ii = 0 To g_db.pm2_nro - 1
                c_tool_ipm.Items(ii + 1) = g_db.pm3_nome_punto_(ii, True, True)
            Next ii
        End If
        c_tool_ipm.EndUpdate()
        ' A previous selection beyond the rebuilt list falls back to the sample pile at entry 0.
        If ipm >= 0 And ipm < c_tool_ipm.Items.Count Then
            c_tool_ipm.SelectedIndex = ipm
        Else
            'Nessuna selezione
            c_tool_ipm.SelectedIndex = 0
            ipm = -1
        End If

        'Toolbar strati 
        c_tool_istr.Enabled = (c_tool_ipm.SelectedIndex > 0)
        ' The stratum list is shown only for a real mesh point. Pile type, soil type and the test
        ' buttons are editable only for the sample, since for a real point they are set from its
        ' data.
        c_tool_istr.Visible = c_tool_istr.Enabled
        'Toolbar tipo palo terreno
        c_tool_tipopal.Enabled = (c_tool_ipm.SelectedIndex < 1)
        c_tool_tipostr.Enabled = (c_tool_ipm.SelectedIndex < 1)
        'Toolbar spt cpt
        c_tool_usaspt.Enabled = (c_tool_ipm.SelectedIndex < 1)
        c_tool_usacpt.Enabled = (c_tool_ipm.SelectedIndex < 1)
        '--
        ipm0 = c_tool_ipm.SelectedIndex - 1
        istr0 = c_tool_istr.SelectedIndex
        If ipm0 < 0 Then
            c_tool_istr.BeginUpdate()
            c_tool_istr.Items.Clear()
            c_tool_istr.EndUpdate()
            istr0 = -1
        Else
            c_tool_istr.BeginUpdate()
            ' The list is rebuilt only when the stratum count changes. Otherwise the texts are
            ' replaced in place, so the current selection survives.
            If c_tool_istr.Items.Count <> g_db.st2_strnro(g_db.pm2_ist(ipm0)) Then
                'Rigenera l'elenco degli strati
                c_tool_istr.Items.Clear()
                For ii = 0 To g_db.st2_strnro(g_db.pm2_ist(ipm0)) - 1
                    ' Each entry is the 1-based stratum number followed directly by the soil name:
                    ' stratum 0 shows "1" then its name.
                    c_tool_istr.Items.Add(String.Format("{0}", ii + 1) & g_db.tt3_nome_terreno_(g_db.st2_strtt(g_db.pm2_ist(ipm0), ii), True, True))
                Next ii
            Else
                'Rimpiazza
                For ii = 0 To g_db.st2_strnro(g_db.pm2_ist(ipm0)) - 1
                    c_tool_istr.Items(ii) = String.Format("{0}", ii + 1) & g_db.tt3_nome_terreno_(g_db.st2_strtt(g_db.pm2_ist(ipm0), ii), True, True)
                Next ii
            End If
            c_tool_istr.EndUpdate()
            'seleziona strato corrente dalla toolbar
            If istr0 >= 0 And istr0 < c_tool_istr.Items.Count Then
                c_tool_istr.SelectedIndex = istr0
            Else
                'Osserva se ci sono strati
                If c_tool_istr.Items.Count > 0 Then
                    'Almeno uno strato
                    c_tool_istr.SelectedIndex = 0
                    istr0 = 0
                Else
                    'Nessuno strato
                    c_tool_istr.SelectedIndex = -1
                    istr0 = -1
                End If
            End If
            ' Re-read after the list update so istr0 holds the selection the combo box actually
            ' has.
            istr0 = c_tool_istr.SelectedIndex
        End If

        'Dati palo
        dp = Nothing
        'Opzioni calcolo
        op = New GeoPalo.OpzCalcolo
        calc_portata_imposta_opzioni(op)
        'Nessun calcolo
        op.UsaFsAncoraggio = False
        ' Whatever calc_portata_imposta_opzioni set, every safety factor and seismic flag is
        ' forced off. The same op is used for the check calculation on real data and for the
        ' preview control.
        op.UsaFsAzioni = False
        op.UsaFsPalo = False
        op.UsaFsProve = False
        op.UsaFsProveAncoraggio = False
        op.UsaFsTerreno = False
        op.UsaOpzSisma = False
        ' The sample pile is used when entry 0 is selected or when no stratum index is available
        ' (istr0 < 0).
        If ipm0 < 0 Or istr0 < 0 Then
            'Dato fittizio
            pl = Nothing
            ' These cases must match the items added to c_tool_tipopal in CtrImposta. Index 3,
            ' shown as the micropile entry, maps to ModEsecPalo.Lubrificato. With no valid
            ' selection pl stays Nothing and is passed on as is.
            Select Case c_tool_tipopal.SelectedIndex
                Case 0
                    'infisso
                    pl = New PrxPaloEsempio(ModEsecPalo.Infisso, 0, 800, 60)
                    Exit Select
                Case 1
                    'trivellato
                    pl = New PrxPaloEsempio(ModEsecPalo.Trivellato, 0, 800, 60)
                    Exit Select
                Case 2
                    'elica
                    pl = New PrxPaloEsempio(ModEsecPalo.Elica, 0, 800, 60)
                    Exit Select
                Case 3
                    'lubrificato
                    pl = New PrxPaloEsempio(ModEsecPalo.Lubrificato, 0, 800, 60)
                    Exit Select
                Case 4
                    'avvitato
                    pl = New PrxPaloEsempio(ModEsecPalo.Avvitato, 0, 800, 60)
                    Exit Select
            End Select
            'Tipo terreno
            str = Nothing
            Select Case c_tool_tipostr.SelectedIndex
                Case 0
                    str = New PrxStratigrafiaEsempio(CategoriaTerreno.NonCoesivo, 0, 1200)
                    Exit Select
                Case 1
                    str = New PrxStratigrafiaEsempio(CategoriaTerreno.Coesivo, 0, 1200)
                    Exit Select
                Case 2
                    str = New PrxStratigrafiaEsempio(CategoriaTerreno.Roccia, 0, 1200)
                    Exit Select
            End Select
            dp = New GeoDatiPalo(pl, str)
            'Prova SPT
            If c_tool_usaspt.Checked = True Then
                ps = New GeoProvaSPT
                ps.NumeroSondaggi = 2
                ps.Z(0) = 0     'profondità sondaggio
                ps.N1(0) = 10   'numero di colpi per avanzamento di 15cm (3 campioni)
                ps.N2(0) = 10
                ps.N3(0) = 10
                ' Z decreases with depth. The second reading at -1200 pairs with the 1200 given to
                ' the sample stratigraphy.
                ps.Z(1) = -1200
                ps.N1(1) = 10
                ps.N2(1) = 10
                ps.N3(1) = 10
                'Aggiunge le prove al palo
                dp.ProvaSPTAggiungi(ps)
            End If
            'Prova CPT
            If c_tool_usacpt.Checked = True Then
                pc = New GeoProvaCPT
                ' Same two depths as the SPT sample, with constant Qc and Fs at both.
                pc.NumeroSondaggi = 2
                pc.Z(0) = 0  'profondità sondaggio
                pc.Qc(0) = 60
                pc.Fs(0) = 6
                pc.Z(1) = -1200
                pc.Qc(1) = 60
                pc.Fs(1) = 6
                'Aggiunge le prove al palo
                dp.ProvaCPTAggiungi(pc)
            End If
        Else
            'Dato reale
            dp = calc_portata_crea_datipalo_(g_db, ipm0)
            'Calcola per verificare se è in grado di operare
            dp.Calcola(op, OmniaIS.Err.PattumieraErroriEsteso)
            'Punto di maglia
            Select Case dp.Palo.Tipo
                ' Reverse of the sample mapping above. Because the combo keeps this index,
                ' switching back to the sample pile starts from the real pile's type. A type
                ' outside these five leaves the previous selection.
                Case ModEsecPalo.Infisso
                    c_tool_tipopal.SelectedIndex = 0
                Case ModEsecPalo.Trivellato
                    c_tool_tipopal.SelectedIndex = 1
                Case ModEsecPalo.Elica
                    c_tool_tipopal.SelectedIndex = 2
                Case ModEsecPalo.Lubrificato
                    c_tool_tipopal.SelectedIndex = 3
                Case ModEsecPalo.Avvitato
                    c_tool_tipopal.SelectedIndex = 4
            End Select
            'Strato
            If Not (dp.StTerreno(istr0) Is Nothing) Then
                ' Loose soil maps to the non-cohesive entry only for the gravel and sand category,
                ' and to the cohesive entry otherwise. Rock maps to entry 2. Any other type, or a
                ' missing stratum, keeps the current selection.
                If dp.StTerreno(istr0).Tipo = TipoTerreno.Sciolto Then
                    If dp.StTerreno(istr0).ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.GHIAIA_SABBIA Then
                        c_tool_tipostr.SelectedIndex = 0
                    Else
                        c_tool_tipostr.SelectedIndex = 1
                    End If
                ElseIf dp.StTerreno(istr0).Tipo = TipoTerreno.Roccia Then
                    c_tool_tipostr.SelectedIndex = 2
                End If
            End If
            'Prove 
            If dp.ProvaSPTNumero > 0 Then
                ' For a real point both buttons mirror whether the pile has SPT or CPT tests,
                ' replacing any choice made for the sample.
                c_tool_usaspt.Checked = True
            Else
                c_tool_usaspt.Checked = False
            End If
            If dp.ProvaCPTNumero > 0 Then
                c_tool_usacpt.Checked = True
            Else
                c_tool_usacpt.Checked = False
            End If
        End If

        'Descrizione della scheda
        c_dessez.Text = g_db.qs2_desc(m_iqs)

        'Dati da passare al controllo grafico
        c_sqs.QsOpzioniCalcolo = op
        c_sqs.QsDatiPalo = dp
        ' This uses m_iqs, as does qs3_leggi_insmetodi in c_sqs_ISDatoCambiato, so m_iqs must
        ' already name the displayed sheet when this runs.
        g_db.qs3_scrivi_insmetodi(m_iqs, c_sqs.QsMetodi)
        If istr0 < 0 Then
            'Nessuna stratigrafia
            c_sqs.QsIndiceStrato = 0
        Else
            c_sqs.QsIndiceStrato = istr0
        End If
        c_sqs.QsAggiorna(True)
    End Sub

#End Region


#Region "Gestione eventi"
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        If WindowState <> m_wsold Then
            'Modifica dello stato della finestra
            m_wsold = WindowState
        End If
    End Sub
    Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)
        MyBase.OnResizeEnd(e)
    End Sub
    Protected Overrides Sub OnKeyDown(ByVal e As Windows.Forms.KeyEventArgs)
        Call MyBase.OnKeyDown(e)

        ' KeyPreview is True, so Escape reaches here before the focused control and cancels the
        ' last queued command.
        If m_DisattivaEvento = True Then Exit Sub

        'Annluamento comandi 
        If e.KeyCode = Keys.Escape Then
            If c_cmd_coda.Numero > 0 Then c_cmd_coda.ChiudiOAnnulla(True)
        End If
    End Sub
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Call MyBase.OnClosing(e)

    End Sub

    ''' <summary>
    ''' Only Enter commits here. Leave also commits, so the description is saved whichever way the
    ''' field is left.
    ''' </summary>
    Private Sub c_dessez_KeyDown(sender As Object, e As KeyEventArgs) Handles c_dessez.KeyDown
        If m_DisattivaEvento = True Then Exit Sub

        'Solo il tasto INVIO associato al campo
        If e.KeyCode <> Keys.Enter Then Exit Sub

        'Aggiorna descrizione
        g_db.qs2_desc(m_iqs) = c_dessez.Text

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Fa ridisegnare la listbox
        c_lstsqs.Invalidate()
        'Reset flag
        m_DisattivaEvento = False
    End Sub

    Private Sub c_dessez_Leave(sender As Object, e As EventArgs) Handles c_dessez.Leave
        If m_DisattivaEvento = True Then Exit Sub

        'Aggiorna descrizione
        g_db.qs2_desc(m_iqs) = c_dessez.Text

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Fa ridisegnare la listbox
        c_lstsqs.Invalidate()
        'Reset flag
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The list index equals the sheet index, because CtrAggiornaLista adds one item per sheet, in
    ''' order.
    ''' </summary>
    Private Sub c_lstsqs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstsqs.SelectedIndexChanged
        If m_DisattivaEvento = True Then Exit Sub

        'Aggiorna identificativo
        m_iqs = c_lstsqs.SelectedIndex

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Reset flag
        m_DisattivaEvento = False
    End Sub
    Private Sub c_lstsqs_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_lstsqs.DrawItem
        WinCtr.sqs_drawitem(g_db, sender, e)
    End Sub
    Private Sub c_lstsqs_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstsqs.Resize
        c_lstsqs.Invalidate()
    End Sub
    Private Sub c_lstsqs_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_lstsqs.MouseMove
        ' A drag starts only with the left button held, a sheet selected, and the point outside
        ' c_lstsqs.ClientRectangle. The selected PrxLstSchedaCalcolo is stored under its own type and
        ' offered as Copy only.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If c_lstsqs.SelectedIndex < 0 Then Exit Sub
        If c_lstsqs.ClientRectangle.Contains(e.X, e.Y) = True Then
            'Non comincia il drag-and-drop
            Exit Sub
        End If

        'Si prepara il drag-and drop

        'Imposta le informazioni da trascinare
        Dim dobj As New DataObject()
        dobj.SetData(GetType(PrxLstSchedaCalcolo), c_lstsqs.SelectedItem)
        'Seleziona possibili effetti
        Dim ddfx As DragDropEffects
        ddfx = DragDropEffects.Copy

        'Inizia 
        ddfx = c_lstsqs.DoDragDrop(dobj, ddfx)

    End Sub

    ''' <summary>
    ''' Stores the method set edited in c_sqs back into sheet m_iqs. It is ignored while CtrAggiorna
    ''' is loading the control.
    ''' </summary>
    Private Sub c_sqs_ISDatoCambiato(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sqs.ISDatoCambiato
        If m_DisattivaEvento = True Then Exit Sub

        'Aggiorna strati
        g_db.qs3_leggi_insmetodi(m_iqs, c_sqs.QsMetodi)
    End Sub

    Private Sub c_bt_agg_Click(sender As Object, e As EventArgs) Handles c_bt_agg.Click
        ' A nonzero return means no sheet was added. Otherwise the new sheet is taken to be the
        ' last one and becomes current.
        If g_db.db3_aggiungi_schedaqs() <> 0 Then
            'Raggiunto numero massimo di schede
            MessageBox.Show("Raggiunto il numero massimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            'Attiva l'ultima scheda aggiunta
            m_iqs = g_db.qs2_nro - 1

            'Disattiva la gestione degli eventi
            m_DisattivaEvento = True
            'Aggiorna controllo elenco
            CtrAggiornaLista()
            'Aggiorna controlli interfaccia
            CtrAggiorna()
            'Fa ridisegnare la listbox
            c_lstsqs.Invalidate()
            'Reset flag
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_bt_dup_Click(sender As Object, e As EventArgs) Handles c_bt_dup.Click
        ' Same rule as adding: a nonzero return means no copy was made, and the copy is taken to
        ' be appended at the end.
        If g_db.db3_duplica_schedaqs(m_iqs) <> 0 Then
            'Raggiunto numero massimo di schede
            MessageBox.Show("Raggiunto il numero massimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            'Attiva l'ultima scheda aggiunta
            m_iqs = g_db.qs2_nro - 1

            'Disattiva la gestione degli eventi
            m_DisattivaEvento = True
            'Aggiorna controllo elenco
            CtrAggiornaLista()
            'Aggiorna controlli interfaccia
            CtrAggiorna()
            'Fa ridisegnare la listbox
            c_lstsqs.Invalidate()
            'Reset flag
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_bt_eli_Click(sender As Object, e As EventArgs) Handles c_bt_eli.Click
        ' This button always keeps at least one sheet, and deleting a sheet assigned in the
        ' project needs confirmation. Afterwards the last sheet becomes current, whichever one was
        ' deleted.
        If g_db.qs2_nro <= 1 Then
            'Raggiunto numero minimo di schede
            MessageBox.Show("Raggiunto il numero minimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If g_db.pm3_schedaqs_utilizzata_(m_iqs) = True Then
            'scheda in uso
            If MessageBox.Show("Attenzione: la scheda è utilizzata dal progetto. Eliminarla comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        End If

        'Elimina la scheda
        g_db.db3_elimina_schedaqs(m_iqs)

        'Seleziona un'altra scheda
        m_iqs = g_db.qs2_nro - 1

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controllo elenco
        CtrAggiornaLista()
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Fa ridisegnare la listbox
        c_lstsqs.Invalidate()
        'Reset flag
        m_DisattivaEvento = False
        'Aggiorna form principale (GeoStr/Schedature)
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_bt_svu_Click(sender As Object, e As EventArgs) Handles c_bt_svu.Click
        If MessageBox.Show("Eliminare tutte le schede?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then Exit Sub

        'Elimina tutte le schede
        g_db.db3_svuota_schedeqs()

        'Ripristina valore iniziale
        m_iqs = 0

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controllo elenco
        CtrAggiornaLista()
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Fa ridisegnare la listbox
        c_lstsqs.Invalidate()
        'Reset flag
        m_DisattivaEvento = False
        'Aggiorna form principale (GeoStr/Schedature)
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_tool_inp_txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_tool_inp_txt.KeyDown
        If m_DisattivaEvento = True Then Exit Sub

        'Invia informazioni al gestore della coda comandi
        c_cmd_coda.DatiKeyDown(sender, e, c_tool_inp_txt.Text)
    End Sub
    Private Sub c_tool_inp_txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles c_tool_inp_txt.KeyPress
        If m_DisattivaEvento = True Then Exit Sub

        ' Keys.Escape has value 27, the ASCII code of the Esc character, so comparing it with Asc
        ' works.
        If Asc(e.KeyChar) = Keys.Escape Then
            'Esc annulla l'ultimo dato o comando
            Call m_stru_cmdannult_Click(sender, e)
        End If
    End Sub

    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        If m_DisattivaEvento = True Then Exit Sub

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Fa ridisegnare la listbox
        c_lstsqs.Invalidate()
        'Reset flag
        m_DisattivaEvento = False

        'Aggiorna form principale (GeoStr/Capacità portante)
        m_prc.OFAggiorna(Me)
    End Sub
    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        If m_DisattivaEvento = True Then Exit Sub

        'Fissa titoli ed immagini in base al comando 
        m_DisattivaEvento = True

        ' Empty title and text mean no command is pending. The input bar below is shown only while
        ' the queue holds commands.
        If e.Titolo = String.Empty And e.Testo = String.Empty Then
            c_tool_inp_lab.Text = "Nessun comando attivo."
            c_tool_inp_lab.Image = Nothing
            c_tool_inp_txt.Text = String.Empty
            c_status_cmdtitolo.Text = "Nessun comando attivo."
            c_status_cmdtitolo.Image = WinCtr.RisPallaGrigia
            c_status_cmdtesto.Text = String.Empty
            c_status_cmdtesto.Image = Nothing
        Else
            c_tool_inp_lab.Text = e.Testo
            c_tool_inp_lab.Image = WinCtr.RisPallaBlu
            c_tool_inp_txt.SelectAll()
            c_status_cmdtitolo.Text = e.Titolo
            c_status_cmdtitolo.Image = WinCtr.RisPallaVerde
            c_status_cmdtesto.Text = e.Testo
            c_status_cmdtesto.Image = WinCtr.RisPallaBlu
        End If

        'Visualizza controlli coda comandi
        If c_cmd_coda.Numero > 0 Then
            ' Placed again because the width of c_tool changes when c_tool_istr is shown or
            ' hidden.
            c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
            c_tool_inp.Visible = True
            'Posiziona il cursore nella casella di testo
            c_tool_inp_txt.Focus()
        Else
            'Nasconde controlli coda comandi
            c_tool_inp.Visible = False
        End If

        m_DisattivaEvento = False
    End Sub

    Private Sub m_stru_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_stru.DropDownOpening
        If c_cmd_coda.Numero > 0 Then
            'Attiva opzioni coda comandi (annulla ultimo comando, annulla tutti i comandi)
            m_stru_cmdannult.Enabled = True
            m_stru_cmdanntut.Enabled = True
        Else
            'Disattiva opzioni coda comandi (annulla ultimo comando, annulla tutti i comandi)
            m_stru_cmdannult.Enabled = False
            m_stru_cmdanntut.Enabled = False
        End If
    End Sub
    Private Sub m_stru_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_calcola.Click
        c_tool_calcola_Click(sender, e)
    End Sub
    Private Sub c_tool_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_calcola.Click
        'Chiede alla finestra principale di eseguire il calcolo dei dati di input
        m_prc.ProgEseguiCalcolo(False)
    End Sub

    Private Sub m_stru_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_esci.Click
        c_tool_esci_Click(sender, e)
    End Sub
    Private Sub c_tool_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_esci.Click
        Call Me.Close()
    End Sub

    Private Sub m_stru_cmdannult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdannult.Click
        If c_cmd_coda.Numero > 0 Then
            'Annulla ultimo comando
            c_cmd_coda.ChiudiOAnnulla(True)
        End If
    End Sub
    Private Sub m_stru_cmdanntut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdanntut.Click
        If c_cmd_coda.Numero > 0 Then
            'Annulla tutti i comandi
            c_cmd_coda.AnnullaTutto(True)
        End If
    End Sub
    Private Sub m_sch_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_sch_elidop.Click
        c_tool_elidop_Click(sender, e)
    End Sub
    Private Sub c_tool_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_elidop.Click
        If m_DisattivaEvento = True Then Exit Sub
        ' Keeps m_iqs within 0 to qs2_nro - 1. With 3 sheets left and m_iqs at 4 it becomes 2;
        ' with none left it ends at 0.
        g_db.db3_elimina_schedeqs_duplicate()

        'Aggiorna indice tabella corrente
        If m_iqs >= g_db.qs2_nro Then m_iqs = g_db.qs2_nro - 1
        If m_iqs < 0 Then m_iqs = 0

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controllo elenco
        CtrAggiornaLista()
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Reset flag
        m_DisattivaEvento = False
    End Sub
    Private Sub m_sch_elinut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_sch_elinut.Click
        c_tool_elinut_Click(sender, e)
    End Sub
    Private Sub c_tool_elinut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_elinut.Click
        If m_DisattivaEvento = True Then Exit Sub
        ' Same clamp as in c_tool_elidop_Click.
        g_db.db3_elimina_schedeqs_inutilizzate()

        'Aggiorna indice tabella corrente
        If m_iqs >= g_db.qs2_nro Then m_iqs = g_db.qs2_nro - 1
        If m_iqs < 0 Then m_iqs = 0

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controllo elenco
        CtrAggiornaLista()
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Reset flag
        m_DisattivaEvento = False
    End Sub

    Private Sub m_sch_asstut_Click(sender As Object, e As EventArgs) Handles m_sch_asstut.Click
        If m_iqs < 0 Then Exit Sub
        If MessageBox.Show("Assegnare la scheda selezionata a tutti i punti" & vbNewLine &
                           "(tutti i pali, tutti gli strati)?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Dim ipm As Integer
        Dim ist As Integer
        Dim iqs As Integer
        ' Every stratum of every mesh point gets this sheet. The stratum count comes from the
        ' stratigraphy the point uses.
        For ipm = 0 To g_db.pm2_nro - 1
            ist = g_db.pm2_ist(ipm)
            For iqs = 0 To g_db.st2_strnro(ist) - 1
                g_db.pm2_isqs(ipm, iqs) = m_iqs
            Next
        Next
        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Fa ridisegnare la listbox
        c_lstsqs.Invalidate()
        'Reset flag
        m_DisattivaEvento = False
        'Aggiorna form principale (GeoStr/Schedature)
        m_prc.OFAggiorna(Me)
    End Sub
    Private Sub m_sch_asssel_Click(sender As Object, e As EventArgs) Handles m_sch_asssel.Click
        If m_iqs < 0 Then Exit Sub
        Using dlg As New DlgSelezionaPali()
        dlg.DlgMostraStrati = True
        If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim lsp() As Integer = dlg.ListaPuntiMagliaSelezionati()
        Dim iii As Integer
        Dim ipm As Integer
        Dim ist As Integer
        Dim iqs As Integer
        ' Stratum flags from the dialog are applied by position to each selected point. A point
        ' with fewer strata only gets the ones it has.
        For iii = 0 To lsp.Length - 1
            ipm = lsp(iii)
            ist = g_db.pm2_ist(ipm)
            For iqs = 0 To g_db.st2_strnro(ist) - 1
                If dlg.StratoSelezionato(iqs) Then g_db.pm2_isqs(ipm, iqs) = m_iqs
            Next
        Next
        End Using
        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Fa ridisegnare la listbox
        c_lstsqs.Invalidate()
        'Reset flag
        m_DisattivaEvento = False
        'Aggiorna form principale (GeoStr/Schedature)
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Each toolbar handler refreshes through CtrAggiorna under the flag, so one user change gives
    ''' one refresh.
    ''' </summary>
    Private Sub c_tool_ipm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_ipm.SelectedIndexChanged
        If m_DisattivaEvento = True Then Exit Sub

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Reset flag
        m_DisattivaEvento = False
    End Sub
    Private Sub c_tool_istr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_istr.SelectedIndexChanged
        If m_DisattivaEvento = True Then Exit Sub

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Reset flag
        m_DisattivaEvento = False
    End Sub

    Private Sub c_tool_tipopal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_tool_tipopal.SelectedIndexChanged
        If m_DisattivaEvento = True Then Exit Sub

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Reset flag
        m_DisattivaEvento = False
    End Sub

    Private Sub c_tool_tipostr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_tool_tipostr.SelectedIndexChanged
        If m_DisattivaEvento = True Then Exit Sub

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Reset flag
        m_DisattivaEvento = False
    End Sub

    Private Sub c_tool_usaspt_CheckedChanged(sender As Object, e As EventArgs) Handles c_tool_usaspt.CheckedChanged
        If m_DisattivaEvento = True Then Exit Sub

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Reset flag
        m_DisattivaEvento = False
    End Sub

    Private Sub c_tool_usacpt_CheckedChanged(sender As Object, e As EventArgs) Handles c_tool_usacpt.CheckedChanged
        If m_DisattivaEvento = True Then Exit Sub

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True
        'Aggiorna controlli interfaccia
        CtrAggiorna()
        'Reset flag
        m_DisattivaEvento = False
    End Sub

#End Region

End Class
