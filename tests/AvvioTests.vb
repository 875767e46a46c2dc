Imports System.Windows.Forms
Imports ObteRo

''' <summary>Runs Module1.Main once, as the program starts, and keeps what the main window showed.</summary>
Public Class ProgrammaAvviato
    Implements IDisposable
    Friend ReadOnly Menu As New List(Of String)
    ''' <summary>
    ''' At the end of the run the forms that the tests left are finalized here, while the runner still
    ''' waits, instead of at a random collection in the middle of a later test or at exit.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Public Sub New()
        Dim chiudi As EventHandler = Nothing
        chiudi = Sub()
                     For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                         If TypeOf f Is Principale AndAlso f.Visible Then
                             RemoveHandler Application.Idle, chiudi
                             Menu.AddRange(CType(f, Principale).c_menu.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text.Replace("&", "")))
                             f.Close()
                         End If
                     Next
                 End Sub
        AddHandler Application.Idle, chiudi
        Dim guardia As Timer = Finestre.AvviaChiusuraMessaggi()
        Module1.Main()
        guardia.Stop()
    End Sub
End Class

<CollectionDefinition("Programma")>
Public Class CollezioneProgramma
    Implements ICollectionFixture(Of ProgrammaAvviato)
End Class

<Collection("Programma")>
Public Class AvvioTests
    Private ReadOnly m_prg As ProgrammaAvviato

    Public Sub New(prg As ProgrammaAvviato)
        m_prg = prg
    End Sub

    <Fact>
    Public Sub Main_apre_la_finestra_principale_con_i_menu()
        Assert.Equal({"File", "Dati", "Calcolo", "Macro", "Strumenti", "?"}, m_prg.Menu.ToArray())
        Assert.NotNull(g_db)
        Assert.NotNull(g_ri)
        Assert.True(g_dp.DemoAttiva)
    End Sub
End Class
