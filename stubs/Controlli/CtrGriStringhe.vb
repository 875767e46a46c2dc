' Stand-in for the maker's library (OmniaIS): CtrGriStringhe, the grid behind every table of the
' program. A DataGridView shows the cells; the values live in the control's own matrix, typed by
' column (text, number, list index, yes/no, colour). A cell edited by the user is read, offered to
' ISGriTextChanging (the form may refuse it), stored and announced by ISGriTextChanged; text that is
' no number in a number column is refused. Ctrl+V hands the clipboard's table to ISGriPaste.
' A number column with a quantity (TipoDatoGrandezza) keeps its values in the program's internal unit
' and shows them, and reads what is typed or pasted, in unit TipoDatoIndiceUnita.
Imports System.Collections.ObjectModel
Imports System.Globalization

Namespace OmniaIS

    Public Class CtrGriStringhe
        Inherits UserControl

#Region "Types"

        ''' <summary>Kind of data of a column (several names of the maker's versions map to one kind).</summary>
        Public Enum TabTipoDato
            Testo = 0
            Stringa = 0
            TestoLibero = 0
            ISGriTesto = 0
            TipoStringa = 0
            Numero = 1
            Decimale = 1
            TestoNumero = 1
            TESTO_NUMERICO = 1
            Intero = 2
            Booleano = 3
            SINO = 3
            TipoSiNo = 3
            ISGriCheck = 3
            ELENCO = 4
            ElencoIndice = 4
            ISGriElenco = 4
            ListaOpzioni = 4
            TestoElenco = 4
            cmbText = 4
            Colore = 5
        End Enum

        ''' <summary>How the selection and refused values are shown.</summary>
        Public Enum TabTipoSegnalazione
            Nessuna = 0
            Errore = 1
            UnaRiga = 2
            SelezioneRiga = 3
        End Enum

        ''' <summary>Range of a decimal column (kept with the column as the Designer gives it).</summary>
        Public Class OpzDecimale
            Private ReadOnly m_decimali As Integer
            Private ReadOnly m_min As Decimal
            Private ReadOnly m_max As Decimal
            Private ReadOnly m_passo As Decimal
            Public Sub New(ByVal decimali As Integer, ByVal minimo As Decimal, ByVal massimo As Decimal, ByVal passo As Decimal)
                m_decimali = decimali
                m_min = minimo
                m_max = massimo
                m_passo = passo
            End Sub
            Friend Function Contiene(ByVal v As Double) As Boolean
                Return v >= CDbl(m_min) AndAlso v <= CDbl(m_max)
            End Function
        End Class

        ''' <summary>A column: title, description (tooltip), width, kind of data, unit, list items.</summary>
        Public Class TabColonna
            Friend Owner As CtrGriStringhe
            Private m_titolo As String = String.Empty
            Private m_descr As String = String.Empty
            Private m_larg As Integer = 80
            Private m_tipo As TabTipoDato = TabTipoDato.Testo
            Private m_elenco As String() = New String() {}
            Private m_grand As UMisGrandezza
            Private m_indUnita As Integer
            Private m_opz As UMis.OpzTestoNumero
            Private m_solaLettura As Boolean
            Friend ColTesto As Color = Color.Empty
            Friend ColSfondo As Color = Color.Empty
            Friend Intervallo As OpzDecimale

            Public Sub New()
            End Sub

            Public Sub New(ByVal titolo As String, ByVal descrizione As String, ByVal colTesto As Color, ByVal colSfondo As Color,
                           ByVal larghezza As Integer, ByVal larghezzaMin As Integer, ByVal solaLettura As Boolean, ByVal b2 As Boolean, ByVal b3 As Boolean,
                           ByVal tipo As TabTipoDato, ByVal elenco As String(), ByVal grandezza As UMisGrandezza, ByVal indiceUnita As Integer,
                           ByVal opzioni As UMis.OpzTestoNumero, ByVal intervallo As OpzDecimale)
                Me.New(titolo, descrizione, colTesto, colSfondo, larghezza, larghezzaMin, solaLettura, b2, b3, tipo, elenco, grandezza, indiceUnita, opzioni, 0, intervallo)
            End Sub

            Public Sub New(ByVal titolo As String, ByVal descrizione As String, ByVal colTesto As Color, ByVal colSfondo As Color,
                           ByVal larghezza As Integer, ByVal larghezzaMin As Integer, ByVal solaLettura As Boolean, ByVal b2 As Boolean, ByVal b3 As Boolean,
                           ByVal tipo As TabTipoDato, ByVal elenco As String(), ByVal grandezza As UMisGrandezza, ByVal indiceUnita As Integer,
                           ByVal opzioni As UMis.OpzTestoNumero, ByVal n As Integer, ByVal intervallo As OpzDecimale)
                m_titolo = titolo
                m_descr = descrizione
                Me.ColTesto = colTesto
                Me.ColSfondo = colSfondo
                m_larg = Math.Max(larghezza, larghezzaMin)
                m_solaLettura = solaLettura
                m_tipo = tipo
                m_elenco = If(elenco, New String() {})
                m_grand = grandezza
                m_indUnita = indiceUnita
                m_opz = opzioni
                Me.Intervallo = intervallo
            End Sub

            Private Sub Cambiato()
                If Owner IsNot Nothing Then Owner.AggiornaColonna(Me)
            End Sub

            Public Property Titolo As String
                Get
                    Return m_titolo
                End Get
                Set(ByVal value As String)
                    m_titolo = value
                    Cambiato()
                End Set
            End Property

            Public Property Descrizione As String
                Get
                    Return m_descr
                End Get
                Set(ByVal value As String)
                    m_descr = value
                    Cambiato()
                End Set
            End Property

            Public Property Larghezza As Integer
                Get
                    Return m_larg
                End Get
                Set(ByVal value As Integer)
                    m_larg = value
                    Cambiato()
                End Set
            End Property

            Public Property TipoDato As TabTipoDato
                Get
                    Return m_tipo
                End Get
                Set(ByVal value As TabTipoDato)
                    m_tipo = value
                    Cambiato()
                End Set
            End Property

            ''' <summary>Items of a list column; the cell's value is the item's index.</summary>
            Public Property TipoDatoElenco As String()
                Get
                    Return m_elenco
                End Get
                Set(ByVal value As String())
                    m_elenco = If(value, New String() {})
                    Cambiato()
                End Set
            End Property

            Public Property TipoDatoGrandezza As UMisGrandezza
                Get
                    Return m_grand
                End Get
                Set(ByVal value As UMisGrandezza)
                    m_grand = value
                    Cambiato()
                End Set
            End Property

            Public Property TipoDatoIndiceUnita As Integer
                Get
                    Return m_indUnita
                End Get
                Set(ByVal value As Integer)
                    m_indUnita = value
                    Cambiato()
                End Set
            End Property

            Public Property TipoDatoOpzioniNumero As UMis.OpzTestoNumero
                Get
                    If m_opz Is Nothing Then m_opz = UMis.OpzTestoNumero.Predefinito
                    Return m_opz
                End Get
                Set(ByVal value As UMis.OpzTestoNumero)
                    m_opz = value
                    Cambiato()
                End Set
            End Property

            Public Property SolaLettura As Boolean
                Get
                    Return m_solaLettura
                End Get
                Set(ByVal value As Boolean)
                    m_solaLettura = value
                    Cambiato()
                End Set
            End Property

            ''' <summary>Title with the unit symbol, as shown in the header.</summary>
            Friend Function Intestazione() As String
                Dim s As String = String.Empty
                If Categoria(m_tipo) = TabTipoDato.Numero AndAlso m_grand IsNot Nothing Then
                    Try
                        Dim g As Object = m_grand
                        s = CStr(g.Simbolo(m_indUnita))
                    Catch
                        s = String.Empty
                    End Try
                End If
                If String.IsNullOrEmpty(s) Then Return m_titolo
                Return m_titolo & " [" & s & "]"
            End Function
        End Class

        ''' <summary>A row header: title, description and optional colours of the row's cells.</summary>
        Public Class TabRiga
            Friend Owner As CtrGriStringhe
            Private m_titolo As String = String.Empty
            Private m_descr As String = String.Empty
            Private m_usaColori As Boolean
            Private m_sfondo As Color = SystemColors.Window
            Private m_testo As Color = SystemColors.WindowText

            Private Sub Cambiato()
                If Owner IsNot Nothing Then Owner.AggiornaRiga(Me)
            End Sub

            Public Property Titolo As String
                Get
                    Return m_titolo
                End Get
                Set(ByVal value As String)
                    m_titolo = value
                    Cambiato()
                End Set
            End Property

            Public Property Descrizione As String
                Get
                    Return m_descr
                End Get
                Set(ByVal value As String)
                    m_descr = value
                    Cambiato()
                End Set
            End Property

            Public Property UsaColoriCelle As Boolean
                Get
                    Return m_usaColori
                End Get
                Set(ByVal value As Boolean)
                    m_usaColori = value
                    Cambiato()
                End Set
            End Property

            Public Property ColSfondoCelle As Color
                Get
                    Return m_sfondo
                End Get
                Set(ByVal value As Color)
                    m_sfondo = value
                    Cambiato()
                End Set
            End Property

            Public Property ColTestoCelle As Color
                Get
                    Return m_testo
                End Get
                Set(ByVal value As Color)
                    m_testo = value
                    Cambiato()
                End Set
            End Property
        End Class

        ''' <summary>The columns of the grid; adding or removing one updates the view.</summary>
        Public Class ColonneGriglia
            Inherits Collection(Of TabColonna)
            Private ReadOnly m_owner As CtrGriStringhe
            Friend Sub New(ByVal owner As CtrGriStringhe)
                m_owner = owner
            End Sub
            Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As TabColonna)
                If item Is Nothing Then item = New TabColonna()
                item.Owner = m_owner
                MyBase.InsertItem(index, item)
                m_owner.RicostruisciColonne()
            End Sub
            Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As TabColonna)
                If item Is Nothing Then item = New TabColonna()
                item.Owner = m_owner
                MyBase.SetItem(index, item)
                m_owner.RicostruisciColonne()
            End Sub
            Protected Overrides Sub RemoveItem(ByVal index As Integer)
                MyBase.RemoveItem(index)
                m_owner.RicostruisciColonne()
            End Sub
            Protected Overrides Sub ClearItems()
                MyBase.ClearItems()
                m_owner.RicostruisciColonne()
            End Sub
            ''' <summary>Replaces all columns without rebuilding the view at each one.</summary>
            Friend Sub Sostituisci(ByVal cols As List(Of TabColonna))
                Items.Clear()
                For Each c As TabColonna In cols
                    c.Owner = m_owner
                    Items.Add(c)
                Next
            End Sub
        End Class

        ''' <summary>Row and column of a cell.</summary>
        Public Class ISGriIndexEventArgs
            Inherits EventArgs
            Private ReadOnly m_irig As Integer
            Private ReadOnly m_icol As Integer
            Public Sub New(ByVal irig As Integer, ByVal icol As Integer)
                m_irig = irig
                m_icol = icol
            End Sub
            Public ReadOnly Property IRig As Integer
                Get
                    Return m_irig
                End Get
            End Property
            Public ReadOnly Property ICol As Integer
                Get
                    Return m_icol
                End Get
            End Property
        End Class

        ''' <summary>A proposed new value of a cell, in every form; ConsentiModifica False refuses it.</summary>
        Public Class ISGriTextChangingEventArgs
            Inherits ISGriIndexEventArgs
            Public Property ConsentiModifica As Boolean = True
            Private ReadOnly m_valore As Object
            Private ReadOnly m_testo As String
            Public Sub New(ByVal irig As Integer, ByVal icol As Integer, ByVal valore As Object, ByVal testo As String)
                MyBase.New(irig, icol)
                m_valore = valore
                m_testo = testo
            End Sub
            Public ReadOnly Property ValoreNumeroNuovo As Double
                Get
                    If TypeOf m_valore Is Double OrElse TypeOf m_valore Is Integer Then Return CDbl(m_valore)
                    If TypeOf m_valore Is Boolean Then Return If(CBool(m_valore), 1.0, 0.0)
                    Dim v As Double
                    If CtrNumero.LeggiNumero(m_testo, v) Then Return v
                    Return 0
                End Get
            End Property
            Public ReadOnly Property ValoreStringaNuovo As String
                Get
                    Return m_testo
                End Get
            End Property
            Public ReadOnly Property ValoreBooleanoNuovo As Boolean
                Get
                    If TypeOf m_valore Is Boolean Then Return CBool(m_valore)
                    Return ValoreNumeroNuovo <> 0
                End Get
            End Property
            Public ReadOnly Property ValoreColoreNuovo As Color
                Get
                    If TypeOf m_valore Is Color Then Return CType(m_valore, Color)
                    Return Color.Empty
                End Get
            End Property
        End Class

        Public Class ISGriSelectedIndexChangedEventArgs
            Inherits EventArgs
            Private ReadOnly m_irig As Integer
            Public Sub New(ByVal irig As Integer)
                m_irig = irig
            End Sub
            Public ReadOnly Property IRig As Integer
                Get
                    Return m_irig
                End Get
            End Property
        End Class

        ''' <summary>A table pasted from the clipboard: its text and the cells split by rows and columns.</summary>
        Public Class ISGriClipboardEventArgs
            Inherits EventArgs
            Private ReadOnly m_testo As String
            Private ReadOnly m_mat As String(,)
            Public Sub New(ByVal testo As String, ByVal matrice As String(,))
                m_testo = testo
                m_mat = matrice
            End Sub
            Public ReadOnly Property Testo As String
                Get
                    Return m_testo
                End Get
            End Property
            ''' <summary>Text of one pasted cell (row, column of the pasted block).</summary>
            Public ReadOnly Property Testo(ByVal irig As Integer, ByVal icol As Integer) As String
                Get
                    Return m_mat(irig, icol)
                End Get
            End Property
            Public ReadOnly Property Matrice As String(,)
                Get
                    Return m_mat
                End Get
            End Property
            Public ReadOnly Property NumRig As Integer
                Get
                    Return m_mat.GetLength(0)
                End Get
            End Property
            Public ReadOnly Property NumCol As Integer
                Get
                    Return m_mat.GetLength(1)
                End Get
            End Property
        End Class

#End Region

        Public Event ISGriTextChanging(ByVal sender As Object, ByVal e As ISGriTextChangingEventArgs)
        Public Event ISGriTextChanged(ByVal sender As Object, ByVal e As ISGriIndexEventArgs)
        Public Event ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As ISGriSelectedIndexChangedEventArgs)
        Public Event ISGriPaste(ByVal sender As Object, ByVal e As ISGriClipboardEventArgs)

        Private ReadOnly m_dgv As New GrigliaDati()
        Private ReadOnly m_colonne As ColonneGriglia
        Private ReadOnly m_righe As New List(Of TabRiga)()
        Private ReadOnly m_celle As New List(Of List(Of Object))()
        Private m_interno As Integer
        Private m_inModifica As Boolean
        Private m_daNotificare As ISGriIndexEventArgs
        Private m_rigaNotificata As Integer = -1
        Private m_rigaAttiva As Integer = -1
        Private m_solaLettura As Boolean
        Private m_attivaCsv As Boolean
        Private m_segnala As TabTipoSegnalazione
        Private m_nienteAttiva As Boolean = True
        Private m_ricostruzioneRinviata As Boolean

        Public Sub New()
            m_colonne = New ColonneGriglia(Me)
            With m_dgv
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .AllowUserToOrderColumns = False
                .RowHeadersWidth = 40
                .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .MultiSelect = False
                .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
                .BackgroundColor = SystemColors.Window
            End With
            Controls.Add(m_dgv)
            AddHandler m_dgv.CellBeginEdit, AddressOf Dgv_CellBeginEdit
            AddHandler m_dgv.CellValidating, AddressOf Dgv_CellValidating
            AddHandler m_dgv.CellEndEdit, AddressOf Dgv_CellEndEdit
            AddHandler m_dgv.CellValueChanged, AddressOf Dgv_CellValueChanged
            AddHandler m_dgv.CurrentCellDirtyStateChanged, AddressOf Dgv_DirtyStateChanged
            AddHandler m_dgv.CurrentCellChanged, AddressOf Dgv_CurrentCellChanged
            AddHandler m_dgv.CellDoubleClick, AddressOf Dgv_CellDoubleClick
            ' the view selects cells only: a click on a row's title picks that row, as a click on one of its cells does
            AddHandler m_dgv.MouseDown, Sub(s, e) If m_dgv.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.RowHeader Then GriAttivaRiga(m_dgv.HitTest(e.X, e.Y).RowIndex)
            AddHandler m_dgv.KeyDown, AddressOf Dgv_KeyDown
            AddHandler m_dgv.DataError, AddressOf Dgv_DataError
            m_dgv.DopoRilegatura = AddressOf MostraRigaAttiva
        End Sub

        ' Mono's grid moves its current cell to the first row when it gets its handle or its binding context
        ' (a hidden tab page coming into view): no choice of the user, so the active row is shown again.
        Private Class GrigliaDati
            Inherits DataGridView
            Friend Rilegatura As Integer
            Friend DopoRilegatura As Action
            Private Sub Rilega(ByVal base As Action)
                Rilegatura += 1
                Try
                    base()
                Finally
                    Rilegatura -= 1
                End Try
                If Rilegatura = 0 AndAlso DopoRilegatura IsNot Nothing Then DopoRilegatura()
            End Sub
            Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
                Rilega(Sub() MyBase.OnHandleCreated(e))
            End Sub
            Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
                Rilega(Sub() MyBase.OnBindingContextChanged(e))
            End Sub
            ' Mono starts editing on any key message of a letter, also a key-up or a letter with Ctrl held
            ' (Ctrl+V): only a key pressed without Ctrl types into the cell.
            Friend NonScrive As Boolean
            Protected Overrides Function ProcessKeyEventArgs(ByRef m As Message) As Boolean
                NonScrive = m.Msg <> &H100 OrElse (ModifierKeys And Keys.Control) = Keys.Control
                Try
                    Return MyBase.ProcessKeyEventArgs(m)
                Finally
                    NonScrive = False
                End Try
            End Function
        End Class

#Region "Shape of the grid"

        ''' <summary>Sets the grid to nrig rows and ncol plain text columns; conserva keeps the values that still fit.</summary>
        Public Sub GriImposta(ByVal nrig As Integer, ByVal ncol As Integer, Optional ByVal conserva As Boolean = False)
            m_interno += 1
            Try
                If Not conserva Then m_celle.Clear() : m_righe.Clear()
                Dim cols As New List(Of TabColonna)()
                For j As Integer = 0 To ncol - 1
                    If conserva AndAlso j < m_colonne.Count Then cols.Add(m_colonne(j)) Else cols.Add(New TabColonna())
                Next
                m_colonne.Sostituisci(cols)
                ImpostaRighe(nrig)
                RicostruisciColonne()
            Finally
                m_interno -= 1
            End Try
        End Sub

        Public ReadOnly Property GriTitoloColonne As ColonneGriglia
            Get
                Return m_colonne
            End Get
        End Property

        ''' <summary>The row headers, one a row (follows GriNumRig).</summary>
        Public ReadOnly Property GriTitoloRighe As ReadOnlyCollection(Of TabRiga)
            Get
                Return m_righe.AsReadOnly()
            End Get
        End Property

        Public Property GriNumRig As Integer
            Get
                Return m_celle.Count
            End Get
            Set(ByVal value As Integer)
                ImpostaRighe(value)
            End Set
        End Property

        Public ReadOnly Property GriNumCol As Integer
            Get
                Return m_colonne.Count
            End Get
        End Property

        Private Sub ImpostaRighe(ByVal n As Integer)
            n = Math.Max(0, n)
            While m_celle.Count > n
                m_celle.RemoveAt(m_celle.Count - 1)
                m_righe.RemoveAt(m_righe.Count - 1)
            End While
            While m_celle.Count < n
                Dim r As New List(Of Object)()
                For j As Integer = 0 To m_colonne.Count - 1
                    r.Add(ValoreVuoto(m_colonne(j).TipoDato))
                Next
                m_celle.Add(r)
                Dim tr As New TabRiga()
                tr.Owner = Me
                m_righe.Add(tr)
                m_interno += 1
                tr.Titolo = CStr(m_celle.Count)
                m_interno -= 1
            End While
            If m_rigaAttiva >= n Then m_rigaAttiva = n - 1
            If m_rigaAttiva < 0 AndAlso Not m_nienteAttiva AndAlso n > 0 Then m_rigaAttiva = 0
            ' the program reads the row it leaves active here; the user's next pick of another row is announced
            m_rigaNotificata = m_rigaAttiva
            SincronizzaRighe()
        End Sub

        ''' <summary>Brings the view's rows in line with the matrix; put off while the grid is ending an edit.</summary>
        Private Sub SincronizzaRighe()
            ' changing the number of rows while the view ends an edit is not allowed: it is done just after
            If m_inModifica AndAlso m_dgv.ColumnCount > 0 AndAlso m_dgv.RowCount <> m_celle.Count AndAlso IsHandleCreated Then
                If Not m_ricostruzioneRinviata Then
                    m_ricostruzioneRinviata = True
                    BeginInvoke(New MethodInvoker(AddressOf SincronizzaRinviata))
                End If
                Return
            End If
            m_interno += 1
            Try
                If m_dgv.ColumnCount > 0 Then
                    If m_dgv.RowCount <> m_celle.Count Then m_dgv.RowCount = m_celle.Count
                    For i As Integer = 0 To m_celle.Count - 1
                        RinfrescaRiga(i)
                    Next
                    If Not m_inModifica Then MostraRigaAttiva()
                End If
            Finally
                m_interno -= 1
            End Try
        End Sub

        Private Sub SincronizzaRinviata()
            m_ricostruzioneRinviata = False
            SincronizzaRighe()
        End Sub

        ''' <summary>Shows the active row as the view's current row (or none).</summary>
        Private Sub MostraRigaAttiva()
            m_interno += 1
            Try
                If m_rigaAttiva >= 0 AndAlso m_rigaAttiva < m_dgv.RowCount AndAlso m_dgv.ColumnCount > 0 Then
                    Dim j As Integer = If(m_dgv.CurrentCell IsNot Nothing, m_dgv.CurrentCell.ColumnIndex, 0)
                    If m_dgv.CurrentCell Is Nothing OrElse m_dgv.CurrentCell.RowIndex <> m_rigaAttiva Then
                        m_dgv.ClearSelection()
                        m_dgv.CurrentCell = m_dgv.Rows(m_rigaAttiva).Cells(j)
                    End If
                    m_dgv.Rows(m_rigaAttiva).Cells(j).Selected = True
                ElseIf m_rigaAttiva < 0 Then
                    m_dgv.ClearSelection()
                    m_dgv.CurrentCell = Nothing
                End If
            Catch ex As InvalidOperationException
            Finally
                m_interno -= 1
            End Try
        End Sub

        Friend Sub RicostruisciColonne()
            ' make each row's values match the columns
            For Each r As List(Of Object) In m_celle
                While r.Count > m_colonne.Count
                    r.RemoveAt(r.Count - 1)
                End While
                While r.Count < m_colonne.Count
                    r.Add(ValoreVuoto(m_colonne(r.Count).TipoDato))
                End While
            Next
            m_interno += 1
            Try
                m_dgv.Rows.Clear()
                m_dgv.Columns.Clear()
                For j As Integer = 0 To m_colonne.Count - 1
                    Dim col As New DataGridViewColumn(NuovaCella(m_colonne(j)))
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                    m_dgv.Columns.Add(col)
                    ApplicaColonna(j)
                Next
            Finally
                m_interno -= 1
            End Try
            SincronizzaRighe()
        End Sub

        Friend Sub AggiornaColonna(ByVal c As TabColonna)
            Dim j As Integer = m_colonne.IndexOf(c)
            If j < 0 OrElse j >= m_dgv.ColumnCount Then Return
            m_interno += 1
            Try
                Dim cat As TabTipoDato = Categoria(c.TipoDato)
                ' values follow the column's kind
                For Each r As List(Of Object) In m_celle
                    r(j) = Converti(r(j), c)
                Next
                Dim tmpl As DataGridViewCell = m_dgv.Columns(j).CellTemplate
                If tmpl Is Nothing OrElse tmpl.GetType() IsNot NuovaCella(c).GetType() Then
                    m_dgv.Columns(j).CellTemplate = NuovaCella(c)
                    For Each row As DataGridViewRow In m_dgv.Rows
                        row.Cells(j) = NuovaCella(c)
                    Next
                ElseIf cat = TabTipoDato.ELENCO Then
                    CType(m_dgv.Columns(j).CellTemplate, DataGridViewComboBoxCell).Items.Clear()
                    CType(m_dgv.Columns(j).CellTemplate, DataGridViewComboBoxCell).Items.AddRange(c.TipoDatoElenco)
                    For Each row As DataGridViewRow In m_dgv.Rows
                        row.Cells(j) = NuovaCella(c)
                    Next
                End If
                ApplicaColonna(j)
                For i As Integer = 0 To Math.Min(m_celle.Count, m_dgv.RowCount) - 1
                    RinfrescaCella(i, j)
                Next
            Finally
                m_interno -= 1
            End Try
        End Sub

        Private Sub ApplicaColonna(ByVal j As Integer)
            Dim c As TabColonna = m_colonne(j)
            Dim col As DataGridViewColumn = m_dgv.Columns(j)
            col.HeaderText = c.Intestazione()
            col.ToolTipText = c.Descrizione
            col.Width = Math.Max(5, c.Larghezza)
            col.ReadOnly = m_solaLettura OrElse c.SolaLettura
            If c.ColTesto <> Color.Empty Then col.HeaderCell.Style.ForeColor = c.ColTesto
            If c.ColSfondo <> Color.Empty Then col.HeaderCell.Style.BackColor = c.ColSfondo
            If Categoria(c.TipoDato) = TabTipoDato.Numero OrElse Categoria(c.TipoDato) = TabTipoDato.Intero Then
                col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        End Sub

        Private Shared Function NuovaCella(ByVal c As TabColonna) As DataGridViewCell
            Select Case Categoria(c.TipoDato)
                Case TabTipoDato.Booleano
                    Return New DataGridViewCheckBoxCell()
                Case TabTipoDato.ELENCO
                    Dim cb As New DataGridViewComboBoxCell()
                    cb.Items.AddRange(c.TipoDatoElenco)
                    cb.FlatStyle = FlatStyle.Flat
                    Return cb
                Case Else
                    Return New DataGridViewTextBoxCell()
            End Select
        End Function

        Friend Sub AggiornaRiga(ByVal r As TabRiga)
            Dim i As Integer = m_righe.IndexOf(r)
            If i < 0 OrElse i >= m_dgv.RowCount Then Return
            RinfrescaRiga(i)
        End Sub

        Private Sub RinfrescaRiga(ByVal i As Integer)
            If i >= m_dgv.RowCount Then Return
            m_interno += 1
            Try
                Dim row As DataGridViewRow = m_dgv.Rows(i)
                Dim tr As TabRiga = m_righe(i)
                row.HeaderCell.Value = tr.Titolo
                row.HeaderCell.ToolTipText = tr.Descrizione
                If tr.UsaColoriCelle Then
                    row.DefaultCellStyle.BackColor = tr.ColSfondoCelle
                    row.DefaultCellStyle.ForeColor = tr.ColTestoCelle
                Else
                    row.DefaultCellStyle.BackColor = Color.Empty
                    row.DefaultCellStyle.ForeColor = Color.Empty
                End If
                For j As Integer = 0 To Math.Min(m_colonne.Count, m_dgv.ColumnCount) - 1
                    RinfrescaCella(i, j)
                Next
            Finally
                m_interno -= 1
            End Try
        End Sub

        ''' <summary>Shows the stored value of a cell.</summary>
        Private Sub RinfrescaCella(ByVal i As Integer, ByVal j As Integer)
            If i >= m_dgv.RowCount OrElse j >= m_dgv.ColumnCount Then Return
            m_interno += 1
            Try
                Dim cell As DataGridViewCell = m_dgv.Rows(i).Cells(j)
                Dim c As TabColonna = m_colonne(j)
                Select Case Categoria(c.TipoDato)
                    Case TabTipoDato.Booleano
                        cell.Value = CBool(m_celle(i)(j))
                    Case TabTipoDato.Colore
                        Dim col As Color = CType(m_celle(i)(j), Color)
                        cell.Value = String.Empty
                        cell.Style.BackColor = col
                        cell.Style.SelectionBackColor = col
                    Case Else
                        cell.Value = TestoCella(i, j)
                End Select
            Finally
                m_interno -= 1
            End Try
        End Sub

