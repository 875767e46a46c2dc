''' <summary>
''' Lets the user choose, for each of 45 settings, one entry from one of three lists, and keeps each
''' choice in the shared g_db object. The settings form three groups of fifteen: qb, qs and ra. Each
''' group's combos are filled from that group's own list, so an item's position equals the index
''' stored in the matching sd2_ field. The SelectedIndexChanged handlers write each selection to
''' g_db as soon as it is made, not when OK is pressed. To make Cancel work, the constructor
''' snapshots all 45 values before touching any combo, and any close other than OK writes that
''' snapshot back.
''' </summary>
Public Class DlgSchedePredefiniteVe
    ''' <summary>
    ''' While True, every SelectedIndexChanged handler returns at once, so code that fills and
    ''' selects the combos never writes to g_db. It is True only while the constructor runs.
    ''' </summary>
    Private m_DisattivaEvento As Boolean
    ''' <summary>
    ''' Snapshot of the g_db.sd2_qb_ settings, taken by BackupCrea when the dialog opens and read
    ''' only by BackupRipristina. Each field mirrors the sd2_ setting with the same suffix.
    ''' </summary>
    Private qb_inf_nco As Integer
    Private qb_inf_coe As Integer
    Private qb_inf_roc As Integer
    Private qb_tri_nco As Integer
    Private qb_tri_coe As Integer
    Private qb_tri_roc As Integer
    Private qb_eli_nco As Integer
    Private qb_eli_coe As Integer
    Private qb_eli_roc As Integer
    Private qb_mic_nco As Integer
    Private qb_mic_coe As Integer
    Private qb_mic_roc As Integer
    Private qb_avv_nco As Integer
    Private qb_avv_coe As Integer
    Private qb_avv_roc As Integer
    ''' <summary>
    ''' Snapshot of the qs settings, used exactly like the qb block above.
    ''' </summary>
    Private qs_inf_nco As Integer
    Private qs_inf_coe As Integer
    Private qs_inf_roc As Integer
    Private qs_tri_nco As Integer
    Private qs_tri_coe As Integer
    Private qs_tri_roc As Integer
    Private qs_eli_nco As Integer
    Private qs_eli_coe As Integer
    Private qs_eli_roc As Integer
    Private qs_mic_nco As Integer
    Private qs_mic_coe As Integer
    Private qs_mic_roc As Integer
    Private qs_avv_nco As Integer
    Private qs_avv_coe As Integer
    Private qs_avv_roc As Integer
    ''' <summary>
    ''' Snapshot of the ra settings, used exactly like the two blocks above.
    ''' </summary>
    Private ra_inf_nco As Integer
    Private ra_inf_coe As Integer
    Private ra_inf_roc As Integer
    Private ra_tri_nco As Integer
    Private ra_tri_coe As Integer
    Private ra_tri_roc As Integer
    Private ra_eli_nco As Integer
    Private ra_eli_coe As Integer
    Private ra_eli_roc As Integer
    Private ra_mic_nco As Integer
    Private ra_mic_coe As Integer
    Private ra_mic_roc As Integer
    Private ra_avv_nco As Integer
    Private ra_avv_coe As Integer
    Private ra_avv_roc As Integer

    Sub New()
        ' The flag is raised before InitializeComponent, so no handler can store a value while the
        ' designer code and CtrImposta set up the combos.
        m_DisattivaEvento = True
        InitializeComponent()
        
        ' The snapshot is taken before any combo is touched, so it holds g_db exactly as it was on
        ' entry. Cancel and every other non-OK close return g_db to this state.
        BackupCrea()
        
        ' This fills and selects the combos. Because the flag is still set, the selection changes
        ' it causes are ignored.
        CtrImposta()

        ' From here on, each user selection goes straight into g_db.
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Every list must be filled before CtrAggiorna runs, because a ComboBox only accepts a
    ''' SelectedIndex from -1 up to its item count minus one. Each combo gets its own group's list:
    ''' qb combos show the qb2 entries, qs combos the qs2 entries and ra combos the ra2 entries.
    ''' </summary>
    Private Sub CtrImposta()
        ' qb group: all fifteen of these combos show the same qb list.
        CtrPreparaListaQb(c_qb_inf_nco)
        CtrPreparaListaQb(c_qb_inf_coe)
        CtrPreparaListaQb(c_qb_inf_roc)
        CtrPreparaListaQb(c_qb_tri_nco)
        CtrPreparaListaQb(c_qb_tri_coe)
        CtrPreparaListaQb(c_qb_tri_roc)
        CtrPreparaListaQb(c_qb_eli_nco)
        CtrPreparaListaQb(c_qb_eli_coe)
        CtrPreparaListaQb(c_qb_eli_roc)
        CtrPreparaListaQb(c_qb_mic_nco)
        CtrPreparaListaQb(c_qb_mic_coe)
        CtrPreparaListaQb(c_qb_mic_roc)
        CtrPreparaListaQb(c_qb_avv_nco)
        CtrPreparaListaQb(c_qb_avv_coe)
        CtrPreparaListaQb(c_qb_avv_roc)

        ' qs group: all fifteen combos show the same qs list.
        CtrPreparaListaQs(c_qs_inf_nco)
        CtrPreparaListaQs(c_qs_inf_coe)
        CtrPreparaListaQs(c_qs_inf_roc)
        CtrPreparaListaQs(c_qs_tri_nco)
        CtrPreparaListaQs(c_qs_tri_coe)
        CtrPreparaListaQs(c_qs_tri_roc)
        CtrPreparaListaQs(c_qs_eli_nco)
        CtrPreparaListaQs(c_qs_eli_coe)
        CtrPreparaListaQs(c_qs_eli_roc)
        CtrPreparaListaQs(c_qs_mic_nco)
        CtrPreparaListaQs(c_qs_mic_coe)
        CtrPreparaListaQs(c_qs_mic_roc)
        CtrPreparaListaQs(c_qs_avv_nco)
        CtrPreparaListaQs(c_qs_avv_coe)
        CtrPreparaListaQs(c_qs_avv_roc)

        ' ra group: all fifteen combos show the same ra list.
        CtrPreparaListaRa(c_ra_inf_nco)
        CtrPreparaListaRa(c_ra_inf_coe)
        CtrPreparaListaRa(c_ra_inf_roc)
        CtrPreparaListaRa(c_ra_tri_nco)
        CtrPreparaListaRa(c_ra_tri_coe)
        CtrPreparaListaRa(c_ra_tri_roc)
        CtrPreparaListaRa(c_ra_eli_nco)
        CtrPreparaListaRa(c_ra_eli_coe)
        CtrPreparaListaRa(c_ra_eli_roc)
        CtrPreparaListaRa(c_ra_mic_nco)
        CtrPreparaListaRa(c_ra_mic_coe)
        CtrPreparaListaRa(c_ra_mic_roc)
        CtrPreparaListaRa(c_ra_avv_nco)
        CtrPreparaListaRa(c_ra_avv_coe)
        CtrPreparaListaRa(c_ra_avv_roc)

        ' Selection comes last. On an empty combo, any stored index other than -1 would be out of
        ' range.
        CtrAggiorna()
    End Sub

    ''' <summary>
    ''' Copies each stored sd2_ index into the matching combo. Setting SelectedIndex outside the
    ''' range -1 to Items.Count - 1 raises ArgumentOutOfRangeException, so each stored value must
    ''' fit its list. For example, with qb2_nro = 4 the qb combos hold items 0 to 3: a stored 3
    ''' selects the last entry, -1 shows no selection, and a stored 4 throws.
    ''' </summary>
    Private Sub CtrAggiorna()
        ' qb settings: each stored index picks a row of the qb list built by CtrPreparaListaQb.
        c_qb_inf_nco.SelectedIndex = g_db.sd2_qb_inf_nco
        c_qb_inf_coe.SelectedIndex = g_db.sd2_qb_inf_coe
        c_qb_inf_roc.SelectedIndex = g_db.sd2_qb_inf_roc
        c_qb_tri_nco.SelectedIndex = g_db.sd2_qb_tri_nco
        c_qb_tri_coe.SelectedIndex = g_db.sd2_qb_tri_coe
        c_qb_tri_roc.SelectedIndex = g_db.sd2_qb_tri_roc
        c_qb_eli_nco.SelectedIndex = g_db.sd2_qb_eli_nco
        c_qb_eli_coe.SelectedIndex = g_db.sd2_qb_eli_coe
        c_qb_eli_roc.SelectedIndex = g_db.sd2_qb_eli_roc
        c_qb_mic_nco.SelectedIndex = g_db.sd2_qb_mic_nco
        c_qb_mic_coe.SelectedIndex = g_db.sd2_qb_mic_coe
        c_qb_mic_roc.SelectedIndex = g_db.sd2_qb_mic_roc
        c_qb_avv_nco.SelectedIndex = g_db.sd2_qb_avv_nco
        c_qb_avv_coe.SelectedIndex = g_db.sd2_qb_avv_coe
        c_qb_avv_roc.SelectedIndex = g_db.sd2_qb_avv_roc

        ' qs settings: each index picks a row of the qs list.
        c_qs_inf_nco.SelectedIndex = g_db.sd2_qs_inf_nco
        c_qs_inf_coe.SelectedIndex = g_db.sd2_qs_inf_coe
        c_qs_inf_roc.SelectedIndex = g_db.sd2_qs_inf_roc
        c_qs_tri_nco.SelectedIndex = g_db.sd2_qs_tri_nco
        c_qs_tri_coe.SelectedIndex = g_db.sd2_qs_tri_coe
        c_qs_tri_roc.SelectedIndex = g_db.sd2_qs_tri_roc
        c_qs_eli_nco.SelectedIndex = g_db.sd2_qs_eli_nco
        c_qs_eli_coe.SelectedIndex = g_db.sd2_qs_eli_coe
        c_qs_eli_roc.SelectedIndex = g_db.sd2_qs_eli_roc
        c_qs_mic_nco.SelectedIndex = g_db.sd2_qs_mic_nco
        c_qs_mic_coe.SelectedIndex = g_db.sd2_qs_mic_coe
        c_qs_mic_roc.SelectedIndex = g_db.sd2_qs_mic_roc
        c_qs_avv_nco.SelectedIndex = g_db.sd2_qs_avv_nco
        c_qs_avv_coe.SelectedIndex = g_db.sd2_qs_avv_coe
        c_qs_avv_roc.SelectedIndex = g_db.sd2_qs_avv_roc

        ' ra settings: each index picks a row of the ra list.
        c_ra_inf_nco.SelectedIndex = g_db.sd2_ra_inf_nco
        c_ra_inf_coe.SelectedIndex = g_db.sd2_ra_inf_coe
        c_ra_inf_roc.SelectedIndex = g_db.sd2_ra_inf_roc
        c_ra_tri_nco.SelectedIndex = g_db.sd2_ra_tri_nco
        c_ra_tri_coe.SelectedIndex = g_db.sd2_ra_tri_coe
        c_ra_tri_roc.SelectedIndex = g_db.sd2_ra_tri_roc
        c_ra_eli_nco.SelectedIndex = g_db.sd2_ra_eli_nco
        c_ra_eli_coe.SelectedIndex = g_db.sd2_ra_eli_coe
        c_ra_eli_roc.SelectedIndex = g_db.sd2_ra_eli_roc
        c_ra_mic_nco.SelectedIndex = g_db.sd2_ra_mic_nco
        c_ra_mic_coe.SelectedIndex = g_db.sd2_ra_mic_coe
        c_ra_mic_roc.SelectedIndex = g_db.sd2_ra_mic_roc
        c_ra_avv_nco.SelectedIndex = g_db.sd2_ra_avv_nco
        c_ra_avv_coe.SelectedIndex = g_db.sd2_ra_avv_coe
        c_ra_avv_roc.SelectedIndex = g_db.sd2_ra_avv_roc
    End Sub

    ''' <summary>
    ''' Copies all 45 sd2_ values into the private fields one to one, so BackupRipristina can undo
    ''' every change the handlers make. A new setting must be added here, in BackupRipristina, in
    ''' CtrAggiorna and in its own handler. If it is left out of this pair of methods, Cancel will
    ''' not restore it.
    ''' </summary>
    Private Sub BackupCrea()
        qb_inf_nco = g_db.sd2_qb_inf_nco
        qb_inf_coe = g_db.sd2_qb_inf_coe
        qb_inf_roc = g_db.sd2_qb_inf_roc
        qb_tri_nco = g_db.sd2_qb_tri_nco
        qb_tri_coe = g_db.sd2_qb_tri_coe
        qb_tri_roc = g_db.sd2_qb_tri_roc
        qb_eli_nco = g_db.sd2_qb_eli_nco
        qb_eli_coe = g_db.sd2_qb_eli_coe
        qb_eli_roc = g_db.sd2_qb_eli_roc
        qb_mic_nco = g_db.sd2_qb_mic_nco
        qb_mic_coe = g_db.sd2_qb_mic_coe
        qb_mic_roc = g_db.sd2_qb_mic_roc
        qb_avv_nco = g_db.sd2_qb_avv_nco
        qb_avv_coe = g_db.sd2_qb_avv_coe
        qb_avv_roc = g_db.sd2_qb_avv_roc

        qs_inf_nco = g_db.sd2_qs_inf_nco
        qs_inf_coe = g_db.sd2_qs_inf_coe
        qs_inf_roc = g_db.sd2_qs_inf_roc
        qs_tri_nco = g_db.sd2_qs_tri_nco
        qs_tri_coe = g_db.sd2_qs_tri_coe
        qs_tri_roc = g_db.sd2_qs_tri_roc
        qs_eli_nco = g_db.sd2_qs_eli_nco
        qs_eli_coe = g_db.sd2_qs_eli_coe
        qs_eli_roc = g_db.sd2_qs_eli_roc
        qs_mic_nco = g_db.sd2_qs_mic_nco
        qs_mic_coe = g_db.sd2_qs_mic_coe
        qs_mic_roc = g_db.sd2_qs_mic_roc
        qs_avv_nco = g_db.sd2_qs_avv_nco
        qs_avv_coe = g_db.sd2_qs_avv_coe
        qs_avv_roc = g_db.sd2_qs_avv_roc

        ra_inf_nco = g_db.sd2_ra_inf_nco
        ra_inf_coe = g_db.sd2_ra_inf_coe
        ra_inf_roc = g_db.sd2_ra_inf_roc
        ra_tri_nco = g_db.sd2_ra_tri_nco
        ra_tri_coe = g_db.sd2_ra_tri_coe
        ra_tri_roc = g_db.sd2_ra_tri_roc
        ra_eli_nco = g_db.sd2_ra_eli_nco
        ra_eli_coe = g_db.sd2_ra_eli_coe
        ra_eli_roc = g_db.sd2_ra_eli_roc
        ra_mic_nco = g_db.sd2_ra_mic_nco
        ra_mic_coe = g_db.sd2_ra_mic_coe
        ra_mic_roc = g_db.sd2_ra_mic_roc
        ra_avv_nco = g_db.sd2_ra_avv_nco
        ra_avv_coe = g_db.sd2_ra_avv_coe
        ra_avv_roc = g_db.sd2_ra_avv_roc
    End Sub

    ''' <summary>
    ''' Writes the snapshot back into g_db, overwriting whatever the handlers stored while the
    ''' dialog was open. It restores all 45 settings, not only the ones the user changed.
    ''' </summary>
    Private Sub BackupRipristina()
        g_db.sd2_qb_inf_nco = qb_inf_nco
        g_db.sd2_qb_inf_coe = qb_inf_coe
        g_db.sd2_qb_inf_roc = qb_inf_roc
        g_db.sd2_qb_tri_nco = qb_tri_nco
        g_db.sd2_qb_tri_coe = qb_tri_coe
        g_db.sd2_qb_tri_roc = qb_tri_roc
        g_db.sd2_qb_eli_nco = qb_eli_nco
        g_db.sd2_qb_eli_coe = qb_eli_coe
        g_db.sd2_qb_eli_roc = qb_eli_roc
        g_db.sd2_qb_mic_nco = qb_mic_nco
        g_db.sd2_qb_mic_coe = qb_mic_coe
        g_db.sd2_qb_mic_roc = qb_mic_roc
        g_db.sd2_qb_avv_nco = qb_avv_nco
        g_db.sd2_qb_avv_coe = qb_avv_coe
        g_db.sd2_qb_avv_roc = qb_avv_roc

        g_db.sd2_qs_inf_nco = qs_inf_nco
        g_db.sd2_qs_inf_coe = qs_inf_coe
        g_db.sd2_qs_inf_roc = qs_inf_roc
        g_db.sd2_qs_tri_nco = qs_tri_nco
        g_db.sd2_qs_tri_coe = qs_tri_coe
        g_db.sd2_qs_tri_roc = qs_tri_roc
        g_db.sd2_qs_eli_nco = qs_eli_nco
        g_db.sd2_qs_eli_coe = qs_eli_coe
        g_db.sd2_qs_eli_roc = qs_eli_roc
        g_db.sd2_qs_mic_nco = qs_mic_nco
        g_db.sd2_qs_mic_coe = qs_mic_coe
        g_db.sd2_qs_mic_roc = qs_mic_roc
        g_db.sd2_qs_avv_nco = qs_avv_nco
        g_db.sd2_qs_avv_coe = qs_avv_coe
        g_db.sd2_qs_avv_roc = qs_avv_roc

        g_db.sd2_ra_inf_nco = ra_inf_nco
        g_db.sd2_ra_inf_coe = ra_inf_coe
        g_db.sd2_ra_inf_roc = ra_inf_roc
        g_db.sd2_ra_tri_nco = ra_tri_nco
        g_db.sd2_ra_tri_coe = ra_tri_coe
        g_db.sd2_ra_tri_roc = ra_tri_roc
        g_db.sd2_ra_eli_nco = ra_eli_nco
        g_db.sd2_ra_eli_coe = ra_eli_coe
        g_db.sd2_ra_eli_roc = ra_eli_roc
        g_db.sd2_ra_mic_nco = ra_mic_nco
        g_db.sd2_ra_mic_coe = ra_mic_coe
        g_db.sd2_ra_mic_roc = ra_mic_roc
        g_db.sd2_ra_avv_nco = ra_avv_nco
        g_db.sd2_ra_avv_coe = ra_avv_coe
        g_db.sd2_ra_avv_roc = ra_avv_roc
    End Sub

    ''' <summary>
    ''' Rebuilds the combo from scratch, adding one entry per index in order. Each item's position
    ''' therefore equals the index passed to qb3_nome_scheda_, which is what lets the handlers store
    ''' SelectedIndex directly as the setting. When qb2_nro is 0 or less, the loop body never runs
    ''' and the combo stays empty.
    ''' </summary>
    Private Sub CtrPreparaListaQb(ByVal cb As ComboBox)
        Dim i As Integer

        ' Suspends painting until EndUpdate, so the control does not redraw after each Add.
        cb.BeginUpdate()
        ' Clearing first means a second call produces the same list rather than a doubled one.
        cb.Items.Clear()
        ' With qb2_nro = 3, the loop runs for i = 0, 1 and 2 and puts three items at positions 0,
        ' 1 and 2.
        For i = 0 To g_db.qb2_nro - 1
            cb.Items.Add(g_db.qb3_nome_scheda_(i, True, True))
        Next
        cb.EndUpdate()
    End Sub
    ''' <summary>
    ''' Same as CtrPreparaListaQb, except that the entries come from qs3_nome_scheda_ and their
    ''' count from qs2_nro.
    ''' </summary>
    Private Sub CtrPreparaListaQs(ByVal cb As ComboBox)
        Dim i As Integer

        cb.BeginUpdate()
        cb.Items.Clear()
        For i = 0 To g_db.qs2_nro - 1
            cb.Items.Add(g_db.qs3_nome_scheda_(i, True, True))
        Next
        cb.EndUpdate()
    End Sub
    ''' <summary>
    ''' Same as CtrPreparaListaQb, except that the entries come from ra3_nome_scheda_ and their
    ''' count from ra2_nro.
    ''' </summary>
    Private Sub CtrPreparaListaRa(ByVal cb As ComboBox)
        Dim i As Integer

        cb.BeginUpdate()
        cb.Items.Clear()
        For i = 0 To g_db.ra2_nro - 1
            cb.Items.Add(g_db.ra3_nome_scheda_(i, True, True))
        Next
        cb.EndUpdate()
    End Sub

    ''' <summary>
    ''' Stores the new position in g_db at once, so g_db already holds the choice before OK is
    ''' pressed. The value is the combo's SelectedIndex, which is -1 if the selection is cleared.
    ''' All 45 handlers below follow this same guard-then-store pattern, each bound to one combo and
    ''' one sd2_ field.
    ''' </summary>
    Private Sub c_qb_inf_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_inf_nco.SelectedIndexChanged
        ' Returns without storing while m_DisattivaEvento is set, so changes made by the
        ' constructor's setup code never reach g_db; only user selections do.
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_inf_nco = c_qb_inf_nco.SelectedIndex
    End Sub

    Private Sub c_qb_inf_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_inf_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_inf_coe = c_qb_inf_coe.SelectedIndex
    End Sub

    Private Sub c_qb_inf_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_inf_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_inf_roc = c_qb_inf_roc.SelectedIndex
    End Sub

    Private Sub c_qb_tri_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_tri_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_tri_nco = c_qb_tri_nco.SelectedIndex
    End Sub

    Private Sub c_qb_tri_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_tri_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_tri_coe = c_qb_tri_coe.SelectedIndex
    End Sub

    Private Sub c_qb_tri_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_tri_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_tri_roc = c_qb_tri_roc.SelectedIndex
    End Sub

    Private Sub c_qb_eli_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_eli_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_eli_nco = c_qb_eli_nco.SelectedIndex
    End Sub

    Private Sub c_qb_eli_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_eli_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_eli_coe = c_qb_eli_coe.SelectedIndex
    End Sub

    Private Sub c_qb_eli_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_eli_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_eli_roc = c_qb_eli_roc.SelectedIndex
    End Sub

    Private Sub c_qb_mic_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_mic_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_mic_nco = c_qb_mic_nco.SelectedIndex
    End Sub

    Private Sub c_qb_mic_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_mic_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_mic_coe = c_qb_mic_coe.SelectedIndex
    End Sub

    Private Sub c_qb_mic_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_mic_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_mic_roc = c_qb_mic_roc.SelectedIndex
    End Sub

    Private Sub c_qb_avv_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_avv_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_avv_nco = c_qb_avv_nco.SelectedIndex
    End Sub

    Private Sub c_qb_avv_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_avv_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_avv_coe = c_qb_avv_coe.SelectedIndex
    End Sub

    Private Sub c_qb_avv_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qb_avv_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qb_avv_roc = c_qb_avv_roc.SelectedIndex
    End Sub

    ''' <summary>
    ''' qs group: same pattern, storing positions in the qs list into the sd2_qs_ fields.
    ''' </summary>
    Private Sub c_qs_inf_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_inf_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_inf_nco = c_qs_inf_nco.SelectedIndex
    End Sub

    Private Sub c_qs_inf_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_inf_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_inf_coe = c_qs_inf_coe.SelectedIndex
    End Sub

    Private Sub c_qs_inf_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_inf_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_inf_roc = c_qs_inf_roc.SelectedIndex
    End Sub

    Private Sub c_qs_tri_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_tri_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_tri_nco = c_qs_tri_nco.SelectedIndex
    End Sub

    Private Sub c_qs_tri_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_tri_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_tri_coe = c_qs_tri_coe.SelectedIndex
    End Sub

    Private Sub c_qs_tri_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_tri_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_tri_roc = c_qs_tri_roc.SelectedIndex
    End Sub

    Private Sub c_qs_eli_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_eli_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_eli_nco = c_qs_eli_nco.SelectedIndex
    End Sub

    Private Sub c_qs_eli_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_eli_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_eli_coe = c_qs_eli_coe.SelectedIndex
    End Sub

    Private Sub c_qs_eli_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_eli_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_eli_roc = c_qs_eli_roc.SelectedIndex
    End Sub

    Private Sub c_qs_mic_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_mic_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_mic_nco = c_qs_mic_nco.SelectedIndex
    End Sub

    Private Sub c_qs_mic_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_mic_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_mic_coe = c_qs_mic_coe.SelectedIndex
    End Sub

    Private Sub c_qs_mic_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_mic_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_mic_roc = c_qs_mic_roc.SelectedIndex
    End Sub

    Private Sub c_qs_avv_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_avv_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_avv_nco = c_qs_avv_nco.SelectedIndex
    End Sub

    Private Sub c_qs_avv_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_avv_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_avv_coe = c_qs_avv_coe.SelectedIndex
    End Sub

    Private Sub c_qs_avv_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_qs_avv_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_qs_avv_roc = c_qs_avv_roc.SelectedIndex
    End Sub

    ''' <summary>
    ''' ra group: same pattern, storing positions in the ra list into the sd2_ra_ fields.
    ''' </summary>
    Private Sub c_ra_inf_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_inf_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_inf_nco = c_ra_inf_nco.SelectedIndex
    End Sub

    Private Sub c_ra_inf_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_inf_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_inf_coe = c_ra_inf_coe.SelectedIndex
    End Sub

    Private Sub c_ra_inf_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_inf_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_inf_roc = c_ra_inf_roc.SelectedIndex
    End Sub

    Private Sub c_ra_tri_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_tri_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_tri_nco = c_ra_tri_nco.SelectedIndex
    End Sub

    Private Sub c_ra_tri_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_tri_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_tri_coe = c_ra_tri_coe.SelectedIndex
    End Sub

    Private Sub c_ra_tri_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_tri_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_tri_roc = c_ra_tri_roc.SelectedIndex
    End Sub

    Private Sub c_ra_eli_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_eli_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_eli_nco = c_ra_eli_nco.SelectedIndex
    End Sub

    Private Sub c_ra_eli_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_eli_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_eli_coe = c_ra_eli_coe.SelectedIndex
    End Sub

    Private Sub c_ra_eli_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_eli_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_eli_roc = c_ra_eli_roc.SelectedIndex
    End Sub

    Private Sub c_ra_mic_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_mic_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_mic_nco = c_ra_mic_nco.SelectedIndex
    End Sub

    Private Sub c_ra_mic_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_mic_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_mic_coe = c_ra_mic_coe.SelectedIndex
    End Sub

    Private Sub c_ra_mic_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_mic_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_mic_roc = c_ra_mic_roc.SelectedIndex
    End Sub

    Private Sub c_ra_avv_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_avv_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_avv_nco = c_ra_avv_nco.SelectedIndex
    End Sub

    Private Sub c_ra_avv_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_avv_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_avv_coe = c_ra_avv_coe.SelectedIndex
    End Sub

    Private Sub c_ra_avv_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ra_avv_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.sd2_ra_avv_roc = c_ra_avv_roc.SelectedIndex
    End Sub


    ''' <summary>
    ''' Nothing is saved here, because the handlers have already written each choice into g_db.
    ''' </summary>
    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        ' DialogResult must be OK before Close is called. That is what makes FormClosing keep the
        ' user's choices instead of restoring the snapshot.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' Applies the backup when the user cancels with the button.
    ''' </summary>
    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        BackupRipristina()
        ' Close then raises FormClosing, which restores again because the result is Cancel rather
        ' than OK. Both writes use the same snapshot, so g_db ends up the same.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any close that is not OK, including the close box and Escape, puts back the backup.
    ''' </summary>
    Private Sub DlgSchedePredefiniteVe_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The test reads DialogResult. Any new way to accept the dialog must therefore set it to
        ' OK before closing, or the user's choices are undone.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then BackupRipristina()
    End Sub
End Class
