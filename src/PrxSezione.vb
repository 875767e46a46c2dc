Imports OmniaIS

''' <summary>
''' Base of the program's section shapes (PrxSezCircolare): a CAD element that the section editor
''' draws and edits.
''' It reads section psez of the database: contours 0..se2_ncon-1, each with se2_nver vertices
''' (z drawn as x, y as y). Its control points are all the vertices, contour after contour. An edit
''' moves a working copy first (preview); with pdef the copy is checked and written to the database,
''' or thrown away when the shape is not valid. Each shape sets its own editing rule in SpostaPunto.
''' </summary>
Friend MustInherit Class PrxSezione
    Inherits OmniaIS.CadElemento

    Protected m_db As DBPalificate
    Protected m_psez As Integer
    ''' <summary>Draw the dimensions.</summary>
    Protected m_dquo As Boolean
    ''' <summary>Draw the section data (description, area, inertia, bars) under the section.</summary>
    Protected m_ddat As Boolean
    ''' <summary>Working copy of the vertices, by contour.</summary>
    Protected m_w()() As G2dPunto

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, _
                   ByVal dquo As Boolean, ByVal ddat As Boolean)
        m_db = db
        m_psez = psez
        m_dquo = dquo
        m_ddat = ddat
        LeggiVertici()
    End Sub

    ''' <summary>
    ''' Reloads the working copy from the database.
    ''' </summary>
    Protected Sub LeggiVertici()
        Dim nc As Integer = m_db.se2_ncon(m_psez)
        ReDim m_w(Math.Max(nc, 0) - 1)
        For ic As Integer = 0 To nc - 1
            Dim nv As Integer = m_db.se2_nver(m_psez, ic)
            ReDim m_w(ic)(nv - 1)
            For iv As Integer = 0 To nv - 1
                m_w(ic)(iv) = Me(ic, iv)
            Next iv
        Next ic
    End Sub

    ''' <summary>
    ''' Stored vertex iver of contour icon, z as x and y as y.
    ''' </summary>
    Default Public Overloads ReadOnly Property PcVal(ByVal icon As Integer, ByVal iver As Integer) As G2dPunto
        Get
            Return m_db.se3_punto2d_(m_psez, icon, iver)
        End Get
    End Property

    ''' <summary>
    ''' Writes v as the vertices of contour icon, each with arc radius r (0 for straight sides), and
    ''' recomputes the section properties.
    ''' </summary>
    Protected Sub ImpostaVertici(ByVal icon As Integer, ByVal v() As G2dPunto, ByVal r As Double)
        m_db.se2_nver(m_psez, icon) = v.Length
        For k As Integer = 0 To v.Length - 1
            m_db.se2_zver(m_psez, icon, k) = v(k).x
            m_db.se2_yver(m_psez, icon, k) = v(k).y
            m_db.se2_rver(m_psez, icon, k) = r
        Next k
        m_db.se3_sezione_limiti(m_psez, "|noerrori=1|", "", 0)
    End Sub

    ''' <summary>
    ''' Box of the working vertices of all contours; G2dRett.Nullo when there are none.
    ''' </summary>
    Protected Function Ingombro() As G2dRett
        Dim r As G2dRett = G2dRett.Nullo
        For ic As Integer = 0 To m_w.Length - 1
            For Each p As G2dPunto In m_w(ic)
                If r.Vuoto Then
                    r = New G2dRett(p.x, p.y, p.x, p.y)
                Else
                    r.Includi(p)
                End If
            Next
        Next ic
        If r.Vuoto Then Return G2dRett.Nullo
        Return r
    End Function

    ''' <summary>
    ''' Mean of the box sides, the scale of texts and dimensions.
    ''' </summary>
    Protected Function DimensioneRif() As Double
        Dim r As G2dRett = Ingombro()
        Return 0.5 * (r.Base + r.Altezza)
    End Function

#Region "Stili"
    ''' <summary>
    ''' Dimension style: text height from the global coefficient (Sezioni, double 0) times the
    ''' section size, arrow a fifth of it.
    ''' </summary>
    Protected Sub CadImpostaStileQuota(ByVal stq As CadStileQuota)
        Dim h As Single = CSng(Math.Max(g_dp.ParGlo(0).ParDouble(0) * DimensioneRif(), 0.001))
        stq.DimensioniStile = Cad.DimensioniStile.Assolute
        stq.Testo.Altezza = h
        stq.AdattaTesto = g_dp.ParGlo(0).ParBoolean(0)
        stq.DimensioniPuntaFreccia = stq.Testo.Altezza * 0.2F
        stq.StilePuntaFreccia = Cad.TipoPuntaFreccia.Tick
    End Sub

    Protected Sub CadImpostaStileTratto(ByVal sts As CadStileTratto)
        sts.DimensioniStile = Cad.DimensioniStile.Carta
        sts.Tratto.Spessore = 0.25F
        sts.UsaRiempimento = True
        sts.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        sts.Riempimento.Colore = Color.Black
    End Sub

    ''' <summary>
    ''' Section fill in the colour of the global parameters (Sezioni, colour 0).
    ''' </summary>
    Protected Sub CadImpostaStileRetinoSezione(ByVal str As CadStileRetino)
        str.DimensioniStile = Cad.DimensioniStile.Assolute
        str.UsaRiempimento = True
        str.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        str.Riempimento.Colore = g_dp.ParGlo(0).ParColor(0)
    End Sub

    Private Sub CadImpostaStileTestoDati(ByVal stt As CadStileTesto)
        stt.DimensioniStile = Cad.DimensioniStile.Assolute
        stt.Testo.Altezza = CSng(Math.Max(g_dp.ParGlo(0).ParDouble(1) * DimensioneRif(), 0.001))
        stt.UsaRiempimentoTesto = True
        stt.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Solido
        stt.RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(2)
        stt.UsaBordo = False
        stt.UsaSfondo = False
    End Sub
