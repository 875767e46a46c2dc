' Stand-in for the maker's library (p_calsez): a reinforced-concrete section (concrete outline of one or
' more contours plus bars) and its analyses: ultimate resisting moment for a given axial force
' (parabola-rectangle concrete, elastic-plastic steel, plane sections) and the elastic cracked-section
' stresses under N, Mx, My. Units as given (the program's daN, cm, daN/cm2). Compression is positive inside this class;
' the caller's axial force is positive in tension.
Namespace p_calsez

    Public Partial Class pfd_classePrincipale

        Public Class PfdEc2
            ' capacity
            Private ReadOnly m_maxVer As Integer, m_maxFer As Integer, m_maxCon As Integer
            ' outline: vertices per contour
            Private ReadOnly m_con As New List(Of List(Of PointF2))
            ' bars
            Private ReadOnly m_fx As New List(Of Double), m_fy As New List(Of Double), m_fa As New List(Of Double)
            ' fibers of concrete (centre, area) and fixed data
            Friend FibX As Double(), FibY As Double(), FibA As Double()
            Friend AreaCls As Double, Xg As Double, Yg As Double
            Friend Tolleranza As Double = 0.1
            ' materials (design values for SLU, characteristic for SLE)
            Friend Fcd As Double, Epsc2 As Double = 0.002, Epscu As Double = 0.0035
            Friend Fyd As Double, Es As Double = 2000000.0, Epsud As Double = 0.0675
            Friend Fck As Double, Ecm As Double, CoefOmog As Double = 15
            ' elastic solution: concrete stress plane s(x,y) = a + b (x - Xg) + c (y - Yg), compression positive
            Private m_pa As Double, m_pb As Double, m_pc As Double
            Private m_risolto As Boolean

            Public npnt_ec2 As Integer
            Public tipoflex_ec2 As Integer
            Public errore_ec2 As Integer
            ''' <summary>Acting forces, 1-based: 1 = Mx, 2 = My, 3 = N (tension positive).</summary>
            Public solage_ec2 As Double() = New Double(3) {}
            ''' <summary>Resisting forces found by the ultimate analysis, 1-based: 1 = Mx, 2 = My, 3 = N.</summary>
            Public solrea_ec2 As Double() = New Double(3) {}

            Friend Structure PointF2
                Public X As Double, Y As Double
            End Structure

            ''' <summary>Section of at most maxVertici vertices per contour, maxFerri bars, maxContorni contours.</summary>
            Public Sub New(ByVal maxVertici As Integer, ByVal maxFerri As Integer, ByVal maxContorni As Integer, ByVal nMat As Integer, ByVal nCar As Integer)
                m_maxVer = Math.Max(3, maxVertici) : m_maxFer = Math.Max(0, maxFerri) : m_maxCon = Math.Max(1, maxContorni)
            End Sub

            Public ReadOnly Property nrofer_ec2 As Integer
                Get
                    Return m_fa.Count
                End Get
            End Property
            Public ReadOnly Property yfer_ec2(ByVal i As Integer) As Double
                Get
                    Return m_fy(i)
                End Get
            End Property
            Public ReadOnly Property afer_ec2(ByVal i As Integer) As Double
                Get
                    Return m_fa(i)
                End Get
            End Property
            Friend ReadOnly Property XFer(ByVal i As Integer) As Double
                Get
                    Return m_fx(i)
                End Get
            End Property

            ''' <summary>Empties outline, bars and results.</summary>
            Public Sub utl_annullaDataBase()
                m_con.Clear() : m_fx.Clear() : m_fy.Clear() : m_fa.Clear()
                FibX = Nothing : FibY = Nothing : FibA = Nothing
                AreaCls = 0 : npnt_ec2 = 0 : errore_ec2 = 0
                Ec2_annulladeformazioni()
            End Sub
            Public Sub Ec2_annulladeformazioni()
                m_risolto = False : m_pa = 0 : m_pb = 0 : m_pc = 0
                Array.Clear(solrea_ec2, 0, solrea_ec2.Length)
            End Sub

            Friend Function AggiungiVertice(ByVal x As Double, ByVal y As Double, ByVal contorno As Integer) As Boolean
                If contorno < 0 OrElse contorno >= m_maxCon Then Return False
                While m_con.Count <= contorno
                    m_con.Add(New List(Of PointF2))
                End While
                If m_con(contorno).Count >= m_maxVer Then Return False
                m_con(contorno).Add(New PointF2 With {.X = x, .Y = y})
                npnt_ec2 += 1
                Return True
            End Function
            Friend Function AggiungiFerro(ByVal x As Double, ByVal y As Double, ByVal area As Double) As Boolean
                If m_fa.Count >= m_maxFer OrElse area <= 0 Then Return False
                m_fx.Add(x) : m_fy.Add(y) : m_fa.Add(area)
                Return True
            End Function

            ''' <summary>Area, centroid and fibers (grid of cells inside the outline by the even-odd rule).</summary>
            Friend Sub DatiFissi()
                Dim x0 As Double = Double.MaxValue, x1 As Double = Double.MinValue, y0 As Double = Double.MaxValue, y1 As Double = Double.MinValue
                For Each c In m_con
                    For Each p In c
                        x0 = Math.Min(x0, p.X) : x1 = Math.Max(x1, p.X) : y0 = Math.Min(y0, p.Y) : y1 = Math.Max(y1, p.Y)
                    Next
                Next
                Dim fx As New List(Of Double), fy As New List(Of Double), fa As New List(Of Double)
                If x1 > x0 AndAlso y1 > y0 Then
                    Const n As Integer = 60
                    Dim dx As Double = (x1 - x0) / n, dy As Double = (y1 - y0) / n
                    For i As Integer = 0 To n - 1
                        For j As Integer = 0 To n - 1
                            Dim px As Double = x0 + (i + 0.5) * dx, py As Double = y0 + (j + 0.5) * dy
                            If Dentro(px, py) Then fx.Add(px) : fy.Add(py) : fa.Add(dx * dy)
                        Next
                    Next
                End If
                FibX = fx.ToArray() : FibY = fy.ToArray() : FibA = fa.ToArray()
                AreaCls = 0 : Xg = 0 : Yg = 0
                For k As Integer = 0 To FibA.Length - 1
                    AreaCls += FibA(k) : Xg += FibA(k) * FibX(k) : Yg += FibA(k) * FibY(k)
                Next
                If AreaCls > 0 Then Xg /= AreaCls : Yg /= AreaCls
            End Sub

            Private Function Dentro(ByVal px As Double, ByVal py As Double) As Boolean
                Dim dentroN As Boolean = False
                For Each c In m_con
                    Dim n As Integer = c.Count
                    If n < 3 Then Continue For
                    Dim j As Integer = n - 1
                    For i As Integer = 0 To n - 1
                        If (c(i).Y > py) <> (c(j).Y > py) AndAlso
                           px < (c(j).X - c(i).X) * (py - c(i).Y) / (c(j).Y - c(i).Y) + c(i).X Then dentroN = Not dentroN
                        j = i
                    Next
                Next
                Return dentroN
            End Function

            Friend Function Vertici() As IEnumerable(Of PointF2)
                Return m_con.SelectMany(Function(c) c)
            End Function

#Region "Analisi a rottura"
            Private Function SigmaCls(ByVal eps As Double, ByVal fcd As Double, ByVal e2 As Double, ByVal ecu As Double) As Double
                If eps <= 0 Then Return 0
                If eps >= e2 Then Return If(eps <= ecu * 1.000001, fcd, fcd)
                Dim r As Double = eps / e2
                Return fcd * (2 * r - r * r)
            End Function

            ''' <summary>
            ''' Axial force and moment (about the centroid) of the ultimate strain plane with neutral axis at depth x
            ''' measured from the compressed edge along direction (dx, dy).
            ''' </summary>
            Private Sub Rottura(ByVal x As Double, ByVal dx As Double, ByVal dy As Double, ByVal fyd As Double, ByVal eud As Double,
                                ByVal e2 As Double, ByVal ecu As Double, ByRef n As Double, ByRef m As Double,
                                ByVal smax As Double, ByVal h As Double, ByVal dmax As Double)
                Dim k As Double
                Dim hc As Double = (1 - e2 / ecu) * h
                If x <= 0 Then
                    k = eud / (dmax - x)
                ElseIf x < h Then
                    k = ecu / x
                    If dmax > x Then k = Math.Min(k, eud / (dmax - x))
                Else
                    k = Math.Min(ecu / x, e2 / (x - hc))
                End If
                Dim sg As Double = Xg * dx + Yg * dy
                n = 0 : m = 0
                For i As Integer = 0 To FibA.Length - 1
                    Dim s As Double = FibX(i) * dx + FibY(i) * dy
                    Dim sc As Double = SigmaCls(k * (x - (smax - s)), Fcd, e2, ecu) * FibA(i)
                    n += sc : m += sc * (s - sg)
                Next
                For i As Integer = 0 To m_fa.Count - 1
                    Dim s As Double = m_fx(i) * dx + m_fy(i) * dy
                    Dim ss As Double = Math.Max(-fyd, Math.Min(fyd, Es * k * (x - (smax - s)))) * m_fa(i)
                    n += ss : m += ss * (s - sg)
                Next
            End Sub

            ''' <summary>
            ''' Ultimate moment for axial force nc (compression positive) with the compressed edge towards (dx, dy);
            ''' lineare: first-yield limits (eps_yd for steel, eps_c2 for concrete). False when nc cannot be carried.
            ''' </summary>
            Friend Function MomentoUltimo(ByVal nc As Double, ByVal dx As Double, ByVal dy As Double, ByVal lineare As Boolean, ByRef mres As Double) As Boolean
                mres = 0
                If FibA Is Nothing OrElse AreaCls <= 0 OrElse Fcd <= 0 Then Return False
                Dim eud As Double = If(lineare, Fyd / Es, Epsud)
                Dim ecu As Double = If(lineare, Epsc2, Epscu)
                Dim smax As Double = Double.MinValue, smin As Double = Double.MaxValue
                For i As Integer = 0 To FibA.Length - 1
                    Dim s As Double = FibX(i) * dx + FibY(i) * dy
                    smax = Math.Max(smax, s) : smin = Math.Min(smin, s)
                Next
                For Each p In Vertici()
                    smax = Math.Max(smax, p.X * dx + p.Y * dy) : smin = Math.Min(smin, p.X * dx + p.Y * dy)
                Next
                Dim h As Double = smax - smin
                Dim dmax As Double = h
                For i As Integer = 0 To m_fa.Count - 1
                    dmax = Math.Max(dmax, smax - (m_fx(i) * dx + m_fy(i) * dy))
                Next
                If h <= 0 Then Return False
                ' x = h tan(pi (t - 1/2)) maps t in (0, 1) onto every neutral-axis depth; N grows with t
                Dim nA As Double, mA As Double, nB As Double, mB As Double
                Dim ta As Double = 0.000001, tb As Double = 1 - 0.000001
                Rottura(h * Math.Tan(Math.PI * (ta - 0.5)), dx, dy, Fyd, eud, Epsc2, ecu, nA, mA, smax, h, dmax)
                Rottura(h * Math.Tan(Math.PI * (tb - 0.5)), dx, dy, Fyd, eud, Epsc2, ecu, nB, mB, smax, h, dmax)
                If nc < nA OrElse nc > nB Then Return False
                Dim nm As Double, mm As Double
                For it As Integer = 1 To 80
                    Dim tm As Double = 0.5 * (ta + tb)
                    Rottura(h * Math.Tan(Math.PI * (tm - 0.5)), dx, dy, Fyd, eud, Epsc2, ecu, nm, mm, smax, h, dmax)
                    If nm < nc Then ta = tm Else tb = tm
                Next
                mres = mm
                Return True
            End Function
#End Region

#Region "Analisi elastica (sezione parzializzata)"
            ''' <summary>
            ''' Elastic stresses under solage_ec2 with concrete not resisting tension and bars homogenised by
            ''' CoefOmog. errore_ec2 = 0 when a solution is found.
            ''' </summary>
            Public Sub Ec2_calcolodeformazioni(ByVal modo As Integer)
                errore_ec2 = 1 : m_risolto = False
                If FibA Is Nothing OrElse (AreaCls <= 0 AndAlso m_fa.Count = 0) Then Return
                Dim nE As Double = -solage_ec2(3), mxE As Double = solage_ec2(1), myE As Double = solage_ec2(2)
                Dim a As Double = 0, b As Double = 0, c As Double = 0
                Dim attivi As Boolean() = Enumerable.Repeat(True, FibA.Length).ToArray()
                For it As Integer = 1 To 100
                    ' K [a b c] = [N My Mx] over active fibers and bars
                    Dim k(2, 2) As Double, f As Double() = {nE, myE, mxE}
                    For i As Integer = 0 To FibA.Length - 1
                        If attivi(i) Then Accumula(k, FibA(i), FibX(i) - Xg, FibY(i) - Yg)
                    Next
                    For i As Integer = 0 To m_fa.Count - 1
                        Accumula(k, CoefOmog * m_fa(i), m_fx(i) - Xg, m_fy(i) - Yg)
                    Next
                    Dim sol As Double() = Risolvi3(k, f)
                    If sol Is Nothing Then Return
                    a = sol(0) : b = sol(1) : c = sol(2)
                    Dim cambiato As Boolean = False
                    For i As Integer = 0 To FibA.Length - 1
                        Dim att As Boolean = a + b * (FibX(i) - Xg) + c * (FibY(i) - Yg) > 0
                        If att <> attivi(i) Then attivi(i) = att : cambiato = True
                    Next
                    If Not cambiato Then
                        m_pa = a : m_pb = b : m_pc = c : m_risolto = True : errore_ec2 = 0
                        Return
                    End If
                Next
            End Sub

            Private Shared Sub Accumula(ByVal k As Double(,), ByVal a As Double, ByVal x As Double, ByVal y As Double)
                Dim v As Double() = {1, x, y}
                For r As Integer = 0 To 2
                    For s As Integer = 0 To 2
                        k(r, s) += a * v(r) * v(s)
                    Next
                Next
            End Sub

            Private Shared Function Risolvi3(ByVal k As Double(,), ByVal f As Double()) As Double()
                Dim m(2, 3) As Double
                For r As Integer = 0 To 2
                    For s As Integer = 0 To 2
                        m(r, s) = k(r, s)
                    Next
                    m(r, 3) = f(r)
                Next
                ' a row or column without stiffness (e.g. bars in a line) is fixed at zero
                For r As Integer = 0 To 2
                    If Math.Abs(m(r, r)) < 1.0E-18 Then
                        For s As Integer = 0 To 3
                            m(r, s) = 0
                        Next
                        m(r, r) = 1
                    End If
                Next
                For p As Integer = 0 To 2
                    Dim piv As Integer = p
                    For r As Integer = p + 1 To 2
                        If Math.Abs(m(r, p)) > Math.Abs(m(piv, p)) Then piv = r
                    Next
                    If Math.Abs(m(piv, p)) < 1.0E-20 Then Return Nothing
                    For s As Integer = 0 To 3
                        Dim t As Double = m(p, s) : m(p, s) = m(piv, s) : m(piv, s) = t
                    Next
                    For r As Integer = 0 To 2
                        If r = p Then Continue For
                        Dim q As Double = m(r, p) / m(p, p)
                        For s As Integer = p To 3
                            m(r, s) -= q * m(p, s)
                        Next
                    Next
                Next
                Return {m(0, 3) / m(0, 0), m(1, 3) / m(1, 1), m(2, 3) / m(2, 2)}
            End Function

            ''' <summary>Concrete-plane value at a point (compression positive).</summary>
            Friend Function Piano(ByVal x As Double, ByVal y As Double) As Double
                Return m_pa + m_pb * (x - Xg) + m_pc * (y - Yg)
            End Function
            Friend ReadOnly Property Risolto As Boolean
                Get
                    Return m_risolto
                End Get
            End Property
            Friend ReadOnly Property GradienteX As Double
                Get
                    Return m_pb
                End Get
            End Property
            Friend ReadOnly Property GradienteY As Double
                Get
                    Return m_pc
                End Get
            End Property

            ''' <summary>Bar stress (tension positive).</summary>
            Friend Function SigmaFerro(ByVal i As Integer) As Double
                Return -CoefOmog * Piano(m_fx(i), m_fy(i))
            End Function

            ''' <summary>Most compressed concrete stress on the outline, as a negative number (0 if none).</summary>
            Public Function Utl_SigmaMinContorno_(ByVal contorno As Integer, ByRef ivertice As Integer) As Double
                Dim smin As Double = 0
                ivertice = -1
                If Not m_risolto Then Return 0
                Dim k As Integer = 0
                For Each p In Vertici()
                    Dim s As Double = -Math.Max(0, Piano(p.X, p.Y))
                    If s < smin Then smin = s : ivertice = k
                    k += 1
                Next
                Return smin
            End Function
            ''' <summary>Largest bar stress in absolute value.</summary>
            Public Function utl_sigmaMaxFerModulo_(ByRef iferro As Integer) As Double
                Dim smax As Double = 0
                iferro = -1
                If Not m_risolto Then Return 0
                For i As Integer = 0 To m_fa.Count - 1
                    If Math.Abs(SigmaFerro(i)) > smax Then smax = Math.Abs(SigmaFerro(i)) : iferro = i
                Next
                Return smax
            End Function
            ''' <summary>Largest bar tensile stress (0 if no bar is in tension).</summary>
            Public Function utl_sigmaMaxFerro_(ByRef iferro As Integer) As Double
                Dim smax As Double = 0
                iferro = -1
                If Not m_risolto Then Return 0
                For i As Integer = 0 To m_fa.Count - 1
                    If SigmaFerro(i) > smax Then smax = SigmaFerro(i) : iferro = i
                Next
                Return smax
            End Function
#End Region

            ''' <summary>Largest y of the outline.</summary>
            Public Function Utl_ymaxver_(ByVal contorno As Integer, ByVal a As Integer, ByVal b As Integer) As Double
                Dim v As Double = Double.MinValue
                For Each p In Vertici()
                    v = Math.Max(v, p.Y)
                Next
                Return If(v = Double.MinValue, 0, v)
            End Function
            ''' <summary>Smallest y of the outline.</summary>
            Public Function Utl_yminver_(ByVal contorno As Integer, ByVal a As Integer, ByVal b As Integer) As Double
                Dim v As Double = Double.MaxValue
                For Each p In Vertici()
                    v = Math.Min(v, p.Y)
                Next
                Return If(v = Double.MaxValue, 0, v)
            End Function
        End Class

    End Class

End Namespace
