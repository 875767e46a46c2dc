Imports System.Windows.Forms
Imports ObteRo
Imports OmniaIS

''' <summary>
''' Dati menu, soil side: soil types, stratigraphies, SPT/CPT tests, calculation sheets, load cases,
''' the option dialogs and the Assegna commands, each opened from Principale's own menu item.
''' </summary>
<Collection("Programma")>
Public Class DatiTerreniTests

    ''' <summary>Clicks a menu item of p and returns the (modeless) editor form it opened.</summary>
    Private Shared Function Apri(Of T As Form)(ByVal p As Principale, ByVal voce As ToolStripMenuItem) As T
        ' PerformClick raises the item's Click as a user would. DoEvents then runs the pending
        ' window messages, so the editor the handler created is shown before it is looked for.
        voce.PerformClick()
        Application.DoEvents()
        ' Single fails the test unless exactly one visible form of type T is owned by p. This
        ' catches a menu item that opens nothing, or one that opens a second copy of an editor
        ' already open. Forms owned by other windows are ignored.
        Return Application.OpenForms.OfType(Of T)().Single(Function(f) f.Visible AndAlso f.Owner Is p)
    End Function

    ''' <summary>Types testo into cell (i, j) of a grid as a user does: edit mode, text, end of edit.</summary>
    Private Shared Sub Digita(ByVal g As CtrGriStringhe, ByVal i As Integer, ByVal j As Integer, ByVal testo As String)
        ' The CtrGriStringhe holds its DataGridView among its direct children; Single throws when
        ' there is none or more than one.
        Dim dgv As DataGridView = g.Controls.OfType(Of DataGridView)().Single()
        ' The DataGridView indexer takes the column first, so dgv(j, i) is row i, column j,
        ' matching this helper's (row, column) parameters.
        dgv.CurrentCell = dgv(j, i)
        ' A read-only cell does not enter edit mode: the typing is refused there.
        If Not dgv.BeginEdit(True) OrElse dgv.EditingControl Is Nothing Then Return
        ' The text goes into the editing control and EndEdit commits it, so the grid's own parse
        ' and validation see the value exactly as a typed one. A refused value leaves the stored
        ' data as they were, which several tests check.
        dgv.EditingControl.Text = testo
        dgv.EndEdit()
    End Sub

    ''' <summary>Picks a value in cell (i, j) as a click does (a list item or a check box).</summary>
    Private Shared Sub Scegli(ByVal g As CtrGriStringhe, ByVal i As Integer, ByVal j As Integer, ByVal valore As Object)
        Dim dgv As DataGridView = g.Controls.OfType(Of DataGridView)().Single()
        ' The cell is made current first, so handlers that read the current row and column see
        ' this cell. The value is then written without edit mode, as a list or check-box cell gets
        ' it from a click.
        dgv.CurrentCell = dgv(j, i)
        dgv(j, i).Value = valore
    End Sub

    ''' <summary>Clicks cell (i, j) of a grid with the mouse; j = -1 is the row's title.</summary>
    Private Shared Sub Clicca(ByVal g As CtrGriStringhe, ByVal i As Integer, ByVal j As Integer)
        Dim dgv As DataGridView = g.Controls.OfType(Of DataGridView)().Single()
        ' With j = -1 the rectangle is the row header's; the cell must be on screen for the
        ' rectangle to lie on it.
        Dim r As Drawing.Rectangle = dgv.GetCellDisplayRectangle(j, i, False)
        ' The press goes to the middle of the rectangle: a cell at X 40 and 100 wide is pressed at
        ' X 90. One click, no wheel delta.
        Dim a As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        ' OnMouseDown and OnMouseUp are protected, so they are called by reflection, press before
        ' release. This lets the grid run its own hit test and click handling, as for a real mouse
        ' click.
        For Each m As String In {"OnMouseDown", "OnMouseUp"}
            GetType(DataGridView).GetMethod(m, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dgv, {a})
        Next
    End Sub

    ''' <summary>Types testo into a text box and leaves it (Leave is what stores it).</summary>
    Private Shared Sub Scrivi(ByVal t As TextBox, ByVal testo As String, ByVal poi As Control)
        ' The box is focused first, so that moving the focus to poi afterwards raises its Leave.
        ' DoEvents processes the focus messages before the caller reads g_db.
        t.Focus()
        t.Text = testo
        poi.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>First control of type T inside c (depth first).</summary>
    Private Shared Function Dentro(Of T As Control)(ByVal c As Control) As T
        ' Each child is tested before its own children are searched, and a child's whole subtree
        ' is searched before the next sibling. So a match nested in an earlier child wins over a
        ' later direct child.
        For Each x As Control In c.Controls
            If TypeOf x Is T Then Return CType(x, T)
            Dim y As T = Dentro(Of T)(x)
            If y IsNot Nothing Then Return y
        Next
        ' When no control below c has type T, the result is Nothing.
        Return Nothing
    End Function

    ''' <summary>The coefficient box of a sheet editor (beside its label, above the method's data).</summary>
    Private Shared Function Coefficiente(ByVal scheda As CtrPaloScheda) As TextBox
        ' Only TextBoxes placed directly in the sheet's Panels count, and Single requires exactly
        ' one across all of them.
        Return scheda.Controls.OfType(Of Panel)().SelectMany(Function(x) x.Controls.OfType(Of TextBox)()).Single()
    End Function

    ''' <summary>
    ''' Runs azione on a new main window (as Esegui does); the editors it owns are closed at the end, as
    ''' the user would close them, which also refreshes the main window.
    ''' </summary>
    Private Shared Sub ConPrincipale(ByVal azione As Action(Of Principale))
        ' The action receives the window cast back to Principale.
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     Try
                                         azione(p)
                                     Finally
                                         ' This runs in Finally, so even after a failed assertion
                                         ' the owned editors are closed before the test ends.
                                         For Each o As Form In p.OwnedForms
                                             o.Close()
                                         Next
                                     End Try
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Tipologie_di_terreno_tengono_nome_pesi_e_valori_di_tabella()
        ' Each test starts from db3_db_reset, so g_db holds the same data every time. The
        ' Collection attribute keeps these tests from running in parallel with the other tests of
        ' "Programma", which share g_db and the open windows.
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                                     Dim t As FormTipoTerreno = Apri(Of FormTipoTerreno)(p, p.m_dati_tte)
                                     ' The sand's kind is shown by name, each kind once in the list.
                                     Dim tipo As ComboBox = t.c_tercla.Controls.OfType(Of ComboBox)().First()
                                     Assert.Equal("Terreno", tipo.Text)
                                     Assert.Equal({"NonDefinito", "Terreno", "Roccia"}, tipo.Items.Cast(Of Object)().Select(Function(o) tipo.GetItemText(o)))
                                     ' gt and c are recorded before editing, so the refused
                                     ' entries below can be shown to leave them unchanged.
                                     Dim gt As Double = g_db.tt2_gt(0)
                                     Dim c As Double = g_db.tt2_c(0, 0)
                                     ' The name is stored on Leave, hence Scrivi moves the focus
                                     ' on to the description box.
                                     Scrivi(t.c_ternom, "Limo sabbioso", t.c_terdes)
                                     ' The mechanical-data tab is selected before its boxes and
                                     ' grid are used.
                                     t.c_tab.SelectedTab = t.c_tab_mec
                                     ' A typed 19 is kept as 0.0019, a factor of 1/10000 between
                                     ' the shown and the kept value. The -1 typed next for gt is
                                     ' refused, and gt keeps its recorded value.
                                     t.c_tergd.Text = "19"
                                     t.c_tergt.Text = "-1"
                                     ' Column 1 of row 0 takes phi, kept as typed (31). The
                                     ' negative c typed into column 0 next is refused, so c stays
                                     ' as recorded.
                                     Digita(t.c_tercfi, 0, 1, "31")
                                     Digita(t.c_tercfi, 0, 0, "-0.1")
                                     Assert.Equal("Limo sabbioso", g_db.tt2_nome(0))
                                     Assert.Equal(0.0019, g_db.tt2_gd(0), 9)
                                     Assert.Equal(gt, g_db.tt2_gt(0))
                                     Assert.Equal(31.0, g_db.tt2_fi(0, 0), 9)
                                     Assert.Equal(c, g_db.tt2_c(0, 0))
                                     ' Vs, kept in m/s, is shown and typed in m/s, and shown again when the window is reopened.
                                     t.c_tab.SelectedTab = t.c_tab_alt
                                     ' Dentro finds the first Label inside the Vs box, which
                                     ' carries the unit; with the reset data the box shows 300.
                                     Assert.Equal("300 m/s", t.c_tervs.Text & " " & Dentro(Of Label)(t.c_tervs).Text)
                                     ' Unlike the name, Vs reaches g_db as soon as the text
                                     ' changes, with no Leave needed; 180 typed is kept as 180.
                                     t.c_tervs.Text = "180"
                                     Assert.Equal(180.0, g_db.tt2_vs(0), 9)
                                     t.Close()
                                     ' The closed editor is no longer visible, so Apri finds only
                                     ' the new one, which reads Vs back from g_db.
                                     Assert.Equal("180", Apri(Of FormTipoTerreno)(p, p.m_dati_tte).c_tervs.Text)
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Stratigrafie_tengono_le_quote_e_rifiutano_uno_strato_rovesciato()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                                     Dim s As FormStratigrafie = Apri(Of FormStratigrafie)(p, p.m_dati_str)
                                     ' z0 is read for stratigraphy 0 and z1 for its first layer,
                                     ' and the new bottom lies halfway between them. For example,
                                     ' z0 = 0 and z1 = -500 give -250, typed as -2.5 because the
                                     ' grid shows a hundredth of the kept value.
                                     Dim z0 As Double = g_db.st2_strz0(0, 0)
                                     Dim z1 As Double = g_db.st3_strato_z1_(0, 0)
                                     Dim nuovo As Double = (z0 + z1) / 2
                                     ' InvariantCulture writes the number with a point as the
                                     ' separator, whatever the current culture is.
                                     Digita(s.c_stra, 0, 1, (nuovo / 100).ToString(Globalization.CultureInfo.InvariantCulture))
                                     Assert.Equal(nuovo, g_db.st3_strato_z1_(0, 0), 6)
                                     ' A value 1 above z0 (100 kept units higher) would turn the
                                     ' layer upside down. It is refused, and the bottom stays at
                                     ' the midpoint.
                                     Digita(s.c_stra, 0, 1, ((z0 + 100) / 100).ToString(Globalization.CultureInfo.InvariantCulture))
                                     Assert.Equal(nuovo, g_db.st3_strato_z1_(0, 0), 6)
                                     ' The fundamental period is typed and kept in seconds.
                                     s.c_pfd.Text = "0.8"
                                     Assert.Equal(0.8, g_db.st2_pfd(0), 9)
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Stratigrafie_senza_strati_il_calcolo_finisce_senza_errore()
        g_db.db3_db_reset()
        ' A load case is added to the reset data before the calculation is run on them.
        g_db.db3_aggiungi_caso(1)
        ConPrincipale(Sub(p)
                                     Dim s As FormStratigrafie = Apri(Of FormStratigrafie)(p, p.m_dati_str)
                                     ' Elimina takes away the only layer.
                                     s.c_str_eli.PerformClick()
                                     ' The first stratigraphy now has no layers at all, the case
                                     ' the calculation must get through.
                                     Assert.Equal(0, g_db.st2_strnro(0))
                                     Dim righe As List(Of String) = CalcoloTests.Calcola(p.m_calc_calcola)
                                     ' No line of the calculation's output may start with
                                     ' "Errore", and the last line must be the end-of-analysis
                                     ' banner.
                                     Assert.DoesNotContain(righe, Function(r) r.StartsWith("Errore"))
                                     Assert.Equal("*** ANALISI TERMINATA ***", righe.Last())
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Correlazioni_del_tipo_di_terreno_mostrano_lo_strato_che_lo_usa()
        g_db.db3_db_reset()
        ' Both are written by the timer's handler while the window is open, and read by the
        ' assertions after ConPrincipale returns.
        Dim testo As String = Nothing, conEsc As Boolean
        ConPrincipale(Sub(p)
                                     Dim t As FormTipoTerreno = Apri(Of FormTipoTerreno)(p, p.m_dati_tte)
                                     ' A Windows Forms Timer ticks through the message loop,
                                     ' including the loop a modal window runs. So every 100 ms its
                                     ' handler can reach the correlations window, even while the
                                     ' click below is still showing it.
                                     Dim cerca As New Timer With {.Interval = 100}
                                     AddHandler cerca.Tick, Sub()
                                                                ' The window is recognised by the end of its title,
                                                                ' and it must be visible.
                                                                Dim d As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.Text.EndsWith("Correlazioni dalle prove"))
                                                                If d Is Nothing Then Return
                                                                ' The timer is stopped at once, so no later tick
                                                                ' handles the same window again.
                                                                cerca.Stop()
                                                                testo = d.Controls.OfType(Of Label)().Single().Text
                                                                ' ProcessDialogKey is protected, so it is called by
                                                                ' reflection with Escape. Its result, True when the
                                                                ' window handled the key, is what the final
                                                                ' assertion checks.
                                                                conEsc = CBool(GetType(Form).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d, {Keys.Escape}))
                                                                ' If Esc was not handled, the window is closed
                                                                ' directly, so the click returns and the test
                                                                ' reaches its assertions.
                                                                If Not conEsc Then d.Close()
                                                            End Sub
                                     cerca.Start()
                                     t.c_tab.SelectedTab = t.c_tab_mec
                                     t.c_tercfi_sugg.PerformClick()
                                     ' The timer is stopped here too, in case the window never
                                     ' appeared.
                                     cerca.Stop()
                                 End Sub)
        ' When the window was never found, the messages in MessaggiChiusi are joined into the
        ' failure text.
        Assert.True(testo IsNot Nothing, String.Join(" / ", MessaggiChiusi))
        ' The label names the layers that use the soil type, starting with layer 1.
        Assert.StartsWith("Strato 1:", testo)
        Assert.True(conEsc)   ' Esc closes the window
    End Sub

    <Fact>
    Public Sub Prove_SPT_tengono_i_colpi_rifiutano_oltre_100_e_salvano_JPG_e_DXF()
        g_db.db3_db_reset()
        ' A folder with a GUID name in "N" format (32 hex digits, no hyphens) keeps the exported
        ' files apart. Finally deletes it together with its contents.
        Dim cartella As String = Path.Combine(Path.GetTempPath(), "obtero-spt-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cartella)
        Try
            ConPrincipale(Sub(p)
                                         Dim s As FormProveSpt = Apri(Of FormProveSpt)(p, p.m_dati_pro_spt)
                                         ' The new test is the last one, so its index is the count
                                         ' minus one.
                                         s.c_bt_agg.PerformClick()
                                         Dim ipr As Integer = g_db.ps2_nro - 1
                                         ' Two readings, so that the diagram spans a depth.
                                         s.c_spt_agg.PerformClick()
                                         s.c_spt_agg.PerformClick()
                                         ' ipt is the last reading added.
                                         Dim ipt As Integer = g_db.ps2_ptnro(ipr) - 1
                                         ' 23 blows are kept. The 150 typed next is over 100 and
                                         ' is refused, so the reading stays 23.
                                         Digita(s.c_spt, ipt, 1, "23")
                                         Digita(s.c_spt, ipt, 1, "150")
                                         Assert.Equal(23, g_db.ps2_ptn(ipr, ipt))
                                         ' Depths and readings (ParDouble(17) high, as the bars) are sized on the drawing: 4 times the black pixels at twice the size.
                                         Dim neri = Function(n As Integer) PixelDi(s.c_cad.CadDisegno, n, Function(c) c.R < 80 AndAlso c.G < 80 AndAlso c.B < 80)
                                         Assert.InRange(neri(1000) / neri(500), 3.0, 6.0)
                                         ConFileDialog(Sub() s.c_cmcad_espjpg.PerformClick(), Path.Combine(cartella, "spt.jpg"))
                                         ConFileDialog(Sub() s.c_cmcad_espdxf.PerformClick(), Path.Combine(cartella, "spt.dxf"))
                                     End Sub)
            ' The red line of the readings runs from N = 0 on the axis at the top to N = 23 at the foot, as wide
            ' as the diagram (ParDouble(15) times its depth): in the drawing, and in the picture at its scale.
            Dim ip As Integer = g_db.ps2_nro - 1
            ' After ConPrincipale has closed the editor, the depths of the first two readings of
            ' the last test are read back; z0 - z1 is the span of the diagram.
            Dim z0 As Double = g_db.ps2_ptz(ip, 0), z1 As Double = g_db.ps2_ptz(ip, 1)
            ' The expected width is ParDouble(15) times that span: a factor of 0.5 with readings
            ' 100 apart would give 50.
            Dim largo As Double = g_dp.ParGlo(0).ParDouble(15) * (z0 - z1)
            Dim r As New DXFLettoreGeometria
            Using s As New StreamReader(Path.Combine(cartella, "spt.dxf"))
                r.Leggi(s)
            End Using
            ' The start point and the end depth must match exactly. Only the end's x, a product of
            ' doubles, gets a tolerance of 0.01.
            Assert.Contains(r.Segmenti2D, Function(l) l.p0.x = 0 AndAlso l.p0.y = z0 AndAlso Math.Abs(l.p1.x - largo) < 0.01 AndAlso l.p1.y = z1)
            Using bm As New Drawing.Bitmap(Path.Combine(cartella, "spt.jpg"))
                ' The picture's longer side is 1000 pixels, whichever way the picture is oriented.
                Assert.Equal(1000, Math.Max(bm.Width, bm.Height))
                Dim xs As New List(Of Integer), ys As New List(Of Integer)
                For x As Integer = 0 To bm.Width - 1
                    For y As Integer = 0 To bm.Height - 1
                        Dim c As Drawing.Color = bm.GetPixel(x, y)
                        ' A pixel counts as red when R is above 200 and G and B are below 60.
                        ' These thresholds are loose enough for JPEG's blurred colours.
                        If c.R > 200 AndAlso c.G < 60 AndAlso c.B < 60 Then xs.Add(x) : ys.Add(y)
                    Next
                Next
                ' The red pixels' bounding box must have a width-to-height ratio equal to largo
                ' over the span, that is ParDouble(15), to one decimal. A box 300 wide and 600
                ' high gives 0.5.
                Assert.Equal(largo / (z0 - z1), (xs.Max() - xs.Min()) / (ys.Max() - ys.Min()), 1)
            End Using
        Finally
            ' This runs even when an assertion fails, removing the folder and both exported files.
            Directory.Delete(cartella, True)
        End Try
    End Sub

    <Fact>
    Public Sub Prove_SPT_eliminare_una_prova_usata_da_un_palo_chiede_conferma()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                                     Dim s As FormProveSpt = Apri(Of FormProveSpt)(p, p.m_dati_pro_spt)
                                     s.c_bt_agg.PerformClick()
                                     ' The new test is marked in g_db as used by pile index 2, so
                                     ' deleting it raises the confirmation.
                                     g_db.pm3_aggiungi_spt(2, g_db.ps2_nro - 1)
                                     ' The warning is answered No: the test stays.
                                     MessaggiChiusi.Clear()
                                     s.c_bt_eli.PerformClick()
                                     ' The answer No keeps the count of tests at 1.
                                     Assert.Equal(1, g_db.ps2_nro)
                                     Assert.Contains(MessaggiChiusi, Function(m) m.Contains("utilizzata"))
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Prove_CPT_tengono_qc_e_rifiutano_una_quota_fuori_ordine()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                                     Dim c As FormProveCpt = Apri(Of FormProveCpt)(p, p.m_dati_pro_cpt)
                                     c.c_bt_agg.PerformClick()
                                     ' ipr is the new test, the last one. After two more points, n
                                     ' is its point count and n - 1 its last point.
                                     Dim ipr As Integer = g_db.pc2_nro - 1
                                     c.c_cpt_agg.PerformClick()
                                     c.c_cpt_agg.PerformClick()
                                     Dim n As Integer = g_db.pc2_ptnro(ipr)
                                     ' 4550 typed in the qc column is kept as 45.5, a hundredth of
                                     ' the typed value.
                                     Digita(c.c_cpt, n - 1, 1, "4550")
                                     ' The depth typed for the last point is 10 kept units above
                                     ' the previous point. With zsopra = -100 it is typed as
                                     ' "-0.9", which is out of order, so it is refused and z stays
                                     ' as recorded.
                                     Dim zsopra As Double = g_db.pc2_ptz(ipr, n - 2)
                                     Dim z As Double = g_db.pc2_ptz(ipr, n - 1)
                                     Digita(c.c_cpt, n - 1, 0, ((zsopra + 10) / 100).ToString(Globalization.CultureInfo.InvariantCulture))
                                     Assert.Equal(45.5, g_db.pc2_ptqc(ipr, n - 1), 9)
                                     Assert.Equal(z, g_db.pc2_ptz(ipr, n - 1), 9)
                                     ' a pasted table (z, qc, fs as shown) replaces the points
                                     Incolla(c.c_cpt, 0, 0, "1" & vbTab & "4550" & vbTab & "60" & vbLf & "2.5" & vbTab & "5000" & vbTab & "80")
                                     ' The second pasted row shows in row 1 as typed. g_db keeps
                                     ' 2.5 as 250 and 5000 as 50, the same scaling as single
                                     ' entries.
                                     Assert.Equal("5000", c.c_cpt.GriValoreStringa(1, 1))
                                     Assert.Equal(250.0, g_db.pc2_ptz(ipr, 1), 9)
                                     Assert.Equal(50.0, g_db.pc2_ptqc(ipr, 1), 9)
                                 End Sub)
    End Sub

    ''' <summary>Dati > Schede Qb/Qs/Ra and Tr/Ks: the sheet editor's tick and coefficient reach the sheet in g_db, and its preview follows them at once.</summary>
    <Theory>
    <InlineData("m_dati_cpo_qb")>
    <InlineData("m_dati_cpo_qs")>
    <InlineData("m_dati_cpo_ra")>
    <InlineData("m_dati_rtr_tr")>
    <InlineData("m_dati_rtr_ks")>
    Public Sub Schede_di_calcolo_tengono_metodo_attivo_e_coefficiente(ByVal voce As String)
        g_db.db3_db_reset()
        Dim attivo, conCoef As Boolean
        ConPrincipale(Sub(p)
                                     ' The menu item is read by name from Principale's non-public
                                     ' instance properties, so one test body runs for each of the
                                     ' five items.
                                     Dim mi As ToolStripMenuItem = CType(GetType(Principale).GetProperty(voce, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p), ToolStripMenuItem)
                                     ' The sheet editor is the first CtrPaloScheda inside whatever
                                     ' form the item opens.
                                     Dim scheda As CtrPaloScheda = Dentro(Of CtrPaloScheda)(Apri(Of Form)(p, mi))
                                     Dim lista As CheckedListBox = Dentro(Of CheckedListBox)(scheda)
                                     Dim coef As TextBox = Coefficiente(scheda)
                                     ' The preview label's text is taken before any change, to
                                     ' compare with the text afterwards.
                                     Dim prima As String = scheda.Controls.OfType(Of Label)().Single().Text
                                     Dim ultimo As Integer = lista.Items.Count - 1
                                     ' The last method is selected, so the editor shows its data,
                                     ' and then its tick is reversed; attivo holds the new state.
                                     lista.SelectedIndex = ultimo
                                     attivo = Not lista.GetItemChecked(ultimo)
                                     lista.SetItemChecked(ultimo, attivo)
                                     ' Ra keeps one active method and no coefficient.
                                     conCoef = coef.Enabled
                                     ' 1.25 is accepted and the -2 typed next is refused, so 1.25
                                     ' is what must be found after reopening.
                                     If conCoef Then coef.Text = "1.25" : coef.Text = "-2"
                                     Dim anteprima As String = scheda.Controls.OfType(Of Label)().Single().Text
                                     ' The sample pile's result follows the change.
                                     Assert.NotEqual(prima, anteprima)
                                     ' Closed and opened again, the editor shows what the sheet in g_db holds,
                                     ' and the preview of the sample pile what it showed at once after the change.
                                     Apri(Of Form)(p, mi).Close()
                                     scheda = Dentro(Of CtrPaloScheda)(Apri(Of Form)(p, mi))
                                     ' The reopened preview must match the one shown right after
                                     ' the change.
                                     Assert.Equal(scheda.Controls.OfType(Of Label)().Single().Text, anteprima)
                                     lista = Dentro(Of CheckedListBox)(scheda)
                                     lista.SelectedIndex = ultimo
                                     Assert.Equal(attivo, lista.GetItemChecked(ultimo))
                                     ' The box's text is parsed in the current culture, the way
                                     ' the editor shows it.
                                     If conCoef Then Assert.Equal(1.25, Double.Parse(Coefficiente(scheda).Text), 9)
                                 End Sub)
    End Sub

    ''' <summary>Picks a value for the data item nome of the method shown, as the property grid writes it.</summary>
    Private Shared Sub Imposta(ByVal g As PropertyGrid, ByVal nome As String, ByVal valore As Object)
        ' GetProperties on the shown object finds its property by name, or gives Nothing when the
        ' object has no property of that name.
        Dim pd As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(g.SelectedObject)(nome)
        If pd Is Nothing Then
            ' The grid may hold the object shown; its items carry the descriptors it edits with.
            Dim gi As GridItem = g.SelectedGridItem
            ' Climbs from the selected item up to the grid's root.
            While gi.Parent IsNot Nothing : gi = gi.Parent : End While
            ' The name is looked for two levels below the root, under each category, and Single
            ' requires exactly one item with that label.
            pd = gi.GridItems.Cast(Of GridItem)().SelectMany(Function(c) c.GridItems.Cast(Of GridItem)()).Single(Function(c) c.Label = nome).PropertyDescriptor
        End If
        ' The value is written through the descriptor to the shown object, as the grid's own
        ' editing does.
        pd.SetValue(g.SelectedObject, valore)
    End Sub

    ''' <summary>
    ''' Dati > Schede Tr: Broms' limit-load rule, edited in the sheet editor, is kept in the sheet, and the
    ''' preview of the sample pile in clay (800 long, 60 wide; su 0.4, phi 20, gamma 0.0015) follows it:
    ''' 9 su below 1.5 D, then 3 Kp sigma'v over the whole length.
    ''' </summary>
    <Fact>
    Public Sub Scheda_Tr_Broms_3_Kp_da_al_palo_di_esempio_in_argilla_la_resistenza_drenata_al_posto_di_9_su()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                          Dim fo As FormSchedeTr = Apri(Of FormSchedeTr)(p, p.m_dati_rtr_tr)
                          Dim s As CtrPaloScheda = Dentro(Of CtrPaloScheda)(fo)
                          Dim lista As CheckedListBox = Dentro(Of CheckedListBox)(s)
                          ' IndexOf gives -1 when no item is "Broms".
                          Dim i As Integer = lista.Items.IndexOf("Broms")
                          lista.SelectedIndex = i
                          lista.SetItemChecked(i, True)
                          Dim risultato = Function() As Double
                                              ' Choosing the sample soil refreshes the preview.
                                              fo.c_tool_tipostr.SelectedIndex = 0
                                              fo.c_tool_tipostr.SelectedIndex = 1
                                              Dim t As String = s.Controls.OfType(Of Label)().Single().Text
                                              ' The number after "TrcTrasl = " is taken up to the
                                              ' next space and parsed in the current culture, as
                                              ' the label prints it.
                                              Dim m = Text.RegularExpressions.Regex.Match(t, "TrcTrasl = (\S+)")
                                              Assert.True(m.Success, t)
                                              Return Double.Parse(m.Groups(1).Value, Globalization.CultureInfo.CurrentCulture)
                                          End Function
                          ' With the reset data this is expected to be 9 × 0.4 × 60 × (800 - 90) =
                          ' 153,360.
                          Dim argilla As Double = risultato()
                          Imposta(Dentro(Of PropertyGrid)(s), "MetPl", GeoPaloMetTrBroms.MetodoPl.Kp3)
                          ' The chosen rule reaches g_db at once, before the preview is read
                          ' again.
                          Assert.Equal(GeoPaloMetTrBroms.MetodoPl.Kp3, g_db.tr2_broms_mpl(0))
                          ' The expected value is now 3 × tan²55° × 0.0015 × 60 × 800² / 2 ≈ 3 ×
                          ' 2.0396 × 0.0015 × 60 × 320,000 ≈ 176,222.
                          Dim drenato As Double = risultato()
                          ' 9 su D (L - 1.5 D), then 3 Kp gamma D L^2 / 2 with Kp = tan^2(45 + phi / 2).
                          Assert.InRange(argilla / (9 * 0.4 * 60 * (800 - 1.5 * 60)), 0.99, 1.01)
                          Assert.InRange(drenato / (3 * Math.Tan(Math.PI * 55 / 180) ^ 2 * 0.0015 * 60 * 800 ^ 2 / 2), 0.99, 1.01)
                      End Sub)
    End Sub

    ''' <summary>
    ''' Dati > Schede Qs, alpha method: above 200 kN/m² of su a driven precast pile takes the alpha
    ''' the sheet gives for its material, so pile 1 in a stiff clay shows twice the shaft resistance
    ''' when that alpha is doubled.
    ''' </summary>
    <Fact>
    Public Sub Scheda_Qs_alfa_oltre_200_kPa_segue_il_valore_del_materiale()
        g_db.db3_db_reset()
        ' A cohesive soil type is added, and db3_assegna_strato and tt2_su then set up the stiff
        ' clay: su becomes 2.5 in the units g_db keeps.
        g_db.tt3_aggiungi_terreno(CategoriaTerreno.Coesivo)
        g_db.db3_assegna_strato(0, 0, 1)
        g_db.tt2_su(1, 0) = 2.5
        ConPrincipale(Sub(p)
                          Dim fo As FormSchedeQs = Apri(Of FormSchedeQs)(p, p.m_dati_cpo_qs)
                          ' Index 1 of the bar puts pile 1 of the project in place of the sample
                          ' pile.
                          fo.c_tool_ipm.SelectedIndex = 1
                          Dim s As CtrPaloScheda = Dentro(Of CtrPaloScheda)(fo)
                          Dim lista As CheckedListBox = Dentro(Of CheckedListBox)(s)
                          ' Only Alfa stays ticked, so Qsc depends on that method alone.
                          For i As Integer = 0 To lista.Items.Count - 1
                              lista.SetItemChecked(i, CStr(lista.Items(i)) = "Alfa")
                          Next
                          lista.SelectedIndex = lista.Items.IndexOf("Alfa")
                          ' Qsc is read from the preview label on each call: the number up to the
                          ' next space, in the current culture.
                          Dim qs = Function() Double.Parse(Text.RegularExpressions.Regex.Match(s.Controls.OfType(Of Label)().Single().Text, "Qsc = (\S+)").Groups(1).Value, Globalization.CultureInfo.CurrentCulture)
                          Dim qs1 As Double = qs()
                          Imposta(Dentro(Of PropertyGrid)(s), "MetInf2AlfaClsPre", 0.9)
                          Assert.Equal(0.9, g_db.qs2_malfa_mi2acp(0), 9)
                          ' Setting the precast alpha to 0.9 must make Qsc twice as large, within
                          ' 0.05 %.
                          Assert.InRange(qs() / qs1, 1.999, 2.001)
                      End Sub)
    End Sub

    ''' <summary>Dati > Schede Qs: a pile whose stratigraphy lost its only layer is chosen in the bar; no layer is shown.</summary>
    <Fact>
    Public Sub Scheda_Qs_un_palo_su_una_stratigrafia_senza_strati_si_sceglie_nella_barra()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                          ' Elimina on the stratigraphy editor leaves stratigraphy 0 with no
                          ' layers.
                          Apri(Of FormStratigrafie)(p, p.m_dati_str).c_str_eli.PerformClick()
                          Assert.Equal(0, g_db.st2_strnro(0))
                          Dim fo As FormSchedeQs = Apri(Of FormSchedeQs)(p, p.m_dati_cpo_qs)
                          fo.c_tool_ipm.SelectedIndex = 1
                          ' With pile 1 chosen, the layer box has no selection (-1), since there
                          ' is no layer to show.
                          Assert.Equal(-1, fo.c_tool_istr.SelectedIndex)
                      End Sub)
    End Sub

    <Fact>
    Public Sub Finestre_dei_dati_mostrano_menu_e_barre_Calcola_calcola_e_Esci_le_chiude()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                          ' The twelve editors of the Dati menu are opened one after another. Each
                          ' must be hidden by Esci before the next Apri, which would otherwise
                          ' find two visible owned forms.
                          For Each voce As ToolStripMenuItem In {p.m_dati_tpa, p.m_dati_sez, p.m_dati_cas, p.m_dati_tte, p.m_dati_str, p.m_dati_pro_spt, p.m_dati_pro_cpt, p.m_dati_cpo_qb, p.m_dati_cpo_qs, p.m_dati_cpo_ra, p.m_dati_rtr_tr, p.m_dati_rtr_ks}
                              Dim w As Form = Apri(Of Form)(p, voce)
                              ' The menu and the tool bars are in the top panel of the first
                              ' ToolStripContainer in the window.
                              Dim barre As ToolStripPanel = Dentro(Of ToolStripContainer)(w).TopToolStripPanel
                              For Each b As ToolStrip In barre.Controls.OfType(Of ToolStrip)().Where(Function(x) x.Visible)
                                  Visibile(b)
                              Next
                              ' Esci is looked for among the drop-down items of each top-level
                              ' menu of the window's single MenuStrip.
                              Assert.Contains("Esci", barre.Controls.OfType(Of MenuStrip)().Single().Items.OfType(Of ToolStripMenuItem)().SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripMenuItem)()).Select(Function(m) m.Text))
                              ' The tool-bar buttons are clicked where the bar draws them; Calcola runs the calculation.
                              Dim pulsanti = barre.Controls.OfType(Of ToolStrip)().SelectMany(Function(b) b.Items.Cast(Of ToolStripItem)()).ToList()
                              ' Editors without a Calcola button skip the calculation check.
                              Dim calcola As ToolStripItem = pulsanti.SingleOrDefault(Function(b) b.Name = "c_tool_calcola")
                              If calcola IsNot Nothing Then Assert.Contains("Verifiche strutturali lungo il fusto.", CalcoloTests.Calcola(calcola))
                              ClicBarra(pulsanti.Single(Function(b) b.Name = "c_tool_esci"))
                              ' Esci must hide the editor; the editor's Name is the failure
                              ' message.
                              Assert.False(w.Visible, w.Name)
                          Next
                      End Sub)
    End Sub

    <Fact>
    Public Sub Scheda_Qb_calcola_l_anteprima_con_la_prova_SPT_e_sul_palo_scelti_nella_barra()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                          Dim s As FormSchedeQb = Apri(Of FormSchedeQb)(p, p.m_dati_cpo_qb)
                          Visibile(s.c_tool)
                          ' The SPT toggle, last but one on the bar, adds the sample test to the sample pile's data.
                          Dim spt As Boolean = s.c_tool_usaspt.Checked
                          ClicBarra(s.c_tool_usaspt)
                          Assert.Equal(Not spt, s.c_tool_usaspt.Checked)
                          ' Turned on, the toggle gives the sample pile's data test number 1;
                          ' turned off, 0.
                          Assert.Equal(If(spt, 0, 1), s.c_sqb.QbDatiPalo.ProvaSPTNumero)
                          ' Index 1 of the bar picks pile 1 of the project.
                          s.c_tool_ipm.SelectedIndex = 1
                          ' Pile 1 of the project takes the place of the sample pile, whose type can no longer be chosen.
                          Assert.IsNotType(Of PrxPaloEsempio)(s.c_sqb.QbDatiPalo.Palo)
                          Assert.False(s.c_tool_tipopal.Enabled)
                      End Sub)
    End Sub

    <Fact>
    Public Sub Casi_di_carico_tengono_nome_e_Nz_e_la_tabella_bloccata_rifiuta()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                          Dim c As FormCasi = Apri(Of FormCasi)(p, p.m_dati_cas)
                          ' The tables open locked.
                          c.c_blctab.Checked = False
                          c.c_cas_agg.PerformClick()
                          ' The added case is the last one.
                          Dim icas As Integer = g_db.cc2_nro - 1
                          ' The main window lists the new case at once.
                          Assert.Equal(g_db.cc2_nro + 1, p.c_tool_dis_cas.Items.Count)
                          Digita(c.c_cas, icas, 0, "Vento")
                          ' -1.205 typed is kept as -120.5, a hundred times the shown value.
                          Digita(c.c_ses_pm, 0, 2, "-1.205")
                          ' Once locked again, the table refuses 999, so Nz stays -120.5.
                          c.c_blctab.Checked = True
                          Digita(c.c_ses_pm, 0, 2, "999")
                          Assert.Equal("Vento", g_db.cc2_nome(icas))
                          Assert.Equal(-120.5, g_db.cc3_soll_pm_Nz_(icas, 0, 0), 9)
                      End Sub)
    End Sub

    <Fact>
    Public Sub Casi_di_carico_Ctrl_V_su_una_cella_modificabile_incolla_la_tabella()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                          Dim c As FormCasi = Apri(Of FormCasi)(p, p.m_dati_cas)
                          c.c_blctab.Checked = False
                          c.c_cas_agg.PerformClick()
                          ' Four piles, one sextet: point, sextet, Nz..Mz a row in kN as shown (Nz 100..400, Nx 10), pasted on Nz of the first pile.
                          Incolla(c.c_ses_pm, 0, 2, String.Join(vbLf, Enumerable.Range(1, 4).Select(Function(i) i & vbTab & "1" & vbTab & (100 * i) & vbTab & "0" & vbTab & "0" & vbTab & "10" & vbTab & "0" & vbTab & "0")))
                          ' The fields land in their own columns, the third in column 2 and the
                          ' sixth in column 5, and show as pasted.
                          Assert.Equal({"100", "10"}, {c.c_ses_pm.GriValoreStringa(0, 2), c.c_ses_pm.GriValoreStringa(0, 5)})
                          ' g_db keeps a hundred times the shown value: Nz of 100 and 400 for the
                          ' first and fourth piles becomes 10000 and 40000, and Nx of 10 becomes
                          ' 1000.
                          Assert.Equal({10000.0, 40000.0, 1000.0}, {g_db.cc3_soll_pm_Nz_(0, 0, 0), g_db.cc3_soll_pm_Nz_(0, 0, 3), g_db.cc3_soll_pm_Nx_(0, 0, 0)})
                      End Sub)
    End Sub

    <Fact>
    Public Sub Proponi_casi_sostituisce_i_casi_con_quelli_scelti()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                          Dim c As FormCasi = Apri(Of FormCasi)(p, p.m_dati_cas)
                          c.c_blctab.Checked = False
                          c.c_cas_agg.PerformClick()
                          c.c_cas_agg.PerformClick()
                          ' Yes answers the confirmation asked when the list is emptied. It is set
                          ' back to No right after, the answer the later steps expect.
                          Finestre.Risposta = "Yes"
                          c.c_cas_svu.PerformClick()
                          Finestre.Risposta = "No"
                          ConDialogo(Of DlgProponiCasi)(Sub() c.c_cas_pre.PerformClick(),
                                                        Sub(d)
                                                            ' All six kinds are unticked first, so only those
                                                            ' ticked next are proposed.
                                                            For Each cb As CheckBox In {d.c_cb_slustr, d.c_cb_slugeo, d.c_cb_slu_sismici, d.c_cb_slerara, d.c_cb_slefreq, d.c_cb_sleqper}
                                                                cb.Checked = False
                                                            Next
                                                            d.c_cb_slustr.Checked = True
                                                            ' Structural SLU gets three sextets; c_cb_elicas is
                                                            ' also ticked before OK.
                                                            d.c_ns_slustr.Value = 3
                                                            d.c_cb_sleqper.Checked = True
                                                            d.c_cb_elicas.Checked = True
                                                            d.c_bt_ok.PerformClick()
                                                        End Sub)
                          ' Two cases result: SLU with three sextets first, then the
                          ' quasi-permanent one.
                          Assert.Equal(2, g_db.cc2_nro)
                          Assert.Equal(TipoCaso.SLU, g_db.cc2_tipo(0))
                          Assert.Equal(3, g_db.cc2_nses(0))
                          Assert.Equal(TipoCaso.Quasi_Permamente, g_db.cc2_tipo(1))
                          Assert.Equal(2, c.c_cas.GriNumRig)
                          ' Again the main window's list holds one item more than the two cases.
                          Assert.Equal(3, p.c_tool_dis_cas.Items.Count)
                          ' A click on the second case shows its sextet, one a pile, also when that row was the last picked before emptying the list.
                          Clicca(c.c_cas, 1, 0)
                          ' Four rows come from four piles with one sextet each.
                          Assert.Equal(4, c.c_ses_pm.GriNumRig)
                          ' A click on the first row's title picks the first case, three sextets a pile.
                          Clicca(c.c_cas, 0, -1)
                          ' Twelve rows: four piles times the first case's three sextets.
                          Assert.Equal(12, c.c_ses_pm.GriNumRig)
                      End Sub)
    End Sub

    <Fact>
    Public Sub Liquefazione_Idriss_chiede_una_prova_prima_di_chiudere()
        g_db.db3_db_reset()
        ' Written inside the dialog and read after it has closed.
        Dim aperta As Boolean
        ConPrincipale(Sub(p)
                          ConDialogo(Of DlgOpzioniLiquefazione)(Sub() p.m_dati_liq.PerformClick(),
                                                                Sub(d)
                                                                    ' The second method is chosen with neither SPT nor
                                                                    ' CPT ticked, the state the OK warning is about.
                                                                    d.c_liq_mcal_2.Checked = True
                                                                    d.c_liq_mcal_2_spt.Checked = False
                                                                    d.c_liq_mcal_2_cpt.Checked = False
                                                                    ' 15 is accepted and the 0 typed next is refused, so
                                                                    ' 1500, a hundred times 15, is kept.
                                                                    d.c_liq_zmax.Text = "15"
                                                                    d.c_liq_zmax.Text = "0"
                                                                    ' Without SPT or CPT the warning is answered No: the dialog stays.
                                                                    MessaggiChiusi.Clear()
                                                                    d.c_bt_ok.PerformClick()
                                                                    ' Still visible after OK means the warning kept the
                                                                    ' dialog open.
                                                                    aperta = d.Visible
                                                                    d.c_liq_mcal_2_spt.Checked = True
                                                                    ' With SPT ticked, the second OK closes the dialog
                                                                    ' and stores the choices checked below.
                                                                    d.c_bt_ok.PerformClick()
                                                                End Sub)
                      End Sub)
        Assert.True(aperta)
        Assert.Contains(MessaggiChiusi, Function(m) m.Contains("Idriss"))
        Assert.Equal(OmniaIS.Geo.MCalLiquefazione.Idriss, g_db.vv2_liq_mcal)
        Assert.True(g_db.vv2_liq_1_crr_spt)
        Assert.Equal(1500.0, g_db.vv2_liq_zmax, 9)
    End Sub

    <Fact>
    Public Sub Interazione_cinematica_tiene_il_coefficiente_e_Annulla_ripristina()
        g_db.db3_db_reset()
        ' Read from the second dialog and checked after both dialogs have closed.
        Dim delta As Double
        ConPrincipale(Sub(p)
                          ConDialogo(Of DlgOpzioniInterazioneCinematica)(Sub() p.m_dati_ici.PerformClick(),
                                                                         Sub(d)
                                                                             d.c_ici_mcal_1.Checked = True
                                                                             d.c_ici_mcal_1_fri1.Checked = True
                                                                             ' 1.3 is accepted and the 0 typed next is refused.
                                                                             d.c_ici_mcal_1_fri1_delta.Text = "1.3"
                                                                             d.c_ici_mcal_1_fri1_delta.Text = "0"
                                                                             d.c_ici_ndmom.Text = "4"
                                                                             d.c_bt_ok.PerformClick()
                                                                         End Sub)
                          ConDialogo(Of DlgOpzioniInterazioneCinematica)(Sub() p.m_dati_ici.PerformClick(),
                                                                         Sub(d)
                                                                             ' The reopened dialog shows the delta kept by the
                                                                             ' first OK.
                                                                             delta = d.c_ici_mcal_1_fri1_delta.NumValore
                                                                             d.c_ici_mcal_0.Checked = True
                                                                             d.c_ici_ndmom.Text = "9"
                                                                             ' Annulla comes after the method and the moments
                                                                             ' have been changed, so the values of the first OK
                                                                             ' must remain: MetodoV2, friction 1 and 4 moments.
                                                                             d.c_bt_canc.PerformClick()
                                                                         End Sub)
                      End Sub)
        Assert.Equal(1.3, delta, 9)
        Assert.Equal(OmniaIS.Geo.MCalPaloIntCinematica.MetodoV2, g_db.vv2_ici_mcal)
        Assert.Equal(1, g_db.vv2_ici_1_fri)
        Assert.Equal(4.0, g_db.vv2_ici_ndmom, 9)
    End Sub

    <Fact>
    Public Sub Carico_critico_tiene_metodo_e_fattore_di_sicurezza()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                          ConDialogo(Of DlgOpzioniCaricoCritico)(Sub() p.m_dati_cpu.PerformClick(),
                                                                 Sub(d)
                                                                     d.c_ccr_mcal_1.Checked = True
                                                                     ' 2.5 is kept and the -1 typed next is refused;
                                                                     ' choice 1 of the method is stored as Timoshenko.
                                                                     d.c_ccr_fs.Text = "2.5"
                                                                     d.c_ccr_fs.Text = "-1"
                                                                     d.c_bt_ok.PerformClick()
                                                                 End Sub)
                      End Sub)
        Assert.Equal(MCalCaricoCritico.Timoshenko, g_db.vv2_ccr_mcal)
        Assert.Equal(2.5, g_db.vv2_ccr_fspk, 9)
    End Sub

    <Fact>
    Public Sub Assegna_palo_e_stratigrafia_sceglie_la_stratigrafia_del_palo()
        g_db.db3_db_reset()
        ' A second stratigraphy gives the stratigraphy column a second item to choose.
        g_db.db3_aggiungi_stratigrafia()
        ConPrincipale(Sub(p)
                          ConDialogo(Of DlgAssegnaPalStr)(Sub() p.m_dati_ass_pes.PerformClick(),
                                                          Sub(d)
                                                              ' Row 1 takes item 1 of the column's list, so pile
                                                              ' index 1 uses stratigraphy 1 while pile 0 keeps 0.
                                                              Scegli(d.c_ass, 1, 1, d.c_ass.GriTitoloColonne(1).TipoDatoElenco(1))
                                                              d.c_bt_ok.PerformClick()
                                                          End Sub)
                          ' Closed with the window's close box: the choice made meanwhile is undone.
                          ConDialogo(Of DlgAssegnaPalStr)(Sub() p.m_dati_ass_pes.PerformClick(),
                                                          Sub(d)
                                                              ' Item 0 is chosen and the dialog is then closed by
                                                              ' its close box, which must not keep the change.
                                                              Scegli(d.c_ass, 1, 1, d.c_ass.GriTitoloColonne(1).TipoDatoElenco(0))
                                                              d.Close()
                                                          End Sub)
                      End Sub)
        Assert.Equal(1, g_db.pm2_ist(1))
        Assert.Equal(0, g_db.pm2_ist(0))
    End Sub

    <Fact>
    Public Sub Assegna_prove_spunta_la_prova_e_Annulla_la_ripristina()
        g_db.db3_db_reset()
        ' An SPT test is added, so the grid has a column to tick.
        g_db.db3_aggiungi_provaspt()
        ConPrincipale(Sub(p)
                          ConDialogo(Of DlgAssegnaProve)(Sub() p.m_dati_ass_pro.PerformClick(),
                                                         Sub(d)
                                                             ' Row 2, column 0 gives pile index 2 the test. The
                                                             ' second dialog unticks it and is cancelled, so the
                                                             ' test stays ticked, while pile 1 never gets it.
                                                             Scegli(d.c_ass_spt, 2, 0, True)
                                                             d.c_bt_ok.PerformClick()
                                                         End Sub)
                          ConDialogo(Of DlgAssegnaProve)(Sub() p.m_dati_ass_pro.PerformClick(),
                                                         Sub(d)
                                                             Scegli(d.c_ass_spt, 2, 0, False)
                                                             d.c_bt_canc.PerformClick()
                                                         End Sub)
                      End Sub)
        Assert.True(g_db.pm3_provaspt_utilizzata_(2, 0))
        Assert.False(g_db.pm3_provaspt_utilizzata_(1, 0))
    End Sub

    <Fact>
    Public Sub Assegna_schede_da_a_uno_strato_una_scheda_dell_utente()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                          ConDialogo(Of DlgAssegnaSchede)(Sub() p.m_dati_ass_scc.PerformClick(),
                                                          Sub(d)
                                                              ' Item 0 is the predefined sheet, item 1 the first sheet of the project.
                                                              Scegli(d.c_ass_qbqs, 0, 0, d.c_ass_qbqs.GriTitoloColonne(0).TipoDatoElenco(1))
                                                              d.c_bt_ok.PerformClick()
                                                          End Sub)
                      End Sub)
        Assert.Equal(0, g_db.pm2_isqb(0, 0))
        Assert.Equal(-1, g_db.pm2_isqs(0, 0))
    End Sub

    ''' <summary>
    ''' A sheet of Dati > Schede Ks dropped on pile 2 of the plan (the data the list's drag carries, let go
    ''' over the pile) opens DlgAssegnaSchedaPunto for that pile and sheet; OK gives it to the ticked layer.
    ''' </summary>
    <Fact>
    Public Sub Scheda_trascinata_su_un_palo_va_agli_strati_spuntati()
        g_db.db3_db_reset()
        ConPrincipale(Sub(p)
                          ' The Ks editor's list supplies the sheet to drop.
                          Dim lista As ListBox = Apri(Of FormSchedeKs)(p, p.m_dati_rtr_ks).c_lstsks
                          Dim dati As New DataObject()
                          ' The item is stored under the type PrxLstSchedaCalcolo, the way the
                          ' list's drag carries it.
                          dati.SetData(GetType(PrxLstSchedaCalcolo), lista.Items(0))
                          ' The plan position of pile index 1 is turned into form coordinates by
                          ' the drawing and then into screen coordinates, which DragEventArgs
                          ' carries.
                          Dim q As Drawing.Point = p.c_cad.PointToScreen(p.c_cad.CadPuntoFormDaReale(g_db.pm2_xpm(1), g_db.pm2_ypm(1)))
                          ' OnDragDrop is protected, so it is invoked by reflection on the drawing
                          ' control.
                          Dim rilascia As Reflection.MethodInfo = GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                          ' Key state 1 is the left mouse button held, as during a drag; Copy is
                          ' both the allowed effect and the chosen one.
                          ConDialogo(Of DlgAssegnaSchedaPunto)(Sub() rilascia.Invoke(p.c_cad, {New DragEventArgs(dati, 1, q.X, q.Y, DragDropEffects.Copy, DragDropEffects.Copy)}),
                                                               Sub(d)
                                                                   ' Row 0, column 2 ticks the first layer for the
                                                                   ' dropped sheet.
                                                                   Scegli(d.c_sch, 0, 2, True)
                                                                   d.c_bt_ok.PerformClick()
                                                               End Sub)
                      End Sub)
        ' Pile index 1, layer 0 gets Ks sheet 0, while pile 0 keeps -1.
        Assert.Equal(0, g_db.pm2_isks(1, 0))
        Assert.Equal(-1, g_db.pm2_isks(0, 0))
    End Sub

    <Fact>
    Public Sub Schede_predefinite_verticali_tengono_la_scelta()
        g_db.db3_db_reset()
        Dim ultima As Integer
        ConPrincipale(Sub(p)
                          ConDialogo(Of DlgSchedePredefiniteVe)(Sub() p.m_dati_cpo_scpr.PerformClick(),
                                                                Sub(d)
                                                                    ' ultima is the last item; the check that it is
                                                                    ' above 0 makes sure the pick is not the first item.
                                                                    ultima = d.c_qs_tri_coe.Items.Count - 1
                                                                    d.c_qs_tri_coe.SelectedIndex = ultima
                                                                    d.c_bt_ok.PerformClick()
                                                                End Sub)
                      End Sub)
        Assert.True(ultima > 0)
        Assert.Equal(ultima, g_db.sd2_qs_tri_coe)
    End Sub

    <Fact>
    Public Sub Schede_predefinite_orizzontali_Annulla_ripristina()
        g_db.db3_db_reset()
        Dim prima As Integer = g_db.sd2_ks_mic_roc
        ConPrincipale(Sub(p)
                          ConDialogo(Of DlgSchedePredefiniteOr)(Sub() p.m_dati_rtr_scpr.PerformClick(),
                                                                Sub(d)
                                                                    ' The pick differs from the current value: the last
                                                                    ' item when the current value is 0, otherwise the
                                                                    ' first item.
                                                                    d.c_ks_mic_roc.SelectedIndex = If(prima = 0, d.c_ks_mic_roc.Items.Count - 1, 0)
                                                                    d.c_bt_canc.PerformClick()
                                                                End Sub)
                      End Sub)
        ' Annulla leaves the recorded value in g_db.
        Assert.Equal(prima, g_db.sd2_ks_mic_roc)
    End Sub

    <Fact>
    Public Sub Assegna_schede_predefinite_solo_se_confermato()
        g_db.db3_db_reset()
        ' The first layer is given user sheet 0, so a later change to the predefined sheet (-1)
        ' can be seen.
        g_db.pm2_isqb(0, 0) = 0
        ConPrincipale(Sub(p)
                          ' With the default answer No, the command changes nothing.
                          p.m_dati_ass_wizmet.PerformClick()
                          Assert.Equal(0, g_db.pm2_isqb(0, 0))
                          Finestre.Risposta = "Yes"
                          Try
                              ' Answered Yes, the command sets -1. Finally restores No even if the
                              ' click throws.
                              p.m_dati_ass_wizmet.PerformClick()
                          Finally
                              Finestre.Risposta = "No"
                          End Try
                      End Sub)
        Assert.Equal(-1, g_db.pm2_isqb(0, 0))
    End Sub

End Class
