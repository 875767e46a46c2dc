Imports OmniaIS
Imports OmniaIS.AppComandiStandard

''' <summary>
''' The section editor's start and its links: construction and set-up, the main window link, and
''' the handlers of the menus, the tool bars, the CAD context menu and the command queue, which
''' start the section and bar commands of CmdCalcoli.
''' </summary>
Partial Public Class FormSezioni

    ''' <summary>
    ''' The constructor raises m_DisattivaEvento at the start and lowers it only after CtrImposta.
    ''' Every handler below that checks the flag therefore ignores events raised while the controls
    ''' are built and filled. The optional DPI font scaling runs after the flag is lowered.
    ''' </summary>
    Public Sub New()
        ' chiama le inizializzazioni necessarie per il Designer.
        InitializeComponent()
        ' Mono's ContextMenuStrip(IContainer) does not join components: joined here, Dispose disposes it.
        components.Add(c_cmcad)
        m_DisattivaEvento = True
        ' The window state is kept before the optional switch to maximized below.
        m_wsold = Me.WindowState
        ' Se richiesto lo mette Full Screen
        If g_dp.ParGlo(0).ParBoolean(3) Then
            Me.WindowState = FormWindowState.Maximized
        End If
        ' mette i tool sotto il menu
        c_tool.Location = New Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
        ' The input bar goes on the same row as c_tool, just past its right edge.
        ' c_cmd_coda_IsCmdRichiesta uses the same formula each time it shows the bar again.
        c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)
        ' m_psez must be in range before CtrImposta, because its final refresh fills and draws the
        ' section at this index.
        m_psez = 0
        CtrImposta()
        m_DisattivaEvento = False
        If g_dp.ParGlo(0).ParBoolean(4) Then
            WGui.ScalaFontDpi(Me, 96)
        End If
    End Sub

    ''' <summary>
    ''' m_prc is called by the calculation, by section removal, by DXF import and after each
    ''' finished command. It must be set before any of these runs.
    ''' </summary>
    Friend Property FormPrincipale() As Principale
        Get
            Return m_prc
        End Get
        Set(ByVal Value As Principale)
            m_prc = Value
        End Set
    End Property

    ''' <summary>
    ''' Refreshes everything after the data changed elsewhere (main window).
    ''' </summary>
    Friend Sub OFAggiorna()
        ' The flag is raised for the whole refresh, so control events fired by the refills are
        ' ignored. Unlike CtrAggiornaDopoModifica, this does not call back m_prc.
        m_DisattivaEvento = True
        ' This clamps the index to 0..se2_nro-1. With 3 sections left and m_psez 4, the first test
        ' gives 2. With no sections, it gives -1 and the next line lifts that to 0.
        If m_psez >= g_db.se2_nro Then m_psez = g_db.se2_nro - 1
        If m_psez < 0 Then m_psez = 0
        CtrAggiornaLista()
        CtrSelezionaTipo()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' One-time set-up: status bar, drawing layers and snap grid, the shape combo, the columns of
    ''' the vertex and bar grids, then the first fill and drawing.
    ''' </summary>
    Private Sub CtrImposta()
        ' The input bar stays hidden until c_cmd_coda_IsCmdRichiesta finds a queued command.
        c_tool_inp.Visible = False
        c_status_cmdtitolo.Text = "Nessun comando attivo."
        c_status_cmdtitolo.Image = WinCtr.RisPallaGrigia()
        '
        c_cad.CadSospendiDisegno = True
        c_cad.CadLivelli.Crea("Disegno", False)
        c_cad.CadLivelli.StatoIntrappolabile("Disegno") = True
        c_cad.CadLivelli.StatoSelezionabile("Disegno") = True
        c_cad.CadLivelli.StatoLeggibile("Disegno") = True
        c_cad.CadLivelli.Crea("TemporaneoIndVertici", False)
        c_cad.CadLivelli.StatoLeggibile("TemporaneoIndVertici") = False
        c_cad.CadLivelli.Crea("TemporaneoConVer", False)
        c_cad.CadLivelli.StatoLeggibile("TemporaneoConVer") = False
        c_cad.CadSospendiDisegno = False
        ' This starts with a fixed snap grid. Later changes come from the CAD menu through
        ' CtrAttivaTrappolaDaMenu.
        CtrAttivaTrappola(True, 5, 5)
        '
        ' Same order as CtrSelezionaTipo and CtrTipoSelezionato.
        c_cb_tipo.BeginUpdate()
        ' The list is cleared first, so refilling it never duplicates entries. The item positions
        ' are the indexes the type selection code relies on, e.g. 4 is "Poligonale".
        c_cb_tipo.Items.Clear()
        c_cb_tipo.Items.Add("Circolare")
        c_cb_tipo.Items.Add("Rettangolare")
        c_cb_tipo.Items.Add("T simmetrica")
        c_cb_tipo.Items.Add("I simmetrica")
        c_cb_tipo.Items.Add("Poligonale")
        c_cb_tipo.EndUpdate()
        '
        c_poli_ver.GriImposta(0, 2, False)
        CtrImpostaColonna(c_poli_ver, 0, "z", "Coordinata z del vertice")
        CtrImpostaColonna(c_poli_ver, 1, "y", "Coordinata y del vertice")
        c_fer.GriImposta(0, 3, False)
        CtrImpostaColonna(c_fer, 0, "Z", "Coordinata Z del ferro")
        CtrImpostaColonna(c_fer, 1, "Y", "Coordinata Y del ferro")
        CtrImpostaColonna(c_fer, 2, "D", "Diametro del ferro")
        '
        CtrAggiornaLista()
        CtrSelezionaTipo()
        CtrAggiorna()
        CtrDisegnaCad(True)
    End Sub

    ''' <summary>
    ''' Every column gets width 60, numeric data and the Passante rounding. Only the title and
    ''' description differ from column to column.
    ''' </summary>
    Private Sub CtrImpostaColonna(ByVal g As CtrGriStringhe, ByVal i As Integer, ByVal tit As String, ByVal des As String)
        g.GriTitoloColonne(i).Titolo = tit
        g.GriTitoloColonne(i).Descrizione = des
        g.GriTitoloColonne(i).Larghezza = 60
        g.GriTitoloColonne(i).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        g.GriTitoloColonne(i).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Passante
    End Sub

    ''' <summary>
    ''' Refresh after the section list changed (removals): keeps m_psez in range.
    ''' </summary>
    Private Sub CtrAggiornaDopoModifica()
        ' The index is clamped before the refresh, since removals may leave it past the last
        ' section. m_prc is notified only after the flag is lowered again.
        If m_psez >= g_db.se2_nro Then m_psez = g_db.se2_nro - 1
        If m_psez < 0 Then m_psez = 0
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrSelezionaTipo()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' All queued commands start here, and none starts while the flag is raised. The command object
    ''' already carries the section index read at click time.
    ''' </summary>
    Private Sub AvviaComando(ByVal cmd As Object)
        If m_DisattivaEvento = True Then Exit Sub
        c_cmd_coda.Avvia(cmd)
    End Sub

