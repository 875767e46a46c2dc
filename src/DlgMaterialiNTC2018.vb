' Lets the user edit three lists of NTC 2018 material types held in the global g_db: concrete
' (cls), reinforcing bars (bar) and a third list (acc). Each list has a combo box to pick an entry
' and an editor control that shows that entry's data. Edits go straight into g_db: picking an
' entry copies it from g_db into the editor, and each editor change copies it back and refreshes
' the names in the combos. A snapshot taken in the constructor is written back to g_db only when
' Cancel is pressed, so OK keeps the edits. The handlers raise the shared m_DisattivaEvento flag
' around their refreshes so that the control events they provoke are ignored rather than
' re-entering.
Imports System.Windows.Forms
Imports OmniaIS.NorNTC17gen18

Public Class DlgMaterialiNTC2018
    ''' <summary>
    ''' Re-entrancy guard read by the SelectedIndexChanged and ISDatoCambiato handlers, which return
    ''' at once while it is True. It starts True so that events raised while the constructor fills
    ''' the controls are ignored. Handlers set it True only for the span of their own refresh calls.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True

    ''' <summary>
    ''' Index of the selected entry in each of the three g_db lists. It is the slot the editors show
    ''' and the slot that edits, reloads and deletions act on. Handlers clamp it after deletions and
    ''' move it to the last index after additions.
    ''' </summary>
    Private m_pcls As Int32
    Private m_pbar As Int32
    Private m_pacc As Int32

    ''' <summary>
    ''' Copies of the three lists as they were when the dialog opened. MatLeggi fills them and
    ''' MatScrivi uses them to put the lists back on Cancel; nothing else reads or changes them.
    ''' </summary>
    Private m_cls As List(Of DatiCls)
    Private m_bar As List(Of DatiBar)
    Private m_acc As List(Of DatiAcc)

    ''' <summary>
    ''' The order matters. The snapshot is taken before any control can edit g_db, and the indices
    ''' point at the first entry before the controls are filled. The guard is cleared last so that
    ''' the fill does not trigger the handlers.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MatLeggi()
        m_pcls = 0
        m_pbar = 0
        m_pacc = 0
        CtrImposta()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Builds the snapshot. For each index it creates an empty data object and lets the g_db scrivi
    ''' routine copy that entry into it, the same routine CtrAggiorna uses to load an editor. With 3
    ''' concrete types, m_cls ends with 3 objects for indices 0, 1 and 2.
    ''' </summary>
    Private Sub MatLeggi()
        Dim c As Int32
        Dim tcls As DatiCls
        Dim i As Int32
        Dim tbar As DatiBar
        Dim j As Int32
        Dim tacc As DatiAcc

        ' The initial capacity is the current count, so the list does not need to grow while it is
        ' being filled.
        m_cls = New List(Of DatiCls)(g_db.no2_n18_cls_nro)
        For c = 0 To g_db.no2_n18_cls_nro - 1
            tcls = New DatiCls
            g_db.no3_ntc18_scrivi_cls(tcls, c)
            m_cls.Add(tcls)
        Next
        m_bar = New List(Of DatiBar)(g_db.no2_n18_bar_nro)
        For i = 0 To g_db.no2_n18_bar_nro - 1
            tbar = New DatiBar
            g_db.no3_ntc18_scrivi_bar(tbar, i)
            m_bar.Add(tbar)
        Next
        m_acc = New List(Of DatiAcc)(g_db.no2_n18_acc_nro)
        For j = 0 To g_db.no2_n18_acc_nro - 1
            tacc = New DatiAcc
            g_db.no3_ntc18_scrivi_acc(tacc, j)
            m_acc.Add(tacc)
        Next
    End Sub
    ''' <summary>
    ''' Reverses MatLeggi. The counts in g_db are reset to the snapshot sizes and each saved object
    ''' is copied back with the leggi routines. For example, if the user added a fourth concrete
    ''' type to an original 3, the count goes back to 3 and slots 0 to 2 receive the saved data.
    ''' </summary>
    Private Sub MatScrivi()
        Dim c As Int32
        Dim i As Int32
        Dim j As Int32

        ' The count is set before the loop because the loop bound reads it back from g_db.
        g_db.no2_n18_cls_nro = m_cls.Count
        For c = 0 To g_db.no2_n18_cls_nro - 1
            g_db.no3_ntc18_leggi_cls(m_cls(c), c)
        Next
        g_db.no2_n18_bar_nro = m_bar.Count
        For i = 0 To g_db.no2_n18_bar_nro - 1
            g_db.no3_ntc18_leggi_bar(m_bar(i), i)
        Next
        g_db.no2_n18_acc_nro = m_acc.Count
        For j = 0 To g_db.no2_n18_acc_nro - 1
            g_db.no3_ntc18_leggi_acc(m_acc(j), j)
        Next
    End Sub
    ''' <summary>
    ''' Full refresh: combo contents and selections first, then the editors for the selected
    ''' indices.
    ''' </summary>
    Private Sub CtrImposta()
        CtrAggiornaListe()
        CtrAggiorna()
    End Sub
    ''' <summary>
    ''' Rebuilds the names in the three combo boxes from g_db and re-selects the remembered indices;
    ''' the three blocks differ only in the list they use. BeginUpdate and EndUpdate keep each combo
    ''' from repainting while its items change.
    ''' </summary>
    Private Sub CtrAggiornaListe()
        Dim s As String
        Dim c As Int32
        Dim i As Int32
        Dim j As Int32

        'Cambio gli item in modo tale da non resettare la selezione
        c_mat_cls_tip.BeginUpdate()
        ' The items are cleared and reloaded only when the number of entries changed, as after an
        ' add, duplicate, delete or empty. Clearing drops the selection, which the check below
        ' then restores.
        If c_mat_cls_tip.Items.Count <> g_db.no2_n18_cls_nro Then
            c_mat_cls_tip.Items.Clear()
            For c = 0 To g_db.no2_n18_cls_nro - 1
                s = g_db.no3_ntc18_nome_cls_(c, True, True)
                c_mat_cls_tip.Items.Add(s)
            Next
        Else
            ' With the same count, each item text is overwritten in place, so a renamed entry
            ' shows its new name without losing the current selection.
            For c = 0 To g_db.no2_n18_cls_nro - 1
                c_mat_cls_tip.Items(c) = g_db.no3_ntc18_nome_cls_(c, True, True)
            Next
        End If
        ' The index is applied only if it differs from the current one and lies within the item
        ' range; a value of -1 or one past the end leaves the combo as it is. Setting
        ' SelectedIndex raises SelectedIndexChanged, which the handler ignores because callers
        ' hold the guard True.
        If (c_mat_cls_tip.SelectedIndex <> m_pcls) AndAlso (m_pcls >= 0) AndAlso (m_pcls < c_mat_cls_tip.Items.Count) Then
            c_mat_cls_tip.SelectedIndex() = m_pcls
        End If
        c_mat_cls_tip.EndUpdate()

        'Cambio gli item in modo tale da non resettare la selezione
        c_mat_bar_tip.BeginUpdate()
        If c_mat_bar_tip.Items.Count <> g_db.no2_n18_bar_nro Then
            c_mat_bar_tip.Items.Clear()
            For i = 0 To g_db.no2_n18_bar_nro - 1
                s = g_db.no3_ntc18_nome_bar_(i, True, True)
                c_mat_bar_tip.Items.Add(s)
            Next
        Else
            For i = 0 To g_db.no2_n18_bar_nro - 1
                c_mat_bar_tip.Items(i) = g_db.no3_ntc18_nome_bar_(i, True, True)
            Next
        End If
        If (c_mat_bar_tip.SelectedIndex <> m_pbar) AndAlso (m_pbar >= 0) AndAlso (m_pbar < c_mat_bar_tip.Items.Count) Then
            c_mat_bar_tip.SelectedIndex() = m_pbar
        End If
        c_mat_bar_tip.EndUpdate()

        'Cambio gli item in modo tale da non resettare la selezione
        c_mat_acc_tip.BeginUpdate()
        If c_mat_acc_tip.Items.Count <> g_db.no2_n18_acc_nro Then
            c_mat_acc_tip.Items.Clear()
            For j = 0 To g_db.no2_n18_acc_nro - 1
                s = g_db.no3_ntc18_nome_acc_(j, True, True)
                c_mat_acc_tip.Items.Add(s)
            Next
        Else
            For j = 0 To g_db.no2_n18_acc_nro - 1
                c_mat_acc_tip.Items(j) = g_db.no3_ntc18_nome_acc_(j, True, True)
            Next
        End If
        If (c_mat_acc_tip.SelectedIndex <> m_pacc) AndAlso (m_pacc >= 0) AndAlso (m_pacc < c_mat_acc_tip.Items.Count) Then
            c_mat_acc_tip.SelectedIndex() = m_pacc
        End If
        c_mat_acc_tip.EndUpdate()
    End Sub
    ''' <summary>
    ''' Loads the entry at each remembered index from g_db into its editor control's data object,
    ''' then asks the control to redisplay it. All three editors are reloaded even when only one
    ''' selection changed.
    ''' </summary>
    Private Sub CtrAggiorna()
        g_db.no3_ntc18_scrivi_cls(c_mat_cls.ClsDati, m_pcls)
        c_mat_cls.ClsAggiorna()
        g_db.no3_ntc18_scrivi_bar(c_mat_bar.BarDati, m_pbar)
        c_mat_bar.BarAggiorna()
        g_db.no3_ntc18_scrivi_acc(c_mat_acc.AccDati, m_pacc)
        c_mat_acc.AccAggiorna()
    End Sub

    ''' <summary>
    ''' Runs when the user picks another concrete type. The new index is remembered and the editors
    ''' are reloaded under the guard, so change events the editor raises while showing the new data
    ''' are not written back into g_db.
    ''' </summary>
    Private Sub c_mat_cls_tip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_cls_tip.SelectedIndexChanged
        If m_DisattivaEvento = True Then Return
        m_pcls = c_mat_cls_tip.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Runs when the concrete editor reports a change. It stores the editor data in g_db at the
    ''' selected slot, then refreshes the combo names, because each displayed name is built from
    ''' g_db and may have changed. The guard keeps combo events from reloading the editor in the
    ''' middle of an edit.
    ''' </summary>
    Private Sub c_mat_cls_ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_cls.ISDatoCambiato
        If m_DisattivaEvento = True Then Return
        g_db.no3_ntc18_leggi_cls(c_mat_cls.ClsDati, m_pcls)
        m_DisattivaEvento = True
        CtrAggiornaListe()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Asks g_db to add a concrete type; a return value of 1 means the maximum count was reached
    ''' and nothing else happens. Otherwise the selection moves to the last index, count minus one,
    ''' and the refresh rebuilds the list because its count changed.
    ''' </summary>
    Private Sub c_mat_cls_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_cls_agg.Click
        If (g_db.db3_aggiungi_ntc18_cls = 1) Then
            MessageBox.Show("Raggiunto il numero massimo di tipi di cls.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        m_pcls = g_db.no2_n18_cls_nro - 1
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Duplicates the selected concrete type and selects the last index. With a negative index no
    ''' copy is made, but the refresh still runs. The same limit message as for adding appears when
    ''' g_db returns 1.
    ''' </summary>
    Private Sub c_mat_cls_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_cls_dup.Click
        If (m_pcls >= 0) Then
            If (g_db.db3_duplica_ntc18_cls(m_pcls) = 1) Then
                MessageBox.Show("Raggiunto il numero massimo di tipi di cls.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            m_pcls = g_db.no2_n18_cls_nro - 1
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Deletes the selected concrete type. It refuses to go below one entry and asks for
    ''' confirmation when tp3_cls_utilizzato_ reports that the model uses the type.
    ''' </summary>
    Private Sub c_mat_cls_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_cls_eli.Click
        Dim r As System.Windows.Forms.DialogResult

        If (g_db.no2_n18_cls_nro <= 1) Then
            MessageBox.Show("Deve esistere almeno un tipo di cls.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If (m_pcls >= 0) AndAlso (m_pcls < g_db.no2_n18_cls_nro) Then
            If (g_db.tp3_cls_utilizzato_(m_pcls, False) = True) Then
                r = MessageBox.Show("Attenzione: il materiale è utilizzato dal modello. Eliminarlo comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If (r = Windows.Forms.DialogResult.No) Then
                    Return
                End If
            End If
            g_db.db3_elimina_ntc18_cls(m_pcls)
            ' After the deletion the index is pulled back inside the shortened list. With 3 types
            ' and index 2 selected, the count drops to 2 and the index becomes 1. Deleting index 0
            ' of 3 leaves the index at 0, which now shows the former second entry.
            If (m_pcls >= g_db.no2_n18_cls_nro) Then
                m_pcls = g_db.no2_n18_cls_nro - 1
            End If
            ' Keeps the index from ending up negative.
            If (m_pcls < 0) Then
                m_pcls = 0
            End If
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Empties the concrete list in g_db after a yes/no confirmation and selects index 0. What the
    ''' list holds afterwards is decided by db3_svuota_ntc18_cls.
    ''' </summary>
    Private Sub c_mat_cls_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_cls_svu.Click
        Dim r As System.Windows.Forms.DialogResult

        r = MessageBox.Show("Eliminare tutti i tipi di Cls?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If (r = Windows.Forms.DialogResult.No) Then
            Return
        End If
        g_db.db3_svuota_ntc18_cls()
        m_pcls = 0
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Resets the selected concrete type to the default concrete from g_dp. The defaults are read
    ''' again first, then their CaCls data overwrites the slot at m_pcls.
    ''' </summary>
    Private Sub c_mat_cls_reimp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_cls_reimp.Click
        If (m_pcls >= 0) Then
            g_dp.LeggiPropMateriali()
            g_db.no3_ntc18_leggi_cls(g_dp.PropMateriali18.CaCls, m_pcls)
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Lets the user choose a file through c_aprifile. If ProgApriMBA returns True, the concrete
    ''' data read into tpm replaces the selected slot. The refresh afterwards runs whether or not a
    ''' file was loaded.
    ''' </summary>
    Private Sub c_mat_cls_leggimba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_cls_leggimba.Click
        Dim tpm As OmniaIS.EstDolmen.PropMaterialiNTC18

        tpm = New OmniaIS.EstDolmen.PropMaterialiNTC18
        If (g_dp.ProgApriMBA(c_aprifile, tpm, False) = True) Then
            If (m_pcls >= 0) Then
                g_db.no3_ntc18_leggi_cls(tpm.CaCls, m_pcls)
            End If
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Bar counterpart of the concrete selection handler, with the same guard and reload steps.
    ''' </summary>
    Private Sub c_mat_bar_tip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_bar_tip.SelectedIndexChanged
        If m_DisattivaEvento = True Then Return
        m_pbar = c_mat_bar_tip.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Same pattern as for concrete: the bar editor data is stored at m_pbar, then the combo names
    ''' are refreshed under the guard.
    ''' </summary>
    Private Sub c_mat_bar_ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_bar.ISDatoCambiato
        If m_DisattivaEvento = True Then Return
        g_db.no3_ntc18_leggi_bar(c_mat_bar.BarDati, m_pbar)
        m_DisattivaEvento = True
        CtrAggiornaListe()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' The add, duplicate, delete, empty, reset and file-load handlers for bars follow the concrete
    ''' ones step for step, using the bar routines of g_db and m_pbar.
    ''' </summary>
    Private Sub c_mat_bar_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_bar_agg.Click
        If (g_db.db3_aggiungi_ntc18_bar = 1) Then
            MessageBox.Show("Raggiunto il numero massimo di tipi di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        m_pbar = g_db.no2_n18_bar_nro - 1
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    Private Sub c_mat_bar_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_bar_dup.Click
        If (m_pbar >= 0) Then
            If (g_db.db3_duplica_ntc18_bar(m_pbar) = 1) Then
                MessageBox.Show("Raggiunto il numero massimo di tipi di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            m_pbar = g_db.no2_n18_bar_nro - 1
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    Private Sub c_mat_bar_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_bar_eli.Click
        Dim r As System.Windows.Forms.DialogResult

        If (g_db.no2_n18_bar_nro <= 1) Then
            MessageBox.Show("Deve esistere almeno un tipo di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If (m_pbar >= 0) AndAlso (m_pbar < g_db.no2_n18_bar_nro) Then
            If (g_db.tp3_bar_utilizzato_(m_pbar, False) = True) Then
                r = MessageBox.Show("Attenzione: il materiale è utilizzato dal modello. Eliminarlo comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If (r = Windows.Forms.DialogResult.No) Then
                    Return
                End If
            End If
            g_db.db3_elimina_ntc18_bar(m_pbar)
            If (m_pbar >= g_db.no2_n18_bar_nro) Then
                m_pbar = g_db.no2_n18_bar_nro - 1
            End If
            If (m_pbar < 0) Then
                m_pbar = 0
            End If
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    Private Sub c_mat_bar_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_bar_svu.Click
        Dim r As System.Windows.Forms.DialogResult

        r = MessageBox.Show("Eliminare tutti i tipi di Acciaio?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If (r = Windows.Forms.DialogResult.No) Then
            Return
        End If
        g_db.db3_svuota_ntc18_bar()
        m_pbar = 0
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' The bar default comes from PropMateriali18.CaAcciaio.
    ''' </summary>
    Private Sub c_mat_bar_reimp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_bar_reimp.Click
        If (m_pbar >= 0) Then
            g_dp.LeggiPropMateriali()
            g_db.no3_ntc18_leggi_bar(g_dp.PropMateriali18.CaAcciaio, m_pbar)
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Bar data comes from the CaAcciaio part of the loaded file.
    ''' </summary>
    Private Sub c_mat_bar_leggimba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_bar_leggimba.Click
        Dim tpm As OmniaIS.EstDolmen.PropMaterialiNTC18

        tpm = New OmniaIS.EstDolmen.PropMaterialiNTC18
        If (g_dp.ProgApriMBA(c_aprifile, tpm, False) = True) Then
            If (m_pbar >= 0) Then
                g_db.no3_ntc18_leggi_bar(tpm.CaAcciaio, m_pbar)
            End If
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The acc handlers below repeat the concrete and bar pattern, using m_pacc, the acc routines
    ''' of g_db and the acc editor.
    ''' </summary>
    Private Sub c_mat_acc_tip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_acc_tip.SelectedIndexChanged
        If m_DisattivaEvento = True Then Return
        m_pacc = c_mat_acc_tip.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    Private Sub c_mat_acc_ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_acc.ISDatoCambiato
        If m_DisattivaEvento = True Then Return
        g_db.no3_ntc18_leggi_acc(c_mat_acc.AccDati, m_pacc)
        m_DisattivaEvento = True
        CtrAggiornaListe()
        m_DisattivaEvento = False
    End Sub
    Private Sub c_mat_acc_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_acc_agg.Click
        If (g_db.db3_aggiungi_ntc18_acc = 1) Then
            MessageBox.Show("Raggiunto il numero massimo di tipi di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        m_pacc = g_db.no2_n18_acc_nro - 1
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    Private Sub c_mat_acc_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_acc_dup.Click
        If (m_pacc >= 0) Then
            If (g_db.db3_duplica_ntc18_acc(m_pacc) = 1) Then
                MessageBox.Show("Raggiunto il numero massimo di tipi di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            m_pacc = g_db.no2_n18_acc_nro - 1
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    Private Sub c_mat_acc_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_acc_eli.Click
        Dim r As System.Windows.Forms.DialogResult

        If (g_db.no2_n18_acc_nro <= 1) Then
            MessageBox.Show("Deve esistere almeno un tipo di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If (m_pacc >= 0) AndAlso (m_pacc < g_db.no2_n18_acc_nro) Then
            If (g_db.tp3_acc_utilizzato_(m_pacc, False) = True) Then
                r = MessageBox.Show("Attenzione: il materiale è utilizzato dal modello. Eliminarlo comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If (r = Windows.Forms.DialogResult.No) Then
                    Return
                End If
            End If
            g_db.db3_elimina_ntc18_acc(m_pacc)
            If (m_pacc >= g_db.no2_n18_acc_nro) Then
                m_pacc = g_db.no2_n18_acc_nro - 1
            End If
            If (m_pacc < 0) Then
                m_pacc = 0
            End If
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    Private Sub c_mat_acc_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_acc_svu.Click
        Dim r As System.Windows.Forms.DialogResult

        r = MessageBox.Show("Eliminare tutti i tipi di Acciaio?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If (r = Windows.Forms.DialogResult.No) Then
            Return
        End If
        g_db.db3_svuota_ntc18_acc()
        m_pacc = 0
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' The acc default comes from PropMateriali18.AcciaioSezCava.
    ''' </summary>
    Private Sub c_mat_acc_reimp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_acc_reimp.Click
        If (m_pacc >= 0) Then
            g_dp.LeggiPropMateriali()
            g_db.no3_ntc18_leggi_acc(g_dp.PropMateriali18.AcciaioSezCava, m_pacc)
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Acc data comes from the AcciaioSezCava part of the loaded file.
    ''' </summary>
    Private Sub c_mat_acc_leggimba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_acc_leggimba.Click
        Dim tpm As OmniaIS.EstDolmen.PropMaterialiNTC18

        tpm = New OmniaIS.EstDolmen.PropMaterialiNTC18
        If (g_dp.ProgApriMBA(c_aprifile, tpm, False) = True) Then
            If (m_pacc >= 0) Then
                g_db.no3_ntc18_leggi_acc(tpm.AcciaioSezCava, m_pacc)
            End If
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Loads one file and applies all three material parts at once, each into the selected slot of
    ''' its own list. A negative index skips only its own list.
    ''' </summary>
    Private Sub c_mat_legmba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_mat_legmba.Click
        Dim tpm As OmniaIS.EstDolmen.PropMaterialiNTC18

        tpm = New OmniaIS.EstDolmen.PropMaterialiNTC18
        If (g_dp.ProgApriMBA(c_aprifile, tpm, False) = True) Then
            If (m_pcls >= 0) Then
                g_db.no3_ntc18_leggi_cls(tpm.CaCls, m_pcls)
            End If
            If (m_pbar >= 0) Then
                g_db.no3_ntc18_leggi_bar(tpm.CaAcciaio, m_pbar)
            End If
            If (m_pacc >= 0) Then
                g_db.no3_ntc18_leggi_acc(tpm.AcciaioSezCava, m_pacc)
            End If
        End If
        m_DisattivaEvento = True
        CtrAggiornaListe()
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The edits are already in g_db, so accepting only sets the result and closes; the snapshot
    ''' goes unused.
    ''' </summary>
    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        'Accetto
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        'Scrive
        MatScrivi()
        ' MatScrivi above has just returned the three lists in g_db to how they were when the
        ' dialog opened. This handler is the only place where that restore happens.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
