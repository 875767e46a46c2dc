' Shows, edits and exports a polygonal area whose vertices live in a DBPalificate database, as one
' element of the CAD drawing. The constructor loads a main polygon and, when eo2_hmag is positive,
' a second polygon from the database. PcImposta moves one vertex of both polygons, checks the main
' one and then writes it back or reloads both. Drawing, DXF export and the bounds can add vertex
' numbers 1..n. Rotation, translation, intersection, projection and transforms are not supported
' and report nothing.
Imports OmniaIS
Imports System.Drawing
Imports System.Text

Friend Class PrxEntitaOscura
    Inherits CadElemento

#Region "ATTRIBUTI PRIVATI"

    ''' <summary>
    ''' Database the vertices are read from by LeggiVertici and written to by ScriviVertici; it also
    ''' answers the bounds and distance queries.
    ''' </summary>
    Protected m_db As DBPalificate

    ''' <summary>
    ''' When True, vertex numbers are drawn and exported, and Limiti with a drawer widens the box to
    ''' hold them.
    ''' </summary>
    Private m_dver As Boolean
    ''' <summary>
    ''' Multiplier on the label text height, so the same global parameter can be scaled per element.
    ''' </summary>
    Private m_cst As Double

    ''' <summary>
    ''' Working copy of the main polygon; PcImposta edits it in place and it reaches the database
    ''' only through ScriviVertici.
    ''' </summary>
    Private m_pst As G2dPoligono
    ''' <summary>
    ''' Second polygon, Nothing when eo2_hmag is zero or negative; every use checks for Nothing
    ''' first.
    ''' </summary>
    Private m_psf As G2dPoligono

#End Region

#Region "COSTRUTTORE"

    Friend Sub New(ByVal db As DBPalificate, ByVal dver As Boolean, ByVal cst As Double)

        MyBase.New()

        m_db = db

        m_dver = dver
        m_cst = cst

        ' Must run here, because PcNum, PcVal and drawing dereference m_pst straight away.
        LeggiVertici()

    End Sub

#End Region

#Region "PROPRIETA'"

    Friend ReadOnly Property [DataBase]() As DBPalificate
        Get
            [DataBase] = m_db
        End Get
    End Property

    Private Sub LeggiVertici()
        m_pst = m_db.eo3_poligono2d_(False)
        ' Resetting to Nothing before the test means a reload also drops the second polygon once
        ' eo2_hmag is no longer positive.
        m_psf = Nothing : If m_db.eo2_hmag > 0 Then m_psf = m_db.eo3_poligono2d_(True)
    End Sub
    ''' <summary>
    ''' Stores only m_pst coordinates, by index; the second polygon and the vertex count in the
    ''' database are not written.
    ''' </summary>
    Private Sub ScriviVertici()

        For i As Integer = 0 To m_pst.NumVertici - 1
            m_db.eo2_xver(i) = m_pst.Vertice(i).x
            m_db.eo2_yver(i) = m_pst.Vertice(i).y
        Next

    End Sub
    ''' <summary>
    ''' Only m_pst is tested; the shifted second polygon is never checked.
    ''' </summary>
    Private Function ControllaVertici() As Boolean
        Return m_pst.Semplice()
    End Function

#End Region

