' Stand-in for the maker's geotechnical library: the pile in its subsoil (GeoDatiPalo). Calcola
' lays calculation points along the pile (head, layer boundaries taken from both sides, a
' regular step, the tip and a zone below the tip) and stores at each one the soil, the geostatic
' stresses and the pile diameters. GeoPalo.CalcolaPortate fills Portate and the liquefaction
' values; GeoPalo.CalcolaCurvaDiMobilitazione fills the load-settlement curve.
Namespace OmniaIS

    Partial Public Interface IGeoPalo
        ReadOnly Property Tipo() As Geo.ModEsecPalo
        ReadOnly Property P0() As G3dPunto
        ReadOnly Property P1() As G3dPunto
        ReadOnly Property QnNum() As Integer
        ReadOnly Property QnVal(ByVal i As Integer) As Double
        ReadOnly Property Lunghezza() As Double
        Function Diametro() As Double
        Function QbDiametro() As Double
        Function QsMatAttrito(ByVal s As MatCoordLim) As Geo.TipoMatAttrito
        Function QscDiametro(ByVal s As MatCoordLim) As Double
        Function QstDiametro(ByVal s As MatCoordLim) As Double
        Function PlDiametro(ByVal s As MatCoordLim) As Double
        ReadOnly Property QaacNum() As Integer
        Function QaacZ(ByVal i As Integer) As Double
        Function QaacDi(ByVal i As Integer) As Double
        Function QaacDe(ByVal i As Integer) As Double
        ReadOnly Property QaatNum() As Integer
        Function QaatZ(ByVal i As Integer) As Double
        Function QaatDi(ByVal i As Integer) As Double
        Function QaatDe(ByVal i As Integer) As Double
        Function Peso() As Double
    End Interface

    Partial Public Class GeoDatiPalo

        ''' <summary>One calculation point.</summary>
        Friend Class Punto
            Friend Z As Double                  ' level
            Friend Lato As MatCoordLim.TipoPosizione
            Friend S As Double                  ' distance from the head along the axis
            Friend Strato As Integer = -1       ' layer index, -1 outside the soil
            Friend Terra As GeoTerreno
            Friend Sv, U, S1v As Double         ' total vertical stress, pore pressure, effective stress
            Friend DQsc, DQst, DPl As Double    ' shaft and lateral diameters
            Friend Mat As Geo.TipoMatAttrito
            Friend NelPalo As Boolean           ' between head and tip
            Friend Crr, Csr As Double, FsLiq As Double = Double.PositiveInfinity
        End Class

        Private ReadOnly m_palo As IGeoPalo
        Private ReadOnly m_str As IGeoStratigrafia
        Private ReadOnly m_spt As New List(Of GeoProvaSPT)
        Private ReadOnly m_cpt As New List(Of GeoProvaCPT)
        Friend P As New List(Of Punto)
        Friend Sond As IGeoSondaggioVerticale
        Private m_st0 As Integer(), m_st1 As Integer()
        Private m_pa1 As Integer = -1, m_ter0 As Integer = -1, m_zinf1 As Integer = -1
        Friend ZTesta, ZPunta, CosT As Double
        Private ReadOnly m_portate As New GeoPortate
        Private ReadOnly m_curva As New GeoCurvaMobilitazione

        Public Sub New(ByVal palo As IGeoPalo, ByVal str As IGeoStratigrafia)
            m_palo = palo : m_str = str
        End Sub

        Public ReadOnly Property Palo As IGeoPalo
            Get
                Return m_palo
            End Get
        End Property
        Friend ReadOnly Property Stratigrafia As IGeoStratigrafia
            Get
                Return m_str
            End Get
        End Property
        Public Sub ProvaSPTAggiungi(ByVal p As GeoProvaSPT)
            If p IsNot Nothing Then m_spt.Add(p)
        End Sub
        Public Sub ProvaCPTAggiungi(ByVal p As GeoProvaCPT)
            If p IsNot Nothing Then m_cpt.Add(p)
        End Sub
        Public ReadOnly Property ProvaSPTNumero As Integer
            Get
                Return m_spt.Count
            End Get
        End Property
        Public ReadOnly Property ProvaCPTNumero As Integer
            Get
                Return m_cpt.Count
            End Get
        End Property
        Friend ReadOnly Property ProveSPT As List(Of GeoProvaSPT)
            Get
                Return m_spt
            End Get
        End Property
        Friend ReadOnly Property ProveCPT As List(Of GeoProvaCPT)
            Get
                Return m_cpt
            End Get
        End Property
        Public ReadOnly Property Portate As GeoPortate
            Get
                Return m_portate
            End Get
        End Property
        Public ReadOnly Property CurvaDiMobilitazione As GeoCurvaMobilitazione
            Get
                Return m_curva
            End Get
        End Property

        ''' <summary>Mean SPT blow count of the tests at level z (0 without tests).</summary>
        Friend Function NSpt(ByVal z As Double) As Double
            If m_spt.Count = 0 Then Return 0
            Return m_spt.Average(Function(t) t.NSpt(z))
        End Function
        ''' <summary>Mean CPT cone resistance of the tests at level z (0 without tests).</summary>
        Friend Function QcCpt(ByVal z As Double) As Double
            If m_cpt.Count = 0 Then Return 0
            Return m_cpt.Average(Function(t) t.QcZ(z))
        End Function
        Friend Function QcCptMedio(ByVal za As Double, ByVal zb As Double) As Double
            If m_cpt.Count = 0 Then Return 0
            Return m_cpt.Average(Function(t) t.QcMedio(za, zb))
        End Function
        ''' <summary>Depth of level z below the top of the soil.</summary>
        Friend Function Profondita(ByVal z As Double) As Double
            If Sond Is Nothing OrElse Sond.StrNumero = 0 Then Return Math.Max(0, ZTesta - z)
            Return Math.Max(0, Sond.StrZ0(0) - z)
        End Function
        ''' <summary>Distance along the axis of level z from the head.</summary>
        Friend Function SDaZ(ByVal z As Double) As Double
            Return (ZTesta - z) / CosT
        End Function

        ''' <summary>Builds the calculation points. Returns False when the pile or the subsoil
        ''' cannot be used.</summary>
        Public Function Calcola(ByVal ocal As GeoPalo.OpzCalcolo, ByVal eer As IErrAscoltatoreEsteso) As Boolean
            P.Clear()
            m_pa1 = -1 : m_ter0 = -1 : m_zinf1 = -1
            If m_palo Is Nothing OrElse m_str Is Nothing Then Return False
            Dim p0 As G3dPunto = m_palo.P0, p1 As G3dPunto = m_palo.P1
            Dim l As Double = m_palo.Lunghezza
            If l <= 0 Then Return False
            ZTesta = p0.z : ZPunta = p1.z
            If ZTesta <= ZPunta Then Return False
            CosT = (ZTesta - ZPunta) / l
            Sond = m_str.SondaggioVerticale(p0.x, p0.y)
            Dim nst As Integer = If(Sond Is Nothing, 0, Sond.StrNumero)
            If nst = 0 Then Return False
            Dim db As Double = m_palo.QbDiametro()
            If db <= 0 Then db = m_palo.Diametro()
            Dim zInf As Double = ZPunta - Math.Max(0, If(ocal Is Nothing, 0, ocal.QbNDInfluInf)) * db
            Dim passo As Double = If(ocal IsNot Nothing AndAlso ocal.DzMax > 0, ocal.DzMax, (ZTesta - ZPunta) / 20)

            ' Levels: head, regular step, tip, and the zone below the tip.
            Dim zs As New List(Of Double) From {ZTesta, ZPunta, zInf}
            Dim nPassi As Integer = CInt(Math.Ceiling((ZTesta - ZPunta) / passo))
            For k = 1 To nPassi - 1
                zs.Add(ZTesta - (ZTesta - ZPunta) * k / nPassi)
            Next
            If zInf < ZPunta Then zs.Add(0.5 * (ZPunta + zInf))
            Dim bordi As New List(Of Double)
            For i = 0 To nst - 1
                bordi.Add(Sond.StrZ0(i))
                If i = nst - 1 Then bordi.Add(Sond.StrZ1(i))
            Next
            For Each b In bordi
                If b < ZTesta AndAlso b > zInf Then zs.Add(b)
            Next
            zs = zs.Where(Function(q) q <= ZTesta AndAlso q >= zInf).Distinct().OrderByDescending(Function(q) q).ToList()

            For Each z In zs
                Dim bordo As Boolean = bordi.Any(Function(b) Math.Abs(b - z) < 0.0000001) AndAlso z < ZTesta AndAlso z > zInf
                If bordo Then
                    Aggiungi(z, MatCoordLim.TipoPosizione.Alto, nst)
                    Aggiungi(z, MatCoordLim.TipoPosizione.Basso, nst)
                Else
                    Aggiungi(z, MatCoordLim.TipoPosizione.Intermedio, nst)
                End If
            Next

            ReDim m_st0(nst - 1) : ReDim m_st1(nst - 1)
            For i = 0 To nst - 1 : m_st0(i) = -1 : m_st1(i) = -1 : Next
            For k = 0 To P.Count - 1
                Dim q = P(k)
                If q.NelPalo AndAlso q.Strato >= 0 Then
                    If m_st0(q.Strato) < 0 Then m_st0(q.Strato) = k
                    m_st1(q.Strato) = k
                    If m_ter0 < 0 Then m_ter0 = k
                End If
                If m_pa1 < 0 AndAlso Math.Abs(q.Z - ZPunta) < 0.0000001 Then m_pa1 = k
            Next
            m_zinf1 = P.Count - 1
            m_portate.Azzera(nst, P.Count)
            Return True
        End Function

        Private Sub Aggiungi(ByVal z As Double, ByVal lato As MatCoordLim.TipoPosizione, ByVal nst As Integer)
            Dim q As New Punto With {.Z = z, .Lato = lato}
            q.S = SDaZ(z)
            q.NelPalo = z >= ZPunta - 0.0000001
            ' Layer: at a boundary the upper side belongs to the layer above, the lower side to
            ' the layer below.
            For i = 0 To nst - 1
                Dim z0 As Double = Sond.StrZ0(i), z1 As Double = Sond.StrZ1(i)
                Dim dentro As Boolean
                If lato = MatCoordLim.TipoPosizione.Alto Then
                    dentro = z < z0 AndAlso z >= z1
                ElseIf lato = MatCoordLim.TipoPosizione.Basso Then
                    dentro = z <= z0 AndAlso z > z1
                Else
                    dentro = z <= z0 AndAlso z >= z1
                End If
                If dentro Then q.Strato = i : Exit For
            Next
            Dim x As Double = m_palo.P0.x, y As Double = m_palo.P0.y
            If q.Strato >= 0 Then
                q.Terra = Sond.StrTerreno(q.Strato)
                q.Sv = m_str.TensSigmav0(x, y, z)
                q.U = m_str.TensPressNeut(x, y, z)
                q.S1v = Math.Max(0, q.Sv - q.U)
            End If
            If q.NelPalo Then
                Dim s As New MatCoordLim(Math.Min(q.S, m_palo.Lunghezza), MatCoordLim.TipoPosizione.Intermedio)
                q.DQsc = m_palo.QscDiametro(s)
                q.DQst = m_palo.QstDiametro(s)
                q.DPl = m_palo.PlDiametro(s)
                q.Mat = m_palo.QsMatAttrito(s)
            End If
            P.Add(q)
        End Sub

        '--- points
        Public ReadOnly Property QcNumero As Integer
            Get
                Return P.Count
            End Get
        End Property
        Public ReadOnly Property QcZ(ByVal i As Integer) As MatCoordLim
            Get
                Return New MatCoordLim(P(i).Z, P(i).Lato)
            End Get
        End Property
        Public ReadOnly Property QcStrato(ByVal i As Integer) As GeoTerreno
            Get
                Return P(i).Terra
            End Get
        End Property
        Public ReadOnly Property QcTensSigmav(ByVal i As Integer) As Double
            Get
                Return P(i).Sv
            End Get
        End Property
        Public ReadOnly Property QcTensPressNeut(ByVal i As Integer) As Double
            Get
                Return P(i).U
            End Get
        End Property
        Public ReadOnly Property QcTensSigma1v(ByVal i As Integer) As Double
            Get
                Return P(i).S1v
            End Get
        End Property
        Public ReadOnly Property QcDiamPaloQsc(ByVal i As Integer) As Double
            Get
                Return P(i).DQsc
            End Get
        End Property
        Public ReadOnly Property QcDiamPaloQst(ByVal i As Integer) As Double
            Get
                Return P(i).DQst
            End Get
        End Property
        Public ReadOnly Property QcLiqCRR(ByVal i As Integer) As Double
            Get
                Return P(i).Crr
            End Get
        End Property
        Public ReadOnly Property QcLiqCSR(ByVal i As Integer) As Double
            Get
                Return P(i).Csr
            End Get
        End Property
        Public ReadOnly Property QcLiqFs(ByVal i As Integer) As Double
            Get
                Return P(i).FsLiq
            End Get
        End Property
        ''' <summary>Mean soil modulus between points i0 and i1, weighted by the length each
        ''' interval spans.</summary>
        Public Function QcMedTerModE1(ByVal i0 As Integer, ByVal i1 As Integer) As Double
            If i0 < 0 OrElse i1 < 0 OrElse i0 >= P.Count OrElse i1 >= P.Count Then Return 0
            Dim a As Integer = Math.Min(i0, i1), b As Integer = Math.Max(i0, i1)
            Dim e As Func(Of Integer, Double) = Function(k) If(P(k).Terra Is Nothing, 0, P(k).Terra.ModE1)
            If a = b Then Return e(a)
            Dim s As Double = 0, h As Double = 0
            For k = a To b - 1
                Dim dz As Double = P(k).Z - P(k + 1).Z
                s += 0.5 * (e(k) + e(k + 1)) * dz : h += dz
            Next
            Return If(h > 0, s / h, 0.5 * (e(a) + e(b)))
        End Function

        '--- layers and notable points
        Public ReadOnly Property StQc0(ByVal ist As Integer) As Integer
            Get
                Return If(m_st0 Is Nothing OrElse ist < 0 OrElse ist >= m_st0.Length, -1, m_st0(ist))
            End Get
        End Property
        Public ReadOnly Property StQc1(ByVal ist As Integer) As Integer
            Get
                Return If(m_st1 Is Nothing OrElse ist < 0 OrElse ist >= m_st1.Length, -1, m_st1(ist))
            End Get
        End Property
        Public ReadOnly Property StTerreno(ByVal ist As Integer) As GeoTerreno
            Get
                If Sond Is Nothing OrElse ist < 0 OrElse ist >= Sond.StrNumero Then Return Nothing
                Return Sond.StrTerreno(ist)
            End Get
        End Property
        ''' <summary>Point at the tip.</summary>
        Public ReadOnly Property PaQc1 As Integer
            Get
                Return m_pa1
            End Get
        End Property
        ''' <summary>First point of the pile in the soil.</summary>
        Public ReadOnly Property PaQcTer0 As Integer
            Get
                Return If(m_pa1 < 0, -1, m_ter0)
            End Get
        End Property
        Public ReadOnly Property PaQcTer1 As Integer
            Get
                Return If(m_ter0 < 0, -1, m_pa1)
            End Get
        End Property
        ''' <summary>Zone of influence below the base: from the tip to the deepest point.</summary>
        Public ReadOnly Property PaQcZInfQb0 As Integer
            Get
                Return m_pa1
            End Get
        End Property
        Public ReadOnly Property PaQcZInfQb1 As Integer
            Get
                Return If(m_pa1 < 0, -1, m_zinf1)
            End Get
        End Property
    End Class

    ''' <summary>Capacities of the pile for one load case (design values, forces and pressures in
    ''' the program's units): per point, per layer and in total.</summary>
    Public Class GeoPortate
        Friend Fsc(), Fst(), Plc(), Kso_() As Double
        Friend QscP(), QstP(), SDcP(), SDtP(), TrcP(), KsoM() As Double
        Public Qsc, Qst, Qbc, QbSDc, Qtc, Qtt, TrcTrasl, TrcRotaz, Kso, Rat As Double
        ''' <summary>Displacement that fully mobilises Rat.</summary>
        Friend RatS As Double
        Friend Sub Azzera(ByVal nst As Integer, ByVal np As Integer)
            ReDim Fsc(np - 1) : ReDim Fst(np - 1) : ReDim Plc(np - 1) : ReDim Kso_(np - 1)
            ReDim QscP(nst - 1) : ReDim QstP(nst - 1) : ReDim SDcP(nst - 1) : ReDim SDtP(nst - 1) : ReDim TrcP(nst - 1) : ReDim KsoM(nst - 1)
            Qsc = 0 : Qst = 0 : Qbc = 0 : QbSDc = 0 : Qtc = 0 : Qtt = 0 : TrcTrasl = 0 : TrcRotaz = 0 : Kso = 0 : Rat = 0 : RatS = 0
        End Sub
        Public ReadOnly Property StNumero As Integer
            Get
                Return If(QscP Is Nothing, 0, QscP.Length)
            End Get
        End Property
        ''' <summary>Unit shaft friction in compression at point i.</summary>
        Public ReadOnly Property QcFsc(ByVal i As Integer) As Double
            Get
                Return Fsc(i)
            End Get
        End Property
        Public ReadOnly Property QcFst(ByVal i As Integer) As Double
            Get
                Return Fst(i)
            End Get
        End Property
        ''' <summary>Limit lateral pressure at point i.</summary>
        Public ReadOnly Property QcPlc(ByVal i As Integer) As Double
            Get
                Return Plc(i)
            End Get
        End Property
        ''' <summary>Horizontal subgrade modulus at point i.</summary>
        Public ReadOnly Property QcKso(ByVal i As Integer) As Double
            Get
                Return Kso_(i)
            End Get
        End Property
        Public ReadOnly Property QscParz(ByVal ist As Integer) As Double
            Get
                Return QscP(ist)
            End Get
        End Property
        Public ReadOnly Property QstParz(ByVal ist As Integer) As Double
            Get
                Return QstP(ist)
            End Get
        End Property
        ''' <summary>Settlement over diameter that mobilises the shaft friction of layer ist.</summary>
        Public ReadOnly Property QsSDcParz(ByVal ist As Integer) As Double
            Get
                Return SDcP(ist)
            End Get
        End Property
        Public ReadOnly Property QsSDtParz(ByVal ist As Integer) As Double
            Get
                Return SDtP(ist)
            End Get
        End Property
        Public ReadOnly Property TrcParz(ByVal ist As Integer) As Double
            Get
                Return TrcP(ist)
            End Get
        End Property
        Public ReadOnly Property KsoMed(ByVal ist As Integer) As Double
            Get
                Return KsoM(ist)
            End Get
        End Property
    End Class

    ''' <summary>Load-settlement curve of the single pile: settlement on x (negative downwards),
    ''' axial force on y (negative in compression).</summary>
    Public Class GeoCurvaMobilitazione
        Public Curva As New MatFunLineaSpezzata
    End Class
End Namespace
