' Provides the editing window for the SPT tests kept in the global g_db: a list of tests, a
' two-column grid of points (z and number of blows) for the selected test, and a CAD view that
' draws it. m_ipr holds the selected test index (-1 for none). Nearly every change follows the
' same order: write to g_db, set m_DisattivaEvento, refresh the list, controls and drawing, clear
' the flag, then call m_prc.OFAggiorna so the main window can react. The flag stops the refresh
' from raising control events that would write back to g_db. CAD commands such as zoom and pan go
' through the c_cmd_coda command queue, and its events drive the prompt bar and status bar.
Imports OmniaIS

Public Class FormProveSpt

    ''' <summary>
    ''' Main window, notified after changes that affect the project. Its OFAggiorna is called
    ''' directly, so it must be assigned through FormPrincipale before any such handler runs.
    ''' </summary>
    Private m_prc As Principale
    ''' <summary>
    ''' Starts True so that events raised while InitializeComponent and CtrImposta build the
    ''' controls are ignored. The constructor clears it at its end. Every handler that refreshes
    ''' controls sets it around the refresh and checks it on entry.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' Field initializers run before the constructor body, so this holds the designer state. If the
    ''' constructor then maximizes the window, OnResize sees a different state and fits the drawing
    ''' to the view.
    ''' </summary>
    Private m_wsold As System.Windows.Forms.FormWindowState = Me.WindowState
    ''' <summary>
    ''' Index into the g_db tests, or -1 when none is selected. Most handlers below read g_db.ps2_*
    ''' at this index.
    ''' </summary>
    Private m_ipr As Integer      'indice prova corrente


#Region "Inizializzazione"

    ''' <summary>
    ''' The flag stays True from its initializer through the whole setup, so controls filled here do
    ''' not fire the handlers below.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        ' Mono's ContextMenuStrip(IContainer) does not join components: joined here, Dispose disposes it.
        components.Add(c_cmcad)

        ' All'avvio impostiamo la finestra  alle massime dimensioni
        If g_dp.ParGlo(0).ParBoolean(3) Then
            ' Done only when a global Boolean parameter is set.
            Me.WindowState = FormWindowState.Maximized
        End If

        ' posizione controlli toolbar
        c_tool.Location = New Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
        ' Places the command input bar to the right of the main toolbar. IsCmdRichiesta repeats
        ' this placement each time the bar is shown.
        c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)

        'inizializza variabili
        m_ipr = -1

        'imposta controlli
        CtrImposta()
        ' From here on, control events are handled normally.
        m_DisattivaEvento = False

        ' Font scaling runs only when another global Boolean parameter is set.
        If g_dp.ParGlo(0).ParBoolean(4) Then
            WGui.ScalaFontDpi(Me, 96)
        End If

    End Sub

    'da usare per aggiornare il contenuto della DockWindow
    Friend Property FormPrincipale() As Principale
        Get
            ' Kept only as a reference. The form neither creates nor disposes it.
            Return m_prc
        End Get
        Set(ByVal value As Principale)
            m_prc = value
        End Set
    End Property

    'Riconfigura la finestra per eventuali modifiche avvenute all'esterno
    Friend Sub OFAggiorna()
        ' azioni di aggiornamento 
        m_DisattivaEvento = True

        ' The flag set above prevents the SelectedIndex assignment in CtrAggiornaLista from
        ' re-entering c_lstspt_SelectedIndexChanged. This method does not call m_prc.OFAggiorna,
        ' so an update that comes from the main window is not sent back to it.
        CtrAggiornaLista()
        CtrAggiorna()
        ' True fits the view to the drawing, because the test data may have changed from outside.
        CtrDisegnaCad(True)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False
    End Sub

    'Imposta i controlli
    Private Sub CtrImposta()

        ' imposta status tool e linea di comando
        c_tool_inp.Visible = False
        ' Starts in the idle state that IsCmdRichiesta restores when the queue reports an empty
        ' title and text.
        c_status_cmdtitolo.Text = "Nessun comando attivo."
        c_status_cmdtitolo.Image = WinCtr.RisPallaGrigia()

        'imposta CAD
        c_cad.CadSospendiDisegno = True
        ' Drawing is suspended while layers are created. The "Disegno" layer shows the test but
        ' cannot be picked or snapped to.
        c_cad.CadLivelli.Crea("Disegno", False)
        c_cad.CadLivelli.StatoIntrappolabile("Disegno") = False
        c_cad.CadLivelli.StatoSelezionabile("Disegno") = False
        c_cad.CadLivelli.StatoLeggibile("Disegno") = True

        ' A second layer created hidden, separate from the test drawing.
        c_cad.CadLivelli.Crea("TemporaneoPunto", False)
        c_cad.CadLivelli.StatoLeggibile("TemporaneoPunto") = False
        c_cad.CadSospendiDisegno = False
        ' Turns on grid and node snapping with a step of 50 in both directions. The 3-argument
        ' overload keeps the CAD's current grid origin.
        CtrAttivaTrappola(True, 50, 50)

        'imposta griglia strati
        c_spt.GriImposta(0, 2, False)

        ' Column 0 holds the z value of each point. It is shown in the length unit chosen in the
        ' global unit settings.
        c_spt.GriTitoloColonne(0).Titolo = "z"
        c_spt.GriTitoloColonne(0).Descrizione = "Quota"
        c_spt.GriTitoloColonne(0).Larghezza = 50
        c_spt.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_spt.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_spt.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_spt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale

        ' Column 1 holds the blow count. It has no unit, and the value is stored as an integer
        ' through ps2_ptn.
        c_spt.GriTitoloColonne(1).Titolo = "N"
        c_spt.GriTitoloColonne(1).Descrizione = "Numero di colpi (N2+N3)"
        c_spt.GriTitoloColonne(1).Larghezza = 80
        c_spt.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_spt.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        c_spt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale

        ' m_ipr is still -1 here, so the grid is left empty and disabled until a test is selected.
        CtrAggiornaLista()
        CtrAggiorna()
    End Sub

    'aggiorna la lista delle prove
    Private Sub CtrAggiornaLista()
        ' Items are rebuilt only when their count differs from g_db.ps2_nro. A rename or a point
        ' edit keeps the count, so callers follow with c_lstspt.Invalidate to repaint the
        ' owner-drawn items.
        c_lstspt.BeginUpdate()

        'aggiunge eventuali nuove prove
        If c_lstspt.Items.Count <> g_db.ps2_nro Then
            c_lstspt.Items.Clear()
            For ic As Integer = 0 To g_db.ps2_nro - 1
                ' Each item is built from g_db and a test index, not a copy of the test's fields.
                c_lstspt.Items.Add(New PrxLstProvaSpt(g_db, ic))
            Next
        End If

        'imposta la prova corrente
        If c_lstspt.SelectedIndex <> m_ipr AndAlso m_ipr >= 0 AndAlso m_ipr < c_lstspt.Items.Count Then
            c_lstspt.SelectedIndex = m_ipr
        End If

        c_lstspt.EndUpdate()
    End Sub

    'aggiorna i controlli all'interno della finestra
    Private Sub CtrAggiorna()
        ' abilitazione  controlli
        c_dessez.Enabled = (m_ipr >= 0)
        ' All per-test controls depend only on whether a test is selected.
        c_spt.Enabled = (m_ipr >= 0)
        c_bt_eli.Enabled = (m_ipr >= 0)
        c_bt_dup.Enabled = (m_ipr >= 0)
        c_bt_svu.Enabled = (m_ipr >= 0)

        m_spt_elidop.Enabled = (g_db.ps2_nro >= 1)
        m_spt_elinut.Enabled = (g_db.ps2_nro >= 0)

        c_tool_elidop.Enabled = (g_db.ps2_nro >= 1)
        c_tool_elinut.Enabled = (g_db.ps2_nro >= 0)

        m_spt_dbesp.Enabled = (m_ipr >= 0)
        c_tool_dbesp.Enabled = (m_ipr >= 0)

        c_cad.Enabled = (m_ipr >= 0)
        c_spt_agg.Enabled = (m_ipr >= 0)
        c_spt_ins.Enabled = (m_ipr >= 0)
        c_spt_eli.Enabled = (m_ipr >= 0)
        c_spt_svu.Enabled = (m_ipr >= 0)

        ' With no test selected, the description is blanked and the grid emptied before any g_db
        ' access, because every ps2_* read below needs a valid m_ipr.
        If m_ipr < 0 Then
            c_dessez.Text = String.Empty
            c_spt.GriNumRig = 0
            Return
        End If

        'descrizione
        c_dessez.Text = g_db.ps2_nome(m_ipr)

        ' numero valori
        c_spt.GriNumRig = g_db.ps2_ptnro(m_ipr)
        For jpt As Integer = 0 To g_db.ps2_ptnro(m_ipr) - 1
            c_spt.GriTitoloRighe(jpt).Titolo = String.Format("{0}", jpt + 1)
            c_spt.GriTitoloRighe(jpt).Descrizione = String.Format("Valore {0}", jpt + 1)
            c_spt.GriValoreNumero(jpt, 0) = g_db.ps2_ptz(m_ipr, jpt)
            c_spt.GriValoreNumero(jpt, 1) = g_db.ps2_ptn(m_ipr, jpt)
        Next

    End Sub

    'aggiorna lo stato delle voci di menu del CAD
    Friend Sub CtrAggiornaMenuCad()
        'menu griglia
        c_cmcad_gri.Checked = c_cad.CadTrappolaAttiva AndAlso c_cad.CadTrappolaTipoAttivo(CadTipoTrappola.Griglia)
        ' Writing these texts raises their TextChanged handlers. The only caller, c_cmcad_Opening,
        ' sets the flag so the trap is not re-applied from rounded values.
        c_cmcad_grix.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaPassoX)
        c_cmcad_griy.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaPassoY)
        c_cmcad_grix0.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaOrigine.x)
        c_cmcad_griy0.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaOrigine.y)
    End Sub

    'Disegna il CAD
    Private Sub CtrDisegnaCad(ByVal ott As Boolean)
        ' ott = True fits the view to the new drawing. Point edits pass False so the user's zoom
        ' and pan survive. Selection and description changes pass True.
        Dim lung_prova As Double
        Dim zmin As Double
        Dim zmax As Double

        c_cad.CadSospendiDisegno = True
        ' Drawing is suspended and all layers and styles are cleared, so the CAD holds only the
        ' current test, or nothing when m_ipr is -1.
        c_cad.CadSvuotaLivelliEStili()

        If m_ipr >= 0 Then
            c_cad.CadLivelli.Attiva("Disegno")
            g_db.ps3_estremi_z(m_ipr, zmax, zmin)
            ' The drawn length is the test's z span scaled by a global parameter, e.g. zmax 0 and
            ' zmin -12 with a factor of 0.5 give 6.
            lung_prova = g_dp.ParGlo(0).ParDouble(15) * (zmax - zmin)
            ' Draws at the origin with scale 1 on the active "Disegno" layer.
            dis_prop_provaspt(g_db, m_ipr, c_cad, lung_prova, True, True, G2dVettore.Zero, 1)
            If ott Then c_cad.CadVistaOttimizza()
        End If

        c_cad.CadSospendiDisegno = False
    End Sub

    ''' <summary>
    ''' No callers in this form.
    ''' </summary>
    Private Sub CtrDisegnaCadAggiungiEvidenziaPunto(ByVal sd As Boolean)

    End Sub

#End Region 'Inizializzazione

#Region "Trappole"
    'attiva o disattiva la trappola griglia in base allo stato delle voci del menu
    Private Sub CtrAttivaTrappolaDaMenu()
        ' Reads the grid state and parameters from the CAD context menu items, which
        ' CtrAggiornaMenuCad fills.
        Dim grigl As Boolean
        Dim grigliapx, grigliapy, griglior, grigliory As Double

        'recupera dati
        Try
            grigl = c_cmcad_gri.Checked
            ' Parsing uses the current culture, which matches the "N2" format written by
            ' CtrAggiornaMenuCad.
            grigliapx = Double.Parse(c_cmcad_grix.Text)
            grigliapy = Double.Parse(c_cmcad_griy.Text)
            griglior = Double.Parse(c_cmcad_grix0.Text)
            grigliory = Double.Parse(c_cmcad_griy0.Text)
        Catch ex As Exception
            ' If any of the four texts is not a number, e.g. while a field is being cleared, the
            ' trap is left unchanged.
            Return
        End Try

        'attiva trappola
        CtrAttivaTrappola(grigl, grigliapx, grigliapy, griglior, grigliory)
    End Sub

    'attiva o disattiva la trappola griglia, con lo stesso passo e origine correnti
    Private Sub CtrAttivaTrappola(ByVal att As Boolean, _
                                  ByVal px As Double, _
                                  ByVal py As Double)

        ' Keeps the current origin and changes only the step and the on/off state.
        CtrAttivaTrappola(att, px, py, _
                          c_cad.CadTrappolaGrigliaOrigine.x, _
                          c_cad.CadTrappolaGrigliaOrigine.y)

    End Sub

    'attiva o disattiva la trappola griglia,
    Private Sub CtrAttivaTrappola(ByVal att As Boolean, _
                                  ByVal px As Double, ByVal py As Double, _
                                  ByVal ox As Double, ByVal oy As Double)

        'verifica validita dati
        If px <= 0 Then Return
        ' A step of zero or less rejects the whole call, including the on/off change. For example,
        ' typing 0 into the X step leaves snapping exactly as it was.
        If py <= 0 Then Return

        c_cad.CadTrappolaGrigliaPassoX = px
        c_cad.CadTrappolaGrigliaPassoY = py
        c_cad.CadTrappolaGrigliaOrigine = New G2dPunto(ox, oy)

        If att Then
            ' All snap types are cleared first, so only grid and node snapping are active
            ' afterwards, whatever was enabled before.
            c_cad.CadTrappolaAttivaTutti(False)
            c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Griglia, True)
            c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Nodo, True)
            c_cad.CadTrappolaAttiva = True
            c_cad.CadNodiAttivaTutti()
        Else
            ' Turning snapping off also deactivates all nodes. Step and origin stay stored for the
            ' next activation.
            c_cad.CadTrappolaAttiva = False
            c_cad.CadNodiAttivaNessuno()
        End If
    End Sub

#End Region 'Trappole

#Region "Coda comandi"

#Region "Eventi"
    ''' <summary>
    ''' Runs after a queued CAD command completes. The form refreshes without fitting the view, so
    ''' the result of a zoom or pan is kept, and then notifies the main window.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True

        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False

        'risponde all'evento con il programma principale
        m_prc.OFAggiorna(Me)
    End Sub


    ''' <summary>
    ''' Keeps the input bar and status bar in step with the queue's current prompt. An empty title
    ''' and an empty text together mean no command is active.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True

        If e.Titolo = String.Empty AndAlso e.Testo = String.Empty Then
            c_tool_inp_lab.Text = "Nessun comando attivo."
            c_tool_inp_lab.Image = Nothing
            c_tool_inp_txt.Text = String.Empty

            c_status_cmdtitolo.Text = "Nessun comando attivo."
            c_status_cmdtitolo.Image = WinCtr.RisPallaGrigia()
            c_status_cmdtesto.Text = String.Empty
            c_status_cmdtesto.Image = Nothing
        Else
            c_tool_inp_lab.Text = e.Testo
            c_tool_inp_lab.Image = WinCtr.RisPallaBlu()
            ' Selects the previous input so the user's next typing replaces it.
            c_tool_inp_txt.SelectAll()

            c_status_cmdtitolo.Text = e.Titolo
            c_status_cmdtitolo.Image = WinCtr.RisPallaVerde()
            c_status_cmdtesto.Text = e.Testo
            c_status_cmdtesto.Image = WinCtr.RisPallaBlu()
        End If

        'posizionae visibilita della barra degli strumenti
        If c_cmd_coda.Numero > 0 Then
            ' The input bar is repositioned each time it is shown, because the main toolbar may
            ' have moved or resized.
            c_tool_inp.Location = New System.Drawing.Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
            c_tool_inp.Visible = True
            ' Focus goes to the input box so typed values reach c_cmd_coda through
            ' c_tool_inp_txt_KeyDown.
            c_tool_inp_txt.Focus()
        Else
            c_tool_inp.Visible = False
        End If

        m_DisattivaEvento = False
    End Sub

#End Region 'Eventi

#End Region 'Coda comandi

#Region "Routines di gestione eventi standard"

#Region "Form"

    ''' <summary>
    ''' Only window state changes, such as maximize and restore, are handled here. They do not raise
    ''' ResizeEnd, while drag resizing does and is handled in OnResizeEnd.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        'rende visibile il disegno per la nuova dimensione della cad
        If Me.WindowState <> m_wsold Then
            c_cad.CadVistaOttimizza()
            m_wsold = Me.WindowState
        End If
    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)
        MyBase.OnResizeEnd(e)
        'rende visibile il disegno per la nuova dimensione della cad      
        c_cad.CadVistaOttimizza()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Escape closes or cancels the active command only when the queue is not empty.
        If Me.m_DisattivaEvento Then Return

        If e.KeyCode = Keys.Escape AndAlso c_cmd_coda.Numero > 0 Then
            Me.c_cmd_coda.ChiudiOAnnulla(True)
        End If

    End Sub


    ''' <summary>
    ''' Moving focus to the CAD raises Leave on a control that has focus, such as c_dessez, so a
    ''' description still being edited is written to g_db before the form closes.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        c_cad.Focus()

    End Sub

#End Region 'Form

#Region "Descrizione prova SPT"
    ''' <summary>
    ''' Enter commits the description to the selected test. The drawing is rebuilt with a fitted
    ''' view and the list is repainted to show the new name.
    ''' </summary>
    Private Sub c_dessez_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_dessez.KeyDown
        If m_DisattivaEvento Then Return
        If e.KeyCode <> Keys.Enter Then Return

        ' azzera stato tool
        g_db.ps2_nome(m_ipr) = c_dessez.Text
        m_DisattivaEvento = True

        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Leaving the box commits the description the same way as Enter, so the name is saved without
    ''' pressing Enter.
    ''' </summary>
    Private Sub c_dessez_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_dessez.Leave
        If m_DisattivaEvento Then Return

        ' azzera stato tool
        g_db.ps2_nome(m_ipr) = c_dessez.Text
        m_DisattivaEvento = True

        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False
    End Sub
#End Region

#Region "Lista prove SPT"
    ''' <summary>
    ''' This is the only place where the user's list selection becomes m_ipr. The same refresh that
    ''' other handlers run then shows the chosen test with a fitted view.
    ''' </summary>
    Private Sub c_lstspt_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstspt.SelectedIndexChanged
        If m_DisattivaEvento Then Return

        ' cambia la prova selezionata
        m_ipr = c_lstspt.SelectedIndex
        m_DisattivaEvento = True

        CtrAggiorna()
        CtrDisegnaCad(True)

        m_DisattivaEvento = False
    End Sub

    Private Sub c_lstspt_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_lstspt.DrawItem
        ' The list is owner-drawn, and each item's text and look come from g_db through the shared
        ' drawing routine.
        WinCtr.pse_drawitem(g_db, sender, e)
    End Sub

    Private Sub c_lstspt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstspt.Resize
        ' Repaints all items because the drawn item width depends on the list width.
        c_lstspt.Invalidate()
    End Sub
   
    ''' <summary>
    ''' A drag starts only when the left button is held, a test is selected, and the pointer has
    ''' moved outside the list's client area. Moving inside the list therefore never starts a drag.
    ''' </summary>
    Private Sub c_lstspt_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_lstspt.MouseMove

        'solo se il tasto sx è premuto
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then Return

        ' ok la prova deve essere selezionata  - usa indice corrente e non c_lstspt
        If c_lstspt.SelectedIndex < 0 Then Return

        'se il mouse è ancora nel controllo esce 
        If c_lstspt.ClientRectangle.Contains(e.X, e.Y) Then Return

        'lancia il DoDragDrop con DataObject che incapsula una prova
        Dim dataObj As New DataObject
        ' The payload is the selected list item itself, keyed by its type, so a drop target must
        ' ask for PrxLstProvaSpt.
        dataObj.SetData(GetType(PrxLstProvaSpt), c_lstspt.SelectedItem)

        'ora bisogna indicare quali modalità sono supportate (DragDropEffects.XXXX)
        Dim dragDropEfects As DragDropEffects = DragDropEffects.Copy   'in questo modo il comando torna una copia
        dragDropEfects = c_lstspt.DoDragDrop(dataObj, dragDropEfects)

    End Sub
#End Region

#Region "Elenco prove SPT"
    ''' <summary>
    ''' A nonzero return from db3_aggiungi_provaspt is treated as the test limit being reached. On
    ''' success the new test is last and becomes the selection.
    ''' </summary>
    Private Sub c_bt_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_agg.Click
        ' azzera stato tool

        If g_db.db3_aggiungi_provaspt() <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di prove.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        m_ipr = g_db.ps2_nro - 1
        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The duplicate is appended at the end and becomes the selected test. A nonzero return is
    ''' treated as the test limit being reached.
    ''' </summary>
    Private Sub c_bt_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_dup.Click
        ' azzera stato tool

        If g_db.db3_duplica_provaspt(m_ipr) <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di prove.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        m_ipr = g_db.ps2_nro - 1
        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the test is used by the project. Otherwise it deletes
    ''' without asking.
    ''' </summary>
    Private Sub c_bt_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_eli.Click
        ' azzera stato tool

        If g_db.pm3_provaspt_utilizzata_(m_ipr) Then
            If MessageBox.Show("Attenzione: la prova è utilizzata dal progetto. Eliminarla comunque?", _
                               g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Return
        End If

        g_db.db3_elimina_provaspt(m_ipr)

        ' After deletion the last test is selected. For example, deleting the only test gives
        ' ps2_nro 0 and m_ipr -1, which disables all per-test controls.
        m_ipr = g_db.ps2_nro - 1
        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False

        'propaga cambiamento
        Me.m_prc.OFAggiorna(Me)

    End Sub

    ''' <summary>
    ''' Empties all tests and clears the selection, then notifies the main window because project
    ''' points may refer to them.
    ''' </summary>
    Private Sub c_bt_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_svu.Click
        If MessageBox.Show("Eliminare tutte le prove?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Return

        ' azzera stato tool
        g_db.db3_svuota_provespt()

        m_ipr = -1
        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False

        'propaga cambiamento
        Me.m_prc.OFAggiorna(Me)

    End Sub


#End Region

#Region "Tabella punti della prova SPT"
    ''' <summary>
    ''' Validates a cell edit before the grid accepts it. Setting ConsentiModifica to False rejects
    ''' the new value.
    ''' </summary>
    Private Sub c_spt_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_spt.ISGriTextChanging
        If m_DisattivaEvento Then Return

        Select Case e.ICol
            Case 0 ' valore
                ' z must strictly decrease down the rows. For example, with z = 0, -1.5 and -3,
                ' row 1 accepts -0.5 but rejects 0 (not below the row above) and -3 (not above the
                ' row below). The first and last rows are checked against one neighbour only.
                If e.IRig > 0 Then
                    If e.ValoreNumeroNuovo >= g_db.ps2_ptz(m_ipr, e.IRig - 1) Then
                        e.ConsentiModifica = False
                    End If
                End If
                If e.IRig < c_spt.GriNumRig - 1 Then
                    If e.ValoreNumeroNuovo <= g_db.ps2_ptz(m_ipr, e.IRig + 1) Then
                        e.ConsentiModifica = False
                    End If
                End If

            Case 1 ' numero colpi
                ' The blow count must lie between 0 and 100 inclusive.
                If e.ValoreNumeroNuovo < 0 OrElse e.ValoreNumeroNuovo > 100 Then
                    e.ConsentiModifica = False
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Stores an accepted edit in g_db, then refreshes without fitting the view.
    ''' </summary>
    Private Sub c_spt_ISGriTextChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_spt.ISGriTextChanged
        If m_DisattivaEvento Then Return

        Select Case e.ICol
            Case 0 ' valore
                g_db.ps2_ptz(m_ipr, e.IRig) = c_spt.GriValoreNumero(e.IRig, e.ICol)
            Case 1 ' numero colpi
                ' Convert.ToInt32 rounds half to even, so a typed 2.5 is stored as 2 and 3.5 as 4.
                g_db.ps2_ptn(m_ipr, e.IRig) = Convert.ToInt32(c_spt.GriValoreNumero(e.IRig, e.ICol))
        End Select

        m_DisattivaEvento = True

        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Pasting replaces every point of the selected test. It requires exactly two columns, z then
    ''' blows, and ignores any other shape.
    ''' </summary>
    Private Sub c_spt_ISGriPaste(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriClipboardEventArgs) Handles c_spt.ISGriPaste
        Dim nrig, ncol As Integer

        If m_DisattivaEvento Then Return

        nrig = e.NumRig
        ncol = e.NumCol
        If nrig < 0 Then Return
        If ncol <> 2 Then Return

        'svuota la prova
        g_db.ps3_svuota_punti(m_ipr)

        ' At most 2000 rows are taken, the same limit that the add and insert buttons apply.
        nrig = Math.Min(nrig, 2000)
        Dim mat(,) As String = e.Matrice
        For ir As Integer = 0 To nrig - 1
            ' Each point is appended before its values are set, so row ir always exists when it is
            ' written.
            g_db.ps3_aggiungi_punto(m_ipr)
            Try
                g_db.ps2_ptz(m_ipr, ir) = Double.Parse(mat(ir, 0))
                g_db.ps2_ptn(m_ipr, ir) = Convert.ToInt32(Double.Parse(mat(ir, 1)))
            Catch ex As Exception
                ' A row whose z or blow text fails to parse is stored with both values set to 0.
                g_db.ps2_ptz(m_ipr, ir) = 0
                g_db.ps2_ptn(m_ipr, ir) = 0
            End Try
        Next

        m_DisattivaEvento = True

        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False

        'propaga cambiamento
        Me.m_prc.OFAggiorna(Me)

    End Sub

    ''' <summary>
    ''' Appends an empty point at the end of the selected test and selects its grid row. The guard
    ''' is still set while the row is selected.
    ''' </summary>
    Private Sub c_spt_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_spt_agg.Click
        Dim ipt As Integer = -1

        ' A test holds at most 2000 points.
        If g_db.ps2_ptnro(m_ipr) >= 2000 Then
            MessageBox.Show("Raggiunto il numero massimo di valori.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        g_db.ps3_aggiungi_punto(m_ipr)
        ipt = g_db.ps2_ptnro(m_ipr) - 1

        m_DisattivaEvento = True

        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstspt.Invalidate()

        'seleziona la riga inserita
        If ipt >= 0 Then
            c_spt.GriAttivaRiga(ipt)
        End If

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Inserts a new point at the selected grid row, so the point previously at that index moves
    ''' down one row. A grid selection is required.
    ''' </summary>
    Private Sub c_spt_ins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_spt_ins.Click
        Dim ipt As Integer

        If m_ipr < 0 Then Return
        If g_db.ps2_ptnro(m_ipr) >= 2000 Then
            MessageBox.Show("Raggiunto il numero massimo di valori.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ipt = c_spt.GriSelRig
        If ipt < 0 Then
            MessageBox.Show("Selezionare un indice di inserimento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        g_db.ps3_inserisci_punto(m_ipr, ipt)

        m_DisattivaEvento = True

        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstspt.Invalidate()

        'seleziona la riga inserita
        If ipt >= 0 Then
            ' After the refresh, row ipt holds the inserted point.
            c_spt.GriAttivaRiga(ipt)
        End If

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Deletes the selected row. If no row is selected, or the selection is out of range, it
    ''' deletes the last point. For example, with 4 points and no selection, row 3 is removed.
    ''' </summary>
    Private Sub c_spt_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_spt_eli.Click
        Dim ipt As Integer

        ipt = c_spt.GriSelRig
        If ipt < 0 OrElse ipt >= g_db.ps2_ptnro(m_ipr) Then
            ipt = g_db.ps2_ptnro(m_ipr) - 1
        End If
        ' A test with no points gives ipt -1, and nothing is deleted.
        If ipt < 0 Then Return

        g_db.ps3_elimina_punto(m_ipr, ipt)

        m_DisattivaEvento = True

        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' After confirmation, removes every point of the selected test but keeps the test itself.
    ''' </summary>
    Private Sub c_spt_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_spt_svu.Click
        If MessageBox.Show("Eliminare tutti i valori?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Return
        g_db.ps3_svuota_punti(m_ipr)

        m_DisattivaEvento = True

        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False

    End Sub

#End Region

#Region "Menu e barra strumenti"

    ''' <summary>
    ''' The two cancel items are enabled only while the command queue holds a command.
    ''' </summary>
    Private Sub m_stru_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_stru.DropDownOpening
        If c_cmd_coda.Numero > 0 Then
            m_stru_cmdannult.Enabled = True
            m_stru_cmdanntut.Enabled = True
        Else
            m_stru_cmdannult.Enabled = False
            m_stru_cmdanntut.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Menu items forward to the matching toolbar handlers so that both run the same code.
    ''' </summary>
    Private Sub m_stru_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_calcola.Click
        c_tool_calcola_Click(sender, e)
    End Sub
    Private Sub c_tool_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_calcola.Click
        ' The calculation belongs to the main window. This form only asks it to run.
        m_prc.ProgEseguiCalcolo(False)
    End Sub

    Private Sub m_stru_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_esci.Click
        c_tool_esci_Click(sender, e)
    End Sub

    Private Sub c_tool_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_esci.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes or cancels only the most recent queued command.
    ''' </summary>
    Private Sub m_stru_cmdannult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdannult.Click
        If c_cmd_coda.Numero > 0 Then
            c_cmd_coda.ChiudiOAnnulla(True)
        End If
    End Sub

    ''' <summary>
    ''' Cancels every queued command.
    ''' </summary>
    Private Sub m_stru_cmdanntut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdanntut.Click
        If c_cmd_coda.Numero > 0 Then
            c_cmd_coda.AnnullaTutto(True)
        End If
    End Sub

    Private Sub m_spt_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_spt_elidop.Click
        c_tool_elidop_Click(sender, e)
    End Sub

    Private Sub c_tool_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_elidop.Click
    End Sub

    Private Sub m_spt_elinut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_spt_elinut.Click
        c_tool_elinut_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Removes the tests that no point uses, then selects the first remaining test, or none if the
    ''' list is empty.
    ''' </summary>
    Private Sub c_tool_elinut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_elinut.Click
        If MessageBox.Show("Eliminare tutte le prove non utilizzate?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Return

        g_db.db3_elimina_provespt_inutilizzate()
        If g_db.ps2_nro > 0 Then
            m_ipr = 0
        Else
            m_ipr = -1
        End If

        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False

        'propaga cambiamento
        Me.m_prc.OFAggiorna(Me)
    End Sub

    Private Sub m_spt_asstut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_spt_asstut.Click
        If m_ipr < 0 Then Return
        ' Continues only on an explicit Yes.
        If MessageBox.Show("Assegnare la prova selezionata a tutti i punti?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Return

        'assegna la prova selezionata ai punti che non la posseggono
        For ip As Integer = 0 To g_db.pm2_nro - 1
            ' A point receives the selected test only if it does not already have it and has fewer
            ' than 100 tests assigned. Each point's test list is then sorted after the addition.
            If Not g_db.pm3_provaspt_utilizzata_(ip, m_ipr) AndAlso g_db.pm2_nspt(ip) < 100 Then
                g_db.pm3_aggiungi_spt(ip, m_ipr)
                g_db.pm3_ordina_spt(ip)
            End If
        Next

        ' Only the list is repainted, because this form's test data did not change. The main
        ' window is then notified because the points did.
        m_DisattivaEvento = True
        
        c_lstspt.Invalidate()

        m_DisattivaEvento = False

        'propaga cambiamento
        Me.m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Same assignment rule as m_spt_asstut_Click, but only for the points chosen in the dialog.
    ''' Nothing changes if the dialog is cancelled.
    ''' </summary>
    Private Sub m_spt_asssel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_spt_asssel.Click
        Dim dlg As DlgSelezionaPali
        Dim maglia() As Integer

        If m_ipr < 0 Then Return

        dlg = New DlgSelezionaPali()
        ' The dialog is disposed when the Using block ends, on every path.
        Using dlg
        dlg.DlgMostraStrati = False     'non mostra strati ma solo punti di calcolo

        'risponde a dialogo
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            maglia = dlg.ListaPuntiMagliaSelezionati()

            'assegna la prova selezionata ai punti selezionati
            For ir As Integer = 0 To maglia.Length - 1
                ' maglia holds the indices of the selected points in g_db.
                If Not g_db.pm3_provaspt_utilizzata_(maglia(ir), m_ipr) AndAlso g_db.pm2_nspt(maglia(ir)) < 100 Then
                    g_db.pm3_aggiungi_spt(maglia(ir), m_ipr)
                    g_db.pm3_ordina_spt(maglia(ir))
                End If
            Next

            m_DisattivaEvento = True
            
            c_lstspt.Invalidate()

            m_DisattivaEvento = False

            'propaga cambiamento
            Me.m_prc.OFAggiorna(Me)
        End If
        End Using
    End Sub

    Private Sub m_spt_dbimp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_spt_dbimp.Click
        c_tool_dbimp_Click(sender, e)
    End Sub

    Private Sub c_tool_dbimp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_dbimp.Click
        Dim ctl As CtlProvaSpt = Nothing

        ' Import is refused once 20 tests exist.
        If g_db.ps2_nro >= 20 Then
            MessageBox.Show("Raggiunto il numero massimo di prove.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Try
            ' An error from the archive lookup is reported. ctl then stays Nothing and the method
            ' returns.
            ctl = g_dp.CtlProvaSptScegliLocale()
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        If ctl Is Nothing Then Return

        'legge i dati del controllo
        If g_db.db3_leggi_ctlprovaspt(g_db.ps2_nro, ctl) = 1 Then
            MessageBox.Show("Raggiunto il numero massimo di punti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' The imported test becomes the last one and the selection.
        g_db.ps2_nro += 1

        'aggiorna dati
        m_ipr = g_db.ps2_nro - 1
        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstspt.Invalidate()

        m_DisattivaEvento = False

        'propaga cambiamento
        Me.m_prc.OFAggiorna(Me)
    End Sub

    Private Sub m_spt_dbesp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_spt_dbesp.Click
        c_tool_dbesp_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Copies the selected test into a new CtlProvaSpt and adds it to the local archive. Any error
    ''' is shown to the user and changes nothing in the form.
    ''' </summary>
    Private Sub c_tool_dbesp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_dbesp.Click
        Dim ctl As CtlProvaSpt
        Try
            ctl = New CtlProvaSpt()

            'legge i dati del controllo
            g_db.db3_scrivi_ctlprovaspt(m_ipr, ctl)
            g_dp.CtlProvaSptAggiungiLocale(ctl)
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region 'Menu e barra strumenti

#Region "Finestra input e status bar"

    Private Sub c_tool_inp_txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_tool_inp_txt.KeyDown
        If m_DisattivaEvento Then Return
        ' Passes each key and the current input text to the command queue, which decides when the
        ' input is complete.
        Me.c_cmd_coda.DatiKeyDown(sender, e, c_tool_inp_txt.Text)
    End Sub

    Private Sub c_tool_inp_txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles c_tool_inp_txt.KeyPress
        If m_DisattivaEvento Then Return
        ' Character 27 is Escape. It cancels the most recent command, like the menu item.
        If Asc(e.KeyChar) = 27 Then
            m_stru_cmdannult_Click(sender, e)
        End If
    End Sub

#End Region 'Finestra input e status bar

#Region "CAD"

    ''' <summary>
    ''' Refreshes the grid items before the context menu is shown. The flag keeps their TextChanged
    ''' handlers from re-applying the trap with values rounded to two decimals.
    ''' </summary>
    Private Sub c_cmcad_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles c_cmcad.Opening
        If m_DisattivaEvento Then Return

        'aggiorna gli stati delle voce di menu
        m_DisattivaEvento = True
        CtrAggiornaMenuCad()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_cmcad_ott_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_ott.Click
        If m_DisattivaEvento Then Return

        ' The command runs through the queue. When it finishes, c_cmd_coda_IsCmdEseguito refreshes
        ' the form.
        c_cmd_coda.Avvia(New AppComandiStandard.CadOttimizza(c_cad))
        Return
    End Sub

    ''' <summary>
    ''' Redraws the test without changing the current zoom or pan.
    ''' </summary>
    Private Sub c_cmcad_rid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_rid.Click
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True

        CtrDisegnaCad(False)

        m_DisattivaEvento = False
    End Sub
    Private Sub c_cmcad_zoomin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_zoomin.Click
        If m_DisattivaEvento Then Return
        c_cmd_coda.Avvia(New AppComandiStandard.CadZoomIn(c_cad))
        Return
    End Sub

    Private Sub c_cmcad_zoomout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_zoomout.Click
        If m_DisattivaEvento Then Return
        c_cmd_coda.Avvia(New AppComandiStandard.CadZoomOut(c_cad))
        Return
    End Sub

    Private Sub c_cmcad_tra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_tra.Click
        If m_DisattivaEvento Then Return
        c_cmd_coda.Avvia(New AppComandiStandard.CadPan(c_cad))
        Return
    End Sub

    ''' <summary>
    ''' Turning grid snapping on or off in the menu re-reads all grid fields and applies them.
    ''' </summary>
    Private Sub c_cmcad_gri_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmcad_gri.CheckedChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True

        CtrAttivaTrappolaDaMenu()

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Any edit to a grid field re-applies the trap. Incomplete or non-numeric text, or a step of
    ''' zero or less, leaves it unchanged.
    ''' </summary>
    Private Sub c_cmcad_grix_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmcad_grix.TextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True

        CtrAttivaTrappolaDaMenu()

        m_DisattivaEvento = False
    End Sub

    Private Sub c_cmcad_griy_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmcad_griy.TextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True

        CtrAttivaTrappolaDaMenu()

        m_DisattivaEvento = False
    End Sub

    Private Sub c_cmcad_grix0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmcad_grix0.TextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True

        CtrAttivaTrappolaDaMenu()

        m_DisattivaEvento = False
    End Sub

    Private Sub c_cmcad_griy0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmcad_griy0.TextChanged
        If m_DisattivaEvento Then Return
        m_DisattivaEvento = True

        CtrAttivaTrappolaDaMenu()

        m_DisattivaEvento = False
    End Sub

    Private Sub c_cmcad_espjpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_espjpg.Click
        If m_DisattivaEvento Then Return

        ' Saves the current CAD view as a JPEG through the save dialog c_salvafile.
        g_dp.ProgSalvaJpg(c_salvafile, c_cad, 1000)
    End Sub

    Private Sub c_cmcad_espdxf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cmcad_espdxf.Click
        If m_DisattivaEvento Then Return
        Dim opz As New Cad.OpzEsportaDxf

        ' The DXF is exported with EsportaRetini turned off.
        opz.EsportaRetini = False
        g_dp.ProgSalvaDXF(c_salvafile, c_cad, opz)
    End Sub

#End Region

#End Region 'Routines di gestione eventi standard 


End Class
