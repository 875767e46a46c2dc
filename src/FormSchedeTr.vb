''' <summary>
''' Keeps the list of calculation cards in g_db (tr2_nro entries, described by tr2_desc) and shows
''' the card m_itr in c_str. The preview uses either a mesh point's pile and layer or a sample pile
''' built from the toolbar choices. A user event updates m_itr or g_db, raises m_DisattivaEvento,
''' and calls CtrAggiornaLista and/or CtrAggiorna to rebuild the combos and feed c_str. It then
''' lowers the flag, so the control changes made from code do not re-enter. Edits that change cards
''' or assignments also call m_prc.OFAggiorna(Me), and c_cmd_coda drives the input strip and status
''' bar through its events.
''' </summary>
Public Class FormSchedeTr
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Guard checked by the selection, key and command-queue handlers. It starts True, so events
    ''' fired while the constructor fills the controls are ignored, and it is lowered only at the
    ''' end of New. Code that changes controls raises it first, so a SelectedIndex or Checked change
    ''' made by CtrAggiorna does not run CtrAggiorna again.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    Private m_wsold As System.Windows.Forms.FormWindowState = Me.WindowState
    ''' <summary>
    ''' Index of the card being shown, used for the c_lststr selection, for tr2_desc and for the
    ''' methods exchanged with c_str.
    ''' </summary>
    Private m_itr As Integer
    ''' <summary>
    ''' Parent form set through FormPrincipale; the delete, clear, assign and command-executed paths
    ''' call m_prc.OFAggiorna directly, so it must be assigned before those run.
    ''' </summary>
    Private m_prc As Principale

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Imposta lo stato della finestra
        If g_dp.ParGlo(0).ParBoolean(3) Then
            Me.WindowState = Windows.Forms.FormWindowState.Maximized
        End If

        '
        c_tool.Location = New Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
        c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)

        'Crea lista vuota
        m_itr = 0

        '
        Me.CtrImposta()

        '
        m_DisattivaEvento = False

        'Scala font dpi
        If g_dp.ParGlo(0).ParBoolean(4) Then
            OmniaIS.WGui.ScalaFontDpi(Me, 96)
        End If

    End Sub

    Friend Property FormPrincipale() As Principale
        Set(ByVal value As Principale)
            m_prc = value
        End Set
        Get
            FormPrincipale = m_prc
        End Get
    End Property

    ''' <summary>
    ''' Reloads the lists and preview from g_db under the guard, so the rebuild does not fire the
    ''' selection handlers; m_itr is kept as it was.
    ''' </summary>
    Friend Sub OFAggiorna()
        '
        m_DisattivaEvento = True

        'Aggiorna l'interfaccia
        CtrAggiornaLista()
        CtrAggiorna()

        'Trascinamento del pannello
        c_lststr.Invalidate()

        '
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Ignores negative indexes and points whose stratigraphy has no layers. The combo entry is ipm
    ''' + 1 because entry 0 is the sample pile: for ipm = 3, entry 4 is selected, and CtrAggiorna
    ''' turns it back into ipal = 3.
    ''' </summary>
    Friend Sub ImpostaPuntoMaglia(ByVal ipm As Integer)
        Dim ip As Integer

        'Controlla numero minimo di punti di maglia
        If ipm < 0 Then Exit Sub

        'Controlla se il punto di maglia ha strati
        ip = g_db.pm2_ist(ipm)
        ' The layer count is read for the stratigraphy pm2_ist(ipm), not for the point index
        ' itself.
        If g_db.st2_strnro(ip) <= 0 Then Exit Sub

        'Disattiva gestione eventi
        m_DisattivaEvento = True

        'Individua punto di maglia
        Me.c_tool_ipm.SelectedIndex = ipm + 1

        'Individua pannello
        m_itr = g_db.pm3_schedatr_(ipm, 0)

        'Aggiorna l'interfaccia
        Me.CtrAggiornaLista()
        Me.CtrAggiorna()

        Me.c_str.TrVisualizzaResistenza()

        'Attiva gestione eventi
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' One-time setup from the constructor: hides the command input strip, shows the idle status,
    ''' fills the two sample combos, and presets the SPT/CPT boxes from whether g_db has any ps2/pc2
    ''' entries.
    ''' </summary>
    Private Sub CtrImposta()

        '
        Me.c_tool_inp.Visible = False
        Me.c_status_cmdtitolo.Text = "Nessun comando attivo."
        Me.c_status_cmdtitolo.Image = RisPallaGrigia()

        '
        c_tool_tipopal.BeginUpdate()
        c_tool_tipopal.Items.Clear()
        ' Item order is the index mapping used by both Select Case blocks in CtrAggiorna (0
        ' Infisso to 4 Avvitato); reordering here means changing both.
        c_tool_tipopal.Items.Add("Infisso")
        c_tool_tipopal.Items.Add("Trivellato")
        c_tool_tipopal.Items.Add("A elica continua")
        c_tool_tipopal.Items.Add("Micropalo")
        c_tool_tipopal.Items.Add("Avvitato")
        c_tool_tipopal.SelectedIndex = 0
        c_tool_tipopal.EndUpdate()

        '
        c_tool_tipostr.BeginUpdate()
        c_tool_tipostr.Items.Clear()
        ' Order 0 Non coesivo, 1 Coesivo, 2 Roccia must match the sample Select Case and the
        ' mapping back from StTerreno in CtrAggiorna.
        c_tool_tipostr.Items.Add("Non coesivo")
        c_tool_tipostr.Items.Add("Coesivo")
        c_tool_tipostr.Items.Add("Roccia")
        c_tool_tipostr.SelectedIndex = 0
        c_tool_tipostr.EndUpdate()

        '
        c_tool_usaspt.Checked = (g_db.ps2_nro > 0)
        c_tool_usacpt.Checked = (g_db.pc2_nro > 0)

        'Aggiorna l'interfaccia
        CtrAggiornaLista()
        Me.CtrAggiorna()

    End Sub

    ''' <summary>
    ''' Items are recreated only when the count differs from tr2_nro, each one built from g_db,
    ''' TipoSchedaCalcolo.Tr and its index; callers invalidate afterwards to repaint.
    ''' </summary>
    Private Overloads Sub CtrAggiornaLista()
        Dim i As Integer

        'Lavora sulla lista di travi
        c_lststr.BeginUpdate()

        'Aggiorna lista di pannelli
        If c_lststr.Items.Count <> g_db.tr2_nro Then

            'Crea elementi della lista
            c_lststr.Items.Clear()
            For i = 0 To g_db.tr2_nro - 1 Step +1
                c_lststr.Items.Add(New PrxLstSchedaCalcolo(g_db, TipoSchedaCalcolo.Tr, i))
            Next
        End If

        'Seleziona elemento
        If c_lststr.SelectedIndex <> m_itr Then
            If m_itr >= 0 AndAlso m_itr < c_lststr.Items.Count Then
                c_lststr.SelectedIndex = m_itr
            End If
        End If

        'Lavora sulla lista di travi
        c_lststr.EndUpdate()
    End Sub

    ''' <summary>
    ''' Rebuilds the point and layer combos, builds the pile data and pushes it to c_str. With no
    ''' real point or no layer, it builds a sample pile from the toolbar choices. Otherwise it
    ''' builds and calculates the selected point's pile and copies its type, layer soil and tests
    ''' back into those controls. Every call in this file runs with m_DisattivaEvento True.
    ''' </summary>
    Private Overloads Sub CtrAggiorna()
        Dim i As Integer
        Dim ipm As Integer
        Dim ipal As Integer
        Dim istr As Integer
        Dim opz As OmniaIS.GeoPalo.OpzCalcolo
        Dim dpal As OmniaIS.GeoDatiPalo
        Dim palo As OmniaIS.IGeoPalo
        Dim stra As OmniaIS.IGeoStratigrafia
        Dim spt As OmniaIS.GeoProvaSPT
        Dim cpt As OmniaIS.GeoProvaCPT

        'Salva selezione oggetto su c_lststr
        ipm = c_tool_ipm.SelectedIndex

        'Aggiorna lista di punti di maglia
        c_tool_ipm.BeginUpdate()

        'Aggiorna lista di punti di maglia
        If c_tool_ipm.Items.Count <> g_db.pm2_nro + 1 Then

            'Crea lista punti di maglia
            c_tool_ipm.Items.Clear()
            c_tool_ipm.Items.Add("Palo FITTIZIO")
            For i = 0 To g_db.pm2_nro - 1 Step +1
                c_tool_ipm.Items.Add(g_db.pm3_nome_punto_(i, True, True))
            Next

        Else

            'Aggiorna lista punti di maglia
            c_tool_ipm.Items(0) = "Palo FITTIZIO"
            For i = 0 To g_db.pm2_nro - 1 Step +1
                c_tool_ipm.Items(i + 1) = g_db.pm3_nome_punto_(i, True, True)
            Next

        End If

        'Selezione punto di maglia
        c_tool_ipm.EndUpdate()
        ' A saved selection past the end falls back to entry 0, the sample pile. For example, 6
        ' after the points dropped to 4 (5 entries) gives entry 0, and so does a start with no
        ' selection.
        If ipm >= 0 AndAlso ipm < c_tool_ipm.Items.Count Then
            c_tool_ipm.SelectedIndex = ipm
        Else
            c_tool_ipm.SelectedIndex = 0
            ipm = -1
        End If

        'Impostazione
        c_tool_istr.Enabled = (c_tool_ipm.SelectedIndex > 0)
        c_tool_istr.Visible = c_tool_istr.Enabled
        c_tool_tipopal.Enabled = (c_tool_ipm.SelectedIndex < 1)
        c_tool_tipostr.Enabled = (c_tool_ipm.SelectedIndex < 1)
        c_tool_usaspt.Enabled = (c_tool_ipm.SelectedIndex < 1)
        c_tool_usacpt.Enabled = (c_tool_ipm.SelectedIndex < 1)

        '
        ipal = c_tool_ipm.SelectedIndex - 1

        '
        istr = c_tool_istr.SelectedIndex

        'Salva selezione oggetto su c_lststr
        If ipal < 0 Then

            'Aggiorna lista di punti di maglia
            c_tool_istr.BeginUpdate()
            c_tool_istr.Items.Clear()
            c_tool_istr.EndUpdate()
            ' With no real point, the layer list is emptied and istr = -1 forces the sample branch
            ' below.
            istr = -1

        Else


            'Aggiorna lista di punti di maglia
            c_tool_istr.BeginUpdate()

            'Aggiorna lista di punti di maglia
            If c_tool_istr.Items.Count <> g_db.st2_strnro(g_db.pm2_ist(ipal)) Then

                'Crea lista punti di maglia
                c_tool_istr.Items.Clear()
                For i = 0 To g_db.st2_strnro(g_db.pm2_ist(ipal)) - 1 Step +1
                    c_tool_istr.Items.Add(String.Format("{0}", i + 1) & g_db.tt3_nome_terreno_(g_db.st2_strtt(g_db.pm2_ist(ipal), i), True, True))
                Next

            Else

                'Aggiorna lista punti di maglia
                For i = 0 To g_db.st2_strnro(g_db.pm2_ist(ipal)) - 1 Step +1
                    c_tool_istr.Items(i) = String.Format("{0}", i + 1) & g_db.tt3_nome_terreno_(g_db.st2_strtt(g_db.pm2_ist(ipal), i), True, True)
                Next

            End If

            'Selezione punto di maglia
            c_tool_istr.EndUpdate()
            ' A previous layer beyond the new point's count resets to layer 0, e.g. 4 when the
            ' point has 3 layers. A point with no layers leaves istr = -1, which selects the
            ' sample branch.
            If istr >= 0 AndAlso istr < c_tool_istr.Items.Count Then
                c_tool_istr.SelectedIndex = istr
            ElseIf c_tool_istr.Items.Count > 0 Then
                c_tool_istr.SelectedIndex = 0
                istr = 0
            Else
                c_tool_istr.SelectedIndex = -1
                istr = -1
            End If

            'Aggiorna indice
            istr = c_tool_istr.SelectedIndex

        End If

        'Palo selezionato
        dpal = Nothing

        'Opzioni di calcolo selezionate
        opz = New OmniaIS.GeoPalo.OpzCalcolo
        ' Shared options come from calc_portata_imposta_opzioni; the seven flags below are then
        ' forced False, whatever that call set.
        calc_portata_imposta_opzioni(opz)
        opz.UsaFsAncoraggio = False
        opz.UsaFsAzioni = False
        opz.UsaFsPalo = False
        opz.UsaFsProve = False
        opz.UsaFsProveAncoraggio = False
        opz.UsaFsTerreno = False
        opz.UsaOpzSisma = False

        '
        If ipal < 0 OrElse istr < 0 Then

            '
            palo = Nothing
            ' Every type passes the same 0.0, 800, 60 arguments to PrxPaloEsempio and only
            ' ModEsecPalo differs; an index outside 0-4 leaves palo Nothing.
            Select Case c_tool_tipopal.SelectedIndex
                Case 0 'Infisso
                    palo = New PrxPaloEsempio(OmniaIS.Geo.ModEsecPalo.Infisso, 0.0, 800, 60)
                Case 1 ' Trivellato
                    palo = New PrxPaloEsempio(OmniaIS.Geo.ModEsecPalo.Trivellato, 0.0, 800, 60)
                Case 2 'A elica continua
                    palo = New PrxPaloEsempio(OmniaIS.Geo.ModEsecPalo.ElicaContinua, 0.0, 800, 60)
                Case 3 'Microplalo
                    palo = New PrxPaloEsempio(OmniaIS.Geo.ModEsecPalo.Microplalo, 0.0, 800, 60)
                Case 4 ' A avvitamento
                    palo = New PrxPaloEsempio(OmniaIS.Geo.ModEsecPalo.Avvitato, 0.0, 800, 60)
            End Select

            '
            stra = Nothing
            ' Each category uses the same 0.0, 1200 arguments; only CategoriaTerreno changes.
            Select Case c_tool_tipostr.SelectedIndex
                Case 0 ' Non coesivo
                    stra = New PrxStratigrafiaEsempio(CategoriaTerreno.NonCoesivo, 0.0, 1200)
                Case 1 'Coesivo
                    stra = New PrxStratigrafiaEsempio(CategoriaTerreno.Coesivo, 0.0, 1200)
                Case 2 ' Roccia
                    stra = New PrxStratigrafiaEsempio(CategoriaTerreno.Roccia, 0.0, 1200)
            End Select

            'Crea palo e stratigrafia
            dpal = New OmniaIS.GeoDatiPalo(palo, stra)

            'Aggiunge prove SPT
            If c_tool_usaspt.Checked Then

                '
                spt = New OmniaIS.GeoProvaSPT
                spt.NumeroSondaggi = 2
                spt.Z(0) = 0
                spt.N1(0) = 10
                spt.N2(0) = 10
                spt.N3(0) = 10
                spt.Z(1) = -1200.0
                spt.N1(1) = 10
                spt.N2(1) = 10
                spt.N3(1) = 10
                dpal.ProvaSPTAggiungi(spt)
            End If

            'Aggiunge prove CPT
            If c_tool_usacpt.Checked Then

                '
                cpt = New OmniaIS.GeoProvaCPT
                cpt.NumeroSondaggi = 2
                cpt.Z(0) = 0.0
                cpt.Qc(0) = 60
                cpt.Fs(0) = 6
                cpt.Z(1) = -1200.0
                cpt.Qc(1) = 60
                cpt.Fs(1) = 6.0
                dpal.ProvaCPTAggiungi(cpt)
            End If

        Else

            'Palo selezionato
            dpal = calc_portata_crea_datipalo_(g_db, ipal)
            dpal.Calcola(opz, OmniaIS.Err.PattumieraErroriEsteso)

            '
            Select Case dpal.Palo.Tipo
                Case OmniaIS.Geo.ModEsecPalo.Infisso
                    c_tool_tipopal.SelectedIndex = 0 'Infisso
                Case OmniaIS.Geo.ModEsecPalo.Trivellato
                    c_tool_tipopal.SelectedIndex = 1 ' Trivellato
                Case OmniaIS.Geo.ModEsecPalo.ElicaContinua
                    c_tool_tipopal.SelectedIndex = 2 'A elica continua
                Case OmniaIS.Geo.ModEsecPalo.Microplalo
                    c_tool_tipopal.SelectedIndex = 3 'Microplalo
                Case OmniaIS.Geo.ModEsecPalo.Avvitato
                    c_tool_tipopal.SelectedIndex = 4 ' A avvitamento
            End Select

            '
            If Not dpal.StTerreno(istr) Is Nothing Then
                If dpal.StTerreno(istr).Tipo = OmniaIS.Geo.TipoTerreno.TerrenoSciolto Then
                    If dpal.StTerreno(istr).ClasseTerreno.Categoria = OmniaIS.GeoClasseTerreno.SUCategoria.NonCoesivo Then
                        c_tool_tipostr.SelectedIndex = 0 ' Non coesivo
                    Else
                        c_tool_tipostr.SelectedIndex = 1 'Coesivo
                    End If
                ElseIf dpal.StTerreno(istr).Tipo = OmniaIS.Geo.TipoTerreno.TerrenoCage Then
                    c_tool_tipostr.SelectedIndex = 2 ' Roccia
                End If
            End If

            '
            If dpal.ProvaSPTNumero > 0 Then
                c_tool_usaspt.Checked = True
            Else
                c_tool_usaspt.Checked = False
            End If
            If dpal.ProvaCPTNumero > 0 Then
                c_tool_usacpt.Checked = True
            Else
                c_tool_usacpt.Checked = False
            End If

        End If

        '
        Me.c_dessez.Text = g_db.tr2_desc(m_itr)

        '
        c_str.TrOpzioniCalcolo = opz
        c_str.TrDatiPalo = dpal

        g_db.tr3_scrivi_insmetodi(m_itr, c_str.TrMetodi)

        '
        If istr < 0 Then istr = 0
        c_str.TrIndiceStrato = istr

        '
        Me.c_str.TrAggiorna(True)

    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)

        'Modifica grafica
        If Me.WindowState <> m_wsold Then
            m_wsold = Me.WindowState
        End If
    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)
        MyBase.OnResizeEnd(e)
    End Sub

    ''' <summary>
    ''' Escape cancels the current command step, as the menu item and the input box's KeyPress do;
    ''' it does nothing when the queue is empty.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If m_DisattivaEvento Then Exit Sub

        '
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            If Me.c_cmd_coda.Numero > 0 Then Me.c_cmd_coda.ChiudiOAnnulla(True)
        End If

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

    End Sub

    ''' <summary>
    ''' Enter commits the text to card m_itr, and c_dessez_Leave does the same on losing focus.
    ''' CtrAggiorna then reloads the box from tr2_desc.
    ''' </summary>
    Private Sub c_dessez_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles c_dessez.KeyDown
        If m_DisattivaEvento Then Exit Sub

        If e.KeyCode <> Windows.Forms.Keys.Enter Then Exit Sub

        'Aggiorna descrizione
        g_db.tr2_desc(m_itr) = c_dessez.Text

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True

        'Imposta la visualizzazione
        Me.CtrAggiorna()

        'Aggiorna
        c_lststr.Invalidate()

        'Attiva gestione eventi
        m_DisattivaEvento = False
    End Sub

    Private Sub c_dessez_Leave(sender As Object, e As EventArgs) Handles c_dessez.Leave
        If m_DisattivaEvento Then Exit Sub

        'Aggiorna descrizione
        g_db.tr2_desc(m_itr) = c_dessez.Text

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True

        'Imposta la visualizzazione
        Me.CtrAggiorna()

        'Aggiorna
        c_lststr.Invalidate()

        'Attiva gestione eventi
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' m_itr follows the user's pick, and becomes -1 if the selection is cleared; the list itself
    ''' is not rebuilt.
    ''' </summary>
    Private Sub c_lststr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_lststr.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        ' Individua palo selezionato
        m_itr = Me.c_lststr.SelectedIndex

        'Disattiva la gestione degli eventi
        m_DisattivaEvento = True

        '
        Me.CtrAggiorna()

        'Attiva gestione eventi
        m_DisattivaEvento = False
    End Sub

    Private Sub c_lststr_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles c_lststr.DrawItem
        WinCtr.srt_drawitem(g_db, sender, e)
    End Sub

    Private Sub c_lststr_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lststr.Resize
        Me.c_lststr.Invalidate()
    End Sub

    ''' <summary>
    ''' A copy drag starts only with the left button held and a card selected, once the pointer
    ''' leaves the list's client area; moves inside the list just select. The item is stored under
    ''' the PrxLstSchedaCalcolo type key, which a drop target must request.
    ''' </summary>
    Private Sub c_lststr_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles c_lststr.MouseMove
        Dim ddo As IDataObject
        Dim ddr As DragDropEffects

        ' Individua palo selezionato
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        '
        If c_lststr.SelectedIndex < 0 Then Exit Sub

        '
        If c_lststr.ClientRectangle.Contains(e.X, e.Y) Then Exit Sub

        'Effettua l'operazione di trascinamento
        ddo = New DataObject
        ddo.SetData(GetType(ObteRo.PrxLstSchedaCalcolo), c_lststr.SelectedItem)
        ddr = DragDropEffects.Copy
        ddr = c_lststr.DoDragDrop(ddo, ddr)

    End Sub

    ''' <summary>
    ''' User changes to methods in c_str are written back to card m_itr. The guard stops
    ''' CtrAggiorna's own push to c_str from being read straight back.
    ''' </summary>
    Private Sub c_str_ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_str.ISDatoCambiato
        If m_DisattivaEvento Then Exit Sub

        ' Riporta i metodi scelti dalla finestra al progetto
        g_db.tr3_leggi_insmetodi(m_itr, c_str.TrMetodi)
    End Sub

    ''' <summary>
    ''' A nonzero result is taken as the card limit and nothing changes; on success the last card,
    ''' tr2_nro - 1, is selected.
    ''' </summary>
    Private Sub c_bt_agg_Click(sender As Object, e As EventArgs) Handles c_bt_agg.Click

        ' Modifica scheda palo
        If g_db.db3_aggiungi_schedatr <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'Aggiorna il pannello visualizzato
        m_itr = g_db.tr2_nro - 1

        '
        m_DisattivaEvento = True

        '
        Me.CtrAggiornaLista()
        Me.CtrAggiorna()

        'Aggiorna
        c_lststr.Invalidate()

        '
        m_DisattivaEvento = False


    End Sub

    Private Sub c_bt_dup_Click(sender As Object, e As EventArgs) Handles c_bt_dup.Click

        '
        If g_db.db3_duplica_schedatr(m_itr) <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        '
        m_itr = g_db.tr2_nro - 1
        m_DisattivaEvento = True

        '
        Me.CtrAggiornaLista()
        Me.CtrAggiorna()

        'Aggiorna
        c_lststr.Invalidate()

        '
        m_DisattivaEvento = False

    End Sub

    Private Sub c_bt_eli_Click(sender As Object, e As EventArgs) Handles c_bt_eli.Click

        '
        If g_db.tr2_nro <= 1 Then
            MessageBox.Show("Raggiunto il numero minimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        '
        If g_db.pm3_schedatr_utilizzata_(m_itr) Then
            If MessageBox.Show("Attenzione: la scheda è utilizzata dal progetto. Eliminarla comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        '
        g_db.db3_elimina_schedatr(m_itr)
        m_itr = g_db.tr2_nro - 1
        m_DisattivaEvento = True

        '
        Me.CtrAggiornaLista()
        Me.CtrAggiorna()

        'Aggiorna
        c_lststr.Invalidate()
        m_DisattivaEvento = False

        '
        m_prc.OFAggiorna(Me)

    End Sub
    Private Sub c_bt_svu_Click(sender As Object, e As EventArgs) Handles c_bt_svu.Click

        '
        If MessageBox.Show("Eliminare tutte le schede?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        '
        g_db.db3_svuota_schedetr()
        m_itr = 0
        m_DisattivaEvento = True

        '
        Me.CtrAggiornaLista()
        Me.CtrAggiorna()

        '
        c_lststr.Invalidate()
        m_DisattivaEvento = False

        '
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub m_stru_DropDownOpening(sender As Object, e As EventArgs) Handles m_stru.DropDownOpening
        '
        If Me.c_cmd_coda.Numero > 0 Then
            m_stru_cmdannult.Enabled = True
            m_stru_cmdanntut.Enabled = True
        Else
            m_stru_cmdannult.Enabled = False
            m_stru_cmdanntut.Enabled = False
        End If
    End Sub


    Private Sub m_stru_calcola_Click(sender As Object, e As EventArgs) Handles m_stru_calcola.Click
        c_tool_calcola_Click(sender, e)
    End Sub
    Private Sub c_tool_calcola_Click(sender As Object, e As EventArgs) Handles c_tool_calcola.Click
        ' Menu and toolbar share this handler; the calculation itself is run by the parent.
        m_prc.ProgEseguiCalcolo(False)
    End Sub

    Private Sub m_stru_esci_Click(sender As Object, e As EventArgs) Handles m_stru_esci.Click
        c_tool_esci_Click(sender, e)
    End Sub

    Private Sub c_tool_esci_Click(sender As Object, e As EventArgs) Handles c_tool_esci.Click
        Me.Close()
    End Sub

    Private Sub m_stru_cmdannult_Click(sender As Object, e As EventArgs) Handles m_stru_cmdannult.Click
        '
        If Me.c_cmd_coda.Numero > 0 Then
            Me.c_cmd_coda.ChiudiOAnnulla(True)
        End If
    End Sub

    Private Sub m_stru_cmdanntut_Click(sender As Object, e As EventArgs) Handles m_stru_cmdanntut.Click
        '
        If Me.c_cmd_coda.Numero > 0 Then
            Me.c_cmd_coda.AnnullaTutto(True)
        End If
    End Sub

    Private Sub m_sch_elidop_Click(sender As Object, e As EventArgs) Handles m_sch_elidop.Click
        c_tool_elidop_Click(sender, e)
    End Sub

    ''' <summary>
    ''' m_itr is clamped to the remaining cards: 7 with 5 left becomes 4; with none left it goes to
    ''' -1, then to 0.
    ''' </summary>
    Private Sub c_tool_elidop_Click(sender As Object, e As EventArgs) Handles c_tool_elidop.Click
        If m_DisattivaEvento Then Exit Sub

        'Elimina schede doppie
        g_db.db3_elimina_schedetr_duplicate()

        'Riaggiorna interfaccia
        If m_itr >= g_db.tr2_nro Then m_itr = g_db.tr2_nro - 1
        If m_itr < 0 Then m_itr = 0
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    Private Sub m_sch_elinut_Click(sender As Object, e As EventArgs) Handles m_sch_elinut.Click
        c_tool_elinut_Click(sender, e)
    End Sub
    Private Sub c_tool_elinut_Click(sender As Object, e As EventArgs) Handles c_tool_elinut.Click
        If m_DisattivaEvento Then Exit Sub

        'Elimina schede non utilizzate
        g_db.db3_elimina_schedetr_inutilizzate()

        'Riaggiorna interfaccia
        If m_itr >= g_db.tr2_nro Then m_itr = g_db.tr2_nro - 1
        If m_itr < 0 Then m_itr = 0
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' For point i the layer count comes from its stratigraphy pm2_ist(i). Each pm2_istr entry is
    ''' overwritten whatever card it had before; only the list is repainted here, and the parent is
    ''' refreshed afterwards.
    ''' </summary>
    Private Sub m_sch_asstut_Click(sender As Object, e As EventArgs) Handles m_sch_asstut.Click
        Dim istr, i, ii As Integer

        'Controlla indice
        If m_itr < 0 Then Exit Sub

        'Conferma assegnazione
        If MessageBox.Show("Assegnare la scheda selezionata a tutti i punti" & Environment.NewLine & "(tutti i pali, tutti gli strati)?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        'Modifica
        For i = 0 To g_db.pm2_nro - 1 Step +1
            istr = g_db.pm2_ist(i)
            For ii = 0 To g_db.st2_strnro(istr) - 1 Step +1
                g_db.pm2_istr(i, ii) = m_itr
            Next ii
        Next i

        '
        m_DisattivaEvento = True
        c_lststr.Invalidate()
        m_DisattivaEvento = False

        '
        m_prc.OFAggiorna(Me)

    End Sub
    ''' <summary>
    ''' StratoSelezionato is indexed by layer position, so the same ticked positions apply to every
    ''' chosen point, up to that point's own layer count. Exit Sub inside Using still disposes the
    ''' dialog.
    ''' </summary>
    Private Sub m_sch_asssel_Click(sender As Object, e As EventArgs) Handles m_sch_asssel.Click
        Dim frmsel As DlgSelezionaPali
        Dim ipm(), ipl, istr, ist As Integer

        'Controlla indice
        If m_itr < 0 Then Exit Sub

        'Apre la finestrea di dialogo
        frmsel = New DlgSelezionaPali
        Using frmsel
        frmsel.DlgMostraStrati = True
        If frmsel.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        '
        ipm = frmsel.ListaPuntiMagliaSelezionati
        For ipl = 0 To ipm.Length - 1 Step +1
            istr = g_db.pm2_ist(ipm(ipl))
            For ist = 0 To g_db.st2_strnro(istr) - 1 Step +1
                If frmsel.StratoSelezionato(ist) Then g_db.pm2_istr(ipm(ipl), ist) = m_itr
            Next ist
        Next ipl
        End Using

        '
        m_DisattivaEvento = True
        c_lststr.Invalidate()
        m_DisattivaEvento = False

        '
        m_prc.OFAggiorna(Me)

    End Sub

    ''' <summary>
    ''' Each toolbar change goes through CtrAggiorna under the guard, because it writes back into
    ''' these same controls.
    ''' </summary>
    Private Sub c_tool_ipm_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_tool_ipm.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        'Aggiorna interfaccia
        m_DisattivaEvento = True
        Me.CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    Private Sub c_tool_istr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_tool_istr.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        'Aggiorna interfaccia
        m_DisattivaEvento = True
        Me.CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    Private Sub c_tool_tipopal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_tool_tipopal.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        'Aggiorna interfaccia
        m_DisattivaEvento = True
        Me.CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    Private Sub c_tool_tipostr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_tool_tipostr.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        'Aggiorna interfaccia
        m_DisattivaEvento = True
        Me.CtrAggiorna()
        m_DisattivaEvento = False

    End Sub


    ''' <summary>
    ''' The SPT/CPT boxes are enabled only for the sample pile, so ticking them rebuilds only the
    ''' sample data.
    ''' </summary>
    Private Sub c_tool_usaspt_CheckedChanged(sender As Object, e As EventArgs) Handles c_tool_usaspt.CheckedChanged
        If m_DisattivaEvento Then Exit Sub

        'Aggiorna interfaccia
        m_DisattivaEvento = True
        Me.CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    Private Sub c_tool_usacpt_CheckedChanged(sender As Object, e As EventArgs) Handles c_tool_usacpt.CheckedChanged
        If m_DisattivaEvento Then Exit Sub

        'Aggiorna interfaccia
        m_DisattivaEvento = True
        Me.CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    Private Sub c_tool_inp_txt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles c_tool_inp_txt.KeyDown
        If m_DisattivaEvento Then Exit Sub
        ' Keys typed into the command input are forwarded to c_cmd_coda with the box's current
        ' text.
        Me.c_cmd_coda.DatiKeyDown(sender, e, c_tool_inp_txt.Text)
    End Sub

    Private Sub c_tool_inp_txt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles c_tool_inp_txt.KeyPress
        If m_DisattivaEvento Then Exit Sub
        '
        Select Case Asc(e.KeyChar)
            Case 27 'Tasto ESCAPE
                m_stru_cmdannult_Click(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' After a command runs, the preview, list and parent are refreshed; m_itr and the list items
    ''' stay as they were.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        If m_DisattivaEvento Then Exit Sub

        'Aggiorna l'interfaccia
        m_DisattivaEvento = True
        Me.CtrAggiorna()

        'Aggiorna
        c_lststr.Invalidate()
        m_DisattivaEvento = False

        '
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        If m_DisattivaEvento Then Exit Sub

        'Disattiva gestione eventi
        m_DisattivaEvento = True

        'Controlla richieste nulle
        If e.Titolo = String.Empty AndAlso e.Testo = String.Empty Then

            '
            Me.c_tool_inp_lab.Text = "Nessun comando attivo."
            Me.c_tool_inp_lab.Image = Nothing
            Me.c_tool_inp_txt.Text = String.Empty

            '
            Me.c_status_cmdtitolo.Text = "Nessun comando attivo."
            Me.c_status_cmdtitolo.Image = RisPallaGrigia()
            Me.c_status_cmdtesto.Text = String.Empty
            Me.c_status_cmdtesto.Image = Nothing

        Else

            '
            Me.c_tool_inp_lab.Text = e.Testo
            Me.c_tool_inp_lab.Image = RisPallaBlu()
            ' The input text is selected, so typing replaces the previous entry.
            Me.c_tool_inp_txt.SelectAll()

            '
            Me.c_status_cmdtitolo.Text = e.Titolo
            Me.c_status_cmdtitolo.Image = RisPallaVerde()
            Me.c_status_cmdtesto.Text = e.Testo
            Me.c_status_cmdtesto.Image = RisPallaBlu()

        End If

        '
        If Me.c_cmd_coda.Numero > 0 Then
            Me.c_tool_inp.Location = New Point(Me.c_tool.Location.X + Me.c_tool.Size.Width, Me.c_tool.Location.Y)
            Me.c_tool_inp.Visible = True
            Me.c_tool_inp_txt.Focus()
        Else
            Me.c_tool_inp.Visible = False
        End If

        'Attiva gestione eventi
        m_DisattivaEvento = False
    End Sub

End Class
