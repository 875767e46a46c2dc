' Stand-in for the maker's geotechnical library: the single-pile calculation (GeoPalo). From the
' calculation points of a GeoDatiPalo and the methods active in each layer it computes, with
' textbook formulas, the unit shaft friction, the base resistance, the uplift of the
' enlargements, the lateral limit pressure and the horizontal subgrade modulus; it integrates
' them along the pile, divides by the partial and correlation factors of the options, checks
' liquefaction and builds the load-settlement curve. Units are those of the data (kg, cm).
Namespace OmniaIS
    Partial Public Class GeoPalo

        ''' <summary>Atmospheric pressure in kg/cm².</summary>
        Friend Const Pa As Double = 1.0197

        '=== Options
        Partial Public Class OpzSisma
            Public Amaxs As Double
            Public Mw As Double
            Public LiquMetodo As Geo.MCalLiquefazione
            Public LiquZmax As Double
            Public LiquFsmin As Double = 1
            Public LiquIdriBouCrrdaSpt As Boolean = True
            Public LiquIdriBouCrrdaCpt As Boolean = True
        End Class

        Partial Public Class OpzCalcolo
            Public DzMax As Double
            Public QsCoeffTraz As Double
            Public QbNDInfluSup, QbNDInfluInf As Double
            Public QaacNDInfluSup, QaacNDInfluInf, QaacNDDistuQc, QaatNDDistuQt As Double
            Public CurMobUsaCTr As Boolean
            Public UsaFsPalo, UsaFsProve, UsaFsTerreno, UsaFsAzioni, UsaFsAncoraggio, UsaFsProveAncoraggio, UsaOpzSisma As Boolean
            Public FsPalo As Geo.FsPalo = Geo.FsPalo.Unitari()
            Public FsProve As Geo.FsProve = Geo.FsProve.Unitari()
            Public FsTerreno As Geo.FsTerreno = Geo.FsTerreno.Unitari()
            Public FsAzioni As New Geo.FsAzioni
            Public FsAncoraggio As Geo.FsAncoraggio = Geo.FsAncoraggio.Unitari()
            Public FsProveAncoraggio As Geo.FsProve = Geo.FsProve.Unitari()
            Public OpzSisma As New OpzSisma
            Private m_sd(5, Geo.NumModi - 1) As Double
            Public Sub New()
                For i = 0 To 5
                    For m = 0 To Geo.NumModi - 1
                        m_sd(i, m) = If(i < 3, 0.1, 0.01)
                    Next
                Next
            End Sub
            ' Settlement over diameter that mobilises the base (SDb) or the shaft (SDs), for
            ' non-cohesive soil, cohesive soil and rock, by construction mode.
            Public Property SDbMobilNon(ByVal m As Geo.ModEsecPalo) As Double
                Get
                    Return m_sd(0, m)
                End Get
                Set(ByVal v As Double)
                    m_sd(0, m) = v
                End Set
            End Property
            Public Property SDbMobilCoe(ByVal m As Geo.ModEsecPalo) As Double
                Get
                    Return m_sd(1, m)
                End Get
                Set(ByVal v As Double)
                    m_sd(1, m) = v
                End Set
            End Property
            Public Property SDbMobilRoc(ByVal m As Geo.ModEsecPalo) As Double
                Get
                    Return m_sd(2, m)
                End Get
                Set(ByVal v As Double)
                    m_sd(2, m) = v
                End Set
            End Property
            Public Property SDsMobilNon(ByVal m As Geo.ModEsecPalo) As Double
                Get
                    Return m_sd(3, m)
                End Get
                Set(ByVal v As Double)
                    m_sd(3, m) = v
                End Set
            End Property
            Public Property SDsMobilCoe(ByVal m As Geo.ModEsecPalo) As Double
                Get
                    Return m_sd(4, m)
                End Get
                Set(ByVal v As Double)
                    m_sd(4, m) = v
                End Set
            End Property
            Public Property SDsMobilRoc(ByVal m As Geo.ModEsecPalo) As Double
                Get
                    Return m_sd(5, m)
                End Get
                Set(ByVal v As Double)
                    m_sd(5, m) = v
                End Set
            End Property
            Friend Function SDb(ByVal t As GeoTerreno, ByVal m As Geo.ModEsecPalo) As Double
                Return SDMobil(0, t, m)
            End Function
            Friend Function SDs(ByVal t As GeoTerreno, ByVal m As Geo.ModEsecPalo) As Double
                Return SDMobil(3, t, m)
            End Function
            ''' <summary>Row primo (base 0, shaft 3) for non-cohesive soil (or none), +1 cohesive, +2 rock.</summary>
            Private Function SDMobil(ByVal primo As Integer, ByVal t As GeoTerreno, ByVal m As Geo.ModEsecPalo) As Double
                If t Is Nothing Then Return m_sd(primo, m)
                If t.IsRoccia Then Return m_sd(primo + 2, m)
                Return m_sd(primo + If(t.IsCoesivo, 1, 0), m)
            End Function
        End Class

        Partial Public Class OpzRelazione
            Public Relazione As IRelInsElementi
            Public UMConvenzioni As UMisConvenzioni
            Public Sub New(ByVal rl As IRelInsElementi)
                Relazione = rl
            End Sub
        End Class

        '=== Design soil parameters at one point
        Private Class Par
            Friend T As GeoTerreno
            Friend Fi, Tg, C, Su, Qu As Double   ' design friction angle (rad), tan, cohesion, undrained strength, qu
            Friend Sv, S1v, U, Prof As Double
            Friend N, Qc As Double               ' SPT blows and CPT cone resistance at the level
            Friend Coe, Roc As Boolean
        End Class

        Private Shared Function Parametri(ByVal dp As GeoDatiPalo, ByVal q As GeoDatiPalo.Punto, ByVal oc As OpzCalcolo) As Par
            Dim f As Geo.FsTerreno = If(oc.UsaFsTerreno AndAlso oc.FsTerreno IsNot Nothing, oc.FsTerreno, Geo.FsTerreno.Unitari())
            Dim r As New Par With {.T = q.Terra}
            Dim gfi As Double = If(f.GammaFi > 0, f.GammaFi, 1)
            r.Tg = Math.Tan(q.Terra.FiMed * Math.PI / 180) / gfi
            r.Fi = Math.Atan(r.Tg)
            r.C = q.Terra.CoeMed / If(f.GammaCoe > 0, f.GammaCoe, 1)
            r.Su = q.Terra.SuMed / If(f.GammaSu > 0, f.GammaSu, 1)
            r.Qu = q.Terra.QuMed / If(f.GammaQu > 0, f.GammaQu, 1)
            Dim gg As Double = If(f.GammaGt > 0, f.GammaGt, 1)
            r.Sv = q.Sv * gg : r.U = q.U : r.S1v = Math.Max(0, r.Sv - r.U)
            r.Prof = dp.Profondita(q.Z)
            r.N = dp.NSpt(q.Z) : r.Qc = dp.QcCpt(q.Z)
            r.Roc = q.Terra.IsRoccia
            r.Coe = q.Terra.IsCoesivo
            Return r
        End Function

        Private Shared Function Nq(ByVal fi As Double) As Double
            Return Math.Exp(Math.PI * Math.Tan(fi)) * Math.Tan(Math.PI / 4 + fi / 2) ^ 2
        End Function
        Private Shared Function Kp(ByVal fi As Double) As Double
            Return Math.Tan(Math.PI / 4 + fi / 2) ^ 2
        End Function
        ''' <summary>Effective vertical stress limited to the critical depth zc (0 = no limit).</summary>
        Private Shared Function S1vLim(ByVal dp As GeoDatiPalo, ByVal q As GeoDatiPalo.Punto, ByVal r As Par, ByVal zc As Double) As Double
            If zc <= 0 OrElse r.Prof <= zc Then Return r.S1v
            Return r.S1v * zc / r.Prof
        End Function
        ''' <summary>Adhesion factor (API): 0.5 psi^-0.5 up to psi = 1, 0.5 psi^-0.25 above, at most 1.</summary>
        Private Shared Function AlfaApi(ByVal r As Par) As Double
            If r.Su <= 0 Then Return 0
            Dim psi As Double = r.Su / Math.Max(r.S1v, 0.0001)
            Return Math.Min(1, If(psi <= 1, 0.5 * psi ^ -0.5, 0.5 * psi ^ -0.25))
        End Function
        ''' <summary>Rock socket friction (Rowe and Armitage): 0.45 sqrt(qu) in MPa.</summary>
        Private Shared Function FsRoccia(ByVal r As Par) As Double
            Return 0.45 * Math.Sqrt(Math.Max(0, r.Qu) / 10.197) * 10.197
        End Function
        ''' <summary>Rock base resistance (Zhang and Einstein): 4.83 qu^0.51 in MPa.</summary>
        Private Shared Function QbRoccia(ByVal qu As Double) As Double
            If qu <= 0 Then Return 0
            Return 4.83 * (qu / 10.197) ^ 0.51 * 10.197
        End Function
        ''' <summary>Alpha of the pile's material (the general one where the material has none).</summary>
        Private Shared Function AlfaMateriale(ByVal mat As Geo.TipoMatAttrito, ByVal gen As Double, ByVal clsPre As Double, ByVal clsOp As Double, ByVal acc As Double, ByVal spiAcc As Double) As Double
            Select Case mat
                Case Geo.TipoMatAttrito.ClsPrefabbricato, Geo.TipoMatAttrito.Pali_CA_Infissi : Return clsPre
                Case Geo.TipoMatAttrito.ClsGettatoInOpera : Return clsOp
                Case Geo.TipoMatAttrito.Acciaio : Return acc
                Case Geo.TipoMatAttrito.Trefoli, Geo.TipoMatAttrito.Felci : Return spiAcc
            End Select
            Return gen
        End Function
        Private Shared Function Infisso(ByVal m As Geo.ModEsecPalo) As Boolean
            Return m = Geo.ModEsecPalo.Infisso OrElse m = Geo.ModEsecPalo.Avvitato
        End Function

        '=== Unit shaft friction (compression) of one method
        Private Shared Function FsMetodo(ByVal m As Geo.MCalPaloQs, ByVal ims As GeoPaloInsMetQs, ByVal dp As GeoDatiPalo,
                                         ByVal q As GeoDatiPalo.Punto, ByVal r As Par, ByVal d As Double) As Double
            Dim modo As Geo.ModEsecPalo = dp.Palo.Tipo
            Dim inf As Boolean = Infisso(modo)
            Dim k0 As Double = 1 - Math.Sin(r.Fi)
            Select Case m
                Case Geo.MCalPaloQs.Assegnato
                    Return ims.MetAssegnatoDati.AttritoCompLim
                Case Geo.MCalPaloQs.Roc
                    If Not r.Roc Then Exit Select
                    With ims.MetRocciaDati
                        Dim fs As Double = If(.RapportoFsQu > 0, .RapportoFsQu * r.Qu, FsRoccia(r))
                        If .MetFsRocFra = GeoPaloMetQsRoccia.MetodoFsRocFra.Assegnato AndAlso .MetFsRocFra1Fs > 0 Then fs = .MetFsRocFra1Fs
                        If .MetFsRocFra = GeoPaloMetQsRoccia.MetodoFsRocFra.Ridotto AndAlso .MetFsRocFra2Coef > 0 Then fs *= .MetFsRocFra2Coef
                        If .MetFsMalta = GeoPaloMetQsRoccia.MetodoFsMalta.Rapporto AndAlso .MetFsMalta1Rapporto > 0 AndAlso .MetFsMalta1ClsFcd > 0 Then
                            fs = Math.Min(fs, .MetFsMalta1Rapporto * .MetFsMalta1ClsFcd)
                        End If
                        Return fs
                    End With
                Case Geo.MCalPaloQs.Bus
                    With ims.MetBustamanteDoixDati
                        Dim cd As Double = If(.CoeffCD > 0, .CoeffCD, 1)
                        Dim fs As Double
                        If r.Roc Then
                            fs = FsRoccia(r)
                        ElseIf .MetQs = GeoPaloMetQsBustamanteDoix.MetodoQs.BassaPressione Then
                            fs = If(r.Coe, .BassaPressioneCoeffSu * r.Su, .BassaPressioneCoeffNspt * r.N)
                        Else
                            ' Repeated selective injection gives about 1.5 times the single global one.
                            Dim k As Double = If(.Iniezione = GeoPaloMetQsBustamanteDoix.TipoIniezione.Tubo21Es6, 1.5, 1.0)
                            fs = If(r.Coe, k * 0.7 * r.Su, Math.Min(4, k * 0.0204 * r.N))
                        End If
                        Return fs * cd
                    End With
            End Select
            If r.Roc Then Return FsRoccia(r)
            If r.Coe Then
                ' Undrained: adhesion on the undrained strength.
                Select Case m
                    Case Geo.MCalPaloQs.Mal
                        With ims.MetAlfaDati
                            Dim a As Double
                            ' Above the methods' range (su of 200 kN/m² driven, qu of 12 MPa bored) alpha is the one given for the pile's material.
                            If If(inf, r.Su > 2.0, Math.Max(r.Qu, 2 * r.Su) > 120.0) Then
                                a = If(inf, AlfaMateriale(q.Mat, .MetInf2Alfa, .MetInf2AlfaClsPre, .MetInf2AlfaClsOp, .MetInf2AlfaAcc, .MetInf2AlfaSpiAcc),
                                       AlfaMateriale(q.Mat, .MetTri3Alfa, .MetTri3AlfaClsPre, .MetTri3AlfaClsOp, .MetTri3AlfaAcc, .MetTri3AlfaSpiAcc))
                            ElseIf inf Then
                                a = If(.MetInfisso = GeoPaloMetQsAlfa.MetodoInfisso.Assegna, .MetInf0Alfa, AlfaApi(r))
                            Else
                                Select Case .MetTrivellato
                                    Case GeoPaloMetQsAlfa.MetodoTrivellato.Assegna : a = .MetTri0Alfa
                                    Case GeoPaloMetQsAlfa.MetodoTrivellato.FangEllingwood
                                        a = Math.Min(1, 0.21 + 0.26 * If(.MetTri2PressAtm > 0, .MetTri2PressAtm, Pa) / Math.Max(r.Su, 0.0001))
                                    Case Else : a = .MetTri1Coef
                                End Select
                            End If
                            Return a * r.Su
                        End With
                    Case Geo.MCalPaloQs.ReSS, Geo.MCalPaloQs.ReON
                        Return 0.55 * r.Su
                    Case Geo.MCalPaloQs.Terr
                        With ims.MetAgiDati
                            Dim fs As Double
                            If .MetQsCoesivo = GeoPaloMetQsAgi.MetodoQsCoe.Cu Then
                                fs = r.Su
                            Else
                                ' AGI (1984): alpha from 0.9 at su = 0.25 down to 0.4 at su = 0.7 kg/cm².
                                Dim a As Double = If(r.Su <= 0.25, 0.9, If(r.Su >= 0.7, 0.4, 0.9 - (r.Su - 0.25) / 0.45 * 0.5))
                                fs = a * r.Su
                            End If
                            If .LimitaQsNonDrenato Then fs = Math.Min(fs, r.Su)
                            Return fs
                        End With
                    Case Geo.MCalPaloQs.Mey
                        If r.N > 0 Then Return If(inf, 0.0204, 0.0102) * r.N
                        Return AlfaApi(r) * r.Su
                    Case Geo.MCalPaloQs.Avv
                        With ims.MetAvvitatoDati
                            Dim spira As Boolean = q.Mat = Geo.TipoMatAttrito.Trefoli
                            Dim ma = If(spira, .MetAlfaSpirale, .MetAlfaAsta)
                            Dim ca As Double = If(spira, .CoefAlfaAssegnatoSpirale, .CoefAlfaAssegnatoAsta)
                            Return If(ma = GeoPaloMetQsAvvitato.MetodoAlfaCoe.Assegna, ca, AlfaApi(r)) * r.Su
                        End With
                    Case Else
                        If r.Su <= 0 Then Exit Select
                        Return AlfaApi(r) * r.Su
                End Select
                ' Cohesive soil with no undrained strength: drained beta method below.
            End If
            ' Drained (non-cohesive soils, or cohesive without su).
            Select Case m
                Case Geo.MCalPaloQs.Gen
                    With ims.MetGeneraleDati
                        Dim kr As Double, dr As Double
                        Select Case q.Mat
                            Case Geo.TipoMatAttrito.ClsPrefabbricato, Geo.TipoMatAttrito.Pali_CA_Infissi
                                kr = If(inf, .CoefficienteSpintaSuK0ClsPreInf, .CoefficienteSpintaSuK0ClsPreTri) : dr = If(inf, .AttritoPaloTerrenoDaFiClsPreInf, .AttritoPaloTerrenoDaFiClsPreTri)
                            Case Geo.TipoMatAttrito.ClsGettatoInOpera
                                kr = If(inf, .CoefficienteSpintaSuK0ClsOpInf, .CoefficienteSpintaSuK0ClsOpTri) : dr = If(inf, .AttritoPaloTerrenoDaFiClsOpInf, .AttritoPaloTerrenoDaFiClsOpTri)
                            Case Geo.TipoMatAttrito.Acciaio
                                kr = If(inf, .CoefficienteSpintaSuK0AccInf, .CoefficienteSpintaSuK0AccTri) : dr = If(inf, .AttritoPaloTerrenoDaFiAccInf, .AttritoPaloTerrenoDaFiAccTri)
                            Case Geo.TipoMatAttrito.Trefoli, Geo.TipoMatAttrito.Felci
                                kr = If(inf, .CoefficienteSpintaSuK0SpiAccInf, .CoefficienteSpintaSuK0SpiAccTri) : dr = If(inf, .AttritoPaloTerrenoDaFiSpiAccInf, .AttritoPaloTerrenoDaFiSpiAccTri)
                        End Select
                        If kr <= 0 Then kr = If(inf, .CoefficienteSpintaSuK0Inf, .CoefficienteSpintaSuK0Tri)
                        If dr <= 0 Then dr = If(inf, .AttritoPaloTerrenoDaFiInf, .AttritoPaloTerrenoDaFiTri)
                        Dim k As Double = If(.MetCoefficienteSpinta = GeoPaloMetQsGenerale.TipoK.Assegnato AndAlso .CoefficienteSpinta > 0, .CoefficienteSpinta, If(kr > 0, kr, 1) * k0)
                        Dim delta As Double = If(.MetAttritoPaloTerreno = GeoPaloMetQsGenerale.TipoDelta.Assegnato AndAlso .AttritoPaloTerreno > 0, .AttritoPaloTerreno * Math.PI / 180, If(dr > 0, dr, 1) * r.Fi)
                        Return k * S1vLim(dp, q, r, .RapportoZcDiametro * d) * Math.Tan(delta) + 0.5 * r.C
                    End With
                Case Geo.MCalPaloQs.Kul
                    With ims.MetKulhavyDati
                        Dim kk As Double = .KSuK0
                        If kk <= 0 Then
                            Select Case .Compattazione
                                Case GeoPaloMetQsKulhavy.TipoCompattazione.Sciolta : kk = If(inf, 1.0, 0.7)
                                Case GeoPaloMetQsKulhavy.TipoCompattazione.Densa : kk = If(inf, 2.0, 1.0)
                                Case Else : kk = If(inf, 1.5, 0.85)
                            End Select
                        End If
                        Dim ds As Double = If(.DeltaSuFi > 0, .DeltaSuFi, 0.8)
                        Return kk * k0 * S1vLim(dp, q, r, .RapportoZcDiametro * d) * Math.Tan(ds * r.Fi)
                    End With
                Case Geo.MCalPaloQs.Mey
                    ' Meyerhof (1976) from SPT: 2N kPa driven, 1N kPa bored.
                    If r.N > 0 Then Return If(inf, 0.0204, 0.0102) * r.N
                    Return If(inf, 1.0, 0.7) * r.S1v * Math.Tan(0.75 * r.Fi)
                Case Geo.MCalPaloQs.deB
                    Return k0 * r.S1v * Math.Tan(2.0 / 3.0 * r.Fi)
                Case Geo.MCalPaloQs.ReSS, Geo.MCalPaloQs.ReON
                    ' O'Neill and Reese (1999): beta = 1.5 - 0.245 sqrt(z[m]), 0.25..1.2, reduced by N/15 in loose sand.
                    Dim beta As Double = Math.Max(0.25, Math.Min(1.2, 1.5 - 0.245 * Math.Sqrt(r.Prof / 100)))
                    If m = Geo.MCalPaloQs.ReON AndAlso r.N > 0 AndAlso r.N < 15 Then beta *= r.N / 15
                    Return Math.Min(2.0, beta * r.S1v)
                Case Geo.MCalPaloQs.Mea
                    With ims.MetMeardiDati
                        Dim s As Double = r.S1v
                        If .ApprofondimentoMax > 0 AndAlso r.Prof > .ApprofondimentoMax Then s = r.S1v * .ApprofondimentoMax / r.Prof
                        Return k0 * s * Math.Tan(r.Fi)
                    End With
                Case Geo.MCalPaloQs.Mbe
                    With ims.MetBetaDati
                        Dim beta As Double
                        If .MetBeta = GeoPaloMetQsBeta.MetodoBeta.Assegna AndAlso .MetBeta0K > 0 Then
                            beta = .MetBeta0K * Math.Tan(If(.MetBeta0Delta > 0, .MetBeta0Delta * r.Fi, r.Fi))
                        Else
                            beta = k0 * Math.Tan(r.Fi)
                        End If
                        Return beta * r.S1v
                    End With
                Case Geo.MCalPaloQs.Terr
                    With ims.MetAgiDati
                        Dim zc As Double = If(.MetZcSuD = GeoPaloMetQsAgi.MetodoZcSuD.Assegna, .MetZcSuD0Rapporto, 0) * d
                        Dim k As Double = If(.CoeffKNonCoesivo > 0, .CoeffKNonCoesivo, If(inf, 1.0, 0.5))
                        Return k * S1vLim(dp, q, r, zc) * Math.Tan(r.Fi)
                    End With
                Case Geo.MCalPaloQs.Avv
                    With ims.MetAvvitatoDati
                        Dim spira As Boolean = q.Mat = Geo.TipoMatAttrito.Trefoli
                        Dim mk = If(spira, .MetKappaSpirale, .MetKappaAsta)
                        Dim ck As Double = If(spira, .CoefKappaAssegnatoSpirale, .CoefKappaAssegnatoAsta)
                        Dim md = If(spira, .MetDeltaSpirale, .MetDeltaAsta)
                        Dim cdl As Double = If(spira, .CoefDeltaAssegnatoSpirale, .CoefDeltaAssegnatoAsta)
                        Dim k As Double = If(mk = GeoPaloMetQsAvvitato.MetodoKappaNonCoe.Assegna AndAlso ck > 0, ck, k0)
                        Dim delta As Double = If(md = GeoPaloMetQsAvvitato.MetodoDeltaNonCoe.Assegna AndAlso cdl > 0, cdl * Math.PI / 180, r.Fi)
                        Dim zc As Double = If(.MetZcSuD = GeoPaloMetQsAvvitato.MetodoZcSuD.Assegna, .MetZcSuD0Rapporto, 0) * d
                        Return k * S1vLim(dp, q, r, zc) * Math.Tan(delta)
                    End With
                Case Geo.MCalPaloQs.Mal
                    Return 0
            End Select
            Return 0
        End Function

        '=== Unit base resistance of one method
        Private Shared Function QbMetodo(ByVal m As Geo.MCalPaloQb, ByVal imb As GeoPaloInsMetQb, ByVal dp As GeoDatiPalo,
                                         ByVal q As GeoDatiPalo.Punto, ByVal r As Par, ByVal db As Double, ByVal oc As OpzCalcolo) As Double
            Dim modo As Geo.ModEsecPalo = dp.Palo.Tipo
            Dim inf As Boolean = Infisso(modo)
            Dim qcb As Double = 0
            If dp.ProvaCPTNumero > 0 Then qcb = dp.QcCptMedio(q.Z + 1.5 * db, q.Z - 1.5 * db)
            Select Case m
                Case Geo.MCalPaloQb.Assegnato : Return imb.MetAssegnatoDati.CapPortanteLim
                Case Geo.MCalPaloQb.Roccia
                    With imb.MetRocciaDati
                        Dim k As Double = If(.MetPlQu = GeoPaloMetQbRoccia.MetodoPlQu.Assegna, .MetPlQu0Rapporto, .MetPlQu1Coef)
                        Return If(k > 0, k * r.Qu, QbRoccia(r.Qu))
                    End With
                Case Geo.MCalPaloQb.ProvaSPT
                    If dp.ProvaSPTNumero = 0 Then Return 0
                    Dim solocoe As Boolean = imb.MetProvaSPTDati.TipoTerreno = GeoPaloMetQbProvaSPT.TipologiaTerreno.SoloCoesivo OrElse
                        (imb.MetProvaSPTDati.TipoTerreno = GeoPaloMetQbProvaSPT.TipologiaTerreno.Varia AndAlso r.Coe)
                    ' Meyerhof: 4N kg/cm² driven, 1.2N bored; cohesive: 9 su with su = N/16 kg/cm².
                    If solocoe Then Return 9 * r.N / 16 + r.Sv
                    Return Math.Min(If(inf, 4.0, 1.2) * r.N, If(inf, 400, 120))
                Case Geo.MCalPaloQb.ProvaCPT
                    If dp.ProvaCPTNumero = 0 Then Return 0
                    With imb.MetProvaCPTDati
                        Dim nd As Double = If(.NumeroDiametri > 0, .NumeroDiametri, 1.5)
                        Dim qm As Double = dp.QcCptMedio(q.Z + nd * db, q.Z - nd * db)
                        Dim coe As Boolean = .TipoTerreno = GeoPaloMetQbProvaCPT.TipologiaTerreno.SoloCoesivo OrElse
                            (.TipoTerreno = GeoPaloMetQbProvaCPT.TipologiaTerreno.Varia AndAlso r.Coe)
                        ' Bustamante and Gianeselli bearing factors.
                        Dim kc As Double = If(coe, If(inf, 0.55, 0.45), If(inf, 0.5, 0.4))
                        Return kc * qm
                    End With
                Case Geo.MCalPaloQb.Coesivo
                    With imb.MetCoesivoDati
                        Dim nc As Double = If(.MetNc = GeoPaloMetQbCoesivo.MetodoNc.Assegna AndAlso .MetNc0Coeff > 0, .MetNc0Coeff, 9)
                        Return nc * If(r.Su > 0, r.Su, r.C) + If(.UsaRc, r.Sv, 0)
                    End With
            End Select
            If r.Roc Then Return QbRoccia(r.Qu)
            If r.Coe AndAlso r.Su > 0 Then
                Select Case m
                    Case Geo.MCalPaloQb.Reone : Return Math.Min(38, 9 * r.Su)
                    Case Geo.MCalPaloQb.AssegnatoIter
                        With imb.MetAgiDati
                            Dim nc As Double = If(.MetNcCoesivo0Nc > 0, .MetNcCoesivo0Nc, If(.MetNcCoesivo = GeoPaloMetQbAgi.MetodoNcCoe.Prandt, Math.PI + 2, 9))
                            Return nc * r.Su + r.Sv
                        End With
                    Case Geo.MCalPaloQb.Avvitato
                        Return If(imb.MetAvvitatoDati.NcCoe > 0, imb.MetAvvitatoDati.NcCoe, 9) * r.Su + r.Sv
                    Case Else : Return 9 * r.Su + r.Sv
                End Select
            End If
            ' Drained base resistance: Nq times the effective stress (limited at the critical
            ' depth), plus the cohesion term.
            Dim fi As Double = r.Fi
            Dim zcd As Double = 0
            Dim nqv As Double
            Select Case m
                Case Geo.MCalPaloQb.Vesic
                    With imb.MetVesicDati
                        Select Case .MetFi
                            Case GeoPaloMetQbVesic.MetodoFi.Assegna : If .MetFi0Fi > 0 Then fi = .MetFi0Fi * Math.PI / 180
                            Case GeoPaloMetQbVesic.MetodoFi.Nspt_meyerhof
                                If r.N > 0 Then fi = (27.1 + 0.3 * r.N - 0.00054 * r.N * r.N) * Math.PI / 180
                            Case GeoPaloMetQbVesic.MetodoFi.Schmertmann
                                If r.Qc > 0 AndAlso r.S1v > 0 Then fi = Math.Atan(0.1 + 0.38 * Math.Log10(r.Qc / r.S1v))
                        End Select
                        If .MetFi1Coef > 0 Then fi *= .MetFi1Coef
                        zcd = If(.MetZcSuD = GeoPaloMetQbVesic.MetodoZcSuD.Assegna, .MetZcSuD0Rapporto,
                                 If(.MetZcSuD1Coef > 0, .MetZcSuD1Coef, Math.Max(5, Math.Min(25, 10 + 0.5 * (fi * 180 / Math.PI - 30)))))
                    End With
                    ' Vesic (1977): cavity expansion with the reduced rigidity index.
                    Dim s As Double = Math.Sin(fi)
                    Dim g As Double = If(r.T.ModE1 > 0, r.T.ModE1 / 2.6, 100)
                    Dim ir As Double = Math.Max(10, Math.Min(500, g / Math.Max(0.01, r.S1v * Math.Tan(fi))))
                    nqv = 3 / (3 - s) * Math.Exp((Math.PI / 2 - fi) * Math.Tan(fi)) * Math.Tan(Math.PI / 4 + fi / 2) ^ 2 * ir ^ (4 * s / (3 * (1 + s)))
                Case Geo.MCalPaloQb.Berezantsev
                    nqv = 10 ^ (1.4 + 0.078 * (fi * 180 / Math.PI - 30))
                Case Geo.MCalPaloQb.Jalan
                    ' Janbu with psi = 90 degrees.
                    Dim t As Double = Math.Tan(fi)
                    nqv = (t + Math.Sqrt(1 + t * t)) ^ 2 * Math.Exp(Math.PI * t)
                Case Geo.MCalPaloQb.Reone
                    If r.N > 0 Then Return Math.Min(45, 0.6 * Pa * r.N)
                    nqv = Nq(fi)
                Case Geo.MCalPaloQb.AssegnatoIter
                    With imb.MetAgiDati
                        If .MetNqCorreggiFi AndAlso Not inf Then fi = Math.Max(0, fi - 3 * Math.PI / 180)
                        nqv = If(.MetNqNonCoesivo = GeoPaloMetQbAgi.MetodoNqNon.SabbiaLS1 AndAlso .MetNqNonCoesivo0Nq > 0, .MetNqNonCoesivo0Nq,
                                 If(.MetNqNonCoesivo = GeoPaloMetQbAgi.MetodoNqNon.Meyerhof, Nq(fi), 10 ^ (1.4 + 0.078 * (fi * 180 / Math.PI - 30))))
                        zcd = If(.MetZcSuD = GeoPaloMetQbAgi.MetodoZcSuD.Assegna, .MetZcSuD0Rapporto, 0)
                    End With
                Case Geo.MCalPaloQb.Avvitato
                    nqv = Nq(fi)
                    With imb.MetAvvitatoDati
                        Dim qb As Double = nqv * r.S1v
                        If .MetQb = GeoPaloMetQbAvvitato.MetodoQb.Newton AndAlso qcb > 0 Then qb = 0.5 * qcb
                        If .QcMaxNonCoe > 0 Then qb = Math.Min(qb, .QcMaxNonCoe)
                        Return qb
                    End With
                Case Else
                    Return 0
            End Select
            Dim sl As Double = S1vLim(dp, q, r, zcd * db)
            Dim ncq As Double = If(Math.Tan(fi) > 0, (nqv - 1) / Math.Tan(fi), 0)
            Return nqv * sl + ncq * r.C
        End Function

        '=== Lateral limit pressure of one method
        Private Shared Function PlMetodo(ByVal m As Geo.MCalPaloTr, ByVal imt As GeoPaloInsMetTr, ByVal r As Par, ByVal d As Double) As Double
            Dim zd As Double = If(d > 0, r.Prof / d, 0)
            Select Case m
                Case Geo.MCalPaloTr.ATM_assegnato
                    Return imt.MetAssegnatoDati.PressioneLim
                Case Geo.MCalPaloTr.ATM_coesivo
                    With imt.MetCoesivoDati
                        Dim nc As Double = If(.CoefResistenza > 0, .CoefResistenza, 9)
                        Dim zc As Double = If(.RapportoZcDiametro > 0, .RapportoZcDiametro, 3)
                        Return (2 + (nc - 2) * Math.Min(1, zd / zc)) * If(r.Su > 0, r.Su, r.C)
                    End With
                Case Geo.MCalPaloTr.ATM_broms
                    ' Broms: 9 su below 1.5 D in clay, 3 Kp sigma'v in sand; with MetPl = Kp3 the
                    ' drained value 3 Kp sigma'v in every soil.
                    If r.Roc Then Return r.Qu
                    If imt.MetBromsDati.MetPl = GeoPaloMetTrBroms.MetodoPl.Kp3 Then Return 3 * Kp(r.Fi) * r.S1v
                    If r.Coe AndAlso r.Su > 0 Then Return If(zd < 1.5, 0, 9 * r.Su)
                    Return 3 * Kp(r.Fi) * r.S1v
                Case Geo.MCalPaloTr.ATM_brinch_hansen
                    If r.Roc Then Return r.Qu
                    Return BrinchHansenKq(r.Fi, zd) * r.S1v + BrinchHansenKc(r.Fi, zd) * If(r.Coe AndAlso r.Su > 0, r.Su, r.C)
            End Select
            Return 0
        End Function
        ''' <summary>Brinch Hansen (1961) earth pressure coefficients at depth ratio z/D.</summary>
        Private Shared Function BrinchHansenKq(ByVal fi As Double, ByVal zd As Double) As Double
            If fi <= 0.0001 Then Return 0
            Dim c As Double = Math.Cos(fi), t As Double = Math.Tan(fi)
            Dim kq0 As Double = Math.Exp((Math.PI / 2 + fi) * t) * c * Math.Tan(Math.PI / 4 + fi / 2) - Math.Exp(-(Math.PI / 2 - fi) * t) * c * Math.Tan(Math.PI / 4 - fi / 2)
            Dim nc As Double = (Nq(fi) - 1) / t
            Dim kinf As Double = nc * (1.58 + 4.09 * t ^ 4) * (1 - Math.Sin(fi)) * t
            Dim a As Double = kq0 / Math.Max(0.0001, kinf - kq0) * (1 - Math.Sin(fi)) * Math.Sin(fi) / Math.Sin(Math.PI / 4 + fi / 2)
            Return (kq0 + kinf * a * zd) / (1 + a * zd)
        End Function
        Private Shared Function BrinchHansenKc(ByVal fi As Double, ByVal zd As Double) As Double
            Dim kc0 As Double, kinf As Double
            If fi <= 0.0001 Then
                kc0 = Math.PI / 2 + 1 : kinf = 8.14
            Else
                Dim t As Double = Math.Tan(fi)
                kc0 = (Math.Exp((Math.PI / 2 + fi) * t) * Math.Cos(fi) * Math.Tan(Math.PI / 4 + fi / 2) - 1) / t
                kinf = (Nq(fi) - 1) / t * (1.58 + 4.09 * t ^ 4)
            End If
            Return (kc0 + kinf * 0.4 * zd) / (1 + 0.4 * zd)
        End Function

        '=== Horizontal subgrade modulus of one method
        Private Shared Function KsMetodo(ByVal m As Geo.MCalPaloKs, ByVal imk As GeoPaloInsMetKs, ByVal r As Par, ByVal d As Double, ByVal l As Double) As Double
            Select Case m
                Case Geo.MCalPaloKs.Assegnato
                    Return imk.MetAssegnatoDati.ModuloReaz
                Case Geo.MCalPaloKs.Lineare
                    With imk.MetLineareDati
                        If .MetKs = GeoPaloMetKsLineare.MetodoKs.Manuale Then Return .TermA + .CoeffB * r.Prof
                        ' Modulus of the soil over the diameter (Vesic type), scaled by Ki.
                        Return If(.CoeffKi > 0, .CoeffKi, 0.65) * ModuloTerreno(r) / Math.Max(d, 0.0001)
                    End With
                Case Geo.MCalPaloKs.PalmerThompson
                    With imk.MetPalmerThompsonDati
                        Dim kl As Double = If(.MetKl = GeoPaloMetKsPalmerThompson.MetodoKl.Manuale, .ModuloKl, ModuloTerreno(r) / Math.Max(d, 0.0001))
                        Dim n As Double = If(.MetN = GeoPaloMetKsPalmerThompson.MetodoN.Manuale, .EspN, If(r.Coe, 0, 1))
                        If l <= 0 Then Return kl
                        Return kl * (Math.Min(r.Prof, l) / l) ^ n
                    End With
            End Select
            Return 0
        End Function

        ''' <summary>The soil's modulus at a point, or where the soil gives none one from its strength:
        ''' 300 qu for rock, 500 su for a cohesive soil, 500 (N + 15) kPa for a granular one (Bowles).</summary>
        Private Shared Function ModuloTerreno(ByVal r As Par) As Double
            If r.T.ModE1 > 0 Then Return r.T.ModE1
            If r.Roc Then Return 300 * r.Qu
            If r.Coe Then Return 500 * r.Su
            Return 5 * Pa * (r.N + 15)
        End Function

        ''' <summary>Weighted combination: sum of c q over sum of c, or the plain mean when the
        ''' coefficients add up to zero.</summary>
        Private Shared Function Combina(Of T)(ByVal att As List(Of KeyValuePair(Of T, Double)), ByVal f As Func(Of T, Double)) As Double
            If att.Count = 0 Then Return 0
            Dim sc As Double = att.Sum(Function(a) a.Value)
            If sc > 0 Then Return att.Sum(Function(a) a.Value * f(a.Key)) / sc
            Return att.Average(Function(a) f(a.Key))
        End Function

        Private Shared Function Elem(Of T)(ByVal l As IList(Of T), ByVal i As Integer) As T
            If l Is Nothing OrElse i < 0 OrElse i >= l.Count Then Return Nothing
            Return l(i)
        End Function

        ''' <summary>Liquefaction at point q: Idriss and Boulanger (2004) CRR from SPT or CPT,
        ''' Seed and Idriss CSR. Returns True when the point is taken as liquefied.</summary>
        Private Shared Function Liquefazione(ByVal dp As GeoDatiPalo, ByVal q As GeoDatiPalo.Punto, ByVal oc As OpzCalcolo) As Boolean
            q.Crr = 0 : q.Csr = 0 : q.FsLiq = Double.PositiveInfinity
            If Not oc.UsaOpzSisma OrElse oc.OpzSisma Is Nothing Then Return False
            Dim os As OpzSisma = oc.OpzSisma
            If os.LiquMetodo = Geo.MCalLiquefazione.Assente Then Return False
            If q.Terra Is Nothing OrElse Not q.Terra.Liquef OrElse q.U <= 0 OrElse q.S1v <= 0 Then Return False
            Dim prof As Double = dp.Profondita(q.Z)
            If os.LiquZmax > 0 AndAlso prof > os.LiquZmax Then Return False
            If os.LiquMetodo = Geo.MCalLiquefazione.Semplificato Then
                q.FsLiq = 0 : Return True
            End If
            Dim a As Double = os.Amaxs
            If a > 50 Then a /= 981 Else If a > 3 Then a /= 9.81
            Dim zm As Double = prof / 100
            Dim rd As Double = If(zm <= 9.15, 1 - 0.00765 * zm, 1.174 - 0.0267 * zm)
            Dim msf As Double = If(os.Mw > 0, Math.Min(1.8, 10 ^ 2.24 / os.Mw ^ 2.56), 1)
            q.Csr = 0.65 * a * q.Sv / q.S1v * Math.Max(0.5, rd) / msf
            Dim cn As Double = Math.Min(1.7, Math.Sqrt(Pa / q.S1v))
            If dp.ProvaSPTNumero > 0 AndAlso (os.LiquIdriBouCrrdaSpt OrElse dp.ProvaCPTNumero = 0) Then
                Dim n As Double = Math.Min(37, dp.NSpt(q.Z) * cn)
                q.Crr = Math.Exp(n / 14.1 + (n / 126) ^ 2 - (n / 23.6) ^ 3 + (n / 25.4) ^ 4 - 2.8)
            ElseIf dp.ProvaCPTNumero > 0 Then
                Dim qn As Double = Math.Min(211, dp.QcCpt(q.Z) / Pa * cn)
                q.Crr = Math.Exp(qn / 540 + (qn / 67) ^ 2 - (qn / 80) ^ 3 + (qn / 114) ^ 4 - 3)
            Else
                Return False
            End If
            q.FsLiq = If(q.Csr > 0, q.Crr / q.Csr, Double.PositiveInfinity)
            Return q.FsLiq < os.LiquFsmin
        End Function

        ''' <summary>Design capacities of the pile for the options of one load case.</summary>
        Public Shared Sub CalcolaPortate(ByVal dp As GeoDatiPalo, ByVal imqb As IList(Of GeoPaloInsMetQb), ByVal imqs As IList(Of GeoPaloInsMetQs),
                                         ByVal imra As IList(Of GeoPaloInsMetRa), ByVal imks As IList(Of GeoPaloInsMetKs), ByVal imtr As IList(Of GeoPaloInsMetTr),
                                         ByVal ocal As OpzCalcolo, ByVal orel As OpzRelazione, ByVal eer As IErrAscoltatoreEsteso)
            If dp Is Nothing OrElse dp.P.Count = 0 Then Return
            If ocal Is Nothing Then ocal = New OpzCalcolo
            Dim po As GeoPortate = dp.Portate
            ' Each case starts from zero: the same pile data serve every load case.
            po.Azzera(If(dp.Sond Is Nothing, 0, dp.Sond.StrNumero), dp.P.Count)
            Dim nst As Integer = po.StNumero
            Dim modo As Geo.ModEsecPalo = dp.Palo.Tipo
            Dim fp As Geo.FsPalo = If(ocal.UsaFsPalo AndAlso ocal.FsPalo IsNot Nothing, ocal.FsPalo, Geo.FsPalo.Unitari())
            Dim csi As Double = If(ocal.UsaFsProve AndAlso ocal.FsProve IsNot Nothing, ocal.FsProve.Csi(dp.ProvaSPTNumero + dp.ProvaCPTNumero), 1)
            Dim d As Double = dp.Palo.Diametro()
            Dim db As Double = dp.Palo.QbDiametro() : If db <= 0 Then db = d
            Dim l As Double = dp.Palo.Lunghezza
            Dim ktr As Double = If(ocal.QsCoeffTraz > 0, ocal.QsCoeffTraz, 1)
            Dim pars(dp.P.Count - 1) As Par
            Dim nks(nst - 1) As Integer

            ' Values at the points.
            For i = 0 To dp.P.Count - 1
                Dim q = dp.P(i)
                po.Fsc(i) = 0 : po.Fst(i) = 0 : po.Plc(i) = 0 : po.Kso_(i) = 0
                If q.Terra Is Nothing OrElse q.Strato < 0 Then Continue For
                Dim r As Par = Parametri(dp, q, ocal)
                pars(i) = r
                Dim liq As Boolean = Liquefazione(dp, q, ocal)
                If Not q.NelPalo OrElse liq Then Continue For
                Dim ims = Elem(imqs, q.Strato)
                If ims IsNot Nothing Then
                    po.Fsc(i) = Math.Max(0, Combina(ims.Attivi(), Function(m) FsMetodo(m, ims, dp, q, r, d)))
                    If ims.MetAssegnatoAttivo AndAlso ims.Attivi().Count = 1 Then
                        po.Fst(i) = ims.MetAssegnatoDati.AttritoTrazLim
                    Else
                        po.Fst(i) = po.Fsc(i) * ktr
                    End If
                End If
                Dim imt = Elem(imtr, q.Strato)
                If imt IsNot Nothing Then po.Plc(i) = Math.Max(0, Combina(imt.Attivi(), Function(m) PlMetodo(m, imt, r, d)))
                Dim imk = Elem(imks, q.Strato)
                If imk IsNot Nothing Then po.Kso_(i) = Math.Max(0, Combina(imk.Attivi(), Function(m) KsMetodo(m, imk, r, d, l)))
            Next

            ' Integration along the pile, layer by layer (trapezoids on consecutive points of the
            ' same layer).
            Dim gs As Double = If(fp.GammaS(modo) > 0, fp.GammaS(modo), 1)
            Dim gst As Double = If(fp.GammaSt(modo) > 0, fp.GammaSt(modo), 1)
            Dim gtr As Double = If(fp.GammaTr(modo) > 0, fp.GammaTr(modo), 1)
            Dim pu As New List(Of Double), sp As New List(Of Double)
            For i = 0 To dp.P.Count - 2
                Dim a = dp.P(i), b = dp.P(i + 1)
                If Not (a.NelPalo AndAlso b.NelPalo) OrElse a.Strato < 0 OrElse a.Strato <> b.Strato Then Continue For
                Dim ds As Double = b.S - a.S
                If ds <= 0 Then Continue For
                Dim ist As Integer = a.Strato
                po.QscP(ist) += 0.5 * (po.Fsc(i) * a.DQsc + po.Fsc(i + 1) * b.DQsc) * Math.PI * ds
                po.QstP(ist) += 0.5 * (po.Fst(i) * a.DQst + po.Fst(i + 1) * b.DQst) * Math.PI * ds
                po.TrcP(ist) += 0.5 * (po.Plc(i) * a.DPl + po.Plc(i + 1) * b.DPl) * ds
            Next
            For ist = 0 To nst - 1
                po.QscP(ist) /= gs * csi
                po.QstP(ist) /= gst * csi
                po.TrcP(ist) /= gtr * csi
                po.Qsc += po.QscP(ist) : po.Qst += po.QstP(ist)
                Dim t As GeoTerreno = dp.StTerreno(ist)
                po.SDcP(ist) = ocal.SDs(t, modo) : po.SDtP(ist) = po.SDcP(ist)
                Dim ims = Elem(imqs, ist)
                If ims IsNot Nothing AndAlso ims.MetAssegnatoAttivo Then
                    If ims.MetAssegnatoDati.RapportoSDCompLim > 0 Then po.SDcP(ist) = ims.MetAssegnatoDati.RapportoSDCompLim
                    If ims.MetAssegnatoDati.RapportoSDTrazLim > 0 Then po.SDtP(ist) = ims.MetAssegnatoDati.RapportoSDTrazLim
                End If
                ' Mean subgrade modulus of the layer along the pile.
                Dim k0 As Integer = dp.StQc0(ist), k1 As Integer = dp.StQc1(ist)
                If k0 >= 0 Then
                    Dim s As Double = 0
                    For k = k0 To k1 : s += po.Kso_(k) : Next
                    po.KsoM(ist) = s / (k1 - k0 + 1)
                End If
            Next
            Dim nin As Integer = 0, sk As Double = 0
            For i = 0 To dp.P.Count - 1
                If dp.P(i).NelPalo AndAlso dp.P(i).Strato >= 0 Then sk += po.Kso_(i) : nin += 1
            Next
            po.Kso = If(nin > 0, sk / nin, 0)

            ' Base.
            Dim gb As Double = If(fp.GammaB(modo) > 0, fp.GammaB(modo), 1)
            Dim ipb As Integer = dp.PaQc1
            Dim qbl As Double = 0
            If ipb >= 0 AndAlso pars(ipb) IsNot Nothing Then
                ' The base belongs to the layer the pile ends in (the upper side of a boundary).
                Dim q = dp.P(ipb)
                Dim imb = Elem(imqb, q.Strato)
                If imb IsNot Nothing AndAlso Not (q.FsLiq < ocal.OpzSisma.LiquFsmin AndAlso ocal.UsaOpzSisma) Then
                    qbl = Math.Max(0, Combina(imb.Attivi(), Function(m) QbMetodo(m, imb, dp, q, pars(ipb), db, ocal)))
                End If
                po.QbSDc = ocal.SDb(q.Terra, modo)
                If imb IsNot Nothing AndAlso imb.MetAssegnatoAttivo Then
                    With imb.MetAssegnatoDati
                        Dim sd As Double
                        Select Case modo
                            Case Geo.ModEsecPalo.Infisso, Geo.ModEsecPalo.Avvitato : sd = .RapportoSDLimInf
                            Case Geo.ModEsecPalo.Trivellato : sd = .RapportoSDLimTri
                            Case Geo.ModEsecPalo.ElicaContinua : sd = .RapportoSDLimEli
                            Case Else : sd = .RapportoSDLimMic
                        End Select
                        If sd > 0 Then po.QbSDc = sd
                    End With
                End If
            End If
            po.Qbc = qbl * Math.PI * db * db / 4 / (gb * csi)

            ' Compression enlargements: base resistance on their annulus.
            For k = 0 To dp.Palo.QaacNum - 1
                Dim iq As Integer = PuntoVicino(dp, dp.Palo.QaacZ(k))
                If iq < 0 OrElse pars(iq) Is Nothing Then Continue For
                Dim imb = Elem(imqb, dp.P(iq).Strato)
                If imb Is Nothing Then Continue For
                Dim qa As Double = Math.Max(0, Combina(imb.Attivi(), Function(m) QbMetodo(m, imb, dp, dp.P(iq), pars(iq), db, ocal)))
                Dim de As Double = dp.Palo.QaacDe(k), di As Double = dp.Palo.QaacDi(k)
                po.Qbc += qa * Math.PI * Math.Max(0, de * de - di * di) / 4 / (gb * csi)
            Next

            ' Tension enlargements: uplift resistance.
            Dim ganc As Double = 1, csia As Double = 1
            If ocal.UsaFsAncoraggio AndAlso ocal.FsAncoraggio IsNot Nothing AndAlso ocal.FsAncoraggio.GammaRap > 0 Then ganc = ocal.FsAncoraggio.GammaRap
            If ocal.UsaFsProveAncoraggio AndAlso ocal.FsProveAncoraggio IsNot Nothing Then csia = ocal.FsProveAncoraggio.Csi(dp.ProvaSPTNumero + dp.ProvaCPTNumero)
            For k = 0 To dp.Palo.QaatNum - 1
                Dim iq As Integer = PuntoVicino(dp, dp.Palo.QaatZ(k))
                If iq < 0 OrElse pars(iq) Is Nothing Then Continue For
                Dim imr = Elem(imra, dp.P(iq).Strato)
                If imr Is Nothing Then Continue For
                po.Rat += Sollevamento(imr, dp, dp.P(iq), pars(iq), dp.Palo.QaatDe(k), dp.Palo.QaatDi(k)) / (ganc * csia)
                ' Displacement that mobilises the uplift: the assigned ratio of the plate diameter, or
                ' that of the base.
                Dim sda As Double = If(imr.MetAttivo = Geo.MCalPaloRa.ALL_assegnato AndAlso imr.MetAssegnatoDati.RapportoSDLim > 0,
                                       imr.MetAssegnatoDati.RapportoSDLim * dp.Palo.QaatDe(k), po.QbSDc * db)
                po.RatS = Math.Max(po.RatS, sda)
            Next

            po.Qtc = po.Qbc + po.Qsc
            po.Qtt = po.Qst + po.Rat

            ' Lateral resistance of the rigid pile: pure translation (fixed head) and rotation
            ' about the point where the moment of the soil reactions about the head vanishes
            ' (free head, Brinch Hansen).
            For i = 0 To dp.P.Count - 1
                If dp.P(i).NelPalo AndAlso dp.P(i).Strato >= 0 Then pu.Add(po.Plc(i) * dp.P(i).DPl / (gtr * csi)) : sp.Add(dp.P(i).S)
            Next
            po.TrcTrasl = po.TrcP.Sum()
            po.TrcRotaz = RotazioneRigida(pu, sp)

            If orel IsNot Nothing AndAlso orel.Relazione IsNot Nothing Then
                Dim t As New RelEParagrafo(orel.Relazione)
                Dim f As Func(Of Double, String) = Function(v) RelUnita.Numero(v, UMisConvenzioni.Tipologia.Forza, orel.UMConvenzioni, UMis.OpzTesto.Predefinito)
                t.Inserisci(String.Format("Capacità portante di progetto: base Qb = {0}, laterale a compressione Qs = {1}, laterale a trazione Qst = {2}, " &
                                          "totale a compressione {3}, totale a trazione {4}; resistenza trasversale {5} (testa impedita) e {6} (testa libera).",
                                          f(po.Qbc), f(po.Qsc), f(po.Qst), f(po.Qtc), f(po.Qtt), f(po.TrcTrasl), f(po.TrcRotaz)))
            End If
        End Sub

        Private Shared Function PuntoVicino(ByVal dp As GeoDatiPalo, ByVal s As Double) As Integer
            Dim best As Integer = -1, dmin As Double = Double.MaxValue
            For i = 0 To dp.P.Count - 1
                If Not dp.P(i).NelPalo Then Continue For
                Dim dd As Double = Math.Abs(dp.P(i).S - Math.Abs(s))
                If dd < dmin Then dmin = dd : best = i
            Next
            Return best
        End Function

        ''' <summary>Uplift of the pile's base taken as an anchor plate at the tip, by the set imr: what the
        ''' Ra sheet shows (as Rat) for a pile without tension enlargements.</summary>
        Friend Shared Sub AncoraggioBase(ByVal dp As GeoDatiPalo, ByVal imr As GeoPaloInsMetRa, ByVal ocal As OpzCalcolo)
            Dim ipb As Integer = dp.PaQc1
            If ipb < 0 OrElse dp.P(ipb).Terra Is Nothing Then Return
            dp.Portate.Rat = Sollevamento(imr, dp, dp.P(ipb), Parametri(dp, dp.P(ipb), ocal), dp.Palo.QbDiametro(), 0)
        End Sub

        ''' <summary>Uplift of a plate of diameter de (shaft di) at point q.</summary>
        Private Shared Function Sollevamento(ByVal imr As GeoPaloInsMetRa, ByVal dp As GeoDatiPalo, ByVal q As GeoDatiPalo.Punto, ByVal r As Par,
                                             ByVal de As Double, ByVal di As Double) As Double
            Dim h As Double = r.Prof
            Dim area As Double = Math.PI * Math.Max(0, de * de - di * di) / 4
            Dim g As Double = If(h > 0, r.S1v / h, 0)
            Select Case imr.MetAttivo
                Case Geo.MCalPaloRa.ALL_assegnato
                    Return imr.MetAssegnatoDati.ResistenzaLim * area
                Case Geo.MCalPaloRa.Coesivo
                    Return (Math.Min(9, 1.2 * h / Math.Max(de, 0.0001)) * r.Su + r.Sv) * area
                Case Geo.MCalPaloRa.ALL_meyerhof_adams
                    ' Meyerhof and Adams (1968), Ku = 0.9: Qu = pi c D H + s pi/2 g D H^2 Ku tan(fi) + W
                    ' down to the critical depth Hc = MetNu0Coeff D; deeper, the friction term
                    ' takes (2 H - Hc) Hc in place of H^2 and s = 1 + 0.2 Hc/D.
                    Dim hc As Double = If(imr.MetMeyerhofAdamsDati.MetNu0Coeff > 0, Math.Min(h, imr.MetMeyerhofAdamsDati.MetNu0Coeff * de), h)
                    Dim sf As Double = Math.Min(1 + 0.2 * hc / Math.Max(de, 0.0001), 3)
                    Return Math.PI * r.C * de * h + sf * Math.PI / 2 * g * de * (2 * h - hc) * hc * 0.9 * Math.Tan(r.Fi) + g * area * h
                Case Geo.MCalPaloRa.ALL_ghaly_hanna
                    ' Ghaly and Hanna: weight of the truncated cone of soil lifted, with its side at fi/2.
                    With imr.MetGhalyDati
                        Dim fi As Double = r.Fi
                        If .MetFi = GeoPaloMetRaGhaly.MetodoFi.Assegna AndAlso .MetFi0Fi > 0 Then fi = .MetFi0Fi * Math.PI / 180
                        If .MetFi = GeoPaloMetRaGhaly.MetodoFi.Nspt_meyerhof AndAlso r.N > 0 Then fi = (27.1 + 0.3 * r.N - 0.00054 * r.N * r.N) * Math.PI / 180
                        If .MetFi = GeoPaloMetRaGhaly.MetodoFi.Schmertmann Then
                            ' Schmertmann: fi = 28 + 0.14 Dr(%), Dr the assigned density class or,
                            ' with MetDr = NSPT_meyerhof, Dr = 21 sqrt(N / (sigma'v + 0.7)) (kg/cm2).
                            Dim dr As Double
                            If .MetDr = GeoPaloMetRaGhaly.MetodoDr.NSPT_meyerhof Then
                                dr = If(r.N > 0, Math.Min(100, 21 * Math.Sqrt(r.N / (r.S1v + 0.7))), 0)
                            Else
                                Select Case .MetDr0Addensamento
                                    Case Geo.DrAddensamento.addensamento_poco : dr = 25
                                    Case Geo.DrAddensamento.addensamento_medio : dr = 50
                                    Case Geo.DrAddensamento.addensamento_molto : dr = 80
                                End Select
                            End If
                            If dr > 0 Then fi = (28 + 0.14 * dr) * Math.PI / 180
                        End If
                        Dim gg As Double = If(.MetGd = GeoPaloMetRaGhaly.MetodoGd.Nulla AndAlso .MetGd0Gd > 0, .MetGd0Gd, g)
                        Dim r1 As Double = de / 2, r2 As Double = de / 2 + h * Math.Tan(fi / 2)
                        Return gg * Math.PI * h / 3 * (r1 * r1 + r1 * r2 + r2 * r2)
                    End With
            End Select
            Return 0
        End Function

        ''' <summary>Head force that turns a rigid pile about the point where the moments of the
        ''' resisting pressures about the head balance.</summary>
        Private Shared Function RotazioneRigida(ByVal pu As List(Of Double), ByVal s As List(Of Double)) As Double
            If pu.Count < 2 Then Return 0
            Dim best As Double = 0, mbest As Double = Double.MaxValue
            Dim n As Integer = 200
            Dim l As Double = s(s.Count - 1) - s(0)
            If l <= 0 Then Return 0
            For k = 1 To n - 1
                Dim zr As Double = s(0) + l * k / n
                Dim f As Double = 0, m As Double = 0
                For i = 0 To pu.Count - 2
                    Dim ds As Double = s(i + 1) - s(i)
                    If ds <= 0 Then Continue For
                    Dim sm As Double = 0.5 * (s(i) + s(i + 1)), pm As Double = 0.5 * (pu(i) + pu(i + 1))
                    Dim sg As Double = If(sm < zr, 1, -1)
                    f += sg * pm * ds : m += sg * pm * ds * (sm - s(0))
                Next
                If Math.Abs(m) < mbest Then mbest = Math.Abs(m) : best = f
            Next
            Return Math.Max(0, best)
        End Function

        ''' <summary>Load-settlement curve: each layer's shaft and the base are elastic-perfectly
        ''' plastic, fully mobilised at their settlement-over-diameter ratio.</summary>
        Public Shared Sub CalcolaCurvaDiMobilitazione(ByVal dp As GeoDatiPalo, ByVal imqb As IList(Of GeoPaloInsMetQb), ByVal imqs As IList(Of GeoPaloInsMetQs),
                                                      ByVal imra As IList(Of GeoPaloInsMetRa), ByVal ocal As OpzCalcolo, ByVal orel As OpzRelazione, ByVal eer As IErrAscoltatoreEsteso)
            Dim c As New MatFunLineaSpezzata
            dp.CurvaDiMobilitazione.Curva = c
            Dim po As GeoPortate = dp.Portate
            If dp.P.Count = 0 OrElse po.StNumero = 0 Then Return
            Dim d As Double = dp.Palo.Diametro()
            Dim db As Double = dp.Palo.QbDiametro() : If db <= 0 Then db = d
            Dim sdb As Double = Math.Max(po.QbSDc * db, 0.000001)
            Dim sdsMax As Double = 0
            For ist = 0 To po.StNumero - 1 : sdsMax = Math.Max(sdsMax, po.SDcP(ist) * d) : Next
            Dim wmax As Double = Math.Max(sdb, sdsMax) * 1.5
            If wmax <= 0 Then wmax = 0.1 * db
            Dim nc As Func(Of Double, Double) = Function(w) Fusto(po.Qbc * Math.Min(1, w / sdb), po.QscP, po.SDcP, d, w)
            Dim nt As Func(Of Double, Double) = Function(w) Fusto(po.Rat * Math.Min(1, w / Math.Max(If(po.RatS > 0, po.RatS, sdb), 0.000001)), po.QstP, po.SDtP, d, w)
            If po.RatS > 0 Then wmax = Math.Max(wmax, 1.5 * po.RatS)
            Dim ws As New List(Of Double) From {wmax, sdb, sdsMax, po.RatS, 0.5 * Math.Min(sdb, If(sdsMax > 0, sdsMax, sdb)), 0.25 * sdb, 0.75 * sdb}
            ws = ws.Where(Function(w) w > 0).Distinct().OrderByDescending(Function(w) w).Take(8).ToList()
            For Each w In ws
                c.PuntoAggiungi(-w, -nc(w))
            Next
            c.PuntoAggiungi(0, 0)
            For Each w In ws.OrderBy(Function(x) x).ToList()
                c.PuntoAggiungi(w, nt(w))
            Next
        End Sub
        ''' <summary>n plus the layers' shaft resistances qp mobilised at settlement w, each fully at sdp times d.</summary>
        Private Shared Function Fusto(ByVal n As Double, ByVal qp As Double(), ByVal sdp As Double(), ByVal d As Double, ByVal w As Double) As Double
            For ist = 0 To qp.Length - 1
                n += qp(ist) * Math.Min(1, w / Math.Max(sdp(ist) * d, 0.000001))
            Next
            Return n
        End Function

        '=== Active methods and their names
        Private Shared Function StratiDelPalo(ByVal dp As GeoDatiPalo, ByVal n As Integer) As List(Of Integer)
            Dim l As New List(Of Integer)
            For i = 0 To n - 1
                If dp Is Nothing OrElse dp.StQc0(i) >= 0 OrElse dp.P.Count = 0 Then l.Add(i)
            Next
            Return l
        End Function
        ''' <summary>The methods active (attivi of the set of layer i) in the layers of the pile, each once, in order.</summary>
        Private Shared Function Elenco(Of M)(ByVal dp As GeoDatiPalo, ByVal n As Integer, ByVal attivi As Func(Of Integer, IEnumerable(Of KeyValuePair(Of M, Double)))) As M()
            Return StratiDelPalo(dp, n).SelectMany(Function(i) attivi(i).Select(Function(a) a.Key)).Distinct().OrderBy(Function(x) x).ToArray()
        End Function
        Public Shared Function ElencoMetodiAttivi(ByVal dp As GeoDatiPalo, ByVal im As IList(Of GeoPaloInsMetQb)) As Geo.MCalPaloQb()
            Return Elenco(dp, im.Count, Function(i) im(i).Attivi())
        End Function
        Public Shared Function ElencoMetodiAttivi(ByVal dp As GeoDatiPalo, ByVal im As IList(Of GeoPaloInsMetQs)) As Geo.MCalPaloQs()
            Return Elenco(dp, im.Count, Function(i) im(i).Attivi())
        End Function
        Public Shared Function ElencoMetodiAttivi(ByVal dp As GeoDatiPalo, ByVal im As IList(Of GeoPaloInsMetRa)) As Geo.MCalPaloRa()
            Return StratiDelPalo(dp, im.Count).Select(Function(i) im(i).MetAttivo).Where(Function(m) m <> Geo.MCalPaloRa.ALL_nessuno).Distinct().OrderBy(Function(m) m).ToArray()
        End Function
        Public Shared Function ElencoMetodiAttivi(ByVal dp As GeoDatiPalo, ByVal im As IList(Of GeoPaloInsMetKs)) As Geo.MCalPaloKs()
            Return Elenco(dp, im.Count, Function(i) im(i).Attivi())
        End Function
        Public Shared Function ElencoMetodiAttivi(ByVal dp As GeoDatiPalo, ByVal im As IList(Of GeoPaloInsMetTr)) As Geo.MCalPaloTr()
            Return Elenco(dp, im.Count, Function(i) im(i).Attivi())
        End Function

        Public Shared Function QbNome(ByVal m As Geo.MCalPaloQb) As String
            Select Case m
                Case Geo.MCalPaloQb.Assegnato : Return "Assegnata"
                Case Geo.MCalPaloQb.Vesic : Return "Vesic"
                Case Geo.MCalPaloQb.ProvaSPT : Return "Prova SPT"
                Case Geo.MCalPaloQb.ProvaCPT : Return "Prova CPT"
                Case Geo.MCalPaloQb.Jalan : Return "Janbu"
                Case Geo.MCalPaloQb.Reone : Return "Reese e O'Neill"
                Case Geo.MCalPaloQb.Berezantsev : Return "Berezantsev"
                Case Geo.MCalPaloQb.Coesivo : Return "Terreni coesivi"
                Case Geo.MCalPaloQb.AssegnatoIter : Return "Raccomandazioni AGI"
                Case Geo.MCalPaloQb.Roccia : Return "Rocce"
                Case Geo.MCalPaloQb.Avvitato : Return "Pali avvitati"
            End Select
            Return m.ToString()
        End Function
        Public Shared Function QsNome(ByVal m As Geo.MCalPaloQs) As String
            Select Case m
                Case Geo.MCalPaloQs.Assegnato : Return "Assegnata"
                Case Geo.MCalPaloQs.Gen : Return "Generale (K, delta)"
                Case Geo.MCalPaloQs.Kul : Return "Kulhawy"
                Case Geo.MCalPaloQs.Mey : Return "Meyerhof"
                Case Geo.MCalPaloQs.deB : Return "De Beer"
                Case Geo.MCalPaloQs.ReSS : Return "Reese"
                Case Geo.MCalPaloQs.ReON : Return "Reese e O'Neill"
                Case Geo.MCalPaloQs.Mea : Return "Meardi"
                Case Geo.MCalPaloQs.Mal : Return "Metodo alfa"
                Case Geo.MCalPaloQs.Mbe : Return "Metodo beta"
                Case Geo.MCalPaloQs.Bus : Return "Bustamante e Doix"
                Case Geo.MCalPaloQs.Terr : Return "Raccomandazioni AGI"
                Case Geo.MCalPaloQs.Roc : Return "Rocce"
                Case Geo.MCalPaloQs.Avv : Return "Pali avvitati"
            End Select
            Return m.ToString()
        End Function
        Public Shared Function RaNome(ByVal m As Geo.MCalPaloRa) As String
            Select Case m
                Case Geo.MCalPaloRa.ALL_assegnato : Return "Assegnata"
                Case Geo.MCalPaloRa.ALL_meyerhof_adams : Return "Meyerhof e Adams"
                Case Geo.MCalPaloRa.ALL_ghaly_hanna : Return "Ghaly e Hanna"
                Case Geo.MCalPaloRa.Coesivo : Return "Terreni coesivi"
            End Select
            Return "Nessuno"
        End Function
        Public Shared Function KsNome(ByVal m As Geo.MCalPaloKs) As String
            Select Case m
                Case Geo.MCalPaloKs.Assegnato : Return "Assegnato"
                Case Geo.MCalPaloKs.Lineare : Return "Lineare con la profondità"
                Case Geo.MCalPaloKs.PalmerThompson : Return "Palmer e Thompson"
            End Select
            Return m.ToString()
        End Function
        Public Shared Function TrNome(ByVal m As Geo.MCalPaloTr) As String
            Select Case m
                Case Geo.MCalPaloTr.ATM_assegnato : Return "Assegnata"
                Case Geo.MCalPaloTr.ATM_coesivo : Return "Terreni coesivi"
                Case Geo.MCalPaloTr.ATM_brinch_hansen : Return "Brinch Hansen"
                Case Geo.MCalPaloTr.ATM_broms : Return "Broms"
            End Select
            Return m.ToString()
        End Function

        '=== Report text
        Private Shared Sub Scrivi(ByVal orel As OpzRelazione, ByVal titolo As String, ByVal testo As String)
            If orel Is Nothing OrElse orel.Relazione Is Nothing Then Return
            Dim t As New RelETitolo(titolo, 1, orel.Relazione)
            Dim p As New RelEParagrafo(orel.Relazione)
            p.Inserisci(testo)
        End Sub
        Public Shared Sub DescrizioneMetodiQb(ByVal m As Geo.MCalPaloQb(), ByVal orel As OpzRelazione)
            For Each x In m
                Dim t As String
                Select Case x
                    Case Geo.MCalPaloQb.Assegnato : t = "La pressione limite alla base è assegnata dall'utente."
                    Case Geo.MCalPaloQb.Coesivo, Geo.MCalPaloQb.Reone : t = "In condizioni non drenate qb = Nc·cu + σv, con Nc = 9 salvo diversa assegnazione."
                    Case Geo.MCalPaloQb.ProvaSPT : t = "Da prove SPT (Meyerhof): qb = 4·N per pali infissi, 1.2·N per pali trivellati [kg/cm²]."
                    Case Geo.MCalPaloQb.ProvaCPT : t = "Da prove CPT: qb = kc·qc medio nell'intorno della punta (Bustamante e Gianeselli)."
                    Case Geo.MCalPaloQb.Roccia : t = "In roccia qb è proporzionale alla resistenza a compressione monoassiale qu (Zhang e Einstein in mancanza di un rapporto assegnato)."
                    Case Else : t = "In condizioni drenate qb = Nq·σ'v + Nc·c, con σ'v limitata alla profondità critica e Nq secondo il metodo indicato."
                End Select
                Scrivi(orel, "Portata di base: " & QbNome(x), t)
            Next
        End Sub
        Public Shared Sub DescrizioneMetodiQs(ByVal m As Geo.MCalPaloQs(), ByVal orel As OpzRelazione)
            For Each x In m
                Dim t As String
                Select Case x
                    Case Geo.MCalPaloQs.Assegnato : t = "L'attrito laterale limite è assegnato dall'utente."
                    Case Geo.MCalPaloQs.Mal : t = "Metodo alfa: fs = α·cu in condizioni non drenate."
                    Case Geo.MCalPaloQs.Bus : t = "Bustamante e Doix: fs dai valori di NSPT o cu, sul diametro del bulbo iniettato."
                    Case Geo.MCalPaloQs.Roc : t = "In roccia fs è proporzionale a qu (Rowe e Armitage in mancanza di un rapporto assegnato)."
                    Case Else : t = "In condizioni drenate fs = K·σ'v·tan(δ); in condizioni non drenate fs = α·cu."
                End Select
                Scrivi(orel, "Portata laterale: " & QsNome(x), t)
            Next
        End Sub
        Public Shared Sub DescrizioneMetodiRa(ByVal m As Geo.MCalPaloRa(), ByVal orel As OpzRelazione)
            For Each x In m
                Scrivi(orel, "Resistenza a sfilamento degli allargamenti: " & RaNome(x), "La resistenza a trazione degli allargamenti è calcolata come sollevamento di una piastra alla profondità dell'allargamento.")
            Next
        End Sub
        Public Shared Sub DescrizioneMetodiKs(ByVal m As Geo.MCalPaloKs(), ByVal orel As OpzRelazione)
            For Each x In m
                Scrivi(orel, "Modulo di reazione orizzontale: " & KsNome(x), "Il terreno attorno al palo è schematizzato con molle orizzontali indipendenti (Winkler).")
            Next
        End Sub
        Public Shared Sub DescrizioneMetodiTr(ByVal m As Geo.MCalPaloTr(), ByVal orel As OpzRelazione)
            For Each x In m
                Scrivi(orel, "Resistenza trasversale: " & TrNome(x), "La resistenza trasversale è ottenuta integrando la pressione limite laterale lungo il palo rigido, in traslazione (testa impedita) e in rotazione (testa libera).")
            Next
        End Sub
        Public Shared Sub DescrizioneCoeffSicurezza(ByVal ocal As OpzCalcolo, ByVal orel As OpzRelazione, ByVal ancoraggi As Boolean)
            If orel Is Nothing OrElse orel.Relazione Is Nothing OrElse ocal Is Nothing Then Return
            Dim p As New RelEParagrafo(orel.Relazione)
            If ocal.UsaFsPalo AndAlso ocal.FsPalo IsNot Nothing Then
                Dim f = ocal.FsPalo
                p.Inserisci(String.Format("Coefficienti parziali sulle resistenze (infissi/trivellati/elica): base {0:N2}/{1:N2}/{2:N2}, laterale {3:N2}/{4:N2}/{5:N2}, trazione {6:N2}, trasversale {7:N2}. ",
                    f.GammaB(Geo.ModEsecPalo.Infisso), f.GammaB(Geo.ModEsecPalo.Trivellato), f.GammaB(Geo.ModEsecPalo.ElicaContinua),
                    f.GammaS(Geo.ModEsecPalo.Infisso), f.GammaS(Geo.ModEsecPalo.Trivellato), f.GammaS(Geo.ModEsecPalo.ElicaContinua),
                    f.GammaSt(Geo.ModEsecPalo.Trivellato), f.GammaTr(Geo.ModEsecPalo.Trivellato)))
            Else
                p.Inserisci("Resistenze senza coefficienti parziali. ")
            End If
            If ocal.UsaFsTerreno AndAlso ocal.FsTerreno IsNot Nothing Then
                p.Inserisci(String.Format("Coefficienti sui parametri del terreno: tan(φ) {0:N2}, c {1:N2}, cu {2:N2}, qu {3:N2}. ",
                    ocal.FsTerreno.GammaFi, ocal.FsTerreno.GammaCoe, ocal.FsTerreno.GammaSu, ocal.FsTerreno.GammaQu))
            End If
            If ocal.UsaFsProve AndAlso ocal.FsProve IsNot Nothing AndAlso ocal.FsProve.NumeroCoppie > 0 Then
                p.Inserisci(String.Format("Fattori di correlazione ξ3 = {0:N2}, ξ4 = {1:N2}. ", ocal.FsProve.CsiMed(0), ocal.FsProve.CsiMin(0)))
            End If
            If ancoraggi AndAlso ocal.UsaFsAncoraggio AndAlso ocal.FsAncoraggio IsNot Nothing Then
                p.Inserisci(String.Format("Coefficienti sugli ancoraggi: permanenti {0:N2}, temporanei {1:N2}.", ocal.FsAncoraggio.GammaRap, ocal.FsAncoraggio.GammaRat))
            End If
        End Sub
    End Class
End Namespace
