''' <summary>
''' Lets the user pick, for thirty slots, an entry from one of two lists held in g_db: fifteen slots
''' draw from the tr list and fifteen from the ks list, and each pick is stored as a list index in
''' the matching g_db.sd2_ field. The constructor first copies every sd2_ value into private backup
''' fields. It then fills the combo boxes and selects the stored indices while m_DisattivaEvento
''' blocks the change handlers, and only after that enables them. From then on each selection is
''' written into g_db at once, so any code reading g_db while the dialog is open sees the new
''' values. OK simply closes, while Cancel or any other close copies the backup back.
''' </summary>
Public Class DlgSchedePredefiniteOr

    ''' <summary>
    ''' Gate for the thirty SelectedIndexChanged handlers: while True they exit without touching
    ''' g_db. It starts True so that the SelectedIndex assignments made by CtrAggiorna during
    ''' construction are not taken for user picks. The constructor sets it False as its last step;
    ''' if it stayed True, no pick would ever reach g_db.
    ''' </summary>
    Dim m_DisattivaEvento As Boolean = True
    
    'reserve per il cancel
    Dim tr_inf_nco As Integer
    ''' <summary>
    ''' Snapshot of the g_db.sd2_tr_ fields taken by BackupCrea, one field for each sd2_ field with
    ''' the same suffix, copied back by BackupRipristina. Adding a slot means adding a field here
    ''' and a line in both of those methods, or that slot will not be undone on Cancel.
    ''' </summary>
    Dim tr_inf_coe As Integer
    Dim tr_inf_roc As Integer
    Dim tr_tri_nco As Integer
    Dim tr_tri_coe As Integer
    Dim tr_tri_roc As Integer
    Dim tr_eli_nco As Integer
    Dim tr_eli_coe As Integer
    Dim tr_eli_roc As Integer
    Dim tr_mic_nco As Integer
    Dim tr_mic_coe As Integer
    Dim tr_mic_roc As Integer
    Dim tr_avv_nco As Integer
    Dim tr_avv_coe As Integer
    Dim tr_avv_roc As Integer
    ''' <summary>
    ''' Same snapshot for the sd2_ks_ fields, which hold indices into the ks list rather than the tr
    ''' list.
    ''' </summary>
    Dim ks_inf_nco As Integer
    Dim ks_inf_coe As Integer
    Dim ks_inf_roc As Integer
    Dim ks_tri_nco As Integer
    Dim ks_tri_coe As Integer
    Dim ks_tri_roc As Integer
    Dim ks_eli_nco As Integer
    Dim ks_eli_coe As Integer
    Dim ks_eli_roc As Integer
    Dim ks_mic_nco As Integer
    Dim ks_mic_coe As Integer
    Dim ks_mic_roc As Integer
    Dim ks_avv_nco As Integer
    Dim ks_avv_coe As Integer
    Dim ks_avv_roc As Integer

    ''' <summary>
    ''' The three steps must keep this order. The backup has to be taken before any handler can
    ''' write to g_db, the lists have to be filled before indices are selected, and the event gate
    ''' is opened only after all selections are set.
    ''' </summary>
    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

        '   Reserve per il cancel
        BackupCrea()

        '   Compila le opzioni
        CtrImposta()

        '   Ripristino del controllo degli eventi
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Fills the fifteen tr combos from the tr list and the fifteen ks combos from the ks list,
    ''' then selects the stored values. Each combo gets its own copy of the items, so all tr combos
    ''' list the same entries in the same order and an index names the same entry in any of them.
    ''' </summary>
    Private Sub CtrImposta()
        CtrPreparaListaTr(c_tr_inf_nco)
        CtrPreparaListaTr(c_tr_inf_coe)
        CtrPreparaListaTr(c_tr_inf_roc)
        CtrPreparaListaTr(c_tr_tri_nco)
        CtrPreparaListaTr(c_tr_tri_coe)
        CtrPreparaListaTr(c_tr_tri_roc)
        CtrPreparaListaTr(c_tr_eli_nco)
        CtrPreparaListaTr(c_tr_eli_coe)
        CtrPreparaListaTr(c_tr_eli_roc)
        CtrPreparaListaTr(c_tr_mic_nco)
        CtrPreparaListaTr(c_tr_mic_coe)
        CtrPreparaListaTr(c_tr_mic_roc)
        CtrPreparaListaTr(c_tr_avv_nco)
        CtrPreparaListaTr(c_tr_avv_coe)
        CtrPreparaListaTr(c_tr_avv_roc)

        CtrPreparaListaKs(c_ks_inf_nco)
        CtrPreparaListaKs(c_ks_inf_coe)
        CtrPreparaListaKs(c_ks_inf_roc)
        CtrPreparaListaKs(c_ks_tri_nco)
        CtrPreparaListaKs(c_ks_tri_coe)
        CtrPreparaListaKs(c_ks_tri_roc)
        CtrPreparaListaKs(c_ks_eli_nco)
        CtrPreparaListaKs(c_ks_eli_coe)
        CtrPreparaListaKs(c_ks_eli_roc)
        CtrPreparaListaKs(c_ks_mic_nco)
        CtrPreparaListaKs(c_ks_mic_coe)
        CtrPreparaListaKs(c_ks_mic_roc)
        CtrPreparaListaKs(c_ks_avv_nco)
        CtrPreparaListaKs(c_ks_avv_coe)
        CtrPreparaListaKs(c_ks_avv_roc)
        ' Must run after the lists are filled, because setting SelectedIndex on a ComboBox to
        ' anything other than -1 or a value below its item count throws
        ' ArgumentOutOfRangeException.
        CtrAggiorna()


    End Sub


    ''' <summary>
    ''' Shows each stored g_db.sd2_ value as the selected row of its combo, using the value directly
    ''' as an index. With g_db.tr2_nro = 3 the tr combos hold rows 0, 1 and 2, so sd2_tr_inf_nco = 2
    ''' selects the third row, -1 selects nothing, and 3 would throw. It runs while
    ''' m_DisattivaEvento is True, so these assignments do not echo back into g_db.
    ''' </summary>
    Private Sub CtrAggiorna()
        c_tr_inf_nco.SelectedIndex = g_db.sd2_tr_inf_nco
        c_tr_inf_coe.SelectedIndex = g_db.sd2_tr_inf_coe
        c_tr_inf_roc.SelectedIndex = g_db.sd2_tr_inf_roc
        c_tr_tri_nco.SelectedIndex = g_db.sd2_tr_tri_nco
        c_tr_tri_coe.SelectedIndex = g_db.sd2_tr_tri_coe
        c_tr_tri_roc.SelectedIndex = g_db.sd2_tr_tri_roc
        c_tr_eli_nco.SelectedIndex = g_db.sd2_tr_eli_nco
        c_tr_eli_coe.SelectedIndex = g_db.sd2_tr_eli_coe
        c_tr_eli_roc.SelectedIndex = g_db.sd2_tr_eli_roc
        c_tr_mic_nco.SelectedIndex = g_db.sd2_tr_mic_nco
        c_tr_mic_coe.SelectedIndex = g_db.sd2_tr_mic_coe
        c_tr_mic_roc.SelectedIndex = g_db.sd2_tr_mic_roc
        c_tr_avv_nco.SelectedIndex = g_db.sd2_tr_avv_nco
        c_tr_avv_coe.SelectedIndex = g_db.sd2_tr_avv_coe
        c_tr_avv_roc.SelectedIndex = g_db.sd2_tr_avv_roc
        c_ks_inf_nco.SelectedIndex = g_db.sd2_ks_inf_nco
        c_ks_inf_coe.SelectedIndex = g_db.sd2_ks_inf_coe
        c_ks_inf_roc.SelectedIndex = g_db.sd2_ks_inf_roc
        c_ks_tri_nco.SelectedIndex = g_db.sd2_ks_tri_nco
        c_ks_tri_coe.SelectedIndex = g_db.sd2_ks_tri_coe
        c_ks_tri_roc.SelectedIndex = g_db.sd2_ks_tri_roc
        c_ks_eli_nco.SelectedIndex = g_db.sd2_ks_eli_nco
        c_ks_eli_coe.SelectedIndex = g_db.sd2_ks_eli_coe
        c_ks_eli_roc.SelectedIndex = g_db.sd2_ks_eli_roc
        c_ks_mic_nco.SelectedIndex = g_db.sd2_ks_mic_nco
        c_ks_mic_coe.SelectedIndex = g_db.sd2_ks_mic_coe
        c_ks_mic_roc.SelectedIndex = g_db.sd2_ks_mic_roc
        c_ks_avv_nco.SelectedIndex = g_db.sd2_ks_avv_nco
        c_ks_avv_coe.SelectedIndex = g_db.sd2_ks_avv_coe
        c_ks_avv_roc.SelectedIndex = g_db.sd2_ks_avv_roc
        
    End Sub

    ''' <summary>
    ''' Copies all thirty sd2_ values into the backup fields. It is called only from the
    ''' constructor, so the backup holds the values as they were when the dialog was created, not as
    ''' they stood after any later pick.
    ''' </summary>
    Private Sub BackupCrea()
        tr_inf_nco = g_db.sd2_tr_inf_nco
        tr_inf_coe = g_db.sd2_tr_inf_coe
        tr_inf_roc = g_db.sd2_tr_inf_roc
        tr_tri_nco = g_db.sd2_tr_tri_nco
        tr_tri_coe = g_db.sd2_tr_tri_coe
        tr_tri_roc = g_db.sd2_tr_tri_roc
        tr_eli_nco = g_db.sd2_tr_eli_nco
        tr_eli_coe = g_db.sd2_tr_eli_coe
        tr_eli_roc = g_db.sd2_tr_eli_roc
        tr_mic_nco = g_db.sd2_tr_mic_nco
        tr_mic_coe = g_db.sd2_tr_mic_coe
        tr_mic_roc = g_db.sd2_tr_mic_roc
        tr_avv_nco = g_db.sd2_tr_avv_nco
        tr_avv_coe = g_db.sd2_tr_avv_coe
        tr_avv_roc = g_db.sd2_tr_avv_roc
        ks_inf_nco = g_db.sd2_ks_inf_nco
        ks_inf_coe = g_db.sd2_ks_inf_coe
        ks_inf_roc = g_db.sd2_ks_inf_roc
        ks_tri_nco = g_db.sd2_ks_tri_nco
        ks_tri_coe = g_db.sd2_ks_tri_coe
        ks_tri_roc = g_db.sd2_ks_tri_roc
        ks_eli_nco = g_db.sd2_ks_eli_nco
        ks_eli_coe = g_db.sd2_ks_eli_coe
        ks_eli_roc = g_db.sd2_ks_eli_roc
        ks_mic_nco = g_db.sd2_ks_mic_nco
        ks_mic_coe = g_db.sd2_ks_mic_coe
        ks_mic_roc = g_db.sd2_ks_mic_roc
        ks_avv_nco = g_db.sd2_ks_avv_nco
        ks_avv_coe = g_db.sd2_ks_avv_coe
        ks_avv_roc = g_db.sd2_ks_avv_roc
    End Sub

    ''' <summary>
    ''' Puts back the values taken by BackupCrea. The handlers have already written the user's picks
    ''' into g_db, so this is the only way those picks are undone. It is called on any close other
    ''' than OK.
    ''' </summary>
    Private Sub BackupRipristina()
        g_db.sd2_tr_inf_nco = tr_inf_nco
        g_db.sd2_tr_inf_coe = tr_inf_coe
        g_db.sd2_tr_inf_roc = tr_inf_roc
        g_db.sd2_tr_tri_nco = tr_tri_nco
        g_db.sd2_tr_tri_coe = tr_tri_coe
        g_db.sd2_tr_tri_roc = tr_tri_roc
        g_db.sd2_tr_eli_nco = tr_eli_nco
        g_db.sd2_tr_eli_coe = tr_eli_coe
        g_db.sd2_tr_eli_roc = tr_eli_roc
        g_db.sd2_tr_mic_nco = tr_mic_nco
        g_db.sd2_tr_mic_coe = tr_mic_coe
        g_db.sd2_tr_mic_roc = tr_mic_roc
        g_db.sd2_tr_avv_nco = tr_avv_nco
        g_db.sd2_tr_avv_coe = tr_avv_coe
        g_db.sd2_tr_avv_roc = tr_avv_roc
        g_db.sd2_ks_inf_nco = ks_inf_nco
        g_db.sd2_ks_inf_coe = ks_inf_coe
        g_db.sd2_ks_inf_roc = ks_inf_roc
        g_db.sd2_ks_tri_nco = ks_tri_nco
        g_db.sd2_ks_tri_coe = ks_tri_coe
        g_db.sd2_ks_tri_roc = ks_tri_roc
        g_db.sd2_ks_eli_nco = ks_eli_nco
        g_db.sd2_ks_eli_coe = ks_eli_coe
        g_db.sd2_ks_eli_roc = ks_eli_roc
        g_db.sd2_ks_mic_nco = ks_mic_nco
        g_db.sd2_ks_mic_coe = ks_mic_coe
        g_db.sd2_ks_mic_roc = ks_mic_roc
        g_db.sd2_ks_avv_nco = ks_avv_nco
        g_db.sd2_ks_avv_coe = ks_avv_coe
        g_db.sd2_ks_avv_roc = ks_avv_roc
    End Sub

    ''' <summary>
    ''' Rebuilds one combo with one entry per tr item, so row lInd of the combo matches item lInd in
    ''' g_db. Clear comes first so that a repeated call does not append a second copy, and
    ''' BeginUpdate and EndUpdate hold off repainting while the items are added.
    ''' </summary>
    Private Sub CtrPreparaListaTr(ByVal cb As ComboBox)
        Dim lInd As Integer

        cb.BeginUpdate()
        cb.Items.Clear()
        ' When tr2_nro is 0 the range 0 To -1 is empty, so the combo stays empty and -1 is the
        ' only valid SelectedIndex for it.
        For lInd = 0 To g_db.tr2_nro - 1
            cb.Items.Add(g_db.tr3_nome_scheda_(lInd, True, True))
        Next lInd

        cb.EndUpdate()

    End Sub

    ''' <summary>
    ''' Same as CtrPreparaListaTr but fed from the ks list and its count ks2_nro. An empty ks list
    ''' leaves the combo empty in the same way.
    ''' </summary>
    Private Sub CtrPreparaListaKs(ByVal cb As ComboBox)
        Dim lInd As Integer

        cb.BeginUpdate()
        cb.Items.Clear()
        For lInd = 0 To g_db.ks2_nro - 1
            cb.Items.Add(g_db.ks3_nome_scheda_(lInd, True, True))
        Next lInd

        cb.EndUpdate()

    End Sub


    ''' <summary>
    ''' Every handler below follows this pattern: once the gate is open, the picked row index is
    ''' written straight into the matching g_db.sd2_ field, so g_db changes with each pick and not
    ''' at OK. The field written must be the same one read in CtrAggiorna and saved in BackupCrea
    ''' for that combo, or Cancel will restore a different slot from the one that changed.
    ''' </summary>
    Private Sub c_tr_inf_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_inf_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_inf_nco = c_tr_inf_nco.SelectedIndex
    End Sub

    Private Sub c_tr_inf_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_inf_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_inf_coe = c_tr_inf_coe.SelectedIndex
    End Sub

    Private Sub c_tr_inf_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_inf_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_inf_roc = c_tr_inf_roc.SelectedIndex
    End Sub

    Private Sub c_tr_tri_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_tri_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_tri_nco = c_tr_tri_nco.SelectedIndex
    End Sub

    Private Sub c_tr_tri_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_tri_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_tri_coe = c_tr_tri_coe.SelectedIndex
    End Sub

    Private Sub c_tr_tri_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_tri_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_tri_roc = c_tr_tri_roc.SelectedIndex
    End Sub

    Private Sub c_tr_eli_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_eli_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_eli_nco = c_tr_eli_nco.SelectedIndex
    End Sub

    Private Sub c_tr_eli_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_eli_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_eli_coe = c_tr_eli_coe.SelectedIndex
    End Sub

    Private Sub c_tr_eli_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_eli_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_eli_roc = c_tr_eli_roc.SelectedIndex
    End Sub

    Private Sub c_tr_mic_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_mic_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_mic_nco = c_tr_mic_nco.SelectedIndex
    End Sub

    Private Sub c_tr_mic_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_mic_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_mic_coe = c_tr_mic_coe.SelectedIndex
    End Sub

    Private Sub c_tr_mic_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_mic_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_mic_roc = c_tr_mic_roc.SelectedIndex
    End Sub

    Private Sub c_tr_avv_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_avv_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_avv_nco = c_tr_avv_nco.SelectedIndex
    End Sub

    Private Sub c_tr_avv_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_avv_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_avv_coe = c_tr_avv_coe.SelectedIndex
    End Sub

    Private Sub c_tr_avv_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tr_avv_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_tr_avv_roc = c_tr_avv_roc.SelectedIndex
    End Sub

    ''' <summary>
    ''' The ks handlers start here. They store indices into the ks list, matching the rows filled by
    ''' CtrPreparaListaKs.
    ''' </summary>
    Private Sub c_ks_inf_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_inf_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_inf_nco = c_ks_inf_nco.SelectedIndex
    End Sub

    Private Sub c_ks_inf_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_inf_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_inf_coe = c_ks_inf_coe.SelectedIndex
    End Sub

    Private Sub c_ks_inf_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_inf_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_inf_roc = c_ks_inf_roc.SelectedIndex
    End Sub

    Private Sub c_ks_tri_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_tri_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_tri_nco = c_ks_tri_nco.SelectedIndex
    End Sub

    Private Sub c_ks_tri_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_tri_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_tri_coe = c_ks_tri_coe.SelectedIndex
    End Sub

    Private Sub c_ks_tri_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_tri_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_tri_roc = c_ks_tri_roc.SelectedIndex
    End Sub

    Private Sub c_ks_eli_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_eli_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_eli_nco = c_ks_eli_nco.SelectedIndex
    End Sub

    Private Sub c_ks_eli_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_eli_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_eli_coe = c_ks_eli_coe.SelectedIndex
    End Sub

    Private Sub c_ks_eli_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_eli_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_eli_roc = c_ks_eli_roc.SelectedIndex
    End Sub

    Private Sub c_ks_mic_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_mic_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_mic_nco = c_ks_mic_nco.SelectedIndex
    End Sub

    Private Sub c_ks_mic_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_mic_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_mic_coe = c_ks_mic_coe.SelectedIndex
    End Sub

    Private Sub c_ks_mic_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_mic_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_mic_roc = c_ks_mic_roc.SelectedIndex
    End Sub

    Private Sub c_ks_avv_nco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_avv_nco.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_avv_nco = c_ks_avv_nco.SelectedIndex
    End Sub

    Private Sub c_ks_avv_coe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_avv_coe.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_avv_coe = c_ks_avv_coe.SelectedIndex
    End Sub

    Private Sub c_ks_avv_roc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ks_avv_roc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.sd2_ks_avv_roc = c_ks_avv_roc.SelectedIndex
    End Sub

    ''' <summary>
    ''' Nothing is saved here because every pick is already in g_db. DialogResult is set to OK
    ''' before Close so that the FormClosing handler sees OK and skips the restore.
    ''' </summary>
    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts back the backup first, then closes with Cancel.
    ''' </summary>
    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        '   Restore
        BackupRipristina()

        ' Close raises FormClosing, which sees Cancel and calls BackupRipristina again. The second
        ' pass writes the same values, so the result does not change.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any close that is not OK, including the close box, puts back the backup.
    ''' </summary>
    Private Sub DlgSchedePredefiniteOr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close by the close box leaves DialogResult at a value other than OK (Cancel for a
        ' dialog shown with ShowDialog), so the picks are undone here as well.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then BackupRipristina()
    End Sub
End Class
