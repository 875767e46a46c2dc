' Stand-in for the maker's library (OmniaIS.ICadDisegno / CadDisegno): a drawing made of layers of elements
' plus its style set. The Disegni* modules add lines, circles, polygons, hatches, texts and dimensions to it;
' it draws itself through a WGdiDisegnatore and writes itself to DXF.
Namespace OmniaIS

    ' One layer: a name, its states and its elements in drawing order.
    Public Class CadLivello
        Public Nome As String
        Public Leggibile As Boolean = True
        Public Selezionabile As Boolean = True
        Public Intrappolabile As Boolean = True
        Public ReadOnly Elementi As New List(Of CadElemento)
    End Class

    ' The layers of a drawing; elements go to the active layer.
    Public Class CadInsLivelli
        Private m_l As New List(Of CadLivello)
        Private m_att As Integer

        Public Sub New()
            Svuota()
        End Sub

        Friend Sub Svuota()
            m_l.Clear()
            m_l.Add(New CadLivello With {.Nome = "0"})
            m_att = 0
        End Sub

        ' Empties every layer but keeps the layers, their order (the drawing order) and their states.
        Friend Sub SvuotaElementi()
            For Each l As CadLivello In m_l
                l.Elementi.Clear()
            Next
            m_att = 0
        End Sub

        Public ReadOnly Property Numero As Integer
            Get
                Return m_l.Count
            End Get
        End Property

        Friend ReadOnly Property Livello(ByVal i As Integer) As CadLivello
            Get
                Return m_l(i)
            End Get
        End Property

        Friend ReadOnly Property Attivo As CadLivello
            Get
                Return m_l(m_att)
            End Get
        End Property

        Public Function IndiceDi(ByVal nome As String) As Integer
            For i As Integer = 0 To m_l.Count - 1
                If String.Equals(m_l(i).Nome, nome, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ' Creates the layer (or finds it, when it exists) and makes it active if attiva.
        Public Function Crea(ByVal nome As String, Optional ByVal attiva As Boolean = False) As Integer
            Dim i As Integer = IndiceDi(nome)
            If i < 0 Then
                m_l.Add(New CadLivello With {.Nome = nome})
                i = m_l.Count - 1
            End If
            If attiva Then m_att = i
            Return i
        End Function

        ' Makes the named layer active, creating it when missing.
        Public Sub Attiva(ByVal nome As String)
            m_att = Crea(nome, True)
        End Sub

        Public Sub Attiva(ByVal indice As Integer)
            If indice >= 0 AndAlso indice < m_l.Count Then m_att = indice
        End Sub

        Private Function Trova(ByVal nome As String) As CadLivello
            Return m_l(Crea(nome, False))
        End Function

        Public Property StatoLeggibile(ByVal nome As String) As Boolean
            Get
                Return Trova(nome).Leggibile
            End Get
            Set(ByVal value As Boolean)
                Trova(nome).Leggibile = value
            End Set
        End Property

        Public Property StatoSelezionabile(ByVal nome As String) As Boolean
            Get
                Return Trova(nome).Selezionabile
            End Get
            Set(ByVal value As Boolean)
                Trova(nome).Selezionabile = value
            End Set
        End Property

        Public Property StatoIntrappolabile(ByVal nome As String) As Boolean
            Get
                Return Trova(nome).Intrappolabile
            End Get
            Set(ByVal value As Boolean)
                Trova(nome).Intrappolabile = value
            End Set
        End Property
    End Class

    Partial Public Class ICadDisegno
        Private m_stili As New CadInsStili
        Private m_livelli As New CadInsLivelli
        Public ColoreSfondo As Color = Color.White

        ' Raised after every change, so that a control showing the drawing can repaint.
        Public Event Modificato As EventHandler

        Public ReadOnly Property Stili As CadInsStili
            Get
                Return m_stili
            End Get
        End Property

        Public ReadOnly Property Livelli As CadInsLivelli
            Get
                Return m_livelli
            End Get
        End Property

        Friend Sub Cambiato()
            RaiseEvent Modificato(Me, EventArgs.Empty)
        End Sub

        ' The layers made once by the program keep their order and states: only their elements go.
        Friend Sub SvuotaTutto()
            m_livelli.SvuotaElementi()
            m_stili.Svuota()
            Cambiato()
        End Sub

        Friend Sub SvuotaLivelloAttivo()
            m_livelli.Attivo.Elementi.Clear()
            Cambiato()
        End Sub

        ' All elements with their layers, in drawing order.
        Friend Iterator Function Elementi() As IEnumerable(Of KeyValuePair(Of CadLivello, CadElemento))
            For i As Integer = 0 To m_livelli.Numero - 1
                Dim l As CadLivello = m_livelli.Livello(i)
                For Each e As CadElemento In l.Elementi.ToArray()
                    Yield New KeyValuePair(Of CadLivello, CadElemento)(l, e)
                Next
            Next
        End Function

        Public Sub AggiungiElemento(ByVal ele As CadElemento)
            If ele Is Nothing Then Return
            m_livelli.Attivo.Elementi.Add(ele)
            Cambiato()
        End Sub

        Private Shared Function Col(ByVal c As Color) As Color
            If c.IsEmpty Then Return Color.Black
            Return c
        End Function

        ' A style index below zero means the active style at the time of the call.
        Private Function Tr(ByVal i As Integer) As Integer
            Return If(i < 0, m_stili.StileTratto(-1).Indice, i)
        End Function
        Private Function Re(ByVal i As Integer) As Integer
            Return If(i < 0, m_stili.StileRetino(-1).Indice, i)
        End Function
        Private Function Te(ByVal i As Integer) As Integer
            Return If(i < 0, m_stili.StileTesto(-1).Indice, i)
        End Function
        Private Function Qu(ByVal i As Integer) As Integer
            Return If(i < 0, m_stili.StileQuota(-1).Indice, i)
        End Function

        Public Sub AggiungiSegmento(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, Optional ByVal nome As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal istr As Integer = -1)
            AggiungiElemento(New CadEleLinee With {.Pt = New List(Of G2dPunto) From {p0, p1}, .NomeEle = nome, .Colore = Col(colore), .Istr = Tr(istr)})
        End Sub

        Public Sub AggiungiPolilinea(ByVal pl As G2dPolilinea, Optional ByVal nome As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal istr As Integer = -1)
            If pl Is Nothing Then Return
            Dim pts As New List(Of G2dPunto)
            For i As Integer = 0 To pl.NumVertici - 1 : pts.Add(pl.Vertice(i)) : Next
            AggiungiElemento(New CadEleLinee With {.Pt = pts, .NomeEle = nome, .Colore = Col(colore), .Istr = Tr(istr)})
        End Sub

        Public Sub AggiungiPoligono(ByVal pol As G2dPoligono, Optional ByVal nome As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal istr As Integer = -1, Optional ByVal isre As Integer = -1)
            If pol Is Nothing Then Return
            Dim pts As New List(Of G2dPunto)
            For i As Integer = 0 To pol.NumVertici - 1 : pts.Add(pol.Vertice(i)) : Next
            AggiungiElemento(New CadEleLinee With {.Pt = pts, .Chiusa = True, .NomeEle = nome, .Colore = Col(colore), .Istr = Tr(istr), .Isre = Re(isre)})
        End Sub

        ' Circle by centre and diameter.
        Public Sub AggiungiCerchio(ByVal c As G2dPunto, ByVal diametro As Double, Optional ByVal nome As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal istr As Integer = -1, Optional ByVal isre As Integer = -1)
            AggiungiElemento(New CadEleCerchio With {.Centro = c, .Raggio = 0.5 * Math.Abs(diametro), .NomeEle = nome, .Colore = Col(colore), .Istr = Tr(istr), .Isre = Re(isre)})
        End Sub

        ' Text at p; rot in radians; all places the text around p.
        Public Sub AggiungiTesto(ByVal p As G2dPunto, ByVal txt As String, ByVal rot As Double, ByVal all As G2d.Allineamento, Optional ByVal nome As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal iste As Integer = -1)
            AggiungiElemento(New CadEleTesto With {.P = p, .Txt = txt, .Rot = rot, .All = all, .NomeEle = nome, .Colore = Col(colore), .Iste = Te(iste)})
        End Sub

        ' Text in a lb x ha box whose lower-left corner is p.
        Public Sub AggiungiCasellaTesto(ByVal p As G2dPunto, ByVal lb As Double, ByVal ha As Double, ByVal txt As String, Optional ByVal rot As Double = 0,
                                        Optional ByVal all As G2d.Allineamento = G2d.Allineamento.Centrato, Optional ByVal adatt As Cad.MCAdattamento = Cad.MCAdattamento.Riduci,
                                        Optional ByVal marg As G2d.MarginiRett = Nothing, Optional ByVal nome As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal iste As Integer = -1)
            AggiungiElemento(New CadEleTesto With {.P = p, .Txt = txt, .Rot = rot, .All = all, .NomeEle = nome, .Colore = Col(colore), .Iste = Te(iste),
                                                   .Casella = True, .Lb = lb, .Ha = ha, .Adatt = adatt, .Marg = marg})
        End Sub

        ' Dimension between p0 and p1 whose line passes through pq; an empty text shows the measure.
        Public Sub AggiungiQuota(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal tipo As Cad.TipoQuota, ByVal txt As String, ByVal all As G2d.Allineamento,
                                 Optional ByVal nome As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal istq As Integer = -1)
            AggiungiElemento(New CadEleQuota With {.P0 = p0, .P1 = p1, .Pq = pq, .Tipo = tipo, .Txt = txt, .All = all, .NomeEle = nome, .Colore = Col(colore), .Istq = Qu(istq)})
        End Sub

        Public Sub AggiungiQuota(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal pq As G2dPunto, ByVal tipo As Cad.TipoQuota, ByVal all As G2d.Allineamento,
                                 Optional ByVal nome As String = "", Optional ByVal colore As Color = Nothing, Optional ByVal istq As Integer = -1)
            AggiungiQuota(p0, p1, pq, tipo, String.Empty, all, nome, colore, istq)
        End Sub

        ' Bounds of all elements in drawing coordinates; empty (Vuoto) for an empty drawing.
        Friend Function LimitiTotali(ByVal dis As WGdiDisegnatore) As G2dRett
            Dim r As G2dRett = G2dRett.Nullo
            Dim id As New G2dTrasf
            For Each kv As KeyValuePair(Of CadLivello, CadElemento) In Elementi()
                Dim e As CadElemento = kv.Value
                If Not e.HaLimiti(False) Then Continue For
                Dim l As G2dRett = G2dRett.Nullo
                Try
                    l = e.Limiti(dis, id, m_stili)
                Catch ex As Exception
                    l = G2dRett.Nullo
                End Try
                If l.Vuoto Then Continue For
                If Double.IsNaN(l.MinX) OrElse Double.IsInfinity(l.MinX) OrElse Double.IsNaN(l.MaxY) OrElse Double.IsInfinity(l.MaxY) Then Continue For
                r.Includi(New G2dPunto(l.MinX, l.MinY))
                r.Includi(New G2dPunto(l.MaxX, l.MaxY))
            Next
            Return r
        End Function

        ' Draws every element; one failing element does not stop the others.
        Friend Sub Disegna(ByVal dis As WGdiDisegnatore)
            Dim id As New G2dTrasf, fd As New G2dTrasf
            Dim opz As New Cad.OpzDisegno
            For Each kv As KeyValuePair(Of CadLivello, CadElemento) In Elementi()
                Try
                    kv.Value.Disegna(dis, id, fd, m_stili, opz)
                Catch ex As Exception
                    Debug.WriteLine("CAD: " & ex.Message)
                End Try
            Next
        End Sub

        ' Writes the drawing to sc, one DXF layer a drawing layer.
        Public Sub Esporta(ByVal sc As ICadDxfDisegno, ByVal opz As Cad.OpzEsportaDxf)
            Dim id As New G2dTrasf
            For Each kv As KeyValuePair(Of CadLivello, CadElemento) In Elementi()
                sc.Livello = kv.Key.Nome
                Try
                    kv.Value.Esporta(sc, opz, id, m_stili)
                Catch ex As Exception
                    Debug.WriteLine("DXF: " & ex.Message)
                End Try
            Next
        End Sub

        ' Writes the drawing as a DXF text file.
        Public Sub EsportaDxf(ByVal nomefile As String, ByVal opz As Cad.OpzEsportaDxf)
            Dim sc As New CadScrittoreDxf
            Esporta(sc, If(opz, New Cad.OpzEsportaDxf))
            sc.Salva(nomefile)
        End Sub

        ' Saves a JPEG picture of the drawing whose longer side is dimpix pixels.
        Public Sub SalvaImmagine(ByVal nomefile As String, ByVal dimpix As Integer)
            Using b As Bitmap = Cad.ImmagineBitmap(Me, dimpix)
                b.Save(nomefile, Imaging.ImageFormat.Jpeg)
            End Using
        End Sub
    End Class

    Public Class CadDisegno
        Inherits ICadDisegno
    End Class
End Namespace
