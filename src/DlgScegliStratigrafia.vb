''' <summary>
''' A modal picker that lists the stratigraphies of g_db, drawn by str_drawitem, and returns the
''' chosen position through DlgIndiceStratigrafia, with OK and Cancel setting DialogResult. The
''' constructor and the property setter both run CtrAggiorna, which refills the list and moves the
''' selection to m_ist. A flag is raised around those programmatic updates so that only user clicks
''' copy the list box's index back into m_ist.
''' </summary>
Public Class DlgScegliStratigrafia

    ''' <summary>
    ''' Starts True so that selection events raised while the constructor fills the list leave m_ist
    ''' untouched.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione in InitializeComponent

        m_ist = 0
        CtrImposta()

        m_DisattivaEvento = False

    End Sub

    Friend Property DlgIndiceStratigrafia() As Integer
        Get
            Return m_ist
        End Get

        Set(ByVal value As Integer)

            m_ist = value

            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False

        End Set
    End Property

    Dim m_ist As Integer

    Private Sub CtrImposta()

        CtrAggiorna()

    End Sub
    Private Sub CtrAggiorna()

        c_lststr.BeginUpdate()

        ' The list is refilled only when its count differs. For example, 4 items with st2_nro at 4
        ' keep the existing items.
        If (c_lststr.Items.Count <> g_db.st2_nro) Then
            c_lststr.Items.Clear()
            Dim i As Integer
            For i = 0 To g_db.st2_nro - 1
                c_lststr.Items.Add(New PrxLstStratigrafia(g_db, i))
            Next
        End If

        If (c_lststr.SelectedIndex <> m_ist) Then
            ' An index outside 0..Count-1, such as 5 with 3 items, leaves the current selection
            ' alone, while m_ist still holds 5.
            If (m_ist >= 0 AndAlso m_ist < c_lststr.Items.Count) Then
                c_lststr.SelectedIndex = m_ist
            End If
        End If

        c_lststr.EndUpdate()

    End Sub

    Private Sub c_lststr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_lststr.SelectedIndexChanged

        If (m_DisattivaEvento) Then Return

        m_ist = c_lststr.SelectedIndex

    End Sub
    Private Sub c_lststr_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_lststr.DrawItem
        str_drawitem(g_db, sender, e)
    End Sub
    Private Sub c_lststr_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lststr.Resize
        ' Forces every item to be drawn again at the new size.
        c_lststr.Invalidate()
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
