Imports System.Windows.Forms
Imports ObteRo

''' <summary>File and Strumenti menus of the main window, the command line, the unit conventions.</summary>
<Collection("Programma")>
Public Class FileStrumentiTests
    Implements IDisposable

    Private ReadOnly m_dir As String = Path.Combine(Path.GetTempPath(), "obtero_file_" & Guid.NewGuid().ToString("N"))

    Public Sub New(prg As ProgrammaAvviato)
        Directory.CreateDirectory(m_dir)
        g_db.db3_db_reset()
        g_ri.db3_db_azzera()
        g_dp.NomeFile = String.Empty
        g_dp.DatiModificati = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        g_dp.NomeFile = String.Empty
        g_dp.DatiModificati = False
        Directory.Delete(m_dir, True)
    End Sub

    ''' <summary>A project with a fifth pile on a second stratigraphy and two load cases.</summary>
    Private Shared Sub PreparaProgetto()
        Assert.Equal(0, g_db.db3_aggiungi_puntomaglia(250.5, -120.25))
        Dim ipm As Integer = g_db.pm2_nro - 1
        g_db.pm2_nome(ipm) = "P5 ""nord"""
        g_db.st3_aggiungi_stratigrafia()
        Dim ist As Integer = g_db.st2_nro - 1
        g_db.st3_aggiungi_strato(ist)
        g_db.st3_aggiungi_strato(ist)
        g_db.st2_strz1(ist) = -2150.0
        g_db.pm2_ist(ipm) = ist
        g_db.db3_aggiungi_caso(2)
        g_db.cc2_nome(g_db.cc2_nro - 1) = "SLU sisma"
        g_db.cc3_soll_pm_Nz(g_db.cc2_nro - 1, 1, ipm, -1234.5678)
        g_db.cc3_soll_pm_Mx(g_db.cc2_nro - 1, 0, ipm, 0.1)
    End Sub

    <Fact>
    Public Sub Salva_con_nome_Nuovo_Apri_ridanno_il_progetto_valore_per_valore()
        PreparaProgetto()
        Dim ipm As Integer = g_db.pm2_nro - 1, icas As Integer = g_db.cc2_nro - 1
        Dim f1 As String = Path.Combine(m_dir, "prova.pe"), f2 As String = Path.Combine(m_dir, "copia.pe")
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     ConFileDialog(Sub() p.m_file_salvacn.PerformClick(), f1)
                                     Assert.Equal(f1, g_dp.NomeFile)
                                     p.m_file_nuovo.PerformClick()
                                     Assert.Equal(4, g_db.pm2_nro)
                                     Assert.Equal(String.Empty, g_dp.NomeFile)
                                     ConFileDialog(Sub() p.m_file_apri.PerformClick(), f1)
                                     Assert.Contains("prova.pe", p.Text)
                                 End Sub)
        Assert.Equal(ipm + 1, g_db.pm2_nro)
        Assert.Equal("P5 ""nord""", g_db.pm2_nome(ipm))
        Assert.Equal(250.5, g_db.pm2_xpm(ipm))
        Assert.Equal(g_db.st2_nro - 1, g_db.pm2_ist(ipm))
        Assert.Equal(-2150.0, g_db.st2_strz1(g_db.pm2_ist(ipm)))
        Assert.Equal("SLU sisma", g_db.cc2_nome(icas))
        Assert.Equal(-1234.5678, g_db.cc3_soll_pm_Nz_(icas, 1, ipm))
        Assert.Equal(0.1, g_db.cc3_soll_pm_Mx_(icas, 0, ipm))
        ' Every value written comes back: saving what was read gives the same file.
        ApriSalva.file_salva(f2)
        Assert.Equal(File.ReadAllLines(f1), File.ReadAllLines(f2))
    End Sub

    <Fact>
    Public Sub Apri_legge_ogni_valore_che_Salva_scrive()
        ' Read over an emptied database, a key that file_apri misses stays empty and the copy differs.
        PreparaProgetto()
        Dim f1 As String = Path.Combine(m_dir, "a.pe"), f2 As String = Path.Combine(m_dir, "b.pe")
        ApriSalva.file_salva(f1)
        g_db.db3_db_azzera()
        ApriSalva.file_apri(f1)
        ApriSalva.file_salva(f2)
        Dim a As String() = File.ReadAllLines(f1), b As String() = File.ReadAllLines(f2)
        Assert.Equal(a, b)
    End Sub

    <Fact>
    Public Sub Esci_con_modifiche_salva_se_si_risponde_Si_e_chiude()
        Dim nf As String = Path.Combine(m_dir, "esci.pe")
        g_dp.NomeFile = nf
        Dim p As New Principale()
        Finestre.Risposta = "Yes"
        Esegui(p, Sub(f)
                      Try
                          p.m_file_esci.PerformClick()
                      Finally
                          Finestre.Risposta = "No"
                      End Try
                  End Sub)
        Assert.True(File.Exists(nf))
        Assert.True(p.IsDisposed)
        Assert.Contains(MessaggiChiusi, Function(m) m.Contains("Salvare le modifiche a ""esci.pe"""))
    End Sub

End Class
