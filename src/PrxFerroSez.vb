' Shows one entry of a DBPalificate, picked by a section index and an entry index, as a filled
' circle in the CAD editor, and lets the user move it. The constructor caches the entry's centre
' in m_ctmp. Drawing, bounds and the single control point all use that cached point, while
' Distanza and Clone read the point again from the database. Moving the control point with pdef
' set writes the rounded offset back into se2_Zfer and se2_Yfer. Each public override passes the
' call on to a private Cad helper.
Option Strict On
Option Explicit On
Option Infer Off

Imports OmniaIS

Friend Class PrxFerroSez
    Inherits CadElemento

    ''' <summary>
    ''' Both style objects are shared by every instance and are set up again by CadImpostaStili
    ''' before each draw, so the settings from the last call are the ones in effect.
    ''' </summary>
    Private Shared m_sttrco As New CadStileTratto
    Private Shared m_streca As New CadStileRetino

    Private m_db As DBPalificate
    Private m_psez As Integer
    Private m_pfer As Integer
    ''' <summary>
    ''' Cached centre. It can differ from the database point after PcImposta is called with pdef
    ''' False, for example during a drag that has not been committed.
    ''' </summary>
    Private m_ctmp As G2dPunto

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, ByVal pfer As Integer)
        m_db = db
        m_psez = psez
        m_pfer = pfer
        m_ctmp = db.se3_fer_punto2d_(m_psez, m_pfer)
    End Sub

    Friend ReadOnly Property DataBase() As DBPalificate
        Get
            Return m_db
        End Get
    End Property

    Friend ReadOnly Property Puntatore() As Integer
        Get
            Return m_pfer
        End Get
    End Property

    ''' <summary>
    ''' With er True the fill is a red oblique pattern; otherwise it is a solid fill taken from the
    ''' global colour parameters. The only caller here passes False.
    ''' </summary>
    Private Sub CadImpostaStili(ByVal er As Boolean)
        m_sttrco.DimensioniStile = Cad.DimensioniStile.NoDim
        m_sttrco.Tratto.Spessore = 0.01!
        m_sttrco.UsaRiempimento = True
        m_sttrco.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        m_sttrco.Riempimento.Colore = Color.Black

        m_streca.DimensioniStile = Cad.DimensioniStile.NoDim
        m_streca.UsaRiempimento = True
        If er Then
            m_streca.Riempimento.Tipo = CadDatiTinta.TipoRetino.Motivo
            m_streca.Riempimento.MotivoColore = Color.Red
            m_streca.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.Obliquo
        Else
            m_streca.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            m_streca.Riempimento.Colore = g_dp.ParGlo(0).ParColor(82)
        End If
    End Sub

    ''' <summary>
    ''' Measures from the point stored in the database, transformed by tr_rf, not from m_ctmp. The
    ''' square root is taken of DistanzaPuntoPunto2's result: if that returns 25, the distance is 5.
    ''' </summary>
    Private Function CadDistanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As Double
        Dim c0 As G2dPunto = m_db.se3_fer_punto2d_(m_psez, m_pfer)
        c0 = tr_rf.Trasforma(c0)
        Return Math.Sqrt(G2d.DistanzaPuntoPunto2(c0, p0))
    End Function

    Private Function CadInfoStringa() As String
        Return (String.Format("|pfer={0}|", m_pfer))
    End Function

    Private Sub CadDisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
        CadImpostaStili(False)
        ' Uses the same se2_Dfer value whose half CadLimiti uses as the radius.
        Dim cerchio As New G2dCerchio(m_ctmp, m_db.se2_Dfer(m_psez, m_pfer))
        Cad.DisegnaCerchio(dis, cerchio, tr_rf, tr_fd, Color.Black, m_sttrco, m_streca, opzd)
    End Sub

    Private Function CadHaLimiti(ByVal fog As Boolean) As Boolean
        Return True
    End Function

    Private Function CadLimiti() As G2dRett
        ' The box is square around the cached centre: centre (10,20) with se2_Dfer 2 gives r 1 and
        ' the box (9,19)-(11,21).
        Dim r As Double = 0.5 * m_db.se2_Dfer(m_psez, m_pfer)
        Dim l As New G2dRett(m_ctmp.x - r, m_ctmp.y - r, m_ctmp.x + r, m_ctmp.y + r)
        Return l
    End Function

    Private Function CadLimiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
        Dim l As G2dRett = CadLimiti()
        ' The box is built in element coordinates and then mapped in place by tr_rf. Mapping the
        ' box, not the circle, keeps it axis-aligned.
        l.Trasforma(tr_rf)
        Return l
    End Function

    Public Function CadPcNum() As Integer
        Return 1
    End Function

    ''' <summary>
    ''' The index is ignored: the centre is the only control point, matching CadPcNum returning 1.
    ''' </summary>
    Private ReadOnly Property CadPcVal(ByVal i As Integer) As G2dPunto
        Get
            Return m_ctmp
        End Get
    End Property

    ''' <summary>
    ''' The offset is the new point minus the point stored in the database at call time, not minus
    ''' the old m_ctmp, so repeated definitive calls do not add up. Example: stored (5,5), pc
    ''' (5.456,4.9) raises Zfer by 0.46 and Yfer by -0.1, using Math.Round's default
    ''' round-half-to-even. The x offset goes to Zfer and the y offset goes to Yfer. m_ctmp keeps
    ''' the unrounded pc.
    ''' </summary>
    Private Function CadPcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
        m_ctmp = pc
        If pdef Then
            Dim c0 As G2dPunto = m_db.se3_fer_punto2d_(m_psez, m_pfer)
            m_db.se2_Zfer(m_psez, m_pfer) = m_db.se2_Zfer(m_psez, m_pfer) + Math.Round(m_ctmp.x - c0.x, 2)
            m_db.se2_Yfer(m_psez, m_pfer) = m_db.se2_Yfer(m_psez, m_pfer) + Math.Round(m_ctmp.y - c0.y, 2)
        End If
        Return True
    End Function

    ''' <summary>
    ''' The getter always returns black and the setter discards its value, so the drawing colour
    ''' cannot be changed.
    ''' </summary>
    Public Overrides Property Colore() As Color
        Get
            Return Color.Black
        End Get
        Set(ByVal value As Color)
        End Set
    End Property

    ''' <summary>
    ''' Fixed to centred; assignments are ignored.
    ''' </summary>
    Public Overrides Property Allineamento() As G2d.Allineamento
        Get
            Return G2d.Allineamento.Centrato
        End Get
        Set(ByVal value As G2d.Allineamento)
        End Set
    End Property

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return String.Format("Ferro {0}", m_pfer)
        End Get
    End Property

    Public Overrides ReadOnly Property InfoStringa() As String
        Get
            Return Me.CadInfoStringa()
        End Get
    End Property

    Public Overrides Function InfoStringaPunto(ByRef pf As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As String
        Return Me.CadInfoStringa
    End Function

    Public Overrides ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
        Get
            Return Me.CadHaLimiti(fog)
        End Get
    End Property

    Public Overrides Function StileUsa(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
    End Function

    Public Overrides Sub StileSostituisci(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
    End Sub

    Public Overrides Sub StileAssegna(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer)
    End Sub

    ''' <summary>
    ''' No rotation point is exposed, so rotating the element has no effect.
    ''' </summary>
    Public Overrides ReadOnly Property PtRot() As G2dPunto
        Get
            Return (G2dPunto.Zero)
        End Get
    End Property

    Public Overrides ReadOnly Property PtRotAttivo() As Boolean
        Get
            Return (False)
        End Get
    End Property

    Public Overrides Function PtRotImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
    End Function

    ''' <summary>
    ''' No translation handle either; the element moves only through its control point.
    ''' </summary>
    Public Overrides ReadOnly Property PtTra() As G2dPunto
        Get
            Return (G2dPunto.Zero)
        End Get
    End Property

    Public Overrides ReadOnly Property PtTraAttivo() As Boolean
        Get
            Return (False)
        End Get
    End Property

    Public Overrides Function PtTraImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
    End Function

    Public Overrides ReadOnly Property PcNum() As Integer
        Get
            Return Me.CadPcNum()
        End Get
    End Property

    Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
        Get
            Return Me.CadPcVal(i)
        End Get
    End Property

    Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
        Return CadPcImposta(i, pc, pdef)
    End Function

    Public Overrides Function Limiti() As G2dRett
        Return Me.CadLimiti
    End Function

    Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
        Return Me.CadLimiti(dis, tr_rf, ist)
    End Function

    ''' <summary>
    ''' These overloads return the default False or 0, so an intersection test never reports a hit
    ''' for this element.
    ''' </summary>
    Public Overrides Function Interseca(ByVal lin As IG2dLinea) As Boolean
    End Function

    Public Overrides Function Interseca(ByVal lin As IG2dLinea, ByVal ip As G2dInsPunti) As Integer
    End Function

    Public Overrides Function Interseca(ByVal ele As CadElemento) As Boolean
    End Function

    Public Overrides Function Interseca(ByVal ele As CadElemento, ByVal ip As G2dInsPunti) As Integer
    End Function

    Public Overrides Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Boolean
    End Function

    Public Overrides Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal ip As G2dInsPunti, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Integer
    End Function

    Public Overrides Function Distanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Double
        Return Me.CadDistanza(p0, dis, tr, ist)
    End Function

    Public Overrides Function Proietta(ByVal p As G2dPunto, ByRef ppr As G2dPunto) As Boolean
    End Function

    ''' <summary>
    ''' The transform is ignored; the position changes only through PcImposta.
    ''' </summary>
    Public Overrides Sub Trasforma(ByVal tr As G2dTrasf)
    End Sub

    Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
        CadDisegnaElemento(dis, tr_rf, tr_fd, ist, opzd)
    End Sub

    ''' <summary>
    ''' The clone takes its centre from the database, so a move not yet committed through m_ctmp is
    ''' not copied.
    ''' </summary>
    Public Overrides Function Clone() As CadElemento
        Return New PrxFerroSez(m_db, m_psez, m_pfer)
    End Function

End Class
