Imports OmniaIS
Imports OmniaIS.Strutt
Imports OmniaIS.Geo
Imports OmniaIS.Err
Imports System.ComponentModel

''' <summary>
''' Editor window for the list of calculation sheets kept in g_db: it picks a sheet, shows it in
''' c_sra against a real mesh point or a sample pile, and adds, duplicates, deletes and assigns
''' sheets.
''' </summary>
Public Class FormSchedeRa
    ''' <summary>
    ''' Set from outside through FormPrincipale, and used after edits that change assignments so the
    ''' main window can refresh the other open forms.
    ''' </summary>
    Private m_prc As Principale '/ puntatore al padre
    ''' <summary>
    ''' Guard against re-entry: True while code fills or selects controls, so their change events
    ''' return early. It starts True so selections made during construction fire no handler, and the
    ''' constructor clears it at the end.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' Last window state seen by OnResize, updated only when the state actually changes.
    ''' </summary>
    Private m_wsold As FormWindowState = Me.WindowState
    ''' <summary>
    ''' Index of the current sheet in the list and in g_db's sheet arrays, used by every read or
    ''' write of the sheet description and methods.
    ''' </summary>
    Private m_ira As Integer

#Region "Inizializzazione e aggiornamento"
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Inizializzare le eventuali aggiunte al codice dopo la chiamata a InitializeComponent().
        If g_dp.ParGlo(0).ParBoolean(3) Then Me.WindowState = FormWindowState.Maximized


        ' Docks the main toolbar right below the menu and puts the command-input strip to its
        ' right, before BarreInRighe lays the top panel's strips out in rows.
        c_tool.Location = New Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
        c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)

        ' Starts on the first sheet, since CtrImposta selects m_ira in the list and reads its
        ' description.
        m_ira = 0
        CtrImposta()

        ' Controls are filled, so user changes may now run the handlers.
        m_DisattivaEvento = False
        ' A second global flag rescales fonts from a 96 DPI design base.
        If g_dp.ParGlo(0).ParBoolean(4) Then
            WGui.ScalaFontDpi(Me, 96)
        End If
    End Sub

    Friend Property FormPrincipale() As Principale
        Get
            Return m_prc
        End Get
        Set(ByVal value As Principale)
            m_prc = value
        End Set
    End Property

    ''' <summary>
    ''' Refresh entry point for the main window: rebuilds the list when the sheet count changed,
    ''' reloads the detail panel, and repaints the owner-drawn items with the guard raised.
    ''' </summary>
    Friend Sub OFAggiorna()
        m_DisattivaEvento = True


        CtrAggiornaLista()
        CtrAggiorna()
        c_lstsra.Invalidate()

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Shows the sheet tied to mesh point ipm. It does nothing for a negative index or when that
    ''' point's stratigraphy has no layers, because the layer combo would then have nothing to
    ''' select.
    ''' </summary>
    Friend Sub ImpostaPuntoMaglia(ByVal ipm As Integer)
        If ipm < 0 Then Exit Sub
        If g_db.st2_strnro(g_db.pm2_ist(ipm)) <= 0 Then Exit Sub

        m_DisattivaEvento = True

        ' Combo item 0 is the sample pile, so mesh point ipm sits at item ipm + 1.
        c_tool_ipm.SelectedIndex = ipm + 1
        ' Takes the sheet index that pm3_schedara_ returns for this point with second argument 0.
        m_ira = g_db.pm3_schedara_(ipm, 0)

        CtrAggiornaLista()
        CtrAggiorna()

        ' Asks c_sra to show its resistance view once the data is loaded.
        c_sra.RaVisualizzaResistenza()

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' One-time setup from the constructor: hides the command input, fills the fixed choice combos,
    ''' and presets the SPT/CPT boxes from whether the database holds any such tests.
    ''' </summary>
    Private Sub CtrImposta()
        ' Comando
        c_tool_inp.Visible = False
        c_status_cmdtitolo.Text = "Nessun comando attivo."
        c_status_cmdtitolo.Image = RisPallaGrigia()

        ' Toolbar
        c_tool_tipopal.BeginUpdate()
        c_tool_tipopal.Items.Clear()
        c_tool_tipopal.Items.Add("Infisso")
        c_tool_tipopal.Items.Add("Trivellato")
        c_tool_tipopal.Items.Add("A elica continua")
        c_tool_tipopal.Items.Add("Micropalo")
        c_tool_tipopal.Items.Add("Avvitato")
        ' The combo order 0..4 must match the Select Case in CtrAggiorna, which maps indices to
        ' and from ModEsecPalo values.
        c_tool_tipopal.SelectedIndex = 0
        c_tool_tipopal.EndUpdate()

        c_tool_tipostr.BeginUpdate()
        c_tool_tipostr.Items.Clear()
        c_tool_tipostr.Items.Add("Non coesivo")
        c_tool_tipostr.Items.Add("Coesivo")
        c_tool_tipostr.Items.Add("Roccia")
        ' The order 0..2 (non-cohesive, cohesive, rock) must match both Select Case blocks in
        ' CtrAggiorna.
        c_tool_tipostr.SelectedIndex = 0
        c_tool_tipostr.EndUpdate()

        c_tool_usaspt.Checked = g_db.ps2_nro > 0
        c_tool_usacpt.Checked = g_db.pc2_nro > 0

        CtrAggiornaLista()
        CtrAggiorna()
    End Sub

    ''' <summary>
    ''' Rebuilds the sheet list only when its item count differs from g_db.ra2_nro, so edits that
    ''' keep the count are shown by repainting (Invalidate) and not by recreating items.
    ''' </summary>
    Private Sub CtrAggiornaLista()
        c_lstsra.BeginUpdate()
        If c_lstsra.Items.Count <> g_db.ra2_nro Then
            c_lstsra.Items.Clear()
            For i = 0 To g_db.ra2_nro - 1
                c_lstsra.Items.Add(New PrxLstSchedaCalcolo(g_db, TipoSchedaCalcolo.Ra, i))
            Next
        End If
        ' The selection is moved only when m_ira is a valid item index, so a stale or negative
        ' m_ira leaves the list selection as it was.
        If c_lstsra.SelectedIndex <> m_ira _
        AndAlso m_ira >= 0 _
        AndAlso m_ira < c_lstsra.Items.Count Then c_lstsra.SelectedIndex = m_ira
        c_lstsra.EndUpdate()
    End Sub

    ''' <summary>
    ''' Central refresh. It syncs the mesh-point and layer combos with g_db and builds a
    ''' GeoDatiPalo, either sample data or the real point's data after a calculation. It then hands
    ''' that data, the options and the current sheet to c_sra. The caller must raise
    ''' m_DisattivaEvento first, because this method sets SelectedIndex and Checked on controls
    ''' whose handlers call it again.
    ''' </summary>
    Private Sub CtrAggiorna()
        Dim ist0 As Integer '/ indice strato selezionato
        Dim ist As Integer '/ indice punto maglia
        Dim dp As GeoDatiPalo
        Dim OpzCalc As GeoPalo.OpzCalcolo
        Dim i, j As Integer
        Dim pa As IGeoPalo
        Dim ta As IGeoStratigrafia

        Dim prp As GeoProvaSPT
        Dim pcp As GeoProvaCPT

        ' Aggiorna punti maglia 
        ist0 = c_tool_ipm.SelectedIndex
        c_tool_ipm.BeginUpdate()
        ' Item 0 is always the sample pile and items 1..n are the mesh points, so the count to
        ' match is pm2_nro + 1. For example, 3 points give 4 items, and item 2 means point 1.
        If c_tool_ipm.Items.Count <> g_db.pm2_nro + 1 Then
            c_tool_ipm.Items.Clear()
            c_tool_ipm.Items.Add("Palo FITTIZIO")
            For i = 0 To g_db.pm2_nro - 1
                c_tool_ipm.Items.Add(g_db.pm3_nome_punto_(i, True, True))
            Next
        Else
            c_tool_ipm.Items(0) = "Palo FITTIZIO"
            For i = 0 To g_db.pm2_nro - 1
                c_tool_ipm.Items(i + 1) = g_db.pm3_nome_punto_(i, True, True)
            Next
        End If
        c_tool_ipm.EndUpdate()
        ' Keeps the previous choice if it is still in range, otherwise falls back to the sample
        ' pile and marks that no real point is chosen.
        If ist0 >= 0 AndAlso ist0 < c_tool_ipm.Items.Count Then
            c_tool_ipm.SelectedIndex = ist0
        Else
            c_tool_ipm.SelectedIndex = 0
            ist0 = -1
        End If
        '/ abilita il controllo degli strati solo assegnando un punto maglia reale
        c_tool_istr.Enabled = c_tool_ipm.SelectedIndex > 0
        c_tool_istr.Visible = c_tool_istr.Enabled
        c_tool_tipopal.Enabled = c_tool_ipm.SelectedIndex < 1
        c_tool_tipostr.Enabled = c_tool_ipm.SelectedIndex < 1
        c_tool_usaspt.Enabled = c_tool_ipm.SelectedIndex < 1
        c_tool_usacpt.Enabled = c_tool_ipm.SelectedIndex < 1

        ' Aggiorna strati
        ist = c_tool_ipm.SelectedIndex - 1
        ist0 = c_tool_istr.SelectedIndex
        If ist < 0 Then
            c_tool_istr.BeginUpdate()
            c_tool_istr.Items.Clear()
            c_tool_istr.EndUpdate()
            ist0 = -1
        Else
            c_tool_istr.BeginUpdate()
            ' The layer count comes from the stratigraphy that pm2_ist assigns to this point, so
            ' points sharing a stratigraphy show the same layers.
            If c_tool_istr.Items.Count <> g_db.st2_strnro(g_db.pm2_ist(ist)) Then
                c_tool_istr.Items.Clear()
                For i = 0 To g_db.st2_strnro(g_db.pm2_ist(ist)) - 1
                    ' Each entry is the 1-based layer number followed directly by the soil name
                    ' from tt3_nome_terreno_.
                    c_tool_istr.Items.Add(String.Format("{0}", i + 1) + g_db.tt3_nome_terreno_(g_db.st2_strtt(g_db.pm2_ist(ist), i), True, True))
                Next
            Else
                For i = 0 To g_db.st2_strnro(g_db.pm2_ist(ist)) - 1
                    c_tool_istr.Items(i) = String.Format("{0}", i + 1) + g_db.tt3_nome_terreno_(g_db.st2_strtt(g_db.pm2_ist(ist), i), True, True)
                Next
            End If
            c_tool_istr.EndUpdate()
            ' Keeps the previous layer if still valid, else takes the first, else none. ist0 ends
            ' up as the index actually selected.
            If ist0 >= 0 AndAlso ist0 < c_tool_istr.Items.Count Then
                c_tool_istr.SelectedIndex = ist0
            ElseIf c_tool_istr.Items.Count > 0 Then
                c_tool_istr.SelectedIndex = 0
                ist0 = 0
            Else
                c_tool_istr.SelectedIndex = -1
                ist0 = -1
            End If
            ist0 = c_tool_istr.SelectedIndex
        End If

        ' Aggiorna controlli CtrPaloRa
        dp = Nothing

        ' Impostazioni di default
        OpzCalc = New GeoPalo.OpzCalcolo()
        ' Starts from the global capacity options and then turns off every safety-factor set and
        ' the seismic option, so c_sra gets options without those factors.
        calc_portata_imposta_opzioni(OpzCalc)

        OpzCalc.UsaFsAncoraggio = False
        OpzCalc.UsaFsAzioni = False
        OpzCalc.UsaFsPalo = False
        OpzCalc.UsaFsProve = False
        OpzCalc.UsaFsProveAncoraggio = False
        OpzCalc.UsaFsTerreno = False
        OpzCalc.UsaOpzSisma = False

        ' Sample data is used when no real point is chosen, or when the point has no selectable
        ' layer.
        If ist < 0 OrElse ist0 < 0 Then
            ' Imposta dati fittizii 

            ' Impostazioni palo
            pa = Nothing
            ' An index outside 0..4 leaves pa as Nothing, and it is passed to GeoDatiPalo like
            ' that.
            Select Case c_tool_tipopal.SelectedIndex
                Case 0 ' Infisso
                    ' Every sample pile has the same arguments (0, 800, 60); only the execution
                    ' mode differs.
                    pa = New PrxPaloEsempio(ModEsecPalo.Infisso, 0, 800, 60)
                Case 1 ' Trivellato
                    pa = New PrxPaloEsempio(ModEsecPalo.Trivellato, 0, 800, 60)
                Case 2 ' A elica continua
                    pa = New PrxPaloEsempio(ModEsecPalo.AElicaContinua, 0, 800, 60)
                Case 3 ' Micropalo
                    pa = New PrxPaloEsempio(ModEsecPalo.Micropalo, 0, 800, 60)
                Case 4 ' Avvitato
                    pa = New PrxPaloEsempio(ModEsecPalo.Avvitato, 0, 800, 60)
            End Select

            ' Impostazioni stratigrafia
            ta = Nothing
            Select Case c_tool_tipostr.SelectedIndex
                Case 0 ' Non coesivo
                    ' Each sample stratigraphy has the same arguments (0, 1200); only the soil
                    ' category differs.
                    ta = New PrxStratigrafiaEsempio(CategoriaTerreno.NonCoesivo, 0, 1200)
                Case 1 ' Coesivo
                    ta = New PrxStratigrafiaEsempio(CategoriaTerreno.Coesivo, 0, 1200)
                Case 2 ' Roccia
                    ta = New PrxStratigrafiaEsempio(CategoriaTerreno.Roccia, 0, 1200)

            End Select

            dp = New GeoDatiPalo(pa, ta)


            ' The sample SPT has two soundings at Z = 0 and Z = -12 * 100 = -1200, with N1 = N2 =
            ' N3 = 10 at both, so the values are constant with depth.
            If c_tool_usaspt.Checked Then
                prp = New GeoProvaSPT()
                prp.NumeroSondaggi = 2
                prp.Z(0) = 0
                prp.N1(0) = 10 : prp.N2(0) = 10 : prp.N3(0) = 10
                prp.Z(1) = -12 * 100 : prp.N1(1) = 10 : prp.N2(1) = 10 : prp.N3(1) = 10
                dp.ProvaSPTAggiungi(prp)
            End If

            ' The sample CPT also uses Z = 0 and Z = -1200, with Qc = 60 and Fs = 6 at both
            ' depths.
            If c_tool_usacpt.Checked Then
                pcp = New GeoProvaCPT()
                pcp.NumeroSondaggi = 2
                pcp.Z(0) = 0
                pcp.Qc(0) = 60
                pcp.Fs(0) = 6
                pcp.Z(1) = -12 * 100
                pcp.Qc(1) = 60
                pcp.Fs(1) = 6
                dp.ProvaCPTAggiungi(pcp)
            End If
        Else

            ' For a real point the data is built from the database and calculated here, so c_sra
            ' gets computed section values and capacities. Errors go to PattumieraErroriEsteso.
            dp = calc_portata_crea_datipalo_(g_db, ist)
            ' Calcola parametri sezione e portate
            dp.Calcola(OpzCalc, PattumieraErroriEsteso)

            ' Imposta dati in finestra
            Select Case dp.Palo.Tipo
                Case ModEsecPalo.Infisso : c_tool_tipopal.SelectedIndex = 0
                Case ModEsecPalo.Trivellato : c_tool_tipopal.SelectedIndex = 1
                Case ModEsecPalo.AElicaContinua : c_tool_tipopal.SelectedIndex = 2
                Case ModEsecPalo.Micropalo : c_tool_tipopal.SelectedIndex = 3
                Case ModEsecPalo.Avvitato : c_tool_tipopal.SelectedIndex = 4
            End Select

            ' The soil combo follows the selected layer: a TC layer of Incoerente category gives
            ' 0, any other TC layer gives 1, and TR gives 2. Other types, or a missing layer,
            ' leave the combo as it was.
            If dp.StTerreno(ist0) IsNot Nothing Then
                If dp.StTerreno(ist0).Tipo = TipoTerreno.TC Then

                    If dp.StTerreno(ist0).ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.Incoerente Then
                        c_tool_tipostr.SelectedIndex = 0
                    Else
                        c_tool_tipostr.SelectedIndex = 1
                    End If
                ElseIf dp.StTerreno(ist0).Tipo = TipoTerreno.TR Then
                    c_tool_tipostr.SelectedIndex = 2

                End If
            End If

            ' The check boxes reflect whether the point's data holds any SPT or CPT test.
            If dp.ProvaSPTNumero > 0 Then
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

        ' ---------------------
        ' Imposta variabili CtrPaloRa 

        c_dessez.Text = g_db.ra2_desc(m_ira)
        c_sra.RaOpzioniCalcolo = OpzCalc

        c_sra.RaDatiPalo = dp
        ' Runs on every refresh, after the new pile data is set and before RaAggiorna;
        ' ra3_leggi_insmetodi is the call made when c_sra reports a change.
        g_db.ra3_scrivi_insmetodi(m_ira, c_sra.RaMetodi)

        ' Aggiorna dati in CtrPaloRa
        If ist0 < 0 Then
            c_sra.RaIndiceStrato = 0
        Else
            c_sra.RaIndiceStrato = ist0
        End If
        c_sra.RaAggiorna(True)
    End Sub

