' Stand-in for the maker's 3D frame solver (Fs3): nodes with six degrees of freedom, beam
' elements on Winkler springs (the soil springs per unit length are lumped at the two ends) and
' axial bars with a nonlinear force-elongation law solved by secant iterations. The linear system
' is solved by Gauss elimination; restraints are imposed by a large penalty.
Namespace OmniaIS

    Partial Public Class Fs3Nodo
        Public Coordinate As G3dPunto
        Public VincolatoTx, VincolatoTy, VincolatoTz, VincolatoRx, VincolatoRy, VincolatoRz As Boolean
        Friend F(5) As Double
        Friend U(5) As Double
        Friend Indice As Integer
        Public Sub SvuotaForze()
            Array.Clear(F, 0, 6)
        End Sub
        Public Sub AggiungiForze(ByVal fx As Double, ByVal fy As Double, ByVal fz As Double, ByVal mx As Double, ByVal my As Double, ByVal mz As Double)
            F(0) += fx : F(1) += fy : F(2) += fz : F(3) += mx : F(4) += my : F(5) += mz
        End Sub
        Public ReadOnly Property SpostamentoX As Double
            Get
                Return U(0)
            End Get
        End Property
        Public ReadOnly Property SpostamentoY As Double
            Get
                Return U(1)
            End Get
        End Property
        Public ReadOnly Property SpostamentoZ As Double
            Get
                Return U(2)
            End Get
        End Property
        Friend Function Vincolo(ByVal k As Integer) As Boolean
            Return {VincolatoTx, VincolatoTy, VincolatoTz, VincolatoRx, VincolatoRy, VincolatoRz}(k)
        End Function
    End Class

    ''' <summary>Element with two nodes and a local frame: x from node 0 to node 1, y and z
    ''' turned by the roll angle about x.</summary>
    Public MustInherit Class Fs3Elemento
        Protected m_n(1) As Fs3Nodo
        Friend R(2, 2) As Double   ' rows: local axes in global components
        Friend L As Double
        Protected Sub Imposta(ByVal n0 As Fs3Nodo, ByVal n1 As Fs3Nodo, ByVal rollio As Double)
            m_n(0) = n0 : m_n(1) = n1
            Dim a = n0.Coordinate, b = n1.Coordinate
            Dim dx() As Double = {b.x - a.x, b.y - a.y, b.z - a.z}
            L = Math.Sqrt(dx(0) ^ 2 + dx(1) ^ 2 + dx(2) ^ 2)
            If L <= 0 Then L = 0.000001
            Dim ex() As Double = {dx(0) / L, dx(1) / L, dx(2) / L}
            ' A vertical element has z along global X and y along -Y (the callers read the pile's
            ' x shear from local z); any other has z horizontal (ex x Z) and y in the vertical plane.
            Dim rf() As Double = If(Math.Abs(ex(0)) + Math.Abs(ex(1)) < 0.000000001, {0, -1.0, 0}, {0, 0, 1.0})
            ' ez0 = ex x ref normalised, ey0 = ez0 x ex, then the roll about ex.
            Dim ez() As Double = Vett(ex, rf) : Norm(ez)
            Dim ey() As Double = Vett(ez, ex)
            Dim c As Double = Math.Cos(rollio * Math.PI / 180), s As Double = Math.Sin(rollio * Math.PI / 180)
            For i = 0 To 2
                R(0, i) = ex(i)
                R(1, i) = c * ey(i) + s * ez(i)
                R(2, i) = -s * ey(i) + c * ez(i)
            Next
        End Sub
        Private Shared Function Vett(ByVal a As Double(), ByVal b As Double()) As Double()
            Return {a(1) * b(2) - a(2) * b(1), a(2) * b(0) - a(0) * b(2), a(0) * b(1) - a(1) * b(0)}
        End Function
        Private Shared Sub Norm(ByVal a As Double())
            Dim n As Double = Math.Sqrt(a(0) ^ 2 + a(1) ^ 2 + a(2) ^ 2)
            If n > 0 Then a(0) /= n : a(1) /= n : a(2) /= n
        End Sub
        Public ReadOnly Property Nodo(ByVal i As Integer) As Fs3Nodo
            Get
                Return m_n(i)
            End Get
        End Property
        Public ReadOnly Property Lunghezza As Double
            Get
                Return L
            End Get
        End Property
        ''' <summary>Local stiffness (12x12) and local fixed-end loads (12).</summary>
        Friend MustOverride Sub Locale(ByVal k As Double(,), ByVal f As Double())
        ''' <summary>Local end displacements.</summary>
        Friend Function ULocale() As Double()
            Dim u(11) As Double
            For n = 0 To 1
                For b = 0 To 1
                    For i = 0 To 2
                        Dim s As Double = 0
                        For j = 0 To 2 : s += R(i, j) * m_n(n).U(b * 3 + j) : Next
                        u(n * 6 + b * 3 + i) = s
                    Next
                Next
            Next
            Return u
        End Function
    End Class

    Partial Public Class Fs3EleTraveWinkler
        Inherits Fs3Elemento
        Private ReadOnly m_e, m_g, m_a, m_jx, m_jy, m_jz, m_kx, m_ky, m_kz As Double
        Private m_px(1), m_py(1), m_pz(1) As Double
        Public ReadOnly Nome As String
        Friend Sub New(ByVal e As Double, ByVal g As Double, ByVal a As Double, ByVal jx As Double, ByVal jy As Double, ByVal jz As Double,
                       ByVal kx As Double, ByVal ky As Double, ByVal kz As Double, ByVal rollio As Double, ByVal nome As String, ByVal n0 As Fs3Nodo, ByVal n1 As Fs3Nodo)
            m_e = e : m_g = g : m_a = a : m_jx = jx : m_jy = jy : m_jz = jz : m_kx = kx : m_ky = ky : m_kz = kz : Me.Nome = nome
            Imposta(n0, n1, rollio)
        End Sub
        Public Sub SvuotaCarichiTrapeziX()
            m_px(0) = 0 : m_px(1) = 0
        End Sub
        Public Sub SvuotaCarichiTrapeziPianoXY()
            m_py(0) = 0 : m_py(1) = 0
        End Sub
        Public Sub SvuotaCarichiTrapeziPianoXZ()
            m_pz(0) = 0 : m_pz(1) = 0
        End Sub
        Public Sub AggiungiCaricoTrapezioX(ByVal p0 As Double, ByVal p1 As Double)
            m_px(0) += p0 : m_px(1) += p1
        End Sub
        Public Sub AggiungiCaricoTrapezioPianoXY(ByVal p0 As Double, ByVal p1 As Double)
            m_py(0) += p0 : m_py(1) += p1
        End Sub
        Public Sub AggiungiCaricoTrapezioPianoXZ(ByVal p0 As Double, ByVal p1 As Double)
            m_pz(0) += p0 : m_pz(1) += p1
        End Sub

        Friend Overrides Sub Locale(ByVal k As Double(,), ByVal f As Double())
            Dim lu As Double = L
            ' The inertias are the section's: jx and jy about its axes (local z and y), jz the
            ' torsional one about the element's axis.
            Dim ea As Double = m_e * m_a / lu, gj As Double = m_g * m_jz / lu
            Dim s = Sub(i As Integer, j As Integer, v As Double)
                        k(i, j) += v : If i <> j Then k(j, i) += v
                    End Sub
            s(0, 0, ea) : s(6, 6, ea) : s(0, 6, -ea)
            s(3, 3, gj) : s(9, 9, gj) : s(3, 9, -gj)
            ' Bending in the xy plane (v, rotation z) with EJx, in the xz plane (w, rotation y) with EJy.
            Dim ez As Double = m_e * m_jx, ey As Double = m_e * m_jy
            s(1, 1, 12 * ez / l ^ 3) : s(7, 7, 12 * ez / l ^ 3) : s(1, 7, -12 * ez / l ^ 3)
            s(1, 5, 6 * ez / l ^ 2) : s(1, 11, 6 * ez / l ^ 2) : s(7, 5, -6 * ez / l ^ 2) : s(7, 11, -6 * ez / l ^ 2)
            s(5, 5, 4 * ez / l) : s(11, 11, 4 * ez / l) : s(5, 11, 2 * ez / l)
            s(2, 2, 12 * ey / l ^ 3) : s(8, 8, 12 * ey / l ^ 3) : s(2, 8, -12 * ey / l ^ 3)
            s(2, 4, -6 * ey / l ^ 2) : s(2, 10, -6 * ey / l ^ 2) : s(8, 4, 6 * ey / l ^ 2) : s(8, 10, 6 * ey / l ^ 2)
            s(4, 4, 4 * ey / l) : s(10, 10, 4 * ey / l) : s(4, 10, 2 * ey / l)
            ' Winkler springs lumped at the ends.
            For n = 0 To 1
                k(n * 6, n * 6) += m_kx * l / 2 : k(n * 6 + 1, n * 6 + 1) += m_ky * l / 2 : k(n * 6 + 2, n * 6 + 2) += m_kz * l / 2
            Next
            ' Equivalent nodal loads of the trapezoidal loads.
            f(0) += l * (2 * m_px(0) + m_px(1)) / 6 : f(6) += l * (m_px(0) + 2 * m_px(1)) / 6
            f(1) += l * (7 * m_py(0) + 3 * m_py(1)) / 20 : f(7) += l * (3 * m_py(0) + 7 * m_py(1)) / 20
            f(5) += l * l * (3 * m_py(0) + 2 * m_py(1)) / 60 : f(11) -= l * l * (2 * m_py(0) + 3 * m_py(1)) / 60
            f(2) += l * (7 * m_pz(0) + 3 * m_pz(1)) / 20 : f(8) += l * (3 * m_pz(0) + 7 * m_pz(1)) / 20
            f(4) -= l * l * (3 * m_pz(0) + 2 * m_pz(1)) / 60 : f(10) += l * l * (2 * m_pz(0) + 3 * m_pz(1)) / 60
        End Sub

        ''' <summary>Internal forces at distance x from node 0, in local axes (NorX axial, NorY and
        ''' NorZ shears, MomX torsion, MomY and MomZ bending), from the end forces of node 0 and the
        ''' loads between.</summary>
        Public Function Sollecitazioni(ByVal x As Double) As SdcSestettoSol
            Dim k(11, 11) As Double, f0(11) As Double
            Locale(k, f0)
            Dim u = ULocale()
            Dim e(5) As Double
            For i = 0 To 5
                Dim s As Double = -f0(i)
                For j = 0 To 11 : s += k(i, j) * u(j) : Next
                ' Remove the lumped spring of node 0: it acts on the node, not inside the element.
                e(i) = s
            Next
            e(0) -= m_kx * L / 2 * u(0) : e(1) -= m_ky * L / 2 * u(1) : e(2) -= m_kz * L / 2 * u(2)
            x = Math.Max(0, Math.Min(L, x))
            Dim t As Double = If(L > 0, x / L, 0)
            Dim qx As Func(Of Double(), Double) = Function(p) x * (p(0) + 0.5 * (p(1) - p(0)) * t)
            Dim mq As Func(Of Double(), Double) = Function(p) x * x * (p(0) / 2 + (p(1) - p(0)) * t / 6)
            Dim n As Double = -e(0) - qx(m_px)
            Dim vy As Double = -e(1) - qx(m_py)
            Dim vz As Double = -e(2) - qx(m_pz)
            Dim mt As Double = -e(3)
            Dim mz As Double = -e(5) + e(1) * x + mq(m_py)
            Dim my As Double = -e(4) - e(2) * x - mq(m_pz)
            Return New SdcSestettoSol(n, vy, vz, mt, my, mz)
        End Function
    End Class

    ''' <summary>Axial bar whose force follows a law of the elongation (x) giving the force (y).</summary>
    Partial Public Class Fs3EleAstaNonLin
        Inherits Fs3Elemento
        Private ReadOnly m_legge As MatFunLineaSpezzata
        Friend K0 As Double, KCorr As Double
        Friend Sub New(ByVal legge As MatFunLineaSpezzata, ByVal k0 As Double, ByVal n0 As Fs3Nodo, ByVal n1 As Fs3Nodo)
            m_legge = legge : Me.K0 = k0 : KCorr = k0
            Imposta(n0, n1, 0)
        End Sub
        Friend Overrides Sub Locale(ByVal k As Double(,), ByVal f As Double())
            k(0, 0) += KCorr : k(6, 6) += KCorr : k(0, 6) -= KCorr : k(6, 0) -= KCorr
        End Sub
        ''' <summary>Secant stiffness from the law at the current elongation; returns the relative change.</summary>
        Friend Function Aggiorna() As Double
            Dim u = ULocale()
            Dim d As Double = u(6) - u(0)
            Dim kn As Double = K0
            If Math.Abs(d) > 0.0000000001 AndAlso m_legge IsNot Nothing Then
                Dim lg As Object = m_legge
                Dim fz As Double = lg.CalcolaY(d)
                If Not Double.IsNaN(fz) Then kn = Math.Max(K0 * 0.000001, fz / d)
            End If
            Dim r As Double = Math.Abs(kn - KCorr) / Math.Max(Math.Abs(KCorr), 0.000001)
            KCorr = kn
            Return r
        End Function
    End Class

    Partial Public Class Fs3Modello
        Private ReadOnly m_nodi As New List(Of Fs3Nodo)
        Private ReadOnly m_tw As New List(Of Fs3EleTraveWinkler)
        Private ReadOnly m_nl As New List(Of Fs3EleAstaNonLin)

        Public Function AggiungiNodo(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Fs3Nodo
            Dim n As New Fs3Nodo With {.Coordinate = New G3dPunto(x, y, z), .Indice = m_nodi.Count}
            m_nodi.Add(n)
            Return n
        End Function
        Public ReadOnly Property Nodo(ByVal i As Integer) As Fs3Nodo
            Get
                Return m_nodi(i)
            End Get
        End Property
        Public ReadOnly Property NumeroNodi As Integer
            Get
                Return m_nodi.Count
            End Get
        End Property
        ''' <summary>Beam on springs: elastic and shear moduli, area, the section's bending inertias (jx, jy) and torsional one (jz),
        ''' axial and transverse soil springs per unit length, roll angle (degrees).</summary>
        Public Function AggiungiEleTraveWinkler(ByVal e As Double, ByVal g As Double, ByVal a As Double, ByVal jx As Double, ByVal jy As Double, ByVal jz As Double,
                                                ByVal kx As Double, ByVal ky As Double, ByVal kz As Double, ByVal rollio As Double, ByVal nome As String,
                                                ByVal n0 As Fs3Nodo, ByVal n1 As Fs3Nodo) As Fs3EleTraveWinkler
            Dim t As New Fs3EleTraveWinkler(e, g, a, jx, jy, jz, kx, ky, kz, rollio, nome, n0, n1)
            m_tw.Add(t)
            Return t
        End Function
        Public ReadOnly Property EleTraveWinkler(ByVal i As Integer) As Fs3EleTraveWinkler
            Get
                Return m_tw(i)
            End Get
        End Property
        Public ReadOnly Property NumeroEleTraveWinkler As Integer
            Get
                Return m_tw.Count
            End Get
        End Property
        ''' <summary>Nonlinear axial bar with its force-elongation law and initial stiffness k0.</summary>
        Public Function AggiungiEleAstaNonLin(ByVal legge As MatFunLineaSpezzata, ByVal a As Double, ByVal l As Double, ByVal k0 As Double, ByVal c As Double,
                                              ByVal n0 As Fs3Nodo, ByVal n1 As Fs3Nodo) As Fs3EleAstaNonLin
            Dim b As New Fs3EleAstaNonLin(legge, k0, n0, n1)
            m_nl.Add(b)
            Return b
        End Function
        Public ReadOnly Property NumeroEleAstaNonLin As Integer
            Get
                Return m_nl.Count
            End Get
        End Property
        Friend ReadOnly Property AsteNonLin As List(Of Fs3EleAstaNonLin)
            Get
                Return m_nl
            End Get
        End Property
        ''' <summary>0 when the model can be solved; 1 without nodes, 2 without elements, 3 with a
        ''' zero-length element.</summary>
        Public Function Controlla() As Integer
            If m_nodi.Count = 0 Then Return 1
            If m_tw.Count + m_nl.Count = 0 Then Return 2
            For Each t In m_tw
                If t.L <= 0.000001 Then Return 3
            Next
            Return 0
        End Function

        ''' <summary>Assembles and solves K u = F; stores the node displacements.</summary>
        Friend Function Risolvi() As Boolean
            Dim n As Integer = m_nodi.Count * 6
            If n = 0 Then Return False
            Dim kg(n - 1, n - 1) As Double, fg(n - 1) As Double
            For Each nd In m_nodi
                For i = 0 To 5 : fg(nd.Indice * 6 + i) += nd.F(i) : Next
            Next
            Dim eles As New List(Of Fs3Elemento)(m_tw)
            eles.AddRange(m_nl)
            For Each el In eles
                Dim kl(11, 11) As Double, fl(11) As Double
                el.Locale(kl, fl)
                ' Global = T^t K T with T block-diagonal of R.
                Dim t(11, 11) As Double
                For b = 0 To 3
                    For i = 0 To 2
                        For j = 0 To 2 : t(b * 3 + i, b * 3 + j) = el.R(i, j) : Next
                    Next
                Next
                Dim kt(11, 11) As Double
                For i = 0 To 11
                    For j = 0 To 11
                        Dim s As Double = 0
                        For m = 0 To 11
                            If kl(i, m) <> 0 Then s += kl(i, m) * t(m, j)
                        Next
                        kt(i, j) = s
                    Next
                Next
                Dim dof(11) As Integer
                For i = 0 To 5 : dof(i) = el.Nodo(0).Indice * 6 + i : dof(6 + i) = el.Nodo(1).Indice * 6 + i : Next
                For i = 0 To 11
                    Dim fgi As Double = 0
                    For m = 0 To 11 : fgi += t(m, i) * fl(m) : Next
                    fg(dof(i)) += fgi
                    For j = 0 To 11
                        Dim s As Double = 0
                        For m = 0 To 11
                            If t(m, i) <> 0 Then s += t(m, i) * kt(m, j)
                        Next
                        kg(dof(i), dof(j)) += s
                    Next
                Next
            Next
            Dim big As Double = 1
            For i = 0 To n - 1 : big = Math.Max(big, Math.Abs(kg(i, i))) : Next
            big *= 100000000.0
            For Each nd In m_nodi
                For i = 0 To 5
                    Dim d As Integer = nd.Indice * 6 + i
                    If nd.Vincolo(i) Then kg(d, d) += big : fg(d) = 0
                    If kg(d, d) = 0 Then kg(d, d) = 1
                Next
            Next
            Dim u = ProGeo.Risolvi(kg, fg, True)
            If u Is Nothing Then Return False
            For Each nd In m_nodi
                For i = 0 To 5 : nd.U(i) = u(nd.Indice * 6 + i) : Next
            Next
            Return True
        End Function
    End Class

    Partial Public Class Fs3Solutore
        Public Function Calcola(ByVal m As Fs3Modello) As Boolean
            If m Is Nothing OrElse m.Controlla() > 0 Then Return False
            Return m.Risolvi()
        End Function
        Public Function Calcola(ByVal m As Fs3Modello, ByVal a As Boolean, ByVal b As Boolean, ByVal c As Boolean, ByVal d As Boolean) As Boolean
            Return Calcola(m)
        End Function
        ''' <summary>Starts the nonlinear solution from the initial stiffness of the bars.</summary>
        Public Function NonLineareAvvia(ByVal m As Fs3Modello, ByVal a As Boolean) As Boolean
            For Each b In m.AsteNonLin : b.KCorr = b.K0 : Next
            Return Calcola(m)
        End Function
        ''' <summary>One secant iteration; returns the largest relative change of bar stiffness.</summary>
        Public Function NonLineareItera(ByVal m As Fs3Modello) As Double
            Dim r As Double = 0
            For Each b In m.AsteNonLin : r = Math.Max(r, b.Aggiorna()) : Next
            If Not Calcola(m) Then Return 0
            Return r
        End Function
    End Class
End Namespace
