' Models a point in a plane with its load marker, read from the DBPalificate record at index
' m_ppas. The marker is an X of two diagonal segments centred on the point, plus an outline
' polygon taken from the database; both are turned by the record's angle. Drawing, DXF export and
' bounds all build the same geometry from Segmento0, Segmento1 and PoligonoIngombro. A text label
' is added only when at least one of the three display flags is set. The single control point
' moves m_p and writes back to the database only on a definitive edit, while rotation,
' translation, intersection and Trasforma are inert.
Imports OmniaIS

Friend Class PrxPuntoSollPianoXY
    Inherits CadElemento

    ''' <summary>
    ''' Database and record index are kept so geometry, angle and shape are re-read from the record
    ''' on each draw, and edits are written back to it.
    ''' </summary>
    Protected m_db As DBPalificate
    Protected m_ppas As Integer

    ''' <summary>
    ''' The three flags choose what StringaTesto puts in the label, and if all are False no text is
    ''' drawn, exported or counted in the bounds.
    ''' </summary>
    Private m_dind As Boolean
    Private m_dnom As Boolean
    Private m_dndw As Boolean
    ''' <summary>
    ''' Scale factor applied to the global text height, so the label height is that parameter times
    ''' m_cst.
    ''' </summary>
    Private m_cst As Double

    ''' <summary>
    ''' Working copy of the position, read once from the database here and later changed only by
    ''' PcImposta; every piece of geometry is built around it.
    ''' </summary>
    Private m_p As G2dPunto

    Friend Sub New(ByVal db As DBPalificate, ByVal ppas As Integer, _
                   ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dndw As Boolean, ByVal cst As Double)
        m_db = db
        m_ppas = ppas

        m_p = db.eo3_punto2d_puntosoll_(ppas)

        m_dind = dind
        m_dnom = dnom
        m_dndw = dndw
        m_cst = cst
    End Sub

    Friend ReadOnly Property DataBase() As DBPalificate
        Get
            Return m_db
        End Get
    End Property

    Friend ReadOnly Property Puntatore() As Integer
        Get
            Return m_ppas
        End Get
    End Property

    Private Function ControllaPunto() As Boolean
        Dim dok As Boolean = True
        Return dok
    End Function

    ''' <summary>
    ''' Builds the top-left to bottom-right diagonal of the X, with half-length equal to half the
    ''' global parameter: point (10,20) and parameter 4 give ldp 2 and the segment (8,22)-(12,18).
    ''' </summary>
    Private Function Segmento0() As G2dSegmento
        Dim ldp As Double = 0.5 * g_dp.ParGlo(0).ParDouble(7)
        Dim s0 As New G2dSegmento(m_p.x - ldp, m_p.y + ldp, m_p.x + ldp, m_p.y - ldp)
        ' The angle is in degrees and is turned into radians for Ruota about the point; 0 and 360
        ' give the same direction, so the rotation is skipped for them.
        If m_db.eo2_rpas(m_ppas) <> 0 AndAlso m_db.eo2_rpas(m_ppas) <> 360 Then
            s0.Ruota(m_db.eo2_rpas(m_ppas) * Math.PI / 180, m_p.x, m_p.y)
        End If
        Return s0
    End Function

    ''' <summary>
    ''' Bottom-left to top-right diagonal with the same half-length and rotation, so with Segmento0
    ''' it forms the X.
    ''' </summary>
    Private Function Segmento1() As G2dSegmento
        Dim ldp As Double = 0.5 * g_dp.ParGlo(0).ParDouble(7)
        Dim s1 As New G2dSegmento(m_p.x - ldp, m_p.y - ldp, m_p.x + ldp, m_p.y + ldp)
        If m_db.eo2_rpas(m_ppas) <> 0 AndAlso m_db.eo2_rpas(m_ppas) <> 360 Then
            s1.Ruota(m_db.eo2_rpas(m_ppas) * Math.PI / 180, m_p.x, m_p.y)
        End If
        Return s1
    End Function

    ''' <summary>
    ''' The outline shape is chosen by the record's eo2_spas index and is defined around the origin.
    ''' It is first moved onto the point and then turned about it, so it rotates together with the
    ''' X. Swapping the two steps would turn it about the origin instead.
    ''' </summary>
    Private Function PoligonoIngombro() As G2dPoligono
        Dim pg As G2dPoligono
        pg = m_db.se3_poligono2d_(m_db.eo2_spas(m_ppas), 0)
        Dim vet As New G2dVettore(m_p.x, m_p.y)
        pg.Trasla(vet)
        If m_db.eo2_rpas(m_ppas) <> 0 AndAlso m_db.eo2_rpas(m_ppas) <> 360 Then
            pg.Ruota(m_db.eo2_rpas(m_ppas) * Math.PI / 180, m_p.x, m_p.y)
        End If
        Return pg
    End Function

    Private Sub DisegnaPuntoSoll(ByVal dis As WGdiDisegnatore, _
                              ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, _
                              ByVal ist As CadInsStili, _
                              ByVal opzd As Cad.OpzDisegno)
        Dim s0 As G2dSegmento = Segmento0()
        Dim s1 As G2dSegmento = Segmento1()
        Dim pg As G2dPoligono = PoligonoIngombro()

        ' Solid stroke for the two diagonals, with an absolute thickness taken from global
        ' parameter 21.
        Dim sts As CadStileTratto = New CadStileTratto
        sts.DimensioniStile = Cad.DimensioniStile.Assolute
        sts.Tratto.Spessore = CSng(g_dp.ParGlo(0).ParDouble(21))
        sts.UsaRiempimento = True
        sts.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        sts.Riempimento.Colore = g_dp.ParGlo(0).ParColor(11)

        Dim stp As CadStileTratto = New CadStileTratto
        stp.DimensioniStile = Cad.DimensioniStile.Assolute
        stp.Tratto.Spessore = CSng(g_dp.ParGlo(0).ParDouble(22))
        ' The dash pattern is proportional to the thickness: a thickness of 0.4 gives a 2.0 dash
        ' and a 1.0 gap.
        stp.Tratto.Tratteggio = New Single() {5 * stp.Tratto.Spessore, 2.5 * stp.Tratto.Spessore}
        stp.UsaRiempimento = True
        stp.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        stp.Riempimento.Colore = g_dp.ParGlo(0).ParColor(11)

        ' Zigzag pattern fill for the inside of the outline polygon, drawn in the same global
        ' colour as the strokes.
        Dim str As CadStileRetino = New CadStileRetino
        str.DimensioniStile = Cad.DimensioniStile.Assolute
        str.UsaRiempimento = True
        str.Riempimento.Tipo = CadDatiTinta.TipoRetino.Motivo
        str.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.ZigZag
        str.Riempimento.MotivoColore = g_dp.ParGlo(0).ParColor(11)

        Cad.DisegnaSegmento(dis, s0, tr_rf, tr_fd, Color.Black, sts, opzd)
        Cad.DisegnaSegmento(dis, s1, tr_rf, tr_fd, Color.Black, sts, opzd)
        Cad.DisegnaPoligono(dis, pg, tr_rf, tr_fd, Color.Black, stp, str, opzd)
    End Sub

    ''' <summary>
    ''' Builds the same geometry and styles as DisegnaPuntoSoll so the DXF matches the screen, so a
    ''' change to one must be made in the other too.
    ''' </summary>
    Private Sub EsportaPuntoSoll(ByVal sc As ICadDxfDisegno, _
                              ByVal tr_rf As G2dTrasf, _
                              ByVal ist As CadInsStili, _
                              ByVal opz As Cad.OpzEsportaDxf)
        Dim s0 As G2dSegmento = Segmento0()
        Dim s1 As G2dSegmento = Segmento1()
        Dim pg As G2dPoligono = PoligonoIngombro()

        Dim sts As CadStileTratto = New CadStileTratto
        sts.DimensioniStile = Cad.DimensioniStile.Assolute
        sts.Tratto.Spessore = CSng(g_dp.ParGlo(0).ParDouble(21))
        sts.UsaRiempimento = True
        sts.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        sts.Riempimento.Colore = g_dp.ParGlo(0).ParColor(11)

        Dim stp As CadStileTratto = New CadStileTratto
        stp.DimensioniStile = Cad.DimensioniStile.Assolute
        stp.Tratto.Spessore = CSng(g_dp.ParGlo(0).ParDouble(22))
        stp.Tratto.Tratteggio = New Single() {5 * stp.Tratto.Spessore, 2.5 * stp.Tratto.Spessore}
        stp.UsaRiempimento = True
        stp.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
        stp.Riempimento.Colore = g_dp.ParGlo(0).ParColor(11)

        Dim str As CadStileRetino = New CadStileRetino
        str.DimensioniStile = Cad.DimensioniStile.Assolute
        str.UsaRiempimento = True
        str.Riempimento.Tipo = CadDatiTinta.TipoRetino.Motivo
        str.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.ZigZag
        str.Riempimento.MotivoColore = g_dp.ParGlo(0).ParColor(11)

        Cad.EsportaSegmento(sc, s0.p0, s0.p1, tr_rf, Color.Black, sts)
        Cad.EsportaSegmento(sc, s1.p0, s1.p1, tr_rf, Color.Black, sts)
        ' Whether the hatch is written to the file depends on the export options, while the
        ' polygon outline is always exported.
        str.Visibile = opz.EsportaRetini
        Cad.EsportaPoligono(sc, pg, tr_rf, Color.Black, stp, str)
    End Sub

    Private Sub DisegnaTesto(ByVal dis As WGdiDisegnatore, _
                              ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, _
                              ByVal ist As CadInsStili, _
                              ByVal opzd As Cad.OpzDisegno)
        Dim cp As New G2dCerchio
        cp.Centro = m_p
        cp.Diametro = g_dp.ParGlo(0).ParDouble(4)

        Dim stt As CadStileTesto = New CadStileTesto
        stt.DimensioniStile = Cad.DimensioniStile.Assolute
        ' Text height is the global parameter times m_cst, for example 2.5 times 1.2 gives 3.0.
        ' Limiti and EsportaTesto use the same expression, so the bounds match the drawn label.
        stt.Testo.Altezza = CSng(g_dp.ParGlo(0).ParDouble(24) * m_cst)
        stt.UsaRiempimentoTesto = False
        stt.UsaBordo = False
        stt.UsaSfondo = False

        Dim strt As String = StringaTesto()

        ' The label is anchored at the point itself, aligned upper-right, with no rotation.
        Cad.DisegnaTesto(dis, m_p, strt, _
                         0.0, Allineamento.SopraDestra, _
                         tr_rf, tr_fd, _
                         Color.Black, stt, opzd)

    End Sub

    Private Sub EsportaTesto(ByVal sc As ICadDxfDisegno, _
                              ByVal tr_rf As G2dTrasf, _
                              ByVal ist As CadInsStili, _
                              ByVal opz As Cad.OpzEsportaDxf)
        Dim cp As New G2dCerchio
        cp.Centro = m_p
        cp.Diametro = g_dp.ParGlo(0).ParDouble(4)

        Dim stt As CadStileTesto = New CadStileTesto
        stt.DimensioniStile = Cad.DimensioniStile.Assolute
        stt.Testo.Altezza = CSng(g_dp.ParGlo(0).ParDouble(24) * m_cst)
        stt.UsaRiempimentoTesto = False
        stt.UsaBordo = False
        stt.UsaSfondo = False

        Dim strt As String = StringaTesto()

        Cad.EsportaTesto(sc, m_p, strt, _
                         0.0, Allineamento.SopraDestra, _
                         tr_rf, Color.Black, stt)

    End Sub

    ''' <summary>
    ''' All label content is built by Disegni.testo_puntosoll from the record and the three display
    ''' flags.
    ''' </summary>
    Private Function StringaTesto() As String
        Return Disegni.testo_puntosoll(m_db, m_ppas, m_dind, m_dnom, m_dndw)
    End Function

#Region "Proprieta"
    ''' <summary>
    ''' Colour is fixed to black and the setter ignores the value, matching the black used in every
    ''' draw and export call.
    ''' </summary>
    Overrides Property Colore() As Color
        Get
            Return Color.Black
        End Get
        Set(ByVal col As Color)
        End Set
    End Property

    ''' <summary>
    ''' Reports Centrato and ignores assignments, while the label itself is always placed with
    ''' SopraDestra.
    ''' </summary>
    Overrides Property Allineamento() As G2d.Allineamento
        Get
            Return G2d.Allineamento.Centrato
        End Get
        Set(ByVal al As G2d.Allineamento)
        End Set
    End Property

    Overrides ReadOnly Property Nome() As String
        Get
            Return "Punto applicazione sollecitazioni"
        End Get
    End Property

    Default Overrides ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "Stili"
    ''' <summary>
    ''' None of this element's styles come from the shared style set, so no style index is reported
    ''' as used, and replacing or assigning a style does nothing.
    ''' </summary>
    Overrides Function StileUsa(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
        Return False
    End Function

    Overrides Sub StileSostituisci(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
    End Sub

    Overrides Sub StileAssegna(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer)
    End Sub
#End Region

#Region "Punti controllo"
    Overrides ReadOnly Property PcNum() As Integer
        Get
            Return 1
        End Get
    End Property

    ''' <summary>
    ''' Reads the position straight from the database, not from m_p, so while a drag is provisional
    ''' the control point still shows the stored position.
    ''' </summary>
    Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As OmniaIS.G2dPunto
        Get
            Return m_db.eo3_punto2d_puntosoll_(m_ppas)
        End Get
    End Property

    ''' <summary>
    ''' Only index 0 exists. The new point is rounded to two decimals and kept in m_p even when pdef
    ''' is False, so the drawing follows the cursor. The database x and y are updated only when the
    ''' edit is definitive and passes ControllaPunto.
    ''' </summary>
    Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
        If i <> 0 Then Return False
        m_p = pc.Arrotondato(2)
        Dim dok As Boolean = ControllaPunto()
        If pdef Then
            If dok Then
                m_db.eo2_xpas(m_ppas) = m_p.x
                m_db.eo2_ypas(m_ppas) = m_p.y
            End If
        End If
        Return dok
    End Function
