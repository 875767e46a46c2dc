' Stand-in for the maker's library (p_calsez): the concrete and steel data of a section check and the
' helper calls that build a section (vertices, bars, materials) and run its ultimate analysis.
Namespace p_calsez.materialiCA08_funzioniedati

    ''' <summary>Concrete and reinforcing steel of a check, in daN/cm2. Standard classes come from NTC 2008.</summary>
    Public Class materiali08_dati
        Public m81_ambiente As Integer
        Public Fck As Double, Gammac As Double = 1.5, Alfacc As Double = 0.85, Epsc2 As Double = 0.002, Epscu As Double = 0.0035
        Public Fyk As Double, Gammas As Double = 1.15, Es As Double = 2000000.0, FtFyk As Double = 1.15, Epsuk As Double = 0.075
        Public CoefOmog As Double = 15
        Public NomeCls As String = "", NomeBar As String = ""

        ''' <summary>
        ''' Sets concrete and steel. Concrete index 0..15 picks the NTC class C8/10..C90/105 (the values after it
        ''' are not used); index 16 takes fck [daN/cm2], eps_c2 and eps_cu (fractions), acc as given. Steel index
        ''' 0 = B450C, 1 = B450A, 2 = given fyk, Es [daN/cm2], (ft/fy)k and eps_uk. n is the homogenisation coefficient.
        ''' </summary>
        Public Sub m83_impostaMateriale(ByVal tipo As Integer, ByVal alfaTermico As Double,
                                        ByVal iCls As Integer, ByVal gc As Double, ByVal nomeCls As String, ByVal fck As Double,
                                        ByVal ec2 As Double, ByVal ecu As Double, ByVal acc As Double,
                                        ByVal nBar As Integer,
                                        ByVal iBar As Integer, ByVal gs As Double, ByVal nomeBar As String, ByVal fyk As Double,
                                        ByVal es As Double, ByVal ftfyk As Double, ByVal euk As Double,
                                        ByVal n As Double, ByVal pesoVol As Double)
            Gammac = gc : Alfacc = acc
            If iCls >= 0 AndAlso iCls <= 15 Then
                Dim cla As OmniaIS.NorNTC14gen08.ClasseCLS = CType(iCls + 1, OmniaIS.NorNTC14gen08.ClasseCLS)
                Me.Fck = OmniaIS.NorNTC14gen08.ClsFck(cla)
                Epsc2 = OmniaIS.NorNTC14gen08.ClsEpsc2(Me.Fck) / 100.0
                Epscu = OmniaIS.NorNTC14gen08.ClsEpscu(Me.Fck) / 100.0
                NomeCls = OmniaIS.NorNTC14gen08.ClsNome(cla)
            Else
                Me.Fck = fck : Epsc2 = ec2 : Epscu = ecu : NomeCls = nomeCls
            End If
            Gammas = gs
            If iBar = 0 OrElse iBar = 1 Then
                Dim cb As OmniaIS.NorNTC14gen08.ClasseBar = CType(iBar + 1, OmniaIS.NorNTC14gen08.ClasseBar)
                Me.Fyk = OmniaIS.NorNTC14gen08.BarFyk(cb) : Me.Es = 2000000.0
                Epsuk = OmniaIS.NorNTC14gen08.BarEpsuk(cb) : FtFyk = OmniaIS.NorNTC14gen08.BarFtk(Me.Fyk, 0, cb) / Me.Fyk
                NomeBar = OmniaIS.NorNTC14gen08.BarNome(cb)
            Else
                Me.Fyk = fyk : Me.Es = es : FtFyk = ftfyk : Epsuk = euk : NomeBar = nomeBar
            End If
            If n > 0 Then CoefOmog = n
        End Sub
    End Class

End Namespace

