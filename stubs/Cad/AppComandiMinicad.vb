' Stand-in for the maker's library (OmniaIS.AppComando*Minicad): commands that take their input from clicks
' on a CtrMiniCad (a point, a segment, a window, a window then segments), optionally after a typed text.
' The points are snapped when asked and passed through TrasformaPuntoDaMouse.
Namespace OmniaIS
    Public MustInherit Class AppComandoMinicad
        Inherits AppComando
        Private m_cad As CtrMiniCad
        Private m_trappola As Boolean
        Private m_testo As Boolean
        Private m_testoOk As Boolean
        Private ReadOnly m_richiesti As Integer
        Protected m_punti As New List(Of G2dPunto)

        Protected Sub New(ByVal c As CtrMiniCad, ByVal ripeti As Boolean, ByVal trappola As Boolean, ByVal testo As Boolean, ByVal richiesti As Integer)
            MyBase.New(ripeti)
            m_cad = c : m_trappola = trappola : m_testo = testo : m_richiesti = richiesti
        End Sub

        Protected ReadOnly Property Minicad As CtrMiniCad
            Get
                Return m_cad
            End Get
        End Property

        ' Points still needed before the command can run.
        Protected ReadOnly Property PuntiRichiesti As Integer
            Get
                Return m_richiesti
            End Get
        End Property
        ' Rubber band shown from the last point while more points are needed.
        Friend Overridable ReadOnly Property Elastico As CtrMiniCad.TipoElastico
            Get
                Return CtrMiniCad.TipoElastico.Segmento
            End Get
        End Property

        Protected Overridable ReadOnly Property RichiestaTesto As String
            Get
                Return String.Empty
            End Get
        End Property

        Protected Overridable Function VerificaTesto(ByVal txtint As String, ByVal txtsep() As String, ByVal info As IAppInfoComandi) As Boolean
            Return True
        End Function

        Protected Overridable Function TrasformaPuntoDaMouse(ByVal p As G2dPunto) As G2dPunto
            Return p
        End Function

        Public ReadOnly Property Pronto As Boolean
            Get
                Return (Not m_testo OrElse m_testoOk) AndAlso m_punti.Count >= PuntiRichiesti
            End Get
        End Property

        Public Overrides ReadOnly Property Richiesta As String
            Get
                If m_testo AndAlso Not m_testoOk Then Return RichiestaTesto
                Return String.Format("{0}: indicare il punto {1}", Nome, m_punti.Count + 1)
            End Get
        End Property

        Protected Friend Overrides Function DatiTesto(ByVal txt As String, ByVal info As IAppInfoComandi) As EsitoDati
            If Not m_testo OrElse m_testoOk Then Return EsitoDati.Ignorati
            If txt Is Nothing Then txt = String.Empty
            Dim sep As String() = txt.Split(","c).Select(Function(s) s.Trim()).ToArray()
            m_testoOk = VerificaTesto(txt.Trim(), sep, info)
            If Not m_testoOk Then Return EsitoDati.Rifiutati
            Return If(Pronto, EsitoDati.Completi, EsitoDati.Accettati)
        End Function

        Protected Friend Overrides Function DatiMouseClick(ByVal sender As Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs) As EsitoDati
            If e Is Nothing OrElse (m_cad IsNot Nothing AndAlso sender IsNot Nothing AndAlso sender IsNot m_cad) Then Return EsitoDati.Ignorati
            If m_testo AndAlso Not m_testoOk Then Return EsitoDati.Ignorati
            If m_punti.Count >= PuntiRichiesti Then Return EsitoDati.Ignorati
            Dim p As G2dPunto = If(m_trappola, e.TrappolaPuntoReale, e.PuntoReale)
            m_punti.Add(TrasformaPuntoDaMouse(p))
            If m_cad IsNot Nothing Then
                If m_punti.Count < PuntiRichiesti Then
                    m_cad.ImpostaElastico(Elastico, m_punti(m_punti.Count - 1))
                Else
                    m_cad.ImpostaElastico(CtrMiniCad.TipoElastico.Nessuno, p)
                End If
            End If
            Return If(Pronto, EsitoDati.Completi, EsitoDati.Accettati)
        End Function

        ' At the start and at each repetition the points are asked for again.
        Protected Overrides Sub OnInizia()
            RicominciaPunti()
        End Sub

        Protected Overridable Sub RicominciaPunti()
            m_punti.Clear()
        End Sub

        Protected Overrides Sub OnTermina(ByVal annullato As Boolean)
            If m_cad IsNot Nothing Then m_cad.ImpostaElastico(CtrMiniCad.TipoElastico.Nessuno, New G2dPunto)
        End Sub

        Private Function Punto(ByVal i As Integer) As G2dPunto
            If i >= 0 AndAlso i < m_punti.Count Then Return m_punti(i)
            Return New G2dPunto
        End Function

        Protected ReadOnly Property PuntoReale As G2dPunto
            Get
                Return Punto(0)
            End Get
        End Property
        Protected ReadOnly Property PuntoRealeIni As G2dPunto
            Get
                Return Punto(m_punti.Count - 2)
            End Get
        End Property
        Protected ReadOnly Property PuntoRealeFin As G2dPunto
            Get
                Return Punto(m_punti.Count - 1)
            End Get
        End Property
        ' The window corners from its first two points, whatever the order of the clicks.
        Protected ReadOnly Property PuntoRealeInfSin As G2dPunto
            Get
                Dim a As G2dPunto = Punto(0), b As G2dPunto = Punto(1)
                Return New G2dPunto(Math.Min(a.x, b.x), Math.Min(a.y, b.y))
            End Get
        End Property
        Protected ReadOnly Property PuntoRealeSupDes As G2dPunto
            Get
                Dim a As G2dPunto = Punto(0), b As G2dPunto = Punto(1)
                Return New G2dPunto(Math.Max(a.x, b.x), Math.Max(a.y, b.y))
            End Get
        End Property
    End Class

    Partial Public MustInherit Class AppComandoPuntoMinicad
        Inherits AppComandoMinicad
        Public Sub New(ByVal c As CtrMiniCad, ByVal ripeti As Boolean, ByVal trappola As Boolean)
            MyBase.New(c, ripeti, trappola, False, 1)
        End Sub
    End Class

    Partial Public MustInherit Class AppComandoSegmentoMinicad
        Inherits AppComandoMinicad
        ' continua: on repetition the next segment starts where the last one ended.
        Private m_continua As Boolean
        Public Sub New(ByVal c As CtrMiniCad, ByVal ripeti As Boolean, ByVal trappola As Boolean, ByVal continua As Boolean)
            MyBase.New(c, ripeti, trappola, False, 2)
            m_continua = continua
        End Sub
        Protected Overrides Sub RicominciaPunti()
            Dim ultimo As G2dPunto = PuntoRealeFin
            Dim primo As Boolean = m_punti.Count = 0
            MyBase.RicominciaPunti()
            If m_continua AndAlso Not primo Then
                m_punti.Add(ultimo)
                If Minicad IsNot Nothing Then Minicad.ImpostaElastico(CtrMiniCad.TipoElastico.Segmento, ultimo)
            End If
        End Sub
    End Class

    Partial Public MustInherit Class AppComandoFinestraMinicad
        Inherits AppComandoMinicad
        Public Sub New(ByVal c As CtrMiniCad, ByVal ripeti As Boolean, ByVal trappola As Boolean)
            MyBase.New(c, ripeti, trappola, False, 2)
        End Sub
        Friend Overrides ReadOnly Property Elastico As CtrMiniCad.TipoElastico
            Get
                Return CtrMiniCad.TipoElastico.Finestra
            End Get
        End Property
    End Class

    ' A window (points 0-1), then a segment (points 2-3); on repetition the window is kept and a new segment asked.
    Partial Public MustInherit Class AppComandoFinestraSegmentoMinicad
        Inherits AppComandoMinicad
        Private m_ripetiSegmento As Boolean
        Public Sub New(ByVal c As CtrMiniCad, ByVal ripeti As Boolean, ByVal trappolaFinestra As Boolean, ByVal trappola As Boolean, ByVal ripetiSegmento As Boolean)
            MyBase.New(c, ripeti OrElse ripetiSegmento, trappola OrElse trappolaFinestra, False, 4)
            m_ripetiSegmento = ripetiSegmento
        End Sub
        Friend Overrides ReadOnly Property Elastico As CtrMiniCad.TipoElastico
            Get
                Return If(m_punti.Count < 2, CtrMiniCad.TipoElastico.Finestra, CtrMiniCad.TipoElastico.Segmento)
            End Get
        End Property
        Protected Overrides Sub RicominciaPunti()
            If m_ripetiSegmento AndAlso m_punti.Count >= 2 Then
                m_punti.RemoveRange(2, m_punti.Count - 2)
            Else
                MyBase.RicominciaPunti()
            End If
        End Sub
    End Class

    Partial Public MustInherit Class AppComandoTestoPuntoMinicad
        Inherits AppComandoMinicad
        Public Sub New(ByVal c As CtrMiniCad, ByVal ripeti As Boolean, ByVal trappola As Boolean)
            MyBase.New(c, ripeti, trappola, True, 1)
        End Sub
    End Class

    Partial Public MustInherit Class AppComandoTestoSegmentoMinicad
        Inherits AppComandoMinicad
        Public Sub New(ByVal c As CtrMiniCad, ByVal ripeti As Boolean, ByVal trappola As Boolean, ByVal continua As Boolean)
            MyBase.New(c, ripeti, trappola, True, 2)
        End Sub
    End Class

    ' Standard view and edit commands of the CAD control.
    Partial Public Class AppComandiStandard
        ' Fits the whole drawing into the control; runs at once.
        Public Class CadOttimizza
            Inherits AppComandoImmediato
            Private m_cad As CtrMiniCad
            Public Sub New(ByVal c As CtrMiniCad)
                m_cad = c
            End Sub
            Public Overrides ReadOnly Property Nome As String
                Get
                    Return "Ottimizza vista"
                End Get
            End Property
            Protected Overrides Function OnEsegui() As String
                If m_cad IsNot Nothing Then m_cad.CadVistaOttimizza()
                Return String.Empty
            End Function
        End Class

        ' Doubles the scale around the clicked point.
        Public Class CadZoomIn
            Inherits AppComandoPuntoMinicad
            Public Sub New(ByVal c As CtrMiniCad)
                MyBase.New(c, False, False)
            End Sub
            Public Overrides ReadOnly Property Nome As String
                Get
                    Return "Zoom +"
                End Get
            End Property
            Protected Overrides Function OnEsegui() As String
                Minicad.CadZoom(2, PuntoReale)
                Return String.Empty
            End Function
        End Class

        ' Halves the scale around the clicked point.
        Public Class CadZoomOut
            Inherits AppComandoPuntoMinicad
            Public Sub New(ByVal c As CtrMiniCad)
                MyBase.New(c, False, False)
            End Sub
            Public Overrides ReadOnly Property Nome As String
                Get
                    Return "Zoom -"
                End Get
            End Property
            Protected Overrides Function OnEsegui() As String
                Minicad.CadZoom(0.5, PuntoReale)
                Return String.Empty
            End Function
        End Class

        ' Moves the view by the segment between two clicks.
        Public Class CadPan
            Inherits AppComandoSegmentoMinicad
            Public Sub New(ByVal c As CtrMiniCad)
                MyBase.New(c, False, False, False)
            End Sub
            Public Overrides ReadOnly Property Nome As String
                Get
                    Return "Pan"
                End Get
            End Property
            Protected Overrides Function OnEsegui() As String
                Minicad.CadPanVista(PuntoRealeIni, PuntoRealeFin)
                Return String.Empty
            End Function
        End Class

        ' Moves the nodes locked by CadNodiBlocca from (x, y) to the clicked (snapped) point.
        Public Class CadSpostaNodi
            Inherits AppComandoPuntoMinicad
            Private m_x, m_y As Double
            Public Sub New(ByVal c As CtrMiniCad, ByVal x As Double, ByVal y As Double)
                MyBase.New(c, False, True)
                m_x = x : m_y = y
                If c IsNot Nothing Then c.ImpostaElastico(CtrMiniCad.TipoElastico.Segmento, New G2dPunto(x, y))
            End Sub
            Public Overrides ReadOnly Property Nome As String
                Get
                    Return "Sposta nodi"
                End Get
            End Property
            Protected Overrides Function OnEsegui() As String
                Dim p As G2dPunto = PuntoReale
                Minicad.CadSpostaNodiBloccati(p.x - m_x, p.y - m_y)
                Return String.Empty
            End Function
        End Class
    End Class
End Namespace
