Imports System.Windows.Forms

''' <summary>
''' Test helper: runs a form in a message loop under Xvfb, acts on it once it is shown, then closes it;
''' message boxes opened meanwhile are closed and their text is kept.
''' </summary>
Friend Module Finestre
    Friend MessaggiChiusi As New List(Of String)
    ''' <summary>The button pressed on a question box: "No" unless a test sets "Yes" (and puts "No" back).</summary>
    Friend Risposta As String = "No"

    ''' <summary>Shows f, runs azione on it inside the loop, closes it; an exception of azione is thrown again.</summary>
    Friend Sub Esegui(ByVal f As Form, ByVal azione As Action(Of Form))
        Dim errore As Exception = Nothing
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Try
                                   azione(f)
                               Catch ex As Exception
                                   errore = ex
                               Finally
                                   f.Close()
                               End Try
                           End Sub
        Dim guardia As Timer = AvviaChiusuraMessaggi()
        t.Start()
        Application.Run(f)
        guardia.Stop()
        ' Windows left open (an editor whose owner was closed) are disposed here: Mono's finalizer of a
        ' tool strip combo box of an undisposed form fails and ends the test run.
        For Each resto As Form In Application.OpenForms.Cast(Of Form)().ToList()
            resto.Dispose()
        Next
        If errore IsNot Nothing Then Throw New Exception(errore.Message, errore)
    End Sub

    ''' <summary>
    ''' Runs apri (which opens a modal dialog of type T, e.g. a menu item's PerformClick) and, once the
    ''' dialog is shown, runs azione on it; azione ends it (clicking OK or Cancel). The dialog is closed
    ''' if azione leaves it open; an exception of azione is thrown again.
    ''' </summary>
    Friend Sub ConDialogo(Of T As Form)(ByVal apri As Action, ByVal azione As Action(Of T))
        Dim errore As Exception = Nothing
        Dim fatto As Boolean = False
        Dim cerca As New Timer With {.Interval = 100}
        AddHandler cerca.Tick, Sub()
                               Dim d As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                               If d Is Nothing OrElse fatto Then Return
                               fatto = True
                               cerca.Stop()
                               Try
                                   azione(d)
                               Catch ex As Exception
                                   errore = ex
                               Finally
                                   If d.Visible Then d.Close()
                               End Try
                           End Sub
        Dim guardia As Timer = AvviaChiusuraMessaggi()
        cerca.Start()
        Try
            apri()
        Finally
            cerca.Stop()
            guardia.Stop()
        End Try
        If errore IsNot Nothing Then Throw New Exception(errore.Message, errore)
        If Not fatto Then Throw New Exception("Nessuna finestra " & GetType(T).Name & " aperta.")
    End Sub

    ''' <summary>
    ''' Runs apri (which opens a SaveFileDialog or OpenFileDialog, e.g. File > Salva con nome) and, once
    ''' the dialog is shown, types nomefile in its file name box and clicks its Open/Save button, as a
    ''' user does (Mono's dialog is a form whose owner field is the FileDialog).
    ''' </summary>
    Friend Sub ConFileDialog(ByVal apri As Action, ByVal nomefile As String)
        Dim fatto As Boolean = False
        Dim errore As Exception = Nothing
        Dim attese As Integer = 0
        Dim cerca As New Timer With {.Interval = 100}
        AddHandler cerca.Tick, Sub()
                               Dim d As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "DialogForm")
                               If d Is Nothing Then Return
                               If fatto Then
                                   ' Still open 3 s after the click (the dialog refused the name): cancel it instead of hanging.
                                   attese += 1
                                   If attese < 30 Then Return
                                   cerca.Stop()
                                   errore = New Exception("La finestra di scelta file non ha accettato " & nomefile & ": " & MessaggiChiusi.LastOrDefault())
                                   d.Close()
                                   Return
                               End If
                               fatto = True
                               Try
                                   Const bf As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                                   Dim fd As Object = d.GetType().GetField("owner", bf).GetValue(d)
                                   CType(GetType(FileDialog).GetField("fileNameComboBox", bf).GetValue(fd), ComboBox).Text = nomefile
                                   CType(GetType(FileDialog).GetField("openSaveButton", bf).GetValue(fd), Button).PerformClick()
                               Catch ex As Exception
                                   cerca.Stop()
                                   errore = ex
                                   d.Close()
                               End Try
                           End Sub
        Dim guardia As Timer = AvviaChiusuraMessaggi()
        cerca.Start()
        Try
            apri()
        Finally
            cerca.Stop()
            guardia.Stop()
        End Try
        If errore IsNot Nothing Then Throw New Exception(errore.Message, errore)
        If Not fatto Then Throw New Exception("Nessuna finestra di scelta file aperta.")
    End Sub

    ''' <summary>Closes every message box that opens while the returned timer runs.</summary>
    Friend Function AvviaChiusuraMessaggi() As Timer
        Dim g As New Timer With {.Interval = 200}
        AddHandler g.Tick, Sub()
                               For Each fm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If fm.GetType().Name.Contains("MessageBox") Then
                                       MessaggiChiusi.Add(TestoMessaggio(fm))
                                       ' A question is answered Risposta (No: do not save, do not go on); anything else is closed.
                                       Dim no As Button = fm.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = Risposta)
                                       If no IsNot Nothing Then no.PerformClick() Else fm.Close()
                                   End If
                               Next
                           End Sub
        g.Start()
        Return g
    End Function

    ''' <summary>Asserts that a tool strip shows whole inside the panel that holds it, as the user sees it.</summary>
    Friend Sub Visibile(ByVal barra As ToolStrip)
        Dim r As Drawing.Rectangle = barra.Parent.ClientRectangle
        Assert.True(barra.Visible AndAlso barra.Width > 0 AndAlso barra.Height > 0 AndAlso r.Contains(barra.Bounds), barra.Name & " " & barra.Bounds.ToString() & " fuori da " & r.ToString())
    End Sub

    ''' <summary>
    ''' A left click on a tool-bar item where its bar draws it: the bar gets the mouse at that point
    ''' and clicks the item it finds there, as for a user's click (PerformClick would reach the item
    ''' wherever the bar put it).
    ''' </summary>
    Friend Sub ClicBarra(ByVal voce As ToolStripItem)
        Dim barra As ToolStrip = voce.Owner
        Dim p As New Drawing.Point(voce.Bounds.X + voce.Bounds.Width \ 3, voce.Bounds.Y + voce.Bounds.Height \ 2)
        Assert.True(voce.Visible AndAlso barra.ClientRectangle.Contains(p), voce.Name & " " & voce.Bounds.ToString() & " fuori da " & barra.Name)
        For Each evento As String In {"OnMouseMove", "OnMouseDown", "OnMouseUp"}
            GetType(ToolStrip).GetMethod(evento, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(barra, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
        Next
    End Sub

    ''' <summary>Puts the table testo (cells by tab, rows by line) on the clipboard and pastes it with Ctrl+V on cell (i, j) of a grid.</summary>
    Friend Sub Incolla(ByVal g As OmniaIS.CtrGriStringhe, ByVal i As Integer, ByVal j As Integer, ByVal testo As String)
        Clipboard.SetText(testo)
        Dim dgv As DataGridView = g.Controls.OfType(Of DataGridView)().Single()
        dgv.Focus()
        dgv.CurrentCell = dgv(j, i)
        ' Ctrl+V as the keyboard sends it (SendKeys's own target, the active window, needs a window manager).
        Const bf As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        GetType(SendKeys).GetMethod("Parse", bf).Invoke(Nothing, {"^v"})
        GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("SendInput", bf).Invoke(Nothing, {dgv.Handle, GetType(SendKeys).GetField("keys", bf).GetValue(Nothing)})
        Application.DoEvents()
    End Sub

    ''' <summary>How many pixels of the drawing's picture (dimpix on its longer side) have a colour that colore accepts.</summary>
    Friend Function PixelDi(ByVal dis As OmniaIS.ICadDisegno, ByVal dimpix As Integer, ByVal colore As Func(Of Drawing.Color, Boolean)) As Integer
        Using b As Drawing.Bitmap = OmniaIS.Cad.ImmagineBitmap(dis, dimpix)
            Return Enumerable.Range(0, b.Width * b.Height).Count(Function(i) colore(b.GetPixel(i Mod b.Width, i \ b.Width)))
        End Using
    End Function

    ''' <summary>The text a message box shows (Mono keeps it in a private field).</summary>
    Private Function TestoMessaggio(ByVal fm As Form) As String
        Dim f As Reflection.FieldInfo = fm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return fm.Text & ": " & If(f Is Nothing, String.Empty, CStr(f.GetValue(fm)))
    End Function
End Module
