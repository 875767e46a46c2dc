Imports System.Windows.Forms
Imports ObteRo

''' <summary>File and Strumenti menus of the main window, the command line, the unit conventions.</summary>
<Collection("Programma")>
Public Class FileStrumentiTests
    Implements IDisposable

    Private ReadOnly m_dir As String = Path.Combine(Path.GetTempPath(), "obtero_file_" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' xUnit creates a new instance for each test, so this runs before every test. It resets g_db
    ''' and g_ri and clears the file name and modified flag, so each test starts from the default
    ''' project. Later asserts rely on that project having four mesh points.
    ''' </summary>
    Public Sub New(prg As ProgrammaAvviato)
        Directory.CreateDirectory(m_dir)
        g_db.db3_db_reset()
        g_ri.db3_db_azzera()
        g_dp.NomeFile = String.Empty
        g_dp.DatiModificati = False
    End Sub

    ''' <summary>
    ''' Runs after each test. It clears the file name and modified flag before deleting m_dir, so no
    ''' later test is left with g_dp pointing at a file inside the deleted folder. The True argument
    ''' deletes the folder together with every file the test saved in it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        g_dp.NomeFile = String.Empty
        g_dp.DatiModificati = False
        Directory.Delete(m_dir, True)
    End Sub

    ''' <summary>The default project with a fifth pile on a second stratigraphy and a load case of two sextets.</summary>
    Private Shared Sub PreparaProgetto()
        ' The test requires the call to return 0. The point is appended, so on the default
        ' four-point project its index becomes 4 (pm2_nro - 1).
        Assert.Equal(0, g_db.db3_aggiungi_puntomaglia(250.5, -120.25))
        Dim ipm As Integer = g_db.pm2_nro - 1
        ' The literal holds embedded double quotes (doubled in VB source), so the round trip
        ' checks that quotes inside names survive saving and reopening.
        g_db.pm2_nome(ipm) = "P5 ""nord"""
        g_db.pm2_beta(ipm) = 12.5
        ' A new stratigraphy gets two layers. The pile is then bound to it through pm2_ist, and
        ' the round trip checks that this link still points at the last stratigraphy.
        g_db.st3_aggiungi_stratigrafia()
        Dim ist As Integer = g_db.st2_nro - 1
        g_db.st3_aggiungi_strato(ist)
        g_db.st3_aggiungi_strato(ist)
        ' A value no default holds, so finding it after Apri proves it came from the file.
        g_db.st2_strz1(ist) = -2150.0
        g_db.pm2_ist(ipm) = ist
        ' Sextet 1 gets Nz and sextet 0 gets Mx, so both sextets of the new case are written.
        ' -1234.5678 keeps four decimals and 0.1 has no exact binary form, which tests that
        ' numbers are written with full precision.
        g_db.db3_aggiungi_caso(2)
        g_db.cc2_nome(g_db.cc2_nro - 1) = "SLU sisma"
        g_db.cc3_soll_pm_Nz(g_db.cc2_nro - 1, 1, ipm, -1234.5678)
        g_db.cc3_soll_pm_Mx(g_db.cc2_nro - 1, 0, ipm, 0.1)
    End Sub

    <Fact>
    Public Sub Salva_con_nome_Nuovo_Apri_ridanno_il_progetto_valore_per_valore()
        ' The indices are taken before the window runs because Nuovo and Apri replace all data.
        ' The asserts after Esegui expect the reopened file to restore the extra pile and case at
        ' these same indices.
        PreparaProgetto()
        Dim ipm As Integer = g_db.pm2_nro - 1, icas As Integer = g_db.cc2_nro - 1
        Dim f1 As String = Path.Combine(m_dir, "prova.pe"), f2 As String = Path.Combine(m_dir, "copia.pe")
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' Salva con nome goes through a file dialog that
                                     ' ConFileDialog answers with the full path f1, which then
                                     ' becomes the current file name.
                                     ConFileDialog(Sub() p.m_file_salvacn.PerformClick(), f1)
                                     Assert.Equal(f1, g_dp.NomeFile)
                                     ' Nuovo returns to the four-point default and drops the file
                                     ' name, so anything checked after Esegui can only have come
                                     ' back through Apri.
                                     p.m_file_nuovo.PerformClick()
                                     Assert.Equal(4, g_db.pm2_nro)
                                     Assert.Equal(String.Empty, g_dp.NomeFile)
                                     ' Read over an emptied database, a key that Apri misses stays empty and the copy below differs.
                                     g_db.db3_db_azzera()
                                     ConFileDialog(Sub() p.m_file_apri.PerformClick(), f1)
                                     ' The title bar names the file that was opened.
                                     Assert.Contains("prova.pe", p.Text)
                                     ' Saving what was read gives the same file; a bare name goes to the folder of the project.
                                     ConFileDialog(Sub() p.m_file_salvacn.PerformClick(), "copia.pe")
                                     ' The bare name copia.pe was resolved against the folder of
                                     ' prova.pe, which is m_dir, so it gives f2.
                                     Assert.Equal(f2, g_dp.NomeFile)
                                 End Sub)
        ' After the window closes, the globals still hold what Apri read from f1.
        Assert.Equal(ipm + 1, g_db.pm2_nro)
        Assert.Equal("P5 ""nord""", g_db.pm2_nome(ipm))
        Assert.Equal(250.5, g_db.pm2_xpm(ipm))
        Assert.Equal(g_db.st2_nro - 1, g_db.pm2_ist(ipm))
        Assert.Equal(-2150.0, g_db.st2_strz1(g_db.pm2_ist(ipm)))
        Assert.Equal("SLU sisma", g_db.cc2_nome(icas))
        Assert.Equal(-1234.5678, g_db.cc3_soll_pm_Nz_(icas, 1, ipm))
        Assert.Equal(0.1, g_db.cc3_soll_pm_Mx_(icas, 0, ipm))
        ' Every value written comes back.
        Assert.Equal(File.ReadAllLines(f1), File.ReadAllLines(f2))
    End Sub

    <Fact>
    Public Sub Apri_un_file_che_non_e_un_progetto_lo_dice_e_resta_senza_nome()
        Dim nf As String = Path.Combine(m_dir, "altro.pe")
        ' The file holds only a gr2_desc record, in the same tab-separated form that Salva writes
        ' (see the Salva test below). Apri must still reject it as not being a project.
        File.WriteAllText(nf, "gr2_desc" & vbTab & vbTab & "S" & vbTab & "Non un progetto")
        ' Counting the messages first lets Skip(n) look only at messages raised by this test.
        Dim n As Integer = MessaggiChiusi.Count
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ConFileDialog(Sub() p.m_file_apri.PerformClick(), nf)
                                     ' After the rejected open, the window is titled as an unnamed
                                     ' project.
                                     Assert.Contains("Senza nome", p.Text)
                                 End Sub)
        Assert.Contains(MessaggiChiusi.Skip(n), Function(m) m.Contains("non è un file dati del programma"))
        Assert.Equal(String.Empty, g_dp.NomeFile)
        ' The description from the rejected file must not reach g_db.
        Assert.NotEqual("Non un progetto", g_db.gr2_desc)
    End Sub

    <Fact>
    Public Sub Salva_con_nome_dopo_un_valore_cambiato_nella_scheda_Altro_dei_terreni()
        Dim nf As String = Path.Combine(m_dir, "terreni.pe")
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' The Dati menu item opens the soil types editor; Single also
                                     ' checks that exactly one instance is open.
                                     p.m_dati_tte.PerformClick()
                                     Dim t As FormTipoTerreno = Application.OpenForms.OfType(Of FormTipoTerreno)().Single()
                                     ' The Altro tab is selected before typing so that the edit
                                     ' happens on that page. Exiting the editor afterwards must
                                     ' not leave anything that makes the following save fail.
                                     t.c_tab.SelectedTab = t.c_tab_alt
                                     t.c_tergd.Text = "19"
                                     t.c_tool_esci.PerformClick()
                                     Try
                                         ConFileDialog(Sub() p.m_file_salvacn.PerformClick(), nf)
                                     Catch
                                         ' A dialog that failed leaves the window disabled, and Close does nothing there.
                                         p.Dispose()
                                         ' Rethrowing keeps the original failure as the test
                                         ' result after the window has been released.
                                         Throw
                                     End Try
                                 End Sub)
        ' The save went through and its path became the current file name.
        Assert.Equal(nf, g_dp.NomeFile)
        Assert.True(File.Exists(nf))
    End Sub

    <Fact>
    Public Sub Salva_scrive_il_file_corrente_senza_chiedere_il_nome()
        Dim nf As String = Path.Combine(m_dir, "corrente.pe")
        ' A current file name plus the modified flag is what lets Salva write directly to nf; no
        ' ConFileDialog wraps the click, so a dialog would not be answered.
        g_dp.NomeFile = nf
        g_dp.DatiModificati = True
        g_db.gr2_desc = "Salvata dal menu"
        Esegui(New Principale(), Sub(f) CType(f, Principale).m_file_salva.PerformClick())
        ' The record is key, an empty field, S and the value, separated by tabs; the saved file
        ' must contain that exact line.
        Assert.Contains("gr2_desc" & vbTab & vbTab & "S" & vbTab & "Salvata dal menu", File.ReadAllLines(nf))
        ' A completed save clears the modified flag.
        Assert.False(g_dp.DatiModificati)
    End Sub

    <Fact>
    Public Sub Aggiorna_sollecitazioni_rilegge_casi_e_reazioni_dei_nodi_di_Dolmen()
        ' Each .rea file is named after a case in casi.cas. TST_SLU's line carries 2 in the field
        ' where TST_RARA's carries 1, and TST_RARA's .rea nevertheless has two lines.
        Dim casi As String = Path.Combine(g_dp.DirLavoro, "casi.cas")
        Dim rea As String() = {Path.Combine(g_dp.DirLavoro, "TST_SLU.rea"), Path.Combine(g_dp.DirLavoro, "TST_RARA.rea")}
        File.WriteAllLines(casi, {"approccio=2", "caso;TST_SLU;slu;2;1;Carico SLU", "caso;TST_RARA;rara;1;1;Rara"})
        ' Each reaction line holds the node (101), a sextet index, then the components. For
        ' TST_SLU, the index-0 line gives Nx = -1.5 and Nz = -123.456, rounded to -123.46; the
        ' index-1 line gives Nz = 20 from -20.
        File.WriteAllLines(rea(0), {"reazione;101;1;0;0;-20;0;0;0", "reazione;101;0;1.5;-2;123.456;4;5;6"})
        File.WriteAllLines(rea(1), {"reazione;101;0;0;0;77;0;0;0", "reazione;101;1;0;0;88;0;0;0"})
        ' The Finally removes the three files from the working folder even when an assert fails.
        Try
            ' Not imported from Dolmen: the menu item is off.
            Esegui(New Principale(), Sub(f) Assert.False(CType(f, Principale).m_file_aggsol.Enabled))

            ' Marking the data as imported from Dolmen enables the item. Mapping pile 0 to node
            ' 101 makes the reactions attach to pile 0 only.
            g_db.gr2_orda = OrigineDati.VincoliDolmen
            g_db.pm2_nodo3d(0) = 101
            ' Questions asked during the update are answered Yes. The answer is put back to No in
            ' Finally so that it does not carry over into later tests.
            Finestre.Risposta = "Yes"
            Esegui(New Principale(), Sub(f)
                                         Try
                                             CType(f, Principale).m_file_aggsol.PerformClick()
                                         Finally
                                             Finestre.Risposta = "No"
                                         End Try
                                     End Sub)
        Finally
            File.Delete(casi)
            Array.ForEach(rea, AddressOf File.Delete)
        End Try
        ' The exact success text is expected among the closed messages.
        Assert.Contains(MessaggiChiusi, Function(m) m.Contains("Importazione eseguita correttamente."))
        ' Exactly two cases remain, one for each caso line. Their names and types come from its
        ' second and third fields.
        Assert.Equal(2, g_db.cc2_nro)
        Assert.Equal({"TST_SLU", "TST_RARA"}, {g_db.cc2_nome(0), g_db.cc2_nome(1)})
        Assert.Equal({TipoCaso.SLU, TipoCaso.Rara}, {g_db.cc2_tipo(0), g_db.cc2_tipo(1)})
        Assert.Equal({True, False}, {g_db.cc2_sism(0), g_db.cc2_sism(1)})
        ' Reaction by sextet, sign changed, rounded to two decimals; a count that does not match gives zeros.
        Assert.Equal({-123.46, 20.0}, {g_db.cc3_soll_pm_Nz_(0, 0, 0), g_db.cc3_soll_pm_Nz_(0, 1, 0)})
        ' The sign change also applies to Nx: 1.5 in the file becomes -1.5.
        Assert.Equal(-1.5, g_db.cc3_soll_pm_Nx_(0, 0, 0))
        ' TST_RARA's count does not match its two lines, so its 77 is replaced by zero.
        Assert.Equal(0.0, g_db.cc3_soll_pm_Nz_(1, 0, 0))
        ' Pile 1 has no node set to 101, so no reaction reaches it.
        Assert.Equal(0.0, g_db.cc3_soll_pm_Nz_(0, 0, 1))
    End Sub

    <Fact>
    Public Sub Un_valore_scritto_in_un_campo_con_unita_va_nella_unita_interna_secondo_le_convenzioni()
        ' Structure height: stored in cm, shown in the user's length unit (m by the conventions).
        g_db.eo2_hstr = 50
        ' 275 cm at point 1 should appear as 2.75 in the grid below.
        g_db.pm2_xpm(1) = 275
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' The values below hold only with this convention, index 1,
                                     ' in effect.
                                     Assert.Equal(1, g_dp.UnitaMisura.IndiceTipologia(OmniaIS.UMisConvenzioni.Tipologia.ConvenzionaleDiUtente))
                                     ' The 50 cm stored above is shown as 0.5.
                                     Assert.Equal(0.5, Double.Parse(p.c_eos_hstr.Text))
                                     ' The comma is taken as the decimal separator: 1.25 becomes
                                     ' 125 cm. The comparison uses 9 decimals because the unit
                                     ' conversion goes through floating point.
                                     p.c_eos_hstr.Text = "1,25"
                                     Assert.Equal(125.0, g_db.eo2_hstr, 9)
                                     ' A negative height is refused and the stored value stays.
                                     p.c_eos_hstr.Text = "-2"
                                     Assert.Equal(125.0, g_db.eo2_hstr, 9)
                                     ' A table shows its lengths the same way: the X column of the mesh points.
                                     Assert.Equal(2.75, Double.Parse(p.c_pma.GriValoreStringa(1, 0)))
                                 End Sub)
    End Sub

    ''' <summary>Runs ProcessaRigaComando as Main does, with g_dp started on the given command line.</summary>
    Private Shared Function RigaComando(ByVal cmd As String) As Boolean
        ' The running instance is kept so that Finally can restore it for later tests.
        Dim dp As OmniaIS.EstDatiProgramma = g_dp
        ' A fresh instance is built from cmd, with no protection level and with the title,
        ' extensions and release of the running one. ProcessaRigaComando therefore reads this
        ' command line rather than the one the test runner started with.
        g_dp = New OmniaIS.EstDatiProgramma(cmd, OmniaIS.Est.LivelloProtezione.Nessuna, dp.TitoloProg, "pe", "ple", dp.Release,
                                            {OmniaIS03.Chiave.IndiceModulo.ObteRo}, "CHIAVE_PROGRAMMA", Nothing, Nothing, Nothing, Nothing)
        ' The timer lives only as long as the call; stopping it in Finally keeps it from running
        ' into the next test.
        Dim guardia As Timer = AvviaChiusuraMessaggi()
        Try
            ' False means an import was attempted instead of a normal start, and True means a
            ' normal start.
            Return ImportaEsporta.ProcessaRigaComando(g_db)
        Finally
            guardia.Stop()
            g_dp = dp
        End Try
    End Function

    <Theory>
    <InlineData("obtero_3d.tmp")>
    <InlineData("obtero_mr.tmp")>
    <InlineData("obtero_pt.tmp")>
    Public Sub Riga_di_comando_fileinp_arriva_all_importazione_che_la_demo_ferma(nome As String)
        ' The file is looked for in DirProgra; the later error message quotes this full path.
        Dim nf As String = Path.Combine(g_dp.DirProgra, nome)
        ' The content does not matter here, because the import is expected to stop at the demo
        ' check.
        File.WriteAllText(nf, "ObteRo = 1.0")
        Dim n As Integer = MessaggiChiusi.Count
        Try
            Assert.False(RigaComando("fileinp=" & nome))
        Finally
            File.Delete(nf)
        End Try
        ' For each of the three names, exactly one new message appears, the demo refusal.
        Assert.Equal({"IS Palificate: Operazione non eseguibile in modalità DEMO."}, MessaggiChiusi.Skip(n).ToArray())
        ' Without the file, the import stops before the demo check.
        Assert.False(RigaComando("fileinp=" & nome))
        Assert.Contains("Parametro filinp inesistente: " & nf & ".", MessaggiChiusi.Last())
        ' Neither call touched the project, which still has its four default mesh points.
        Assert.Equal(4, g_db.pm2_nro)
    End Sub

    <Fact>
    Public Sub Riga_di_comando_senza_fileinp_avvio_normale()
        Dim n As Integer = MessaggiChiusi.Count
        ' A bare fileinp without =value, alongside an unrelated switch, is not an import request.
        Assert.True(RigaComando("/altro=1 fileinp"))
        ' A fileinp naming a .pe file, unlike the .tmp names above, also leads to a normal start.
        Assert.True(RigaComando("fileinp=progetto.pe"))
        ' Neither call raised any message.
        Assert.Equal(n, MessaggiChiusi.Count)
    End Sub

    <Fact>
    Public Sub Interrompi_ultimo_e_tutti_tolgono_i_comandi_in_corso()
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' The command is queued: the count is 1 and the status bar
                                     ' shows its title.
                                     p.m_calc_porsin.PerformClick()
                                     Assert.Equal(1, p.c_cmd_coda.Numero)
                                     Assert.Equal("Portata Palo", p.c_status_cmdtitolo.Text)
                                     ' Interrompi ultimo removes it, and the status bar goes back
                                     ' to the idle text.
                                     p.m_stru_cmdannult.PerformClick()
                                     Assert.Equal(0, p.c_cmd_coda.Numero)
                                     Assert.Equal("Nessun comando attivo.", p.c_status_cmdtitolo.Text)
                                     p.m_calc_porsin.PerformClick()
                                     ' Interrompi tutti empties the queue in the same way.
                                     p.m_stru_cmdanntut.PerformClick()
                                     Assert.Equal(0, p.c_cmd_coda.Numero)
                                     Assert.Equal("Nessun comando attivo.", p.c_status_cmdtitolo.Text)
                                     ' With nothing running both do nothing.
                                     p.m_stru_cmdannult.PerformClick()
                                     p.m_stru_cmdanntut.PerformClick()
                                     Assert.Equal(0, p.c_cmd_coda.Numero)
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Disponi_callout_in_cerchio_e_sui_pali()
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ' The callouts are arranged in a circle around the piles.
                                     p.m_stru_discalpol.PerformClick()
                                     ' Each callout on the ray from the centre of the piles' extent (their circles included)
                                     ' through the pile, one diagonal of that extent away from the centre.
                                     Dim xs As Double() = Enumerable.Range(0, 4).Select(Function(i) g_db.pm2_xpm(i)).ToArray()
                                     Dim ys As Double() = Enumerable.Range(0, 4).Select(Function(i) g_db.pm2_ypm(i)).ToArray()
                                     ' The centre is the midpoint of the bounding box of the pile
                                     ' positions.
                                     Dim cx As Double = (xs.Min() + xs.Max()) / 2, cy As Double = (ys.Min() + ys.Max()) / 2
                                     Dim d As Double = g_db.tc2_db0(0)
                                     ' Adding d once to each span grows the box by d/2 on every
                                     ' side. For example, with piles spanning 300 by 200 and d =
                                     ' 60, diag = sqrt(360² + 260²) ≈ 444.07, so the pile at the
                                     ' box's corner (0,0) gets its callout about (-219.49,
                                     ' -146.33) from the centre (150,100).
                                     Dim diag As Double = Math.Sqrt((xs.Max() - xs.Min() + d) ^ 2 + (ys.Max() - ys.Min() + d) ^ 2)
                                     For i As Integer = 0 To 3
                                         Dim ux As Double = xs(i) - cx, uy As Double = ys(i) - cy, l As Double = Math.Sqrt(ux * ux + uy * uy)
                                         ' pm2_ig_dx and pm2_ig_dy are offsets from the pile, so
                                         ' pile plus offset must equal the point on the ray, to 6
                                         ' decimals.
                                         Assert.Equal(cx + ux / l * diag, xs(i) + g_db.pm2_ig_dx(i), 6)
                                         Assert.Equal(cy + uy / l * diag, ys(i) + g_db.pm2_ig_dy(i), 6)
                                     Next
                                     ' On the piles, every callout gets the same offset (0,
                                     ' -ParDouble(19)) from its pile.
                                     p.m_stru_discalpm.PerformClick()
                                     For i As Integer = 0 To 3
                                         Assert.Equal({0.0, -g_dp.ParGlo(0).ParDouble(19)}, {g_db.pm2_ig_dx(i), g_db.pm2_ig_dy(i)})
                                     Next
                                 End Sub)
    End Sub

    ''' <summary>Runs azione and puts back the global options and their files as they were.</summary>
    Private Shared Sub ConOpzioniRipristinate(ByVal azione As Action)
        ' Clones of the three parameter sets that the option tests change.
        Dim copie As OmniaIS.PrmParametri() = Enumerable.Range(0, 3).Select(Function(i) g_dp.ParGlo(i).Clone()).ToArray()
        ' The .prm files are saved byte for byte, because confirming options writes them to
        ' DirDati.
        Dim files As String() = Directory.GetFiles(g_dp.DirDati, "*.prm")
        Dim salvati As Dictionary(Of String, Byte()) = files.ToDictionary(Function(nf) nf, Function(nf) File.ReadAllBytes(nf))
        Try
            azione()
        Finally
            For i As Integer = 0 To 2
                ' Copia restores the saved values into the existing objects, so ParGlo keeps the
                ' same instances.
                g_dp.ParGlo(i).Copia(copie(i))
            Next
            For Each nf As String In Directory.GetFiles(g_dp.DirDati, "*.prm")
                ' Files that the action created are removed.
                If Not salvati.ContainsKey(nf) Then File.Delete(nf)
            Next
            For Each kv As KeyValuePair(Of String, Byte()) In salvati
                ' Files that existed before are rewritten with their original bytes.
                File.WriteAllBytes(kv.Key, kv.Value)
            Next
        End Try
    End Sub

    Private Shared Function Controlli(ByVal c As Control) As IEnumerable(Of Control)
        ' The result covers every descendant, depth first: each child is followed by its own
        ' descendants, and the recursion stops at controls without children.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Controlli(x)))
    End Function

    ''' <summary>In the options window: the value of a parameter of folder Interfaccia Utente > Generale, then OK or Annulla.</summary>
    Private Shared Sub ScriviOpzione(ByVal d As OmniaIS.FrmParametri, ByVal descrizione As String, ByVal valore As String, ByVal pulsante As String)
        ' These are the first tree and grid found anywhere inside the dialog.
        Dim albero As TreeView = Controlli(d).OfType(Of TreeView)().First()
        Dim griglia As DataGridView = Controlli(d).OfType(Of DataGridView)().First()
        ' Selecting Interfaccia Utente > Generale fills the grid with that folder's parameters.
        albero.SelectedNode = albero.Nodes(0).Nodes(0)
        ' The row is found by the description text in column 0, and the new value goes into column
        ' 1. First throws if no row matches.
        griglia.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = descrizione).Cells(1).Value = valore
        ' The button is found by its caption, OK or Annulla.
        Controlli(d).OfType(Of Button)().First(Function(b) b.Text = pulsante).PerformClick()
    End Sub

    <Fact>
    Public Sub Opzioni_mostra_l_albero_delle_opzioni_e_tiene_i_valori_dati_con_OK()
        Const TRASP As String = "Percentuale di trasparenza per elementi non opachi."
        ' OK is expected to write the options to this file.
        Dim nf As String = Path.Combine(g_dp.DirDati, "ple_ObteRo.prm")
        ConOpzioniRipristinate(Sub()
                                   Esegui(New Principale(), Sub(f)
                                                                Dim p As Principale = CType(f, Principale)
                                                                ConDialogo(Of OmniaIS.FrmParametri)(Sub() p.m_stru_opz.PerformClick(),
                                                                    Sub(d)
                                                                        Dim albero As TreeView = Controlli(d).OfType(Of TreeView)().First()
                                                                        Assert.Equal("Opzioni IS Palificate", d.Text)
                                                                        Assert.Equal({"Interfaccia Utente", "Generale"}, {albero.Nodes(0).Text, albero.Nodes(0).Nodes(0).Text})
                                                                        Assert.True(Controlli(d).OfType(Of DataGridView)().First().Width > albero.Width)   ' the grid gets the room
                                                                        ScriviOpzione(d, TRASP, "70", "OK")
                                                                    End Sub)
                                                                ' Transparency is parameter 0 of ParGlo(0), and OK
                                                                ' keeps the 70.
                                                                Assert.Equal(70, g_dp.ParGlo(0).ParInteger(0))
                                                                Assert.True(File.Exists(nf))
                                                                ' Annulla with 20 typed leaves the 70 in place.
                                                                ConDialogo(Of OmniaIS.FrmParametri)(Sub() p.m_stru_opz.PerformClick(), Sub(d) ScriviOpzione(d, TRASP, "20", "Annulla"))
                                                                Assert.Equal(70, g_dp.ParGlo(0).ParInteger(0))
                                                            End Sub)
                                   ' What was saved is read back at the next start.
                                   Dim letti As OmniaIS.PrmParametri = g_dp.ParGlo(0).Clone()
                                   ' Reimposta runs before reading, so the 70 can only come from
                                   ' the file and not from the clone.
                                   letti.Reimposta()
                                   letti.Leggi(nf)
                                   Assert.Equal(70, letti.ParInteger(0))
                               End Sub)
    End Sub

    <Fact>
    Public Sub Opzioni_relazione_OK_tiene_Annulla_rimette_e_con_la_modifica_diretta_apre_l_albero()
        ConOpzioniRipristinate(Sub()
                                   ' The starting value is kept so that the test works whichever
                                   ' way it is set.
                                   Dim b0 As Boolean = g_dp.ParGlo(1).ParBoolean(0)
                                   Esegui(New Principale(), Sub(f)
                                                                Dim p As Principale = CType(f, Principale)
                                                                ConDialogo(Of DlgOpzioniRelazione)(Sub() p.m_stru_opzrel.PerformClick(),
                                                                    Sub(d)
                                                                        ' Flipping c_b3 and confirming flips ParBoolean(0)
                                                                        ' of ParGlo(1).
                                                                        d.c_b3.Checked = Not b0
                                                                        d.c_bt_ok.PerformClick()
                                                                    End Sub)
                                                                Assert.Equal(Not b0, g_dp.ParGlo(1).ParBoolean(0))
                                                                ' The mode buttons write the options at once: Annulla puts them back.
                                                                ConDialogo(Of DlgOpzioniRelazione)(Sub() p.m_stru_opzrel.PerformClick(),
                                                                    Sub(d)
                                                                        d.c_i0_1.Checked = True
                                                                        ' The mode is written while the dialog is still
                                                                        ' open.
                                                                        Assert.Equal(1, g_dp.ParGlo(1).ParInteger(0))
                                                                        d.c_bt_canc.PerformClick()
                                                                    End Sub)
                                                                ' Expecting 0 means the test starts in mode 0, which
                                                                ' Annulla restores.
                                                                Assert.Equal(0, g_dp.ParGlo(1).ParInteger(0))
                                                                ' A preset mode confirmed with OK keeps the custom values: its own value of c_b3 is b0.
                                                                ConDialogo(Of DlgOpzioniRelazione)(Sub() p.m_stru_opzrel.PerformClick(),
                                                                    Sub(d)
                                                                        ' This picks the preset whose own c_b3 value is b0
                                                                        ' (mode 1 when b0 is True, otherwise mode 2). If OK
                                                                        ' applied the preset's values, ParBoolean(0) would
                                                                        ' return to b0; instead it must stay Not b0.
                                                                        Dim modo As RadioButton = If(b0, d.c_i0_1, d.c_i0_2)
                                                                        modo.Checked = True
                                                                        d.c_bt_ok.PerformClick()
                                                                    End Sub)
                                                                Assert.Equal(If(b0, 1, 2), g_dp.ParGlo(1).ParInteger(0))
                                                                Assert.Equal(Not b0, g_dp.ParGlo(1).ParBoolean(0))
                                                                ' With ParBoolean(5) of ParGlo(0) set, the same menu
                                                                ' item opens the options tree on its Relazione
                                                                ' folder instead of DlgOpzioniRelazione.
                                                                g_dp.ParGlo(0).ParBoolean(5) = True
                                                                ConDialogo(Of OmniaIS.FrmParametri)(Sub() p.m_stru_opzrel.PerformClick(), Sub(d) Assert.Equal("Opzioni IS Palificate - Relazione", d.Text))
                                                            End Sub)
                               End Sub)
    End Sub

    <Fact>
    Public Sub Opzioni_calcolo_OK_tiene_Annulla_rimette_anche_dopo_Reimposta()
        ConOpzioniRipristinate(Sub()
                                   Esegui(New Principale(), Sub(f)
                                                                Dim p As Principale = CType(f, Principale)
                                                                ConDialogo(Of DlgOpzioniCalcolo)(Sub() p.m_stru_opzcal.PerformClick(),
                                                                    Sub(d)
                                                                        ' The 12 typed here becomes ParDouble(0) of
                                                                        ' ParGlo(2) after OK.
                                                                        d.c_dzmax_por.Text = "12"
                                                                        d.c_bt_ok.PerformClick()
                                                                    End Sub)
                                                                Assert.Equal(12.0, g_dp.ParGlo(2).ParDouble(0))
                                                                ConDialogo(Of DlgOpzioniCalcolo)(Sub() p.m_stru_opzcal.PerformClick(),
                                                                    Sub(d)
                                                                        ' Reimposta changes the live value at once, so 12 is
                                                                        ' gone while the dialog is open, yet Annulla must
                                                                        ' still bring it back.
                                                                        d.c_bt_re.PerformClick()
                                                                        Assert.NotEqual(12.0, g_dp.ParGlo(2).ParDouble(0))
                                                                        d.c_bt_canc.PerformClick()
                                                                    End Sub)
                                                                Assert.Equal(12.0, g_dp.ParGlo(2).ParDouble(0))
                                                            End Sub)
                               End Sub)
    End Sub

    <Fact>
    Public Sub Pulsante_Disponi_della_barra_alterna_viste_affiancate_e_sovrapposte()
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     Dim prima As Orientation = p.c_splcon1.Orientation
                                     ' Each click toggles the splitter's orientation, so two
                                     ' clicks return it to where it started.
                                     ClicBarra(p.c_tool_wnd)
                                     Assert.NotEqual(prima, p.c_splcon1.Orientation)
                                     ClicBarra(p.c_tool_wnd)
                                     Assert.Equal(prima, p.c_splcon1.Orientation)
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Voci_di_aiuto_fanno_quel_che_dicono()
        Dim nf As String = Path.Combine(g_dp.DirLavoro, "assistenza.pe")
        Dim n As Integer = MessaggiChiusi.Count
        Try
            Esegui(New Principale(), Sub(f)
                                         Dim p As Principale = CType(f, Principale)
                                         ' Five actions run in this order, and their messages are
                                         ' read back as m(0) to m(4): manual, tutorial, program
                                         ' information, support request, then the toolbar Info
                                         ' button, which tries the manual again.
                                         p.m_info_manu.PerformClick()
                                         p.m_info_tuto.PerformClick()
                                         p.m_info_cont.PerformClick()
                                         p.m_info_ifas.PerformClick()
                                         ClicBarra(p.c_tool_info)
                                     End Sub)
            Dim m As String() = MessaggiChiusi.Skip(n).ToArray()
            Assert.Contains("Impossibile aprire il manuale", m(0))
            Assert.Contains("Errore nell'apertura del file ""Tut_Palificate.pdf""", m(1))
            Assert.Contains("Calcolo di palificate.", m(2))
            Assert.Contains("Versione dimostrativa", m(2))
            ' The support request saves the project for the user to attach.
            Assert.Contains(nf, m(3))
            ' The saved file contains the project's records.
            Assert.Contains("gr2_desc", File.ReadAllText(nf))
            Assert.Contains("Impossibile aprire il manuale", m(4))
        Finally
            ' The support file is written outside m_dir, so it is removed here.
            File.Delete(nf)
        End Try
    End Sub

    <Fact>
    Public Sub Esci_con_modifiche_salva_se_si_risponde_Si_e_chiude()
        Dim nf As String = Path.Combine(m_dir, "esci.pe")
        g_dp.NomeFile = nf
        Dim p As New Principale()
        ' Yes answers the save question, so Esci writes nf before closing.
        Finestre.Risposta = "Yes"
        Esegui(p, Sub(f)
                      Try
                          p.m_file_esci.PerformClick()
                      Finally
                          ' The answer goes back to No so that it does not leak into later tests.
                          Finestre.Risposta = "No"
                      End Try
                  End Sub)
        Assert.True(File.Exists(nf))
        ' The window was closed and released after the save.
        Assert.True(p.IsDisposed)
        Assert.Contains(MessaggiChiusi, Function(m) m.Contains("Salvare le modifiche a ""esci.pe"""))
    End Sub

    <Fact>
    Public Sub Esci_dopo_il_menu_della_pianta_lo_chiude_con_la_finestra()
        Dim p As New Principale()
        Esegui(p, Sub(f)
                      ' Showing and then closing the plan's context menu makes sure it exists
                      ' before Esci.
                      p.c_cmcad.Show(p.c_cad, Drawing.Point.Empty)
                      p.c_cmcad.Close()
                      ' The editors' own plan menus too: SPT's closed by opening CPT, CPT's left open.
                      p.m_dati_pro_spt.PerformClick()
                      Dim spt As FormProveSpt = Application.OpenForms.OfType(Of FormProveSpt)().Single()
                      spt.c_cmcad.Show(spt.c_cad, Drawing.Point.Empty)
                      spt.c_cmcad.Close()
                      p.m_dati_pro_cpt.PerformClick()
                      Dim cpt As FormProveCpt = Application.OpenForms.OfType(Of FormProveCpt)().Single()
                      cpt.c_cmcad.Show(cpt.c_cad, Drawing.Point.Empty)
                      cpt.c_cmcad.Close()
                      ' Esci with both editors still open must also release each editor's plan
                      ' menu.
                      p.m_file_esci.PerformClick()
                      Assert.True(spt.c_cmcad.IsDisposed AndAlso cpt.c_cmcad.IsDisposed)
                  End Sub)
        ' The menus and their text boxes go with the windows, not to a finalizer that fails after they closed.
        Assert.True(p.c_cmcad.IsDisposed)
    End Sub

End Class