#Region "[CadElemento]: PROPRIETA'"

    ''' <summary>
    ''' Always black; the setter discards the value, so the colour can't be changed from outside.
    ''' </summary>
    Public Overrides Property Colore() As Color
        Get
            Return Color.Black
        End Get
        Set(ByVal c As Color)
        End Set
    End Property
    ''' <summary>
    ''' Fixed as centred; assignments are ignored.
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
            Return String.Format("Entità oscura")
        End Get
    End Property

    ''' <summary>
    ''' Reports bounds whatever fog is.
    ''' </summary>
    Default Public Overrides ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Uses no style, so style replace and assign have nothing to do.
    ''' </summary>
    Public Overrides Function StileUsa(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
        Return False
    End Function

    Public Overrides Sub StileSostituisci(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
    End Sub

    Public Overrides Sub StileAssegna(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer)
    End Sub

    Public Overrides ReadOnly Property PcNum() As Integer
        Get
            Return m_pst.NumVertici
        End Get
    End Property
    Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
        Get
            Return m_pst.Vertice(i)
        End Get
    End Property
    ''' <summary>
    ''' Out of range, including i = NumVertici, returns False and changes nothing. With pdef False
    ''' the edit stays only in memory and the result tells whether it would be accepted.
    ''' </summary>
    Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean

        If i < 0 OrElse i > m_pst.NumVertici - 1 Then Return False

        ' Rounded with Arrotondato(2) before use, so the stored vertex may differ slightly from
        ' the point passed in.
        Dim pd As G2dPunto = pc.Arrotondato(2) : Dim pcOk As Boolean
        ' Must run before m_pst changes, because the delta uses the old vertex: moving vertex 2
        ' from (1,1) to (3,2) also shifts vertex 2 of m_psf by (2,1).
        If m_psf IsNot Nothing Then m_psf.Vertice(i) += pd - m_pst.Vertice(i)
        m_pst.Vertice(i) = pd

        pcOk = ControllaVertici()

        If pdef Then
            If pcOk Then
                ScriviVertici()
            Else
                ' A rejected final edit is undone by reloading both polygons from the database.
                LeggiVertici()
            End If
        End If

        Return pcOk

    End Function

    Public Overrides ReadOnly Property PmNum() As Integer
        Get
            Return 0
        End Get
    End Property
    Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As OmniaIS.G2dPunto
        Get
            Return G2dPunto.Zero
        End Get
    End Property

    Public Overrides ReadOnly Property PtRot() As G2dPunto
        Get
            Return G2dPunto.Zero
        End Get
    End Property

    Public Overrides ReadOnly Property PtRotAttivo() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function PtRotImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property PtTra() As G2dPunto
        Get
            Return G2dPunto.Zero
        End Get
    End Property

    Public Overrides ReadOnly Property PtTraAttivo() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function PtTraImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
        Return False
    End Function

#End Region

#Region "[CadElemento]: METODI"

    ''' <summary>
    ''' Bounds come from the database routines, not from the in-memory polygons.
    ''' </summary>
    Public Overrides Function Limiti() As G2dRett
        Dim xmin As Double, xmax As Double
        m_db.eo3_estremi_x(xmin, xmax, True)
        Dim ymin As Double, ymax As Double
        m_db.eo3_estremi_y(ymin, ymax, True)
        Dim r As New G2dRett(xmin, ymin, xmax, ymax)
        Return r
    End Function

    ''' <summary>
    ''' The vertex labels use the same style, position and alignment as DisegnaElemento, so the box
    ''' covers what is drawn.
    ''' </summary>
    Public Overrides Function Limiti(ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As OmniaIS.G2dRett
        Dim rt As G2dRett = Limiti()
        rt.Trasforma(tr_rf)
        If m_dver Then
            Dim st As New CadStileTesto
            st.DimensioniStile = Cad.DimensioniStile.Assolute
            ' Text height is a global parameter times m_cst.
            st.Testo.Altezza = g_dp.ParGlo(0).ParDouble(24) * m_cst
            st.UsaRiempimentoTesto = False
            st.UsaBordo = False
            st.UsaSfondo = False
            Dim rtt As G2dRett
            Dim stt As String
            For k As Integer = 0 To m_pst.NumVertici - 1
                stt = String.Format("{0}", k + 1)
                rtt = Cad.LimitiTesto(dis, m_pst.Vertice(k), stt, G2d.Allineamento.SopraDestra, 0.0, tr_rf, st)
                rt.Includi(rtt.PMin) : rt.Includi(rtt.PMax)
            Next
        End If
        Return rt
    End Function

    ''' <summary>
    ''' Pipe-delimited key=value text; the count is read from the database, not from m_pst.
    ''' </summary>
    Public Overrides ReadOnly Property InfoStringa() As String
        Get
            Dim sb As New StringBuilder
            sb.AppendFormat("|elemento=entitàoscura|nver={0}|", m_db.eo2_nver)
            Return sb.ToString
        End Get
    End Property
    Public Overrides Function InfoStringaPunto(ByRef pf As OmniaIS.G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As String

        'Recupera lo smontaggio selezionato.
        Dim p0 As G2dPunto
        Dim ilat As Integer, iver As Integer
        Dim dist As Double 'Distanza del punto p0 dall'asse del diaframma selezionato.
        ' tr_rf maps the element frame to the reference frame, so its inverse brings the picked
        ' point back into database coordinates.
        Dim tr_fr As New G2dTrasf : tr_rf.Inversa(tr_fr)

        p0 = tr_fr.Trasforma(pf)

        m_db.eo3_distanza_entita_(p0.x, p0.y, False, ilat, iver, dist)

        'Prepara i valori da stampare.
        Dim sb As New StringBuilder
        sb.AppendFormat("|elemento=entitàoscura|nver={0}", m_db.eo2_nver)
        sb.AppendFormat("|ilat={0}", ilat)
        sb.AppendFormat("|iver={0}", iver)
        ' Values use the current culture. For example, nver 4, ilat 2, iver 1 and dist 0.5 give
        ' |elemento=entitàoscura|nver=4|ilat=2|iver=1|dist=0.5|.
        sb.AppendFormat("|dist={0}|", dist)

        Return sb.ToString

    End Function

    Public Overrides Function Distanza(ByVal p0 As OmniaIS.G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Double

        'CALCOLA LA DISTANZA DEL PUNTO p DAL DIAFRAMMA CORRENTE.
        'RESTITUISCE LA DISTANZA IN UNITA' DI DISEGNO.

        Dim del_dist As Double 'Distanza del punto p0 dall'asse del diaframma selezionato.

        Dim ilat As Integer
        Dim iver As Integer
        Dim p0r As G2dPunto
        Dim tr_fr As New G2dTrasf : tr_rf.Inversa(tr_fr)

        p0r = tr_fr.Trasforma(p0)

        ' Only the distance is used; the side and vertex indices are discarded.
        m_db.eo3_distanza_entita_(p0r.x, p0r.y, False, ilat, iver, del_dist)

        ' The distance is found in element units and then scaled back through tr_rf.
        Return tr_rf.Trasforma(del_dist)

    End Function

    Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)

        Dim sf As Single
        ' Line width comes from a global parameter, narrowed from Double to Single.
        sf = g_dp.ParGlo(0).ParDouble(5)

        Dim st1 As New CadStileTratto : st1.DimensioniStile = Cad.DimensioniStile.Assolute : st1.Tratto.Spessore = sf
        ' One hatch style is reused, and only its colour changes between the two polygons.
        Dim st2 As New CadStileRetino : st2.DimensioniStile = Cad.DimensioniStile.Assolute : st2.UsaRiempimento = True : st2.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo

        ' The second polygon is filled first, so m_pst, drawn next, paints over it where they
        ' overlap.
        If m_psf IsNot Nothing Then

            st2.Riempimento.Colore = g_dp.ParGlo(0).ParColor(42)
            Cad.DisegnaPoligono(dis, m_psf, tr_rf, tr_fd, g_dp.ParGlo(0).ParColor(8), st1, st2, opzd)

        End If

        st2.Riempimento.Colore = g_dp.ParGlo(0).ParColor(9)
        Cad.DisegnaPoligono(dis, m_pst, tr_rf, tr_fd, g_dp.ParGlo(0).ParColor(8), st1, st2, opzd)

        If m_dver Then
            Dim st As New CadStileTesto : st.DimensioniStile = Cad.DimensioniStile.Assolute
            st.Testo.Altezza = g_dp.ParGlo(0).ParDouble(24) * m_cst
            st.UsaRiempimentoTesto = False
            st.UsaBordo = False
            st.UsaSfondo = False
            Dim stt As String
            For k As Integer = 0 To m_pst.NumVertici - 1
                stt = String.Format("{0}", k + 1)
                ' Each label is the 1-based vertex index, placed above-right of its vertex.
                Cad.DisegnaTesto(dis, m_pst.Vertice(k), stt, 0, G2d.Allineamento.SopraDestra, tr_rf, tr_fd, Color.Black, st, opzd)
            Next
        End If

    End Sub

    Public Overrides Sub Esporta(ByVal sc As OmniaIS.ICadDxfDisegno, ByVal opz As Cad.OpzEsportaDxf, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili)

        ' The base export runs before this element's own geometry.
        MyBase.Esporta(sc, opz, tr_rf, ist)

        Dim sf As Single
        sf = g_dp.ParGlo(0).ParDouble(5)

        Dim st1 As New CadStileTratto : st1.DimensioniStile = Cad.DimensioniStile.Assolute : st1.Tratto.Spessore = sf
        Dim st2 As New CadStileRetino : st2.DimensioniStile = Cad.DimensioniStile.Assolute : st2.UsaRiempimento = True : st2.Riempimento.Tipo = CadDatiTinta.TipoRetino.Continuo

        If m_psf IsNot Nothing Then

            st2.Riempimento.Colore = g_dp.ParGlo(0).ParColor(42)
            ' Hatch visibility follows the export option, while outlines are always written.
            st2.Visibile = opz.EsportaRetini
            Cad.EsportaPoligono(sc, m_psf, tr_rf, g_dp.ParGlo(0).ParColor(8), st1, st2)

        End If

        st2.Riempimento.Colore = g_dp.ParGlo(0).ParColor(9)
        st2.Visibile = opz.EsportaRetini
        Cad.EsportaPoligono(sc, m_pst, tr_rf, g_dp.ParGlo(0).ParColor(8), st1, st2)

        If m_dver Then
            Dim st As New CadStileTesto : st.DimensioniStile = Cad.DimensioniStile.Assolute
            st.Testo.Altezza = g_dp.ParGlo(0).ParDouble(24) * m_cst
            st.UsaRiempimentoTesto = False
            st.UsaBordo = False
            st.UsaSfondo = False
            Dim stt As String
            For k As Integer = 0 To m_pst.NumVertici - 1
                stt = String.Format("{0}", k + 1)
                Cad.EsportaTesto(sc, m_pst.Vertice(k), stt, 0, G2d.Allineamento.SopraDestra, tr_rf, Color.Black, st)
            Next
        End If

    End Sub
    ''' <summary>
    ''' All intersection overloads report none: False or zero points.
    ''' </summary>
    Public Overrides Function Interseca(ByVal lin As IG2dLinea) As Boolean
        Return False
    End Function
    Public Overrides Function Interseca(ByVal lin As IG2dLinea, ByVal ip As G2dInsPunti) As Integer
        Return 0
    End Function
    Public Overrides Function Interseca(ByVal ele As CadElemento) As Boolean
        Return False
    End Function
    Public Overrides Function Interseca(ByVal ele As CadElemento, ByVal ip As G2dInsPunti) As Integer
        Return 0
    End Function
    Public Overrides Function Interseca(ByVal p0 As OmniaIS.G2dPunto, ByVal p1 As OmniaIS.G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Boolean
        Return False
    End Function
    Public Overrides Function Interseca(ByVal p0 As OmniaIS.G2dPunto, ByVal p1 As OmniaIS.G2dPunto, ByVal ip As OmniaIS.G2dInsPunti, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Integer
        Return 0
    End Function
    ''' <summary>
    ''' No projection point is ever produced.
    ''' </summary>
    Public Overrides Function Proietta(ByVal p As OmniaIS.G2dPunto, ByRef ppr As OmniaIS.G2dPunto) As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Transforms are ignored; the geometry changes only through PcImposta.
    ''' </summary>
    Public Overrides Sub Trasforma(ByVal tr As OmniaIS.G2dTrasf)
    End Sub
    Public Overrides Function Clone() As OmniaIS.CadElemento
        ' The clone rereads the database, so in-memory edits not yet written with pdef are not
        ' copied.
        Return New PrxEntitaOscura(m_db, m_dver, m_cst)
    End Function

#End Region

End Class
