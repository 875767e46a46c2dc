''' <summary>
''' A modal picker for a pile, listing tp3_nro_ entries of g_db in one list box, drawn by
''' tpa_drawitem. It returns the choice as a pair: a TipoPalo and an index m_ipa. The list box knows
''' only one flat position. CtrAggiorna therefore turns the stored pair into that position with
''' tp3_indice_globale_, while item building and user selection go the other way with
''' tp3_indice_parziale. Either setter re-syncs the list while the event flag is raised. The two
''' setters are independent, so setting the type and then the index runs CtrAggiorna twice, and the
''' selection is matched against the intermediate pair in between.
''' </summary>
Public Class DlgScegliTipoPalo

    Private m_DisattivaEvento As Boolean = True

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione in InitializeComponent
        m_tpa = TipoPalo.PaloCircolareCA
        ' A freshly built dialog holds PaloCircolareCA at index 0 until the caller sets the
        ' properties.
        m_ipa = 0

        CtrImposta()

        m_DisattivaEvento = False

    End Sub

    Friend Property DlgTipoPalo() As TipoPalo
        Get
            Return m_tpa
        End Get
        Set(ByVal value As TipoPalo)
            m_tpa = value

            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End Set
    End Property

    Friend Property DlgIndicePalo() As Integer
        Get
            Return m_ipa
        End Get
        Set(ByVal value As Integer)
            m_ipa = value

            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End Set
    End Property

    Private m_tpa As TipoPalo
    Private m_ipa As Integer

    Private Sub CtrImposta()

        CtrAggiorna()

    End Sub
    Private Sub CtrAggiorna()

        Dim ntpa As Integer = g_db.tp3_nro_()

        c_lsttpa.BeginUpdate()

        ' The list is rebuilt only when the entry count changes, and existing items are otherwise
        ' kept.
        If (c_lsttpa.Items.Count <> ntpa) Then

            c_lsttpa.Items.Clear()

            Dim i As Integer
            For i = 0 To ntpa - 1
                Dim tpa As TipoPalo
                Dim ipa As Integer
                ' The flat position i is turned into the type and index the list item is built
                ' from.
                g_db.tp3_indice_parziale(i, tpa, ipa)
                c_lsttpa.Items.Add(New PrxLstPalo(g_db, tpa, ipa))
            Next

        End If

        Dim ig As Integer = g_db.tp3_indice_globale_(m_tpa, m_ipa)

        If (c_lsttpa.SelectedIndex <> ig) Then
            ' A global position outside 0..Count-1 leaves the current selection unchanged.
            If (ig >= 0 AndAlso ig < c_lsttpa.Items.Count) Then
                c_lsttpa.SelectedIndex = ig
            End If
        End If

        c_lsttpa.EndUpdate()

    End Sub

    Private Sub c_lsttpa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_lsttpa.SelectedIndexChanged

        If (m_DisattivaEvento) Then Return

        ' The list box position is split back into the stored pair, so both fields change
        ' together.
        g_db.tp3_indice_parziale(c_lsttpa.SelectedIndex, m_tpa, m_ipa)

    End Sub
    Private Sub c_lsttpa_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_lsttpa.DrawItem
        tpa_drawitem(g_db, sender, e)
    End Sub
    Private Sub c_lsttpa_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lsttpa.Resize
        c_lsttpa.Invalidate()
    End Sub

    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click

        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
