' Stand-in for the maker's library (OmniaIS): the Italian building code D.M. 14/01/2008 (NTC 2008) as the
' program uses it: enums, material classes with their strengths, partial-factor tables of chapter 6 and the
' textbook checks of chapter 4 (shear, stress and crack limits). Units are the program's internal ones:
' stresses in daN/cm2, forces in daN, lengths in cm (1 MPa = 10 daN/cm2).
Namespace OmniaIS

    Public Partial Class NorNTC14gen08

#Region "Enumerazioni"
        ' Synonyms share a value: the program names the same item in more than one way.
        Public Enum CategoriaSottosuolo
            NonDefinita = 0 : NonDefinito = 0 : nessuna = 0
            A = 1 : SA = 1 : cs_A = 1
            B = 2 : SB = 2 : cs_B = 2
            C = 3 : SC = 3 : cs_C = 3
            D = 4 : SD = 4 : cs_D = 4
            E = 5 : SE = 5 : cs_E = 5
            S1 = 6
            S2 = 7
        End Enum
        Public Enum CategoriaTopografica
            NonDefinita = 0 : NonDefinito = 0 : nessuna = 0
            T1 = 1 : ct_t1 = 1
            T2 = 2 : ct_t2 = 2
            T3 = 3 : ct_t3 = 3
            T4 = 4 : ct_t4 = 4
        End Enum
        Public Enum ClasseDUso
            NonDefinita = 0 : NonDefinito = 0 : cu_0 = 0
            ClI = 1 : CU1 = 1 : cu_1 = 1 : I = 1
            ClII = 2 : CU2 = 2 : cu_2 = 2 : II = 2
            ClIII = 3 : CU3 = 3 : cu_3 = 3 : III = 3
            ClIV = 4 : CU4 = 4 : cu_4 = 4 : IV = 4
        End Enum
        Public Enum CondizioniAmbientali
            NonDefinita = 0 : NonDefinito = 0
            Ordinarie = 1 : Ordinaria = 1 : Normali = 1 : CoAmOrdinarie = 1 : A = 1
            Aggressive = 2 : Aggressiva = 2 : CoAmAggressive = 2 : B = 2
            MoltoAggressive = 3 : MoltoAggressiva = 3 : CoAmMoltoAggressive = 3 : C = 3
        End Enum
        Public Enum TipoSLUSismico
            NonDefinito = 0 : nessuno = 0
            SLV = 1 : slu_slv = 1
            SLC = 2 : slu_slc = 2
        End Enum
        Public Enum TipoSLESismico
            NonDefinito = 0 : nessuno = 0
            SLO = 1 : sle_slo = 1
            SLD = 2 : sle_sld = 2
        End Enum
        ''' <summary>Concrete classes of table 4.1.I; ND (0) is a user-defined concrete.</summary>
        Public Enum ClasseCLS
            ND = 0
            C8_10 = 1 : C12_15 = 2 : C16_20 = 3 : C20_25 = 4 : C25_30 = 5 : C28_35 = 6 : C32_40 = 7 : C35_45 = 8
            C40_50 = 9 : C45_55 = 10 : C50_60 = 11 : C55_67 = 12 : C60_75 = 13 : C70_85 = 14 : C80_95 = 15 : C90_105 = 16
        End Enum
        ''' <summary>Reinforcing steel of 11.3.2: ACQ = B450C, ACR = B450A; ND (0) is user-defined.</summary>
        Public Enum ClasseBar
            ND = 0
            ACQ = 1 : B450C = 1
            ACR = 2 : B450A = 2
        End Enum
        ''' <summary>Structural steel grades of table 11.3.IX; ND (0) is user-defined.</summary>
        Public Enum ClasseAcc
            ND = 0
            S235 = 1 : S275 = 2 : S355 = 3 : S420 = 4 : S460 = 5
        End Enum
        ''' <summary>Thickness band: up to 40 mm, or 40 to 80 mm.</summary>
        Public Enum SpessoreProfiloAcc
            sp0 = 0 : t04 = 0 : Minore = 0
            sp1 = 1 : t48 = 1
        End Enum
        Public Enum TipoProfiloAcc
            Laminato = 0
            FormatoAFreddo = 1
        End Enum
        Public Enum TipoLeggeCostitutivaBar
            ElasticoPerfettamentePlastico = 0
            Incrudente = 1
        End Enum
        Public Enum TipoEffetto
            Favorevole = 0
            Sfavorevole = 1
        End Enum
        Public Enum TipoSLU
            EQU = 0
            STR = 1
            GEO = 2
        End Enum
        Public Enum ColonnaMateriale
            M1 = 0
            M2 = 1
        End Enum
        Public Enum ColonnaResistenza
            R1 = 0
            R2 = 1
            R3 = 2
        End Enum
        Public Enum CombinazioneAzioni
            Rara = 0
            Frequente = 1
            Quasi_Permamente = 2 : quasi_permanente = 2
        End Enum
        Public Enum SensibilitaArmature
            Poco_Sensibile = 0 : armo_poco_sensibili = 0
            Sensibile = 1 : armo_sensibili = 1
        End Enum
