' Edits the CPT tests held in g_db through a list of tests, a name box, a three-column grid of
' points (z, qc, fs) and a CAD view that draws the selected test. Every handler shares the
' selected index m_ipr and the flag m_DisattivaEvento. Each edit first writes to g_db, then sets
' the flag and refreshes the form in a fixed order: CtrAggiornaLista when the count may have
' changed, CtrAggiorna for enabled states and grid values, CtrDisegnaCad for the drawing, then a
' list repaint. Handlers that change tests or how points use them also call the parent form's
' OFAggiorna(Me). View commands run through the c_cmd_coda queue, whose events drive the input
' toolbar and the status bar.
Imports OmniaIS

Public Class FormProveCpt

    '--- Struttura dati

    Private m_DisattivaEvento As Boolean = True
    ' CAD layers: the test drawing and the hidden temporary layer.
    Private Const LIV_PAL_STD As String = "Disegno"
    ''' <summary>
    ''' CtrImposta creates this layer and sets only its readable state, to False. CtrDisegnaCad
    ''' never activates it; it activates only LIV_PAL_STD.
    ''' </summary>
    Private Const LIV_PAL_TEMP As String = "TemporaneoPunto"
    ' Width of the drawn CPT profile (cm); the view is then fitted to the drawing.
    Private Const CADLUNMARKERPROVACPT As Double = 500
    ''' <summary>
    ''' Holds the last window state OnResize has seen, so that the view is re-fitted only when the
    ''' state itself changes (Normal to Maximized, for example). Ordinary border drags are left to
    ''' OnResizeEnd.
    ''' </summary>
    Private m_wsold As FormWindowState = Me.WindowState
    ''' <summary>
    ''' Index of the selected test in g_db, or -1 when none is selected. CtrAggiorna enables almost
    ''' every editor and command only while this is &gt;= 0. CtrDisegnaCad draws nothing when it is
    ''' negative.
    ''' </summary>
    Private m_ipr As Integer

    ''' <summary>
    ''' Assigned by the caller through FormPrincipale. The delete, clear, paste, import, assign and
    ''' queued-command handlers call m_prc.OFAggiorna(Me), and the calculate command calls m_prc, so
    ''' it must be set before any of them run.
    ''' </summary>
    Private m_prc As Principale                 'form chiamante

    '--- Struttura procedurale

    Sub New()

        'Chiamata necessaria da progettazione
        InitializeComponent()
        ' Mono's ContextMenuStrip(IContainer) does not join components: joined here, Dispose disposes it.
        components.Add(c_cmcad)

        'Maschera ingrandita
        If g_dp.ParGlo(0).ParBoolean(3) Then Me.WindowState = FormWindowState.Maximized

        'Imposta struttura interna
        c_tool.Location = New Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
        ' Puts the command-input toolbar directly to the right of the main toolbar on the same
        ' row; c_tool has just been placed under the menu strip. c_cmd_coda_IsCmdRichiesta repeats
        ' this placement each time the bar is shown.
        c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)

        'Inizializza dati
        m_ipr = -1          'indice nessun elemento

        'Imposta controlli
        CtrImposta()

        'Fine inizializzazione
        m_DisattivaEvento = False

        '--- reimposta il fattore di scala automatico
        If g_dp.ParGlo(0).ParBoolean(4) Then ScalaFontDpi(Me, 96)

    End Sub

    '--- Maschera chiamante
    Friend Property FormPrincipale() As Principale
        Set(ByVal value As Principale)
            m_prc = value
        End Set
        Get
            Return m_prc
        End Get
    End Property

    '--------------------------------------------------------------------------------------------------------------------
    '   Aggiorna dati della maschera
    '--------------------------------------------------------------------------------------------------------------------
    Friend Sub OFAggiorna()
        ' Lets other forms resynchronise this one after g_db has changed elsewhere. The flag is
        ' raised for the whole refresh, so a list rebuild cannot fire
        ' c_lstcpt_SelectedIndexChanged and overwrite m_ipr with whatever index the list ends up
        ' on.
        m_DisattivaEvento = True
        '
        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        ' pce_drawitem paints the list rows from g_db. When the count has not changed,
        ' CtrAggiornaLista does not rebuild the items, so changed names or data only appear after
        ' this repaint.
        c_lstcpt.Invalidate()
        '
        m_DisattivaEvento = False
    End Sub

#Region "Controlli: Impostazione struttura"
    '===================================================================================================
    '   Imposta il controllo
    '===================================================================================================
    Private Sub CtrImposta()

        ' The input toolbar stays hidden and the status bar shows the grey idle state until the
        ' command queue asks for input in c_cmd_coda_IsCmdRichiesta.
        c_tool_inp.Visible = False     'nasconde la toolbar di input del comando
        c_status_cmdtitolo.Text = "Nessun comando attivo."
        c_status_cmdtitolo.Image = RisPallaGrigia()

        '--- inizializza il cad
        c_cad.CadSospendiDisegno = True     'sospende il disegno
        '
        c_cad.CadLivelli.Crea(LIV_PAL_STD)
        ' On the drawing layer the trap and selectable states are cleared and the readable state
        ' is set. Its geometry is therefore shown but is left out of the trap and of selection.
        c_cad.CadLivelli.StatoIntrappolabile(LIV_PAL_STD) = False
        c_cad.CadLivelli.StatoSelezionabile(LIV_PAL_STD) = False
        c_cad.CadLivelli.StatoLeggibile(LIV_PAL_STD) = True
        '
        c_cad.CadLivelli.Crea(LIV_PAL_TEMP)
        ' The temporary layer sets only its readable state, to False; its other states keep the
        ' CAD control's defaults.
        c_cad.CadLivelli.StatoLeggibile(LIV_PAL_TEMP) = False
        '
        c_cad.CadSospendiDisegno = False     'ripristina il disegno

        '--- reimposta la trappola
        CtrAttivaTrappola(True, 50, 50)

        '--- imposta la griglia dati
        ' imposta le colonne
        c_cpt.GriImposta(3, 3)
        ' Column order is fixed. c_cpt_ISGriTextChanging, c_cpt_ISGriTextChanged and
        ' c_cpt_ISGriPaste all rely on indexes 0, 1 and 2 mapping to pc2_ptz, pc2_ptqc and
        ' pc2_ptfs.
        With c_cpt.GriTitoloColonne
            .Item(0).Titolo = "z"
            .Item(0).Descrizione = "Quota"
            .Item(0).Larghezza = 50
            .Item(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            .Item(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            ' Each numeric column takes its unit index from g_dp.UnitaMisura for its quantity:
            ' length for z, pressure for qc and fs. The grid receives both the quantity and the
            ' unit index.
            .Item(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
            .Item(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.VirgolaStd
            '
            .Item(1).Titolo = "qc"
            .Item(1).Descrizione = "Resistenza alla punta"
            .Item(1).Larghezza = 80
            .Item(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            .Item(1).TipoDatoGrandezza = UMisGrandezza.Pressione
            .Item(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione)
            .Item(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.VirgolaStd
            '
            .Item(2).Titolo = "fs"
            .Item(2).Descrizione = "Resistenza laterale"
            .Item(2).Larghezza = 80
            .Item(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            .Item(2).TipoDatoGrandezza = UMisGrandezza.Pressione
            .Item(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione)
            .Item(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.VirgolaStd
        End With
        ' imposta le righe vuote
        ' nulla da fare
        ' aggiorna i dati del controllo
        ' nulla da fare

        '-------------------------------------------------------------------
        '--- inizializza i controlli

        '--- aggiornamento dati
        CtrAggiornaLista()
        ' This runs while the constructor still has m_DisattivaEvento set. With m_ipr = -1 nothing
        ' gets selected, so the editors start disabled and the grid empty.
        CtrAggiorna()

    End Sub
#End Region

#Region "Controlli: Aggiornamento dei dati"
    '===================================================================================================
    '   Aggiorna dati della lista
    '===================================================================================================
    Private Sub CtrAggiornaLista()
        ' The items are rebuilt only when their count differs from g_db.pc2_nro. Each item is a
        ' PrxLstProvaCpt built from g_db and its index, so a change that keeps the count (a
        ' rename, a grid edit) is shown by repainting rather than rebuilding.
        c_lstcpt.BeginUpdate()
        If c_lstcpt.Items.Count <> g_db.pc2_nro Then
            c_lstcpt.Items.Clear()
            For k As Integer = 0 To g_db.pc2_nro - 1
                c_lstcpt.Items.Add(New PrxLstProvaCpt(g_db, k))
            Next
        End If
        ' The list selection is restored from m_ipr only when m_ipr is a valid index and differs
        ' from the current one. Example: after a fourth test is added, m_ipr = 3 and item 3
        ' becomes selected. With m_ipr = -1 the list keeps its own selection, which is none right
        ' after a Clear.
        If c_lstcpt.SelectedIndex <> m_ipr AndAlso m_ipr >= 0 _
            AndAlso m_ipr < c_lstcpt.Items.Count Then c_lstcpt.SelectedIndex = m_ipr
        c_lstcpt.EndUpdate()
    End Sub

    '===================================================================================================
    '   Aggiorna lo stato di abilitazione e il contenuto dei dati del controllo
    '===================================================================================================
    Private Sub CtrAggiorna()

        '--- stato di abilitazione dei controlli
        c_dessez.Enabled = m_ipr >= 0
        '
        c_cpt.Enabled = m_ipr >= 0
        '
        c_bt_eli.Enabled = m_ipr >= 0
        ' Delete, duplicate and clear-all buttons are all enabled only while a test is selected.
        c_bt_dup.Enabled = m_ipr >= 0
        c_bt_svu.Enabled = m_ipr >= 0
        '
        m_cpt_elidop.Enabled = g_db.pc2_nro >= 1
        m_cpt_elinut.Enabled = g_db.pc2_nro >= 0
        '
        c_tool_elidop.Enabled = g_db.pc2_nro >= 1
        c_tool_elinut.Enabled = g_db.pc2_nro >= 0
        '
        m_cpt_dbesp.Enabled = m_ipr >= 0
        c_tool_dbesp.Enabled = m_ipr >= 0
        '
        c_cad.Enabled = m_ipr >= 0
        '
        c_cpt_agg.Enabled = m_ipr >= 0
        ' The four point commands act on the selected test's points, so they follow the selection
        ' as well.
        c_cpt_ins.Enabled = m_ipr >= 0
        c_cpt_eli.Enabled = m_ipr >= 0
        c_cpt_svu.Enabled = m_ipr >= 0

        '--- aggiorna i dati dei controlli
        If m_ipr < 0 Then
            ' With no selection, the name box is cleared and the grid is set to zero rows. The
            ' method then stops before any pc2_ array is read with a negative index.
            c_dessez.Text = String.Empty
            '
            c_cpt.GriNumRig = 0
            Exit Sub
        End If
        '
        c_dessez.Text = g_db.pc2_nome(m_ipr)
        '
        c_cpt.GriNumRig = g_db.pc2_ptnro(m_ipr)
        ' Every row is rewritten from g_db on each call, with 1-based titles. Example: a test with
        ' 3 points gives rows titled 1, 2 and 3, filled from pc2_ptz, pc2_ptqc and pc2_ptfs at k =
        ' 0..2.
        For k As Integer = 0 To g_db.pc2_ptnro(m_ipr) - 1
            c_cpt.GriTitoloRighe(k).Titolo = String.Format("{0}", k + 1)
            c_cpt.GriTitoloRighe(k).Descrizione = String.Format("Valore {0}", k + 1)
            c_cpt.GriValoreNumero(k, 0) = g_db.pc2_ptz(m_ipr, k)
            c_cpt.GriValoreNumero(k, 1) = g_db.pc2_ptqc(m_ipr, k)
            c_cpt.GriValoreNumero(k, 2) = g_db.pc2_ptfs(m_ipr, k)
        Next

    End Sub

    '===================================================================================================
    '   Aggiorna lo stato del menu cad
    '===================================================================================================
    Friend Sub CtrAggiornaMenuCad()
        ' Copies the CAD trap state into the context menu. The grid item is checked only when the
        ' trap manager is active and the grid trap type is on, and the steps and origin are shown
        ' with two decimals. c_cmcad_Opening calls this under the flag, so setting these texts
        ' does not fire the TextChanged handlers that would re-apply the trap.
        c_cmcad_gri.Checked = c_cad.CadTrappolaAttiva AndAlso c_cad.CadTrappolaTipoAttivo(CadTipoTrappola.Griglia)
        c_cmcad_grix.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaPassoX)
        c_cmcad_griy.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaPassoY)
        c_cmcad_grix0.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaOrigine.x)
        c_cmcad_griy0.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaOrigine.y)
    End Sub
#End Region

#Region "Controlli: Disegno"
    '===================================================================================================
    '   Disegna gli elementi sul Cad
    '===================================================================================================
    Private Sub CtrDisegnaCad(ByVal ott As Boolean)

        '--- sospende il disegno ed elimina il contenuto
        c_cad.CadSospendiDisegno = True     'sospende il disegno
        ' The whole drawing is rebuilt from g_db on each call rather than updated in place.
        ' Drawing stays suspended until the end, so the partly built state is never painted.
        c_cad.CadSvuotaLivelliEStili()      'elimina tutti gli stili e tutte le geometrie

        '--- disegna gli elementi ---
        Dim dm As Double        'diametro del marker
        Dim bz, ez As Double    'quota inizio e max terreno
        ' With no selection the view is left empty. Callers pass ott = True when the shown test
        ' changes (selection, add, duplicate, delete, import, name commit) to re-fit the view.
        ' They pass False for edits within one test, for queued commands and for redraw, so the
        ' user's zoom and pan are kept.
        If m_ipr >= 0 Then
            ' livello disegno
            c_cad.CadLivelli.Attiva(LIV_PAL_STD)
            ' determina il diametro del marker
            g_db.pc3_estremi_z(m_ipr, bz, ez)
            dm = CADLUNMARKERPROVACPT
            ' disegna la prova cpt
            dis_prop_provacpt(g_db, m_ipr, c_cad, dm, True, True, G2dVettore.Zero, 1.0)
            ' ottimizza la visualizazione
            If ott Then c_cad.CadVistaOttimizza()
        End If

        '--- riabilita il disegno ed esegue il disegno
        c_cad.CadSospendiDisegno = False    'ripristina il disegno

    End Sub

    Private Sub CtrDisegnaCadAggiungiEvidenziaPunto(ByVal sd As Boolean)
    End Sub
#End Region

#Region "Controlli: Impostazione della trappola"
    '===================================================================================================
    '   Attiva la trappola dai dati inseriti nel menu Cad
    '===================================================================================================
    Private Sub CtrAttivaTrappolaDaMenu()

        '--- acquisizione dati
        Dim att As Boolean
        Dim px, py, ox, oy As Double
        ' All five values are read before anything is applied. If any text is not a valid Double,
        ' for example while the user is halfway through typing, the whole update is skipped and
        ' the current trap stays as it is.
        Try
            att = c_cmcad_gri.Checked
            px = Double.Parse(c_cmcad_grix.Text)
            py = Double.Parse(c_cmcad_griy.Text)
            ox = Double.Parse(c_cmcad_grix0.Text)
            oy = Double.Parse(c_cmcad_griy0.Text)
        Catch ex As Exception
            Exit Sub
        End Try

        '--- attivazione trappola
        CtrAttivaTrappola(att, px, py, ox, oy)

    End Sub

    '===================================================================================================
    '   Attiva la trappola secondo i parametri introdotti
    '===================================================================================================
    Private Sub CtrAttivaTrappola(ByVal att As Boolean, ByVal px As Double, ByVal py As Double)
        ' This overload keeps the current grid origin. The constructor uses it with steps 50 and
        ' 50 to switch the grid trap on.
        CtrAttivaTrappola(att, px, py, c_cad.CadTrappolaGrigliaOrigine.x, c_cad.CadTrappolaGrigliaOrigine.y)
    End Sub
    '
    Private Sub CtrAttivaTrappola(ByVal att As Boolean, ByVal px As Double, ByVal py As Double, ByVal ox As Double, ByVal oy As Double)

        '--- se i dati non sono validi...
        If px <= 0 OrElse py <= 0 Then
            ' A step of zero or less leaves the trap untouched, including its on/off state. Typing
            ' 0 into the X step field therefore changes nothing.
            Exit Sub
        End If

        '--- imposta la trappola
        c_cad.CadTrappolaGrigliaPassoX = px
        c_cad.CadTrappolaGrigliaPassoY = py
        ' Steps and origin are stored even when att is False, so they persist while the trap is
        ' off and apply when it is next switched on.
        c_cad.CadTrappolaGrigliaOrigine = New G2dPunto(ox, oy)

        '--- se attiva la trappola...
        If att Then
            ' mette false le trappole non utilizzate
            c_cad.CadTrappolaAttivaTutti(False)
            ' attive la trappola griglia
            c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Griglia, True)
            ' attiva la trappola pti geometria
            c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.PrimitivaGeo, True)
            ' attiva il gestore delle trappole
            c_cad.CadTrappolaAttiva = True
            ' All trap types are cleared first, so after activation only the grid and
            ' geometry-point types are on. All nodes are activated here, and none in the Else
            ' branch.
            c_cad.CadNodiAttivaTutti()
        Else
            c_cad.CadTrappolaAttiva = False
            c_cad.CadNodiAttivaNessuno()
        End If

    End Sub
#End Region

#Region "Finestra: eventi"
    '===================================================================================================
    '   Finestra: eventi
    '===================================================================================================
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' The WindowState comparison catches maximise, minimise and restore, which do not raise
        ' OnResizeEnd. Dragging the border does raise it, and OnResizeEnd handles that case.
        If Me.WindowState <> m_wsold Then
            c_cad.CadVistaOttimizza()
            m_wsold = Me.WindowState
        End If
    End Sub
    '
    Protected Overrides Sub OnResizeEnd(ByVal e As EventArgs)
        MyBase.OnResizeEnd(e)
        ' Re-fits the view after each completed user resize, which resets any zoom or pan.
        c_cad.CadVistaOttimizza()
    End Sub
    '
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Escape is ignored during programmatic refreshes. Otherwise it closes or cancels through
        ' the queue, but only when at least one command is queued.
        If m_DisattivaEvento Then Exit Sub
        '
        If e.KeyCode = Keys.Escape AndAlso c_cmd_coda.Numero > 0 Then c_cmd_coda.ChiudiOAnnulla(True)
    End Sub
    '
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        ' Moving focus to the CAD view raises Leave on the control that had focus. If that control
        ' is c_dessez, c_dessez_Leave stores the name being typed.
        c_cad.Focus()
    End Sub
#End Region

#Region "Cpt: Eventi"
    '===================================================================================================
    '===================================================================================================
    Private Sub c_dessez_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_dessez.KeyDown
        ' Only Enter commits the typed name to pc2_nome of the selected test; other keys just edit
        ' the text. The view is then redrawn and re-fitted.
        If m_DisattivaEvento Then Exit Sub
        '
        If e.KeyCode <> Keys.Return Then Exit Sub
        ' aggiorna il dato
        g_db.pc2_nome(m_ipr) = c_dessez.Text
        ' aggiorna la maschera
        m_DisattivaEvento = True
        ' The list is repainted rather than rebuilt, because renaming does not change the test
        ' count.
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstcpt.Invalidate()
        m_DisattivaEvento = False
    End Sub
    '
    Private Sub c_dessez_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_dessez.Leave
        ' Makes the same commit as Enter whenever focus leaves the box. The flag check skips it
        ' when the leave happens during a programmatic refresh.
        If m_DisattivaEvento Then Exit Sub
        ' aggiorna il dato
        g_db.pc2_nome(m_ipr) = c_dessez.Text
        ' aggiorna la maschera
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstcpt.Invalidate()
        m_DisattivaEvento = False
    End Sub

    '===================================================================================================
    '   Lista cpt. Eventi
    '===================================================================================================
    Private Sub c_lstcpt_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstcpt.SelectedIndexChanged
        ' Ignored while the form itself is changing the selection, for example inside
        ' CtrAggiornaLista. Otherwise the user's choice becomes m_ipr, which is -1 if the
        ' selection was cleared, and the grid and drawing switch to it with the view re-fitted.
        If m_DisattivaEvento Then Exit Sub
        '
        m_ipr = c_lstcpt.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        m_DisattivaEvento = False
    End Sub
    '
    Private Sub c_lstcpt_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_lstcpt.DrawItem
        ' pce_drawitem reads what each row shows from g_db at paint time, which is why handlers
        ' call Invalidate after every edit.
        pce_drawitem(g_db, sender, e)
    End Sub
    '
    Private Sub c_lstcpt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstcpt.Resize
        ' Repaints all owner-drawn rows so they are redrawn at the new width.
        c_lstcpt.Invalidate()
    End Sub
    '
    Private Sub c_lstcpt_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_lstcpt.MouseMove
        ' A drag starts only with the left button held, an item selected and the pointer outside
        ' the list's client area. Moving within the list never starts one.
        If e.Button <> MouseButtons.Left Then Exit Sub
        If c_lstcpt.SelectedIndex < 0 Then Exit Sub
        ' se la posizione del mouse è nella stessa casella non fare nulla
        If c_lstcpt.ClientRectangle.Contains(e.X, e.Y) Then Exit Sub
        ' inizia il trascinamento
        Dim ddt As New DataObject
        ' The payload is the selected PrxLstProvaCpt, stored under its type as the format and
        ' offered for Copy only. A drop target has to ask for that same format.
        ddt.SetData(GetType(PrxLstProvaCpt), c_lstcpt.SelectedItem)
        Dim ddlax As DragDropEffects = DragDropEffects.Copy
        ddlax = c_lstcpt.DoDragDrop(ddt, ddlax)
    End Sub
#End Region

#Region "Cpt: Comandi di controllo della lista"
    '===================================================================================================
    '   Cpt: Comandi di controllo della lista
    '===================================================================================================
    Private Sub c_bt_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_agg.Click
        ' db3_aggiungi_provacpt returns non-zero when no further test can be added. On success the
        ' new test is the last one, so pc2_nro - 1 selects it. Example: with 4 tests, a successful
        ' add gives pc2_nro = 5 and m_ipr = 4.
        If g_db.db3_aggiungi_provacpt <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di prove.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        m_ipr = g_db.pc2_nro - 1
        '
        m_DisattivaEvento = True        ' disattiva gli eventi
        ' The count has changed, so the list is rebuilt and its selection set from the new m_ipr
        ' before the grid and drawing follow.
        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstcpt.Invalidate()
        m_DisattivaEvento = False       ' riabilita gli eventi
    End Sub
    '
    Private Sub c_bt_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_dup.Click
        ' The copy is appended at the end, so the same pc2_nro - 1 rule as for add selects it.
        If g_db.db3_duplica_provacpt(m_ipr) <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di prove.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        m_ipr = g_db.pc2_nro - 1
        '
        m_DisattivaEvento = True        ' disattiva gli eventi
        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstcpt.Invalidate()
        m_DisattivaEvento = False       ' riabilita gli eventi
    End Sub
    '
    Private Sub c_bt_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_eli.Click
        ' If the project uses the test, the user must confirm before it is deleted; answering No
        ' leaves everything unchanged.
        If g_db.pm3_provacpt_utilizzata_(m_ipr) Then
            If MessageBox.Show("Attenzione: la prova è utilizzata dal progetto. Eliminarla comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        g_db.db3_elimina_provacpt(m_ipr)

        ' After a delete the selection moves to the last remaining test. When none remain, pc2_nro
        ' - 1 = -1 clears it. The parent is refreshed afterwards because points may have used the
        ' deleted test.
        m_ipr = g_db.pc2_nro - 1
        '
        m_DisattivaEvento = True        ' disattiva gli eventi
        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstcpt.Invalidate()
        m_DisattivaEvento = False       ' riabilita gli eventi
        '
        m_prc.OFAggiorna(Me)
    End Sub
    '
    Private Sub c_bt_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_svu.Click
        ' Asks for confirmation first. On Yes every test is removed and the selection is reset to
        ' -1 before this form and the parent are refreshed.
        If MessageBox.Show("Eliminare tutte le prove?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        '
        g_db.db3_svuota_provecpt()
        '
        m_ipr = -1
        '
        m_DisattivaEvento = True        ' disattiva gli eventi
        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstcpt.Invalidate()
        m_DisattivaEvento = False       ' riabilita gli eventi
        '
        m_prc.OFAggiorna(Me)
    End Sub
#End Region

#Region "Cpt: Comandi della griglia cpt"
    '===================================================================================================
    '   griglia cpt.
    '===================================================================================================
    Private Sub c_cpt_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_cpt.ISGriTextChanging
        ' Checks an edit before the grid accepts it, refusing it by setting ConsentiModifica to
        ' False. z must stay strictly decreasing down the rows: the new value must be below the
        ' previous row and above the next. Example: for rows 0, -1 and -2, setting row 1 to -0.5
        ' passes, while 0 or -2 is refused.
        If m_DisattivaEvento Then Exit Sub
        '
        Select Case e.ICol
            Case 0
                ' Il valore della quota non può invertire l'ordine con quello precedente
                If e.IRig > 0 AndAlso e.ValoreNumeroNuovo >= g_db.pc2_ptz(m_ipr, e.IRig - 1) Then e.ConsentiModifica = False
                ' Il valore della quota non può invertire l'ordine con quello successivo
                If e.IRig < c_cpt.GriNumRig - 1 AndAlso e.ValoreNumeroNuovo <= g_db.pc2_ptz(m_ipr, e.IRig + 1) Then e.ConsentiModifica = False
            ' qc and fs accept zero but refuse negative values.
            Case 1
                ' resistenza minore di 0
                If e.ValoreNumeroNuovo < 0 Then e.ConsentiModifica = False
            Case 2
                ' resistenza laterale minore di 0
                If e.ValoreNumeroNuovo < 0 Then e.ConsentiModifica = False
        End Select

    End Sub
    '
    Private Sub c_cpt_ISGriTextChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_cpt.ISGriTextChanged
        ' Runs only after an accepted edit. It copies the grid's number into the matching g_db
        ' array for the selected test, then refreshes without re-fitting the view.
        If m_DisattivaEvento Then Exit Sub
        '
        Select Case e.ICol
            Case 0
                g_db.pc2_ptz(m_ipr, e.IRig) = c_cpt.GriValoreNumero(e.IRig, e.ICol)
            Case 1
                g_db.pc2_ptqc(m_ipr, e.IRig) = c_cpt.GriValoreNumero(e.IRig, e.ICol)
            Case 2
                g_db.pc2_ptfs(m_ipr, e.IRig) = c_cpt.GriValoreNumero(e.IRig, e.ICol)
        End Select
        '
        m_DisattivaEvento = True        ' disattiva gli eventi
        ' CtrAggiorna rewrites every row from g_db, so the grid shows the stored value. The flag
        ' keeps those writes from re-entering this handler.
        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstcpt.Invalidate()
        m_DisattivaEvento = False       ' riabilita gli eventi
    End Sub
    '
    Private Sub c_cpt_ISGriPaste(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriClipboardEventArgs) Handles c_cpt.ISGriPaste
        If m_DisattivaEvento Then Exit Sub

        '--- acquisizione dati
        Dim nr As Integer = e.NumRig
        Dim nc As Integer = e.NumCol
        ' Only a pasted block with exactly three columns is handled. Any other width, or a
        ' negative row count, leaves the points untouched.
        If nr < 0 Then Exit Sub
        Select Case nc
            Case 3
                ' quote
                ' elimina tutti gli elementi della griglia
                g_db.pc3_svuota_punti(m_ipr)
                ' inserisce i punti della griglia
                nr = Math.Min(nr, 2000)
                ' Pasting replaces every point of the selected test. The points are cleared first,
                ' then one point is added per pasted row, up to 2000 rows, the same limit the add
                ' and insert commands use.
                Dim mat(,) As String = e.Matrice
                For k As Integer = 0 To nr - 1
                    ' Each point is appended before its values are set, so index k refers to the
                    ' point just added.
                    g_db.pc3_aggiungi_punto(m_ipr)
                    ' If any cell in a row fails to parse, all three values of that row are set to
                    ' 0, overwriting any already assigned in that row. The row is still kept.
                    Try
                        g_db.pc2_ptz(m_ipr, k) = Double.Parse(mat(k, 0))
                        g_db.pc2_ptqc(m_ipr, k) = Double.Parse(mat(k, 1))
                        g_db.pc2_ptfs(m_ipr, k) = Double.Parse(mat(k, 2))
                    Catch ex As Exception
                        g_db.pc2_ptz(m_ipr, k) = 0          'metri
                        g_db.pc2_ptqc(m_ipr, k) = 0         'kga
                        g_db.pc2_ptfs(m_ipr, k) = 0         'kga
                    End Try
                Next
                ' aggiorna la maschera
                m_DisattivaEvento = True        ' disattiva gli eventi
                CtrAggiorna()
                CtrDisegnaCad(False)
                c_lstcpt.Invalidate()
                m_DisattivaEvento = False       ' riabilita gli eventi
                '
                m_prc.OFAggiorna(Me)
        End Select
    End Sub

    '===================================================================================================
    '   Coordinate. Comandi
    '===================================================================================================
    Private Sub c_cpt_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cpt_agg.Click
        ' Appends one point to the selected test, up to 2000 points, and then activates the new
        ' last row in the grid.
        If g_db.pc2_ptnro(m_ipr) >= 2000 Then
            MessageBox.Show("Raggiunto il numero massimo di valori.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' parametro ingresso
        Dim ir As Integer = -1
        ' aggiunge il valore
        g_db.pc3_aggiungi_punto(m_ipr)
        ' ir is the index of the appended point; going from 5 to 6 points gives ir = 5.
        ir = g_db.pc2_ptnro(m_ipr) - 1
        ' aggiorna i controlli
        m_DisattivaEvento = True        ' disattiva gli eventi
        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstcpt.Invalidate()
        ' The row is activated only after CtrAggiorna has set the grid's row count, so that index
        ' already exists.
        If ir >= 0 Then c_cpt.GriAttivaRiga(ir)
        m_DisattivaEvento = False       ' riabilita gli eventi
    End Sub

    Private Sub c_cpt_ins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cpt_ins.Click
        ' Inserts at the grid's selected row, so a row must be chosen first. With GriSelRig < 0 an
        ' error is shown and nothing changes.
        If m_ipr < 0 Then Exit Sub
        If g_db.pc2_ptnro(m_ipr) >= 2000 Then
            MessageBox.Show("Raggiunto il numero massimo di valori.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' parametro ingresso
        Dim ir As Integer = c_cpt.GriSelRig
        If ir < 0 Then
            MessageBox.Show("Selezionare un indice di inserimento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' inserisce il valore
        g_db.pc3_inserisci_punto(m_ipr, ir)
        ' aggiorna i controlli
        m_DisattivaEvento = True        ' disattiva gli eventi
        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstcpt.Invalidate()
        '
        If ir >= 0 Then c_cpt.GriAttivaRiga(ir)
        m_DisattivaEvento = False       ' riabilita gli eventi
    End Sub
    '
    Private Sub c_cpt_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cpt_eli.Click
        Dim ir As Integer = c_cpt.GriSelRig                         'numero di coordinata
        ' With no row selected, or an index past the end, the last point is deleted instead. With
        ' no points at all, ir becomes -1 and nothing happens. Example: 4 points and no selection
        ' gives ir = 3.
        If ir < 0 OrElse ir >= g_db.pc2_ptnro(m_ipr) Then ir = g_db.pc2_ptnro(m_ipr) - 1
        If ir >= 0 Then
            ' elimina il valore
            g_db.pc3_elimina_punto(m_ipr, ir)
            ' aggiorna i controlli
            m_DisattivaEvento = True        ' disattiva gli eventi
            CtrAggiorna()
            CtrDisegnaCad(False)
            c_lstcpt.Invalidate()
            m_DisattivaEvento = False       ' riabilita gli eventi
        End If
    End Sub
    '
    Private Sub c_cpt_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cpt_svu.Click
        ' Asks for confirmation, then removes every point of the selected test; the test itself
        ' stays.
        If MessageBox.Show("Eliminare tutti i valori?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        g_db.pc3_svuota_punti(m_ipr)
        ' aggiorna la maschera
        m_DisattivaEvento = True        ' disattiva gli eventi
        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstcpt.Invalidate()
        m_DisattivaEvento = False       ' riabilita gli eventi
    End Sub
#End Region

#Region "Menu"
    '===================================================================================================
    '===================================================================================================
    Private Sub m_stru_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_stru.DropDownOpening
        ' Both cancel items are enabled only while the command queue holds at least one command.
        ' This is checked each time the menu opens.
        If c_cmd_coda.Numero > 0 Then
            m_stru_cmdannult.Enabled = True
            m_stru_cmdanntut.Enabled = True
        Else
            m_stru_cmdannult.Enabled = False
            m_stru_cmdanntut.Enabled = False
        End If
    End Sub
    '
    Private Sub m_stru_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_calcola.Click
        ' The menu item forwards to the toolbar handler, so both run the same code; the same
        ' pattern is used for exit, the bulk deletes, import and export.
        c_tool_calcola_Click(sender, e)
    End Sub
    Private Sub c_tool_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_calcola.Click
        m_prc.ProgEseguiCalcolo(False)
    End Sub
    '
    Private Sub m_stru_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_esci.Click
        c_tool_esci_Click(sender, e)
    End Sub
    Private Sub c_tool_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_esci.Click
        Me.Close()
    End Sub
    '
    Private Sub m_stru_cmdannult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdannult.Click
        ' Both cancel handlers check for a non-empty queue themselves, so they do nothing on an
        ' empty queue even when reached through Escape in the input box.
        If c_cmd_coda.Numero > 0 Then c_cmd_coda.ChiudiOAnnulla(True)
    End Sub
    Private Sub m_stru_cmdanntut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdanntut.Click
        If c_cmd_coda.Numero > 0 Then c_cmd_coda.AnnullaTutto(True)
    End Sub
#End Region

#Region "Prove cpt"
    '===================================================================================================
    '===================================================================================================
    Private Sub m_cpt_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_cpt_elidop.Click
        c_tool_elidop_Click(sender, e)
    End Sub
    Private Sub c_tool_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_elidop.Click
    End Sub
    '
    Private Sub m_cpt_elinut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_cpt_elinut.Click
        c_tool_elinut_Click(sender, e)
    End Sub
    Private Sub c_tool_elinut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_elinut.Click
        ' chiede conferma
        If MessageBox.Show("Eliminare tutte le prove non utilizzate?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        'esegue l'operazione
        g_db.db3_elimina_provecpt_inutilizzate()
        'aggiorna il dato
        If g_db.pc2_nro > 0 Then
            ' Once unused tests are removed, the first remaining test is selected, or none if the
            ' list is now empty. The list is rebuilt, the view re-fitted and the parent refreshed.
            m_ipr = 0
        Else
            m_ipr = -1
        End If
        ' aggiorna la maschera
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstcpt.Invalidate()
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
    End Sub
    '
    Private Sub m_cpt_asstut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_cpt_asstut.Click
        ' Links the selected test to each point that does not already use it and has fewer than
        ' 100 tests, then sorts that point's tests again. Points already at 100 are skipped
        ' without a message.
        If m_ipr < 0 Then Exit Sub
        If MessageBox.Show("Assegnare la prova selezionata a tutti i punti?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' esegue l'operazione sui punti
            For ipm As Integer = 0 To g_db.pm2_nro - 1
                ' aggiunge la provacpt se non è stata già inserita
                If Not g_db.pm3_provacpt_utilizzata_(ipm, m_ipr) AndAlso g_db.pm2_ncpt(ipm) < 100 Then
                    g_db.pm3_aggiungi_cpt(ipm, m_ipr)
                    g_db.pm3_ordina_cpt(ipm)
                End If
            Next
            ' aggiorna la maschera
            m_DisattivaEvento = True        ' disattiva gli eventi
            ' Only the list is repainted; the test data itself has not changed.
            c_lstcpt.Invalidate()
            m_DisattivaEvento = False       ' riabilita gli eventi
            '
            m_prc.OFAggiorna(Me)
        End If
    End Sub
    '
    Private Sub m_cpt_asssel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_cpt_asssel.Click
        ' Performs the same assignment as m_cpt_asstut, limited to the points chosen in
        ' DlgSelezionaPali, which is shown with DlgMostraStrati off. Cancelling the dialog changes
        ' nothing, and the Using block disposes the dialog on every path.
        If m_ipr < 0 Then Exit Sub
        Using dlg As New DlgSelezionaPali
        dlg.DlgMostraStrati = False
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' se i pali sono stati selezionati, aggiunge i cpt
            Dim lst() As Integer = dlg.ListaPuntiMagliaSelezionati()
            ' aggiunge le provecpt se non sono state già inserite
            For k As Integer = 0 To lst.Length - 1
                If Not g_db.pm3_provacpt_utilizzata_(lst(k), m_ipr) AndAlso g_db.pm2_ncpt(lst(k)) < 100 Then
                    g_db.pm3_aggiungi_cpt(lst(k), m_ipr)
                    g_db.pm3_ordina_cpt(lst(k))
                End If
            Next
            ' aggiorna la maschera
            m_DisattivaEvento = True        ' disattiva gli eventi
            c_lstcpt.Invalidate()
            m_DisattivaEvento = False       ' riabilita gli eventi
            '
            m_prc.OFAggiorna(Me)
        End If
        End Using
    End Sub
    '
    Private Sub m_cpt_dbimp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_cpt_dbimp.Click
        c_tool_dbimp_Click(sender, e)
    End Sub
    Private Sub c_tool_dbimp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_dbimp.Click
        ' Import from the local archive is refused once there are 20 tests. The user then picks a
        ' test with CtlProvaCptScegliLocale; an exception there is shown, and a Nothing result
        ' ends the import.
        If g_db.pc2_nro >= 20 Then
            MessageBox.Show("Raggiunto il numero massimo di prove.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim act As CtlProvaCpt = Nothing
        Try : act = g_dp.CtlProvaCptScegliLocale()
        Catch ex As Exception : MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error) : End Try
        If act Is Nothing Then Exit Sub
        ' The chosen test is read into slot pc2_nro, the first index past the current tests. A
        ' return of 1 means too many points, and the count stays unchanged. Only on success does
        ' this form increment pc2_nro, which adds the slot to the list and selects it.
        If g_db.db3_leggi_ctlprovacpt(g_db.pc2_nro, act) = 1 Then
            MessageBox.Show("Raggiunto il numero massimo di punti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
        End If
        g_db.pc2_nro += 1
        m_ipr = g_db.pc2_nro - 1
        '
        m_DisattivaEvento = True        ' disattiva gli eventi
        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstcpt.Invalidate()
        m_DisattivaEvento = False       ' riabilita gli eventi
        '
        m_prc.OFAggiorna(Me)
    End Sub
    '
    Private Sub m_cpt_dbesp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_cpt_dbesp.Click
        c_tool_dbesp_Click(sender, e)
    End Sub
    Private Sub c_tool_dbesp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_dbesp.Click
        ' Exports the selected test by writing it into a new CtlProvaCpt and adding that to the
        ' local archive. An exception from either step is shown, and nothing else changes.
        Try
            Dim act As New CtlProvaCpt
            g_db.db3_scrivi_ctlprovacpt(m_ipr, act)
            g_dp.CtlProvaCptAggiungiLocale(act)
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Comando: Imposta comando da maschera"
    '===================================================================================================
    '   Comando: Imposta comando da maschera
    '===================================================================================================
    Private Sub c_tool_inp_txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_tool_inp_txt.KeyDown
        ' Each key pressed in the input box is passed, with the box's current text, to the command
        ' queue, which decides how to respond.
        If m_DisattivaEvento Then Exit Sub
        c_cmd_coda.DatiKeyDown(sender, e, c_tool_inp_txt.Text)
    End Sub
    Private Sub c_tool_inp_txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles c_tool_inp_txt.KeyPress
        If m_DisattivaEvento Then Exit Sub
        ' KeyPress supplies a character, so Escape is recognised by comparing its code with
        ' Keys.Escape (27 in both). It then cancels through the same path as the menu item.
        If Asc(e.KeyChar) = Keys.Escape Then m_stru_cmdannult_Click(sender, e)
    End Sub
#End Region

#Region "Cad: Gestione dei menu"
    '===================================================================================================
    '   Cad: Gestione dei menu
    '===================================================================================================
    Private Sub c_cmcad_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles c_cmcad.Opening
        ' Refreshes the trap fields just before the menu opens. The flag stops the text and check
        ' assignments in CtrAggiornaMenuCad from firing the handlers below.
        If m_DisattivaEvento Then Exit Sub
        '
        m_DisattivaEvento = True
        CtrAggiornaMenuCad()
        m_DisattivaEvento = False
    End Sub
    '
    Private Sub c_cmcad_ott_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_ott.Click
        If m_DisattivaEvento Then Exit Sub
        ' The command is started through c_cmd_coda, so while it runs the queue count is non-zero
        ' and Escape and the cancel items apply to it.
        c_cmd_coda.Avvia(New AppComandiStandard.CadOttimizza(c_cad))
    End Sub
    '
    Private Sub c_cmcad_rid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_rid.Click
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        ' Rebuilds the drawing from g_db but keeps the current zoom and pan, because ott is False.
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub
    '
    Private Sub c_cmcad_zoomin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_zoomin.Click
        If m_DisattivaEvento Then Exit Sub
        c_cmd_coda.Avvia(New AppComandiStandard.CadZoomIn(c_cad))
    End Sub
    '
    Private Sub c_cmcad_zoomout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_zoomout.Click
        If m_DisattivaEvento Then Exit Sub
        c_cmd_coda.Avvia(New AppComandiStandard.CadZoomOut(c_cad))
    End Sub
    '
    Private Sub c_cmcad_tra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_tra.Click
        If m_DisattivaEvento Then Exit Sub
        c_cmd_coda.Avvia(New AppComandiStandard.CadPan(c_cad))
    End Sub
    '
    Private Sub c_cmcad_gri_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_gri.CheckedChanged
        ' A change to the check, or to any of the four texts, re-reads all five values. Text that
        ' does not parse is ignored until it does.
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        CtrAttivaTrappolaDaMenu()
        m_DisattivaEvento = False
    End Sub
    '
    Private Sub c_cmcad_grix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_grix.TextChanged
        ' The trap is applied on every keystroke. Typing 2 and then 5 sets a step of 2 and then
        ' 25; an intermediate 0 or an empty field is skipped.
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        CtrAttivaTrappolaDaMenu()
        m_DisattivaEvento = False
    End Sub
    '
    Private Sub c_cmcad_griy_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_griy.TextChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        CtrAttivaTrappolaDaMenu()
        m_DisattivaEvento = False
    End Sub
    '
    Private Sub c_cmcad_grix0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_grix0.TextChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        CtrAttivaTrappolaDaMenu()
        m_DisattivaEvento = False
    End Sub
    '
    Private Sub c_cmcad_griy0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_griy0.TextChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        CtrAttivaTrappolaDaMenu()
        m_DisattivaEvento = False
    End Sub
    '
    Private Sub c_cmcad_espjpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_espjpg.Click
        If m_DisattivaEvento Then Exit Sub
        g_dp.ProgSalvaJpg(c_salvafile, c_cad, 1000)
    End Sub
    '
    Private Sub c_cmcad_espdxf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_espdxf.Click
        If m_DisattivaEvento Then Exit Sub
        Dim par As New Cad.OpzEsportaDxf
        par.EsportaRetini = False
        g_dp.ProgSalvaDXF(c_salvafile, c_cad, par)
    End Sub
#End Region

#Region "Comando: Coda"
    '===================================================================================================
    '   Comando: Coda
    '===================================================================================================
    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        ' After a queued command finishes, the grid and drawing are refreshed without re-fitting,
        ' so a zoom or pan just applied is kept. The parent is refreshed as well.
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstcpt.Invalidate()
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
    End Sub
    '
    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        ' The queue reports what input it is waiting for. An empty title and text mean idle, which
        ' resets the input toolbar and status bar to the grey no-command state. Otherwise the
        ' prompt and title are shown with blue and green markers, and the input text is selected
        ' so that typing replaces it.
        If m_DisattivaEvento Then Exit Sub
        '
        m_DisattivaEvento = True

        '--- imposta l'interfaccia utente ---
        ' fase di inattività
        If e.Titolo = String.Empty AndAlso e.Testo = String.Empty Then
            ' barra multifunzione
            c_tool_inp_lab.Text = "Nessun comando attivo."
            c_tool_inp_lab.Image = Nothing
            c_tool_inp_txt.Text = String.Empty
            ' barra di stato
            c_status_cmdtitolo.Text = "Nessun comando attivo."
            c_status_cmdtitolo.Image = RisPallaGrigia()
            c_status_cmdtesto.Text = String.Empty
            c_status_cmdtesto.Image = Nothing
        Else
            ' attende l'input dalla barra multifunzione
            c_tool_inp_lab.Text = e.Testo
            c_tool_inp_lab.Image = RisPallaBlu()
            c_tool_inp_txt.SelectAll()
            ' barra di stato
            c_status_cmdtitolo.Text = e.Titolo
            c_status_cmdtitolo.Image = RisPallaVerde()
            c_status_cmdtesto.Text = e.Testo
            c_status_cmdtesto.Image = RisPallaBlu()
        End If

        '--- visualizza o nasconde la barra multifunzione
        If c_cmd_coda.Numero > 0 Then
            ' The input bar is shown only while commands are queued. Each time, it is placed to
            ' the right of c_tool as in the constructor, and focus moves to its text box so the
            ' user can type at once.
            c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
            c_tool_inp.Visible = True
            c_tool_inp_txt.Focus()
        Else
            c_tool_inp.Visible = False
        End If
        '
        m_DisattivaEvento = False   ' riabilita gli eventi
    End Sub
#End Region

  End Class