#End Region

#Region "Dati"
    ''' <summary>
    ''' Lines of the section data: description, area, inertias about the centroid, bars.
    ''' </summary>
    Private Function RigheDati() As String()
        Dim l As New List(Of String)
        l.Add(m_db.se2_desc(m_psez))
        l.Add(String.Format("A = {0:0.##}", m_db.se2_AclG(m_psez)))
        l.Add(String.Format("Jz = {0:0.##}   Jy = {1:0.##}", m_db.se2_jzgclG(m_psez), m_db.se2_jygclG(m_psez)))
        If m_db.se2_nrofer(m_psez) > 0 Then l.Add(String.Format("Ferri: {0}", m_db.se2_nrofer(m_psez)))
        Return l.ToArray()
    End Function

    ''' <summary>
    ''' Anchor of data line k: centred below the section, dist under its box, one line and a half
    ''' apart.
    ''' </summary>
    Private Function PuntoDati(ByVal k As Integer, ByVal dist As Double, ByVal h As Double) As G2dPunto
        Dim r As G2dRett = Ingombro()
        Return New G2dPunto(0.5 * (r.MinX + r.MaxX), r.MinY - dist - 1.5 * h * k)
    End Function

    ''' <summary>
    ''' Adds to rf (in the tr_rf frame) the extent of the data drawn by EseguiDisegnoDati.
    ''' </summary>
    Protected Sub LimitiDati(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili, _
                             ByRef rf As G2dRett, ByVal dist As Double)
        Dim stt As New CadStileTesto
        CadImpostaStileTestoDati(stt)
        Dim righe() As String = RigheDati()
        For k As Integer = 0 To righe.Length - 1
            Dim r As G2dRett = Cad.LimitiTesto(dis, PuntoDati(k, dist, stt.Testo.Altezza), righe(k), G2d.Allineamento.SottoCentro, 0.0, tr_rf, stt)
            rf.Includi(r.PMin)
            rf.Includi(r.PMax)
        Next k
    End Sub

    ''' <summary>
    ''' Writes the section data under the section, dist below its box.
    ''' </summary>
    Protected Sub EseguiDisegnoDati(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, _
                                    ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno, ByVal dist As Double)
        Dim stt As New CadStileTesto
        CadImpostaStileTestoDati(stt)
        Dim righe() As String = RigheDati()
        For k As Integer = 0 To righe.Length - 1
            Cad.DisegnaTesto(dis, PuntoDati(k, dist, stt.Testo.Altezza), righe(k), 0, G2d.Allineamento.SottoCentro, tr_rf, tr_fd, g_dp.ParGlo(0).ParColor(2), stt, opzd)
        Next k
    End Sub
#End Region

#Region "Punti controllo"
    ''' <summary>
    ''' Moves vertex iv of contour ic of the working copy to p, with the shape's own rule. The
    ''' default moves that vertex only. Returns False for an index out of range.
    ''' </summary>
    Protected Overridable Function SpostaPunto(ByVal ic As Integer, ByVal iv As Integer, ByVal p As G2dPunto) As Boolean
        m_w(ic)(iv) = p
        Return True
    End Function

    ''' <summary>
    ''' A contour is valid with at least 3 vertices and a non-zero area.
    ''' </summary>
    Protected Overridable Function ControllaPunti() As Boolean
        For ic As Integer = 0 To m_w.Length - 1
            If m_w(ic).Length < 3 Then Return False
            If Math.Abs(AreaContorno(m_w(ic))) <= 0.000001 Then Return False
        Next ic
        Return True
    End Function

    Protected Shared Function AreaContorno(ByVal v() As G2dPunto) As Double
        Dim a As Double = 0
        For k As Integer = 0 To v.Length - 1
            Dim q As G2dPunto = v((k + 1) Mod v.Length)
            a += v(k).x * q.y - q.x * v(k).y
        Next k
        Return 0.5 * a
    End Function

    Private Function IndiceContorno(ByVal i As Integer, ByRef ic As Integer, ByRef iv As Integer) As Boolean
        If i < 0 Then Return False
        For ic = 0 To m_w.Length - 1
            If i < m_w(ic).Length Then
                iv = i
                Return True
            End If
            i -= m_w(ic).Length
        Next ic
        Return False
    End Function

    Public Overrides ReadOnly Property PcNum() As Integer
        Get
            Dim n As Integer = 0
            For ic As Integer = 0 To m_w.Length - 1
                n += m_w(ic).Length
            Next ic
            Return n
        End Get
    End Property

    Default Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As OmniaIS.G2dPunto
        Get
            Dim ic, iv As Integer
            If Not IndiceContorno(i, ic, iv) Then Return G2dPunto.Zero
            Return m_w(ic)(iv)
        End Get
    End Property

    ''' <summary>
    ''' Preview (pdef False) moves the working copy; commit (pdef True) writes it to the database
    ''' when valid, rounded to two decimals, or restores it from the database when not.
    ''' </summary>
    Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
        Dim ic, iv As Integer
        If Not IndiceContorno(i, ic, iv) Then Return False
        If Not SpostaPunto(ic, iv, pc.Arrotondato(2)) Then Return False
        Dim dok As Boolean = ControllaPunti()
        If pdef Then
            If dok Then
                For k As Integer = 0 To m_w.Length - 1
                    ImpostaVertici(k, m_w(k), 0)
                Next k
            Else
                LeggiVertici()
            End If
        End If
        Return dok
    End Function

    ''' <summary>
    ''' Midpoints of the sides of every contour.
    ''' </summary>
    Public Overrides ReadOnly Property PmNum() As Integer
        Get
            Return PcNum
        End Get
    End Property

    Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As OmniaIS.G2dPunto
        Get
            Dim ic, iv As Integer
            If Not IndiceContorno(i, ic, iv) Then Return G2dPunto.Zero
            Dim p0 As G2dPunto = m_w(ic)(iv)
            Dim p1 As G2dPunto = m_w(ic)((iv + 1) Mod m_w(ic).Length)
            Return New G2dPunto(0.5 * (p0.x + p1.x), 0.5 * (p0.y + p1.y))
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Editing rule of the shapes symmetric about a vertical axis (T and I): the axis is the middle
    ''' of the box of contour ic; the vertex mirrored to iv moves with it, a vertex on the axis stays
    ''' on it.
    ''' </summary>
    Protected Function SpostaPuntoSimmetrico(ByVal ic As Integer, ByVal iv As Integer, ByVal p As G2dPunto) As Boolean
        Dim v() As G2dPunto = m_w(ic)
        Dim zmin As Double = v(0).x, zmax As Double = v(0).x
        For Each q As G2dPunto In v
            zmin = Math.Min(zmin, q.x) : zmax = Math.Max(zmax, q.x)
        Next
        Dim cz As Double = 0.5 * (zmin + zmax)
        Dim j As Integer = -1
        Dim dmin As Double = Double.MaxValue
        For k As Integer = 0 To v.Length - 1
            Dim d As Double = Math.Abs(v(k).x - (2 * cz - v(iv).x)) + Math.Abs(v(k).y - v(iv).y)
            If d < dmin Then dmin = d : j = k
        Next k
        If dmin > 0.001 * Math.Max(zmax - zmin, 1) Then j = -1
        If j = iv Then
            v(iv) = New G2dPunto(cz, p.y)
        Else
            v(iv) = p
            If j >= 0 Then v(j) = New G2dPunto(2 * cz - p.x, p.y)
        End If
        Return True
    End Function

