' Stand-in for the maker's library (OmniaIS): options window of one category of global options: the
' tree of branches and folders on the left, the parameters of the chosen folder in a grid (values are
' checked against the limits), reset to defaults, OK/Cancel.
Imports System.Globalization

Namespace OmniaIS

    Public Class FrmParametri
        Inherits Form

        Private ReadOnly m_par As PrmParametri
        Private ReadOnly m_albero As New TreeView()
        Private ReadOnly m_griglia As New DataGridView()
        Private m_cartella As PrmParCartella

        ''' <summary>The options edited (a copy: the caller takes them on OK).</summary>
        Public ReadOnly Property Parametri As PrmParametri
            Get
                Return m_par
            End Get
        End Property

        Public Sub New(ByVal par As PrmParametri, ByVal generatore As App.GeneraParametriDefault)
            m_par = par
            Text = par.Titolo
            Size = New Size(820, 560)
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False
            ShowInTaskbar = False

            Dim split As New SplitContainer() With {.Dock = DockStyle.Fill}
            m_albero.Dock = DockStyle.Fill
            m_albero.HideSelection = False
            split.Panel1.Controls.Add(m_albero)

            m_griglia.Dock = DockStyle.Fill
            m_griglia.AllowUserToAddRows = False
            m_griglia.AllowUserToDeleteRows = False
            m_griglia.RowHeadersVisible = False
            m_griglia.SelectionMode = DataGridViewSelectionMode.CellSelect
            m_griglia.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            m_griglia.Columns.Add("desc", "Parametro")
            m_griglia.Columns.Add("val", "Valore")
            m_griglia.Columns.Add("lim", "Limiti")
            m_griglia.Columns(0).ReadOnly = True
            m_griglia.Columns(0).FillWeight = 60
            m_griglia.Columns(1).FillWeight = 25
            m_griglia.Columns(2).ReadOnly = True
            m_griglia.Columns(2).FillWeight = 15
            split.Panel2.Controls.Add(m_griglia)

            Dim basso As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
            Dim annulla As New Button() With {.Text = "Annulla", .DialogResult = DialogResult.Cancel}
            Dim ok As New Button() With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim pred As New Button() With {.Text = "Predefiniti", .Width = 90}
            basso.Controls.Add(annulla)
            basso.Controls.Add(ok)
            basso.Controls.Add(pred)
            AcceptButton = ok
            CancelButton = annulla

            Controls.Add(split)
            Controls.Add(basso)
            split.SplitterDistance = 240

            For Each r As PrmParRamo In par.Rami
                m_albero.Nodes.Add(NodoRamo(r))
            Next
            m_albero.ExpandAll()

            AddHandler m_albero.AfterSelect, Sub(s, e) MostraCartella(TryCast(e.Node.Tag, PrmParCartella))
            AddHandler m_griglia.CellValidating, AddressOf GrigliaValida
            AddHandler m_griglia.CellDoubleClick, AddressOf GrigliaDoppioClick
            AddHandler m_griglia.CurrentCellDirtyStateChanged, Sub(s, e) If m_griglia.IsCurrentCellDirty AndAlso TypeOf m_griglia.CurrentCell Is DataGridViewCheckBoxCell Then m_griglia.CommitEdit(DataGridViewDataErrorContexts.Commit)
            AddHandler m_griglia.CellValueChanged, AddressOf GrigliaValoreCambiato
            AddHandler pred.Click, Sub(s, e)
                                       m_par.Reimposta()
                                       MostraCartella(m_cartella)
                                   End Sub
            AddHandler ok.Click, Sub(s, e) m_griglia.EndEdit()
        End Sub

        Private Function NodoRamo(ByVal r As PrmParRamo) As TreeNode
            Dim n As New TreeNode(r.Nome) With {.Tag = r}
            For Each s As PrmParRamo In r.Rami
                n.Nodes.Add(NodoRamo(s))
            Next
            For Each c As PrmParCartella In r.Cartelle
                n.Nodes.Add(New TreeNode(c.Nome) With {.Tag = c})
            Next
            Return n
        End Function

        Private Sub MostraCartella(ByVal c As PrmParCartella)
            m_cartella = c
            m_griglia.Rows.Clear()
            If c Is Nothing Then Return
            For Each p As PrmParametro In c.Parametri
                Dim i As Integer = m_griglia.Rows.Add()
                Dim riga As DataGridViewRow = m_griglia.Rows(i)
                riga.Tag = p
                riga.Cells(0).Value = p.Descrizione
                Dim v As Object = m_par.Valore(p.Tipo, p.Indice)
                Select Case p.Tipo
                    Case PrmTipo.Boolean
                        riga.Cells(1) = New DataGridViewCheckBoxCell() With {.Value = CBool(v)}
                    Case PrmTipo.Colore
                        Dim co As Color = CType(v, Color)
                        riga.Cells(1).Value = String.Format("{0}, {1}, {2} ({3})", co.R, co.G, co.B, co.A)
                        riga.Cells(1).ReadOnly = True
                        riga.Cells(1).Style.BackColor = Color.FromArgb(255, co)
                        riga.Cells(1).ToolTipText = "Doppio clic per scegliere il colore."
                    Case PrmTipo.Double
                        riga.Cells(1).Value = CDbl(v).ToString(CultureInfo.CurrentCulture)
                    Case Else
                        riga.Cells(1).Value = CStr(v)
                End Select
                riga.Cells(2).Value = TestoLimiti(p)
            Next
        End Sub

        Private Shared Function TestoLimiti(ByVal p As PrmParametro) As String
            Dim s As String = String.Empty
            If p.Minimo IsNot Nothing Then s = "≥ " & CStr(p.Minimo)
            If p.Massimo IsNot Nothing Then s &= If(s.Length > 0, "  ", "") & "≤ " & CStr(p.Massimo)
            If p.Dimensione IsNot Nothing Then s &= If(s.Length > 0, "  ", "") & "[" & p.Dimensione.ToString() & "]"
            Return s
        End Function

        Private Sub GrigliaValida(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs)
            If e.ColumnIndex <> 1 OrElse e.RowIndex < 0 Then Return
            Dim p As PrmParametro = TryCast(m_griglia.Rows(e.RowIndex).Tag, PrmParametro)
            If p Is Nothing Then Return
            Dim s As String = CStr(e.FormattedValue)
            Select Case p.Tipo
                Case PrmTipo.Double
                    Dim d As Double
                    If Not Double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, d) Then
                        MessageBox.Show(Me, "Valore numerico non valido.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True
                    End If
                Case PrmTipo.Integer
                    Dim n As Integer
                    If Not Integer.TryParse(s, NumberStyles.Integer, CultureInfo.CurrentCulture, n) Then
                        MessageBox.Show(Me, "Valore intero non valido.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True
                    End If
            End Select
        End Sub

        Private Sub GrigliaValoreCambiato(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.ColumnIndex <> 1 OrElse e.RowIndex < 0 Then Return
            Dim riga As DataGridViewRow = m_griglia.Rows(e.RowIndex)
            Dim p As PrmParametro = TryCast(riga.Tag, PrmParametro)
            If p Is Nothing Then Return
            Dim v As Object = riga.Cells(1).Value
            Select Case p.Tipo
                Case PrmTipo.Boolean : m_par.Valore(p.Tipo, p.Indice) = CBool(v)
                Case PrmTipo.Double : m_par.Valore(p.Tipo, p.Indice) = Double.Parse(CStr(v), CultureInfo.CurrentCulture)
                Case PrmTipo.Integer : m_par.Valore(p.Tipo, p.Indice) = Integer.Parse(CStr(v), CultureInfo.CurrentCulture)
                Case PrmTipo.Stringa : m_par.Valore(p.Tipo, p.Indice) = CStr(v)
                Case Else : Return
            End Select
            ' The value kept may have been brought inside the limits: show it.
            Dim kept As Object = m_par.Valore(p.Tipo, p.Indice)
            If p.Tipo = PrmTipo.Double AndAlso CDbl(kept).ToString(CultureInfo.CurrentCulture) <> CStr(v) Then
                BeginInvoke(New MethodInvoker(Sub() riga.Cells(1).Value = CDbl(kept).ToString(CultureInfo.CurrentCulture)))
            ElseIf p.Tipo = PrmTipo.Integer AndAlso CStr(kept) <> CStr(v) Then
                BeginInvoke(New MethodInvoker(Sub() riga.Cells(1).Value = CStr(kept)))
            End If
        End Sub

        Private Sub GrigliaDoppioClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 Then Return
            Dim p As PrmParametro = TryCast(m_griglia.Rows(e.RowIndex).Tag, PrmParametro)
            If p Is Nothing OrElse p.Tipo <> PrmTipo.Colore Then Return
            Dim co As Color = m_par.ParColor(p.Indice)
            Using cd As New ColorDialog() With {.Color = co, .FullOpen = True}
                If cd.ShowDialog(Me) <> DialogResult.OK Then Return
                ' The transparency of the colour is kept.
                m_par.ParColor(p.Indice) = Color.FromArgb(co.A, cd.Color)
            End Using
            MostraCartella(m_cartella)
        End Sub

    End Class

End Namespace