#Region "EVENTI MENU STRUMENTI"

    ''' <summary>
    ''' Each menu item forwards to its tool bar handler, so the action has a single body.
    ''' </summary>
    Private Sub m_stru_calcola_Click(sender As Object, e As EventArgs) Handles m_stru_calcola.Click
        c_tool_calcola_Click(sender, e)
    End Sub

    Private Sub c_tool_calcola_Click(sender As Object, e As EventArgs) Handles c_tool_calcola.Click
        m_prc.ProgEseguiCalcolo(False)
    End Sub

    Private Sub m_stru_esci_Click(sender As Object, e As EventArgs) Handles m_stru_esci.Click
        c_tool_esci_Click(sender, e)
    End Sub

    Private Sub c_tool_esci_Click(sender As Object, e As EventArgs) Handles c_tool_esci.Click
        Me.Close()
    End Sub

    Private Sub m_stru_cmdannult_Click(sender As System.Object, e As System.EventArgs) Handles m_stru_cmdannult.Click
        ' With an empty queue there is nothing to close or cancel, so the call is skipped.
        If c_cmd_coda.Numero <= 0 Then Exit Sub
        c_cmd_coda.ChiudiOAnnulla(True)
    End Sub

    Private Sub m_stru_cmdanntut_Click(sender As System.Object, e As System.EventArgs) Handles m_stru_cmdanntut.Click
        If c_cmd_coda.Numero <= 0 Then Exit Sub
        c_cmd_coda.AnnullaTutto(True)
    End Sub

#End Region

#Region "EVENTI MENU SEZIONE"

    ''' <summary>
    ''' Each handler serves both the menu item and the tool button. It acts on m_psez as it is when
    ''' clicked. Commands that work on the drawing also receive c_cad.
    ''' </summary>
    Private Sub m_sez_allsup_Click(sender As Object, e As EventArgs) Handles m_sez_allsup.Click, c_tool_allsup.Click
        AvviaComando(New CmdAllineaSezioneSup(g_db, m_psez))
    End Sub

    Private Sub m_sez_allinf_Click(sender As Object, e As EventArgs) Handles m_sez_allinf.Click, c_tool_allinf.Click
        AvviaComando(New CmdAllineaSezioneInf(g_db, m_psez))
    End Sub

    Private Sub m_sez_trasez_Click(sender As Object, e As EventArgs) Handles m_sez_trasez.Click, c_tool_trasez.Click
        AvviaComando(New CmdTraslaSezione(g_db, m_psez, c_cad))
    End Sub

    Private Sub m_sez_orisez_Click(sender As Object, e As EventArgs) Handles m_sez_orisez.Click, c_tool_orisez.Click
        AvviaComando(New CmdImpostaOrigineSezione(g_db, m_psez, c_cad))
    End Sub

    Private Sub m_sez_cenbar_Click(sender As Object, e As EventArgs) Handles m_sez_cenbar.Click, c_tool_cenbar.Click
        AvviaComando(New CmdCentraBaricentroSezione(g_db, m_psez))
    End Sub

    Private Sub m_sez_elidop_Click(sender As Object, e As EventArgs) Handles m_sez_elidop.Click, c_tool_elidop.Click
        ' This runs directly on g_db rather than through the command queue. The refresh that
        ' follows clamps m_psez, because sections may have been removed.
        If m_DisattivaEvento = True Then Exit Sub
        g_db.db3_elimina_sezioni_duplicate()
        CtrAggiornaDopoModifica()
    End Sub

    Private Sub m_sez_elinut_Click(sender As Object, e As EventArgs) Handles m_sez_elinut.Click, c_tool_elinut.Click
        If m_DisattivaEvento = True Then Exit Sub
        g_db.db3_elimina_sezioni_inutilizzate()
        CtrAggiornaDopoModifica()
    End Sub

    ''' <summary>
    ''' Adds a new free-shape section, with its bars, read from a DXF drawing, and selects it.
    ''' </summary>
    Private Sub m_sez_dxfin_Click(sender As Object, e As EventArgs) Handles m_sez_dxfin.Click, c_tool_dxfin.Click
        If m_DisattivaEvento = True Then Exit Sub
        ' The file name is cleared so the dialog never proposes the previous one.
        c_aprifile.FileName = String.Empty
        c_aprifile.Filter = "Disegni DXF (*.dxf)|*.dxf|Tutti i file (*.*)|*.*"
        If c_aprifile.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Dim dxfl As New DXFLettoreGeometria()
        Try
            ' Using closes the reader even when Leggi throws. Any failure in opening or reading is
            ' shown as a warning and nothing is added.
            Using s As New System.IO.StreamReader(c_aprifile.FileName)
                dxfl.Leggi(s)
            End Using
        Catch ex As Exception
            MessageBox.Show("Impossibile leggere il file DXF." & Environment.NewLine & ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
        ' A False result means no section was added, so the current index and the display stay as
        ' they were.
        If Not g_db.se3_aggiungi_sezione_dxf_(dxfl) Then
            MessageBox.Show("Nel file DXF non è stata trovata una sezione valida.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' This selects the last section, where the new one is expected to be. With 3 sections
        ' before the import, se2_nro becomes 4 and m_psez becomes 3.
        m_psez = g_db.se2_nro - 1
        g_db.se3_sezione_limiti(m_psez, "|noerrori=1|", "", 0)
        CtrAggiornaDopoModifica()
    End Sub

#End Region

#Region "EVENTI MENU FERRI"

    ''' <summary>
    ''' The bar commands follow the same pattern as the section commands. All take the current
    ''' section and the drawing.
    ''' </summary>
    Private Sub m_fer_feragg_Click(sender As Object, e As EventArgs) Handles m_fer_feragg.Click, c_tool_feragg.Click
        AvviaComando(New CmdAggiungiFerriSezPun(g_db, m_psez, c_cad))
    End Sub

    Private Sub m_fer_ferags_Click(sender As Object, e As EventArgs) Handles m_fer_ferags.Click, c_tool_ferags.Click
        AvviaComando(New CmdAggiungiFerriSezSeg(g_db, m_psez, c_cad))
    End Sub

    Private Sub m_fer_feragp_Click(sender As Object, e As EventArgs) Handles m_fer_feragp.Click, c_tool_feragp.Click
        AvviaComando(New CmdAggiungiFerriSezPol(g_db, m_psez, c_cad))
    End Sub

    Private Sub m_fer_fercop_Click(sender As Object, e As EventArgs) Handles m_fer_fercop.Click, c_tool_fercop.Click
        AvviaComando(New CmdCopiaFerriSez(g_db, m_psez, c_cad))
    End Sub

    Private Sub m_fer_fereli_Click(sender As Object, e As EventArgs) Handles m_fer_fereli.Click, c_tool_fereli.Click
        AvviaComando(New CmdEliminaFerri(g_db, m_psez, c_cad))
    End Sub

#End Region

#Region "BARRA INPUT"

    ''' <summary>
    ''' Each key in the input box goes to the queue together with the text typed so far.
    ''' </summary>
    Private Sub c_tool_inp_txt_KeyDown(sender As Object, e As KeyEventArgs) Handles c_tool_inp_txt.KeyDown
        If m_DisattivaEvento = True Then Exit Sub
        c_cmd_coda.DatiKeyDown(sender, e, c_tool_inp_txt.Text)
    End Sub

    Private Sub c_tool_inp_txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles c_tool_inp_txt.KeyPress
        If m_DisattivaEvento = True Then Exit Sub
        ' Character 27 is Escape. It cancels like the menu item, including its empty-queue guard.
        If Asc(e.KeyChar) = 27 Then m_stru_cmdannult_Click(sender, e)
    End Sub

#End Region

#Region "EVENTI MENU CAD"

    ''' <summary>
    ''' While the menu items are refreshed, any CheckedChanged or TextChanged this raises on the
    ''' grid items is ignored by c_cmcad_gri_Changed.
    ''' </summary>
    Private Sub c_cmcad_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles c_cmcad.Opening
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        CtrAggiornaMenuCad()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_cmcad_ott_Click(sender As Object, e As EventArgs) Handles c_cmcad_ott.Click
        AvviaComando(New CadOttimizza(c_cad))
    End Sub

    ''' <summary>
    ''' The redraw runs directly, not through the command queue. It passes False, as after a
    ''' finished command, unlike the full refresh that passes True.
    ''' </summary>
    Private Sub c_cmcad_rid_Click(sender As Object, e As EventArgs) Handles c_cmcad_rid.Click
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub

    Private Sub c_cmcad_zoomin_Click(sender As Object, e As EventArgs) Handles c_cmcad_zoomin.Click
        AvviaComando(New CadZoomIn(c_cad))
    End Sub

    Private Sub c_cmcad_zoomout_Click(sender As Object, e As EventArgs) Handles c_cmcad_zoomout.Click
        AvviaComando(New CadZoomOut(c_cad))
    End Sub

    Private Sub c_cmcad_tra_Click(sender As Object, e As EventArgs) Handles c_cmcad_tra.Click
        AvviaComando(New CadPan(c_cad))
    End Sub

    ''' <summary>
    ''' Any change of the grid check or of its values applies the grid typed in the menu.
    ''' </summary>
    Private Sub c_cmcad_gri_Changed(sender As Object, e As EventArgs) Handles c_cmcad_gri.CheckedChanged, _
            c_cmcad_grix.TextChanged, c_cmcad_griy.TextChanged, c_cmcad_grix0.TextChanged, c_cmcad_griy0.TextChanged
        ' The flag is raised during CtrAttivaTrappolaDaMenu, so a grid-item event it raises does
        ' not re-enter this handler.
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        CtrAttivaTrappolaDaMenu()
        m_DisattivaEvento = False
    End Sub

#End Region

#Region "CODA COMANDI"

    ''' <summary>
    ''' A finished command may have changed the section or its bars: refresh and tell the main
    ''' window.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        ' Only the current section is redrawn and the list repainted. The list is not rebuilt
        ' here, unlike in CtrAggiornaDopoModifica. m_prc is told after the flag is lowered.
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lstsez.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Shows the request of the running command in the input bar and status bar; empty title and
    ''' text mean no command is running.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        ' A request with empty title and text resets the labels to the idle state. Otherwise the
        ' command's title and request are shown.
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
            ' The text already in the box is selected, so the next keystroke replaces it.
            c_tool_inp_txt.SelectAll()
            c_status_cmdtitolo.Text = e.Titolo
            c_status_cmdtitolo.Image = WinCtr.RisPallaVerde()
            c_status_cmdtesto.Text = e.Testo
            c_status_cmdtesto.Image = WinCtr.RisPallaBlu()
        End If
        ' Visibility follows the queue count, not the request text. With a queued command the bar
        ' is repositioned from c_tool's current place and size and takes focus. Otherwise focus
        ' goes back to the drawing.
        If c_cmd_coda.Numero > 0 Then
            c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
            c_tool_inp.Visible = True
            c_tool_inp_txt.Focus()
        Else
            c_tool_inp.Visible = False
            c_cad.Focus()
        End If
        m_DisattivaEvento = False
    End Sub

#End Region

End Class