#End Region

#Region "Calcestruzzo"
        Private Shared ReadOnly s_fckCls As Double() = {0, 8, 12, 16, 20, 25, 28, 32, 35, 40, 45, 50, 55, 60, 70, 80, 90}
        Private Shared ReadOnly s_rckCls As Double() = {0, 10, 15, 20, 25, 30, 35, 40, 45, 50, 55, 60, 67, 75, 85, 95, 105}

        ''' <summary>Characteristic cylinder strength of a class [daN/cm2] (C25/30 gives 250).</summary>
        Public Shared Function ClsFck(ByVal cla As ClasseCLS) As Double
            Dim i As Integer = CInt(cla)
            If i <= 0 OrElse i >= s_fckCls.Length Then Return 0
            Return s_fckCls(i) * 10.0
        End Function
        Public Shared Function ClsNome(ByVal cla As ClasseCLS) As String
            Dim i As Integer = CInt(cla)
            If i <= 0 OrElse i >= s_fckCls.Length Then Return "ND"
            Return String.Format("C{0}/{1}", s_fckCls(i), s_rckCls(i))
        End Function
        ''' <summary>fcd = acc fck / gc.</summary>
        Public Shared Function ClsFcd(ByVal fck As Double, ByVal gc As Double, ByVal acc As Double) As Double
            If gc <= 0 Then Return 0
            Return acc * fck / gc
        End Function
        ''' <summary>Mean tensile strength (4.1.1.1) [daN/cm2].</summary>
        Public Shared Function ClsFctm(ByVal fck As Double) As Double
            Dim f As Double = fck / 10.0
            If f <= 0 Then Return 0
            If f <= 50 Then Return 3.0 * f ^ (2.0 / 3.0)
            Return 21.2 * Math.Log(1 + (f + 8) / 10.0)
        End Function
        ''' <summary>Design bond strength fbd = 2.25 eta fctk / gc, eta = 1 (4.1.2.1.1.4).</summary>
        Public Shared Function ClsFbd(ByVal fck As Double, ByVal gc As Double) As Double
            If gc <= 0 Then Return 0
            Return 2.25 * 0.7 * ClsFctm(fck) / gc
        End Function
        ''' <summary>Peak strain of the parabola, in percent (0.20 up to C50/60).</summary>
        Public Shared Function ClsEpsc2(ByVal fck As Double) As Double
            Dim f As Double = fck / 10.0
            If f <= 50 Then Return 0.2
            Return 0.2 + 0.0085 * (f - 50) ^ 0.53
        End Function
        ''' <summary>Ultimate strain, in percent (0.35 up to C50/60).</summary>
        Public Shared Function ClsEpscu(ByVal fck As Double) As Double
            Dim f As Double = fck / 10.0
            If f <= 50 Then Return 0.35
            Return 0.26 + 3.5 * ((90 - f) / 100.0) ^ 4
        End Function
        ''' <summary>Secant modulus Ecm = 22000 (fcm/10)^0.3 MPa [daN/cm2].</summary>
        Public Shared Function ClsEcm(ByVal fck As Double) As Double
            If fck <= 0 Then Return 0
            Return 220000.0 * ((fck / 10.0 + 8) / 10.0) ^ 0.3
        End Function
        Public Shared Function ClsG(ByVal e As Double, ByVal nu As Double) As Double
            Return e / (2 * (1 + nu))
        End Function
#End Region

#Region "Acciaio per c.a."
        Public Shared Function BarNome(ByVal cla As ClasseBar) As String
            Select Case cla
                Case ClasseBar.ACQ : Return "B450C"
                Case ClasseBar.ACR : Return "B450A"
                Case Else : Return "ND"
            End Select
        End Function
        ''' <summary>fyk of a class [daN/cm2] (B450C gives 4500).</summary>
        Public Shared Function BarFyk(ByVal cla As ClasseBar) As Double
            If cla = ClasseBar.ACQ OrElse cla = ClasseBar.ACR Then Return 4500.0
            Return 0
        End Function
        ''' <summary>Characteristic strain at maximum load (7.5% for B450C, 2.5% for B450A).</summary>
        Public Shared Function BarEpsuk(ByVal cla As ClasseBar) As Double
            Select Case cla
                Case ClasseBar.ACQ : Return 0.075
                Case ClasseBar.ACR : Return 0.025
                Case Else : Return 0
            End Select
        End Function
        Public Shared Function BarFyd(ByVal fyk As Double, ByVal gs As Double) As Double
            If gs <= 0 Then Return 0
            Return fyk / gs
        End Function
        ''' <summary>ftk: 540 MPa for the standard classes, fyk (ft/fy)k otherwise.</summary>
        Public Shared Function BarFtk(ByVal fyk As Double, ByVal ftfyk As Double, ByVal cla As ClasseBar) As Double
            If cla = ClasseBar.ACQ OrElse cla = ClasseBar.ACR Then Return 5400.0
            Return fyk * ftfyk
        End Function
        Public Shared Function BarFtd(ByVal ftk As Double, ByVal gs As Double) As Double
            If gs <= 0 Then Return 0
            Return ftk / gs
        End Function
