' Lets the user browse and edit three material catalogues kept in g_db: concrete (cls), bars (bar)
' and profiles (acc). Each catalogue has a combo box that picks an entry and an editor control
' that shows it. The indices m_pcls, m_pbar and m_pacc hold the current entry of each catalogue.
' CtrAggiornaListe fills or renames the combo items from g_db, and CtrAggiorna loads the selected
' entries into the editors. Editor changes and the add, duplicate, delete, empty and reset buttons
' all act on g_db at once, then refresh the controls, with m_DisattivaEvento keeping those
' refreshes from being read back as user input.
Imports OmniaIS

''' <summary>
''' Dialog editing the NTC 2008 concrete, bar and profile catalogues held in g_db. Changes apply
''' live; Cancel, or any other close but OK, restores the snapshot taken in MatLeggi.
''' </summary>
Public Class DlgMaterialiNTC2008
    ''' <summary>
    ''' Starts True so that change events raised while InitializeComponent and the first CtrImposta
    ''' fill the controls are ignored; the constructor clears it only at the end. Every handler sets
    ''' it around its own refresh, so the SelectedIndexChanged and ISDatoCambiato events fired by
    ''' that refresh return at once instead of writing back into g_db or recursing.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True

    'indice: 0 cls, 1 bar, 2 profili
    Private m_pcls, m_pbar, m_pacc As Integer

    ''' <summary>
    ''' Snapshot of the three catalogues as they were when the dialog opened. Every edit goes
    ''' straight to g_db, and these lists are read back on any close other than OK.
    ''' </summary>
    Private m_cls As List(Of NorNTC14gen08.DatiCls)
    Private m_bar As List(Of NorNTC14gen08.DatiBar)
    Private m_acc As List(Of NorNTC14gen08.DatiAcc)

    ''' <summary>
    ''' The order matters: the snapshot is taken before anything can touch g_db, and the indices are
    ''' set before CtrImposta selects the first entry of each list.
    ''' </summary>
    Sub New()
        InitializeComponent()
        MatLeggi()
        m_pcls = 0
        m_pbar = 0
        m_pacc = 0

        CtrImposta()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Builds the three snapshot lists, sized to the current counts, and copies entry i out of g_db
    ''' into a fresh object for each index. The scrivi calls are used here in that direction, from
    ''' g_db into the object. With a count of zero the list stays empty.
    ''' </summary>
    Private Sub MatLeggi()
        Me.m_cls = New List(Of NorNTC14gen08.DatiCls)(g_db.no2_n08_cls_nro)
        For i As Integer = 0 To g_db.no2_n08_cls_nro - 1
            Dim c As New NorNTC14gen08.DatiCls
            g_db.no3_ntc08_scrivi_cls(c, i)
            Me.m_cls.Add(c)
        Next
        Me.m_bar = New List(Of NorNTC14gen08.DatiBar)(g_db.no2_n08_bar_nro)
        For i As Integer = 0 To g_db.no2_n08_bar_nro - 1
            Dim c As New NorNTC14gen08.DatiBar
            g_db.no3_ntc08_scrivi_bar(c, i)
            Me.m_bar.Add(c)
        Next
        Me.m_acc = New List(Of NorNTC14gen08.DatiAcc)(g_db.no2_n08_acc_nro)
        For i As Integer = 0 To g_db.no2_n08_acc_nro - 1
            Dim c As New NorNTC14gen08.DatiAcc
            g_db.no3_ntc08_scrivi_acc(c, i)
            Me.m_acc.Add(c)
        Next
    End Sub

    ''' <summary>
    ''' Restores the snapshot by setting each count back first and then storing every snapshot entry
    ''' into its slot through the leggi calls. For example, opening with 3 cls entries and adding 2
    ''' gives 5; a restore sets the count back to 3 and writes the saved values into slots 0 to 2.
    ''' </summary>
    Private Sub MatScrivi()
        g_db.no2_n08_cls_nro = Me.m_cls.Count
        For i As Integer = 0 To g_db.no2_n08_cls_nro - 1
            Call g_db.no3_ntc08_leggi_cls(Me.m_cls(i), i)
        Next
        g_db.no2_n08_bar_nro = Me.m_bar.Count
        For i As Integer = 0 To g_db.no2_n08_bar_nro - 1
            Call g_db.no3_ntc08_leggi_bar(Me.m_bar(i), i)
        Next
        g_db.no2_n08_acc_nro = Me.m_acc.Count
        For i As Integer = 0 To g_db.no2_n08_acc_nro - 1
            Call g_db.no3_ntc08_leggi_acc(Me.m_acc(i), i)
        Next
    End Sub

    ''' <summary>
    ''' Lists come first so the combo selections exist before the editors are loaded from the same
    ''' indices.
    ''' </summary>
    Private Sub CtrImposta()
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
    End Sub
    ''' <summary>
    ''' When the combo already has as many items as g_db has entries, the texts are replaced in
    ''' place, so a rename after an edit keeps the current selection. When the counts differ, as
    ''' after add, duplicate, delete or empty, the combo is cleared and refilled. Clearing resets
    ''' its selection, which the check after each block then restores. BeginUpdate and EndUpdate
    ''' hold off redrawing while items change.
    ''' </summary>
    Private Sub CtrAggiornaListe()
        Dim s As String
        Me.c_mat_cls_tip.BeginUpdate()
        If Me.c_mat_cls_tip.Items.Count <> g_db.no2_n08_cls_nro Then
            Me.c_mat_cls_tip.Items.Clear()
            For i As Integer = 0 To g_db.no2_n08_cls_nro - 1
                s = g_db.no3_ntc08_nome_cls_(i, True, True) 'cls
                Me.c_mat_cls_tip.Items.Add(s)
            Next
        Else
            For i As Integer = 0 To g_db.no2_n08_cls_nro - 1
                Me.c_mat_cls_tip.Items(i) = g_db.no3_ntc08_nome_cls_(i, True, True)
            Next
        End If
        ' Selects the stored index only if it is valid and not already selected. For example,
        ' m_pcls = 4 with 4 items leaves the combo unselected after a refill. The same pattern
        ' follows for bars and profiles.
        If Me.c_mat_cls_tip.SelectedIndex <> Me.m_pcls AndAlso Me.m_pcls >= 0 AndAlso _
                        Me.m_pcls < Me.c_mat_cls_tip.Items.Count Then c_mat_cls_tip.SelectedIndex = Me.m_pcls
        Me.c_mat_cls_tip.EndUpdate()

        Me.c_mat_bar_tip.BeginUpdate()
        If Me.c_mat_bar_tip.Items.Count <> g_db.no2_n08_bar_nro Then
            Me.c_mat_bar_tip.Items.Clear()
            For i As Integer = 0 To g_db.no2_n08_bar_nro - 1
                s = g_db.no3_ntc08_nome_bar_(i, True, True)
                Me.c_mat_bar_tip.Items.Add(s)
            Next
        Else
            For i As Integer = 0 To g_db.no2_n08_bar_nro - 1
                Me.c_mat_bar_tip.Items(i) = g_db.no3_ntc08_nome_bar_(i, True, True)
            Next
        End If
        If Me.c_mat_bar_tip.SelectedIndex <> Me.m_pbar AndAlso Me.m_pbar >= 0 AndAlso _
                        Me.m_pbar < Me.c_mat_bar_tip.Items.Count Then c_mat_bar_tip.SelectedIndex = Me.m_pbar
        Me.c_mat_bar_tip.EndUpdate()

        Me.c_mat_acc_tip.BeginUpdate()
        If Me.c_mat_acc_tip.Items.Count <> g_db.no2_n08_acc_nro Then
            Me.c_mat_acc_tip.Items.Clear()
            For i As Integer = 0 To g_db.no2_n08_acc_nro - 1
                s = g_db.no3_ntc08_nome_acc_(i, True, True)
                Me.c_mat_acc_tip.Items.Add(s)
            Next
        Else
            For i As Integer = 0 To g_db.no2_n08_acc_nro - 1
                Me.c_mat_acc_tip.Items(i) = g_db.no3_ntc08_nome_acc_(i, True, True)
            Next
        End If
        If Me.c_mat_acc_tip.SelectedIndex <> Me.m_pacc AndAlso Me.m_pacc >= 0 AndAlso _
                        Me.m_pacc < Me.c_mat_acc_tip.Items.Count Then c_mat_acc_tip.SelectedIndex = Me.m_pacc
        Me.c_mat_acc_tip.EndUpdate()
    End Sub
    ''' <summary>
    ''' Copies the selected entry of each catalogue into its editor's data object and tells the
    ''' editor to redisplay. All three editors are reloaded even when only one selection changed.
    ''' The indices are used as they stand, so callers keep them within the counts.
    ''' </summary>
    Private Sub CtrAggiorna()
        g_db.no3_ntc08_scrivi_cls(Me.c_mat_cls.ClsDati, Me.m_pcls)
        Me.c_mat_cls.ClsAggiorna()
        g_db.no3_ntc08_scrivi_bar(Me.c_mat_bar.BarDati, Me.m_pbar)
        Me.c_mat_bar.BarAggiorna()
        g_db.no3_ntc08_scrivi_acc(Me.c_mat_acc.AccDati, Me.m_pacc)
        Me.c_mat_acc.AccAggiorna()
    End Sub

    ''' <summary>
    ''' Records the new selection and loads it into the editors. The flag stops the editor reload
    ''' from raising ISDatoCambiato, which would otherwise store the just-loaded data back into
    ''' g_db.
    ''' </summary>
    Private Sub c_mat_cls_tip_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_cls_tip.SelectedIndexChanged
        If Me.m_DisattivaEvento Then Return
        Me.m_pcls = Me.c_mat_cls_tip.SelectedIndex
        Me.m_DisattivaEvento = True
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Stores the edited data into g_db at the current index before anything else. Only the lists
    ''' are refreshed afterwards, since the edit may change the entry's displayed name. The editors
    ''' are not reloaded, so the user's input in progress is not overwritten.
    ''' </summary>
    Private Sub c_mat_cls_ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_cls.ISDatoCambiato
        If Me.m_DisattivaEvento Then Return
        g_db.no3_ntc08_leggi_cls(Me.c_mat_cls.ClsDati, Me.m_pcls)
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' A return value of 1 is treated as the catalogue being full, and nothing else changes.
    ''' Otherwise the new entry is taken to be the last one, and the selection moves to count - 1.
    ''' </summary>
    Private Sub c_mat_cls_agg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_cls_agg.Click
        If g_db.db3_aggiungi_ntc08_cls() = 1 Then
            MessageBox.Show("Raggiunto il numero massimo di tipi di cls.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Me.m_pcls = g_db.no2_n08_cls_nro - 1
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The copy is taken to be appended at the end and becomes the selection. With no valid
    ''' selection nothing is duplicated, but the controls are still refreshed.
    ''' </summary>
    Private Sub c_mat_cls_dup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_cls_dup.Click
        If Me.m_pcls >= 0 Then
            If g_db.db3_duplica_ntc08_cls(Me.m_pcls) = 1 Then
                MessageBox.Show("Raggiunto il numero massimo di tipi di cls.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            Me.m_pcls = g_db.no2_n08_cls_nro - 1
        End If
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' At least one entry must remain, so a catalogue of one is never emptied here. If the entry is
    ''' used by the model, the user must confirm the deletion.
    ''' </summary>
    Private Sub c_mat_cls_eli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_cls_eli.Click
        If g_db.no2_n08_cls_nro <= 1 Then
            MessageBox.Show("Deve esistere almeno un tipo di cls.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If Me.m_pcls >= 0 AndAlso Me.m_pcls < g_db.no2_n08_cls_nro Then
            If g_db.tp3_ntc08_cls_utilizzato_(Me.m_pcls, False) AndAlso
                MessageBox.Show("Attenzione: il materiale è utilizzato dal modello. Eliminarlo comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Return
            g_db.db3_elimina_ntc08_cls(Me.m_pcls)
            ' Clamps the index after removal. For example, with 5 entries, deleting index 4 leaves
            ' 4 entries and moves the selection to 3. Deleting index 2 keeps 2, which now shows
            ' the entry that was at 3.
            If Me.m_pcls >= g_db.no2_n08_cls_nro Then
                Me.m_pcls = g_db.no2_n08_cls_nro - 1
            End If
            If Me.m_pcls < 0 Then
                Me.m_pcls = 0
            End If
        End If
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' After the catalogue is emptied the selection goes back to the first slot. How many entries
    ''' remain is decided by g_db.
    ''' </summary>
    Private Sub c_mat_cls_svu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_cls_svu.Click
        If MessageBox.Show("Eliminare tutti i tipi di Cls?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Return
        g_db.db3_svuota_ntc08_cls()
        Me.m_pcls = 0
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Reloads the material properties from g_dp and stores its CaCls values over the selected
    ''' entry, replacing any edits made to it.
    ''' </summary>
    Private Sub c_mat_cls_reimp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_cls_reimp.Click
        If Me.m_pcls >= 0 Then
            g_dp.LeggiPropMateriali()
            g_db.no3_ntc08_leggi_cls(g_dp.PropMateriali.CaCls, Me.m_pcls)
        End If
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Bar selection; it works as the cls handler above, using m_pbar.
    ''' </summary>
    Private Sub c_mat_bar_tip_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_bar_tip.SelectedIndexChanged
        If Me.m_DisattivaEvento Then Return
        Me.m_pbar = Me.c_mat_bar_tip.SelectedIndex
        Me.m_DisattivaEvento = True
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Stores the bar editor's data at m_pbar, then renames the list items without reloading the
    ''' editors.
    ''' </summary>
    Private Sub c_mat_bar_ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_bar.ISDatoCambiato
        If Me.m_DisattivaEvento Then Return
        g_db.no3_ntc08_leggi_bar(Me.c_mat_bar.BarDati, Me.m_pbar)
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Same full-catalogue check and move-to-last as for cls.
    ''' </summary>
    Private Sub c_mat_bar_agg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_bar_agg.Click
        If g_db.db3_aggiungi_ntc08_bar() = 1 Then
            MessageBox.Show("Raggiunto il numero massimo di tipi di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Me.m_pbar = g_db.no2_n08_bar_nro - 1
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Duplicates the selected bar and selects the copy, which is taken to be last.
    ''' </summary>
    Private Sub c_mat_bar_dup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_bar_dup.Click
        If Me.m_pbar >= 0 Then
            If g_db.db3_duplica_ntc08_bar(Me.m_pbar) = 1 Then
                MessageBox.Show("Raggiunto il numero massimo di tipi di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            Me.m_pbar = g_db.no2_n08_bar_nro - 1
        End If
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Same minimum-of-one rule, usage prompt and index clamp as the cls delete.
    ''' </summary>
    Private Sub c_mat_bar_eli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_bar_eli.Click
        If g_db.no2_n08_bar_nro <= 1 Then
            MessageBox.Show("Deve esistere almeno un tipo di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If Me.m_pbar >= 0 AndAlso Me.m_pbar < g_db.no2_n08_bar_nro Then
            If g_db.tp3_ntc08_bar_utilizzato_(Me.m_pbar, False) AndAlso
                MessageBox.Show("Attenzione: il materiale è utilizzato dal modello. Eliminarlo comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Return
            g_db.db3_elimina_ntc08_bar(Me.m_pbar)
            If Me.m_pbar >= g_db.no2_n08_bar_nro Then
                Me.m_pbar = g_db.no2_n08_bar_nro - 1
            End If
            If Me.m_pbar < 0 Then
                Me.m_pbar = 0
            End If
        End If
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Empties the bar catalogue after confirmation and resets the selection to 0.
    ''' </summary>
    Private Sub c_mat_bar_svu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_bar_svu.Click
        If MessageBox.Show("Eliminare tutti i tipi di Acciaio?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then Return
        g_db.db3_svuota_ntc08_bar()
        Me.m_pbar = 0
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Resets the selected bar from the CaAcciaio values in g_dp's material properties.
    ''' </summary>
    Private Sub c_mat_bar_reimp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_bar_reimp.Click
        If Me.m_pbar >= 0 Then
            g_dp.LeggiPropMateriali()
            g_db.no3_ntc08_leggi_bar(g_dp.PropMateriali.CaAcciaio, Me.m_pbar)
        End If
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Profile selection; it works as the other two, using m_pacc.
    ''' </summary>
    Private Sub c_mat_acc_tip_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_acc_tip.SelectedIndexChanged
        If Me.m_DisattivaEvento Then Return
        Me.m_pacc = Me.c_mat_acc_tip.SelectedIndex
        Me.m_DisattivaEvento = True
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Stores the profile editor's data at m_pacc, then refreshes only the list texts.
    ''' </summary>
    Private Sub c_mat_acc_ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_acc.ISDatoCambiato
        If Me.m_DisattivaEvento Then Return
        g_db.no3_ntc08_leggi_acc(Me.c_mat_acc.AccDati, Me.m_pacc)
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Uses the same steel message as bars when the profile catalogue is full.
    ''' </summary>
    Private Sub c_mat_acc_agg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_acc_agg.Click
        If g_db.db3_aggiungi_ntc08_acc() = 1 Then
            MessageBox.Show("Raggiunto il numero massimo di tipi di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Me.m_pacc = g_db.no2_n08_acc_nro - 1
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Duplicates the selected profile and selects the copy at the end.
    ''' </summary>
    Private Sub c_mat_acc_dup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_acc_dup.Click
        If Me.m_pacc >= 0 Then
            If g_db.db3_duplica_ntc08_acc(Me.m_pacc) = 1 Then
                MessageBox.Show("Raggiunto il numero massimo di tipi di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            Me.m_pacc = g_db.no2_n08_acc_nro - 1
        End If
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Same minimum-of-one rule, usage prompt and index clamp as the other deletes.
    ''' </summary>
    Private Sub c_mat_acc_eli_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_acc_eli.Click
        If g_db.no2_n08_acc_nro <= 1 Then
            MessageBox.Show("Deve esistere almeno un tipo di acciaio.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If Me.m_pacc >= 0 AndAlso Me.m_pacc < g_db.no2_n08_acc_nro Then
            If g_db.tp3_ntc08_acc_utilizzato_(Me.m_pacc, False) AndAlso
                MessageBox.Show("Attenzione: il materiale è utilizzato dal modello. Eliminarlo comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Return
            g_db.db3_elimina_ntc08_acc(Me.m_pacc)
            If Me.m_pacc >= g_db.no2_n08_acc_nro Then
                Me.m_pacc = g_db.no2_n08_acc_nro - 1
            End If
            If Me.m_pacc < 0 Then
                Me.m_pacc = 0
            End If
        End If
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Empties the profile catalogue after confirmation and resets the selection to 0.
    ''' </summary>
    Private Sub c_mat_acc_svu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_acc_svu.Click
        If MessageBox.Show("Eliminare tutti i tipi di Acciaio?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then Return
        g_db.db3_svuota_ntc08_acc()
        Me.m_pacc = 0
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Resets the selected profile from the AcciaioSezCava values in g_dp's material properties.
    ''' </summary>
    Private Sub c_mat_acc_reimp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_mat_acc_reimp.Click
        If Me.m_pacc >= 0 Then
            g_dp.LeggiPropMateriali()
            g_db.no3_ntc08_leggi_acc(g_dp.PropMateriali.AcciaioSezCava, Me.m_pacc)
        End If
        Me.m_DisattivaEvento = True
        Me.CtrAggiornaListe()
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' DialogResult is set before Close so the FormClosing check sees OK and keeps the live changes
    ''' in g_db.
    ''' </summary>
    Private Sub c_bt_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the snapshot here, and FormClosing restores it again because the result is Cancel.
    ''' Both runs write the same saved values.
    ''' </summary>
    Private Sub c_bt_canc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        Me.MatScrivi()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The handler does not cancel the close. The restore finishes before the dialog goes away, so
    ''' the caller reads the opening catalogues after any result other than OK.
    ''' </summary>
    Private Sub DlgMaterialiNTC2008_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult <> DialogResult.OK Then Me.MatScrivi()
    End Sub
End Class