#End Region

#Region "Eventi form"
    '****************************************************************************
    '***   Eventi
    '****************************************************************************

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' Records a new window state; plain resizes that keep the state change nothing.
        If Me.WindowState <> m_wsold Then
            m_wsold = Me.WindowState
        End If
    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)
        MyBase.OnResizeEnd(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Escape closes or cancels the last queued command, and is ignored when the queue is empty
        ' or the guard is up.
        If m_DisattivaEvento Then Exit Sub

        If e.KeyCode = Keys.Escape Then
            If c_cmd_coda.Numero > 0 Then
                c_cmd_coda.ChiudiOAnnulla(True)
            End If
        End If
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        MyBase.OnClosing(e)
    End Sub

#End Region

#Region "Eventi"
    ''' <summary>
    ''' Enter commits the description box text to the current sheet, then refreshes the panel and
    ''' repaints the list so the new text appears.
    ''' </summary>
    Private Sub c_dessez_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_dessez.KeyDown
        If m_DisattivaEvento Then Exit Sub

        If e.KeyCode <> Keys.Enter Then Exit Sub
        g_db.ra2_desc(m_ira) = c_dessez.Text

        m_DisattivaEvento = True

        CtrAggiorna()

        c_lstsra.Invalidate()

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Leaving the box commits the text the same way, so an edit is saved even without Enter.
    ''' </summary>
    Private Sub c_dessez_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles c_dessez.Leave
        If m_DisattivaEvento Then Exit Sub

        g_db.ra2_desc(m_ira) = c_dessez.Text

        m_DisattivaEvento = True

        CtrAggiorna()

        c_lstsra.Invalidate()

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' A user pick in the list becomes the current sheet. Selections made by code arrive with the
    ''' guard up and are ignored here.
    ''' </summary>
    Private Sub c_lstsra_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstsra.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_ira = c_lstsra.SelectedIndex

        m_DisattivaEvento = True

        CtrAggiorna()

        m_DisattivaEvento = False


    End Sub

    ''' <summary>
    ''' The list is owner-drawn; sra_drawitem paints each item from g_db.
    ''' </summary>
    Private Sub c_lstsra_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_lstsra.DrawItem
        sra_drawitem(g_db, sender, e)
    End Sub

    ''' <summary>
    ''' Repaints all items on resize, since their drawing may depend on the list's width.
    ''' </summary>
    Private Sub c_lstsra_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstsra.Resize
        c_lstsra.Invalidate()
    End Sub

    Private Sub c_lstsra_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_lstsra.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If c_lstsra.SelectedIndex < 0 Then Exit Sub
        ' Dragging starts only while the left button is held with an item selected, and not while
        ' (e.X, e.Y) lies inside c_lstsra.ClientRectangle.
        If c_lstsra.ClientRectangle.Contains(e.X, e.Y) Then Exit Sub

        ' Crea data object
        Dim d As New DataObject()
        ' The dragged item is stored under its own type as key, so a drop target must ask for
        ' PrxLstSchedaCalcolo to get it. Only Copy is offered, and the returned effect is not
        ' used.
        d.SetData(GetType(PrxLstSchedaCalcolo), c_lstsra.SelectedItem)

        ' Inizia operazione di drag&drop
        Dim allowedEffects As DragDropEffects = DragDropEffects.Copy
        Dim result As DragDropEffects = c_lstsra.DoDragDrop(d, allowedEffects)

    End Sub

#Region "Eventi c_sra"

    ''' <summary>
    ''' When the user edits methods in c_sra, they are stored for the current sheet. Changes raised
    ''' while this form refreshes c_sra are skipped by the guard.
    ''' </summary>
    Private Sub c_sra_ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_sra.ISDatoCambiato
        If m_DisattivaEvento Then Exit Sub
        g_db.ra3_leggi_insmetodi(m_ira, c_sra.RaMetodi)
    End Sub

#End Region

#Region "Eventi c_bt"

    Private Sub c_bt_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_agg.Click
        Dim ris As Integer
        ' A nonzero result means the sheet limit was reached, and nothing changes.
        ris = g_db.db3_aggiungi_schedara()
        If ris <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The new sheet is appended, so the last index selects it.
        m_ira = g_db.ra2_nro - 1

        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()

        c_lstsra.Invalidate()

        m_DisattivaEvento = False
    End Sub

    Private Sub c_bt_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_dup.Click
        Dim ris As Integer
        ' Duplicates the current sheet. As with adding, a nonzero result means the limit, and the
        ' copy ends up last.
        ris = g_db.db3_duplica_schedara(m_ira)
        If ris <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        m_ira = g_db.ra2_nro - 1

        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()

        c_lstsra.Invalidate()

        m_DisattivaEvento = False
    End Sub

    Private Sub c_bt_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_eli.Click
        Dim ris As Integer

        ' At least one sheet must always remain.
        If g_db.ra2_nro <= 1 Then
            MessageBox.Show("Raggiunto il numero minimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Asks for confirmation only when the sheet is in use by the project.
        If g_db.pm3_schedara_utilizzata_(m_ira) Then
            ris = Windows.Forms.MessageBox.Show("Attenzione: la scheda è utilizzata dal progetto. Eliminarla comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ris = DialogResult.No Then Exit Sub
        End If
        g_db.db3_elimina_schedara(m_ira)

        ' After deletion the last remaining sheet is selected, whichever one was removed.
        m_ira = g_db.ra2_nro - 1

        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()

        c_lstsra.Invalidate()


        m_DisattivaEvento = False

        ' Deleting may change sheet assignments, so the main window refreshes the other views.
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_bt_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_svu.Click
        ' Choosing No cancels; any other answer goes on.
        If MessageBox.Show("Eliminare tutte le schede?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then Exit Sub

        g_db.db3_svuota_schedera()

        ' After emptying, the first sheet is selected; CtrAggiornaLista applies this only if the
        ' list still has an item 0.
        m_ira = 0

        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()

        c_lstsra.Invalidate()

        m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

#End Region

#Region "Eventi m_stru"
    ''' <summary>
    ''' The undo items are enabled only while the command queue holds commands.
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

    Private Sub m_stru_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_calcola.Click
        c_tool_calcola_Click(sender, e)
    End Sub

    Private Sub c_tool_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_calcola.Click
        ' Calculation is delegated to the main window; this form only forwards the request.
        m_prc.ProgEseguiCalcolo(False)
    End Sub

    Private Sub m_stru_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_esci.Click
        c_tool_esci_Click(sender, e)
    End Sub

    Private Sub c_tool_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_esci.Click
        Me.Close()
    End Sub

    Private Sub m_stru_cmdannult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdannult.Click
        If c_cmd_coda.Numero > 0 Then c_cmd_coda.ChiudiOAnnulla(True)
    End Sub

    Private Sub m_stru_cmdanntut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdanntut.Click
        If c_cmd_coda.Numero > 0 Then c_cmd_coda.AnnullaTutto(True)
    End Sub

#End Region

#Region "Eventi m_sch"
    Private Sub m_sch_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_sch_elidop.Click
        c_tool_elidop_Click(sender, e)
    End Sub
    ''' <summary>
    ''' After removing duplicate sheets, m_ira is clamped to 0..ra2_nro - 1. For example, with 2
    ''' sheets left and m_ira = 4, it becomes 1. With none left, -1 is raised to 0.
    ''' </summary>
    Private Sub c_tool_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_elidop.Click
        If m_DisattivaEvento Then Exit Sub

        g_db.db3_elimina_schedera_duplicate()

        If m_ira >= g_db.ra2_nro Then m_ira = g_db.ra2_nro - 1
        If m_ira < 0 Then m_ira = 0

        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()

        m_DisattivaEvento = False
    End Sub

    Private Sub m_sch_elinut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_sch_elinut.Click
        c_tool_elinut_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Same clamping as for duplicates, after removing unused sheets.
    ''' </summary>
    Private Sub c_tool_elinut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_elinut.Click
        If m_DisattivaEvento Then Exit Sub

        g_db.db3_elimina_schedera_inutilizzate()

        If m_ira >= g_db.ra2_nro Then m_ira = g_db.ra2_nro - 1
        If m_ira < 0 Then m_ira = 0

        m_DisattivaEvento = True

        CtrAggiornaLista()
        CtrAggiorna()

        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Assigns the current sheet to every layer of every mesh point, after confirmation. Only the
    ''' list is repainted here, and the main window is told to refresh.
    ''' </summary>
    Private Sub m_sch_asstut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_sch_asstut.Click
        If m_ira < 0 Then Exit Sub
        If MessageBox.Show("Assegnare la scheda selezionata a tutti i punti" + Environment.NewLine + "(tutti i pali, tutti gli strati)?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Dim i, ist, j As Integer
        For i = 0 To g_db.pm2_nro - 1
            ist = g_db.pm2_ist(i)
            ' The layer count comes from each point's own stratigraphy, so points with different
            ' stratigraphies get different numbers of entries.
            For j = 0 To g_db.st2_strnro(ist) - 1
                g_db.pm2_isra(i, j) = m_ira
            Next
        Next

        m_DisattivaEvento = True

        c_lstsra.Invalidate()

        m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub m_sch_asssel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_sch_asssel.Click
        If m_ira < 0 Then Exit Sub

        Dim i, j, ist As Integer
        ' The dialog returns the chosen points and a layer mask. StratoSelezionato(j) is checked
        ' by layer position, so the same positions apply to every chosen point, up to each point's
        ' own layer count.
        Using form As New DlgSelezionaPali
        form.DlgMostraStrati = True
        If form.ShowDialog(Me) = DialogResult.OK Then
            Dim ipm As Integer() = form.ListaPuntiMagliaSelezionati()
            For i = 0 To ipm.Length - 1
                ist = g_db.pm2_ist(ipm(i))
                For j = 0 To g_db.st2_strnro(ist) - 1
                    If form.StratoSelezionato(j) Then
                        g_db.pm2_isra(ipm(i), j) = m_ira
                    End If
                Next
            Next

            m_DisattivaEvento = True

            c_lstsra.Invalidate()

            m_DisattivaEvento = False

            m_prc.OFAggiorna(Me)
        End If
        End Using
    End Sub
#End Region

#Region "Eventi c_tool"
    ''' <summary>
    ''' The toolbar handlers below all raise the guard and call CtrAggiorna, because it writes back
    ''' into these same controls.
    ''' </summary>
    Private Sub c_tool_ipm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_ipm.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        m_DisattivaEvento = True

        CtrAggiorna()

        m_DisattivaEvento = False

    End Sub

    Private Sub c_tool_istr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_istr.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        m_DisattivaEvento = True

        CtrAggiorna()

        m_DisattivaEvento = False

    End Sub

    Private Sub c_tool_tipopal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_tipopal.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        m_DisattivaEvento = True

        CtrAggiorna()

        m_DisattivaEvento = False

    End Sub

    Private Sub c_tool_tipostr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_tipostr.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        m_DisattivaEvento = True


        CtrAggiorna()

        m_DisattivaEvento = False

    End Sub

    Private Sub c_tool_usaspt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_usaspt.CheckedChanged
        If m_DisattivaEvento Then Exit Sub

        m_DisattivaEvento = True

        CtrAggiorna()

        m_DisattivaEvento = False

    End Sub

    Private Sub c_tool_usacpt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_usacpt.CheckedChanged
        If m_DisattivaEvento Then Exit Sub

        m_DisattivaEvento = True

        CtrAggiorna()

        m_DisattivaEvento = False

    End Sub

#End Region

#Region "Eventi c_cmd"

    ''' <summary>
    ''' While a command runs, keys in the input box go to the queue with the current text.
    ''' </summary>
    Private Sub c_tool_inp_txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_tool_inp_txt.KeyDown
        If m_DisattivaEvento Then Exit Sub
        c_cmd_coda.DatiKeyDown(sender, e, c_tool_inp_txt.Text)
    End Sub

    Private Sub c_tool_inp_txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles c_tool_inp_txt.KeyPress
        If m_DisattivaEvento Then Exit Sub
        ' Escape typed in the input box cancels the last command, like the menu item.
        If Asc(e.KeyChar) = Keys.Escape Then
            m_stru_cmdannult_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' After a command finishes, the panel and list are refreshed and the main window is told to
    ''' update.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True

        CtrAggiorna()

        c_lstsra.Invalidate()

        m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True


        ' A request with empty title and text means no command is active, and both the input strip
        ' and the status bar are reset.
        If e.Titolo = String.Empty AndAlso e.Testo = String.Empty Then
            c_tool_inp_lab.Text = "Nessun comando attivo."
            c_tool_inp_lab.Image = Nothing
            c_tool_inp_txt.Text = String.Empty
            c_status_cmdtitolo.Text = "Nessun comando attivo."
            c_status_cmdtitolo.Image = RisPallaGrigia()
            c_status_cmdtesto.Text = String.Empty
            c_status_cmdtesto.Image = Nothing
        Else
            c_tool_inp_lab.Text = e.Testo
            c_tool_inp_lab.Image = RisPallaBlu()
            c_tool_inp_txt.SelectAll()
            c_status_cmdtitolo.Text = e.Titolo
            c_status_cmdtitolo.Image = RisPallaVerde()
            c_status_cmdtesto.Text = e.Testo
            c_status_cmdtesto.Image = RisPallaBlu()
        End If

        ' The input strip shows and takes focus only while commands are queued. It is placed next
        ' to c_tool each time, since the toolbar width may have changed.
        If c_cmd_coda.Numero > 0 Then
            c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
            c_tool_inp.Visible = True
            c_tool_inp_txt.Focus()
        Else
            c_tool_inp.Visible = False
        End If
        m_DisattivaEvento = False

    End Sub

#End Region

#End Region

End Class
