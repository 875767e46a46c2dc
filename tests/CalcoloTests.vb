Imports System.Windows.Forms
Imports ObteRo

''' <summary>The Calcolo jobs: the calculation, the results tree and its diagrams, the reports.</summary>
<Collection("Programma")>
Public Class CalcoloTests

    ''' <summary>Piles 1 and 2 of the default project on one stratigraphy of two layers: sand from 0 to
    ''' -500, clay below; the 800 long piles cross both. Two load cases, SLU and SLE (rara): Nz down and Nx on each head.</summary>
    Private Shared Sub ProgettoDuePali()
        g_db.db3_db_reset()
        g_db.db3_elimina_puntomaglia(3)
        g_db.db3_elimina_puntomaglia(2)
        g_db.tt3_aggiungi_terreno(CategoriaTerreno.Coesivo)
        g_db.db3_taglia_strato(0, 0)
        g_db.st3_strato_z0(0, 1, -500.0)
        g_db.db3_assegna_strato(0, 1, 1)
        g_db.db3_aggiungi_caso(1)
        g_db.db3_aggiungi_caso(1)
        g_db.cc2_tipo(1) = TipoCaso.Rara
        For ipm As Integer = 0 To g_db.pm2_nro - 1
            For ica As Integer = 0 To 1
                g_db.cc3_soll_pm_Nz(ica, 0, ipm, -50000.0 + 15000.0 * ica)
                g_db.cc3_soll_pm_Nx(ica, 0, ipm, 2000.0)
            Next
        Next
    End Sub

    ''' <summary>Clicks an item that runs the calculation (a menu item from its menu, a tool-bar button
    ''' where its bar draws it), waits for the execution window to end, closes it and returns the lines it listed.</summary>
    Friend Shared Function Calcola(ByVal voce As ToolStripItem) As List(Of String)
        Dim righe As New List(Of String)
        ConDialogo(Of OmniaIS.FrmMsgEsecuzioneBgt)(Sub() If voce.IsOnDropDown Then voce.PerformClick() Else ClicBarra(voce),
            Sub(d)
                Dim chiudi As Button = d.Controls.OfType(Of Panel)().SelectMany(Function(c) c.Controls.OfType(Of Button)()).First()
                Dim t0 As DateTime = DateTime.Now
                While Not chiudi.Enabled AndAlso (DateTime.Now - t0).TotalSeconds < 120
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                End While
                Application.DoEvents()
                righe.AddRange(d.Controls.OfType(Of ListBox)().First().Items.Cast(Of Object)().Select(Function(o) o.ToString()))
                ' Chiudi lies within the window, where a click reaches it.
                Assert.True(d.ClientRectangle.Contains(d.RectangleToClient(chiudi.RectangleToScreen(chiudi.ClientRectangle))))
                chiudi.PerformClick()
            End Sub)
        Return righe
    End Function

    ''' <summary>The texts of a drawing, read through its DXF export.</summary>
    Private Class TestiDisegnati
        Implements OmniaIS.ICadDxfDisegno
        Private ReadOnly m_testi As New List(Of String)
        Private ReadOnly m_livelli As New List(Of String)
        Public Property Livello As String = "0" Implements OmniaIS.ICadDxfDisegno.Livello
        Public Sub Linea(x0 As Double, y0 As Double, x1 As Double, y1 As Double, col As System.Drawing.Color) Implements OmniaIS.ICadDxfDisegno.Linea
        End Sub
        Public Sub Cerchio(x As Double, y As Double, r As Double, col As System.Drawing.Color) Implements OmniaIS.ICadDxfDisegno.Cerchio
        End Sub
        Public Sub Polilinea(pts() As OmniaIS.G2dPunto, chiusa As Boolean, col As System.Drawing.Color) Implements OmniaIS.ICadDxfDisegno.Polilinea
        End Sub
        Public Sub Testo(x As Double, y As Double, h As Double, txt As String, rot As Double, all As OmniaIS.G2d.Allineamento, col As System.Drawing.Color) Implements OmniaIS.ICadDxfDisegno.Testo
            m_testi.Add(txt)
            m_livelli.Add(Livello)
        End Sub
        Public Sub Retino(pts() As OmniaIS.G2dPunto, col As System.Drawing.Color) Implements OmniaIS.ICadDxfDisegno.Retino
        End Sub
        Friend Shared Function Di(ByVal cad As OmniaIS.CtrMiniCad) As List(Of String)
            Dim t As New TestiDisegnati
            cad.CadDisegno.Esporta(t, New OmniaIS.Cad.OpzEsportaDxf)
            Return t.m_testi
        End Function
        ''' <summary>The layer that holds the text testo.</summary>
        Friend Shared Function LivelloDi(ByVal cad As OmniaIS.CtrMiniCad, ByVal testo As String) As String
            Dim t As New TestiDisegnati
            cad.CadDisegno.Esporta(t, New OmniaIS.Cad.OpzEsportaDxf)
            Return t.m_livelli(t.m_testi.IndexOf(testo))
        End Function
    End Class

    ''' <summary>Base resistance of pile 1 in case 2 (SLE: no partial factors): qb = 9 su + sigma_v in the clay at
    ''' -800 (500 of sand, 300 of clay above, the water table off) on the base area.</summary>
    Private Shared Function QbcAttesa() As Double
        Dim sv As Double = 500 * g_db.tt2_gd(0) + 300 * g_db.tt2_gd(1)
        Return (9 * g_db.tt2_su(1, 0) + sv) * Math.PI * g_db.tc2_db0(0) ^ 2 / 4
    End Function

    Private Shared Function Errori(ByVal righe As List(Of String)) As IEnumerable(Of String)
        Return righe.Where(Function(r) r.StartsWith("Errore") OrElse r.StartsWith("Avviso"))
    End Function

    <Fact>
    Public Sub Calcola_solo_geotecnica_da_portate_che_seguono_i_parametri_dello_strato()
        ProgettoDuePali()
        Esegui(New Principale(),
            Sub(f)
                Dim p As Principale = CType(f, Principale)
                Dim righe As List(Of String) = Calcola(p.m_calc_calcolageo)
                Assert.Empty(Errori(righe))
                Assert.Equal("*** ANALISI TERMINATA ***", righe.Last())
                Assert.DoesNotContain("Verifiche strutturali.", righe)
                Dim qs0 As Double = g_ri.pm3_ver_por_QscParz_(0, 0, 0), qs1 As Double = g_ri.pm3_ver_por_QscParz_(0, 0, 1)
                Dim qb As Double = g_ri.pm3_ver_por_Qbc_(0, 0)
                Assert.True(qs0 > 0 AndAlso qs1 > 0)
                Assert.Equal(QbcAttesa(), g_ri.pm3_ver_por_Qbc_(1, 0), 6)
                For ipm As Integer = 0 To 1
                    Dim iv As Integer = g_ri.pm3_ver_ind_(0, ipm, TipoVerificaPalo.GeoCapacitaPortante)
                    Assert.Equal(qs0 + qs1 + qb, g_ri.pm3_ver_rd_(0, 0, ipm, iv), 6)
                Next
                Assert.Equal(RisultatoVerificaPalo.Nessuno, g_ri.pm3_ver_ok_(0, 0, 0, TipoVerificaPalo.CaSluMom, RisultatoVerificaPalo.Nessuno))

                ' A stiffer clay carries more on the shaft in its layer and at the base; the sand does not change.
                g_db.tt2_su(1, 0) *= 2
                Assert.Empty(Errori(Calcola(p.m_calc_calcolageo)))
                Assert.Equal(qs0, g_ri.pm3_ver_por_QscParz_(0, 0, 0), 6)
                Assert.True(g_ri.pm3_ver_por_QscParz_(0, 0, 1) > qs1)
                Assert.Equal(QbcAttesa(), g_ri.pm3_ver_por_Qbc_(1, 0), 6)
            End Sub)
    End Sub

    <Fact>
    Public Sub Calcola_tutto_dalla_barra_carica_i_pali_e_li_verifica()
        ProgettoDuePali()
        g_db.cc3_soll_pm_Nz(0, 0, 1, 50000.0)
        Esegui(New Principale(),
            Sub(f)
                Dim p As Principale = CType(f, Principale)
                Dim righe As List(Of String) = Calcola(p.c_tool_calcola)
                Assert.Empty(Errori(righe))
                Assert.Contains("Verifiche strutturali lungo il fusto.", righe)
                ' The head takes the applied load; the shaft sheds it down to the tip, and the
                ' horizontal force bends the pile below the head.
                Dim n As Integer = g_ri.tp2_prn(0)
                Dim nz = Function(k As Integer) g_ri.pm3_soll_val(g_db, 0, k, 0, 0, TipoSollecitazionePalo.NorZ)
                Assert.InRange(nz(0), -50500.0, -49500.0)
                Assert.InRange(nz(n - 1), -25000.0, 0.0)
                Assert.InRange(g_ri.pm3_soll_val(g_db, 0, 0, 0, 0, TipoSollecitazionePalo.TagX), 1500.0, 2000.0)
                Dim mmax As Double = Enumerable.Range(0, n).Max(Function(k) g_ri.pm3_soll_val(g_db, 0, k, 0, 0, TipoSollecitazionePalo.MomYAss))
                Assert.True(mmax > 2000.0 * 50)
                ' The pile's check is that of its section with the least resistance over moment (the
                ' resistance follows the axial force, so it need not be the section of largest moment).
                Dim iv As Integer = g_ri.pm3_ver_ind_(0, 0, TipoVerificaPalo.CaSluMom)
                Dim fs = Function(k As Integer) g_ri.dv3_rd_(0, 0, iv, 0, k) / g_ri.pm3_soll_val(g_db, 0, k, 0, 0, TipoSollecitazionePalo.MomYAss)
                Dim kmin As Integer = Enumerable.Range(0, n).OrderBy(fs).First()
                Assert.True(g_ri.dv3_rd_(0, 0, iv, 0, kmin) > 0)
                Assert.Equal(g_ri.pm3_soll_val(g_db, 0, kmin, 0, 0, TipoSollecitazionePalo.MomYAss), g_ri.pm3_ver_sd_(0, 0, 0, iv), 2)
                Assert.Equal(fs(kmin), g_ri.pm3_ver_fs_(0, 0, 0, iv), 6)
                ' Pile 2 pulled by 500 kN: its 8 bars of 14 mm carry As fyk / 1.15 = 482 kN, so its check fails.
                Assert.Equal(0.0, g_ri.pm3_ver_fs_(0, 0, 1, g_ri.pm3_ver_ind_(0, 1, TipoVerificaPalo.CaSluMom)))
                ' Screw piles with no shaft resistance: the tip takes the head load and the whole weight,
                ' the end elements included (each end read its weight outside the element).
                For ipm As Integer = 0 To g_db.pm2_nro - 1
                    g_db.pm2_tpa(ipm) = TipoPalo.PaloViteAcciaio
                    g_db.pm2_ipa(ipm) = 0
                    For j As Integer = 0 To g_db.st2_strnro(g_db.pm2_ist(ipm)) - 1
                        g_db.pm2_isqs(ipm, j) = 0
                    Next
                Next
                Assert.Empty(Errori(Calcola(p.c_tool_calcola)))
                Dim w As Double = g_db.tp3_peso_(TipoPalo.PaloViteAcciaio, 0, True)
                Assert.InRange(nz(g_ri.tp2_prn(0) - 1) - nz(0), -1.05 * w, -0.95 * w)
            End Sub)
    End Sub

    <Fact>
    Public Sub Crea_relazione_scrive_un_file_con_i_titoli_i_dati_e_i_risultati()
        ProgettoDuePali()
        g_db.gr2_desc = "Palificata di prova"
        g_db.tt2_vs(0) = 275.0
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "obtero_calcolo_" & Guid.NewGuid().ToString("N") & ".rtf")
        Esegui(New Principale(),
            Sub(f)
                Assert.Empty(Errori(Calcola(CType(f, Principale).m_calc_calcola)))
                ' What Crea relazione runs once the file is chosen.
                Assert.True(g_dp.SalvaRelazione(file, AddressOf Relazione.rel_crea, False, g_dp.DemoAttiva))
            End Sub)
        Dim testo As String = IO.File.ReadAllText(file)
        IO.File.Delete(file)
        Assert.StartsWith("{\rtf1", testo)
        Assert.Contains("Dati del progetto.", testo)
        Assert.Contains("Palificata di prova", testo)
        Assert.Contains("Argilla", testo)
        ' Vs, kept in m/s, under its [m/s] header.
        Assert.Contains("fs16 275\cell", testo)
        Assert.Contains("Verifiche strutturali.", testo)
        ' An unnamed case is headed by its number.
        Assert.Contains("Caso: Caso 1 - ", testo)
    End Sub

    <Fact>
    Public Sub Relazione_completa_riporta_ogni_verifica_nei_suoi_casi_un_sestetto_per_riga()
        ProgettoDuePali()
        ' The rare case gets a second sestetto.
        g_db.cc3_aggiungi_sestetti(1, 1)
        For ipm As Integer = 0 To g_db.pm2_nro - 1
            g_db.cc3_soll_pm_Nz(1, 1, ipm, -30000.0)
        Next
        Dim tipo As Integer = g_dp.ParGlo(1).ParInteger(0)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "obtero_calcolo_" & Guid.NewGuid().ToString("N") & ".rtf")
        ' Tipologia di relazione 1: the summary of each check case by case.
        g_dp.ParGlo(1).ParInteger(0) = 1
        Try
            Esegui(New Principale(),
                Sub(f)
                    Assert.Empty(Errori(Calcola(CType(f, Principale).m_calc_calcola)))
                    Assert.True(g_dp.SalvaRelazione(file, AddressOf Relazione.rel_crea, False, g_dp.DemoAttiva))
                End Sub)
        Finally
            g_dp.ParGlo(1).ParInteger(0) = tipo
        End Try
        Dim testo As String = IO.File.ReadAllText(file)
        IO.File.Delete(file)
        ' The horizontal displacement check suits the rare case (not the SLU one, by default), so its table is that case's.
        Dim i0 As Integer = testo.IndexOf("Verifica: Spostamento orizzontale} - Caso: " & g_db.cc3_nome_caso_(1, True, True))
        Assert.True(i0 >= 0)
        ' Each row has at most the five columns of the header: one row per sestetto.
        Dim righe = testo.Substring(i0, testo.IndexOf("\pard\plain\par", i0) - i0).Split({"\row"}, StringSplitOptions.None).Where(Function(r) r.Contains("\cell "))
        Assert.Equal(2 + 2 * g_db.pm2_nro, righe.Count())
        Assert.All(righe, Sub(r) Assert.InRange(r.Split({"\cell "}, StringSplitOptions.None).Length - 1, 1, 5))
    End Sub

    <Fact>
    Public Sub Ricalcola_tutto_e_crea_relazione_calcola_e_poi_chiede_dove_salvare()
        ProgettoDuePali()
        g_ri.db3_db_azzera()
        Dim chiesto As String = Nothing
        Esegui(New Principale(),
            Sub(f)
                Dim p As Principale = CType(f, Principale)
                ' The save dialog is answered Cancel (Mono shows it in a form of CommonDialog).
                Dim campo As Reflection.FieldInfo = GetType(CommonDialog).GetField("form", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim annulla As New Timer With {.Interval = 100}
                AddHandler annulla.Tick, Sub()
                                             Dim d As Form = TryCast(campo.GetValue(p.c_salvafile), Form)
                                             If d Is Nothing OrElse Not d.Visible Then Return
                                             chiesto = d.Text
                                             d.DialogResult = DialogResult.Cancel
                                         End Sub
                annulla.Start()
                Calcola(p.m_file_crearelcal)
                annulla.Stop()
            End Sub)
        Assert.Equal("Salva relazione", chiesto)
        Assert.Equal(QbcAttesa(), g_ri.pm3_ver_por_Qbc_(1, 0), 6)
    End Sub

    <Fact>
    Public Sub Relazione_portata_singolo_palo_scrive_la_relazione_del_palo_cliccato()
        ProgettoDuePali()
        Dim t0 As DateTime = DateTime.Now
        Esegui(New Principale(),
            Sub(f)
                Dim p As Principale = CType(f, Principale)
                p.m_calc_porsin.PerformClick()
                ' The case is typed in the input box of the tool bar, which shows whole while the command asks.
                Visibile(p.c_tool_inp)
                Assert.True(p.c_tool_inp_txt.Visible AndAlso p.c_tool_inp_txt.Width > 0 AndAlso p.c_tool_inp_txt.Focused)
                p.c_tool_inp_txt.Text = "2"
                GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p.c_tool_inp_txt.TextBox, {New KeyEventArgs(Keys.Enter)})
                Dim pr As New OmniaIS.G2dPunto(g_db.pm2_xpm(1), g_db.pm2_ypm(1))
                p.c_cmd_coda.DatiCadMouseClick(p.c_cad, New OmniaIS.CtrMiniCad.ISCadMouseEventArgs(pr, pr, p.c_cad.CadPuntoFormDaReale(pr.x, pr.y), MouseButtons.Left, 1))
            End Sub)
        Dim scritte = New IO.DirectoryInfo(IO.Path.GetTempPath()).GetFiles("Relazione_*.htm").Where(Function(x) x.LastWriteTime >= t0.AddSeconds(-1)).ToList()
        Assert.Single(scritte)
        Dim testo As String = IO.File.ReadAllText(scritte(0).FullName)
        scritte(0).Delete()
        Assert.Contains("Caso 2", testo)
        Assert.DoesNotContain("Caso 1", testo)
        Assert.Contains("Capacit", testo)
        ' The capacity in kN with its unit, as the report's tables give it.
        Dim qb As String = Text.RegularExpressions.Regex.Match(testo, "base Qb = ([\d.]+) kN").Groups(1).Value
        Assert.Equal(QbcAttesa() / 100, Double.Parse(qb, Globalization.CultureInfo.InvariantCulture), 2)
    End Sub

    <Fact>
    Public Sub Barra_di_disegno_mostra_i_casi_e_il_caso_scelto_cambia_i_diagrammi()
        ProgettoDuePali()
        Esegui(New Principale(),
            Sub(f)
                Dim p As Principale = CType(f, Principale)
                Calcola(p.m_calc_calcola)
                Visibile(p.c_tool_dis)
                p.c_pma.GriAttivaRiga(0)
                p.c_od_alb_sol.PerformClick()
                p.c_tool_dis_cas.SelectedIndex = 1
                Dim slu As List(Of String) = TestiDisegnati.Di(p.c_cad_det)
                p.c_tool_dis_cas.SelectedIndex = 2
                Dim rara As List(Of String) = TestiDisegnati.Di(p.c_cad_det)
                ' Only the chosen case is drawn: the axial force diagram is the SLU one, then the rara one.
                Assert.Contains("Sforzo Normale (asse Z)", rara)
                Assert.NotEqual(slu, rara)
            End Sub)
    End Sub

    <Fact>
    Public Sub Albero_dei_risultati_disegna_nella_vista_di_dettaglio_ogni_diagramma_che_nomina()
        ProgettoDuePali()
        Esegui(New Principale(),
            Sub(f)
                Dim p As Principale = CType(f, Principale)
                Calcola(p.m_calc_calcola)
                p.c_tab1.SelectedTab = p.c_tab1_cad
                ' The detail view shows the pile chosen in the grid.
                p.c_pma.GriAttivaRiga(0)
                Dim scelte As New Dictionary(Of Button, String()) From {
                    {p.c_od_alb_geo, {"Pressioni verticali"}},
                    {p.c_od_alb_sol, {"Sforzo Normale (asse Z)"}},
                    {p.c_od_alb_mob, {"Curva di mobilitazione (caso 1 SLU)", "Curva di mobilitazione (caso 2 Rara)", "Interazione cedimenti (caso 2 Rara)"}},
                    {p.c_od_alb_ver, {"C.A.: pressoflessione - Fattore di sicurezza", "C.A.: pressoflessione - Valore agente e resistente"}},
                    {p.c_od_alb_ver_fs, {"C.A.: pressoflessione - Fattore di sicurezza"}}}
                Dim titoli As String() = scelte.Values.SelectMany(Function(v) v).Distinct().ToArray()
                For Each kv In scelte
                    kv.Key.PerformClick()
                    Dim testi As List(Of String) = TestiDisegnati.Di(p.c_cad_det)
                    Assert.Equal(kv.Value, titoli.Where(Function(t) testi.Contains(t)).ToArray())
                Next
                ' Each diagram goes on its own layer, also after the pile's reinforcement is drawn.
                p.c_od_alb.Nodes.Find("c_od_nod_arm", True)(0).Checked = True
                Assert.Equal("VerifichePalo", TestiDisegnati.LivelloDi(p.c_cad_det, "C.A.: pressoflessione - Fattore di sicurezza"))
                ' Unticking a branch of the options tree takes its diagram away.
                p.c_od_alb_geo.PerformClick()
                p.c_od_alb.Nodes.Find("c_od_nod_geo", True)(0).Checked = False
                Assert.DoesNotContain("Pressioni verticali", TestiDisegnati.Di(p.c_cad_det))
                ' The titles (4% of the diagram's length high) are sized on the drawing: shown in yellow, they
                ' grow with the picture of the detail view, 4 times the pixels at twice the size.
                p.c_od_alb_sol.PerformClick()
                Dim st As OmniaIS.CadStileTesto = p.c_cad_det.CadStili.StileTesto("Sollecitazioni_Titoli1")
                st.UsaRiempimentoTesto = True
                st.RiempimentoTesto.Colore = System.Drawing.Color.Yellow
                Dim gialli = Function(n As Integer) PixelDi(p.c_cad_det.CadDisegno, n, Function(c) c.R > 200 AndAlso c.G > 200 AndAlso c.B < 100)
                Dim g1 As Integer = gialli(500), g2 As Integer = gialli(1000)
                Assert.True(g1 > 50, g1.ToString())
                Assert.InRange(g2 / g1, 3.0, 6.0)
                ' So is the pile's length ("8 m") in Armature, ParDouble(35) long as the gap left for it.
                p.c_od_alb_arm.PerformClick()
                p.c_cad_det.CadStili.StileQuota("ArmaturePalo_QuotePalo").RiempimentoTesto.Colore = System.Drawing.Color.Yellow
                g1 = gialli(500) : g2 = gialli(1000)
                Assert.InRange(g2 / g1, 3.0, 6.0)
            End Sub)
    End Sub

    ''' <summary>The vertical lines through the pile's axis (x = 0) on the pile's layer of Armature, read through the DXF export.</summary>
    Private Class AssiDisegnati
        Inherits TestiDisegnati
        Implements OmniaIS.ICadDxfDisegno
        Friend ReadOnly Estremi As New List(Of Double())
        Public Shadows Sub Linea(x0 As Double, y0 As Double, x1 As Double, y1 As Double, col As System.Drawing.Color) Implements OmniaIS.ICadDxfDisegno.Linea
            If Livello = "ArmaturePalo_Palo" AndAlso x0 = 0 AndAlso x1 = 0 Then Estremi.Add({Math.Min(y0, y1), Math.Max(y0, y1)})
        End Sub
    End Class

    <Fact>
    Public Sub Armature_senza_struttura_in_testa_l_asse_va_oltre_la_punta_e_la_testa_del_palo()
        ProgettoDuePali()
        g_db.eo2_hstr = 0
        Esegui(New Principale(),
            Sub(f)
                Dim p As Principale = CType(f, Principale)
                p.c_tab1.SelectedTab = p.c_tab1_cad
                p.c_pma.GriAttivaRiga(0)
                p.c_od_alb_arm.PerformClick()
                Dim a As New AssiDisegnati
                p.c_cad_det.CadDisegno.Esporta(a, New OmniaIS.Cad.OpzEsportaDxf)
                ' The 800 long pile, 60 wide at both ends: the axis overruns tip and head by 0.75 * 60.
                Assert.Equal({-845.0, 45.0}, Assert.Single(a.Estremi))
            End Sub)
    End Sub

    ''' <summary>The colours of the fills on the colour maps' layer, read through the DXF export.</summary>
    Private Class RiempimentiDisegnati
        Inherits TestiDisegnati
        Implements OmniaIS.ICadDxfDisegno
        Friend ReadOnly Colori As New List(Of System.Drawing.Color)
        Public Shadows Sub Retino(pts() As OmniaIS.G2dPunto, col As System.Drawing.Color) Implements OmniaIS.ICadDxfDisegno.Retino
            If Livello = "MappeColoratePali" Then Colori.Add(col)
        End Sub
    End Class

    <Fact>
    Public Sub Mappa_colora_i_cerchi_dei_pali_e_i_riquadri_della_legenda()
        ProgettoDuePali()
        Esegui(New Principale(),
            Sub(f)
                Dim p As Principale = CType(f, Principale)
                Calcola(p.m_calc_calcola)
                ' Grafica > Opzioni scale > Mappa: Sforzo normale in testa.
                p.c_od_scco.SelectedIndex = 1
                Dim r As New RiempimentiDisegnati
                p.c_cad.CadDisegno.Esporta(r, New OmniaIS.Cad.OpzEsportaDxf)
                ' A fill for each pile (its map colour, partly transparent), for the legend's box and its 13 rows.
                Assert.Equal(2 + 1 + 13, r.Colori.Count)
                ' The picture of the plan shows each of them in its colour (the piles' laid over the light plan).
                Using b As System.Drawing.Bitmap = OmniaIS.Cad.ImmagineBitmap(p.c_cad.CadDisegno, 800)
                    Dim visti As System.Drawing.Color() = Enumerable.Range(0, b.Width * b.Height).Select(Function(i) b.GetPixel(i Mod b.Width, i \ b.Width).ToArgb()).Distinct().Select(AddressOf System.Drawing.Color.FromArgb).ToArray()
                    Dim su = Function(c As Integer, a As Integer) (c * a + 255 * (255 - a)) / 255
                    Assert.All(r.Colori, Sub(c) Assert.Contains(visti, Function(v) Math.Abs(v.R - su(c.R, c.A)) + Math.Abs(v.G - su(c.G, c.A)) + Math.Abs(v.B - su(c.B, c.A)) < 20))
                End Using
            End Sub)
    End Sub
End Class
