Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows.Forms
Imports ObteRo
Imports OmniaIS

''' <summary>Faults found auditing the stand-ins on the jobs' paths: the data of the calculation sheets' methods.</summary>
<Collection("Programma")>
Public Class StubAuditTests

    ''' <summary>First control of type T inside c (depth first).</summary>
    Private Shared Function Dentro(Of T As Control)(ByVal c As Control) As T
        For Each x As Control In c.Controls
            If TypeOf x Is T Then Return CType(x, T)
            Dim y As T = Dentro(Of T)(x)
            If y IsNot Nothing Then Return y
        Next
        Return Nothing
    End Function

    ''' <summary>Picks a value for the data item nome of the method shown, as the property grid writes it.</summary>
    Private Shared Sub Imposta(ByVal g As PropertyGrid, ByVal nome As String, ByVal valore As Object)
        Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(g.SelectedObject)(nome)
        If pd Is Nothing Then
            ' The grid may hold the object shown; its items carry the descriptors it edits with.
            Dim gi As GridItem = g.SelectedGridItem
            While gi.Parent IsNot Nothing : gi = gi.Parent : End While
            pd = gi.GridItems.Cast(Of GridItem)().SelectMany(Function(c) c.GridItems.Cast(Of GridItem)()).Single(Function(c) c.Label = nome).PropertyDescriptor
        End If
        pd.SetValue(g.SelectedObject, valore)
    End Sub

    ''' <summary>
    ''' Dati > Schede Tr: the Broms method's own datum (its limit-load rule) is shown and edited in the
    ''' sheet editor, kept in the sheet, and the editor's preview of the sample pile in clay follows it
    ''' (3 Kp sigma'v in every soil instead of 9 su).
    ''' </summary>
    <Fact>
    Public Sub Scheda_Tr_il_dato_di_Broms_si_modifica_e_cambia_la_resistenza_del_palo_di_esempio()
        g_db.db3_db_reset()
        Esegui(New Principale(), Sub(f)
                                     Dim p As Principale = CType(f, Principale)
                                     p.m_dati_rtr_tr.PerformClick()
                                     Application.DoEvents()
                                     Dim fo As FormSchedeTr = Application.OpenForms.OfType(Of FormSchedeTr)().Single()
                                     Try
                                         Dim s As CtrPaloScheda = Dentro(Of CtrPaloScheda)(fo)
                                         Dim lista As CheckedListBox = Dentro(Of CheckedListBox)(s)
                                         Dim i As Integer = lista.Items.IndexOf("Broms")
                                         lista.SelectedIndex = i
                                         lista.SetItemChecked(i, True)
                                         Dim risultato = Function() As Double
                                                             ' Choosing the sample soil refreshes the preview.
                                                             fo.c_tool_tipostr.SelectedIndex = 0
                                                             fo.c_tool_tipostr.SelectedIndex = 1
                                                             Dim t As String = s.Controls.OfType(Of Label)().Single().Text
                                                             Dim m = Text.RegularExpressions.Regex.Match(t, "TrcTrasl = (\S+)")
                                                             Assert.True(m.Success, t)
                                                             Return Double.Parse(m.Groups(1).Value, CultureInfo.CurrentCulture)
                                                         End Function
                                         Dim argilla As Double = risultato()
                                         Imposta(Dentro(Of PropertyGrid)(s), "MetPl", GeoPaloMetTrBroms.MetodoPl.Kp3)
                                         Assert.Equal(GeoPaloMetTrBroms.MetodoPl.Kp3, g_db.tr2_broms_mpl(0))
                                         Dim drenato As Double = risultato()
                                         Assert.True(argilla > 0 AndAlso drenato > 0 AndAlso drenato <> argilla, argilla & " / " & drenato)
                                     Finally
                                         fo.Close()
                                     End Try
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
        g_db.tt3_aggiungi_terreno(CategoriaTerreno.Coesivo)
        g_db.db3_assegna_strato(0, 0, 1)
        g_db.tt2_su(1, 0) = 2.5
        Esegui(New Principale(), Sub(f)
                                     CType(f, Principale).m_dati_cpo_qs.PerformClick()
                                     Application.DoEvents()
                                     Dim fo As FormSchedeQs = Application.OpenForms.OfType(Of FormSchedeQs)().Single()
                                     Try
                                         fo.c_tool_ipm.SelectedIndex = 1
                                         Dim s As CtrPaloScheda = Dentro(Of CtrPaloScheda)(fo)
                                         Dim lista As CheckedListBox = Dentro(Of CheckedListBox)(s)
                                         For i As Integer = 0 To lista.Items.Count - 1
                                             lista.SetItemChecked(i, CStr(lista.Items(i)) = "Alfa")
                                         Next
                                         lista.SelectedIndex = lista.Items.IndexOf("Alfa")
                                         Dim qs = Function() Double.Parse(Text.RegularExpressions.Regex.Match(s.Controls.OfType(Of Label)().Single().Text, "Qsc = (\S+)").Groups(1).Value, CultureInfo.CurrentCulture)
                                         Dim qs1 As Double = qs()
                                         Imposta(Dentro(Of PropertyGrid)(s), "MetInf2AlfaClsPre", 0.9)
                                         Assert.Equal(0.9, g_db.qs2_malfa_mi2acp(0), 9)
                                         Assert.InRange(qs() / qs1, 1.999, 2.001)
                                     Finally
                                         fo.Close()
                                     End Try
                                 End Sub)
    End Sub
End Class
