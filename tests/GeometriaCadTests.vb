Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports ObteRo
Imports OmniaIS

''' <summary>
''' The Geometry tab (mesh points, free-shape vertices, load points), the CAD panel of the main
''' window (plan, click selection, context menu, JPG/DXF, detail view), the pile selection dialog,
''' the two macros and the geometry rules they rest on. Each test starts from the default project
''' (4 piles of type C1 at (±100, ±100), a 300 x 300 free shape, 1 load point).
''' </summary>
<Collection("Programma")>
Public Class GeometriaCadTests
    ''' <summary>
    ''' xUnit builds a new instance of this class for every test, so resetting g_db here gives each
    ''' test the default project whatever the test before it changed; the constructor argument is
    ''' the object shared by the Programma test collection.
    ''' </summary>
    Public Sub New(prg As ProgrammaAvviato)
        g_db.db3_db_reset()
    End Sub

    ' ------------------------------------------------------------------ helpers of this file

    ''' <summary>A left click of the mouse on the drawing point (x, y) of a CAD control.</summary>
    Private Shared Sub Clicca(ByVal cad As CtrMiniCad, ByVal x As Double, ByVal y As Double)
        ' CadPuntoFormDaReale turns drawing units into client pixels of the control, which is the
        ' frame a MouseEventArgs passed to OnMouseClick is in.
        Dim q As Point = cad.CadPuntoFormDaReale(x, y)
        ' OnMouseClick is protected, so it is reached by reflection; the control then runs its own
        ' click handling as for a real left click, with no input device and no window manager.
        Dim m As MethodInfo = GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        m.Invoke(cad, New Object() {New MouseEventArgs(MouseButtons.Left, 1, q.X, q.Y, 0)})
    End Sub

    ''' <summary>
    ''' Forms that already have the FormClosed handler below; HashSet.Add returns False for a form
    ''' already in it, so calling Menu many times on one window adds one handler only. The set is
    ''' shared by all tests of the class.
    ''' </summary>
    Private Shared ReadOnly s_conMenu As New HashSet(Of Form)

    ''' <summary>Opens the CAD context menu of p with the mouse on (x, y), clicks voce, closes the menu.</summary>
    Private Shared Sub Menu(ByVal p As Principale, ByVal x As Double, ByVal y As Double, ByVal voce As ToolStripItem)
        ' Mono leaves the text boxes of a menu once shown to the finalizer, which fails at the end of the
        ' run: they go with the window.
        If s_conMenu.Add(p) Then
            ' When the window closes, the hosted controls of c_cmcad are disposed; ToList copies
            ' the items first, so disposing an item cannot alter the collection being walked.
            AddHandler p.FormClosed, Sub()
                                         For Each t As ToolStripControlHost In p.c_cmcad.Items.OfType(Of ToolStripControlHost)().ToList()
                                             t.Dispose()
                                         Next
                                     End Sub
        End If
        ' Screen coordinates are needed twice: for Cursor.Position, so the menu and any code that
        ' reads the mouse position find it on the drawing point, and for the message's lParam.
        Dim q As Point = p.c_cad.PointToScreen(p.c_cad.CadPuntoFormDaReale(x, y))
        Cursor.Position = q
        ' WM_CONTEXTMENU, as a right click sends it: the control shows its menu with itself as source.
        Dim m As Message = Message.Create(p.c_cad.Handle, &H7B, p.c_cad.Handle, New IntPtr((q.Y << 16) Or (q.X And &HFFFF)))
        ' WndProc is invoked directly rather than posting the message, so the menu is open before
        ' the next line and PerformClick finds its item ready.
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(p.c_cad, New Object() {m})
        Try
            ' PerformClick runs the item's handler as a click on the open menu would.
            voce.PerformClick()
        Finally
            ' Closing in Finally keeps the menu from staying open into later steps or tests when
            ' the item's action throws.
            p.c_cmcad.Close()
        End Try
    End Sub

    ''' <summary>Runs azione with question boxes answered Yes.</summary>
    Private Shared Sub RispondendoSi(ByVal azione As Action)
        ' Finestre.Risposta is module state read by the message-box timer that Esegui and
        ' ConDialogo start, so any question box that opens during azione is answered with the Yes
        ' button.
        Finestre.Risposta = "Yes"
        Try
            azione()
        Finally
            ' Restored in Finally so a failing action cannot leave later tests answering Yes.
            Finestre.Risposta = "No"
        End Try
    End Sub

    ''' <summary>
    ''' True when the outline of a circle of diameter dia centred at (x, y) is drawn in the picture
    ''' bm of cad: dark pixels lie on it all around.
    ''' </summary>
    Private Shared Function CerchioDisegnato(ByVal bm As Bitmap, ByVal cad As CtrMiniCad, ByVal x As Double, ByVal y As Double, ByVal dia As Double) As Boolean
        ' Counts how many of 36 sample points on the circle have a dark pixel near them. The
        ' circle must lie at least one pixel inside the bitmap, otherwise GetPixel throws
        ' ArgumentOutOfRangeException.
        Dim trovati As Integer = 0
        For k As Integer = 0 To 35
            ' Steps of PI/18, that is 10 degrees: k = 9 is 90 degrees, k = 18 is 180 degrees, k =
            ' 35 is 350 degrees.
            Dim a As Double = k * Math.PI / 18
            ' Point on the outline in drawing units, turned into pixels: a pile at (100, 100) with
            ' diameter 60 gives (130, 100) for k = 0 and (100, 130) for k = 9.
            Dim q As Point = cad.CadPuntoFormDaReale(x + 0.5 * dia * Math.Cos(a), y + 0.5 * dia * Math.Sin(a))
            Dim scuro As Boolean = False
            ' A 3 x 3 pixel neighbourhood absorbs the rounding of the conversion to pixels and of
            ' the drawn line.
            For dx As Integer = -1 To 1
                For dy As Integer = -1 To 1
                    Dim c As Color = bm.GetPixel(q.X + dx, q.Y + dy)
                    ' Converting R to Integer first makes the whole sum Integer; three Byte values
                    ' summed as Byte would overflow past 255. Dark means a sum under 200 out of
                    ' 765, so pure white (765) and light greys are not counted.
                    If CInt(c.R) + c.G + c.B < 200 Then scuro = True
                Next
            Next
            If scuro Then trovati += 1
        Next
        ' At least 30 of the 36 points, so up to 6 may miss where the outline is not dark on its
        ' own.
        Return trovati >= 30
    End Function

    ''' <summary>
    ''' Dark pixels over the whole rendered control, with the same threshold as CerchioDisegnato;
    ''' used as a rough measure of how much is drawn.
    ''' </summary>
    Private Shared Function PixelScuri(ByVal c As Control) As Integer
        Dim n As Integer = 0
        ' Using disposes the bitmap that Immagine creates for this count.
        Using bm As Bitmap = Immagine(c)
            For x As Integer = 0 To bm.Width - 1
                For y As Integer = 0 To bm.Height - 1
                    Dim k As Color = bm.GetPixel(x, y)
                    If CInt(k.R) + k.G + k.B < 200 Then n += 1
                Next
            Next
        End Using
        Return n
    End Function

    ''' <summary>
    ''' Renders the control as it is now into a new bitmap of its own size; the caller owns the
    ''' bitmap and disposes it, as every caller here does with Using.
    ''' </summary>
    Private Shared Function Immagine(ByVal c As Control) As Bitmap
        Dim bm As New Bitmap(c.Width, c.Height)
        c.DrawToBitmap(bm, New Rectangle(0, 0, c.Width, c.Height))
        Return bm
    End Function

    Private Shared Function CartellaTemp() As String
        ' Guid "N" format is 32 hex digits with no hyphens, so each call gets a new folder name
        ' under the temporary folder and parallel or repeated runs do not share files.
        Dim d As String = Path.Combine(Path.GetTempPath(), "GeometriaCadTests_" & Guid.NewGuid().ToString("N"))
        ' The tests that use the folder delete it, with its files, when they end.
        Directory.CreateDirectory(d)
        Return d
    End Function

    ' ------------------------------------------------------------------ plan, click, detail

    <Fact>
    Public Sub Pianta_mostra_i_pali_e_un_clic_seleziona_il_palo_e_il_dettaglio()
        ' Esegui shows the main window, runs the lambda once it is on screen, then closes it and
        ' throws again any failure of the lambda.
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' Lets pending paint and layout messages run, so the picture
                                     ' taken below shows the plan drawn.
                                     Application.DoEvents()
                                     Using bm As Bitmap = Immagine(p.c_cad)
                                         For i As Integer = 0 To 3
                                             ' Each of the four piles must appear as a circle at
                                             ' its coordinates from g_db with the diameter
                                             ' tc2_db0(0).
                                             Assert.True(CerchioDisegnato(bm, p.c_cad, g_db.pm2_xpm(i), g_db.pm2_ypm(i), g_db.tc2_db0(0)), "palo " & i)
                                         Next
                                     End Using
                                     ' No pile chosen yet: the detail view is empty; the click fills it.
                                     Assert.Equal(-1, p.c_pma.GriSelRig)
                                     ' An empty view can still hold a few dark pixels, so up to 50
                                     ' counts as nothing drawn.
                                     Assert.InRange(PixelScuri(p.c_cad_det), 0, 50)
                                     ' The point is about 3.6 drawing units from pile 2's centre,
                                     ' well inside its circle, so the click hits that pile and not
                                     ' an empty point.
                                     Clicca(p.c_cad, g_db.pm2_xpm(2) + 3, g_db.pm2_ypm(2) - 2)
                                     ' The click selects row 2 of the pile grid and sets the
                                     ' detail tool-bar list to index 3.
                                     Assert.Equal(2, p.c_pma.GriSelRig)
                                     Assert.Equal(3, p.c_tool_dis_pma.SelectedIndex)
                                     ' More than 2000 dark pixels shows that the detail view is
                                     ' now drawn.
                                     Assert.True(PixelScuri(p.c_cad_det) > 2000)
                                     ' Nothing there: the selection stays, also when the grid of the Geometry tab comes into view.
                                     Clicca(p.c_cad, 0, 60)
                                     ' Bringing the Geometry tab into view is the step that must
                                     ' keep row 2 selected.
                                     p.c_tablat.SelectedTab = p.c_tablat_geo
                                     Application.DoEvents()
                                     Assert.Equal(2, p.c_pma.GriSelRig)
                                     Assert.Equal(3, p.c_tool_dis_pma.SelectedIndex)
                                 End Sub)
    End Sub

    ' ------------------------------------------------------------------ Geometry tab

    <Fact>
    Public Sub Punti_maglia_si_aggiungono_eliminano_e_svuotano()
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     p.c_tablat.SelectedTab = p.c_tablat_geo
                                     ' With GriAttivaNulla called first, the add below appends the
                                     ' new point as index 4, the fifth, at x = 0.
                                     p.c_pma.GriAttivaNulla()
                                     p.c_pma_agg.PerformClick()
                                     Assert.Equal(5, g_db.pm2_nro)
                                     Assert.Equal(5, p.c_pma.GriNumRig)
                                     Assert.Equal(0.0, g_db.pm2_xpm(4))
                                     p.c_pma.GriAttivaNulla()
                                     ' The delete after GriAttivaNulla removes the point just
                                     ' added, so index 3 is again the default point with x = 100.
                                     p.c_pma_eli.PerformClick()
                                     Assert.Equal(4, g_db.pm2_nro)
                                     Assert.Equal(100.0, g_db.pm2_xpm(3))
                                     ' Answered No: nothing is emptied.
                                     p.c_pma_svu.PerformClick()
                                     Assert.Equal(4, g_db.pm2_nro)
                                     ' Answered Yes, the grid and g_db are both emptied.
                                     RispondendoSi(Sub() p.c_pma_svu.PerformClick())
                                     Assert.Equal(0, g_db.pm2_nro)
                                     Assert.Equal(0, p.c_pma.GriNumRig)
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Vertici_forma_libera_si_aggiungono_eliminano_e_svuotano_senza_cambiare_il_peso()
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     p.c_tablat.SelectedTab = p.c_tablat_geo
                                     ' Weight of the default free shape read from g_db before any
                                     ' change.
                                     Dim peso As Double = g_db.eo3_peso_()
                                     ' 300 x 300 x 50 cm of concrete at 0.0025 per cm³.
                                     Assert.Equal(11250.0, peso, 6)
                                     p.c_eosver.GriAttivaNulla()
                                     p.c_eosver_agg.PerformClick()
                                     ' The new vertex is the middle of the closing side: the outline is the same.
                                     Assert.Equal(5, g_db.eo2_nver)
                                     ' Both coordinates are compared together as an array, so a
                                     ' failure shows the whole point.
                                     Assert.Equal(New Double() {-150, 0}, New Double() {g_db.eo2_xver(4), g_db.eo2_yver(4)})
                                     ' A vertex in the middle of a side adds no area, so the
                                     ' weight must be equal to 6 decimals.
                                     Assert.Equal(peso, g_db.eo3_peso_(), 6)
                                     p.c_eosver.GriAttivaNulla()
                                     p.c_eosver_eli.PerformClick()
                                     Assert.Equal(4, g_db.eo2_nver)
                                     RispondendoSi(Sub() p.c_eosver_svu.PerformClick())
                                     Assert.Equal(0, g_db.eo2_nver)
                                     ' With no vertices there is no area and the weight is exactly
                                     ' 0.
                                     Assert.Equal(0.0, g_db.eo3_peso_())
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Punti_di_carico_si_aggiungono_eliminano_e_svuotano()
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     p.c_tablat.SelectedTab = p.c_tablat_geo
                                     p.c_eospas.GriAttivaNulla()
                                     p.c_eospas_agg.PerformClick()
                                     ' The count in g_db and the rows of the grid must agree after
                                     ' the add.
                                     Assert.Equal(2, g_db.eo2_npas)
                                     Assert.Equal(2, p.c_eospas.GriNumRig)
                                     ' A new point takes the section of the one before it.
                                     Assert.Equal(g_db.eo2_spas(0), g_db.eo2_spas(1))
                                     p.c_eospas.GriAttivaNulla()
                                     p.c_eospas_eli.PerformClick()
                                     ' The delete after GriAttivaNulla removes the point added
                                     ' above, leaving the default one.
                                     Assert.Equal(1, g_db.eo2_npas)
                                     RispondendoSi(Sub() p.c_eospas_svu.PerformClick())
                                     ' Emptied only because the question is answered Yes.
                                     Assert.Equal(0, g_db.eo2_npas)
                                 End Sub)
    End Sub

    ' ------------------------------------------------------------------ CAD panel

    <Fact>
    Public Sub Zoom_piu_e_meno_attorno_al_punto_cliccato()
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' Pixel points of the origin and of (100, 0) before zooming;
                                     ' the horizontal distance between them measures the scale.
                                     Dim a0 As Point = p.c_cad.CadPuntoFormDaReale(0, 0), b0 As Point = p.c_cad.CadPuntoFormDaReale(100, 0)
                                     ' Choosing zoom in from the menu arms the command, and the
                                     ' click on (0, 0) gives the centre of the zoom.
                                     Menu(p, 0, 0, p.c_cmcad_zoomin)
                                     Clicca(p.c_cad, 0, 0)
                                     Dim a1 As Point = p.c_cad.CadPuntoFormDaReale(0, 0), b1 As Point = p.c_cad.CadPuntoFormDaReale(100, 0)
                                     ' The clicked point stays in place within one pixel.
                                     Assert.InRange(a1.X - a0.X, -1, 1)
                                     Assert.InRange(a1.Y - a0.Y, -1, 1)
                                     ' The same 100 drawing units now span twice the pixels within
                                     ' 2.5 %: 40 pixels before must give 78 to 82 after.
                                     Assert.InRange((b1.X - a1.X) / CDbl(b0.X - a0.X), 1.95, 2.05)
                                     ' Zoom out around the same point must bring the scale back,
                                     ' so (100, 0) returns within one pixel of where it started.
                                     Menu(p, 0, 0, p.c_cmcad_zoomout)
                                     Clicca(p.c_cad, 0, 0)
                                     Dim b2 As Point = p.c_cad.CadPuntoFormDaReale(100, 0)
                                     Assert.InRange(b2.X - b0.X, -1, 1)
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Trasla_sposta_la_vista_ottimizza_la_riporta_ridisegna_mostra_le_modifiche()
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' Pixel point of (-140, 0) before panning: the place where
                                     ' the second click lands.
                                     Dim d0 As Point = p.c_cad.CadPuntoFormDaReale(-140, 0)
                                     ' The pan command takes two clicks: the drawing point to
                                     ' move, then the place it moves to.
                                     Menu(p, 0, 0, p.c_cmcad_tra)
                                     Clicca(p.c_cad, 100, 0)
                                     Clicca(p.c_cad, -140, 0)
                                     ' The drawing point of the first click is now where the second click was: pile 0 is out of sight.
                                     Dim a1 As Point = p.c_cad.CadPuntoFormDaReale(100, 0)
                                     ' Drawing point (100, 0) must now sit where (-140, 0) was on
                                     ' screen, within one pixel on each axis.
                                     Assert.InRange(a1.X - d0.X, -1, 1)
                                     Assert.InRange(a1.Y - d0.Y, -1, 1)
                                     Dim vista As Rectangle = p.c_cad.ClientRectangle
                                     ' The pile at (-100, 100) is shifted 240 units further left
                                     ' and falls outside the client area.
                                     Assert.False(vista.Contains(p.c_cad.CadPuntoFormDaReale(-100, 100)))
                                     ' The fit-view item must bring all four piles back inside the
                                     ' same client rectangle.
                                     Menu(p, 0, 0, p.c_cmcad_ott)
                                     For i As Integer = 0 To 3
                                         Assert.True(vista.Contains(p.c_cad.CadPuntoFormDaReale(g_db.pm2_xpm(i), g_db.pm2_ypm(i))))
                                     Next
                                     ' Redraw after a change made behind the view's back shows it.
                                     g_db.pm2_xpm(0) = -50
                                     ' The status text is set to "x" so the test can see that
                                     ' redraw clears it.
                                     p.c_status_txt.Text = "x"
                                     Menu(p, 0, 0, p.c_cmcad_rid)
                                     Assert.Equal(String.Empty, p.c_status_txt.Text)
                                     Using bm As Bitmap = Immagine(p.c_cad)
                                         ' The circle is now found at the new x of pile 0, so
                                         ' redraw read g_db again.
                                         Assert.True(CerchioDisegnato(bm, p.c_cad, -50, 100, g_db.tc2_db0(0)))
                                     End Using
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Griglia_attiva_sposta_il_palo_cliccato_sul_nodo_della_griglia()
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' The grid item turns CadTrappolaAttiva on; the same item
                                     ' below turns it off again.
                                     Menu(p, 0, 0, p.c_cmcad_gri)
                                     Assert.True(p.c_cad.CadTrappolaAttiva)
                                     ' Grid of 50: the pile at (100, 100) is taken and dropped near (143, 62).
                                     Clicca(p.c_cad, 100, 100)
                                     Clicca(p.c_cad, 143, 62)
                                     ' The drop point goes to the nearest grid node of 50: 143 /
                                     ' 50 = 2.86 gives 150, 62 / 50 = 1.24 gives 50.
                                     Assert.Equal(150.0, g_db.pm2_xpm(1))
                                     Assert.Equal(50.0, g_db.pm2_ypm(1))
                                     Menu(p, 0, 0, p.c_cmcad_gri)
                                     ' A second click on the same item turns the grid off.
                                     Assert.False(p.c_cad.CadTrappolaAttiva)
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Assegna_dal_menu_della_pianta_la_stratigrafia_del_palo_sotto_il_mouse()
        ' The test needs this call to return 0 before the dialog opens; the dialog below must list
        ' an index 1 to choose.
        Assert.Equal(0, g_db.db3_aggiungi_stratigrafia())
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' The menu opens the stratigraphy dialog modally with the
                                     ' mouse on (100, -100), the position of pile 3; ConDialogo
                                     ' finds the shown dialog and runs the checks on it.
                                     ConDialogo(Of DlgScegliStratigrafia)(Sub() Menu(p, 100, -100, p.c_cmcad_mod_ist),
                                                                         Sub(d)
                                                                             ' The list starts on the stratigraphy pile 3 has
                                                                             ' now, index 0.
                                                                             Assert.Equal(0, d.c_lststr.SelectedIndex)
                                                                             d.c_lststr.SelectedIndex = 1
                                                                             d.c_bt_ok.PerformClick()
                                                                         End Sub)
                                     ' Only the pile under the mouse takes the new stratigraphy;
                                     ' pile 2 keeps index 0.
                                     Assert.Equal(1, g_db.pm2_ist(3))
                                     Assert.Equal(0, g_db.pm2_ist(2))
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Salva_jpg_e_dxf_scrivono_i_pali_disegnati()
        ' Created outside Esegui so the folder is deleted after the window is closed.
        Dim dir As String = CartellaTemp()
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' What c_cmcad_espjpg/espdxf do once the file dialog gave the name.
                                     Dim jpg As String = Path.Combine(dir, "pianta.jpg"), dxf As String = Path.Combine(dir, "pianta.dxf")
                                     ' The picture is written with 1000 pixels on its longer side.
                                     p.c_cad.CadSalvaImmagine(jpg, 1000)
                                     p.c_cad.CadEsportaDxf(dxf, New Cad.OpzEsportaDxf With {.EsportaRetini = False})
                                     ' A DXF file opens with group code 0 on its own line; the
                                     ' first three bytes must be "0" and a CR LF line break.
                                     Assert.Equal("0" & vbCrLf, System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(dxf), 0, 3))   ' no byte-order mark
                                     ' The red marks of the four piles, one in each quarter of the picture.
                                     Using bm As New Bitmap(jpg)
                                         Assert.Equal(1000, Math.Max(bm.Width, bm.Height))
                                         Dim quarti As New HashSet(Of Integer)
                                         ' Every second pixel on each axis is enough to hit a red
                                         ' mark and quarters the work.
                                         For x As Integer = 0 To bm.Width - 1 Step 2
                                             For y As Integer = 0 To bm.Height - 1 Step 2
                                                 Dim c As Color = bm.GetPixel(x, y)
                                                 ' The quarter number adds 1 for the right half and 2
                                                 ' for the lower half: in a 1000 x 1000 picture, x =
                                                 ' 700, y = 200 gives 1 + 0 = 1.
                                                 If c.R > 200 AndAlso c.G < 60 AndAlso c.B < 60 Then quarti.Add(If(x < bm.Width \ 2, 0, 1) + If(y < bm.Height \ 2, 0, 2))
                                             Next
                                         Next
                                         ' Four distinct quarters means a red mark in each, one
                                         ' per pile.
                                         Assert.Equal(4, quarti.Count)
                                     End Using
                                     ' The written DXF is read back with the project's own reader,
                                     ' so the test checks what a reader of the file gets.
                                     Dim r As New DXFLettoreGeometria
                                     Using s As New StreamReader(dxf)
                                         r.Leggi(s)
                                     End Using
                                     For i As Integer = 0 To 3
                                         Dim x As Double = g_db.pm2_xpm(i), y As Double = g_db.pm2_ypm(i)
                                         ' Each pile must be a circle with its centre within 0.01
                                         ' of the pile's coordinates and a diameter of 60.
                                         Assert.Contains(r.Cerchi2D, Function(c) Math.Abs(c.Centro.x - x) < 0.01 AndAlso Math.Abs(c.Centro.y - y) < 0.01 AndAlso Math.Abs(c.Diametro - 60) < 0.01)
                                     Next
                                 End Sub)
        ' Reached only if Esegui did not throw.
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub Salva_DXF_dopo_una_relazione_ha_il_titolo_suo()
        ' Titles in the order the save dialogs were shown, checked after the window is closed.
        Dim titoli As New List(Of String)
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' Each save dialog is cancelled once shown (Mono shows it in a form of CommonDialog).
                                     Dim campo As FieldInfo = GetType(CommonDialog).GetField("form", BindingFlags.NonPublic Or BindingFlags.Instance)
                                     ' A Windows Forms timer keeps ticking in the modal loop of
                                     ' the dialog, so every 100 ms it can look for the dialog
                                     ' while ShowDialog has not returned.
                                     Dim t As New Timer With {.Interval = 100}
                                     AddHandler t.Tick, Sub()
                                                            Dim d As Form = TryCast(campo.GetValue(p.c_salvafile), Form)
                                                            ' Nothing to do until the dialog's form exists and
                                                            ' is shown.
                                                            If d Is Nothing OrElse Not d.Visible Then Return
                                                            titoli.Add(d.Text)
                                                            ' Setting DialogResult on a modal form ends its
                                                            ' modal loop, so the save is cancelled and the menu
                                                            ' item's code goes on.
                                                            d.DialogResult = DialogResult.Cancel
                                                        End Sub
                                     t.Start()
                                     ' Both actions use the same c_salvafile dialog, so each must
                                     ' set its own title for each use.
                                     p.m_file_crearel.PerformClick()
                                     ' The DXF export is run only after the report's save dialog
                                     ' has been cancelled.
                                     Menu(p, 0, 0, p.c_cmcad_espdxf)
                                     t.Stop()
                                 End Sub)
        ' The DXF dialog must not keep the title set by the report save before it.
        Assert.Equal({"Salva relazione", "Salva DXF"}, titoli)
    End Sub
    ' ------------------------------------------------------------------ pile selection dialog

    <Fact>
    Public Sub Seleziona_pali_con_un_clic_con_una_finestra_e_con_un_elenco()
        ' The pile selection dialog is run on its own, on the default project.
        Esegui(New DlgSelezionaPali(), Sub(f)
                                           Dim d As DlgSelezionaPali = CType(f, DlgSelezionaPali)
                                           ' The list is 0-based and starts with all four piles
                                           ' selected.
                                           Assert.Equal({0, 1, 2, 3}, d.ListaPuntiMagliaSelezionati())
                                           ' A click inside a pile's circle toggles it.
                                           Clicca(d.c_cad, 110, 105)
                                           Assert.Equal({0, 2, 3}, d.ListaPuntiMagliaSelezionati())
                                           ' Disattiva: a window round the two lower piles.
                                           d.c_bt_dispal.PerformClick()
                                           Clicca(d.c_cad, -130, -130)
                                           Clicca(d.c_cad, 130, -70)
                                           ' The window from (-130, -130) to (130, -70) holds the
                                           ' two piles on y = -100, piles 2 and 3, which are
                                           ' turned off; pile 1 was already off.
                                           Assert.Equal({0}, d.ListaPuntiMagliaSelezionati())
                                           Assert.False(d.PuntoMagliaSelezionato(3))
                                           ' A typed list (1-based) replaces the selection.
                                           d.c_txt.Text = "2-3"
                                           d.c_txt_ok.PerformClick()
                                           Assert.Equal({1, 2}, d.ListaPuntiMagliaSelezionati())
                                       End Sub)
    End Sub

    <Fact>
    Public Sub Seleziona_pali_Esc_nella_casella_chiude_la_selezione_a_finestra()
        Esegui(New DlgSelezionaPali(), Sub(f)
                                           Dim d As DlgSelezionaPali = CType(f, DlgSelezionaPali)
                                           ' Disattiva arms the window selection; the click below
                                           ' gives only its first corner.
                                           d.c_bt_dispal.PerformClick()
                                           Clicca(d.c_cad, -130, -130)            ' first corner of a window
                                           ' OnKeyDown is protected, so Esc is sent to the text
                                           ' box by reflection.
                                           GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d.c_txt, New Object() {New KeyEventArgs(Keys.Escape)})
                                           ' No window any more: a click inside a pile's circle toggles that pile only.
                                           Clicca(d.c_cad, 110, 105)
                                           ' Without the Esc this click would be the second corner
                                           ' of a window; instead only pile 1 is toggled off.
                                           Assert.Equal({0, 2, 3}, d.ListaPuntiMagliaSelezionati())
                                       End Sub)
    End Sub

    ' ------------------------------------------------------------------ Macro > Pali da tavola DXF

    ''' <summary>A DXF drawing with circles (layer, x, y, radius) in its entities.</summary>
    Private Shared Sub ScriviDxf(ByVal nf As String, ParamArray cerchi As Object()())
        ' Each call of g writes one DXF group: its code on one line and its value on the next,
        ' with LF line breaks.
        Dim t As New System.Text.StringBuilder()
        ' InvariantCulture writes doubles with a decimal point whatever the test machine's
        ' culture: 30.0 becomes "30" and 12.5 becomes "12.5".
        Dim g As Action(Of Integer, Object) = Sub(c, v) t.Append(c).Append(vbLf).Append(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)).Append(vbLf)
        g(0, "SECTION") : g(2, "TABLES") : g(0, "TABLE") : g(2, "LAYER")
        ' Two layers in the LAYER table, PALI and ALTRO, with colour numbers (group 62) 1 and 3.
        g(0, "LAYER") : g(2, "PALI") : g(62, 1)
        g(0, "LAYER") : g(2, "ALTRO") : g(62, 3)
        g(0, "ENDTAB") : g(0, "ENDSEC")
        g(0, "SECTION") : g(2, "ENTITIES")
        For Each c As Object() In cerchi
            ' Each array is {layer, x, y, radius}: group 8 the layer, 10/20/30 the centre with z =
            ' 0, 40 the radius.
            g(0, "CIRCLE") : g(8, c(0)) : g(10, c(1)) : g(20, c(2)) : g(30, 0.0) : g(40, c(3))
        Next
        g(0, "ENDSEC") : g(0, "EOF")
        ' The whole drawing is written at once, creating or replacing the file.
        File.WriteAllText(nf, t.ToString())
    End Sub

    <Fact>
    Public Sub Pali_da_tavola_DXF_legge_i_cerchi_dei_pali_e_li_mette_in_pianta()
        ' Each test writes its drawing in its own folder, deleted at the end.
        Dim dir As String = CartellaTemp()
        Dim nf As String = Path.Combine(dir, "tavola.dxf")
        ' Three piles of diameter 60 and a circle of 1000, beyond the diameter filter (10-150).
        ScriviDxf(nf, {"PALI", 0.0, 0.0, 30.0}, {"PALI", 200.0, 0.0, 30.0}, {"ALTRO", 400.0, 300.0, 30.0}, {"PALI", 0.0, 0.0, 500.0})
        ' g_db.wz2_t01_nf is set to the new file before the dialog opens, and the dialog reads
        ' that file.
        g_db.wz2_t01_nf = nf
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' The menu item opens the import dialog modally; ConDialogo
                                     ' runs the checks once it is shown.
                                     ConDialogo(Of DlgImportaDxf)(Sub() p.m_macro_impdxf.PerformClick(),
                                                                  Sub(d)
                                                                      Assert.Contains("trovati 3 pali", d.c_cad_info.Text)
                                                                      ' The demo keeps OK off: the reading behind it is run directly.
                                                                      Assert.False(d.c_bt_ok.Enabled)
                                                                      ' The first pile is left out with a click.
                                                                      Clicca(d.c_cad, 5, 0)
                                                                      ' ImpostaDataBase is private and is invoked by
                                                                      ' reflection with a new AppMsgMessageBox; it writes
                                                                      ' the selected piles into g_db.
                                                                      GetType(DlgImportaDxf).GetMethod("ImpostaDataBase", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, New Object() {New AppMsgMessageBox()})
                                                                  End Sub)
                                 End Sub)
        ' Only the two piles still selected are imported; they replace the four default ones.
        Assert.Equal(2, g_db.pm2_nro)
        ' The ALTRO circle at (400, 300) is imported like the PALI one at (200, 0).
        Assert.Equal({200.0, 0.0, 400.0, 300.0}, {g_db.pm2_xpm(0), g_db.pm2_ypm(0), g_db.pm2_xpm(1), g_db.pm2_ypm(1)})
        ' Each imported point gets its name, no model node and a circular pile.
        For i As Integer = 0 To 1
            ' i = 0 gives "P2" and i = 1 gives "P3".
            Assert.Equal("P" & (i + 2), g_db.pm2_nome(i))
            Assert.Equal(-1, g_db.pm2_nodo3d(i))
            Assert.Equal(TipoPalo.PaloCircolareCA, g_db.pm2_tpa(i))
        Next
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub Pali_da_tavola_DXF_filtra_per_layer_e_per_finestra()
        Dim dir As String = CartellaTemp()
        Dim nf As String = Path.Combine(dir, "tavola.dxf")
        ScriviDxf(nf, {"PALI", 0.0, 0.0, 30.0}, {"PALI", 200.0, 0.0, 30.0}, {"ALTRO", 400.0, 300.0, 30.0})
        g_db.wz2_t01_nf = nf
        ' The import dialog is run on its own, reading the file from wz2_t01_nf.
        Esegui(New DlgImportaDxf(), Sub(f)
                                        Dim d As DlgImportaDxf = CType(f, DlgImportaDxf)
                                        ' Layer "0" is left out, so the list must show exactly the
                                        ' two layers of the table in file order.
                                        Assert.Equal({"PALI", "ALTRO"}, d.c_icvl.Items.Cast(Of Object)().Select(Function(o) o.ToString()).Where(Function(n) n <> "0").ToArray())
                                        ' With c_icul checked and ALTRO chosen, reading again
                                        ' keeps only the circle on that layer.
                                        d.c_icul.Checked = True
                                        d.c_icvl.SelectedItem = "ALTRO"
                                        d.c_bt_leggi.PerformClick()
                                        Assert.Contains("trovati 1 pali", d.c_cad_info.Text)
                                        ' Unchecked, all layers are read again and the three piles
                                        ' come back.
                                        d.c_icul.Checked = False
                                        d.c_bt_leggi.PerformClick()
                                        ' Disattiva with a window round the two piles on y = 0.
                                        d.c_bt_dispal.PerformClick()
                                        Clicca(d.c_cad, -50, -50)
                                        Clicca(d.c_cad, 250, 50)
                                        ' The window from (-50, -50) to (250, 50) holds the piles
                                        ' at (0, 0) and (200, 0); with both off, 1 of the 3 stays
                                        ' selected.
                                        Assert.Contains("trovati 3 pali nel file. Di questi, 1 sono selezionati", d.c_cad_info.Text)
                                    End Sub)
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub Pali_da_tavola_DXF_mette_i_pali_di_un_blocco_scalato_nel_suo_punto_di_inserimento()
        Dim dir As String = CartellaTemp()
        Dim nf As String = Path.Combine(dir, "blocco.dxf")
        ' Block P: a pile of diameter 40 on its base point (10, 10), inserted at (300, 200) with scale 2.
        File.WriteAllText(nf, String.Join(vbLf, "0", "SECTION", "2", "BLOCKS", "0", "BLOCK", "2", "P", "10", "10", "20", "10", "30", "0",
                                          "0", "CIRCLE", "8", "PALI", "10", "10", "20", "10", "30", "0", "40", "20", "0", "ENDBLK", "0", "ENDSEC",
                                          "0", "SECTION", "2", "ENTITIES", "0", "INSERT", "8", "PALI", "2", "P", "10", "300", "20", "200", "30", "0",
                                          "41", "2", "42", "2", "0", "ENDSEC", "0", "EOF") & vbLf)
        g_db.wz2_t01_nf = nf
        Esegui(New DlgImportaDxf(), Sub(f)
                                        Dim d As DlgImportaDxf = CType(f, DlgImportaDxf)
                                        ' Unchecked, the entities inside blocks are read as well.
                                        d.c_teb.Checked = False                   ' read the blocks too
                                        d.c_bt_leggi.PerformClick()
                                        Assert.Contains("trovati 1 pali", d.c_cad_info.Text)
                                        ' ImpostaDataBase is invoked directly, as in the test
                                        ' before, to write the piles into g_db.
                                        GetType(DlgImportaDxf).GetMethod("ImpostaDataBase", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, New Object() {New AppMsgMessageBox()})
                                    End Sub)
        ' A point of a block maps to insertion + scale * (point - base): 300 + 2 * (10 - 10) = 300
        ' and 200 + 2 * (10 - 10) = 200.
        Assert.Equal({300.0, 200.0}, {g_db.pm2_xpm(0), g_db.pm2_ypm(0)})
        Directory.Delete(dir, True)
    End Sub

    ' ------------------------------------------------------------------ Macro > Fondazione mista

    <Fact>
    Public Sub Fondazione_mista_calcola_le_configurazioni_e_ok_le_conserva()
        ' Penetrometric test data must be in the project, or the macro refuses to calculate, as
        ' the next test shows.
        Assert.Equal(0, g_db.db3_aggiungi_provaspt())
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ConDialogo(Of DlgMacro01)(Sub() p.m_macro_ottmis.PerformClick(),
                                                               Sub(d)
                                                                   ' When opened, the configuration grid has one row
                                                                   ' for each configuration already in g_db.
                                                                   Assert.Equal(g_db.wz2_t02_lc_n, d.c_conf.GriNumRig)
                                                                   d.c_conf.GriAttivaNulla()
                                                                   d.c_conf_agg.PerformClick()
                                                                   ' The calculation runs on the configurations in the
                                                                   ' grid, the added one included.
                                                                   d.c_bt_calc.PerformClick()
                                                                   ' The drawing's safety factor of the raft alone: its limit pressure on the effective sides, over the load.
                                                                   Dim dir As String = CartellaTemp(), dxf As String = Path.Combine(dir, "mista.dxf")
                                                                   ' The safety factor is read from the text of the
                                                                   ' exported DXF drawing.
                                                                   d.c_cad.CadEsportaDxf(dxf, New Cad.OpzEsportaDxf)
                                                                   ' The regular expression takes the token after "f.s.
                                                                   ' platea SLU: " up to the first blank; an empty
                                                                   ' match would make Double.Parse throw.
                                                                   Dim fs As String = System.Text.RegularExpressions.Regex.Match(File.ReadAllText(dxf), "f\.s\. platea SLU: (\S+)").Groups(1).Value
                                                                   Directory.Delete(dir, True)
                                                                   ' Only a plausible range is checked, not an exact
                                                                   ' value.
                                                                   Assert.InRange(Double.Parse(fs), 0.1, 100.0)
                                                                   d.c_tab0.SelectedTab = d.c_tab0_p1
                                                                   ' After a calculation the report tab shows the web
                                                                   ' view and hides the label.
                                                                   Assert.True(d.c_web_rel.Visible)
                                                                   Assert.False(d.c_lab_rel.Visible)
                                                                   d.c_bt_ok.PerformClick()
                                                               End Sub)
                                 End Sub)
        ' OK writes the grid back to g_db: six configurations, the one added at index 5.
        Assert.Equal(6, g_db.wz2_t02_lc_n)
        Assert.Equal("2x2, 4pali", g_db.wz2_t02_lc_no(5))
    End Sub

    <Fact>
    Public Sub Fondazione_mista_senza_prove_penetrometriche_non_calcola_e_lo_dice()
        ' MessaggiChiusi is module state kept across tests, so it is emptied before this one.
        Finestre.MessaggiChiusi.Clear()
        Esegui(New DlgMacro01(), Sub(f)
                                     Dim d As DlgMacro01 = CType(f, DlgMacro01)
                                     ' With no penetrometric tests the calculation stops, and the
                                     ' message box it opens is closed by the timer, which keeps
                                     ' its text.
                                     d.c_bt_calc.PerformClick()
                                     d.c_tab0.SelectedTab = d.c_tab0_p1
                                     Assert.False(d.c_web_rel.Visible)
                                     ' Without results the report tab shows the label in place of
                                     ' the web view.
                                     Assert.True(d.c_lab_rel.Visible)
                                 End Sub)
        ' The message kept by the timer must name the missing penetrometric tests.
        Assert.Contains(Finestre.MessaggiChiusi, Function(m) m.Contains("prove penetrometriche"))
    End Sub

    <Fact>
    Public Sub Fondazione_mista_n_rig_rifiuta_0_e_accetta_3()
        Esegui(New DlgMacro01(), Sub(f)
                                     Dim d As DlgMacro01 = CType(f, DlgMacro01)
                                     ' Typing "0" in cell (0, 1) is rejected, so the cell keeps 2.
                                     DatiPaliTests.DigitaCella(d.c_conf, 0, 1, "0")
                                     Assert.Equal(2.0, d.c_conf.GriValoreNumero(0, 1))
                                     ' "3" is accepted and stored as the number 3.
                                     DatiPaliTests.DigitaCella(d.c_conf, 0, 1, "3")
                                     Assert.Equal(3.0, d.c_conf.GriValoreNumero(0, 1))
                                 End Sub)
    End Sub

    ' ------------------------------------------------------------------ geometry rules

    <Fact>
    Public Sub Sollecitazioni_da_palo_a_globale_ruotano_come_il_palo_e_tornano_indietro()
        ' beta = 90, teta = 0: the pile's x axis is the global y axis.
        Dim g As New SdcSestettoSol
        ' A rotation of 90 degrees about z maps pile x to global y and pile y to global -x: force
        ' (10, 0, 0) becomes (0, 10, 0) and moment (0, 5, 0) becomes (-5, 0, 0).
        Calcoli.soll_da_palo_a_glob(New SdcSestettoSol(10, 0, 0, 0, 5, 0), 90, 0, g)
        ' Tolleranza compares element by element within 1e-9.
        Assert.Equal({0.0, 10.0, 0.0, -5.0, 0.0, 0.0}, {g.NorX, g.NorY, g.NorZ, g.MomX, g.MomY, g.MomZ}, New Tolleranza())
        ' Any beta, teta: global to pile and back gives the forces again, and their size is kept.
        Dim s As New SdcSestettoSol(12, -7, 30, 4, 9, -2), l As New SdcSestettoSol, r As New SdcSestettoSol
        ' Arbitrary angles beta = 35 and teta = 12 are taken to the pile's axes and back.
        Calcoli.soll_da_glob_a_palo(s, 35, 12, l)
        Calcoli.soll_da_palo_a_glob(l, 35, 12, r)
        Assert.Equal({s.NorX, s.NorY, s.NorZ, s.MomX, s.MomY, s.MomZ}, {r.NorX, r.NorY, r.NorZ, r.MomX, r.MomY, r.MomZ}, New Tolleranza())
        ' A rotation keeps the size of the force: sqrt(144 + 49 + 900) = sqrt(1093), about 33.06,
        ' to 9 decimals.
        Assert.Equal(Math.Sqrt(12 ^ 2 + 7 ^ 2 + 30 ^ 2), Math.Sqrt(l.NorX ^ 2 + l.NorY ^ 2 + l.NorZ ^ 2), 9)
        ' An inclined pile (teta = 30) under an axial load only: the load has a horizontal part.
        Calcoli.soll_da_palo_a_glob(New SdcSestettoSol(0, 0, 100, 0, 0, 0), 0, 30, g)
        ' 100 along an axis tilted by 30 degrees has a horizontal part of -100 * sin 30 = -50 and
        ' a vertical part of 100 * cos 30, about 86.60.
        Assert.Equal(-50.0, g.NorX, 9)
        Assert.Equal(100 * Math.Cos(Math.PI / 6), g.NorZ, 9)
    End Sub

    ''' <summary>
    ''' Equality of doubles within 1e-9, so rotations that differ only by rounding compare equal.
    ''' </summary>
    Private Class Tolleranza
        Implements IEqualityComparer(Of Double)
        Public Overloads Function Equals(a As Double, b As Double) As Boolean Implements IEqualityComparer(Of Double).Equals
            Return Math.Abs(a - b) < 0.000000001
        End Function
        Public Overloads Function GetHashCode(v As Double) As Integer Implements IEqualityComparer(Of Double).GetHashCode
            ' Every value hashes to 0, so a comparison by hash always goes on to Equals; a hash
            ' that depended on the value would make nearly equal numbers look different.
            Return 0
        End Function
    End Class

    <Fact>
    Public Sub Forma_libera_peso_di_una_pianta_a_L_e_magrone_che_sporge_di_fmag()
        ' An L of 300 x 300 less a 150 x 150 corner, clockwise as the default outline: 67500 cm², 50 cm high.
        g_db.eo3_svuota_vertici()
        For Each v As Double() In New Double()() {New Double() {0, 0}, New Double() {0, 300}, New Double() {150, 300}, New Double() {150, 150}, New Double() {300, 150}, New Double() {300, 0}}
            g_db.eo3_aggiungi_vertice(v(0), v(1))
        Next
        ' The area is 300 * 300 - 150 * 150 = 67500 cm², so the weight is 67500 * 50 * 0.0025 =
        ' 8437.5.
        Assert.Equal(67500 * 50 * 0.0025, g_db.eo3_peso_(), 6)
        ' The centroid of the square less the missing corner: (90000 * 150 - 22500 * 225) / 67500
        ' = 125 on each axis.
        Dim c As G2dPunto = g_db.eo3_baricentro_2d_()
        Assert.Equal(125.0, c.x, 6)
        Assert.Equal(125.0, c.y, 6)
        ' The lean concrete (magrone) juts out by fmag all round, also at the inner corner.
        g_db.eo2_hmag = 10 : g_db.eo2_fmag = 20
        Dim x0, x1, y0, y1 As Double
        ' True takes in the lean concrete, which juts out 20 beyond each outer side: 0 - 20 = -20
        ' and 300 + 20 = 320.
        g_db.eo3_estremi_x(x0, x1, True)
        g_db.eo3_estremi_y(y0, y1, True)
        Assert.Equal({-20.0, 320.0, -20.0, 320.0}, {x0, x1, y0, y1}, New Tolleranza())
        ' Vertex 3 is the inner corner (150, 150); offset outward by 20, it moves into the notch,
        ' to (170, 170).
        Dim interno As G2dPunto = g_db.eo3_punto2d_(3, True)
        Assert.Equal(170.0, interno.x, 6)
        Assert.Equal(170.0, interno.y, 6)
    End Sub
End Class