#End Region

#Region "Acciaio da carpenteria"
        Private Shared ReadOnly s_accFyk As Double(,) = {{0, 0}, {235, 215}, {275, 255}, {355, 335}, {420, 390}, {460, 430}}
        Private Shared ReadOnly s_accFtk As Double(,) = {{0, 0}, {360, 360}, {430, 410}, {510, 470}, {520, 520}, {540, 540}}

        Public Shared Function AccNome(ByVal cla As ClasseAcc) As String
            If cla <= 0 OrElse cla > ClasseAcc.S460 Then Return "ND"
            Return cla.ToString()
        End Function
        ''' <summary>Young's modulus of structural steel, 210000 MPa [daN/cm2].</summary>
        Public Shared ReadOnly Property AccE As Double
            Get
                Return 2100000.0
            End Get
        End Property
        Public Shared Function AccG(ByVal e As Double, ByVal nu As Double) As Double
            Return e / (2 * (1 + nu))
        End Function
        ''' <summary>fyk of a grade for a thickness band [daN/cm2] (S355, t up to 40 mm: 3550).</summary>
        Public Shared Function AccFyk(ByVal cla As ClasseAcc, ByVal sp As SpessoreProfiloAcc) As Double
            If cla <= 0 OrElse cla > ClasseAcc.S460 Then Return 0
            Return s_accFyk(CInt(cla), If(sp = SpessoreProfiloAcc.sp1, 1, 0)) * 10.0
        End Function
        ''' <summary>fyk for a thickness in cm: band up to 4 cm, band 4 to 8 cm, 0 beyond.</summary>
        Public Shared Function AccFyk(ByVal cla As ClasseAcc, ByVal spessore As Double) As Double
            If spessore < 4 Then Return AccFyk(cla, SpessoreProfiloAcc.sp0)
            If spessore <= 8 Then Return AccFyk(cla, SpessoreProfiloAcc.sp1)
            Return 0
        End Function
        Public Shared Function AccFtk(ByVal cla As ClasseAcc, ByVal sp As SpessoreProfiloAcc) As Double
            If cla <= 0 OrElse cla > ClasseAcc.S460 Then Return 0
            Return s_accFtk(CInt(cla), If(sp = SpessoreProfiloAcc.sp1, 1, 0)) * 10.0
        End Function
        Public Shared Function AccFyd(ByVal fyk As Double, ByVal gm0 As Double) As Double
            If gm0 <= 0 Then Return 0
            Return fyk / gm0
        End Function
#End Region

#Region "Verifiche (cap. 4)"
        ''' <summary>
        ''' Shear resistance without shear reinforcement (4.1.2.1.3.1):
        ''' VRd = max[0.18 k (100 rho1 fck)^(1/3)/gc + 0.15 scp ; vmin + 0.15 scp] bw d  [daN], k = 1 + (200/d[mm])^0.5.
        ''' </summary>
        Public Shared Function SluTagNoArmVrd(ByVal fck As Double, ByVal gc As Double, ByVal asl As Double,
                                              ByVal bw As Double, ByVal d As Double, ByVal sigcp As Double) As Double
            If fck <= 0 OrElse gc <= 0 OrElse bw <= 0 OrElse d <= 0 Then Return 0
            Dim f As Double = fck / 10.0
            Dim k As Double = Math.Min(2.0, 1 + Math.Sqrt(20.0 / d))
            Dim rho As Double = Math.Min(0.02, Math.Max(0, asl) / (bw * d))
            Dim fcd As Double = 0.85 * f / gc
            Dim scp As Double = Math.Min(Math.Max(0, sigcp / 10.0), 0.2 * fcd)
            Dim vmin As Double = 0.035 * k ^ 1.5 * Math.Sqrt(f)
            Dim v As Double = Math.Max(0.18 * k * (100 * rho * f) ^ (1.0 / 3.0) / gc, vmin) + 0.15 * scp
            Return v * bw * d * 10.0
        End Function

        ''' <summary>
        ''' Shear resistance with shear reinforcement (4.1.2.1.3.2): min of the steel strut
        ''' VRsd = 0.9 d Asw/s fyd (cot a + cot t) sin a and the concrete strut
        ''' VRcd = 0.9 d bw ac f'cd (cot a + cot t)/(1 + cot^2 t), with f'cd = 0.5 fcd  [daN].
        ''' alfa in degrees; ac from the mean compression sigcp.
        ''' </summary>
        Public Shared Function SluTagArmVrd(ByVal fck As Double, ByVal gc As Double, ByVal fyk As Double, ByVal gs As Double,
                                            ByVal asw As Double, ByVal passo As Double, ByVal bw As Double, ByVal d As Double,
                                            ByVal alfa As Double, ByVal sigcp As Double,
                                            ByVal cotTeta As Double, ByVal alfacc As Double, ByVal fattoreNu As Double) As Double
            If fck <= 0 OrElse gc <= 0 OrElse gs <= 0 OrElse passo <= 0 OrElse bw <= 0 OrElse d <= 0 Then Return 0
            Dim ct As Double = Math.Min(2.5, Math.Max(1.0, If(cotTeta > 0, cotTeta, 1.0)))
            Dim a As Double = alfa * Math.PI / 180.0
            Dim cta As Double = If(Math.Abs(Math.Sin(a)) < 0.000001, 0, Math.Cos(a) / Math.Sin(a))
            Dim fcd As Double = If(alfacc > 0, alfacc, 0.85) * fck / gc
            Dim fcd1 As Double = 0.5 * fcd * If(fattoreNu > 0, fattoreNu, 1.0)
            Dim scp As Double = Math.Max(0, sigcp)
            Dim ac As Double
            If scp <= 0 Then
                ac = 1
            ElseIf scp < 0.25 * fcd Then
                ac = 1 + scp / fcd
            ElseIf scp <= 0.5 * fcd Then
                ac = 1.25
            Else
                ac = Math.Max(0, 2.5 * (1 - scp / fcd))
            End If
            Dim vrsd As Double = 0.9 * d * asw / passo * (fyk / gs) * (cta + ct) * Math.Sin(a)
            Dim vrcd As Double = 0.9 * d * bw * ac * fcd1 * (cta + ct) / (1 + ct * ct)
            Return Math.Min(vrsd, vrcd)
        End Function

        ''' <summary>Concrete stress limit, characteristic (rare) combination: 0.60 fck (4.1.2.2.5.1).</summary>
        Public Shared Function SleTensEseClsRara(ByVal fck As Double) As Double
            Return 0.6 * fck
        End Function
        ''' <summary>Concrete stress limit, quasi-permanent combination: 0.45 fck.</summary>
        Public Shared Function SleTensEseClsQPerm(ByVal fck As Double) As Double
            Return 0.45 * fck
        End Function
        ''' <summary>Steel stress limit, characteristic combination: 0.80 fyk (4.1.2.2.5.2).</summary>
        Public Shared Function SleTensEseBarRara(ByVal fyk As Double) As Double
            Return 0.8 * fyk
        End Function

        ' Tables C4.1.II and C4.1.III (circolare 2009): bar diameter [mm] and spacing [mm] by steel stress
        ' [MPa] and crack width 0.4, 0.3, 0.2 mm; -1 = not allowed.
        Private Shared ReadOnly s_fesSig As Double() = {160, 200, 240, 280, 320, 360}
        Private Shared ReadOnly s_fesDia As Double(,) = {{40, 32, 25}, {32, 25, 16}, {20, 16, 12}, {16, 12, 8}, {12, 10, 6}, {10, 8, 5}}
        Private Shared ReadOnly s_fesPas As Double(,) = {{300, 300, 200}, {300, 250, 150}, {250, 200, 100}, {200, 150, 50}, {150, 100, -1}, {100, 50, -1}}

        ''' <summary>
        ''' Indirect crack check: for the steel stress sigma [daN/cm2] and the crack limit wd [cm] gives the
        ''' largest bar diameter and spacing [cm] allowed. False when the tables give no value.
        ''' </summary>
        Public Shared Function SleFessEseIndiretta(ByVal sigma As Double, ByVal wd As Double, ByRef diametroMax As Double, ByRef passoMax As Double) As Boolean
            diametroMax = 0 : passoMax = 0
            Dim w As Double = wd * 10.0
            Dim col As Integer
            If w >= 0.4 - 0.000001 Then
                col = 0
            ElseIf w >= 0.3 - 0.000001 Then
                col = 1
            ElseIf w >= 0.2 - 0.000001 Then
                col = 2
            Else
                Return False
            End If
            Dim s As Double = Math.Max(Math.Abs(sigma) / 10.0, s_fesSig(0))
            If s > s_fesSig(s_fesSig.Length - 1) Then Return False
            Dim i As Integer = 0
            While i < s_fesSig.Length - 2 AndAlso s > s_fesSig(i + 1)
                i += 1
            End While
            Dim t As Double = (s - s_fesSig(i)) / (s_fesSig(i + 1) - s_fesSig(i))
            Dim d0 As Double = s_fesDia(i, col), d1 As Double = s_fesDia(i + 1, col)
            Dim p0 As Double = s_fesPas(i, col), p1 As Double = s_fesPas(i + 1, col)
            If p0 < 0 OrElse (p1 < 0 AndAlso t > 0) Then Return False
            If p1 < 0 Then p1 = p0
            diametroMax = (d0 + t * (d1 - d0)) / 10.0
            passoMax = (p0 + t * (p1 - p0)) / 10.0
            Return True
        End Function

        ''' <summary>Table 4.1.IV: crack width limits by environment, combination and bar sensitivity.</summary>
        Public NotInheritable Class TabCap4p1pIV
            ''' <summary>Limit crack width [cm]: w1 = 0.2 mm, w2 = 0.3 mm, w3 = 0.4 mm, 0 = decompression.</summary>
            Public Shared Function WdLim(ByVal ambiente As CondizioniAmbientali, ByVal comb As CombinazioneAzioni, ByVal sens As SensibilitaArmature) As Double
                Dim w1 As Double = 0.02, w2 As Double = 0.03, w3 As Double = 0.04
                Dim poco As Boolean = (sens = SensibilitaArmature.Poco_Sensibile)
                Dim qp As Boolean = (comb = CombinazioneAzioni.Quasi_Permamente)
                Select Case ambiente
                    Case CondizioniAmbientali.Aggressive
                        If qp Then Return If(poco, w1, 0) Else Return If(poco, w2, w1)
                    Case CondizioniAmbientali.MoltoAggressive
                        Return If(poco, w1, 0)
                    Case Else
                        If qp Then Return If(poco, w2, w1) Else Return If(poco, w3, w2)
                End Select
            End Function
        End Class
