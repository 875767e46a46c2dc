' Handles control events for the two pile-type panels of the pile editor form: a steel screw pile
' and a generic pile. Each edit becomes a write into the shared g_db arrays at pile index m_ipa,
' and for per-segment values also at the segment selected in c_vite_con or c_gene_con. Numeric
' inputs work in two steps: the ISNumTextChanging handler can veto a new value by setting
' ConsentiModifica to False, and the ISNumTextChanged handler stores the accepted NumValore. After
' storing, a handler sets m_DisattivaEvento, calls CtrAggiorna and usually CtrDisegnaCad and
' c_lsttpa.Invalidate, clears the flag, then calls m_prc.OFAggiorna. Handlers that test the flag
' return at once while it is set, so values loaded into controls during a refresh are not written
' back into g_db, and each data handler also returns unless m_tpa matches its panel's pile type.
Imports MideVan.CtrNumero

Partial Public Class FormTipoPalo
    Inherits System.Windows.Forms.Form

    '************************************************************************
    'Eventi controlli per Palo vite in acciaio
    '************************************************************************
    Private Sub c_vite_conds_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_conds.ISNumTextChanged
        ' Returns while the form is refreshing its own controls; without this guard, the value
        ' CtrAggiorna loads into c_vite_conds would be stored again and would start another
        ' refresh.
        If m_DisattivaEvento Then Exit Sub
        ' The steel screw pile controls may stay wired while another pile type is shown, so writes
        ' happen only when the current pile is of that type.
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        ' Per-segment values go into column i of the two-dimensional g_db arrays, and i is the
        ' segment selected in c_vite_con. With no selection (index -1) nothing is stored.
        Dim i As Integer = c_vite_con.SelectedIndex
        If i < 0 Then Exit Sub
        g_db.tv2_conds(m_ipa, i) = c_vite_conds.NumValore
        ' The flag stays raised across the whole refresh sequence, so control events caused by
        ' CtrAggiorna, the redraw or the list repaint all return early.
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        ' The flag is lowered before m_prc.OFAggiorna runs, so any control events that call raises
        ' are handled normally.
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Runs before the value is accepted. Setting ConsentiModifica to False rejects the typed
    ''' value. Only negatives are refused, so zero is accepted.
    ''' </summary>
    Private Sub c_vite_conps_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_vite_conps.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        Dim i As Integer = c_vite_con.SelectedIndex
        If i < 0 Then Exit Sub
        If e.ValoreNuovo < 0.0 Then
            e.ConsentiModifica = False
        End If
    End Sub
    ''' <summary>
    ''' Reached only for values the Changing handler allowed. Stores NumValore into the selected
    ''' segment and then refreshes in the same order as the other handlers.
    ''' </summary>
    Private Sub c_vite_conps_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_conps.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        Dim i As Integer = c_vite_con.SelectedIndex
        If i < 0 Then Exit Sub
        g_db.tv2_conps(m_ipa, i) = c_vite_conps.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Keeps the value of c_vite_conssi at or above the stored tv2_consse of the same segment. For
    ''' example, with tv2_consse at 8, typing 6 is refused and 10 is accepted.
    ''' </summary>
    Private Sub c_vite_conssi_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_vite_conssi.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        Dim i As Integer = c_vite_con.SelectedIndex
        If i < 0 Then Exit Sub
        If e.ValoreNuovo < 0.0 Then
            e.ConsentiModifica = False
        ElseIf e.ValoreNuovo < g_db.tv2_consse(m_ipa, i) Then
            e.ConsentiModifica = False
        End If
    End Sub
    Private Sub c_vite_conssi_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_conssi.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        Dim i As Integer = c_vite_con.SelectedIndex
        If i < 0 Then Exit Sub
        g_db.tv2_conssi(m_ipa, i) = c_vite_conssi.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Mirror of the rule above: c_vite_consse may not exceed the stored tv2_conssi. Edits through
    ''' either field therefore keep tv2_consse less than or equal to tv2_conssi for the segment.
    ''' </summary>
    Private Sub c_vite_consse_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_vite_consse.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        Dim i As Integer = c_vite_con.SelectedIndex
        If i < 0 Then Exit Sub
        If e.ValoreNuovo < 0.0 Then
            e.ConsentiModifica = False
        ElseIf e.ValoreNuovo > g_db.tv2_conssi(m_ipa, i) Then
            e.ConsentiModifica = False
        End If
    End Sub
    Private Sub c_vite_consse_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_consse.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        Dim i As Integer = c_vite_con.SelectedIndex
        If i < 0 Then Exit Sub
        g_db.tv2_consse(m_ipa, i) = c_vite_consse.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_vite_conacc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_conacc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        Dim i As Integer = c_vite_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' The raw list index is stored, so the order of items in c_vite_conacc must match the
        ' meaning of the stored codes. Reordering the list would change what existing data refers
        ' to.
        g_db.tv2_conacc(m_ipa, i) = c_vite_conacc.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_vite_conacs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_conacs.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        Dim i As Integer = c_vite_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' Same scheme as c_vite_conacc: the position in the c_vite_conacs list is stored directly
        ' for the selected segment.
        g_db.tv2_conacs(m_ipa, i) = c_vite_conacs.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Fills the selected segment from a catalogue entry instead of from typed values. The same
    ''' pile-type and selection guards apply, so the dialog never opens without a selected segment.
    ''' </summary>
    Private Sub c_vite_con_dacat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_vite_con_dacat.Click
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        Dim i As Integer = c_vite_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' A new dialog instance is created on each click, so the catalogue selection does not
        ' carry over between clicks.
        Dim c_catalogo_tubi As New DlgCatalogoTubiElica
        ' Any result other than Cancel counts as acceptance, so other close buttons or results
        ' also lead to the copy below.
        If c_catalogo_tubi.ShowDialog(Me) <> System.Windows.Forms.DialogResult.Cancel Then
            ' An accepted dialog with nothing selected exits without changing data or refreshing
            ' the form.
            If c_catalogo_tubi.CtlTceSel Is Nothing Then Exit Sub
            ' Seven catalogue fields overwrite the segment's length, inner and outer shaft
            ' diameters, helix diameter, pitch and both helix thicknesses. The Changing checks
            ' above do not run on this path because the values go straight into g_db.
            g_db.tv2_conh(m_ipa, i) = c_catalogo_tubi.CtlTceSel.LunghezzaFusto
            g_db.tv2_condi(m_ipa, i) = c_catalogo_tubi.CtlTceSel.DiametroInternoFusto
            g_db.tv2_conde(m_ipa, i) = c_catalogo_tubi.CtlTceSel.DiametroEsternoFusto
            g_db.tv2_conds(m_ipa, i) = c_catalogo_tubi.CtlTceSel.DiametroEsternoElica
            g_db.tv2_conps(m_ipa, i) = c_catalogo_tubi.CtlTceSel.PassoElica
            g_db.tv2_conssi(m_ipa, i) = c_catalogo_tubi.CtlTceSel.SpessoreInternoElica
            g_db.tv2_consse(m_ipa, i) = c_catalogo_tubi.CtlTceSel.SpessoreEsternoElica
            ' One refresh after all seven writes, rather than one per field, so the controls and
            ' drawing are rebuilt once from the complete set.
            m_DisattivaEvento = True
            CtrAggiorna()
            CtrDisegnaCad(True)
            c_lsttpa.Invalidate()
            m_DisattivaEvento = False
            m_prc.OFAggiorna(Me)
        End If
    End Sub

    ''' <summary>
    ''' The pile-level value tv2_lta is indexed only by m_ipa, so unlike the segment fields it needs
    ''' no c_vite_con selection. Negatives are refused.
    ''' </summary>
    Private Sub c_vite_lta_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_vite_lta.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        If e.ValoreNuovo < 0.0 Then e.ConsentiModifica = False
    End Sub
    Private Sub c_vite_lta_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_lta.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        g_db.tv2_lta(m_ipa) = c_vite_lta.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Handles the CheckedChanged event despite its name and stores the checkbox state as a Boolean
    ''' for the whole pile.
    ''' </summary>
    Private Sub c_vite_rcs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_rcs.CheckedChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        g_db.tv2_rcs(m_ipa) = c_vite_rcs.Checked
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_vite_cls_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_cls.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        ' The c_vite_cls list position is stored per pile, not per segment.
        g_db.tv2_cls(m_ipa) = c_vite_cls.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' The three tip dimensions tv2_pth, tv2_ptl and tv2_pts each accept zero or positive values
    ''' only. They are stored per pile.
    ''' </summary>
    Private Sub c_vite_pth_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_vite_pth.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        If e.ValoreNuovo < 0.0 Then e.ConsentiModifica = False
    End Sub
    Private Sub c_vite_pth_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_pth.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        g_db.tv2_pth(m_ipa) = c_vite_pth.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_vite_ptl_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_vite_ptl.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        If e.ValoreNuovo < 0.0 Then e.ConsentiModifica = False
    End Sub
    Private Sub c_vite_ptl_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_ptl.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        g_db.tv2_ptl(m_ipa) = c_vite_ptl.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_vite_pts_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_vite_pts.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        If e.ValoreNuovo < 0.0 Then e.ConsentiModifica = False
    End Sub
    Private Sub c_vite_pts_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_pts.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        g_db.tv2_pts(m_ipa) = c_vite_pts.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Copies height, width and thickness from the selected catalogue item into the pile's tip
    ''' fields. The rules of the catalogue dialog above apply: any non-Cancel result is accepted,
    ''' and a missing selection exits.
    ''' </summary>
    Private Sub c_vite_pt_dacat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_vite_pt_dacat.Click
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloViteAcciaio Then Exit Sub
        Dim c_catalogo_puntazze As New DlgCatalogoPuntazze
        If c_catalogo_puntazze.ShowDialog(Me) <> System.Windows.Forms.DialogResult.Cancel Then
            If c_catalogo_puntazze.CtlTriSel Is Nothing Then Exit Sub
            g_db.tv2_pth(m_ipa) = c_catalogo_puntazze.CtlTriSel.Altezza
            g_db.tv2_ptl(m_ipa) = c_catalogo_puntazze.CtlTriSel.Larghezza
            g_db.tv2_pts(m_ipa) = c_catalogo_puntazze.CtlTriSel.Spessore
            ' A single refresh after the three writes, so the tip controls are reloaded with the
            ' catalogue values.
            m_DisattivaEvento = True
            CtrAggiorna()
            CtrDisegnaCad(True)
            c_lsttpa.Invalidate()
            m_DisattivaEvento = False
            m_prc.OFAggiorna(Me)
        End If
    End Sub

    ''' <summary>
    ''' Only checks the refresh flag, not the pile type, so the click works whatever panel is
    ''' active.
    ''' </summary>
    Private Sub c_vite_syrarel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_syrarel.Click
        If m_DisattivaEvento Then Exit Sub
        Try
            ' Launches a fixed web address with the system's default handler. Any exception is
            ' swallowed, so a failure to start a browser leaves no message.
            System.Diagnostics.Process.Start("http://www.fornitore-pali.example")
        Catch ex As Exception
        End Try
    End Sub
    Private Sub c_vite_syrarel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_syrarel.MouseEnter
        ' Hover feedback: the label background takes the system hot-track colour on enter and goes
        ' back to transparent on leave.
        c_vite_syrarel.BackColor = System.Drawing.SystemColors.HotTrack
    End Sub
    Private Sub c_vite_syrarel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_vite_syrarel.MouseLeave
        c_vite_syrarel.BackColor = System.Drawing.Color.Transparent
    End Sub

    '************************************************************************
    'Eventi controlli per Palo generico
    '************************************************************************
    Private Sub c_gene_tp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_tp.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        ' For the generic pile, the selected sub-type is stored per pile as the raw c_gene_tp
        ' index.
        g_db.tg2_tip(m_ipa) = c_gene_tp.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_gene_conms_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_conms.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        ' Generic pile segments are selected in c_gene_con, and every per-segment handler below
        ' writes into column i of the tg2 arrays.
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' Maps list position to material: 0 is reinforced concrete (CA), 1 is steel, and any other
        ' index, including -1, stores Nessuno.
        Select Case c_gene_conms.SelectedIndex
            Case 0
                g_db.tg2_conms(m_ipa, i) = Module1.MaterialeStrutturale.CA
            Case 1
                g_db.tg2_conms(m_ipa, i) = Module1.MaterialeStrutturale.Acciaio
            Case Else
                g_db.tg2_conms(m_ipa, i) = Module1.MaterialeStrutturale.Nessuno
        End Select
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_gene_cls_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_gene_cls.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' The concrete class list position is stored directly for the selected segment.
        g_db.tg2_cls(m_ipa, i) = c_gene_cls.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_gene_bar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_bar.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' The c_gene_bar list position is stored directly for the selected segment.
        g_db.tg2_bar(m_ipa, i) = c_gene_bar.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_gene_acc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_acc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' The c_gene_acc list position is stored directly for the selected segment.
        g_db.tg2_acc(m_ipa, i) = c_gene_acc.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' A change of segment selection modifies no data. It reloads the controls for the new segment
    ''' and highlights that segment in the drawing. It does not test m_tpa and does not call
    ''' OFAggiorna.
    ''' </summary>
    Private Sub c_gene_con_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_con.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCadAggiungiEvidenziaGenCon(True)
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Does not test m_DisattivaEvento, so adding a segment is possible even from code that runs
    ''' during a refresh.
    ''' </summary>
    Private Sub c_gene_con_agg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_con_agg.Click
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        ' Caps the pile at 10 segments. At 10 the user sees a message and nothing is added.
        If g_db.tg2_connro(m_ipa) >= 10 Then
            MessageBox.Show("Raggiunto il numero massimo di conci per il palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If
        ' Adds a segment with the fixed arguments 0, 0 and 400.0.
        g_db.tg3_aggiungi_concio(m_ipa, 0, 0, 400.0)
        m_DisattivaEvento = True
        ' The first CtrAggiorna runs before the selection is moved and the second runs after it,
        ' so the controls end up showing the new segment.
        CtrAggiorna()
        ' Selects the last index, count minus one. For example, going from 3 to 4 segments selects
        ' index 3. This works only if the new segment is placed at the end.
        c_gene_con.SelectedIndex = g_db.tg2_connro(m_ipa) - 1
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_gene_con_eli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_con_eli.Click
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        ' At least one segment must remain. With one left, the user sees a message and nothing is
        ' deleted.
        If g_db.tg2_connro(m_ipa) <= 1 Then
            MessageBox.Show("Raggiunto il numero minimo di conci per questo palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If
        Dim i As Integer = c_gene_con.SelectedIndex
        ' With no selection, the last segment is deleted. For example, with 4 segments, index 3 is
        ' removed.
        If i < 0 Then i = g_db.tg2_connro(m_ipa) - 1
        g_db.tg3_elimina_concio(m_ipa, i)
        ' Keeps the selection in range after removal. For example, deleting index 3 of 4 leaves 3
        ' segments, so i is clamped to 2. Deleting index 1 of 4 keeps i at 1, which now points to
        ' the former segment 2.
        If i >= g_db.tg2_connro(m_ipa) Then i = g_db.tg2_connro(m_ipa) - 1
        m_DisattivaEvento = True
        CtrAggiorna()
        c_gene_con.SelectedIndex = i
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Moves the selected segment one place toward index 0. A single segment, no selection, or
    ''' index 0 exits without change.
    ''' </summary>
    Private Sub c_gene_con_su_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_con_su.Click
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        If g_db.tg2_connro(m_ipa) <= 1 Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i <= 0 Then Exit Sub
        ' Swaps data first and then moves the selection along, so the same segment stays selected.
        ' For example, selecting index 2 swaps 2 and 1 and then selects 1.
        g_db.tg3_scambia_conci(m_ipa, i, i - 1)
        i -= 1
        m_DisattivaEvento = True
        ' The selection is set while the flag is raised, so c_gene_con_SelectedIndexChanged
        ' returns early. The explicit CtrAggiorna and full redraw then take its place.
        c_gene_con.SelectedIndex = i
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub
    ''' <summary>
    ''' Moves the selected segment one place toward the end. This is the mirror of the up button.
    ''' </summary>
    Private Sub c_gene_con_giu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_con_giu.Click
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        If g_db.tg2_connro(m_ipa) <= 1 Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' The last segment, at index count minus one, cannot move further. For example, with 4
        ' segments, index 3 exits while index 2 swaps with 3.
        If i >= g_db.tg2_connro(m_ipa) - 1 Then Exit Sub
        g_db.tg3_scambia_conci(m_ipa, i, i + 1)
        i += 1
        m_DisattivaEvento = True
        c_gene_con.SelectedIndex = i
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' A segment length must be strictly positive, so zero is refused here, unlike the fields that
    ''' only refuse negatives.
    ''' </summary>
    Private Sub c_gene_l_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_gene_l.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        If e.ValoreNuovo <= 0.0 Then e.ConsentiModifica = False
    End Sub
    Private Sub c_gene_l_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_l.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        g_db.tg2_conh(m_ipa, i) = c_gene_l.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Owner drawing of the section list items is delegated to sez_drawitem, which receives g_db
    ''' together with the sender and the draw arguments.
    ''' </summary>
    Private Sub c_gene_sez0_DrawItem(sender As Object, e As DrawItemEventArgs) Handles c_gene_sez0.DrawItem
        sez_drawitem(g_db, sender, e)
    End Sub
    Private Sub c_gene_sez0_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_gene_sez0.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' Stores the chosen section position for the selected segment in tg2_cons0. The list below
        ' uses tg2_cons1 in the same way.
        g_db.tg2_cons0(m_ipa, i) = c_gene_sez0.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub
    ''' <summary>
    ''' The same drawing routine serves both section lists, so c_gene_sez0 and c_gene_sez1 look
    ''' alike.
    ''' </summary>
    Private Sub c_gene_sez1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles c_gene_sez1.DrawItem
        sez_drawitem(g_db, sender, e)
    End Sub
    Private Sub c_gene_sez1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_gene_sez1.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        g_db.tg2_cons1(m_ipa, i) = c_gene_sez1.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_gene_al_frt_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_al_frt.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' Maps list position to the kind of splice bars: 1 and 2 are the two extend-first-field
        ' variants, and 0 or any other index stores Nessuno.
        Select Case c_gene_al_frt.SelectedIndex
            Case 1
                g_db.tg2_al_frt(m_ipa, i) = Module1.TipoFerriRipresa.EstendiPrimoCampo
            Case 2
                g_db.tg2_al_frt(m_ipa, i) = Module1.TipoFerriRipresa.EstendiPrimoCampoConPiego
            Case Else
                g_db.tg2_al_frt(m_ipa, i) = Module1.TipoFerriRipresa.Nessuno
        End Select
        m_DisattivaEvento = True
        ' Reinforcement settings refresh only the controls. Unlike the geometry handlers, they do
        ' not redraw the drawing or repaint c_lsttpa.
        CtrAggiorna()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub
    ''' <summary>
    ''' Reinforcement quantities for the segment must be zero or positive. The three handler pairs
    ''' that follow use the same check and store into their own tg2_al arrays.
    ''' </summary>
    Private Sub c_gene_al_frnd_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_gene_al_frnd.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        If e.ValoreNuovo < 0.0 Then e.ConsentiModifica = False
    End Sub
    Private Sub c_gene_al_frnd_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_gene_al_frnd.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' Stores the accepted value for the selected segment and then refreshes only the controls,
        ' without redrawing.
        g_db.tg2_al_frnd(m_ipa, i) = c_gene_al_frnd.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_gene_al_frcm_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_gene_al_frcm.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        If e.ValoreNuovo < 0.0 Then e.ConsentiModifica = False
    End Sub
    Private Sub c_gene_al_frcm_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_gene_al_frcm.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        g_db.tg2_al_frcm(m_ipa, i) = c_gene_al_frcm.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_gene_al_fpnd_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_gene_al_fpnd.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        If e.ValoreNuovo < 0.0 Then e.ConsentiModifica = False
    End Sub
    Private Sub c_gene_al_fpnd_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_gene_al_fpnd.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        g_db.tg2_al_fpnd(m_ipa, i) = c_gene_al_fpnd.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_gene_al_fpcm_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_gene_al_fpcm.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        If e.ValoreNuovo < 0.0 Then e.ConsentiModifica = False
    End Sub
    Private Sub c_gene_al_fpcm_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_gene_al_fpcm.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        g_db.tg2_al_fpcm(m_ipa, i) = c_gene_al_fpcm.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Refuses zero and negative values. This check does not depend on a segment being selected,
    ''' while the matching Changed handler stores only when one is.
    ''' </summary>
    Private Sub c_gene_al_cf_ISNumTextChanging(ByVal sender As Object, e As ISNumTextChangingEventArgs) Handles c_gene_al_cf.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        If e.ValoreNuovo <= 0.0 Then e.ConsentiModifica = False
    End Sub
    Private Sub c_gene_al_cf_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_al_cf.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        g_db.tg2_al_cf(m_ipa, i) = c_gene_al_cf.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_gene_at_ts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_gene_at_ts.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        ' Only list position 1 stores Spirale. Position 0, -1 or any other position stores Staffe.
        Select Case c_gene_at_ts.SelectedIndex
            Case 1
                g_db.tg2_at_ts(m_ipa, i) = Module1.TipoStaffe.Spirale
            Case Else
                g_db.tg2_at_ts(m_ipa, i) = Module1.TipoStaffe.Staffe
        End Select
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub
    ''' <summary>
    ''' Refuses negative values for the selected segment, following the same pattern as the
    ''' reinforcement quantity fields above.
    ''' </summary>
    Private Sub c_gene_at_lpnd_ISNumTextChanging(sender As Object, e As ISNumTextChangingEventArgs) Handles c_gene_at_lpnd.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> Module1.TipoPalo.PaloGenerico Then Exit Sub
        Dim i As Integer = c_gene_con.SelectedIndex
        If i < 0 Then Exit Sub
        If e.ValoreNuovo < 0.0 Then e.ConsentiModifica = False
    End Sub

End Class