#Region "Disegno"
    ''' <summary>
    ''' Outline of contour ic from the working copy; a contour with arcs is taken from the database.
    ''' </summary>
    Private Function PoligonoContorno(ByVal ic As Integer) As G2dPoligono
        For iv As Integer = 0 To m_w(ic).Length - 1
            If Math.Abs(m_db.se2_rver(m_psez, ic, iv)) > Single.Epsilon Then Return m_db.se3_poligono2d_(m_psez, ic)
        Next iv
        Dim pol As New G2dPoligono()
        For Each p As G2dPunto In m_w(ic)
            pol.Aggiungi(p)
        Next
        Return pol
    End Function

    ''' <summary>
    ''' Overall width above the section and overall height on its right.
    ''' </summary>
    Private Sub QuoteIngombro(ByRef pa0 As G2dPunto, ByRef pa1 As G2dPunto, ByRef pqa As G2dPunto, _
                              ByRef pb0 As G2dPunto, ByRef pb1 As G2dPunto, ByRef pqb As G2dPunto, ByVal h As Double)
        Dim r As G2dRett = Ingombro()
        pa0 = New G2dPunto(r.MinX, r.MaxY) : pa1 = New G2dPunto(r.MaxX, r.MaxY) : pqa = New G2dPunto(r.MaxX, r.MaxY + 2 * h)
        pb0 = New G2dPunto(r.MaxX, r.MaxY) : pb1 = New G2dPunto(r.MaxX, r.MinY) : pqb = New G2dPunto(r.MaxX + 2 * h, r.MinY)
    End Sub

    Private Function TestoQuota(ByVal l As Double) As String
        Return g_dp.UnitaMisura.TestoNumero(l, UMisConvenzioni.Tipologia.Quota, UMis.OpzTesto.Predefinito.OpzioniNumero)
    End Function

    Public Overrides Function Limiti() As G2dRett
        Return Ingombro()
    End Function

    Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As OmniaIS.G2dRett
        Dim r As G2dRett = Ingombro()
        If DimensioneRif() <= 0 Then Return G2dRett.Nullo
        Dim stq As New CadStileQuota
        CadImpostaStileQuota(stq)
        Dim rf As G2dRett = New G2dRett(r.MinX, r.MinY, r.MaxX, r.MaxY)
        rf.Trasforma(tr_rf)
        If m_dquo Then
            Dim pa0, pa1, pqa, pb0, pb1, pqb As G2dPunto
            QuoteIngombro(pa0, pa1, pqa, pb0, pb1, pqb, stq.Testo.Altezza)
            Dim q As G2dRett = Cad.LimitiQuota(dis, pa0, pa1, pqa, Cad.TipoQuota.Allineata, G2d.Allineamento.SopraCentro, TestoQuota(r.Base), tr_rf, stq)
            rf.Includi(q.PMin) : rf.Includi(q.PMax)
            q = Cad.LimitiQuota(dis, pb0, pb1, pqb, Cad.TipoQuota.Allineata, G2d.Allineamento.SopraCentro, TestoQuota(r.Altezza), tr_rf, stq)
            rf.Includi(q.PMin) : rf.Includi(q.PMax)
        End If
        If m_ddat Then
            LimitiDati(dis, tr_rf, ist, rf, 2 * stq.Testo.Altezza)
        End If
        Return rf
    End Function

    ''' <summary>
    ''' Fills and outlines each contour; contours lying inside another (holes) are filled white
    ''' over it. Then the dimensions and the data, when asked for.
    ''' </summary>
    Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, _
                              ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, _
                              ByVal ist As CadInsStili, _
                              ByVal opzd As Cad.OpzDisegno)
        If DimensioneRif() <= 0 Then Return
        Dim sts As New CadStileTratto
        CadImpostaStileTratto(sts)
        Dim str As New CadStileRetino
        CadImpostaStileRetinoSezione(str)
        Dim strv As New CadStileRetino
        CadImpostaStileRetinoSezione(strv)
        strv.Riempimento.Colore = Color.White
        Dim stq As New CadStileQuota
        CadImpostaStileQuota(stq)
        For ic As Integer = 0 To m_w.Length - 1
            If m_w(ic).Length < 2 Then Continue For
            Dim vuoto As Boolean = m_db.se2_padre(m_psez, ic) >= 0
            Cad.DisegnaPoligono(dis, PoligonoContorno(ic), tr_rf, tr_fd, Color.Black, sts, If(vuoto, strv, str), opzd)
        Next ic
        If m_dquo Then
            Dim r As G2dRett = Ingombro()
            Dim pa0, pa1, pqa, pb0, pb1, pqb As G2dPunto
            QuoteIngombro(pa0, pa1, pqa, pb0, pb1, pqb, stq.Testo.Altezza)
            Cad.DisegnaQuota(dis, pa0, pa1, pqa, TestoQuota(r.Base), Cad.TipoQuota.Allineata, G2d.Allineamento.SopraCentro, tr_rf, tr_fd, Color.Black, stq, opzd)
            Cad.DisegnaQuota(dis, pb0, pb1, pqb, TestoQuota(r.Altezza), Cad.TipoQuota.Allineata, G2d.Allineamento.SopraCentro, tr_rf, tr_fd, Color.Black, stq, opzd)
        End If
        If m_ddat Then
            EseguiDisegnoDati(dis, tr_rf, tr_fd, ist, opzd, 2 * stq.Testo.Altezza)
        End If
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return m_db.se2_desc(m_psez)
        End Get
    End Property
#End Region

End Class
