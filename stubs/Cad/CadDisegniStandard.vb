' Stand-in for the maker's library (OmniaIS.CadDisegniStandard): a standard x-y chart (frame, background,
' zero and intermediate lines with values, titles, data series and labelled dots) added to an ICadDisegno.
Namespace OmniaIS
    Partial Public Class CadDisegniStandard

        ' Where the chart goes: origin and the full X and Y axes as vectors in drawing units.
        Public Class DatiGrafico
            Public Origine As G2dPunto
            Public AsseX As G2dVettore
            Public AsseY As G2dVettore
            Public NumeroDecimaliX As Integer = 2
            Public NumeroDecimaliY As Integer = 2
            Public ValoriIntermediX As Boolean
            Public ValoriIntermediY As Boolean
            Public Titolo As String = String.Empty
            Public TitoloX As String = String.Empty
            Public TitoloY As String = String.Empty
            Public PuntiNotevoli As Boolean
            Public UsaValoreMedioY As Boolean
            Public ValoreMedioY As Double
        End Class

        ' A data series: x and y values (pairs up to the shorter array), line and dot colours, name, line weight.
        Public Class DatiSerie
            Public X As Double()
            Public Y As Double()
            Public ColoreLinea As Color
            Public ColorePunti As Color
            Public Nome As String
            Public Spessore As Integer
            Public Sub New(ByVal x As Double(), ByVal y As Double(), ByVal collin As Color, ByVal colpun As Color, ByVal nome As String, ByVal spessore As Integer)
                Me.X = If(x, New Double() {}) : Me.Y = If(y, New Double() {})
                ColoreLinea = collin : ColorePunti = colpun : Me.Nome = nome : Me.Spessore = spessore
            End Sub
            Friend ReadOnly Property Numero As Integer
                Get
                    Return Math.Min(X.Length, Y.Length)
                End Get
            End Property
        End Class

        ' A labelled dot at (x, y); testoSinistra puts the label on its left, vuoto draws only its outline.
        Public Class DatiPallino
            Public X As Double
            Public Y As Double
            Public Colore As Color
            Public Testo As String
            Public TestoSinistra As Boolean
            Public Vuoto As Boolean
            Public Sub New(ByVal x As Double, ByVal y As Double, ByVal col As Color, ByVal testo As String, ByVal testoSinistra As Boolean, ByVal vuoto As Boolean)
                Me.X = x : Me.Y = y : Colore = col : Me.Testo = testo : Me.TestoSinistra = testoSinistra : Me.Vuoto = vuoto
            End Sub
        End Class

        Private Shared Function Valido(ByVal v As Double) As Boolean
            Return Not Double.IsNaN(v) AndAlso Not Double.IsInfinity(v)
        End Function

        ' Draws the chart into dis with the given style indices: frame/values (istr_gra, iste_gra), series line
        ' weight and labels (istr_ser, iste_ser), title, axis titles and axis values (iste_tit1..3), zero and
        ' intermediate lines (istr_lin0, istr_lini), background outline and fill (istr_sfo, istre_sfo).
        Public Shared Sub DisegnaGrafico(ByVal gr As DatiGrafico, ByVal serie As DatiSerie(), ByVal pallini As DatiPallino(), ByVal dis As ICadDisegno,
                                         ByVal istr_gra As Integer, ByVal iste_gra As Integer, ByVal istr_ser As Integer, ByVal iste_ser As Integer,
                                         ByVal iste_tit1 As Integer, ByVal iste_tit2 As Integer, ByVal iste_tit3 As Integer,
                                         ByVal istr_lin0 As Integer, ByVal istr_lini As Integer, ByVal istr_sfo As Integer, ByVal istre_sfo As Integer)
            If gr Is Nothing OrElse dis Is Nothing Then Return
            If serie Is Nothing Then serie = New DatiSerie() {}
            If pallini Is Nothing Then pallini = New DatiPallino() {}
            ' data range (0 always included on the value axis, so the zero line shows)
            Dim x0 As Double = Double.MaxValue, x1 As Double = Double.MinValue, y0 As Double = 0, y1 As Double = 0
            For Each s As DatiSerie In serie
                If s Is Nothing Then Continue For
                For i As Integer = 0 To s.Numero - 1
                    If Valido(s.X(i)) Then x0 = Math.Min(x0, s.X(i)) : x1 = Math.Max(x1, s.X(i))
                    If Valido(s.Y(i)) Then y0 = Math.Min(y0, s.Y(i)) : y1 = Math.Max(y1, s.Y(i))
                Next
            Next
            For Each pa As DatiPallino In pallini
                If Valido(pa.X) Then x0 = Math.Min(x0, pa.X) : x1 = Math.Max(x1, pa.X)
                If Valido(pa.Y) Then y0 = Math.Min(y0, pa.Y) : y1 = Math.Max(y1, pa.Y)
            Next
            If gr.UsaValoreMedioY AndAlso Valido(gr.ValoreMedioY) Then y0 = Math.Min(y0, gr.ValoreMedioY) : y1 = Math.Max(y1, gr.ValoreMedioY)
            If x0 > x1 Then x0 = 0 : x1 = 1
            If x1 - x0 <= 0 Then x1 = x0 + 1
            If y1 - y0 <= 0 Then y1 = y0 + 1
            Dim o As G2dPunto = gr.Origine
            Dim ax As G2dVettore = gr.AsseX, ay As G2dVettore = gr.AsseY
            Dim PG As Func(Of Double, Double, G2dPunto) =
                Function(x, y)
                    Dim tx As Double = (x - x0) / (x1 - x0), ty As Double = (y - y0) / (y1 - y0)
                    Return New G2dPunto(o.x + tx * ax.u + ty * ay.u, o.y + tx * ax.v + ty * ay.v)
                End Function
            Dim lx As Double = Math.Sqrt(ax.u * ax.u + ax.v * ax.v), ly As Double = Math.Sqrt(ay.u * ay.u + ay.v * ay.v)
            Dim rotx As Double = Math.Atan2(ax.v, ax.u)
            ' background and frame
            Dim fondo As New G2dPoligono
            fondo.Aggiungi(PG(x0, y0)) : fondo.Aggiungi(PG(x1, y0)) : fondo.Aggiungi(PG(x1, y1)) : fondo.Aggiungi(PG(x0, y1))
            dis.AggiungiPoligono(fondo, String.Empty, Color.Black, istr_sfo, istre_sfo)
            ' zero lines
            If y0 < 0 AndAlso y1 > 0 Then dis.AggiungiSegmento(PG(x0, 0), PG(x1, 0), String.Empty, Color.Black, istr_lin0)
            If x0 < 0 AndAlso x1 > 0 Then dis.AggiungiSegmento(PG(0, y0), PG(0, y1), String.Empty, Color.Black, istr_lin0)
            If gr.UsaValoreMedioY AndAlso Valido(gr.ValoreMedioY) Then
                dis.AggiungiSegmento(PG(x0, gr.ValoreMedioY), PG(x1, gr.ValoreMedioY), String.Empty, Color.Black, istr_lin0)
                dis.AggiungiTesto(PG(x1, gr.ValoreMedioY), gr.ValoreMedioY.ToString("F" & Math.Max(0, gr.NumeroDecimaliY)), rotx, G2d.Allineamento.CentroDestra, String.Empty, Color.Black, iste_tit3)
            End If
            ' intermediate lines and axis values (ends always; quarters when asked)
            Dim nx As Integer = If(gr.ValoriIntermediX, 4, 1), ny As Integer = If(gr.ValoriIntermediY, 4, 1)
            For i As Integer = 0 To nx
                Dim x As Double = x0 + (x1 - x0) * i / nx
                If i > 0 AndAlso i < nx Then dis.AggiungiSegmento(PG(x, y0), PG(x, y1), String.Empty, Color.Gray, istr_lini)
                dis.AggiungiTesto(PG(x, y0), x.ToString("F" & Math.Max(0, gr.NumeroDecimaliX)), rotx, G2d.Allineamento.SottoCentro, String.Empty, Color.Black, iste_tit3)
            Next
            For j As Integer = 0 To ny
                Dim y As Double = y0 + (y1 - y0) * j / ny
                If j > 0 AndAlso j < ny Then dis.AggiungiSegmento(PG(x0, y), PG(x1, y), String.Empty, Color.Gray, istr_lini)
                dis.AggiungiTesto(PG(x0, y), y.ToString("F" & Math.Max(0, gr.NumeroDecimaliY)), rotx, G2d.Allineamento.CentroSinistra, String.Empty, Color.Black, iste_tit3)
            Next
            Dim cornice As New G2dPoligono
            cornice.Aggiungi(PG(x0, y0)) : cornice.Aggiungi(PG(x1, y0)) : cornice.Aggiungi(PG(x1, y1)) : cornice.Aggiungi(PG(x0, y1))
            dis.AggiungiPoligono(cornice, String.Empty, Color.Black, istr_gra, 1)
            ' titles
            If Not String.IsNullOrEmpty(gr.Titolo) Then dis.AggiungiTesto(PG(0.5 * (x0 + x1), y1), gr.Titolo, rotx, G2d.Allineamento.SopraCentro, String.Empty, Color.Black, iste_tit1)
            If Not String.IsNullOrEmpty(gr.TitoloX) Then dis.AggiungiTesto(PG(x1, y0), gr.TitoloX, rotx, G2d.Allineamento.CentroDestra, String.Empty, Color.Black, iste_tit2)
            If Not String.IsNullOrEmpty(gr.TitoloY) Then dis.AggiungiTesto(PG(x0, y1), gr.TitoloY, rotx, G2d.Allineamento.SopraDestra, String.Empty, Color.Black, iste_tit2)
            ' series: one line style a weight, made from the given one, so that each series keeps its colour
            Dim base As CadStileTratto = dis.Stili.StileTratto(istr_ser)
            Dim dpal As Double = 0.012 * Math.Max(lx, ly)
            For Each s As DatiSerie In serie
                If s Is Nothing OrElse s.Numero = 0 Then Continue For
                Dim nome As String = String.Format("Grafico_Serie_{0}_{1}", base.Indice, s.Spessore)
                Dim st As CadStileTratto = dis.Stili.StileTratto(nome)
                If st Is Nothing Then st = dis.Stili.AggiungiStileTratto(nome, 1, False)
                st.DimensioniStile = base.DimensioniStile
                st.Tratto.Spessore = Math.Max(base.Tratto.Spessore, 0.18F) * Math.Max(1, s.Spessore)
                st.UsaRiempimento = False
                Dim pl As New G2dPolilinea
                Dim ultimo As G2dPunto
                For i As Integer = 0 To s.Numero - 1
                    If Not (Valido(s.X(i)) AndAlso Valido(s.Y(i))) Then Continue For
                    ultimo = PG(s.X(i), s.Y(i))
                    pl.Aggiungi(ultimo)
                    If gr.PuntiNotevoli Then dis.AggiungiCerchio(ultimo, 0.5 * dpal, String.Empty, s.ColorePunti, istr_gra, Pieno(dis, s.ColorePunti))
                Next
                If pl.NumVertici >= 2 Then dis.AggiungiPolilinea(pl, s.Nome, s.ColoreLinea, st.Indice)
                If pl.NumVertici >= 1 AndAlso Not String.IsNullOrEmpty(s.Nome) Then dis.AggiungiTesto(ultimo, s.Nome, rotx, G2d.Allineamento.CentroDestra, String.Empty, s.ColorePunti, iste_ser)
            Next
            ' labelled dots
            For Each pa As DatiPallino In pallini
                If Not (Valido(pa.X) AndAlso Valido(pa.Y)) Then Continue For
                Dim c As G2dPunto = PG(pa.X, pa.Y)
                dis.AggiungiCerchio(c, dpal, String.Empty, pa.Colore, istr_gra, If(pa.Vuoto, 1, Pieno(dis, pa.Colore)))
                If Not String.IsNullOrEmpty(pa.Testo) Then
                    dis.AggiungiTesto(c, pa.Testo, rotx, If(pa.TestoSinistra, G2d.Allineamento.CentroSinistra, G2d.Allineamento.CentroDestra), String.Empty, pa.Colore, iste_ser)
                End If
            Next
        End Sub

        ' Index of a plain fill style of colour c (made once per drawing).
        Private Shared Function Pieno(ByVal dis As ICadDisegno, ByVal c As Color) As Integer
            Dim nome As String = "Grafico_Pallino_" & c.ToArgb().ToString("X8")
            Dim st As CadStileRetino = dis.Stili.StileRetino(nome)
            If st Is Nothing Then
                st = dis.Stili.AggiungiStileRetino(nome, False)
                st.UsaRiempimento = True
                st.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno
                st.Riempimento.Colore = c
            End If
            Return st.Indice
        End Function
    End Class
End Namespace
