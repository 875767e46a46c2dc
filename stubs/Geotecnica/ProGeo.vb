' Stand-in for the maker's geotechnical models (OmniaIS.ProGeo): bearing capacity of a shallow
' rectangular foundation (ModIperFond, Brinch Hansen / Vesic factors), its settlement on granular
' soil (ModCedoGran: Burland and Burbidge from SPT, Schmertmann from CPT) and the distribution of
' the loads of a rigid cap among its piles (ModPaliSol: elastic axial, lateral and rotational
' head springs, 6x6 equilibrium of the cap).
Namespace OmniaIS
    Partial Public Class ProGeo

        ''' <summary>Layers and water tables shared by the models.</summary>
        Public Class DatiSuolo
            Public ControllaOgniDatoInserito As Boolean = True
            Public StrZ0 As New List(Of Double), StrZ1 As New List(Of Double)
            Public StrNome As New List(Of String)
            Public StrTipo As New List(Of Geo.TipoTerreno)
            Public StrClasseTerreno As New List(Of GeoClasseTerreno), StrClasseRoccia As New List(Of GeoClasseRoccia)
            Public StrGd As New List(Of Double), StrGt As New List(Of Double)
            Public StrCoe As New List(Of Double), StrFi As New List(Of Double), StrSu As New List(Of Double)
            Public StrRQD As New List(Of Double), StrOCR As New List(Of Double)
            Public FalAttiva As New List(Of Boolean)
            Public FalZ0 As New List(Of Double), FalZ1 As New List(Of Double), FalGw As New List(Of Double)
            Public Sub StrSvuota()
                For Each l As IList In New IList() {StrZ0, StrZ1, StrNome, StrTipo, StrClasseTerreno, StrClasseRoccia, StrGd, StrGt, StrCoe, StrFi, StrSu, StrRQD, StrOCR}
                    l.Clear()
                Next
            End Sub
            Public Sub StrAggiungi()
                StrZ0.Add(0) : StrZ1.Add(0) : StrNome.Add("") : StrTipo.Add(Geo.TipoTerreno.Terreno)
                StrClasseTerreno.Add(New GeoClasseTerreno(GeoClasseTerreno.SUSottoGruppo.NonDefinito))
                StrClasseRoccia.Add(New GeoClasseRoccia(0, 0))
                StrGd.Add(0) : StrGt.Add(0) : StrCoe.Add(0) : StrFi.Add(0) : StrSu.Add(0) : StrRQD.Add(0) : StrOCR.Add(1)
            End Sub
            Public Property FalNumero As Integer
                Get
                    Return FalZ0.Count
                End Get
                Set(ByVal n As Integer)
                    Ridimensiona(FalAttiva, n, True) : Ridimensiona(FalZ0, n, 0.0) : Ridimensiona(FalZ1, n, 0.0) : Ridimensiona(FalGw, n, 0.001)
                End Set
            End Property
            ''' <summary>The subsoil as a plane stratigraphy, for the geostatic stresses.</summary>
            Friend Function Stratigrafia() As GeoStrPiana2d
                Dim s As New GeoStrPiana2d
                s.StrNumero = StrZ0.Count
                For i = 0 To StrZ0.Count - 1
                    Dim t = s.Strato(i).Terra
                    t.Nome = StrNome(i) : t.Tipo = StrTipo(i) : t.ClasseTerreno = StrClasseTerreno(i) : t.ClasseRoccia = StrClasseRoccia(i)
                    t.Gd = StrGd(i) : t.Gt = StrGt(i)
                    t.CoeNumero = 1 : t.Coe(0) = StrCoe(i) : t.FiNumero = 1 : t.Fi(0) = StrFi(i) : t.SuNumero = 1 : t.Su(0) = StrSu(i)
                    s.StrZ0(i) = StrZ0(i) : s.StrZ1(i) = StrZ1(i)
                Next
                s.FalNumero = FalZ0.Count
                For j = 0 To FalZ0.Count - 1
                    s.FalZ0(j) = FalZ0(j) : s.FalZ1(j) = FalZ1(j) : s.Falda(j).Fluido.Gw = FalGw(j) : s.Falda(j).Attiva = FalAttiva(j)
                Next
                Return s
            End Function
        End Class

        Friend Shared Sub Ridimensiona(Of T)(ByVal l As List(Of T), ByVal n As Integer, ByVal v As T)
            While l.Count < n : l.Add(v) : End While
            If n >= 0 AndAlso l.Count > n Then l.RemoveRange(n, l.Count - n)
        End Sub

        '=================================================================================================
        Partial Public Class ModIperFond
            Public ReadOnly Dati As New DatiIperFond
            Public ReadOnly Risultati As New RisIperFond

            Public Class DatiIperFond
                Inherits DatiSuolo
                Public FonAltezza As Double
                Public FonCentro As G3dPunto
                Public FonForma As G2d.Forma
                Public FonPesoDiVolumeFondazione, FonPesoDiVolumeSottofondo As Double
                Public FonRetLatoX, FonRetLatoY As Double
                Public FonSottofondoAltezza, FonSottofondoFuoriuscita As Double
                Public FonScostamentoPuntoSollecitazioni As G3dVettore
                Public McCapPorTrascuraCaricoLaterale As Boolean
                Public McResScoBaseDeltaSuFi, McResScoBaseAderenzaSuCoe, McResScoBaseAderenzaSuSu As Double
                Public CasNome As New List(Of String)
                Public CasAggiungiPesoProprioFondazione As New List(Of Boolean), CasAggiungiPesoProprioSottofondo As New List(Of Boolean)
                Public CasSolNumero As New List(Of Integer)
                Public CasTipoVerificaGeo As New List(Of Geo.Comportamento)
                Friend CasGammaR As New List(Of Double), CasGammaFi As New List(Of Double), CasGammaCu As New List(Of Double)
                Public CasSolNorX(,), CasSolNorY(,), CasSolNorZ(,), CasSolMomX(,), CasSolMomY(,) As Double
                Public Property CasNumero As Integer
                    Get
                        Return CasNome.Count
                    End Get
                    Set(ByVal n As Integer)
                        Ridimensiona(CasNome, n, "") : Ridimensiona(CasAggiungiPesoProprioFondazione, n, True) : Ridimensiona(CasAggiungiPesoProprioSottofondo, n, True)
                        Ridimensiona(CasSolNumero, n, 0) : Ridimensiona(CasTipoVerificaGeo, n, Geo.Comportamento.Drenato)
                        Ridimensiona(CasGammaR, n, 1.0) : Ridimensiona(CasGammaFi, n, 1.0) : Ridimensiona(CasGammaCu, n, 1.0)
                        ReDim Preserve CasSolNorX(n - 1, 49) : ReDim Preserve CasSolNorY(n - 1, 49) : ReDim Preserve CasSolNorZ(n - 1, 49)
                        ReDim Preserve CasSolMomX(n - 1, 49) : ReDim Preserve CasSolMomY(n - 1, 49)
                    End Set
                End Property
                ''' <summary>NTC 2008, approach 2 (A1+M1+R3): soil parameters unfactored, bearing
                ''' resistance divided by 2.3.</summary>
                Public Sub CasImpostaNTC08Approccio2(ByVal icas As Integer, ByVal sisma As Boolean, ByVal favorevole As Boolean)
                    CasGammaR(icas) = 2.3 : CasGammaFi(icas) = 1 : CasGammaCu(icas) = 1
                End Sub
                ''' <summary>Serviceability: no factors.</summary>
                Public Sub CasImpostaNTC08Sle(ByVal icas As Integer)
                    CasGammaR(icas) = 1 : CasGammaFi(icas) = 1 : CasGammaCu(icas) = 1
                End Sub
            End Class

            Public Class RisIperFond
                Friend Qlim As New Dictionary(Of Long, Double)
                Friend Rid As New Dictionary(Of Long, Double())
                ''' <summary>Design limit pressure of case icas, load set isol.</summary>
                Public Function PresQlim(ByVal icas As Integer, ByVal isol As Integer, ByVal sisma As Boolean) As Double
                    Dim v As Double
                    Return If(Qlim.TryGetValue(CLng(icas) * 1000 + isol, v), v, 0)
                End Function
                ''' <summary>The effective sides (Meyerhof, B' = B - 2e) on which the limit pressure acts.</summary>
                Public Sub PresAreaRidotta(ByVal icas As Integer, ByVal isol As Integer, ByVal sisma As Boolean, ByRef ax As Double, ByRef ay As Double)
                    Dim v As Double() = Nothing
                    If Rid.TryGetValue(CLng(icas) * 1000 + isol, v) Then ax = v(0) : ay = v(1) Else ax = 0 : ay = 0
                End Sub
            End Class

            Public Function Calcola(ByVal eer As IErrAscoltatoreEsteso) As Boolean
                Dim d = Dati
                Risultati.Qlim.Clear() : Risultati.Rid.Clear()
                If d.StrZ0.Count = 0 OrElse d.FonRetLatoX <= 0 OrElse d.FonRetLatoY <= 0 Then Return False
                Dim st As GeoStrPiana2d = d.Stratigrafia()
                Dim ist As IGeoStratigrafia = st
                Dim zb As Double = d.FonCentro.z
                Dim df As Double = Math.Max(0, d.StrZ0(0) - zb)
                Dim t As GeoTerreno = ist.TerrenoPunto(0, 0, zb - 0.001)
                If t Is Nothing Then Return False
                Dim q As Double = ist.TensSigma1v0(0, 0, zb)
                ' Effective unit weight of the soil below the base over a depth B.
                Dim bx As Double = d.FonRetLatoX, by As Double = d.FonRetLatoY
                Dim b0 As Double = Math.Min(bx, by)
                Dim g1 As Double = Math.Max(0, ist.TensSigma1v0(0, 0, zb - b0) - q) / b0
                For icas = 0 To d.CasNumero - 1
                    For isol = 0 To d.CasSolNumero(icas) - 1
                        Dim nz As Double = -d.CasSolNorZ(icas, isol)
                        If d.CasAggiungiPesoProprioFondazione(icas) Then nz += d.FonPesoDiVolumeFondazione * bx * by * d.FonAltezza
                        Dim ex As Double = 0, ey As Double = 0
                        If nz > 0 Then ex = Math.Abs(d.CasSolMomY(icas, isol)) / nz : ey = Math.Abs(d.CasSolMomX(icas, isol)) / nz
                        Dim bxr As Double = Math.Max(0, bx - 2 * ex), byr As Double = Math.Max(0, by - 2 * ey)
                        Risultati.Rid(CLng(icas) * 1000 + isol) = New Double() {bxr, byr}
                        Dim b As Double = Math.Min(bxr, byr), l As Double = Math.Max(bxr, byr)
                        Dim ql As Double = 0
                        If b > 0 Then
                            If d.CasTipoVerificaGeo(icas) = Geo.Comportamento.NonDrenato AndAlso t.SuMed > 0 Then
                                Dim su As Double = t.SuMed / d.CasGammaCu(icas)
                                Dim sc As Double = 1 + 0.2 * b / l, dc As Double = 1 + 0.4 * Math.Min(df / b, 1)
                                ql = (Math.PI + 2) * su * sc * dc + ist.TensSigmav0(0, 0, zb)
                            Else
                                Dim fi As Double = Math.Atan(Math.Tan(t.FiMed * Math.PI / 180) / d.CasGammaFi(icas))
                                Dim c As Double = t.CoeMed
                                Dim nq As Double = Math.Exp(Math.PI * Math.Tan(fi)) * Math.Tan(Math.PI / 4 + fi / 2) ^ 2
                                Dim nc As Double = If(fi > 0.0001, (nq - 1) / Math.Tan(fi), Math.PI + 2)
                                Dim ng As Double = 2 * (nq + 1) * Math.Tan(fi)
                                Dim sq As Double = 1 + b / l * Math.Tan(fi), sc As Double = 1 + b / l * nq / nc, sg As Double = Math.Max(0.6, 1 - 0.4 * b / l)
                                Dim k As Double = If(df / b <= 1, df / b, Math.Atan(df / b))
                                Dim dq As Double = 1 + 2 * Math.Tan(fi) * (1 - Math.Sin(fi)) ^ 2 * k
                                Dim dc As Double = If(fi > 0.0001, dq - (1 - dq) / (nc * Math.Tan(fi)), 1 + 0.4 * k)
                                ql = c * nc * sc * dc + q * nq * sq * dq + 0.5 * g1 * b * ng * sg
                            End If
                        End If
                        Risultati.Qlim(CLng(icas) * 1000 + isol) = ql / d.CasGammaR(icas)
                    Next
                Next
                Return True
            End Function
        End Class

        '=================================================================================================
        Partial Public Class ModCedoGran
            Public Enum ModMetodo
                Nessuno = 0
                SPT = 1
                CPT = 2
            End Enum
            Public ReadOnly Dati As New DatiCedoGran
            Public ReadOnly Risultati As New RisCedoGran

            Public Class DatiCedoGran
                Inherits DatiSuolo
                Public FonX0, FonZ0, FonRetBase, FonRetLunghezza As Double
                Public SptZ As New List(Of Double), SptN As New List(Of Double)
                Public CptZ As New List(Of Double), CptQc As New List(Of Double)
                Public InterpolaDatiProve As Boolean
                Public MetBurApplicaFh, MetBurApplicaFs, MetBurApplicaFt, MetBurCarichiCiclici As Boolean
                Public MetBurApplicaFhHcomp, MetBurApplicaFtAnni As Double
                Public MetSchPasso As Double
                Public MetSchApplicaC2 As Boolean
                Public MetSchApplicaC2Anni As Double
                Public SolNome As New List(Of String), SolN As New List(Of Double)
                Friend Metodi As New List(Of ModMetodo)
                Public Property SptNum As Integer
                    Get
                        Return SptZ.Count
                    End Get
                    Set(ByVal n As Integer)
                        Ridimensiona(SptZ, n, 0.0) : Ridimensiona(SptN, n, 0.0)
                    End Set
                End Property
                Public Property CptNum As Integer
                    Get
                        Return CptZ.Count
                    End Get
                    Set(ByVal n As Integer)
                        Ridimensiona(CptZ, n, 0.0) : Ridimensiona(CptQc, n, 0.0)
                    End Set
                End Property
                Public Property SolNumero As Integer
                    Get
                        Return SolN.Count
                    End Get
                    Set(ByVal n As Integer)
                        Ridimensiona(SolNome, n, "") : Ridimensiona(SolN, n, 0.0)
                    End Set
                End Property
                Public Sub UsaMetodoSolo(ByVal m As ModMetodo)
                    Metodi.Clear() : Metodi.Add(m)
                End Sub
            End Class

            Public Class RisCedoGran
                Friend Ced As New Dictionary(Of Long, Double)
                ''' <summary>Immediate settlement by method m under load set isol.</summary>
                Public Function CedimentoImm(ByVal m As ModMetodo, ByVal isol As Integer) As Double
                    Dim v As Double
                    Return If(Ced.TryGetValue(CLng(m) * 1000 + isol, v), v, 0)
                End Function
            End Class

            Private Shared Function Interpola(ByVal zs As List(Of Double), ByVal vs As List(Of Double), ByVal z As Double) As Double
                Dim t As New GeoProvaCPT
                For i = 0 To zs.Count - 1 : t.Z(i) = zs(i) : t.Qc(i) = vs(i) : Next
                Return t.QcZ(z)
            End Function

            Public Function Calcola(ByVal eer As IErrAscoltatoreEsteso) As Boolean
                Dim d = Dati
                Risultati.Ced.Clear()
                Dim b As Double = d.FonRetBase, l As Double = Math.Max(d.FonRetLunghezza, d.FonRetBase)
                If b <= 0 OrElse d.StrZ0.Count = 0 Then Return False
                Dim ist As IGeoStratigrafia = d.Stratigrafia()
                Dim s0 As Double = ist.TensSigma1v0(d.FonX0, 0, d.FonZ0)
                For isol = 0 To d.SolNumero - 1
                    ' SolN is the load on the footing: its mean pressure acts on the base.
                    Dim q As Double = d.SolN(isol) / (b * l)
                    For Each m In d.Metodi
                        Dim ced As Double = 0
                        If m = ModMetodo.SPT AndAlso d.SptNum > 0 Then
                            ' Burland and Burbidge (1985), SI units inside: s[mm] = fs (q' - 2/3 s'v0) B^0.7 Ic.
                            Dim bm As Double = b / 100
                            Dim zi As Double = bm ^ 0.763 * 100
                            Dim n As Double = 0, k As Integer = 10
                            For j = 0 To k
                                n += Interpola(d.SptZ, d.SptN, d.FonZ0 - zi * j / k) * If(j = 0 OrElse j = k, 0.5, 1)
                            Next
                            n = Math.Max(1, n / k)
                            Dim ic As Double = 1.71 / n ^ 1.4
                            Dim fs As Double = If(d.MetBurApplicaFs, (1.25 * l / b / (l / b + 0.25)) ^ 2, 1)
                            Dim qn As Double = Math.Max(0, q - 2.0 / 3.0 * s0) * 98.0665
                            ced = fs * qn * bm ^ 0.7 * ic / 10
                            If d.MetBurApplicaFt Then ced *= 1 + 0.3 + 0.2 * Math.Log10(Math.Max(3, d.MetBurApplicaFtAnni) / 3)
                        ElseIf m = ModMetodo.CPT AndAlso d.CptNum > 0 Then
                            ' Schmertmann (1978): s = C1 C2 dq sum(Iz dz / (2.5 qc)), Iz peak at B/2.
                            Dim dq As Double = Math.Max(0, q - s0)
                            If dq > 0 Then
                                Dim c1 As Double = Math.Max(0.5, 1 - 0.5 * s0 / dq)
                                Dim c2 As Double = If(d.MetSchApplicaC2, 1 + 0.2 * Math.Log10(Math.Max(0.1, d.MetSchApplicaC2Anni) / 0.1), 1)
                                Dim izp As Double = 0.5 + 0.1 * Math.Sqrt(dq / Math.Max(0.0001, ist.TensSigma1v0(d.FonX0, 0, d.FonZ0 - b / 2)))
                                Dim passo As Double = If(d.MetSchPasso > 0, d.MetSchPasso, b / 20)
                                Dim somma As Double = 0, z As Double = passo / 2
                                While z < 2 * b
                                    Dim iz As Double = If(z <= b / 2, 0.1 + (izp - 0.1) * z / (b / 2), izp * (2 * b - z) / (1.5 * b))
                                    Dim qc As Double = Interpola(d.CptZ, d.CptQc, d.FonZ0 - z)
                                    If qc > 0 Then somma += iz * passo / (2.5 * qc)
                                    z += passo
                                End While
                                ced = c1 * c2 * dq * somma
                            End If
                        End If
                        Risultati.Ced(CLng(m) * 1000 + isol) = ced
                    Next
                Next
                Return True
            End Function
        End Class

        '=================================================================================================
        Partial Public Class ModPaliSol
            Public ReadOnly Dati As New DatiPaliSol
            Public ReadOnly Risultati As New RisPaliSol

            Public Class DatiPaliSol
                Public ControllaOgniDatoInserito As Boolean = True
                Public PalX0 As New List(Of Double), PalY0 As New List(Of Double), PalZ0 As New List(Of Double)
                Public PalBeta As New List(Of Double), PalTeta As New List(Of Double)
                Public PalDiametro As New List(Of Double), PalLunghezza As New List(Of Double)
                Public PalCoeffPoisson As New List(Of Double), PalModEl As New List(Of Double)
                Public PalIncernierato As New List(Of Boolean)
                Public TerModG, TerDeltaModG As Double
                Public TerCoeffPoisson As Double = 0.3
                Public SolTx As New List(Of Double), SolTy As New List(Of Double), SolNz As New List(Of Double)
                Public SolMx As New List(Of Double), SolMy As New List(Of Double), SolMz As New List(Of Double)
                Public SolX0, SolY0, SolZ0 As Double
                Public Property PalNumero As Integer
                    Get
                        Return PalX0.Count
                    End Get
                    Set(ByVal n As Integer)
                        For Each l In {PalX0, PalY0, PalZ0, PalBeta, PalTeta, PalDiametro, PalLunghezza, PalModEl}
                            Ridimensiona(l, n, 0.0)
                        Next
                        Ridimensiona(PalCoeffPoisson, n, 0.15) : Ridimensiona(PalIncernierato, n, False)
                    End Set
                End Property
                Public Property SolNumero As Integer
                    Get
                        Return SolTx.Count
                    End Get
                    Set(ByVal n As Integer)
                        For Each l In {SolTx, SolTy, SolNz, SolMx, SolMy, SolMz}
                            Ridimensiona(l, n, 0.0)
                        Next
                    End Set
                End Property
            End Class

            Public Class RisPaliSol
                Friend PSpos As New Dictionary(Of Long, Double())
                Friend PSol As New Dictionary(Of Long, Double())
                ''' <summary>Head displacements and forces of pile ip in its own axes: 0 axial
                ''' (compression positive), 1 and 2 transverse, 3 torsion, 4 and 5 bending.</summary>
                Public Sub RisultatiPalo(ByVal ip As Integer, ByVal isol As Integer, ByVal spos As MatVettore, ByVal sotv As MatVettore)
                    Dim a As Double() = Nothing, f As Double() = Nothing
                    Dim k As Long = CLng(ip) * 1000 + isol
                    If Not PSpos.TryGetValue(k, a) Then a = New Double(5) {}
                    If Not PSol.TryGetValue(k, f) Then f = New Double(5) {}
                    For i = 0 To 5
                        If spos IsNot Nothing Then spos.Ele(i) = a(i)
                        If sotv IsNot Nothing Then sotv.Ele(i) = f(i)
                    Next
                End Sub
            End Class

            Public Function Calcola(ByVal eer As IErrAscoltatoreEsteso) As Boolean
                Dim d = Dati
                Risultati.PSpos.Clear() : Risultati.PSol.Clear()
                Dim np As Integer = d.PalNumero
                If np = 0 Then Return False
                Dim nu As Double = If(d.TerCoeffPoisson > 0, d.TerCoeffPoisson, 0.3)
                Dim es As Double = 2 * d.TerModG * (1 + nu)
                ' Per pile: axis, head offset from the load point, spring matrices.
                Dim ax(np - 1)(), rr(np - 1)() As Double
                Dim kt(np - 1)(,), kr(np - 1)(,) As Double
                Dim kg(5, 5) As Double
                For p = 0 To np - 1
                    Dim te As Double = d.PalTeta(p) * Math.PI / 180, be As Double = d.PalBeta(p) * Math.PI / 180
                    ax(p) = {Math.Sin(te) * Math.Cos(be), Math.Sin(te) * Math.Sin(be), -Math.Cos(te)}
                    rr(p) = {d.PalX0(p) - d.SolX0, d.PalY0(p) - d.SolY0, d.PalZ0(p) - d.SolZ0}
                    Dim dd As Double = Math.Max(d.PalDiametro(p), 0.0001), ll As Double = Math.Max(d.PalLunghezza(p), 0.0001)
                    Dim ep As Double = Math.Max(d.PalModEl(p), 1)
                    Dim ar As Double = Math.PI * dd * dd / 4, ji As Double = Math.PI * dd ^ 4 / 64
                    Dim ka As Double = ep * ar / ll
                    ' Long beam on elastic foundation (Hetenyi): beta = (Es / 4 EI)^0.25.
                    Dim kl As Double = Math.Max(es, ep * 0.000001)
                    Dim bt As Double = (kl / (4 * ep * ji)) ^ 0.25
                    Dim kh As Double, kq As Double
                    If d.PalIncernierato(p) Then
                        kh = kl / (2 * bt) : kq = 0
                    Else
                        kh = kl / bt : kq = kl / (4 * bt ^ 3)
                    End If
                    Dim kto As Double = ep / (2 * (1 + d.PalCoeffPoisson(p))) * 2 * ji / ll
                    kt(p) = New Double(2, 2) {} : kr(p) = New Double(2, 2) {}
                    For i = 0 To 2
                        For j = 0 To 2
                            Dim aa As Double = ax(p)(i) * ax(p)(j), id As Double = If(i = j, 1, 0)
                            kt(p)(i, j) = ka * aa + kh * (id - aa)
                            kr(p)(i, j) = kto * aa + kq * (id - aa)
                        Next
                    Next
                    ' Cap stiffness: displacement at the head d = u + theta x r.
                    Dim tm(2, 5) As Double
                    For i = 0 To 2 : tm(i, i) = 1 : Next
                    Dim r = rr(p)
                    tm(0, 4) = r(2) : tm(0, 5) = -r(1) : tm(1, 3) = -r(2) : tm(1, 5) = r(0) : tm(2, 3) = r(1) : tm(2, 4) = -r(0)
                    For i = 0 To 5
                        For j = 0 To 5
                            Dim s As Double = 0
                            For a = 0 To 2
                                For b = 0 To 2
                                    s += tm(a, i) * kt(p)(a, b) * tm(b, j)
                                Next
                            Next
                            If i >= 3 AndAlso j >= 3 Then s += kr(p)(i - 3, j - 3)
                            kg(i, j) += s
                        Next
                    Next
                Next
                For i = 0 To 5
                    If kg(i, i) <= 0 Then kg(i, i) = 1
                Next
                For isol = 0 To d.SolNumero - 1
                    Dim f() As Double = {d.SolTx(isol), d.SolTy(isol), d.SolNz(isol), d.SolMx(isol), d.SolMy(isol), d.SolMz(isol)}
                    Dim u() As Double = Risolvi(kg, f)
                    If u Is Nothing Then Return False
                    For p = 0 To np - 1
                        Dim r = rr(p)
                        Dim dv() As Double = {u(0) + u(4) * r(2) - u(5) * r(1), u(1) + u(5) * r(0) - u(3) * r(2), u(2) + u(3) * r(1) - u(4) * r(0)}
                        Dim fo(2), mo(2) As Double
                        For i = 0 To 2
                            For j = 0 To 2
                                fo(i) += kt(p)(i, j) * dv(j) : mo(i) += kr(p)(i, j) * u(3 + j)
                            Next
                        Next
                        ' Pile axes: e0 along the axis downwards, e1 close to global y, e2 close to global x.
                        Dim a0 = ax(p)
                        Dim e1 = Ortogonale({0, 1, 0}, a0), e2 = Ortogonale({1, 0, 0}, a0)
                        Dim dt As Func(Of Double(), Double(), Double) = Function(x, y) x(0) * y(0) + x(1) * y(1) + x(2) * y(2)
                        Risultati.PSol(CLng(p) * 1000 + isol) = {dt(fo, a0), dt(fo, e1), dt(fo, e2), dt(mo, a0), dt(mo, e1), dt(mo, e2)}
                        Risultati.PSpos(CLng(p) * 1000 + isol) = {dt(dv, a0), dt(dv, e1), dt(dv, e2), dt(u.Skip(3).ToArray(), a0), dt(u.Skip(3).ToArray(), e1), dt(u.Skip(3).ToArray(), e2)}
                    Next
                Next
                Return True
            End Function

            Private Shared Function Ortogonale(ByVal v As Double(), ByVal a As Double()) As Double()
                Dim s As Double = v(0) * a(0) + v(1) * a(1) + v(2) * a(2)
                Dim w() As Double = {v(0) - s * a(0), v(1) - s * a(1), v(2) - s * a(2)}
                Dim n As Double = Math.Sqrt(w(0) ^ 2 + w(1) ^ 2 + w(2) ^ 2)
                If n < 0.000001 Then Return {0, 0, 0}
                Return {w(0) / n, w(1) / n, w(2) / n}
            End Function
        End Class

        ''' <summary>Gauss elimination with partial pivoting; Nothing when singular, unless bloccaLiberi:
        ''' then an unknown left without stiffness (a mechanism, such as the free twist of a pile on
        ''' springs) is held at zero.</summary>
        Friend Shared Function Risolvi(ByVal k As Double(,), ByVal f As Double(), Optional ByVal bloccaLiberi As Boolean = False) As Double()
            Dim n As Integer = f.Length
            Dim a(n - 1, n) As Double
            For i = 0 To n - 1
                For j = 0 To n - 1 : a(i, j) = k(i, j) : Next
                a(i, n) = f(i)
            Next
            For c = 0 To n - 1
                Dim p As Integer = c
                For r = c + 1 To n - 1
                    If Math.Abs(a(r, c)) > Math.Abs(a(p, c)) Then p = r
                Next
                If bloccaLiberi AndAlso Math.Abs(a(p, c)) <= 0.000000000001 * Math.Abs(k(c, c)) Then
                    For j = 0 To n : a(c, j) = 0 : Next
                    a(c, c) = 1
                    Continue For
                End If
                If Math.Abs(a(p, c)) < 1.0E-300 Then Return Nothing
                If p <> c Then
                    For j = 0 To n : Dim t As Double = a(c, j) : a(c, j) = a(p, j) : a(p, j) = t : Next
                End If
                For r = c + 1 To n - 1
                    Dim m As Double = a(r, c) / a(c, c)
                    If m = 0 Then Continue For
                    For j = c To n : a(r, j) -= m * a(c, j) : Next
                Next
            Next
            Dim x(n - 1) As Double
            For i = n - 1 To 0 Step -1
                Dim s As Double = a(i, n)
                For j = i + 1 To n - 1 : s -= a(i, j) * x(j) : Next
                x(i) = s / a(i, i)
            Next
            Return x
        End Function
    End Class
End Namespace
