' Stand-in for the maker's library (OmniaIS): EstDatiProgramma.ApriIntStrato, the window of the
' soil-type form that suggests strength parameters of one layer from the SPT and CPT tests: for each
' test the mean reading over the layer and the values of textbook correlations (undrained strength
' su and friction angle fi). Internal units: cm, daN/cm2, daN/cm3, degrees.
Imports System.Collections.Generic
Imports System.Windows.Forms

Namespace OmniaIS
    Partial Public Class EstDatiProgramma

        ''' <summary>Shows the correlations for layer ist of sondaggio (tests lspt, lcpt may be Nothing).</summary>
        Public Sub ApriIntStrato(ByVal owner As IWin32Window, ByVal parametro As Geo.Parametro, ByVal sondaggio As IGeoSondaggioVerticale,
                                 ByVal ist As Integer, ByVal lspt As IList(Of IGeoProvaSPT), ByVal lcpt As IList(Of IGeoProvaCPT))
            If sondaggio Is Nothing OrElse ist < 0 OrElse ist >= sondaggio.StrNumero Then Return
            Dim z0 As Double = sondaggio.StrZ0(ist), z1 As Double = sondaggio.StrZ1(ist)
            Dim zm As Double = 0.5 * (z0 + z1)
            ' Total vertical stress at mid-layer from the unit weights of the layers above.
            Dim sv0 As Double = 0
            For i As Integer = 0 To ist
                Dim zb As Double = If(i = ist, zm, sondaggio.StrZ1(i))
                sv0 += sondaggio.StrTerreno(i).Gt * Math.Max(0, sondaggio.StrZ0(i) - zb)
            Next
            Dim svr As Double = Math.Max(sv0, 0.05)

            Dim g As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                            .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
            g.Columns.Add("prova", "Prova")
            g.Columns.Add("val", "Valore medio nello strato")
            g.Columns.Add("su", "su (daN/cm2)")
            g.Columns.Add("fi", "fi (°)")
            If lspt IsNot Nothing Then
                For k As Integer = 0 To lspt.Count - 1
                    Dim p As GeoProvaSPT = TryCast(lspt(k), GeoProvaSPT)
                    If p Is Nothing OrElse p.NumeroSondaggi = 0 Then Continue For
                    Dim n As Double = p.NSptMedio(z0, z1)
                    ' su = 6.25 kPa N (Terzaghi-Peck); fi from Peck-Hanson-Thornburn.
                    g.Rows.Add(String.Format("SPT {0}", k + 1), String.Format("N = {0:0.0}", n),
                               String.Format("{0:0.000}", 0.0625 * n), String.Format("{0:0.0}", 27.1 + 0.3 * n - 0.00054 * n * n))
                Next
            End If
            If lcpt IsNot Nothing Then
                For k As Integer = 0 To lcpt.Count - 1
                    Dim p As GeoProvaCPT = TryCast(lcpt(k), GeoProvaCPT)
                    If p Is Nothing OrElse p.NumeroSondaggi = 0 Then Continue For
                    Dim qc As Double = p.QcMedio(z0, z1)
                    ' su = (qc - sv0) / Nk with Nk = 15; fi from Robertson-Campanella.
                    Dim su As Double = Math.Max(0, qc - sv0) / 15
                    Dim fi As Double = Math.Atan(0.1 + 0.38 * Math.Log10(Math.Max(qc, svr) / svr)) * 180 / Math.PI
                    g.Rows.Add(String.Format("CPT {0}", k + 1), String.Format("qc = {0:0.00} daN/cm2", qc),
                               String.Format("{0:0.000}", su), String.Format("{0:0.0}", fi))
                Next
            End If
            ' The column of the parameter asked for comes first after the readings.
            If parametro = Geo.Parametro.gParAbacoUnCoheCoraspSPTsu Then g.Columns("fi").DisplayIndex = 2

            Dim lb As New Label With {.Dock = DockStyle.Top, .Height = 36,
                .Text = String.Format("Strato {0}: da z = {1:0.##} a z = {2:0.##}; tensione verticale totale a metà strato {3:0.###} daN/cm2.", ist + 1, z0, z1, sv0) &
                        If(g.Rows.Count = 0, Environment.NewLine & "Nessuna prova SPT o CPT in uso.", "")}
            Using f As New Form With {.Text = TitoloProg & " - Correlazioni dalle prove", .Width = 640, .Height = 320,
                                      .StartPosition = FormStartPosition.CenterParent, .ShowInTaskbar = False}
                f.Controls.Add(g)
                f.Controls.Add(lb)
                Dim chiudi As New Button With {.Text = "Chiudi", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.Cancel}
                f.Controls.Add(chiudi) : f.CancelButton = chiudi
                f.ShowDialog(owner)
            End Using
        End Sub
    End Class
End Namespace