#End Region

#Region "Sisma (cap. 3 e 7.11)"
        ''' <summary>Stratigraphic amplification SS of table 3.2.V (agg = ag/g).</summary>
        Protected Shared Function CoefficienteSS(ByVal cs As CategoriaSottosuolo, ByVal f0 As Double, ByVal agg As Double) As Double
            Dim x As Double = f0 * agg
            Select Case cs
                Case CategoriaSottosuolo.B : Return Math.Max(1.0, Math.Min(1.2, 1.4 - 0.4 * x))
                Case CategoriaSottosuolo.C : Return Math.Max(1.0, Math.Min(1.5, 1.7 - 0.6 * x))
                Case CategoriaSottosuolo.D : Return Math.Max(0.9, Math.Min(1.8, 2.4 - 1.5 * x))
                Case CategoriaSottosuolo.E : Return Math.Max(1.0, Math.Min(1.6, 2.0 - 1.1 * x))
                Case Else : Return 1.0
            End Select
        End Function
        ''' <summary>Topographic amplification ST of table 3.2.VI.</summary>
        Protected Shared Function CoefficienteST(ByVal ct As CategoriaTopografica) As Double
            Select Case ct
                Case CategoriaTopografica.T2, CategoriaTopografica.T3 : Return 1.2
                Case CategoriaTopografica.T4 : Return 1.4
                Case Else : Return 1.0
            End Select
        End Function
        ''' <summary>Peak ground acceleration at the site amax = SS ST ag (7.11.3.3); ag as a fraction of g.</summary>
        Public Shared Function AccelerazioneAmaxCap7p11(ByVal ct As CategoriaTopografica, ByVal cs As CategoriaSottosuolo,
                                                        ByVal f0 As Double, ByVal ag As Double) As Double
            Return CoefficienteSS(cs, f0, ag) * CoefficienteST(ct) * ag
        End Function
#End Region

    End Class

End Namespace
