' Stand-in for the maker's library (OmniaIS): catalogues of g_dp kept in the user's data folder: named
' catalogue files (tips, helix tubes) and the local libraries of stratigraphies, SPT and CPT tests
' (add, choose, default entry).
Imports System.IO

Namespace OmniaIS

    Partial Public Class EstDatiProgramma

#Region "Cataloghi"
        ''' <summary>File of the catalogue named nome.</summary>
        Public Function CtlNomeFile(ByVal nome As String) As String
            Return Path.Combine(DirCataloghi, nome & ".ctl")
        End Function

        ''' <summary>Writes the catalogue ctl under the name nome.</summary>
        Public Sub CtlScrivi(ByVal nome As String, ByVal ctl As Object)
            ObjFile.Salva(CtlNomeFile(nome), ctl)
        End Sub

        ''' <summary>Reads the catalogue named nome into ctl.</summary>
        Public Sub CtlLeggi(ByVal nome As String, ByVal ctl As Object)
            ObjFile.LeggiIn(CtlNomeFile(nome), ctl)
        End Sub
#End Region

#Region "Librerie locali"
        Private Function DirLibreria(ByVal libr As String) As String
            Return Path.Combine(DirCataloghi, libr)
        End Function

        Private Function FileLibreria(ByVal libr As String) As String()
            Dim d As String = DirLibreria(libr)
            If Not Directory.Exists(d) Then Return New String() {}
            Dim f() As String = Directory.GetFiles(d, "*.ctl")
            Array.Sort(f, StringComparer.OrdinalIgnoreCase)
            Return f
        End Function

        ''' <summary>Name of an entry: its Nome when it has one, else the file name.</summary>
        Private Shared Function NomeVoce(ByVal o As Object, ByVal nf As String) As String
            Dim p As Reflection.PropertyInfo = If(o Is Nothing, Nothing, o.GetType().GetProperty("Nome"))
            Dim n As String = Nothing
            If p IsNot Nothing AndAlso p.CanRead AndAlso p.GetIndexParameters().Length = 0 Then n = TryCast(p.GetValue(o, Nothing), String)
            If String.IsNullOrWhiteSpace(n) Then n = Path.GetFileNameWithoutExtension(nf)
            Return n
        End Function

        ''' <summary>Adds an entry to a local library (a new file); returns its file.</summary>
        Private Function LibreriaAggiungi(ByVal libr As String, ByVal o As Object) As String
            Dim d As String = DirLibreria(libr)
            Directory.CreateDirectory(d)
            Dim i As Integer = 1
            Dim nf As String
            Do
                nf = Path.Combine(d, String.Format("{0}_{1:000}.ctl", libr, i))
                i += 1
            Loop While File.Exists(nf)
            ObjFile.Salva(nf, o)
            Return nf
        End Function

        ''' <summary>The first entry of a library (in file order), Nothing when it is empty.</summary>
        Private Function LibreriaPredefinita(ByVal libr As String) As Object
            For Each nf As String In FileLibreria(libr)
                Try
                    Return ObjFile.Leggi(nf)
                Catch ex As Exception
                    ' An unreadable entry is passed over.
                End Try
            Next
            Return Nothing
        End Function

        ''' <summary>Lets the user choose an entry of a library; Nothing when none is chosen.</summary>
        Private Function LibreriaScegli(ByVal libr As String, ByVal titolo As String) As Object
            Dim voci As New List(Of KeyValuePair(Of String, Object))
            For Each nf As String In FileLibreria(libr)
                Try
                    Dim o As Object = ObjFile.Leggi(nf)
                    voci.Add(New KeyValuePair(Of String, Object)(nf, o))
                Catch ex As Exception
                End Try
            Next
            If voci.Count = 0 Then
                MessageBox.Show(String.Format("La libreria locale ""{0}"" è vuota.", titolo), m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            Using f As New Form()
                f.Text = titolo
                f.StartPosition = FormStartPosition.CenterParent
                f.ClientSize = New Size(360, 300)
                f.MinimizeBox = False : f.MaximizeBox = False : f.ShowInTaskbar = False
                Dim lst As New ListBox() With {.Dock = DockStyle.Fill, .IntegralHeight = False}
                For Each v As KeyValuePair(Of String, Object) In voci
                    lst.Items.Add(NomeVoce(v.Value, v.Key))
                Next
                lst.SelectedIndex = 0
                Dim basso As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
                Dim annulla As New Button() With {.Text = "Annulla", .DialogResult = DialogResult.Cancel}
                Dim ok As New Button() With {.Text = "OK", .DialogResult = DialogResult.OK}
                AddHandler lst.DoubleClick, Sub(s, e) If lst.SelectedIndex >= 0 Then f.DialogResult = DialogResult.OK
                basso.Controls.AddRange(New Control() {annulla, ok})
                f.Controls.Add(lst)
                f.Controls.Add(basso)
                f.AcceptButton = ok : f.CancelButton = annulla
                If f.ShowDialog() <> DialogResult.OK OrElse lst.SelectedIndex < 0 Then Return Nothing
                Return voci(lst.SelectedIndex).Value
            End Using
        End Function

        Public Function CtlStratigrafiaScegliLocale() As CtlStratigrafia
            Return DirectCast(LibreriaScegli("stratigrafie", "Stratigrafie della libreria locale"), CtlStratigrafia)
        End Function

        Public Sub CtlStratigrafiaAggiungiLocale(ByVal ctl As CtlStratigrafia)
            LibreriaAggiungi("stratigrafie", ctl)
        End Sub

        ''' <summary>The default stratigraphy of the local library (its first entry), Nothing when empty.</summary>
        Public Function CtlStratigrafiaPredefinitaLocale() As CtlStratigrafia
            Return TryCast(LibreriaPredefinita("stratigrafie"), CtlStratigrafia)
        End Function

        Public Function CtlProvaSptScegliLocale() As CtlProvaSpt
            Return DirectCast(LibreriaScegli("provespt", "Prove SPT della libreria locale"), CtlProvaSpt)
        End Function

        Public Sub CtlProvaSptAggiungiLocale(ByVal ctl As CtlProvaSpt)
            LibreriaAggiungi("provespt", ctl)
        End Sub

        Public Function CtlProvaSptPredefinitaLocale() As CtlProvaSpt
            Return TryCast(LibreriaPredefinita("provespt"), CtlProvaSpt)
        End Function

        Public Function CtlProvaCptScegliLocale() As CtlProvaCpt
            Return DirectCast(LibreriaScegli("provecpt", "Prove CPT della libreria locale"), CtlProvaCpt)
        End Function

        Public Sub CtlProvaCptAggiungiLocale(ByVal ctl As CtlProvaCpt)
            LibreriaAggiungi("provecpt", ctl)
        End Sub

        Public Function CtlProvaCptPredefinitaLocale() As CtlProvaCpt
            Return TryCast(LibreriaPredefinita("provecpt"), CtlProvaCpt)
        End Function
#End Region

    End Class

End Namespace