#End Region

#Region "Values"

        Friend Shared Function Categoria(ByVal t As TabTipoDato) As TabTipoDato
            Return t
        End Function

        Private Shared Function ValoreVuoto(ByVal t As TabTipoDato) As Object
            Select Case Categoria(t)
                Case TabTipoDato.Numero : Return 0.0
                Case TabTipoDato.Intero : Return 0.0
                Case TabTipoDato.Booleano : Return False
                Case TabTipoDato.ELENCO : Return 0
                Case TabTipoDato.Colore : Return Color.White
                Case Else : Return String.Empty
            End Select
        End Function

        ''' <summary>A value turned into the kind of column c.</summary>
        Private Shared Function Converti(ByVal v As Object, ByVal c As TabColonna) As Object
            Select Case Categoria(c.TipoDato)
                Case TabTipoDato.Numero, TabTipoDato.Intero
                    If TypeOf v Is Double Then Return v
                    If TypeOf v Is Integer Then Return CDbl(v)
                    If TypeOf v Is Boolean Then Return If(CBool(v), 1.0, 0.0)
                    Dim d As Double
                    If CtrNumero.LeggiNumero(TryCast(v, String), d) Then Return d
                    Return 0.0
                Case TabTipoDato.Booleano
                    If TypeOf v Is Boolean Then Return v
                    If TypeOf v Is Double OrElse TypeOf v Is Integer Then Return CDbl(v) <> 0
                    Return False
                Case TabTipoDato.ELENCO
                    If TypeOf v Is Integer Then Return v
                    If TypeOf v Is Double Then Return CInt(v)
                    Dim s As String = TryCast(v, String)
                    If s IsNot Nothing Then
                        Dim k As Integer = Array.IndexOf(c.TipoDatoElenco, s)
                        If k >= 0 Then Return k
                    End If
                    Return 0
                Case TabTipoDato.Colore
                    If TypeOf v Is Color Then Return v
                    Return Color.White
                Case Else
                    If v Is Nothing Then Return String.Empty
                    If TypeOf v Is Double Then Return TestoNumero(CDbl(v))
                    Return v.ToString()
            End Select
        End Function

        Private Shared Function TestoNumero(ByVal v As Double) As String
            Dim a As Double = Math.Abs(v)
            If a <> 0 AndAlso (a >= 1.0E+15 OrElse a < 0.000001) Then Return v.ToString("0.#####E+0", CultureInfo.CurrentCulture)
            Return Math.Round(v, 6).ToString("0.######", CultureInfo.CurrentCulture)
        End Function

        ''' <summary>Text of a cell as shown and copied.</summary>
        Private Function TestoCella(ByVal i As Integer, ByVal j As Integer) As String
            Dim v As Object = m_celle(i)(j)
            Dim c As TabColonna = m_colonne(j)
            Select Case Categoria(c.TipoDato)
                Case TabTipoDato.Numero
                    If c.TipoDatoGrandezza IsNot Nothing Then Return TestoNumero(c.TipoDatoGrandezza.ValoreInUnita(CDbl(v), c.TipoDatoIndiceUnita))
                    Return TestoNumero(CDbl(v))
                Case TabTipoDato.Intero
                    Return Math.Round(CDbl(v)).ToString(CultureInfo.CurrentCulture)
                Case TabTipoDato.Booleano
                    Return If(CBool(v), "Sì", "No")
                Case TabTipoDato.ELENCO
                    Dim k As Integer = CInt(v)
                    If k >= 0 AndAlso k < c.TipoDatoElenco.Length Then Return c.TipoDatoElenco(k)
                    Return String.Empty
                Case TabTipoDato.Colore
                    Dim col As Color = CType(v, Color)
                    Return String.Format(CultureInfo.InvariantCulture, "{0},{1},{2}", col.R, col.G, col.B)
                Case Else
                    Return CStr(v)
            End Select
        End Function

        Private Sub Imposta(ByVal i As Integer, ByVal j As Integer, ByVal v As Object)
            m_celle(i)(j) = Converti(v, m_colonne(j))
            RinfrescaCella(i, j)
        End Sub

        Public Property GriValoreNumero(ByVal irig As Integer, ByVal icol As Integer) As Double
            Get
                Return CDbl(Converti(m_celle(irig)(icol), New TabColonna() With {.TipoDato = TabTipoDato.Numero}))
            End Get
            Set(ByVal value As Double)
                Imposta(irig, icol, value)
            End Set
        End Property

        Public Property GriValoreStringa(ByVal irig As Integer, ByVal icol As Integer) As String
            Get
                Return TestoCella(irig, icol)
            End Get
            Set(ByVal value As String)
                Imposta(irig, icol, If(value, String.Empty))
            End Set
        End Property

        ''' <summary>Index of the chosen item of a list cell.</summary>
        Public Property GriValoreIndice(ByVal irig As Integer, ByVal icol As Integer) As Integer
            Get
                Dim v As Object = m_celle(irig)(icol)
                If TypeOf v Is Integer Then Return CInt(v)
                If TypeOf v Is Double Then Return CInt(v)
                Return 0
            End Get
            Set(ByVal value As Integer)
                Imposta(irig, icol, value)
            End Set
        End Property

        Public Property GriValoreBooleano(ByVal irig As Integer, ByVal icol As Integer) As Boolean
            Get
                Dim v As Object = m_celle(irig)(icol)
                If TypeOf v Is Boolean Then Return CBool(v)
                If TypeOf v Is Double OrElse TypeOf v Is Integer Then Return CDbl(v) <> 0
                Return False
            End Get
            Set(ByVal value As Boolean)
                Imposta(irig, icol, value)
            End Set
        End Property

        Public Property GriValoreColore(ByVal irig As Integer, ByVal icol As Integer) As Color
            Get
                Dim v As Object = m_celle(irig)(icol)
                If TypeOf v Is Color Then Return CType(v, Color)
                Return Color.Empty
            End Get
            Set(ByVal value As Color)
                Imposta(irig, icol, value)
            End Set
        End Property

#End Region

#Region "Options"

        Public Property GriSolaLettura As Boolean
            Get
                Return m_solaLettura
            End Get
            Set(ByVal value As Boolean)
                m_solaLettura = value
                For j As Integer = 0 To Math.Min(m_colonne.Count, m_dgv.ColumnCount) - 1
                    ApplicaColonna(j)
                Next
            End Set
        End Property

        ''' <summary>Ctrl+V pastes a table from the clipboard (tab or semicolon separated).</summary>
        Public Property GriAttivaCSV As Boolean
            Get
                Return m_attivaCsv
            End Get
            Set(ByVal value As Boolean)
                m_attivaCsv = value
            End Set
        End Property

        ''' <summary>Keeps the header row in view (the DataGridView always does).</summary>
        Public Property GriBloccaIntestazione As Boolean
            Get
                Return m_dgv.ColumnHeadersVisible
            End Get
            Set(ByVal value As Boolean)
                m_dgv.ColumnHeadersVisible = True
                m_dgv.ColumnHeadersHeightSizeMode = If(value, DataGridViewColumnHeadersHeightSizeMode.DisableResizing, DataGridViewColumnHeadersHeightSizeMode.AutoSize)
            End Set
        End Property

        ''' <summary>All numeric columns share their unit (the unit is then shown in every header).</summary>
        Public Property GriStessaUnita As Boolean

        ''' <summary>Width of the row-title column.</summary>
        Public Property GriTitoloColLar As Integer
            Get
                Return m_dgv.RowHeadersWidth
            End Get
            Set(ByVal value As Integer)
                m_dgv.RowHeadersWidth = Math.Max(4, value)
            End Set
        End Property

        Public Property GriSegnala As TabTipoSegnalazione
            Get
                Return m_segnala
            End Get
            Set(ByVal value As TabTipoSegnalazione)
                m_segnala = value
                If value = TabTipoSegnalazione.UnaRiga OrElse value = TabTipoSegnalazione.SelezioneRiga Then
                    m_dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                End If
            End Set
        End Property

        ''' <summary>False: a row is always active while the grid has rows.</summary>
        Public Property GriSelezioneNienteAttiva As Boolean
            Get
                Return m_nienteAttiva
            End Get
            Set(ByVal value As Boolean)
                m_nienteAttiva = value
            End Set
        End Property

        Public Property GriSelezioneMultipla As Boolean
            Get
                Return m_dgv.MultiSelect
            End Get
            Set(ByVal value As Boolean)
                m_dgv.MultiSelect = value
            End Set
        End Property

        ''' <summary>Keeps the selection visible when the grid has no focus.</summary>
        Public Property GriMostraSempreSelezione As Boolean
            Get
                Return m_dgv.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            End Get
            Set(ByVal value As Boolean)
                m_dgv.DefaultCellStyle.SelectionBackColor = If(value, SystemColors.Highlight, Color.Empty)
            End Set
        End Property

#End Region

#Region "Selection"

        ''' <summary>Active row, or -1.</summary>
        Public ReadOnly Property GriSelRig As Integer
            Get
                If m_rigaAttiva >= m_celle.Count Then Return -1
                Return m_rigaAttiva
            End Get
        End Property

        ''' <summary>Selected rows from i0 to i1 (inclusive); returns how many (0 with none).</summary>
        Public Function GriSelRighe(ByRef i0 As Integer, ByRef i1 As Integer) As Integer
            Dim a As Integer = Integer.MaxValue, b As Integer = -1
            For Each c As DataGridViewCell In m_dgv.SelectedCells
                a = Math.Min(a, c.RowIndex)
                b = Math.Max(b, c.RowIndex)
            Next
            If b < 0 AndAlso GriSelRig >= 0 Then
                a = GriSelRig : b = GriSelRig
            End If
            If b < 0 Then
                i0 = -1 : i1 = -1
                Return 0
            End If
            i0 = a : i1 = b
            Return b - a + 1
        End Function

        ''' <summary>Makes row irig the active one (and brings it into view).</summary>
        Public Sub GriAttivaRiga(ByVal irig As Integer)
            If irig < 0 OrElse irig >= m_celle.Count Then Return
            m_rigaAttiva = irig
            If Not m_inModifica AndAlso Not m_ricostruzioneRinviata Then MostraRigaAttiva()
            NotificaSelezione()
        End Sub

        ''' <summary>Leaves no row active.</summary>
        Public Sub GriAttivaNulla()
            m_rigaAttiva = -1
            If Not m_inModifica Then MostraRigaAttiva()
            NotificaSelezione()
        End Sub

        Private Sub Dgv_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            If m_interno > 0 OrElse m_dgv.Rilegatura > 0 Then Return
            If m_dgv.CurrentCell Is Nothing Then
                If Not m_nienteAttiva AndAlso m_celle.Count > 0 Then Return
                m_rigaAttiva = -1
            Else
                m_rigaAttiva = m_dgv.CurrentCell.RowIndex
            End If
            NotificaSelezione()
        End Sub

        Private Sub NotificaSelezione()
            If m_rigaAttiva = m_rigaNotificata Then Return
            m_rigaNotificata = m_rigaAttiva
            RaiseEvent ISGriSelectedIndexChanged(Me, New ISGriSelectedIndexChangedEventArgs(m_rigaAttiva))
        End Sub

#End Region

#Region "Editing"

        ''' <summary>
        ''' A value the user gives to cell (i, j): read by the column's kind, offered to ISGriTextChanging,
        ''' stored when accepted. Returns False when it is refused (unreadable or refused by the form).
        ''' </summary>
        Private Function Proponi(ByVal i As Integer, ByVal j As Integer, ByVal grezzo As Object) As Boolean
            If i < 0 OrElse i >= m_celle.Count OrElse j < 0 OrElse j >= m_colonne.Count Then Return False
            Dim c As TabColonna = m_colonne(j)
            If m_solaLettura OrElse c.SolaLettura Then Return False
            Dim nuovo As Object
            Dim testo As String
            Select Case Categoria(c.TipoDato)
                Case TabTipoDato.Numero, TabTipoDato.Intero
                    Dim v As Double
                    testo = If(grezzo Is Nothing, String.Empty, grezzo.ToString())
                    If TypeOf grezzo Is Double Then
                        v = CDbl(grezzo)
                    ElseIf Not CtrNumero.LeggiNumero(testo, v) Then
                        Return False
                    End If
                    If Categoria(c.TipoDato) = TabTipoDato.Intero Then v = Math.Round(v)
                    If c.Intervallo IsNot Nothing AndAlso Not c.Intervallo.Contiene(v) Then Return False
                    testo = TestoNumero(v)
                    ' typed text is in the unit shown
                    If Categoria(c.TipoDato) = TabTipoDato.Numero AndAlso c.TipoDatoGrandezza IsNot Nothing AndAlso Not TypeOf grezzo Is Double Then
                        v = c.TipoDatoGrandezza.ValoreBase(v, c.TipoDatoIndiceUnita)
                    End If
                    nuovo = v
                Case TabTipoDato.Booleano
                    Dim b As Boolean
                    If TypeOf grezzo Is Boolean Then
                        b = CBool(grezzo)
                    ElseIf TypeOf grezzo Is CheckState Then
                        b = CType(grezzo, CheckState) = CheckState.Checked
                    Else
                        Dim s As String = If(grezzo Is Nothing, String.Empty, grezzo.ToString().Trim().ToLowerInvariant())
                        b = (s = "true" OrElse s = "1" OrElse s = "sì" OrElse s = "si" OrElse s = "s")
                    End If
                    nuovo = b
                    testo = If(b, "Sì", "No")
                Case TabTipoDato.ELENCO
                    Dim k As Integer = -1
                    If TypeOf grezzo Is Integer Then
                        k = CInt(grezzo)
                    ElseIf grezzo IsNot Nothing Then
                        k = Array.IndexOf(c.TipoDatoElenco, grezzo.ToString())
                    End If
                    If k < 0 OrElse k >= c.TipoDatoElenco.Length Then Return False
                    nuovo = k
                    testo = c.TipoDatoElenco(k)
                Case TabTipoDato.Colore
                    If Not TypeOf grezzo Is Color Then Return False
                    nuovo = grezzo
                    testo = String.Empty
                Case Else
                    testo = If(grezzo Is Nothing, String.Empty, grezzo.ToString())
                    nuovo = testo
            End Select
            If Object.Equals(m_celle(i)(j), nuovo) Then Return True
            Dim a As New ISGriTextChangingEventArgs(i, j, nuovo, testo)
            RaiseEvent ISGriTextChanging(Me, a)
            If Not a.ConsentiModifica Then Return False
            m_celle(i)(j) = nuovo
            m_daNotificare = New ISGriIndexEventArgs(i, j)
            Return True
        End Function

        Private Sub Rifiutato()
            If m_segnala = TabTipoSegnalazione.Errore Then Microsoft.VisualBasic.Interaction.Beep()
        End Sub

        Private Sub Notifica()
            Dim a As ISGriIndexEventArgs = m_daNotificare
            m_daNotificare = Nothing
            If a IsNot Nothing Then RaiseEvent ISGriTextChanged(Me, a)
        End Sub

        Private Sub Dgv_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs)
            If m_solaLettura OrElse (e.ColumnIndex >= 0 AndAlso e.ColumnIndex < m_colonne.Count AndAlso m_colonne(e.ColumnIndex).SolaLettura) Then
                e.Cancel = True
                Return
            End If
            If e.ColumnIndex >= 0 AndAlso e.ColumnIndex < m_colonne.Count AndAlso Categoria(m_colonne(e.ColumnIndex).TipoDato) = TabTipoDato.Colore Then
                e.Cancel = True
                Return
            End If
            If m_dgv.NonScrive Then e.Cancel = True : Return
            m_inModifica = True
        End Sub

        Private Sub Dgv_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs)
            If m_interno > 0 OrElse Not m_inModifica Then Return
            If e.ColumnIndex < 0 OrElse e.ColumnIndex >= m_colonne.Count Then Return
            Dim cat As TabTipoDato = Categoria(m_colonne(e.ColumnIndex).TipoDato)
            If cat = TabTipoDato.Booleano OrElse cat = TabTipoDato.ELENCO Then Return
            If Not Proponi(e.RowIndex, e.ColumnIndex, e.FormattedValue) Then Rifiutato()
        End Sub

        Private Sub Dgv_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex >= 0 AndAlso e.RowIndex < m_celle.Count Then RinfrescaCella(e.RowIndex, e.ColumnIndex)
            Try
                Notifica()
            Finally
                m_inModifica = False
            End Try
        End Sub

        ''' <summary>Check boxes and lists are taken as soon as they change.</summary>
        Private Sub Dgv_DirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs)
            If m_interno > 0 OrElse Not m_dgv.IsCurrentCellDirty OrElse m_dgv.CurrentCell Is Nothing Then Return
            Dim j As Integer = m_dgv.CurrentCell.ColumnIndex
            If j < 0 OrElse j >= m_colonne.Count Then Return
            Dim cat As TabTipoDato = Categoria(m_colonne(j).TipoDato)
            If cat = TabTipoDato.Booleano OrElse cat = TabTipoDato.ELENCO Then
                m_dgv.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        ''' <summary>A cell's value changed in the view by other means than the control itself (check box, list, code).</summary>
        Private Sub Dgv_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If m_interno > 0 OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            If e.RowIndex >= m_celle.Count OrElse e.ColumnIndex >= m_colonne.Count Then Return
            Dim cat As TabTipoDato = Categoria(m_colonne(e.ColumnIndex).TipoDato)
            If m_inModifica AndAlso cat <> TabTipoDato.Booleano AndAlso cat <> TabTipoDato.ELENCO Then Return
            If Not Proponi(e.RowIndex, e.ColumnIndex, m_dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Rifiutato()
            If Not m_inModifica Then RinfrescaCella(e.RowIndex, e.ColumnIndex)
            Notifica()
        End Sub

        ''' <summary>Double click on a colour cell opens the colour dialog.</summary>
        Private Sub Dgv_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.ColumnIndex >= m_colonne.Count Then Return
            If Categoria(m_colonne(e.ColumnIndex).TipoDato) <> TabTipoDato.Colore Then Return
            Using dlg As New ColorDialog()
                dlg.Color = GriValoreColore(e.RowIndex, e.ColumnIndex)
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                If Proponi(e.RowIndex, e.ColumnIndex, dlg.Color) Then
                    RinfrescaCella(e.RowIndex, e.ColumnIndex)
                    Notifica()
                Else
                    Rifiutato()
                End If
            End Using
        End Sub

        Private Sub Dgv_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)
            ' a value the view cannot show: the stored one is shown instead
            e.ThrowException = False
            e.Cancel = False
        End Sub

        Private Sub Dgv_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.Control AndAlso e.KeyCode = Keys.V AndAlso Not m_dgv.IsCurrentCellInEditMode Then
                Dim t As String = String.Empty
                Try
                    If Clipboard.ContainsText() Then t = Clipboard.GetText()
                Catch ex As Exception
                    t = String.Empty
                End Try
                If t.Length > 0 Then Incolla(t)
                e.Handled = True
            End If
        End Sub

        ''' <summary>Splits a pasted table (rows by line, cells by tab or semicolon).</summary>
        Private Shared Function Dividi(ByVal testo As String) As String(,)
            Dim righe As New List(Of String())()
            For Each l As String In testo.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ControlChars.Lf)
                If l.Trim().Length = 0 Then Continue For
                Dim sep As Char = If(l.IndexOf(ControlChars.Tab) >= 0, ControlChars.Tab, ";"c)
                righe.Add(l.Split(sep))
            Next
            Dim nc As Integer = 0
            For Each r As String() In righe
                nc = Math.Max(nc, r.Length)
            Next
            Dim m(righe.Count - 1, nc - 1) As String
            For i As Integer = 0 To righe.Count - 1
                For j As Integer = 0 To nc - 1
                    m(i, j) = If(j < righe(i).Length, righe(i)(j).Trim(), String.Empty)
                Next
            Next
            Return m
        End Function

        ''' <summary>
        ''' Pasted text: with GriAttivaCSV and a form listening, the whole table goes to ISGriPaste, its
        ''' column j taken as the grid's column j and each number of a column with a quantity brought from
        ''' the unit shown to the internal one as if typed (in the current culture, as the forms parse it);
        ''' otherwise each value is written from the active cell on, as if typed.
        ''' </summary>
        Private Sub Incolla(ByVal testo As String)
            If m_solaLettura Then Return
            Dim m As String(,) = Dividi(testo)
            If m.GetLength(0) = 0 Then Return
            If m_attivaCsv AndAlso ISGriPasteEvent IsNot Nothing Then
                For j As Integer = 0 To Math.Min(m.GetLength(1), m_colonne.Count) - 1
                    Dim c As TabColonna = m_colonne(j), v As Double
                    If Categoria(c.TipoDato) <> TabTipoDato.Numero OrElse c.TipoDatoGrandezza Is Nothing Then Continue For
                    For i As Integer = 0 To m.GetLength(0) - 1
                        If CtrNumero.LeggiNumero(m(i, j), v) Then m(i, j) = c.TipoDatoGrandezza.ValoreBase(v, c.TipoDatoIndiceUnita).ToString("R", CultureInfo.CurrentCulture)
                    Next
                Next
                RaiseEvent ISGriPaste(Me, New ISGriClipboardEventArgs(testo, m))
                Return
            End If
            Dim i0 As Integer = If(m_dgv.CurrentCell IsNot Nothing, m_dgv.CurrentCell.RowIndex, 0)
            Dim j0 As Integer = If(m_dgv.CurrentCell IsNot Nothing, m_dgv.CurrentCell.ColumnIndex, 0)
            For i As Integer = 0 To m.GetLength(0) - 1
                For j As Integer = 0 To m.GetLength(1) - 1
                    Dim r As Integer = i0 + i, c As Integer = j0 + j
                    If r >= m_celle.Count OrElse c >= m_colonne.Count Then Continue For
                    If Proponi(r, c, m(i, j)) Then
                        RinfrescaCella(r, c)
                        Notifica()
                    End If
                Next
            Next
        End Sub

#End Region

    End Class

End Namespace
