' Lets the user edit the list of qb calculation sheets held in g_db, preview the selected sheet,
' and assign it to points and layers of the project. CtrAggiornaLista keeps the list box in step
' with g_db, and CtrAggiorna builds the preview data. That data is either a sample made from the
' toolbar choices (entry 0 of c_tool_ipm) or the computed data of a real point. m_iqb holds the
' current sheet index and is shared by every handler. Every refresh runs with m_DisattivaEvento
' set, so control changes made by code do not re-enter the handlers. Handlers that change sheets
' or assignments then call m_prc.OFAggiorna so the main window refreshes too.
Imports OmniaIS
Imports OmniaIS.Geo

Public Class FormSchedeQb
    ''' <summary>
    ''' Starts True so the change events raised while New fills and selects the controls are
    ''' ignored. Every handler sets it True around its refresh and clears it afterwards.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' Last window state seen by OnResize, updated only when the state changes.
    ''' </summary>
    Private m_wsold As FormWindowState = Me.WindowState
    ''' <summary>
    ''' Index of the current sheet in the g_db qb arrays. The description box, the method set and
    ''' the assign commands all use it, and the handlers keep it between 0 and qb2_nro - 1.
    ''' </summary>
    Private m_iqb As Integer
    ''' <summary>
    ''' Set through FormPrincipale. The delete, empty, assign, calculate and command-executed
    ''' handlers call it directly, so it must be assigned before any of them can run.
    ''' </summary>
    Private m_prc As Principale

    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' When global flag 3 is set, the form opens maximized.
        If g_dp.ParGlo(0).ParBoolean(3) Then
            Me.WindowState = FormWindowState.Maximized
        End If
        ' Puts the command toolbar just under the menu and the input toolbar to its right.
        ' IsCmdRichiesta repeats the same rule each time it shows the input bar.
        c_tool.Location() = New Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
        c_tool_inp.Location() = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)
        ' m_iqb must be valid before CtrImposta, because CtrAggiorna reads g_db.qb2_desc(m_iqb).
        m_iqb = 0
        CtrImposta()

        ' Events are turned on only after all the initial filling is done.
        m_DisattivaEvento = False
        ' When global flag 4 is set, fonts are rescaled from a 96 DPI base.
        If g_dp.ParGlo(0).ParBoolean(4) Then
            WGui.ScalaFontDpi(Me, 96)
        End If
    End Sub

    Friend Property FormPrincipale() As Principale
        Get
            Return m_prc
        End Get
        Set(ByVal Value As Principale)
            m_prc = Value
        End Set
    End Property

    ''' <summary>
    ''' Called from outside after shared data change. It rebuilds the list when the sheet count
    ''' differs, rebuilds the preview, and repaints the owner-drawn items so they show new texts.
    ''' </summary>
    Friend Sub OFAggiorna()
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lstsqb.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Selects point ipm and shows the sheet assigned to the first of its layers that passes
    ''' palo_in_strato_base_. Nothing changes if ipm is negative or no layer passes.
    ''' </summary>
    Friend Sub ImpostaPuntoMaglia(ByVal ipm As Integer)
        If ipm < 0 Then Exit Sub
        Dim j As Integer = -1
        Dim i As Integer
        ' The layer count comes from the stratigraphy linked to the point through pm2_ist.
        For i = 0 To g_db.st2_strnro(g_db.pm2_ist(ipm)) - 1
            If palo_in_strato_base_(g_db, ipm, i) Then
                j = i
                Exit For
            End If
        Next i
        If j < 0 Then Exit Sub
        m_DisattivaEvento = True
        ' Entry 0 of the combo is the sample, so point 2 sits at index 3.
        c_tool_ipm.SelectedIndex = ipm + 1
        m_iqb = g_db.pm3_schedaqb_(ipm, j)
        CtrAggiornaLista()
        CtrAggiorna()
        ' The resistance view is shown only after options and data have been passed to c_sqb.
        c_sqb.QbVisualizzaResistenza()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Sets up the controls once. The item order of both combos must match the Select Case branches
    ''' in CtrAggiorna.
    ''' </summary>
    Private Sub CtrImposta()
        c_tool_inp.Visible = False
        c_status_cmdtitolo.Text = "Nessun comando attivo."
        c_status_cmdtitolo.Image = RisPallaGrigia()

        c_tool_tipopal.BeginUpdate()
        c_tool_tipopal.Items.Clear()
        c_tool_tipopal.Items.Add("Infisso")
        c_tool_tipopal.Items.Add("Trivellato")
        c_tool_tipopal.Items.Add("A elica continua")
        c_tool_tipopal.Items.Add("Micropalo")
        c_tool_tipopal.Items.Add("Avvitato")
        c_tool_tipopal.SelectedIndex = 0
        c_tool_tipopal.EndUpdate()
        c_tool_tipostr.BeginUpdate()
        c_tool_tipostr.Items.Clear()
        c_tool_tipostr.Items.Add("Non coesivo")
        c_tool_tipostr.Items.Add("Coesivo")
        c_tool_tipostr.Items.Add("Roccia")
        c_tool_tipostr.SelectedIndex = 0
        c_tool_tipostr.EndUpdate()

        ' The sample's SPT and CPT boxes start checked when g_db.ps2_nro or g_db.pc2_nro is
        ' positive.
        c_tool_usaspt.Checked = (g_db.ps2_nro > 0)
        c_tool_usacpt.Checked = (g_db.pc2_nro > 0)

        CtrAggiornaLista()
        CtrAggiorna()
    End Sub

    ''' <summary>
    ''' Rebuilds the items only when their count differs from qb2_nro, so a renamed sheet just needs
    ''' a repaint. Each item is a proxy holding g_db and an index, which the draw handler reads at
    ''' paint time.
    ''' </summary>
    Private Sub CtrAggiornaLista()
        c_lstsqb.BeginUpdate()
        If c_lstsqb.Items.Count <> g_db.qb2_nro Then
            c_lstsqb.Items.Clear()
            Dim i As Integer
            For i = 0 To g_db.qb2_nro - 1
                c_lstsqb.Items.Add(New PrxLstSchedaCalcolo(g_db, TipoSchedaCalcolo.Qb, i))
            Next i
        End If
        ' Selecting m_iqb raises SelectedIndexChanged. Callers hold m_DisattivaEvento, so m_iqb is
        ' not overwritten. Example: after an add, m_iqb = qb2_nro - 1 selects the new last item.
        If c_lstsqb.SelectedIndex <> m_iqb _
            AndAlso m_iqb >= 0 AndAlso m_iqb < c_lstsqb.Items.Count Then
            c_lstsqb.SelectedIndex = m_iqb
        End If
        c_lstsqb.EndUpdate()
    End Sub

    ''' <summary>
    ''' Builds the GeoDatiPalo shown by c_sqb. Index 0 builds a sample from the toolbar choices.
    ''' Index k uses point k - 1: its data are computed and the toolbar is synced to them. Then the
    ''' description, options, data and method set are passed to c_sqb.
    ''' </summary>
    Private Sub CtrAggiorna()
        Dim i As Integer
        Dim j As Integer
        Dim dtp As GeoDatiPalo = Nothing
        Dim ops As New GeoPalo.OpzCalcolo

        ' Keeps the current selection so it can be restored after the items are refilled.
        i = c_tool_ipm.SelectedIndex
        c_tool_ipm.BeginUpdate()
        ' The count is points + 1 because of the sample entry. When the count already matches,
        ' texts are replaced in place so the selection survives.
        If c_tool_ipm.Items.Count <> g_db.pm2_nro + 1 Then
            c_tool_ipm.Items.Clear()
            c_tool_ipm.Items.Add("Palo FITTIZIO")
            For j = 0 To g_db.pm2_nro - 1
                c_tool_ipm.Items.Add(g_db.pm3_nome_punto_(j, True, True))
            Next j
        Else
            c_tool_ipm.Items(0) = "Palo FITTIZIO"
            For j = 0 To g_db.pm2_nro - 1
                c_tool_ipm.Items(j + 1) = g_db.pm3_nome_punto_(j, True, True)
            Next j
        End If
        c_tool_ipm.EndUpdate()
        ' A selection that is out of range falls back to the sample entry. This covers -1 on the
        ' first call and points removed since the last refresh.
        If i >= 0 AndAlso i < c_tool_ipm.Items.Count Then
            c_tool_ipm.SelectedIndex = i
        Else
            c_tool_ipm.SelectedIndex = 0
            i = -1
        End If
        ' The sample settings can be edited only for entry 0. For a real point they only mirror
        ' its data.
        c_tool_tipopal.Enabled = (c_tool_ipm.SelectedIndex < 1)
        c_tool_tipostr.Enabled = (c_tool_ipm.SelectedIndex < 1)
        c_tool_usaspt.Enabled = (c_tool_ipm.SelectedIndex < 1)
        c_tool_usacpt.Enabled = (c_tool_ipm.SelectedIndex < 1)

        ' Turns the combo index into a point index, e.g. 0 gives -1 (sample) and 3 gives point 2.
        i = c_tool_ipm.SelectedIndex - 1
        ' Starts from the project's calculation options, then turns off every UsaFs flag and
        ' UsaOpzSisma for the preview.
        calc_portata_imposta_opzioni(ops)
        ops.UsaFsAncoraggio = False
        ops.UsaFsAzioni = False
        ops.UsaFsPalo = False
        ops.UsaFsProve = False
        ops.UsaFsProveAncoraggio = False
        ops.UsaFsTerreno = False
        ops.UsaOpzSisma = False
        If i < 0 Then
            ' The branch follows the tipopal order set in CtrImposta. Each branch passes the same
            ' numbers and differs only in ModEsecPalo.
            Dim pl As IGeoPalo = Nothing
            Select Case c_tool_tipopal.SelectedIndex
                Case 0
                    pl = New PrxPaloEsempio(ModEsecPalo.Infisso, 0, 800.0, 60.0)
                Case 1
                    pl = New PrxPaloEsempio(ModEsecPalo.Trivellato, 0, 800.0, 60.0)
                Case 2
                    pl = New PrxPaloEsempio(ModEsecPalo.AElicaContinua, 0, 800.0, 60.0)
                Case 3
                    pl = New PrxPaloEsempio(ModEsecPalo.Micropalo, 0, 800.0, 60.0)
                Case 4
                    pl = New PrxPaloEsempio(ModEsecPalo.Avvitato, 0, 800.0, 60.0)
            End Select
            ' The branch follows the tipostr order set in CtrImposta, with the same depth numbers
            ' in every case.
            Dim st As IGeoStratigrafia = Nothing
            Select Case c_tool_tipostr.SelectedIndex
                Case 0
                    st = New PrxStratigrafiaEsempio(CategoriaTerreno.NonCoesivo, 0, 1200.0)
                Case 1
                    st = New PrxStratigrafiaEsempio(CategoriaTerreno.Coesivo, 0, 1200.0)
                Case 2
                    st = New PrxStratigrafiaEsempio(CategoriaTerreno.Roccia, 0, 1200.0)
            End Select
            dtp = New GeoDatiPalo(pl, st)
            ' The sample SPT has two entries with equal values, at Z 0 and Z -1200.0.
            If c_tool_usaspt.Checked Then
                Dim spt As New GeoProvaSPT
                spt.NumeroSondaggi = 2
                spt.Z(0) = -0
                spt.N1(0) = 10
                spt.N2(0) = 10
                spt.N3(0) = 10
                spt.Z(1) = -1200.0
                spt.N1(1) = 10
                spt.N2(1) = 10
                spt.N3(1) = 10
                dtp.ProvaSPTAggiungi(spt)
            End If
            ' The sample CPT is built the same way as the SPT: two equal entries at Z 0 and
            ' -1200.0.
            If c_tool_usacpt.Checked Then
                Dim cpt As New GeoProvaCPT
                cpt.NumeroSondaggi = 2
                cpt.Z(0) = -0
                cpt.Qc(0) = 60
                cpt.Fs(0) = 6
                cpt.Z(1) = -1200.0
                cpt.Qc(1) = 60
                cpt.Fs(1) = 6
                dtp.ProvaCPTAggiungi(cpt)
            End If
        Else
            ' The real point's data are computed first, so Palo.Tipo, PaQc1 and QcStrato are read
            ' after Calcola. Errors go to PattumieraErroriEsteso.
            dtp = calc_portata_crea_datipalo_(g_db, i)
            dtp.Calcola(ops, OmniaIS.Err.PattumieraErroriEsteso)
            ' Every caller of CtrAggiorna sets m_DisattivaEvento, so syncing the combos here does
            ' not trigger another refresh.
            Select Case dtp.Palo.Tipo
                Case ModEsecPalo.Infisso
                    c_tool_tipopal.SelectedIndex = 0
                Case ModEsecPalo.Trivellato
                    c_tool_tipopal.SelectedIndex = 1
                Case ModEsecPalo.AElicaContinua
                    c_tool_tipopal.SelectedIndex = 2
                Case ModEsecPalo.Micropalo
                    c_tool_tipopal.SelectedIndex = 3
                Case ModEsecPalo.Avvitato
                    c_tool_tipopal.SelectedIndex = 4
            End Select
            ' The layer at PaQc1 sets the stratum choice. Incoherent SU gives 0, other SU gives 1,
            ' and Roccia gives 2. Other types, a negative PaQc1 or a missing layer leave the combo
            ' as it was.
            If dtp.PaQc1 >= 0 AndAlso dtp.QcStrato(dtp.PaQc1) IsNot Nothing Then
                If dtp.QcStrato(dtp.PaQc1).Tipo = TipoTerreno.SU Then
                    If dtp.QcStrato(dtp.PaQc1).ClasseTerreno.Categoria = GeoClasseTerreno.SUCategoria.Incoerente Then
                        c_tool_tipostr.SelectedIndex = 0
                    Else
                        c_tool_tipostr.SelectedIndex = 1
                    End If
                ElseIf dtp.QcStrato(dtp.PaQc1).Tipo = TipoTerreno.Roccia Then
                    c_tool_tipostr.SelectedIndex = 2
                End If
            End If
            ' The checkboxes show whether the point has any SPT or CPT data.
            If dtp.ProvaSPTNumero > 0 Then
                c_tool_usaspt.Checked = True
            Else
                c_tool_usaspt.Checked = False
            End If
            If dtp.ProvaCPTNumero > 0 Then
                c_tool_usacpt.Checked = True
            Else
                c_tool_usacpt.Checked = False
            End If
        End If

        ' Options and data must reach c_sqb before QbAggiorna(True). The sheet's method set is
        ' exchanged with c_sqb.QbMetodi here, and ISDatoCambiato uses the matching leggi call.
        c_dessez.Text = g_db.qb2_desc(m_iqb)
        c_sqb.QbOpzioniCalcolo = ops
        c_sqb.QbDatiPalo = dtp
        g_db.qb3_scrivi_insmetodi(m_iqb, c_sqb.QbMetodi)
        c_sqb.QbAggiorna(True)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        If Me.WindowState <> m_wsold Then
            m_wsold = Me.WindowState
        End If
    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)
        MyBase.OnResizeEnd(e)
    End Sub

    ''' <summary>
    ''' Escape closes or cancels the active command, but only when the command queue holds one.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If m_DisattivaEvento Then Exit Sub
        If e.KeyCode = Keys.Escape Then
            If c_cmd_coda.Numero > 0 Then
                c_cmd_coda.ChiudiOAnnulla(True)
            End If
        End If
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
    End Sub

    ''' <summary>
    ''' Enter saves the description into the current sheet. The list is repainted rather than
    ''' rebuilt, because its count is unchanged.
    ''' </summary>
    Private Sub c_dessez_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_dessez.KeyDown
        If m_DisattivaEvento Then Exit Sub
        If e.KeyCode <> Keys.Enter Then Exit Sub
        g_db.qb2_desc(m_iqb) = c_dessez.Text
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lstsqb.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Leaving the box saves the text the same way as Enter, so an edit is kept without pressing
    ''' it.
    ''' </summary>
    Private Sub c_dessez_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_dessez.Leave
        If m_DisattivaEvento Then Exit Sub
        g_db.qb2_desc(m_iqb) = c_dessez.Text
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lstsqb.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Only a selection made by the user reaches here, because programmatic selection in
    ''' CtrAggiornaLista runs under the guard.
    ''' </summary>
    Private Sub c_lstsqb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstsqb.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_iqb = c_lstsqb.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Drawing is delegated to sqb_drawitem, which reads the current g_db contents.
    ''' </summary>
    Private Sub c_lstsqb_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_lstsqb.DrawItem
        sqb_drawitem(g_db, sender, e)
    End Sub

    ''' <summary>
    ''' Repaints the whole list after a resize, so drawn items fit the new width.
    ''' </summary>
    Private Sub c_lstsqb_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstsqb.Resize
        c_lstsqb.Invalidate()
    End Sub

    ''' <summary>
    ''' A drag starts only while the left button is held, a sheet is selected and the pointer has
    ''' left the list's client area. The data are keyed by the PrxLstSchedaCalcolo type and offered
    ''' as a copy.
    ''' </summary>
    Private Sub c_lstsqb_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_lstsqb.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If c_lstsqb.SelectedIndex < 0 Then Exit Sub
        If c_lstsqb.ClientRectangle.Contains(e.X, e.Y) Then Exit Sub
        Dim data As New DataObject
        data.SetData(GetType(PrxLstSchedaCalcolo), c_lstsqb.SelectedItem)
        Dim effect As DragDropEffects = DragDropEffects.Copy
        effect = c_lstsqb.DoDragDrop(data, effect)
    End Sub

    ''' <summary>
    ''' When c_sqb reports a change, its method set is stored back into the current sheet.
    ''' </summary>
    Private Sub c_sqb_ISDatoCambiato(ByVal sender As Object, ByVal e As EventArgs) Handles c_sqb.ISDatoCambiato
        If m_DisattivaEvento Then Exit Sub
        g_db.qb3_leggi_insmetodi(m_iqb, c_sqb.QbMetodi)
    End Sub

    ''' <summary>
    ''' A True return from the add call means the limit was reached. Otherwise the new sheet is
    ''' last, so qb2_nro - 1 selects it.
    ''' </summary>
    Private Sub c_bt_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_agg.Click
        If g_db.db3_aggiungi_schedaqb() Then
            MessageBox.Show("Raggiunto il numero massimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        m_iqb = g_db.qb2_nro - 1
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lstsqb.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Same flow as add, but copies the current sheet. The copy is taken as last.
    ''' </summary>
    Private Sub c_bt_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_dup.Click
        If g_db.db3_duplica_schedaqb(m_iqb) Then
            MessageBox.Show("Raggiunto il numero massimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        m_iqb = g_db.qb2_nro - 1
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lstsqb.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' At least one sheet must remain. If the project uses this sheet, the user must confirm. The
    ''' last remaining sheet becomes current and the main window is refreshed, since assignments may
    ''' have changed.
    ''' </summary>
    Private Sub c_bt_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_eli.Click
        If g_db.qb2_nro <= 1 Then
            MessageBox.Show("Raggiunto il numero minimo di schede.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If g_db.pm3_schedaqb_utilizzata_(m_iqb) Then
            If MessageBox.Show("Attenzione: la scheda è utilizzata dal progetto. Eliminarla comunque?", _
                       g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        g_db.db3_elimina_schedaqb(m_iqb)
        m_iqb = g_db.qb2_nro - 1
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lstsqb.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' After emptying, index 0 becomes current and the main window is refreshed.
    ''' </summary>
    Private Sub c_bt_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_svu.Click
        If MessageBox.Show("Eliminare tutte le schede?", _
                   g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        g_db.db3_svuota_schedeqb()
        m_iqb = 0
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lstsqb.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' The cancel-last and cancel-all menu items are enabled only when the command queue is not
    ''' empty.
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
    ''' Menu and toolbar share one handler for calculate and for exit.
    ''' </summary>
    Private Sub m_stru_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_calcola.Click
        c_tool_calcola_Click(sender, e)
    End Sub

    Private Sub c_tool_calcola_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_calcola.Click
        m_prc.ProgEseguiCalcolo(False)
    End Sub

    Private Sub m_stru_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_esci.Click
        c_tool_esci_Click(sender, e)
    End Sub

    Private Sub c_tool_esci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_esci.Click
        Me.Close()
    End Sub

    Private Sub m_stru_cmdannult_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles m_stru_cmdannult.Click
        If c_cmd_coda.Numero > 0 Then
            c_cmd_coda.ChiudiOAnnulla(True)
        End If
    End Sub

    Private Sub m_stru_cmdanntut_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles m_stru_cmdanntut.Click
        If c_cmd_coda.Numero > 0 Then
            c_cmd_coda.AnnullaTutto(True)
        End If
    End Sub

    Private Sub m_sch_elidop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_sch_elidop.Click
        c_tool_elidop_Click(sender, e)
    End Sub

    ''' <summary>
    ''' After duplicates are removed, m_iqb is clamped. For example, 5 with 4 sheets left becomes 3,
    ''' and no sheets left gives 0.
    ''' </summary>
    Private Sub c_tool_elidop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_elidop.Click
        If m_DisattivaEvento Then Exit Sub
        g_db.db3_elimina_schedeqb_duplicate()
        If m_iqb >= g_db.qb2_nro Then m_iqb = g_db.qb2_nro - 1
        If m_iqb < 0 Then m_iqb = 0
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub m_sch_elinut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_sch_elinut.Click
        c_tool_elinut_Click(sender, e)
    End Sub

    Private Sub c_tool_elinut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_elinut.Click
        If m_DisattivaEvento Then Exit Sub
        g_db.db3_elimina_schedeqb_inutilizzate()
        If m_iqb >= g_db.qb2_nro Then m_iqb = g_db.qb2_nro - 1
        If m_iqb < 0 Then m_iqb = 0
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Assigns the current sheet to every layer of every point. Each point's layer count comes from
    ''' its stratigraphy.
    ''' </summary>
    Private Sub m_sch_asstut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_sch_asstut.Click
        If m_iqb < 0 Then Exit Sub
        If MessageBox.Show("Assegnare la scheda selezionata a tutti i punti" & Environment.NewLine & _
                  "(tutti i pali, tutti gli strati)?", _
                  g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Dim i As Integer
        Dim j As Integer
        Dim h As Integer
        For i = 0 To g_db.pm2_nro - 1
            j = g_db.pm2_ist(i)
            For h = 0 To g_db.st2_strnro(j) - 1
                g_db.pm2_isqb(i, h) = m_iqb
            Next h
        Next i
        m_DisattivaEvento = True
        c_lstsqb.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Assigns the current sheet only to the points chosen in the dialog. For each point, only the
    ''' layers the dialog marks as selected are changed. Cancelling leaves everything unchanged.
    ''' </summary>
    Private Sub m_sch_asssel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_sch_asssel.Click
        If m_iqb < 0 Then Exit Sub
        Using frm As New DlgSelezionaPali
        frm.DlgMostraStrati = True
        If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim list() As Integer = frm.ListaPuntiMagliaSelezionati
        Dim i As Integer
        Dim j As Integer
        Dim h As Integer
        For i = 0 To list.Length - 1
            j = g_db.pm2_ist(list(i))
            For h = 0 To g_db.st2_strnro(j) - 1
                If frm.StratoSelezionato(h) Then
                    g_db.pm2_isqb(list(i), h) = m_iqb
                End If
            Next h
        Next i
        End Using
        m_DisattivaEvento = True
        c_lstsqb.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Changing the point, pile type, stratum type or test boxes rebuilds the preview under the
    ''' guard.
    ''' </summary>
    Private Sub c_tool_ipm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_ipm.SelectedIndexChanged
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

    ''' <summary>
    ''' Each key is passed to the command queue together with the current input text.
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
    ''' After a command runs, the preview, list and main window are refreshed.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lstsqb.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' An empty title and empty text mean no command is active, so the labels are reset. Otherwise
    ''' the prompt is shown. The input bar is visible and focused only while the queue holds
    ''' commands.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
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
        If c_cmd_coda.Numero > 0 Then
            c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
            c_tool_inp.Visible = True
            c_tool_inp_txt.Focus()
        Else
            c_tool_inp.Visible = False
        End If
        m_DisattivaEvento = False
    End Sub

End Class