#End Region

#Region "Punti medi"
    ''' <summary>
    ''' There are no midpoints, rotation point or translation point, so the element can be edited
    ''' only through its single control point.
    ''' </summary>
    Overrides ReadOnly Property PmNum() As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As OmniaIS.G2dPunto
        Get
            Return OmniaIS.G2dPunto.Zero
        End Get
    End Property
#End Region

#Region "Punto di rotazione"
    Overrides ReadOnly Property PtRot() As G2dPunto
        Get
            Return G2dPunto.Zero
        End Get
    End Property

    Overrides ReadOnly Property PtRotAttivo() As Boolean
        Get
            Return False
        End Get
    End Property

    Overrides Function PtRotImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
        Return False
    End Function
#End Region

#Region "Punto di traslazione"
    Overrides ReadOnly Property PtTra() As G2dPunto
        Get
            Return G2dPunto.Zero
        End Get
    End Property

    Overrides ReadOnly Property PtTraAttivo() As Boolean
        Get
            Return False
        End Get
    End Property

    Overrides Function PtTraImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Model-space bounds: the polygon's rectangle grown to include the four ends of the X, which
    ''' can stick out past the outline.
    ''' </summary>
    Public Overrides Function Limiti() As G2dRett
        Dim s0 As G2dSegmento = Segmento0()
        Dim s1 As G2dSegmento = Segmento1()
        Dim pg As G2dPoligono = PoligonoIngombro()
        Dim r As G2dRett = pg.Limiti
        r.Includi(s0.p0)
        r.Includi(s0.p1)
        r.Includi(s1.p0)
        r.Includi(s1.p1)
        Return r
    End Function

    Public Overrides Function Limiti( _
                        ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, _
                        ByVal ist As CadInsStili) As G2dRett
        Dim r As G2dRett = Limiti()
        ' The box is taken into reference coordinates before the text box is added, because
        ' Cad.LimitiTesto already returns its box in those coordinates.
        r.Trasforma(tr_rf)
        If m_dind OrElse m_dnom OrElse m_dndw Then
            ' Uses the same style, anchor and alignment as DisegnaTesto, so the text box matches
            ' what is drawn.
            Dim stt As CadStileTesto = New CadStileTesto
            stt.DimensioniStile = Cad.DimensioniStile.Assolute
            stt.Testo.Altezza = CSng(g_dp.ParGlo(0).ParDouble(24) * m_cst)
            stt.UsaRiempimentoTesto = False
            stt.UsaBordo = False
            stt.UsaSfondo = False
            Dim strt As String = StringaTesto()
            Dim rt As G2dRett = Cad.LimitiTesto(dis, m_p, strt, G2d.Allineamento.SopraDestra, 0.0, tr_rf, stt)
            r.Includi(rt.PMin)
            r.Includi(rt.PMax)
        End If
        Return r
    End Function

    Public Overrides ReadOnly Property InfoStringa() As String
        Get
            Dim sb As New System.Text.StringBuilder()
            ' Pipe-separated key=value text; record index 7 gives "|elemento=puntosoll|ipas=7|".
            sb.AppendFormat("|elemento=puntosoll|ipas={0}|", m_ppas)
            Return sb.ToString
        End Get
    End Property

    Public Overrides Function InfoStringaPunto( _
                ByRef pf As OmniaIS.G2dPunto, ByVal dis As WGdiDisegnatore, _
                ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As String
        ' pf is given in reference coordinates, so it is taken back to model coordinates with the
        ' inverse of tr_rf before the database measures the distance.
        Dim trr_fd As G2dTrasf = New G2dTrasf
        tr_rf.Inversa(trr_fd)
        Dim pp As G2dPunto = trr_fd.Trasforma(pf)

        Dim dist As Double = m_db.eo3_distanza_puntosoll_(m_ppas, pp.x, pp.y)

        Dim sb As New System.Text.StringBuilder()
        sb.AppendFormat("|elemento=puntosoll|ipas={0}", m_ppas)
        sb.AppendFormat("|dist={0}|", dist)

        Return sb.ToString()
    End Function

    Public Overrides Function Distanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As Double
        Dim trr_fd As G2dTrasf = New G2dTrasf
        tr_rf.Inversa(trr_fd)
        Dim pp0fd As G2dPunto = trr_fd.Trasforma(p0)
        ' The distance is measured in model units and then passed through tr_rf so the caller gets
        ' it in the same units as p0.
        Dim disfd As Double = m_db.eo3_distanza_puntosoll_(m_ppas, pp0fd.x, pp0fd.y)
        Dim distrf = tr_rf.Trasforma(disfd)

        Return distrf
    End Function

    Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, _
                              ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, _
                              ByVal ist As CadInsStili, _
                              ByVal opzd As Cad.OpzDisegno)
        ' The X and the outline are always drawn, while the label depends on the flags, the same
        ' rule as in Esporta and Limiti.
        DisegnaPuntoSoll(dis, tr_rf, tr_fd, ist, opzd)
        If m_dind OrElse m_dnom OrElse m_dndw Then
            DisegnaTesto(dis, tr_rf, tr_fd, ist, opzd)
        End If
    End Sub

    Overrides Sub Esporta(ByVal sc As ICadDxfDisegno, ByVal opz As Cad.OpzEsportaDxf, _
                          ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili)
        ' The base export runs first, then the geometry, then the optional label.
        MyBase.Esporta(sc, opz, tr_rf, ist)
        EsportaPuntoSoll(sc, tr_rf, ist, opz)
        If m_dind OrElse m_dnom OrElse m_dndw Then
            EsportaTesto(sc, tr_rf, ist, opz)
        End If
    End Sub

    ''' <summary>
    ''' The element takes part in no intersection or projection test, and each overload answers
    ''' False or zero points.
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

    Public Overrides Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, _
                   ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Boolean
        Return False
    End Function

    Public Overrides Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, _
                   ByVal ip As G2dInsPunti, _
                   ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Integer
        Return 0
    End Function

    Public Overrides Function Proietta(ByVal p As G2dPunto, ByRef ppr As G2dPunto) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The position changes only through PcImposta and the database, so general transforms leave
    ''' the element unchanged.
    ''' </summary>
    Public Overrides Sub Trasforma(ByVal tr As G2dTrasf)
    End Sub

    ''' <summary>
    ''' The copy reads its position again from the database, so a provisional m_p from an unfinished
    ''' drag is not carried over.
    ''' </summary>
    Public Overrides Function Clone() As CadElemento
        Return New PrxPuntoSollPianoXY( _
                    m_db, m_ppas, _
                    m_dind, m_dnom, m_dndw, _
                    m_cst)
    End Function

End Class
