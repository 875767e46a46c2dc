' Edits the list of calculation cards kept in g_db and previews the selected card, for either a
' fictitious sample pile or one of the project's mesh points, in c_sks. CtrAggiorna is the central
' refresh. It rebuilds the point and layer combos, builds a GeoDatiPalo either from sample objects
' chosen by the pile-type, soil-type and test checkboxes or from the project data of the chosen
' point, and then hands data and options to c_sks. m_iks is the current card index shared by every
' handler. m_DisattivaEvento is set around each programmatic refresh so that the change events it
' raises are ignored instead of re-entering CtrAggiorna. Button and menu handlers first change
' g_db, then refresh the list and controls, and notify the main form through m_prc.OFAggiorna.
Imports OmniaIS

Partial Public Class FormSchedeKs

#Region " Gestione variabili e stati "

    ''' <summary>
    ''' Starts True so that events raised while the constructor fills the controls are ignored; the
    ''' constructor clears it once CtrImposta has run.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' Last window state seen, updated only in OnResize when the state changes.
    ''' </summary>
    Private m_wsold As FormWindowState = WindowState
    ''' <summary>
    ''' Index of the current card, used for ks2_desc, the card method tables, the list selection and
    ''' every assignment to points.
    ''' </summary>
    Private m_iks As Integer
    ''' <summary>
    ''' Main form that receives OFAggiorna and ProgEseguiCalcolo calls; it must be set through
    ''' FormPrincipale before the delete, empty, assign or command-executed handlers run, since they
    ''' call it directly.
    ''' </summary>
    Private m_prc As Principale

#End Region

#Region " Eventi "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Global boolean parameter at index 3 of ParGlo(0) decides whether the form opens
        ' maximized.
        If (g_dp.ParGlo(0).ParBoolean(3)) Then
            Me.WindowState = FormWindowState.Maximized
        End If

        'LayoutToolBar
        '
        With c_tool
            '
            c_tool.Location = New Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
            '
        End With
        ' The input strip is placed just right of the main toolbar on the same row before the top
        ' panel is arranged by BarreInRighe.
        With c_tool_inp
            '
            c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
            '
        End With
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)

        ' The first card is selected before CtrImposta fills the list, so CtrAggiornaLista can
        ' select item 0.
        m_iks = 0

        'Inizializzazione dei controlli
        '
        CtrImposta()
        '
        'Controlli a scelta singola
        '
        m_DisattivaEvento = False

        '
        'Gestione DPI
        '
        If g_dp.ParGlo(0).ParBoolean(4) Then
            '
            OmniaIS.WGui.ScalaFontDpi(Me, 96)
            '    
        End If

        '

    End Sub

    Friend Property FormPrincipale As Principale
        Get
            Return m_prc
        End Get
        Set(value As Principale)
            m_prc = value
        End Set
    End Property

    ''' <summary>
    ''' Refresh requested from outside after project data changed; the guard keeps the selection
    ''' changes made by the list and combos from running CtrAggiorna a second time.
    ''' </summary>
    Friend Sub OFAggiorna()

        m_DisattivaEvento = True
        '
        CtrAggiornaLista()
        CtrAggiorna()
        c_lstsks.Invalidate()
        '
        m_DisattivaEvento = False
        '

    End Sub

    ''' <summary>
    ''' Seleziona il punto maglia.
    ''' </summary>
    Friend Sub ImpostaPuntoMaglia(ipm As Integer)

        ' Negative point indices are ignored.
        If (ipm < 0) Then
            Exit Sub
        End If

        ' A point whose stratigraphy (pm2_ist) has no layers is not selected, so the layer combo
        ' always has an item when a real point is shown from here.
        If (g_db.st2_strnro(g_db.pm2_ist(ipm)) <= 0) Then
            Exit Sub
        End If

        m_DisattivaEvento = True

        ' Combo item 0 is the fictitious pile, so point ipm sits at ipm + 1; for example point 2
        ' is item 3.
        c_tool_ipm.SelectedIndex = ipm + 1
        ' The card shown is the one pm3_schedaks_ returns for this point with second argument 0.
        m_iks = g_db.pm3_schedaks_(ipm, 0)

        ' The list selection is moved to m_iks before CtrAggiorna reads ks2_desc(m_iks) and loads
        ' the point data.
        CtrAggiornaLista()
        CtrAggiorna()
        c_sks.KsVisualizzaRigidezza()

        '
        m_DisattivaEvento = False
        '

    End Sub

    ''' <summary>
    ''' Sets the idle status and fills the fixed combos; their item order is the index mapping used
    ''' by both Select Case blocks in CtrAggiorna.
    ''' </summary>
    Private Sub CtrImposta()
        '
        c_tool_inp.Visible = False
        c_status_cmdtitolo.Text = "Nessun comando attivo."
        c_status_cmdtitolo.Image = WinCtr.RisPallaGrigia()
        '
        With c_tool_tipopal
            '
            .BeginUpdate()
            '
            .Items.Clear()
            '
            .Items.Add("Infisso")
            ' Indices 0 to 4 map to Infisso, Trivellato, ACoclea, Micropalo and Avvitato in
            ' CtrAggiorna, in both directions.
            .Items.Add("Trivellato")
            .Items.Add("A elica continua")
            .Items.Add("Micropalo")
            .Items.Add("Avvitato")
            '
            .SelectedIndex = 0
            '
            .EndUpdate()
            '
        End With
        '
        With c_tool_tipostr
            '
            .BeginUpdate()
            '
            .Items.Clear()
            '
            .Items.Add("Non coesivo")
            ' Indices 0 to 2 map to NonCoesivo, Coesivo and Roccia for the sample stratigraphy,
            ' and back from the layer type for a real point.
            .Items.Add("Coesivo")
            .Items.Add("Roccia")
            '
            .SelectedIndex = 0
            '
            .EndUpdate()
            '
        End With
        '
        c_tool_usaspt.Checked = (g_db.ps2_nro > 0)
        '
        c_tool_usacpt.Checked = (g_db.pc2_nro > 0)
        '
        CtrAggiornaLista()
        '
        CtrAggiorna()
        '
    End Sub

    ''' <summary>
    ''' Rebuilds the items only when their count differs from ks2_nro; when the count matches, items
    ''' are kept and callers repaint with Invalidate, because the owner-draw handler is given g_db
    ''' on each draw.
    ''' </summary>
    Private Sub CtrAggiornaLista()
        '
        c_lstsks.BeginUpdate()
        '
        If (c_lstsks.Items.Count <> g_db.ks2_nro) Then
            '
            c_lstsks.Items.Clear()
            '
            For icon As Integer = 0 To g_db.ks2_nro - 1
                '
                c_lstsks.Items.Add(New PrxLstSchedaCalcolo(g_db, TipoSchedaCalcolo.Ks, icon))
                '
            Next
            '
        End If
        '
        '
        If (c_lstsks.SelectedIndex <> m_iks AndAlso m_iks >= 0 AndAlso m_iks < c_lstsks.Items.Count) Then
            ' Changing SelectedIndex raises SelectedIndexChanged, so callers hold
            ' m_DisattivaEvento; an m_iks outside the item range leaves the selection untouched.
            c_lstsks.SelectedIndex = m_iks
        End If
        '
        c_lstsks.EndUpdate()
        '
    End Sub

    ''' <summary>
    ''' Rebuilds the point and layer combos from g_db, builds the pile data for the current choice
    ''' and pushes options, data, methods and layer index into c_sks, ending with KsAggiorna.
    ''' </summary>
    Private Sub CtrAggiorna()

        Dim dp As GeoDatiPalo
        Dim oc As GeoPalo.OpzCalcolo

        ' The point selection is saved before the combo may be cleared, since Items.Clear resets
        ' SelectedIndex to -1.
        Dim ksp As Integer = c_tool_ipm.SelectedIndex

        '
        c_tool_ipm.BeginUpdate()
        '
        If (c_tool_ipm.Items.Count <> g_db.pm2_nro + 1) Then
            ' A count other than pm2_nro + 1 forces a full rebuild; otherwise names are rewritten
            ' in place so the selection survives a point rename.
            c_tool_ipm.Items.Clear()
            '
            c_tool_ipm.Items.Add("Palo FITTIZIO")
            '
            For ipm As Integer = 0 To g_db.pm2_nro - 1
                '
                c_tool_ipm.Items.Add(g_db.pm3_nome_punto_(ipm, True, True))
                '
            Next
            '
            '
        Else
            '
            c_tool_ipm.Items(0) = "Palo FITTIZIO"
            '
            For ipm As Integer = 0 To g_db.pm2_nro - 1
                '
                c_tool_ipm.Items.Item(ipm + 1) = g_db.pm3_nome_punto_(ipm, True, True)
            Next
            '
        End If
        '
        c_tool_ipm.EndUpdate()
        '
        If (ksp >= 0 AndAlso ksp < c_tool_ipm.Items.Count) Then
            ' The saved selection is restored when still in range.
            c_tool_ipm.SelectedIndex = ksp
        Else
            ' When it is out of range (for example -1 at first load), the fictitious pile is
            ' chosen.
            c_tool_ipm.SelectedIndex = 0
            ksp = -1
        End If
        '
        c_tool_istr.Enabled = (c_tool_ipm.SelectedIndex > 0)
        ' The layer combo is usable and visible only for a real point (index above 0).
        c_tool_istr.Visible = c_tool_istr.Enabled
        '
        c_tool_tipopal.Enabled = (c_tool_ipm.SelectedIndex < 1)
        c_tool_tipostr.Enabled = (c_tool_ipm.SelectedIndex < 1)
        '
        c_tool_usaspt.Enabled = (c_tool_ipm.SelectedIndex < 1)
        c_tool_usacpt.Enabled = (c_tool_ipm.SelectedIndex < 1)
        '
        ksp = c_tool_ipm.SelectedIndex - 1
        '
        Dim istr As Integer = c_tool_istr.SelectedIndex
        '
        If (ksp < 0) Then
            ' Fictitious pile: the layer list is emptied and istr becomes -1, which routes to the
            ' sample branch below.
            c_tool_istr.BeginUpdate()
            c_tool_istr.Items.Clear()
            c_tool_istr.EndUpdate()
            istr = -1
        Else
            '
            c_tool_istr.BeginUpdate()
            '
            If (c_tool_istr.Items.Count <> g_db.st2_strnro(g_db.pm2_ist(ksp))) Then
                '
                c_tool_istr.Items.Clear()
                '
                For jstr As Integer = 0 To g_db.st2_strnro(g_db.pm2_ist(ksp)) - 1
                    '
                    c_tool_istr.Items.Add(String.Format("{0}", jstr + 1) & g_db.tt3_nome_terreno_(g_db.st2_strtt(g_db.pm2_ist(ksp), jstr), True, True))
                    '
                Next
                '
            Else
                '
                For jstr As Integer = 0 To g_db.st2_strnro(g_db.pm2_ist(ksp)) - 1
                    '
                    c_tool_istr.Items(jstr) = String.Format("{0}", jstr + 1) & g_db.tt3_nome_terreno_(g_db.st2_strtt(g_db.pm2_ist(ksp), jstr), True, True)
                    '
                Next
                '
            End If
            '
            c_tool_istr.EndUpdate()
            '
            If (istr >= 0 AndAlso istr < c_tool_istr.Items.Count) Then
                ' Keeps the previous layer when still valid; otherwise the first layer, or -1 if
                ' the point has no layers. Each item text is the 1-based layer number followed by
                ' the soil name.
                c_tool_istr.SelectedIndex = istr
            Else
                If (c_tool_istr.Items.Count > 0) Then
                    c_tool_istr.SelectedIndex = 0
                    istr = 0
                Else
                    c_tool_istr.SelectedIndex = -1
                    istr = -1
                End If
                '
            End If
            '
            istr = c_tool_istr.SelectedIndex
            '

        End If

        '

        dp = Nothing
        ' Options are rebuilt on every refresh: calc_portata_imposta_opzioni fills them, then
        ' every UsaFs flag and UsaOpzSisma are switched off before oc reaches c_sks.
        oc = New GeoPalo.OpzCalcolo

        Calcoli.calc_portata_imposta_opzioni(oc)
        '
        oc.UsaFsAncoraggio = False
        oc.UsaFsAzioni = False
        oc.UsaFsPalo = False
        oc.UsaFsProve = False
        oc.UsaFsProveAncoraggio = False
        oc.UsaFsTerreno = False
        oc.UsaOpzSisma = False
        '
        If (ksp < 0 OrElse istr < 0) Then

            ' Taken for the fictitious pile and also for a real point without a selected layer;
            ' the sample pile and stratigraphy follow the two type combos.
            Dim dpf As IGeoPalo
            Dim stf As IGeoStratigrafia

            dpf = Nothing
            ' An index outside 0 to 4 leaves dpf as Nothing; every pile type gets the same numeric
            ' arguments.
            Select Case c_tool_tipopal.SelectedIndex
                Case 0
                    dpf = New PrxPaloEsempio(Geo.ModEsecPalo.Infisso, 0.0#, 800.0#, 60.0#)
                Case 1
                    dpf = New PrxPaloEsempio(Geo.ModEsecPalo.Trivellato, 0.0#, 800.0#, 60.0#)
                Case 2
                    dpf = New PrxPaloEsempio(Geo.ModEsecPalo.ACoclea, 0.0#, 800.0#, 60.0#)
                Case 3
                    dpf = New PrxPaloEsempio(Geo.ModEsecPalo.Micropalo, 0.0#, 800.0#, 60.0#)
                Case 4
                    dpf = New PrxPaloEsempio(Geo.ModEsecPalo.Avvitato, 0.0#, 800.0#, 60.0#)
            End Select
            '
            stf = Nothing
            ' An index outside 0 to 2 leaves stf as Nothing.
            Select Case c_tool_tipostr.SelectedIndex
                Case 0
                    stf = New PrxStratigrafiaEsempio(CategoriaTerreno.NonCoesivo, 0.0#, 1200.0#)
                Case 1
                    stf = New PrxStratigrafiaEsempio(CategoriaTerreno.Coesivo, 0.0#, 1200.0#)
                Case 2
                    stf = New PrxStratigrafiaEsempio(CategoriaTerreno.Roccia, 0.0#, 1200.0#)
            End Select

            '
            dp = New GeoDatiPalo(dpf, stf)
            '
            If (c_tool_usaspt.Checked) Then
                ' Sample test with two readings at Z 0 and Z -1200, with N1, N2 and N3 all 10 at
                ' both depths.
                Dim sp As GeoProvaSPT
                sp = New GeoProvaSPT
                sp.NumeroSondaggi = 2
                sp.Z(0) = 0.0#
                sp.N1(0) = 10.0#
                sp.N2(0) = 10.0#
                sp.N3(0) = 10.0#
                sp.Z(1) = -1200.0#
                sp.N1(1) = 10.0#
                sp.N2(1) = 10.0#
                sp.N3(1) = 10.0#
                dp.ProvaSPTAggiungi(sp)
                '
            End If

            '
            If (c_tool_usacpt.Checked) Then
                ' Sample test with two readings at Z 0 and Z -1200, with Qc 60 and Fs 6 at both
                ' depths.
                Dim cp As GeoProvaCPT
                cp = New GeoProvaCPT
                cp.NumeroSondaggi = 2
                cp.Z(0) = 0.0#
                cp.Qc(0) = 60.0#
                cp.Fs(0) = 6.0#
                cp.Z(1) = -1200.0#
                cp.Qc(1) = 60.0#
                cp.Fs(1) = 6.0#
                dp.ProvaCPTAggiungi(cp)
                '
            End If

        Else
            '
            '
            dp = Calcoli.calc_portata_crea_datipalo_(g_db, ksp)
            ' Real point: data is built from the project for point ksp and computed with oc, with
            ' errors routed to PattumieraErroriEsteso.
            dp.Calcola(oc, OmniaIS.Err.PattumieraErroriEsteso)

            ' The pile-type combo mirrors the project pile; a type not listed leaves it unchanged.
            ' The guard held by callers stops these assignments from refreshing again.
            Select Case dp.Palo.Tipo
                Case Geo.ModEsecPalo.Infisso
                    c_tool_tipopal.SelectedIndex = 0
                Case Geo.ModEsecPalo.Trivellato
                    c_tool_tipopal.SelectedIndex = 1
                Case Geo.ModEsecPalo.ACoclea
                    c_tool_tipopal.SelectedIndex = 2
                Case Geo.ModEsecPalo.Micropalo
                    c_tool_tipopal.SelectedIndex = 3
                Case Geo.ModEsecPalo.Avvitato
                    c_tool_tipopal.SelectedIndex = 4
            End Select

            ' A Sciolto layer selects index 0 when its category is NonCoesivo and index 1
            ' otherwise; a Lapideo layer selects 2; any other type, or a Nothing layer, leaves the
            ' combo unchanged.
            If (dp.StTerreno(istr) IsNot Nothing) Then
                If (dp.StTerreno(istr).Tipo = Geo.TipoTerreno.Sciolto) Then
                    '
                    If (dp.StTerreno(istr).ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.NonCoesivo) Then
                        c_tool_tipostr.SelectedIndex = 0
                    Else
                        c_tool_tipostr.SelectedIndex = 1
                    End If
                    '
                ElseIf (dp.StTerreno(istr).Tipo = Geo.TipoTerreno.Lapideo) Then
                    '
                    c_tool_tipostr.SelectedIndex = 2
                    '
                End If
            End If

            ' The checkboxes show whether the point data holds any SPT and CPT records.
            If (dp.ProvaSPTNumero > 0) Then
                c_tool_usaspt.Checked = True
            Else
                c_tool_usaspt.Checked = False
            End If

            If (dp.ProvaCPTNumero > 0) Then
                c_tool_usacpt.Checked = True
            Else
                c_tool_usacpt.Checked = False
            End If

        End If
        '
        c_dessez.Text = g_db.ks2_desc(m_iks)
        ' Options are set before data; ks3_scrivi_insmetodi is then called with the current card
        ' and c_sks.KsMetodi, the counterpart of ks3_leggi_insmetodi in c_sks_ISDatoCambiato.
        c_sks.KsOpzioniCalcolo = oc
        c_sks.KsDatiPalo = dp
        g_db.ks3_scrivi_insmetodi(m_iks, c_sks.KsMetodi)

        ' Without a layer, c_sks gets layer 0.
        If (istr < 0) Then
            c_sks.KsIndiceStrato = 0
        Else
            c_sks.KsIndiceStrato = istr
        End If
        ' Recalculation runs last, after every input has been assigned.
        c_sks.KsAggiorna(True)
        '
    End Sub

    ''' <summary>
    ''' Tracks the window state in m_wsold.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        '
        MyBase.OnResize(e)
        '
        If (Me.WindowState <> m_wsold) Then
            '
            m_wsold = Me.WindowState
            '
        End If
        '
    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)
        '
        MyBase.OnResizeEnd(e)
        '
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        '
        MyBase.OnKeyDown(e)
        '
        If (m_DisattivaEvento) Then
            ' Ignored while a refresh is in progress.
            Exit Sub
        End If
        '
        If (e.KeyCode = Keys.Escape AndAlso c_cmd_coda.Numero > 0) Then
            ' Escape closes or cancels the current command, but only while the queue holds
            ' commands.
            c_cmd_coda.ChiudiOAnnulla(True)
        End If
        '
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        '
        MyBase.OnClosing(e)
        '

    End Sub

    ''' <summary>
    ''' Enter commits the description to the current card; other keys only edit the text.
    ''' </summary>
    Private Sub c_dessez_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_dessez.KeyDown
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        If (e.KeyCode <> Keys.Enter) Then
            Exit Sub
        End If
        '
        g_db.ks2_desc(m_iks) = c_dessez.Text
        '
        m_DisattivaEvento = True
        ' The list count is unchanged by a rename, so Invalidate is needed to repaint the
        ' owner-drawn item with the new text.
        CtrAggiorna()
        c_lstsks.Invalidate()
        m_DisattivaEvento = False
        '
    End Sub

    ''' <summary>
    ''' Leaving the box commits the description the same way, so an edit is kept even without Enter.
    ''' </summary>
    Private Sub c_dessez_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_dessez.Leave
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        g_db.ks2_desc(m_iks) = c_dessez.Text
        '
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lstsks.Invalidate()
        m_DisattivaEvento = False
        '
    End Sub

    Private Sub c_lstsks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstsks.SelectedIndexChanged
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        m_iks = c_lstsks.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        '
    End Sub

    Private Sub c_lstsks_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_lstsks.DrawItem
        '
        WinCtr.sks_drawitem(g_db, sender, e)
        '
    End Sub

    Private Sub c_lstsks_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstsks.Resize
        ' Owner-drawn items are repainted for the new size.
        c_lstsks.Invalidate()
    End Sub

    ''' <summary>
    ''' Starts a copy drag of the selected card only while the left button is held and the pointer
    ''' has left the list's client area.
    ''' </summary>
    Private Sub c_lstsks_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_lstsks.MouseMove
        '
        If (e.Button <> MouseButtons.Left) Then
            Exit Sub
        End If
        '
        If (c_lstsks.SelectedIndex < 0) Then
            Exit Sub
        End If
        '
        If (c_lstsks.ClientRectangle.Contains(e.X, e.Y)) Then
            Exit Sub
        End If
        '
        Dim dobj As DataObject
        dobj = New DataObject()
        '
        dobj.SetData(GetType(PrxLstSchedaCalcolo), c_lstsks.SelectedItem)
        '
        Dim rc As DragDropEffects
        rc = DragDropEffects.Copy
        rc = c_lstsks.DoDragDrop(dobj, rc)
        '
    End Sub

    ''' <summary>
    ''' Edits made in c_sks are stored back into the current card; skipped during refresh, when
    ''' CtrAggiorna itself is pushing data into c_sks.
    ''' </summary>
    Private Sub c_sks_ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_sks.ISDatoCambiato
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        g_db.ks3_leggi_insmetodi(m_iks, c_sks.KsMetodi)
        '
    End Sub


    ''' <summary>
    ''' A nonzero return means no card was added; otherwise the new card is last, so m_iks becomes
    ''' ks2_nro - 1 and the list is rebuilt because its count changed.
    ''' </summary>
    Private Sub c_bt_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_agg.Click
        '
        If (g_db.db3_aggiungi_schedaks() <> 0) Then
            MessageBox.Show("Raggiunto il numero massimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        '
        m_iks = g_db.ks2_nro - 1
        '
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lstsks.Invalidate()
        m_DisattivaEvento = False
        '
    End Sub

    ''' <summary>
    ''' The copy of the current card is appended, and selection moves to it as the last card.
    ''' </summary>
    Private Sub c_bt_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_dup.Click
        '
        If (g_db.db3_duplica_schedaks(m_iks) <> 0) Then
            MessageBox.Show("Raggiunto il numero massimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        '
        m_iks = g_db.ks2_nro - 1
        '
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lstsks.Invalidate()
        m_DisattivaEvento = False
        '
    End Sub

    ''' <summary>
    ''' At least one card must remain; a card that pm3_schedaks_utilizzata_ reports as used asks for
    ''' confirmation first.
    ''' </summary>
    Private Sub c_bt_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_eli.Click
        '
        If (g_db.ks2_nro <= 1) Then
            MessageBox.Show("Raggiunto il numero minimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        '
        If (g_db.pm3_schedaks_utilizzata_(m_iks)) Then
            If (MessageBox.Show("Attenzione: la scheda è utilizzata dal progetto. Eliminarla comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
                Exit Sub
            End If
        End If
        '
        g_db.db3_elimina_schedaks(m_iks)
        '
        m_iks = g_db.ks2_nro - 1
        '
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lstsks.Invalidate()
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
        '
    End Sub

    ''' <summary>
    ''' After confirmation every card is removed through db3_svuota_schedeks, and selection returns
    ''' to card 0.
    ''' </summary>
    Private Sub c_bt_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_svu.Click
        '
        If (MessageBox.Show("Eliminare tutte le schede?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No) Then
            Exit Sub
        End If
        '
        g_db.db3_svuota_schedeks()
        '
        m_iks = 0
        '
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lstsks.Invalidate()
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
        '
    End Sub

    '

    Private Sub m_stru_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru.DropDownOpening
        '
        If (c_cmd_coda.Numero > 0) Then
            m_stru_cmdannult.Enabled = True
            m_stru_cmdanntut.Enabled = True
        Else
            m_stru_cmdannult.Enabled = False
            m_stru_cmdanntut.Enabled = False
        End If
        '
    End Sub

    Private Sub m_stru_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_calcola.Click
        ' Menu items forward to the matching toolbar handlers, so both paths share one behaviour.
        c_tool_calcola_Click(sender, e)
    End Sub

    Private Sub c_tool_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_calcola.Click
        ' Calculation is run by the main form with argument False.
        m_prc.ProgEseguiCalcolo(False)
    End Sub

    Private Sub m_stru_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_esci.Click
        c_tool_esci_Click(sender, e)
    End Sub

    Private Sub c_tool_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_esci.Click
        Me.Close()
    End Sub

    Private Sub m_stru_cmdannult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdannult.Click
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.ChiudiOAnnulla(True)
    End Sub

    Private Sub m_stru_cmdanntut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdanntut.Click
        If (c_cmd_coda.Numero > 0) Then c_cmd_coda.AnnullaTutto(True)
    End Sub

    Private Sub m_sch_elidop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_sch_elidop.Click
        c_tool_elidop_Click(sender, e)
    End Sub

    ''' <summary>
    ''' After duplicates are removed, m_iks is clamped into 0 to ks2_nro - 1; for example 7 with 5
    ''' cards left becomes 4, and 0 cards gives -1, raised to 0.
    ''' </summary>
    Private Sub c_tool_elidop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_elidop.Click
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        g_db.db3_elimina_schedeks_duplicate()
        '
        If (m_iks >= g_db.ks2_nro) Then
            m_iks = g_db.ks2_nro - 1
        End If
        '
        If (m_iks < 0) Then
            m_iks = 0
        End If
        '
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        m_DisattivaEvento = False
        '
    End Sub

    Private Sub m_sch_elinut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_sch_elinut.Click
        c_tool_elinut_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Same clamping as for duplicates, after db3_elimina_schedeks_inutilizzate runs.
    ''' </summary>
    Private Sub c_tool_elinut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_elinut.Click
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        g_db.db3_elimina_schedeks_inutilizzate()
        '
        If (m_iks >= g_db.ks2_nro) Then
            m_iks = g_db.ks2_nro - 1
        End If
        '
        If (m_iks < 0) Then
            m_iks = 0
        End If
        '
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        m_DisattivaEvento = False
        '
    End Sub

    ''' <summary>
    ''' After confirmation, writes m_iks into pm2_isks for every layer of every point; a point's
    ''' layer count comes from its stratigraphy via pm2_ist, so points with 3 and 4 layers get 7
    ''' writes.
    ''' </summary>
    Private Sub m_sch_asstut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_sch_asstut.Click

        If (m_iks < 0) Then
            Exit Sub
        End If
        '
        If (MessageBox.Show("Assegnare la scheda selezionata a tutti i punti" & System.Environment.NewLine & _
                            "(tutti i pali, tutti gli strati)?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                            <> Windows.Forms.DialogResult.Yes) Then
            Exit Sub
        End If
        '
        Dim istr As Integer
        Dim isc As Integer

        For ipm As Integer = 0 To g_db.pm2_nro - 1
            isc = g_db.pm2_ist(ipm)
            For istr = 0 To g_db.st2_strnro(isc) - 1
                g_db.pm2_isks(ipm, istr) = m_iks
            Next
        Next
        '
        'aggiorna
        '
        m_DisattivaEvento = True
        c_lstsks.Invalidate()
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)

    End Sub

    ''' <summary>
    ''' The dialog returns points and layer flags; for each chosen point only its own layers 0 to
    ''' st2_strnro - 1 are checked, so a ticked index beyond a point's count changes nothing for it.
    ''' </summary>
    Private Sub m_sch_asssel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_sch_asssel.Click
        '
        If (m_iks < 0) Then
            Exit Sub
        End If
        '
        Dim dlg As DlgSelezionaPali

        dlg = New DlgSelezionaPali()
        ' The Using block disposes the dialog whichever way it closes.
        Using dlg
        dlg.DlgMostraStrati = True
        '
        If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then

            Dim ipms() As Integer
            '
            ipms = dlg.ListaPuntiMagliaSelezionati()
            '
            Dim isc As Integer
            Dim str As Integer

            For ip As Integer = 0 To ipms.Length - 1
                isc = g_db.pm2_ist(ipms(ip))
                For str = 0 To g_db.st2_strnro(isc) - 1
                    If (dlg.StratoSelezionato(str)) Then
                        g_db.pm2_isks(ipms(ip), str) = m_iks
                    End If
                Next
            Next
            '
            'aggiorna
            '
            m_DisattivaEvento = True
            c_lstsks.Invalidate()
            m_DisattivaEvento = False
            '   
            m_prc.OFAggiorna(Me)

        End If
        End Using
        '

    End Sub

    '

    Private Sub c_tool_ipm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_ipm.SelectedIndexChanged
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        '
    End Sub

    Private Sub c_tool_istr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_istr.SelectedIndexChanged
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        '
    End Sub

    Private Sub c_tool_tipopal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_tipopal.SelectedIndexChanged
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        '
    End Sub

    Private Sub c_tool_tipostr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_tipostr.SelectedIndexChanged
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        '
    End Sub
    Private Sub c_tool_usaspt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_usaspt.CheckedChanged
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        '
    End Sub
    Private Sub c_tool_usacpt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_usacpt.CheckedChanged
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        '
    End Sub

    ''' <summary>
    ''' Keystrokes in the input box go to the command queue together with the current text.
    ''' </summary>
    Private Sub c_tool_inp_txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_tool_inp_txt.KeyDown
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        c_cmd_coda.DatiKeyDown(sender, e, c_tool_inp_txt.Text)
        '
    End Sub

    Private Sub c_tool_inp_txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles c_tool_inp_txt.KeyPress
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        If (Asc(e.KeyChar) = 27) Then
            m_stru_cmdannult_Click(sender, e)
        End If
        '
    End Sub

    ''' <summary>
    ''' After a command runs, controls and list are refreshed under the guard, then the main form is
    ''' notified outside it.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        m_DisattivaEvento = True
        '
        CtrAggiorna()
        c_lstsks.Invalidate()
        '
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
        '
    End Sub

    ''' <summary>
    ''' Shows the queue's current prompt; an empty title and empty text together mean no active
    ''' command, which restores the idle labels and grey icon.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        '
        If (m_DisattivaEvento) Then
            Exit Sub
        End If
        '
        m_DisattivaEvento = True
        '
        If (e.Titolo = String.Empty AndAlso e.Testo = String.Empty) Then
            '
            c_tool_inp_lab.Text = "Nessun comando attivo."
            c_tool_inp_lab.Image = Nothing
            c_tool_inp_txt.Text = String.Empty
            c_status_cmdtitolo.Text = "Nessun comando attivo."
            c_status_cmdtitolo.Image = WinCtr.RisPallaGrigia()
            c_status_cmdtesto.Text = String.Empty
            c_status_cmdtesto.Image = Nothing
            '
        Else
            '
            c_tool_inp_lab.Text = e.Testo
            c_tool_inp_lab.Image = WinCtr.RisPallaBlu()
            c_tool_inp_txt.SelectAll()
            c_status_cmdtitolo.Text = e.Titolo
            c_status_cmdtitolo.Image = WinCtr.RisPallaVerde()
            c_status_cmdtesto.Text = e.Testo
            c_status_cmdtesto.Image = WinCtr.RisPallaBlu()
            '
        End If
        '
        If (c_cmd_coda.Numero > 0) Then
            ' While commands are queued the input strip is placed again just right of the toolbar,
            ' shown and focused; otherwise it is hidden.
            c_tool_inp.Location = New System.Drawing.Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
            c_tool_inp.Visible = True
            c_tool_inp_txt.Focus()
        Else
            c_tool_inp.Visible = False
        End If
        '
        m_DisattivaEvento = False
        '
    End Sub

#End Region

End Class
