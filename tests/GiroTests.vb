Imports System.Windows.Forms
Imports ObteRo

''' <summary>Faults found by clicking every menu, tool-bar and dialog item from the main window.</summary>
<Collection("Programma")>
Public Class GiroTests

    Public Sub New(prg As ProgrammaAvviato)
        g_db.db3_db_reset()
    End Sub

    ''' <summary>
    ''' Schede Tr and Schede Ks, "Elimina schede doppie": the sheets no layer uses are removed from their
    ''' own list (they were removed from the Qb list, which ran out of range or never ended).
    ''' </summary>
    <Fact>
    Public Sub Schede_Tr_e_Ks_eliminano_le_proprie_schede_non_utilizzate()
        Dim ntr As Integer = g_db.tr2_nro, nks As Integer = g_db.ks2_nro, nqb As Integer = g_db.qb2_nro
        For i As Integer = 1 To 3
            g_db.db3_aggiungi_schedatr()
            g_db.db3_aggiungi_schedaks()
        Next
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     p.m_dati_rtr_tr.PerformClick()
                                     Application.OpenForms.OfType(Of FormSchedeTr)().Single().c_tool_elidop.PerformClick()
                                     p.m_dati_rtr_ks.PerformClick()
                                     Application.OpenForms.OfType(Of FormSchedeKs)().Single().c_tool_elidop.PerformClick()
                                 End Sub)
        Assert.True(g_db.tr2_nro <= ntr, g_db.tr2_nro & " schede Tr")
        Assert.True(g_db.ks2_nro <= nks, g_db.ks2_nro & " schede Ks")
        Assert.Equal(nqb, g_db.qb2_nro)
        For d As Integer = 0 To g_db.pm2_nro - 1
            For e As Integer = 0 To g_db.st2_strnro(g_db.pm2_ist(d)) - 1
                Assert.InRange(g_db.pm2_istr(d, e), -1, g_db.tr2_nro - 1)
                Assert.InRange(g_db.pm2_isks(d, e), -1, g_db.ks2_nro - 1)
            Next
        Next
    End Sub
End Class
