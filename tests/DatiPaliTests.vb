Imports System.Reflection
Imports System.Windows.Forms
Imports ObteRo
Imports OmniaIS

''' <summary>
''' Dati > Tipologie di pali (with the tip and helix-tube catalogues), Sezioni, Normativa, Materiali.
''' </summary>
<Collection("Programma")>
Public Class DatiPaliTests

    ' ---- small local helpers: what a user does with keyboard and mouse ----

    ''' <summary>Types testo into cell (i, j) of a grid of the program and ends the edit, as a user does.</summary>
    Friend Shared Sub DigitaCella(ByVal gri As CtrGriStringhe, ByVal i As Integer, ByVal j As Integer, ByVal testo As String)
        ' Finds the one DataGridView inside the control; Single throws if there is none or more
        ' than one. It then goes through the grid's own edit cycle: current cell, edit control,
        ' text, EndEdit. That way the value is parsed and checked as typed text. DigitaGriglia, by
        ' contrast, writes Value straight into the cell.
        Dim g As DataGridView = gri.Controls.OfType(Of DataGridView)().Single()
        g.CurrentCell = g.Rows(i).Cells(j)
        ' BeginEdit(True) opens the editor with its text selected; if the cell cannot be edited,
        ' EditingControl stays Nothing and the next line throws.
        g.BeginEdit(True)
        g.EditingControl.Text = testo
        ' EndEdit commits the typed text, so a refused value such as "dodici" is rejected here and
        ' the stored number is kept.
        g.EndEdit()
    End Sub

    ''' <summary>Types testo into a DataGridView cell of a code or material control.</summary>
    Private Shared Sub DigitaGriglia(ByVal c As Control, ByVal i As Integer, ByVal j As Integer, ByVal testo As String)
        Dim g As DataGridView = c.Controls.OfType(Of DataGridView)().Single()
        ' No editing control is opened: the string goes straight into Value, and only handlers
        ' reacting to a value change see it.
        g.Rows(i).Cells(j).Value = testo
    End Sub

    ''' <summary>A left click on the mini-CAD at the real point (x, y).</summary>
    Private Shared Sub Clic(ByVal cad As CtrMiniCad, ByVal x As Double, ByVal y As Double)
        ' The mini-CAD's own real-to-screen mapping gives the pixel, so the CAD maps the click
        ' back to (x, y) on its current view.
        Dim p As Drawing.Point = cad.CadPuntoFormDaReale(x, y)
        ' OnMouseClick is protected, so it is reached by reflection; invoking the base-class
        ' method on cad still dispatches to any override, and raises MouseClick with one left
        ' click and no wheel delta.
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cad, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
    End Sub

    ''' <summary>Types testo into a tool-strip text box and presses Enter.</summary>
    Private Shared Sub Invio(ByVal t As ToolStripTextBox, ByVal testo As String)
        t.Text = testo
        ' The Enter key goes to the TextBox that the ToolStripTextBox hosts, after the text is
        ' already set, so key handlers read the new text.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(t.TextBox, {New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>The lowest safety factor of check tv on pile ipm in case 0.</summary>
    Private Shared Function FsMin(ByVal ipm As Integer, ByVal tv As TipoVerificaPalo) As Double
        ' A negative index means the check was not run for this pile, and the test fails with the
        ' check's name.
        Dim iver As Integer = g_ri.pm3_ver_ind_(0, ipm, tv)
        Assert.True(iver >= 0, tv.ToString() & " non calcolata")
        ' The inner call gives the first index of pm3_ver_fs_ that the program reports as the
        ' lowest factor for pile ipm in case 0. With iver, it reads that factor.
        Return g_ri.pm3_ver_fs_(0, g_ri.pm3_ver_fs_min_(g_db, ipm, 0, tv), ipm, iver)
    End Function

    ''' <summary>The default project with one SLU case: odd piles pressed, even ones pulled (500 kN), 50 kN across.</summary>
    Private Shared Sub ProgettoConCaso()
        ' Starts from the default project so that pile count and geometry are the defaults, then
        ' adds the one load case filled below.
        g_db.db3_db_reset()
        g_db.db3_aggiungi_caso(1)
        For ipm As Integer = 0 To g_db.pm2_nro - 1
            ' Indices are 0-based: index 0, 2, … (the 1st, 3rd, … pile) get +50000, index 1, 3, …
            ' get -50000; 50000 daN is the 500 kN of the summary.
            g_db.cc3_soll_pm_Nz(0, 0, ipm, If(ipm Mod 2 = 0, 50000.0, -50000.0))
            ' 5000 daN = 50 kN of horizontal force on every pile.
            g_db.cc3_soll_pm_Nx(0, 0, ipm, 5000.0)
        Next
    End Sub

    ' ---- the jobs ----

    <Fact>
    Public Sub TipologiePali_circolare_dal_menu_i_valori_digitati_vanno_in_g_db_e_il_testo_e_rifiutato()
        ' g_db is shared program state, so each test resets it before opening the main form.
        g_db.db3_db_reset()
        Esegui(New Principale(), Sub(f)
                                     ' The menu item opens FormTipoPalo as a form owned by the
                                     ' main form; Single requires exactly one open.
                                     CType(f, Principale).m_dati_tpa.PerformClick()
                                     Dim t As FormTipoPalo = f.OwnedForms.OfType(Of FormTipoPalo)().Single()
                                     Assert.Equal("8", t.c_circ_l.Text)          ' 800 cm shown in m
                                     t.c_circ_ds.Text = "80"                      ' cm
                                     ' The diameter is typed and stored in cm, with no conversion.
                                     Assert.Equal(80.0, g_db.tc2_db0(0))
                                     t.c_circ_al_cf.Text = "0.06"                 ' m
                                     ' Typed in m, stored in cm: 0.06 m × 100 = 6 cm, compared to
                                     ' 6 decimal places.
                                     Assert.Equal(6.0, g_db.tc2_al_cf(0), 6)
                                     t.c_circ_ds.Text = "abc"                     ' no number
                                     t.c_circ_ds.Text = "-5"                      ' refused by the form
                                     ' Neither "abc" nor "-5" reaches g_db: the earlier 80 stays.
                                     Assert.Equal(80.0, g_db.tc2_db0(0))
                                     DigitaCella(t.c_circ_al_cam, 0, 2, "12")     ' bars of the constant field
                                     ' Row 0, column 2 of the constant-field grid holds the bar
                                     ' count.
                                     Assert.Equal(12, g_db.tc2_al_nf(0, 0))
                                     DigitaCella(t.c_circ_al_cam, 0, 2, "dodici")
                                     Assert.Equal(12, g_db.tc2_al_nf(0, 0))
                                 End Sub)
    End Sub

    <Fact>
    Public Sub TipologiePali_micropalo_vite_e_generico_tengono_cio_che_si_digita()
        g_db.db3_db_reset()
        Esegui(New Principale(), Sub(f)
                                     CType(f, Principale).m_dati_tpa.PerformClick()
                                     Dim t As FormTipoPalo = f.OwnedForms.OfType(Of FormTipoPalo)().Single()
                                     t.c_cb_tipo.SelectedIndex = 1                ' micropile
                                     ' Halfway between tm2_din and tm2_dpr, so the value lies
                                     ' inside the range the form accepts.
                                     Dim de As Double = 0.5 * (g_db.tm2_din(0) + g_db.tm2_dpr(0))
                                     t.c_micr_de.Text = de.ToString(Globalization.CultureInfo.InvariantCulture)
                                     Assert.Equal(de, g_db.tm2_des(0), 6)
                                     ' One more than tm2_dpr lies outside that range, so the
                                     ' previous de must survive.
                                     t.c_micr_de.Text = (g_db.tm2_dpr(0) + 1).ToString(Globalization.CultureInfo.InvariantCulture)
                                     Assert.Equal(de, g_db.tm2_des(0), 6)       ' not wider than the borehole
                                     t.c_cb_tipo.SelectedIndex = 2                ' screw pile
                                     t.c_vite_lta.Text = "1.5"                    ' m
                                     ' 1.5 m becomes 150 cm.
                                     Assert.Equal(150.0, g_db.tv2_lta(0), 6)
                                     t.c_cb_tipo.SelectedIndex = 3                ' general pile
                                     t.c_gene_con.SelectedIndex = 0
                                     t.c_gene_al_cf.Text = "0.07"
                                     ' Segment 0 of pile type 0 gets 0.07 m = 7 cm.
                                     Assert.Equal(7.0, g_db.tg2_al_cf(0, 0), 6)
                                     ' Adds a second segment, index 1, which the lines below turn
                                     ' to steel.
                                     t.c_gene_con_agg.PerformClick()
                                     ' Written straight into g_db, bypassing the form, so the form
                                     ' must cope with a material it does not list.
                                     g_db.tg2_conms(0, 1) = MaterialeStrutturale.Acciaio   ' a steel segment, as a file may hold
                                     t.c_gene_con.SelectedIndex = 0
                                     ' Moving away and back makes the form reload segment 1 from
                                     ' g_db.
                                     t.c_gene_con.SelectedIndex = 1
                                     Assert.Equal(-1, t.c_gene_conms.SelectedIndex)   ' only C.A. is offered: not shown as C.A.
                                     t.c_gene_con_eli.PerformClick()              ' the last segment, selected, goes: the new last is shown
                                     ' After deleting segment 1, the one left, index 0, is
                                     ' selected and its C.A. material shows as index 0.
                                     Assert.Equal({0, 0}, {t.c_gene_con.SelectedIndex, t.c_gene_conms.SelectedIndex})
                                     ' The label counts segments from 1, so index 0 reads "Concio
                                     ' 1".
                                     Assert.Equal("Proprietà del concio selezionato (Concio 1):", t.GroupBox6.Text)
                                     g_db.tg2_tip(0) = 4                          ' screwed, the code tp3_categoria_ reads as Avvitato
                                     ' Code 4 in tg2_tip maps to Avvitato for a general pile.
                                     Assert.Equal(Geo.ModEsecPalo.Avvitato, g_db.tp3_modes_(TipoPalo.PaloGenerico, 0))
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Cataloghi_puntazze_e_tubi_elica_riempiono_il_palo_a_vite_solo_con_OK()
        g_db.db3_db_reset()
        Esegui(New Principale(), Sub(f)
                                     CType(f, Principale).m_dati_tpa.PerformClick()
                                     Dim t As FormTipoPalo = f.OwnedForms.OfType(Of FormTipoPalo)().Single()
                                     t.c_cb_tipo.SelectedIndex = 2
                                     ' Tip height before any catalogue pick, to prove that Cancel
                                     ' changes nothing.
                                     Dim h0 As Double = g_db.tv2_pth(0)
                                     ConDialogo(Of DlgCatalogoPuntazze)(Sub() t.c_vite_pt_dacat.PerformClick(),
                                                                        Sub(d)
                                                                            ' Row 1 is activated, then the dialog is closed with
                                                                            ' Cancel.
                                                                            d.c_pun.GriAttivaRiga(1)
                                                                            d.c_bt_canc.PerformClick()
                                                                        End Sub)
                                     Assert.Equal(h0, g_db.tv2_pth(0))
                                     ConDialogo(Of DlgCatalogoPuntazze)(Sub() t.c_vite_pt_dacat.PerformClick(),
                                                                        Sub(d)
                                                                            ' With c_salcus unchecked, row 1 is chosen and
                                                                            ' confirmed with OK.
                                                                            d.c_salcus.Checked = False
                                                                            d.c_pun.GriAttivaRiga(1)
                                                                            d.c_bt_ok.PerformClick()
                                                                        End Sub)
                                     ' Row 1 of the catalogue gives height 30, length 20 and 1.5
                                     ' into the screw pile's tip fields.
                                     Assert.Equal({30.0, 20.0, 1.5}, {g_db.tv2_pth(0), g_db.tv2_ptl(0), g_db.tv2_pts(0)})
                                     ' The form shows the new height in cm, the same 30 as g_db.
                                     Assert.Equal("30", t.c_vite_pth.Text)       ' cm
                                     ' Segment 0 is selected first, so the catalogue tube fills
                                     ' that segment.
                                     t.c_vite_con.SelectedIndex = 0
                                     ConDialogo(Of DlgCatalogoTubiElica)(Sub() t.c_vite_con_dacat.PerformClick(),
                                                                         Sub(d)
                                                                             d.c_salcus.Checked = False
                                                                             d.c_tce.GriAttivaRiga(2)
                                                                             d.c_bt_ok.PerformClick()
                                                                         End Sub)
                                     ' Row 2 of the helix-tube catalogue fills segment 0 with 200,
                                     ' 16.83 and 50.
                                     Assert.Equal({200.0, 16.83, 50.0}, {g_db.tv2_conh(0, 0), g_db.tv2_conde(0, 0), g_db.tv2_conds(0, 0)})
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Sezioni_aggiunge_ferri_per_punto_segmento_e_poligono_dal_minicad()
        g_db.db3_db_reset()
        Esegui(New Principale(), Sub(f)
                                     CType(f, Principale).m_dati_sez.PerformClick()
                                     Dim s As FormSezioni = f.OwnedForms.OfType(Of FormSezioni)().Single()
                                     ' The default first section starts with no bars.
                                     Assert.Equal(0, g_db.se2_nrofer(0))
                                     s.c_tool_feragg.PerformClick()               ' by point: diameter in mm, then the point
                                     ' Diameter 20 mm, stored below as 2.0 cm.
                                     Invio(s.c_tool_inp_txt, "20")
                                     Clic(s.c_cad, 0, 20)
                                     Assert.DoesNotContain("massimo", s.c_status_cmdtesto.Text)   ' the bar went in: no "full" message
                                     ' Ends the running command before the count is read.
                                     s.c_cmd_coda.ChiudiOAnnulla(True)
                                     Assert.Equal(1, g_db.se2_nrofer(0))
                                     Assert.Equal(2.0, g_db.se2_Dfer(0, 0), 6)
                                     s.c_tool_ferags.PerformClick()               ' by segment: count, diameter, two points
                                     ' "3,16": three bars of 16 mm between the two clicked points,
                                     ' so the count goes from 1 to 4.
                                     Invio(s.c_tool_inp_txt, "3,16")
                                     Clic(s.c_cad, -20, -20)
                                     Clic(s.c_cad, 20, -20)
                                     s.c_cmd_coda.ChiudiOAnnulla(True)
                                     Assert.Equal(4, g_db.se2_nrofer(0))
                                     s.c_tool_feragp.PerformClick()               ' polar: centre and a point of the circle
                                     ' Six bars of 12 mm on the circle centred at (0, 0) through
                                     ' (0, 10): 4 + 6 = 10, the last at index 9 with 1.2 cm.
                                     Invio(s.c_tool_inp_txt, "6,12")
                                     Clic(s.c_cad, 0, 0)
                                     Clic(s.c_cad, 0, 10)
                                     s.c_cmd_coda.ChiudiOAnnulla(True)
                                     Assert.Equal(10, g_db.se2_nrofer(0))
                                     Assert.Equal(1.2, g_db.se2_Dfer(0, 9), 6)
                                     ' The command was closed, so text entered now adds nothing.
                                     Invio(s.c_tool_inp_txt, "x")                 ' no command: nothing happens
                                     Assert.Equal(10, g_db.se2_nrofer(0))
                                     ' "Yes" is the answer in force while the type changes to
                                     ' index 4, which adds a section; se2_nro - 1 is that new one.
                                     Risposta = "Yes"                             ' a new polygonal section: a pasted contour (z, y) keeps its values
                                     s.c_cb_tipo.SelectedIndex = 4
                                     Risposta = "No"
                                     ' Three vertices (0,0), (40,0), (40,25), as tab-separated z,
                                     ' y rows.
                                     Incolla(s.c_poli_ver, 0, 0, "0" & vbTab & "0" & vbLf & "40" & vbTab & "0" & vbLf & "40" & vbTab & "25")
                                     ' Row 0 now holds y = 25: the contour is stored in the
                                     ' opposite order.
                                     Assert.Equal("25", s.c_poli_ver.GriValoreStringa(0, 1))       ' the contour turned the other way
                                     Assert.Equal(25.0, g_db.se2_yver(g_db.se2_nro - 1, 0, 0))
                                     ' 150 rows are more vertices than a contour holds (100): the paste is refused.
                                     Incolla(s.c_poli_ver, 0, 0, String.Join(vbLf, Enumerable.Range(1, 150).Select(Function(i) i & vbTab & "0")))
                                     ' The 150-row paste leaves the three vertices untouched.
                                     Assert.Equal(3, g_db.se2_nver(g_db.se2_nro - 1, 0))
                                     ' Emptied while the second section is chosen: the diameter typed goes to the one section left.
                                     Risposta = "Yes"
                                     ' Emptying is confirmed with "Yes", then the answer goes back
                                     ' to "No" for later prompts.
                                     s.c_bt_svu.PerformClick()
                                     Risposta = "No"
                                     Dim d As Double = g_db.se3_qs_circ_d_(0)
                                     s.c_circ_d.Text = "55"
                                     ' Typing 55 must change the diameter of section 0, the one
                                     ' left after emptying.
                                     Assert.NotEqual(d, g_db.se3_qs_circ_d_(0))
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Sezioni_da_DXF_un_triangolo_di_tre_linee_diventa_una_sezione()
        g_db.db3_db_reset()
        ' Builds an in-memory DXF: group code 0 starts an entity, 2 names the section, 8 the
        ' layer, 10/20 and 11/21 the start and end x, y.
        Dim t As New Text.StringBuilder("0" & vbLf & "SECTION" & vbLf & "2" & vbLf & "ENTITIES" & vbLf)
        ' Three LINE entities close the triangle (0,0), (40,0), (0,30).
        For Each l As Double() In {New Double() {0, 0, 40, 0}, New Double() {40, 0, 0, 30}, New Double() {0, 30, 0, 0}}
            t.AppendFormat(Globalization.CultureInfo.InvariantCulture, "0{4}LINE{4}8{4}0{4}10{4}{0}{4}20{4}{1}{4}11{4}{2}{4}21{4}{3}{4}", l(0), l(1), l(2), l(3), vbLf)
        Next
        t.Append("0" & vbLf & "ENDSEC" & vbLf & "0" & vbLf & "EOF" & vbLf)
        ' What Sezioni > DXF does once the file is chosen.
        Dim dxfl As New DXFLettoreGeometria()
        dxfl.Leggi(New IO.StringReader(t.ToString()))
        ' The call returns True when a section was made from the geometry read.
        Assert.True(g_db.se3_aggiungi_sezione_dxf_(dxfl))
        Assert.Equal(3, g_db.se2_nro)
        ' The new section is index 2, and its contour has one vertex per line: 3.
        Assert.Equal(3, g_db.se2_nver(2, 0))
    End Sub

    <Fact>
    Public Sub Normativa_un_coefficiente_cambiato_resta_in_g_db_e_abbassa_la_portata()
        ProgettoConCaso()
        ' The first run gives the reference factor, before the coefficients are changed.
        Calcoli.verifica_tutto(g_db, g_ri, New FrmMsgEsecuzioneBgt(), True)
        Dim fs0 As Double = FsMin(1, TipoVerificaPalo.GeoCapacitaPortante)
        Esegui(New Principale(), Sub(f)
                                     ConDialogo(Of DlgNormaNTC2008)(Sub() CType(f, Principale).m_dati_norm.PerformClick(),
                                                                    Sub(d)
                                                                        ' every factor of Tab. 6.4.II, column R3, doubled
                                                                        For i As Integer = 0 To 11
                                                                            ' Column 2 (R3) of rows 0 to 11 gets twice its
                                                                            ' current value, written in the current culture so
                                                                            ' the dialog reads it as a user would type it.
                                                                            DigitaGriglia(d.c_tab_c6p4pII, i, 2, (2 * d.c_tab_c6p4pII.TabDati.Valore(i, 2)).ToString(Globalization.CultureInfo.CurrentCulture))
                                                                        Next
                                                                        ' the nominal life is shown and typed in years
                                                                        Assert.Equal("50", d.c_sism_vn.Text)
                                                                        d.c_sism_vn.Text = "100"
                                                                        ' OK is what moves the dialog's values into g_db.
                                                                        d.c_bt_ok.PerformClick()
                                                                    End Sub)
                                 End Sub)
        ' The R3 bearing factor was 1.15 and is now 2 × 1.15 = 2.3.
        Assert.Equal(2.3, g_db.no2_n08_tab6p4pii_r3_gbci, 6)
        Assert.Equal(100.0, g_db.no2_n08_sism_vn, 6)
        Calcoli.verifica_tutto(g_db, g_ri, New FrmMsgEsecuzioneBgt(), True)
        ' With the bearing factor doubled, pile 1's lowest bearing factor of safety halves, to 2
        ' decimals.
        Assert.Equal(fs0 / 2, FsMin(1, TipoVerificaPalo.GeoCapacitaPortante), 2)
    End Sub

    <Fact>
    Public Sub Materiali_la_classe_scelta_da_le_resistenze_e_Annulla_la_ripristina()
        g_db.db3_db_reset()
        ' Default C25/30: fck 25 MPa = 250 daN/cm².
        Assert.Equal(250.0, g_db.no3_cls_tc_fck_(0), 6)                       ' C25/30: 25 MPa in daN/cm²
        Assert.Equal(4500.0, g_db.no3_bar_tc_fyk_(0), 6)                      ' B450C: 450 MPa
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ConDialogo(Of DlgMaterialiNTC2008)(Sub() p.m_dati_mat.PerformClick(),
                                                                        Sub(d)
                                                                            ' The class combo sits inside the material control's
                                                                            ' TableLayoutPanel; Single needs exactly one of
                                                                            ' each.
                                                                            Dim cla As ComboBox = d.c_mat_cls.Controls.OfType(Of TableLayoutPanel)().Single().Controls.OfType(Of ComboBox)().Single()
                                                                            ' The defaults shown for concrete, bar steel and
                                                                            ' structural steel.
                                                                            Assert.Equal({"C25/30", "B450C", "S275"}, New Control() {d.c_mat_cls, d.c_mat_bar, d.c_mat_acc}.Select(Function(c) c.Controls.OfType(Of TableLayoutPanel)().Single().Controls.OfType(Of ComboBox)().Single().Text))
                                                                            cla.SelectedIndex = cla.Items.IndexOf("C32/40")
                                                                            d.c_bt_ok.PerformClick()
                                                                        End Sub)
                                     ' OK applied C32/40: 32 MPa = 320 daN/cm².
                                     Assert.Equal(320.0, g_db.no3_cls_tc_fck_(0), 6)
                                     ConDialogo(Of DlgMaterialiNTC2008)(Sub() p.m_dati_mat.PerformClick(),
                                                                        Sub(d)
                                                                            Dim cla As ComboBox = d.c_mat_cls.Controls.OfType(Of TableLayoutPanel)().Single().Controls.OfType(Of ComboBox)().Single()
                                                                            cla.SelectedIndex = cla.Items.IndexOf("C45/55")
                                                                            d.c_bt_canc.PerformClick()
                                                                        End Sub)
                                 End Sub)
        ' The dialog closed with Cancel, so C45/55 never reached g_db and 320 stays.
        Assert.Equal(320.0, g_db.no3_cls_tc_fck_(0), 6)
    End Sub

End Class
