' Stand-in for the maker's library (OmniaIS.CadElemento): the base of every element of a drawing. The
' program's Prx* classes override it; the plain shapes of ICadDisegno (CadEle* below) derive from it too.
Namespace OmniaIS
    Partial Public Class CadElemento
        ' Draws the element; tr_rf maps element to drawing coordinates, tr_fd drawing to sheet coordinates.
        Public Sub Disegna(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
            DisegnaElemento(dis, tr_rf, tr_fd, ist, opzd)
        End Sub

        Protected Overridable Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
        End Sub

        Public Overridable Sub Esporta(ByVal sc As ICadDxfDisegno, ByVal opz As Cad.OpzEsportaDxf, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili)
        End Sub

        Public Overridable ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overridable Function Limiti() As G2dRett
            Return Nothing
        End Function

        Public Overridable Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
            Return Limiti()
        End Function

        ' Distance of p0 (drawing coordinates) from the element: by default from its bounds (0 inside them).
        Public Overridable Function Distanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Double
            Dim r As G2dRett = Limiti(dis, tr, ist)
            If r.Vuoto Then Return Double.MaxValue
            Dim dx As Double = Math.Max(0, Math.Max(r.MinX - p0.x, p0.x - r.MaxX))
            Dim dy As Double = Math.Max(0, Math.Max(r.MinY - p0.y, p0.y - r.MaxY))
            Return Math.Sqrt(dx * dx + dy * dy)
        End Function

        Public Overridable ReadOnly Property InfoStringa() As String
            Get
                Return String.Format("|elemento={0}|", Nome)
            End Get
        End Property

        Public Overridable Function InfoStringaPunto(ByRef pf As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As String
            Return InfoStringa
        End Function

        Public Overridable ReadOnly Property Nome() As String
            Get
                Return String.Empty
            End Get
        End Property

        Public Overridable Property Colore() As Color = Color.Black

        Public Overridable Property Allineamento() As G2d.Allineamento = G2d.Allineamento.Centrato

        ' Style handling of elements that refer to the drawing's styles by index.
        Public Overridable Function StileUsa(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
            Return False
        End Function
        Public Overridable Sub StileSostituisci(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
        End Sub
        Public Overridable Sub StileAssegna(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer)
        End Sub

        ' Grip points (nodes) that the user can pick and move.
        Public Overridable ReadOnly Property PcNum() As Integer
            Get
                Return 0
            End Get
        End Property
        Public Overridable ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
            Get
                Return New G2dPunto
            End Get
        End Property
        Public Overridable Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
            Return False
        End Function
        ' Midpoints (snap points).
        Public Overridable ReadOnly Property PmNum() As Integer
            Get
                Return 0
            End Get
        End Property
        Public Overridable ReadOnly Property PmVal(ByVal i As Integer) As G2dPunto
            Get
                Return New G2dPunto
            End Get
        End Property
        Public Overridable ReadOnly Property PtRot() As G2dPunto
            Get
                Return New G2dPunto
            End Get
        End Property
        Public Overridable ReadOnly Property PtRotAttivo() As Boolean
            Get
                Return False
            End Get
        End Property
        Public Overridable Function PtRotImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
            Return False
        End Function
        Public Overridable ReadOnly Property PtTra() As G2dPunto
            Get
                Return New G2dPunto
            End Get
        End Property
        Public Overridable ReadOnly Property PtTraAttivo() As Boolean
            Get
                Return False
            End Get
        End Property
        Public Overridable Function PtTraImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
            Return False
        End Function

        ' Intersections: the base element has no outline of its own.
        Public Overridable Function Interseca(ByVal lin As IG2dLinea) As Boolean
            Return False
        End Function
        Public Overridable Function Interseca(ByVal lin As IG2dLinea, ByVal ip As G2dInsPunti) As Integer
            Return 0
        End Function
        Public Overridable Function Interseca(ByVal ele As CadElemento) As Boolean
            Return False
        End Function
        Public Overridable Function Interseca(ByVal ele As CadElemento, ByVal ip As G2dInsPunti) As Integer
            Return 0
        End Function
        Public Overridable Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Boolean
            Return False
        End Function
        Public Overridable Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal ip As G2dInsPunti, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Integer
            Return 0
        End Function
        Public Overridable Function Proietta(ByVal p As G2dPunto, ByRef ppr As G2dPunto) As Boolean
            Return False
        End Function
        Public Overridable Sub Trasforma(ByVal tr As G2dTrasf)
        End Sub
        Public Overridable Function Clone() As CadElemento
            Return DirectCast(MemberwiseClone(), CadElemento)
        End Function
    End Class

    ' ------------------------------------------------------------------ plain shapes of a drawing
    ' The name the drawing gave the shape.
    Friend MustInherit Class CadEleNominato
        Inherits CadElemento
        Friend NomeEle As String
        Public Overrides ReadOnly Property Nome As String
            Get
                Return NomeEle
            End Get
        End Property
    End Class

    ' Lines through points: segment, polyline (open) or polygon (closed, may be hatched).
    Friend Class CadEleLinee
        Inherits CadEleNominato
        Friend Pt As List(Of G2dPunto)
        Friend Chiusa As Boolean
        Friend Istr As Integer
        Friend Isre As Integer = -1
        Public Overrides Function Limiti() As G2dRett
            Dim r As G2dRett = G2dRett.Nullo
            For Each p As G2dPunto In Pt
                r.Includi(p)
            Next
            Return r
        End Function
        Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
            Dim r As G2dRett = G2dRett.Nullo
            For Each p As G2dPunto In Pt
                Dim q As G2dPunto = If(tr_rf Is Nothing, p, tr_rf.Trasforma(p))
                r.Includi(q)
            Next
            Return r
        End Function
        Private Function Poligono() As G2dPoligono
            Dim pl As New G2dPoligono
            For Each p As G2dPunto In Pt : pl.Aggiungi(p) : Next
            Return pl
        End Function
        Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
            If Chiusa Then
                Cad.DisegnaPoligono(dis, Poligono(), tr_rf, tr_fd, Colore, ist.StileTratto(Istr), ist.StileRetino(Isre), opzd)
            Else
                For i As Integer = 0 To Pt.Count - 2
                    Cad.DisegnaSegmento(dis, New G2dSegmento(Pt(i), Pt(i + 1)), tr_rf, tr_fd, Colore, ist.StileTratto(Istr), opzd)
                Next
            End If
        End Sub
        Public Overrides Sub Esporta(ByVal sc As ICadDxfDisegno, ByVal opz As Cad.OpzEsportaDxf, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili)
            If Chiusa Then
                Cad.EsportaPoligono(sc, Poligono(), tr_rf, Colore, ist.StileTratto(Istr), If(opz Is Nothing OrElse opz.EsportaRetini, ist.StileRetino(Isre), Nothing))
            Else
                For i As Integer = 0 To Pt.Count - 2
                    Cad.EsportaSegmento(sc, Pt(i), Pt(i + 1), tr_rf, Colore, ist.StileTratto(Istr))
                Next
            End If
        End Sub
        Public Overrides ReadOnly Property PcNum As Integer
            Get
                Return Pt.Count
            End Get
        End Property
        Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
            Get
                Return Pt(i)
            End Get
        End Property
        Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
            If i < 0 OrElse i >= Pt.Count Then Return False
            Pt(i) = pc
            Return True
        End Function
        Public Overrides Function Distanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Double
            Dim d As Double = Double.MaxValue
            Dim n As Integer = Pt.Count
            Dim m As Integer = If(Chiusa, n, n - 1)
            For i As Integer = 0 To m - 1
                Dim a As G2dPunto = Pt(i), b As G2dPunto = Pt((i + 1) Mod n)
                If tr IsNot Nothing Then a = tr.Trasforma(a) : b = tr.Trasforma(b)
                d = Math.Min(d, DistanzaSegmento(p0, a, b))
            Next
            If n = 1 Then d = Math.Sqrt((p0.x - Pt(0).x) ^ 2 + (p0.y - Pt(0).y) ^ 2)
            Return d
        End Function
        Friend Shared Function DistanzaSegmento(ByVal p As G2dPunto, ByVal a As G2dPunto, ByVal b As G2dPunto) As Double
            Dim dx As Double = b.x - a.x, dy As Double = b.y - a.y
            Dim l2 As Double = dx * dx + dy * dy
            Dim t As Double = 0
            If l2 > 0 Then t = Math.Max(0, Math.Min(1, ((p.x - a.x) * dx + (p.y - a.y) * dy) / l2))
            Dim qx As Double = a.x + t * dx - p.x, qy As Double = a.y + t * dy - p.y
            Return Math.Sqrt(qx * qx + qy * qy)
        End Function
    End Class

    Friend Class CadEleCerchio
        Inherits CadEleNominato
        Friend Centro As G2dPunto
        Friend Raggio As Double
        Friend Istr As Integer
        Friend Isre As Integer = -1
        Public Overrides Function Limiti() As G2dRett
            Return New G2dRett(Centro.x - Raggio, Centro.y - Raggio, Centro.x + Raggio, Centro.y + Raggio)
        End Function
        Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
            Dim c As G2dPunto = If(tr_rf Is Nothing, Centro, tr_rf.Trasforma(Centro))
            Return New G2dRett(c.x - Raggio, c.y - Raggio, c.x + Raggio, c.y + Raggio)
        End Function
        Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
            Cad.DisegnaCerchio(dis, New G2dCerchio(Centro, 2 * Raggio), tr_rf, tr_fd, Colore, ist.StileTratto(Istr), ist.StileRetino(Isre), opzd)
        End Sub
        Public Overrides Sub Esporta(ByVal sc As ICadDxfDisegno, ByVal opz As Cad.OpzEsportaDxf, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili)
            Cad.EsportaCerchio(sc, Centro, Raggio, tr_rf, Colore, ist.StileTratto(Istr), If(opz Is Nothing OrElse opz.EsportaRetini, ist.StileRetino(Isre), Nothing))
        End Sub
        Public Overrides ReadOnly Property PcNum As Integer
            Get
                Return 1
            End Get
        End Property
        Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
            Get
                Return Centro
            End Get
        End Property
        Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
            Centro = pc
            Return True
        End Function
        Public Overrides Function Distanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Double
            Dim c As G2dPunto = If(tr Is Nothing, Centro, tr.Trasforma(Centro))
            Return Math.Max(0, Math.Sqrt((p0.x - c.x) ^ 2 + (p0.y - c.y) ^ 2) - Raggio)
        End Function
    End Class

    ' A text, or a text box when Lb/Ha are set.
    Friend Class CadEleTesto
        Inherits CadEleNominato
        Friend P As G2dPunto
        Friend Txt As String
        Friend Rot As Double
        Friend All As G2d.Allineamento
        Friend Iste As Integer
        Friend Casella As Boolean
        Friend Lb, Ha As Double
        Friend Adatt As Cad.MCAdattamento
        Friend Marg As G2d.MarginiRett
        Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
            If Casella Then
                Dim a As G2dPunto = P, b As New G2dPunto(P.x + Lb, P.y + Ha)
                If tr_rf IsNot Nothing Then a = tr_rf.Trasforma(a) : b = tr_rf.Trasforma(b)
                Return New G2dRett(a.x, a.y, b.x, b.y)
            End If
            Return Cad.LimitiTesto(dis, P, Txt, All, Rot, tr_rf, ist.StileTesto(Iste))
        End Function
        Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
            If Casella Then
                Cad.DisegnaCasellaTesto(dis, P, Lb, Ha, Txt, Rot, All, Adatt, Marg, tr_rf, tr_fd, Colore, ist.StileTesto(Iste), opzd)
            Else
                Cad.DisegnaTesto(dis, P, Txt, Rot, All, tr_rf, tr_fd, Colore, ist.StileTesto(Iste), opzd)
            End If
        End Sub
        Public Overrides Sub Esporta(ByVal sc As ICadDxfDisegno, ByVal opz As Cad.OpzEsportaDxf, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili)
            If Casella Then
                Cad.EsportaTesto(sc, New G2dPunto(P.x + 0.5 * Lb, P.y + 0.5 * Ha), Txt, Rot, G2d.Allineamento.Centrato, tr_rf, Colore, ist.StileTesto(Iste))
            Else
                Cad.EsportaTesto(sc, P, Txt, Rot, All, tr_rf, Colore, ist.StileTesto(Iste))
            End If
        End Sub
        Public Overrides ReadOnly Property PcNum As Integer
            Get
                Return 1
            End Get
        End Property
        Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
            Get
                Return P
            End Get
        End Property
        Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
            P = pc
            Return True
        End Function
    End Class

    Friend Class CadEleQuota
        Inherits CadEleNominato
        Friend P0, P1, Pq As G2dPunto
        Friend Tipo As Cad.TipoQuota
        Friend Txt As String
        Friend All As G2d.Allineamento
        Friend Istq As Integer
        Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
            Return Cad.LimitiQuota(dis, P0, P1, Pq, Tipo, All, Txt, tr_rf, ist.StileQuota(Istq))
        End Function
        Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
            Cad.DisegnaQuota(dis, P0, P1, Pq, Txt, Tipo, All, tr_rf, tr_fd, Colore, ist.StileQuota(Istq), opzd)
        End Sub
        Public Overrides Sub Esporta(ByVal sc As ICadDxfDisegno, ByVal opz As Cad.OpzEsportaDxf, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili)
            Cad.EsportaQuota(sc, P0, P1, Pq, False, Txt, Tipo, All, tr_rf, Colore, ist.StileQuota(Istq))
        End Sub
        Public Overrides ReadOnly Property PcNum As Integer
            Get
                Return 2
            End Get
        End Property
        Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
            Get
                Return If(i = 0, P0, P1)
            End Get
        End Property
    End Class
End Namespace
