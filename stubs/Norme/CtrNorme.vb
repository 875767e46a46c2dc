' Stand-in for the maker's library (OmniaIS): the controls that show and edit the NTC code tables
' (a grid bound to a TabellaNorma) and the material records (class list, name, numeric fields).
Imports System.Globalization

Namespace OmniaIS

    ''' <summary>Grid editor of a code table; edits go straight into the table.</summary>
    Public Class CtrNorTabella
        Inherits UserControl
        Protected ReadOnly m_tab As NorNTC14gen08.TabellaNorma
        Private ReadOnly m_lab As New Label
        Private ReadOnly m_gri As New DataGridView
        Private m_carica As Boolean

        Protected Sub New(ByVal tab As NorNTC14gen08.TabellaNorma)
            m_tab = tab
            m_lab.Dock = DockStyle.Top : m_lab.Height = 18 : m_lab.Text = tab.Titolo
            m_gri.Dock = DockStyle.Fill
            m_gri.AllowUserToResizeRows = False
            m_gri.AllowUserToAddRows = tab.Variabile
            m_gri.AllowUserToDeleteRows = tab.Variabile
            m_gri.RowHeadersWidth = If(tab.Variabile, 30, 210)
            m_gri.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            Controls.Add(m_gri) : Controls.Add(m_lab)
            Size = New Size(420, 200)
            AddHandler m_gri.CellValueChanged, AddressOf Gri_CellValueChanged
            AddHandler m_gri.UserDeletedRow, AddressOf Gri_RigaEliminata
            TabAggiorna()
        End Sub

        ''' <summary>Shows the table's current values.</summary>
        Public Sub TabAggiorna()
            m_carica = True
            m_gri.Rows.Clear() : m_gri.Columns.Clear()
            For Each c As String In m_tab.Colonne()
                m_gri.Columns.Add(c, c)
            Next
            Dim righe As String() = m_tab.Righe()
            For r As Integer = 0 To m_tab.NumeroRighe - 1
                Dim i As Integer = m_gri.Rows.Add()
                If righe IsNot Nothing AndAlso r < righe.Length Then m_gri.Rows(i).HeaderCell.Value = righe(r)
                For c As Integer = 0 To m_tab.Colonne().Length - 1
                    m_gri.Rows(i).Cells(c).Value = m_tab.Valore(r, c).ToString("0.###", CultureInfo.CurrentCulture)
                Next
            Next
            m_carica = False
        End Sub

        Private Sub Gri_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If m_carica OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            LeggiGriglia()
        End Sub
        Private Sub Gri_RigaEliminata(ByVal sender As Object, ByVal e As DataGridViewRowEventArgs)
            If Not m_carica Then LeggiGriglia()
        End Sub

        ''' <summary>Copies the grid into the table (rows with an unreadable number keep their old value).</summary>
        Private Sub LeggiGriglia()
            Dim n As Integer = 0
            For Each riga As DataGridViewRow In m_gri.Rows
                If Not riga.IsNewRow Then n += 1
            Next
            If m_tab.Variabile Then m_tab.NumeroRigheImposta(n)
            Dim r As Integer = 0
            For Each riga As DataGridViewRow In m_gri.Rows
                If riga.IsNewRow OrElse r >= m_tab.NumeroRighe Then Continue For
                For c As Integer = 0 To m_tab.Colonne().Length - 1
                    Dim v As Double
                    If Double.TryParse(Convert.ToString(riga.Cells(c).Value), NumberStyles.Float, CultureInfo.CurrentCulture, v) Then m_tab.Valore(r, c) = v
                Next
                r += 1
            Next
        End Sub
    End Class

    ''' <summary>Grid editor of a code table of type T, given back as TabDati.</summary>
    Public Class CtrNorTabella(Of T As NorNTC14gen08.TabellaNorma)
        Inherits CtrNorTabella
        Protected Sub New(ByVal tab As T)
            MyBase.New(tab)
        End Sub
        Public ReadOnly Property TabDati As T
            Get
                Return CType(m_tab, T)
            End Get
        End Property
    End Class

    Public Class CtrNorNTC14gen08TabCap6p2pI
        Inherits CtrNorTabella(Of NorNTC14gen08.TabellaCap6p2pI)
        Public Sub New()
            MyBase.New(New NorNTC14gen08.TabellaCap6p2pI())
        End Sub
    End Class
    Public Class CtrNorNTC14gen08TabCap6p2pII
        Inherits CtrNorTabella(Of NorNTC14gen08.TabellaCap6p2pII)
        Public Sub New()
            MyBase.New(New NorNTC14gen08.TabellaCap6p2pII())
        End Sub
    End Class
    Public Class CtrNorNTC14gen08TabCap6p4pII
        Inherits CtrNorTabella(Of NorNTC14gen08.TabellaCap6p4pII)
        Public Sub New()
            MyBase.New(New NorNTC14gen08.TabellaCap6p4pII())
        End Sub
    End Class
    Public Class CtrNorNTC14gen08TabCap6p4pIV
        Inherits CtrNorTabella(Of NorNTC14gen08.TabellaCap6p4pIV)
        Public Sub New()
            MyBase.New(New NorNTC14gen08.TabellaCap6p4pIV())
        End Sub
    End Class
    Public Class CtrNorNTC14gen08TabCap6p4pVI
        Inherits CtrNorTabella(Of NorNTC14gen08.TabellaCap6p4pVI)
        Public Sub New()
            MyBase.New(New NorNTC14gen08.TabellaCap6p4pVI())
        End Sub
    End Class
    Public Class CtrNorNTC14gen08TabCap6p6pI
        Inherits CtrNorTabella(Of NorNTC14gen08.TabellaCap6p6pI)
        Public Sub New()
            MyBase.New(New NorNTC14gen08.TabellaCap6p6pI())
        End Sub
    End Class
    Public Class CtrNorNTC14gen08TabCap6p6pIII
        Inherits CtrNorTabella(Of NorNTC14gen08.TabellaCap6p6pIII)
        Public Sub New()
            MyBase.New(New NorNTC14gen08.TabellaCap6p6pIII())
        End Sub
    End Class

    ''' <summary>Editor of a material record: class, name and numeric fields in display units.</summary>
    Public Class CtrNorMateriale
        Inherits UserControl
        Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As EventArgs)
        Protected ReadOnly m_dati As NorNTC14gen08.DatiMateriale
        Private ReadOnly m_cla As New ComboBox
        Private ReadOnly m_nom As New TextBox
        Private ReadOnly m_gri As New DataGridView
        Private m_carica As Boolean

        Protected Sub New(ByVal dati As NorNTC14gen08.DatiMateriale)
            m_dati = dati
            Dim testa As New TableLayoutPanel With {.Dock = DockStyle.Top, .Height = 56, .ColumnCount = 2, .RowCount = 2}
            testa.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 70))
            testa.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            testa.Controls.Add(New Label With {.Text = "Classe", .AutoSize = True}, 0, 0)
            testa.Controls.Add(m_cla, 1, 0)
            testa.Controls.Add(New Label With {.Text = "Nome", .AutoSize = True}, 0, 1)
            testa.Controls.Add(m_nom, 1, 1)
            m_cla.DropDownStyle = ComboBoxStyle.DropDownList : m_cla.Dock = DockStyle.Fill
            m_nom.Dock = DockStyle.Fill
            m_gri.Dock = DockStyle.Fill
            m_gri.AllowUserToAddRows = False : m_gri.AllowUserToDeleteRows = False : m_gri.RowHeadersVisible = False
            m_gri.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            m_gri.Columns.Add("g", "Grandezza") : m_gri.Columns.Add("v", "Valore") : m_gri.Columns.Add("u", "Unità")
            m_gri.Columns(0).ReadOnly = True : m_gri.Columns(2).ReadOnly = True
            Controls.Add(m_gri) : Controls.Add(testa)
            Size = New Size(320, 260)
            AddHandler m_cla.SelectedIndexChanged, AddressOf Cla_Cambiata
            AddHandler m_nom.TextChanged, AddressOf Nom_Cambiato
            AddHandler m_gri.CellValueChanged, AddressOf Gri_CellValueChanged
            Aggiorna()
        End Sub

        ''' <summary>Shows the record's current values.</summary>
        Protected Sub Aggiorna()
            m_carica = True
            m_cla.Items.Clear()
            m_cla.Items.AddRange(m_dati.NomiClassi())
            If m_dati.IndiceClasse >= 0 AndAlso m_dati.IndiceClasse < m_cla.Items.Count Then m_cla.SelectedIndex = m_dati.IndiceClasse
            m_nom.Text = m_dati.Nome
            m_nom.ReadOnly = m_dati.IndiceClasse <> 0
            m_gri.Rows.Clear()
            Dim campi As String() = m_dati.Campi(), unita As String() = m_dati.Unita(), scala As Double() = m_dati.Scala()
            For i As Integer = 0 To campi.Length - 1
                Dim r As Integer = m_gri.Rows.Add(campi(i), (m_dati.Campo(i) / scala(i)).ToString("0.#####", CultureInfo.CurrentCulture), unita(i))
                m_gri.Rows(r).Cells(1).ReadOnly = m_dati.CampoDaClasse(i)
            Next
            m_carica = False
        End Sub

        Private Sub Cla_Cambiata(ByVal sender As Object, ByVal e As EventArgs)
            If m_carica OrElse m_cla.SelectedIndex < 0 Then Return
            m_dati.IndiceClasse = m_cla.SelectedIndex
            Aggiorna()
            RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
        End Sub
        Private Sub Nom_Cambiato(ByVal sender As Object, ByVal e As EventArgs)
            If m_carica Then Return
            m_dati.Nome = m_nom.Text
            RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
        End Sub
        Private Sub Gri_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If m_carica OrElse e.RowIndex < 0 OrElse e.ColumnIndex <> 1 Then Return
            Dim v As Double
            If Not Double.TryParse(Convert.ToString(m_gri.Rows(e.RowIndex).Cells(1).Value), NumberStyles.Float, CultureInfo.CurrentCulture, v) Then Return
            m_dati.Campo(e.RowIndex) = v * m_dati.Scala()(e.RowIndex)
            RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class CtrNorNTC14gen08MatCls
        Inherits CtrNorMateriale
        Public Sub New()
            MyBase.New(New NorNTC14gen08.DatiCls)
        End Sub
        Public ReadOnly Property ClsDati As NorNTC14gen08.DatiCls
            Get
                Return CType(m_dati, NorNTC14gen08.DatiCls)
            End Get
        End Property
        Public Sub ClsAggiorna()
            Aggiorna()
        End Sub
    End Class
    Public Class CtrNorNTC14gen08MatBar
        Inherits CtrNorMateriale
        Public Sub New()
            MyBase.New(New NorNTC14gen08.DatiBar)
        End Sub
        Public ReadOnly Property BarDati As NorNTC14gen08.DatiBar
            Get
                Return CType(m_dati, NorNTC14gen08.DatiBar)
            End Get
        End Property
        Public Sub BarAggiorna()
            Aggiorna()
        End Sub
    End Class
    Public Class CtrNorNTC14gen08MatAcc
        Inherits CtrNorMateriale
        Public Sub New()
            MyBase.New(New NorNTC14gen08.DatiAcc)
        End Sub
        Public ReadOnly Property AccDati As NorNTC14gen08.DatiAcc
            Get
                Return CType(m_dati, NorNTC14gen08.DatiAcc)
            End Get
        End Property
        Public Sub AccAggiorna()
            Aggiorna()
        End Sub
    End Class

End Namespace
