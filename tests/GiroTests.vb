Imports System.Windows.Forms
Imports ObteRo

''' <summary>Faults found by clicking every menu, tool-bar and dialog item from the main window.</summary>
<Collection("Programma")>
Public Class GiroTests

    Public Sub New(prg As ProgrammaAvviato)
        g_db.db3_db_reset()
    End Sub

    ''' <summary>
    ''' Schede Qs, Ra, Tr and Ks: "Elimina doppioni" merges equal sheets, the layers that used a copy keep
    ''' an equal sheet; "Elimina schede non utilizzate" removes, from its own list, the sheets nothing uses
    ''' (the first removed the unused ones, the second did nothing; Tr and Ks once removed from the Qb list).
    ''' </summary>
    <Fact>
    Public Sub Schede_Qs_Ra_Tr_e_Ks_eliminano_i_doppioni_e_le_schede_non_utilizzate()
        Dim nqb As Integer = g_db.qb2_nro
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     For Each k As String In {"qs", "ra", "tr", "ks"}
                                         Dim t As Type = GetType(DBPalificate)
                                         Dim nro As Func(Of Integer) = Function() CInt(t.GetField(k & "2_nro").GetValue(g_db))
                                         Dim rif As Integer(,) = CType(t.GetField("pm2_is" & k).GetValue(g_db), Integer(,))
                                         Dim aggiungi As Action = Sub() t.GetMethod("db3_aggiungi_scheda" & k, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g_db, Nothing)
                                         Dim uguale As Func(Of Integer, Integer, Boolean) = Function(a, b) CBool(t.GetMethod(k & "3_uguale_scheda_", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g_db, {a, b}))
                                         aggiungi()
                                         aggiungi() : rif(0, 0) = nro() - 1       ' two equal new sheets, both used
                                         aggiungi() : rif(1, 0) = nro() - 1
                                         Dim menu As New Dictionary(Of String, ToolStripItem) From {{"qs", p.m_dati_cpo_qs}, {"ra", p.m_dati_cpo_ra}, {"tr", p.m_dati_rtr_tr}, {"ks", p.m_dati_rtr_ks}}
                                         menu(k).PerformClick()
                                         Dim s As Form = Application.OpenForms.Cast(Of Form)().Single(Function(o) o.GetType().Name.ToLower() = "formschede" & k)
                                         Dim clic As Action(Of String) = Sub(c) CType(s.GetType().GetProperty(c, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(s), ToolStripItem).PerformClick()
                                         clic("c_tool_elidop")
                                         Assert.True(uguale(rif(0, 0), rif(1, 0)), k & ": the layers use unequal sheets")
                                         For a As Integer = 0 To nro() - 1
                                             For b As Integer = a + 1 To nro() - 1
                                                 Assert.False(uguale(a, b), k & ": sheets " & a & " and " & b & " are equal")
                                             Next
                                         Next
                                         Dim n As Integer = nro()
                                         aggiungi()
                                         clic("c_tool_elinut")
                                         Assert.True(nro() <= n, k & ": " & nro() & " sheets")
                                         For d As Integer = 0 To g_db.pm2_nro - 1
                                             For e As Integer = 0 To g_db.st2_strnro(g_db.pm2_ist(d)) - 1
                                                 Assert.InRange(rif(d, e), -1, nro() - 1)
                                             Next
                                         Next
                                     Next
                                 End Sub)
        Assert.Equal(nqb, g_db.qb2_nro)
    End Sub
End Class