Namespace p_calsez.calcoli_CA

    Public NotInheritable Class calcoliFacilitatiCA

        ''' <summary>Adds a vertex to contour icon; ok = 0 when the section is full.</summary>
        Public Shared Sub CA2_InserisciVertice(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal x As Double, ByVal y As Double, ByVal icon As Integer, ByRef ok As Integer)
            ok = If(pfd.AggiungiVertice(x, y, icon), 1, 0)
        End Sub
        ''' <summary>Adds a bar of the given area; ok = 0 when the section is full or the area is not positive.</summary>
        Public Shared Sub CA2_InseriscsiFerro(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal x As Double, ByVal y As Double, ByVal area As Double,
                                              ByVal imat As Integer, ByVal tipo As Integer, ByRef ok As Integer)
            ok = If(pfd.AggiungiFerro(x, y, area), 1, 0)
        End Sub
        ''' <summary>Computes area, centroid and concrete fibers of the outline entered so far.</summary>
        Public Shared Sub CA2_inserDatiFissiSezione(ByVal pfd As pfd_classePrincipale.PfdEc2)
            pfd.DatiFissi()
        End Sub
        ''' <summary>Sets the tolerance; ok = 0 when the section has no concrete area.</summary>
        Public Shared Sub CA2_impostaTolleranze(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal tol As Double, ByRef ok As Integer)
            If pfd.FibA Is Nothing Then pfd.DatiFissi()
            pfd.Tolleranza = tol
            ok = If(pfd.AreaCls > 0, 1, 0)
        End Sub
        ''' <summary>Design values for the ultimate analysis: fcd = acc fck/gc, fyd = fyk/gs, eps_ud = 0.9 eps_uk.</summary>
        Public Shared Sub CA2_inserisciMaterialiSLU(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal mat As materialiCA08_funzioniedati.materiali08_dati, ByVal imat As Integer)
            pfd.Fcd = mat.Alfacc * mat.Fck / mat.Gammac
            pfd.Epsc2 = mat.Epsc2 : pfd.Epscu = mat.Epscu
            pfd.Fyd = mat.Fyk / mat.Gammas : pfd.Es = mat.Es
            pfd.Epsud = If(mat.Epsuk > 0, 0.9 * mat.Epsuk, 0.01)
            pfd.Fck = mat.Fck : pfd.Ecm = OmniaIS.NorNTC14gen08.ClsEcm(mat.Fck) : pfd.CoefOmog = mat.CoefOmog
        End Sub
        ''' <summary>Characteristic values for the elastic (service) analysis; fattori scale the strengths.</summary>
        Public Shared Sub CA2_inserisciMaterialiTA(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal mat As materialiCA08_funzioniedati.materiali08_dati, ByVal imat As Integer,
                                                   ByVal fattoreCls As Double, ByVal fattoreBar As Double)
            pfd.Fck = mat.Fck * fattoreCls : pfd.Fcd = pfd.Fck
            pfd.Fyd = mat.Fyk * fattoreBar : pfd.Es = mat.Es
            pfd.Epsc2 = mat.Epsc2 : pfd.Epscu = mat.Epscu : pfd.Epsud = If(mat.Epsuk > 0, 0.9 * mat.Epsuk, 0.01)
            pfd.Ecm = OmniaIS.NorNTC14gen08.ClsEcm(mat.Fck) : pfd.CoefOmog = mat.CoefOmog
        End Sub

        ''' <summary>
        ''' Ultimate moment of the section under the axial force solage_ec2(3) (tension positive). Code 1/2:
        ''' moment about x with compression at the smallest/largest y (result in solrea_ec2(1), signed);
        ''' code 3/4: moment about y with compression at the smallest/largest x (solrea_ec2(2)). kc = 0 on failure.
        ''' </summary>
        Public Shared Sub CA3_pfdSolUlt(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal codice As Integer, ByRef kc As Integer, ByVal messaggio As String)
            Dim dx As Double = 0, dy As Double = 0
            Select Case codice
                Case 1 : dy = -1
                Case 2 : dy = 1
                Case 3 : dx = -1
                Case Else : dx = 1
            End Select
            Dim m As Double
            If Not pfd.MomentoUltimo(-pfd.solage_ec2(3), dx, dy, False, m) Then
                kc = 0 : Return
            End If
            pfd.solrea_ec2(3) = pfd.solage_ec2(3)
            If codice <= 2 Then pfd.solrea_ec2(1) = m Else pfd.solrea_ec2(2) = m
        End Sub

        ''' <summary>
        ''' Resisting moment for the axial force n (tension positive), the smaller of the two senses of bending
        ''' about x; lineare = 1 uses first-yield limits. ok = 0 when the force cannot be carried.
        ''' </summary>
        Public Shared Function CA3_pfRettaMomRotSezQualunqueSLU_(ByVal pfd As pfd_classePrincipale.PfdEc2, ByVal mat As materialiCA08_funzioniedati.materiali08_dati,
                                                                 ByVal imat As Integer, ByRef ok As Integer, ByVal n As Double, ByVal lineare As Integer) As Double
            Dim m1 As Double, m2 As Double
            If Not pfd.MomentoUltimo(-n, 0, 1, lineare = 1, m1) OrElse Not pfd.MomentoUltimo(-n, 0, -1, lineare = 1, m2) Then
                ok = 0 : Return 0
            End If
            Return Math.Min(Math.Abs(m1), Math.Abs(m2))
        End Function
    End Class

End Namespace

Namespace OmniaIS

    ''' <summary>Crack helpers on a solved section (NTC 2008, C4.1.2.2.4).</summary>
    Public NotInheritable Class EstPCalSez

        ''' <summary>Equivalent bar diameter sum(phi^2)/sum(phi) [cm].</summary>
        Public Shared Function CalcolaDiamEquivFerri(ByVal pfd As p_calsez.pfd_classePrincipale.PfdEc2) As Double
            Dim s1 As Double = 0, s2 As Double = 0
            For i As Integer = 0 To pfd.nrofer_ec2 - 1
                Dim fi As Double = Math.Sqrt(4 * pfd.afer_ec2(i) / Math.PI)
                s1 += fi : s2 += fi * fi
            Next
            If s1 <= 0 Then Return 0
            Return s2 / s1
        End Function

        ''' <summary>
        ''' Mean crack spacing srm = 2 (c + s/10) + k2 k3 phi/rho_eff [cm] and mean steel strain
        ''' esm = max(ss - kt fctm/rho_eff (1 + ae rho_eff), 0.6 ss)/Es of the section solved by
        ''' Ec2_calcolodeformazioni. False when no solution is available.
        ''' </summary>
        Public Shared Function NTC08Fessurazione(ByVal pfd As p_calsez.pfd_classePrincipale.PfdEc2, ByVal mat As p_calsez.materialiCA08_funzioniedati.materiali08_dati,
                                                 ByRef srm As Double, ByRef esm As Double) As Boolean
            srm = 0 : esm = 0
            If Not pfd.Risolto OrElse pfd.FibA Is Nothing Then Return False
            Dim gx As Double = pfd.GradienteX, gy As Double = pfd.GradienteY
            Dim gl As Double = Math.Sqrt(gx * gx + gy * gy)
            Dim iferro As Integer
            Dim ss As Double = pfd.utl_sigmaMaxFerro_(iferro)
            If ss <= 0 OrElse gl <= 0 Then Return True          ' no bar in tension: no cracks
            ' u grows towards the tension side
            Dim ux As Double = -gx / gl, uy As Double = -gy / gl
            Dim umax As Double = Double.MinValue, umin As Double = Double.MaxValue
            For Each p In pfd.Vertici()
                umax = Math.Max(umax, p.X * ux + p.Y * uy) : umin = Math.Min(umin, p.X * ux + p.Y * uy)
            Next
            Dim h As Double = umax - umin
            ' neutral axis: where the plane is zero along u
            Dim x As Double = h
            For Each p In pfd.Vertici()
                If pfd.Piano(p.X, p.Y) > 0 Then x = Math.Min(x, Math.Max(0, umax - (p.X * ux + p.Y * uy)))
            Next
            x = h - x
            Dim ftes As New List(Of Integer)
            For i As Integer = 0 To pfd.nrofer_ec2 - 1
                If pfd.SigmaFerro(i) > 0 Then ftes.Add(i)
            Next
            If ftes.Count = 0 Then Return True
            Dim c As Double = Double.MaxValue, fi As Double = 0, dmed As Double = 0
            For Each i In ftes
                Dim d As Double = umax - (pfd.XFer(i) * ux + pfd.yfer_ec2(i) * uy)
                Dim f As Double = Math.Sqrt(4 * pfd.afer_ec2(i) / Math.PI)
                c = Math.Min(c, Math.Max(0, d - f / 2)) : fi = Math.Max(fi, f) : dmed += d
            Next
            dmed /= ftes.Count
            Dim hc As Double = Math.Min(2.5 * dmed, Math.Min((h - x) / 3.0, h / 2.0))
            If hc <= 0 Then hc = 2.5 * dmed
            Dim aceff As Double = 0, as1 As Double = 0
            For k As Integer = 0 To pfd.FibA.Length - 1
                If umax - (pfd.FibX(k) * ux + pfd.FibY(k) * uy) <= hc Then aceff += pfd.FibA(k)
            Next
            For i As Integer = 0 To pfd.nrofer_ec2 - 1
                If umax - (pfd.XFer(i) * ux + pfd.yfer_ec2(i) * uy) <= hc Then as1 += pfd.afer_ec2(i)
            Next
            If aceff <= 0 OrElse as1 <= 0 Then Return False
            Dim rho As Double = as1 / aceff
            ' bar spacing: mean distance of each bar in tension from its nearest neighbour in tension
            Dim passo As Double = 0
            If ftes.Count > 1 Then
                For Each i In ftes
                    Dim dm As Double = Double.MaxValue
                    For Each j In ftes
                        If j <> i Then dm = Math.Min(dm, Math.Sqrt((pfd.XFer(i) - pfd.XFer(j)) ^ 2 + (pfd.yfer_ec2(i) - pfd.yfer_ec2(j)) ^ 2))
                    Next
                    passo += dm
                Next
                passo /= ftes.Count
            End If
            srm = 2 * (c + passo / 10.0) + 0.4 * 0.125 * fi / rho
            Dim fctm As Double = NorNTC14gen08.ClsFctm(mat.Fck)
            Dim ae As Double = If(pfd.Ecm > 0, mat.Es / pfd.Ecm, 6)
            esm = Math.Max(ss - 0.4 * fctm / rho * (1 + ae * rho), 0.6 * ss) / mat.Es
            Return True
        End Function
    End Class

End Namespace
