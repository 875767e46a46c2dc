' Stand-in for the maker's geotechnical library: the data of every pile calculation method
' (GeoPaloMet*) and the per-layer sets of methods for base (Qb), shaft (Qs), uplift of the
' enlargements (Ra), horizontal reaction (Ks) and lateral resistance (Tr). Each set says which
' methods are active and their combination coefficient; GeoPalo computes with them.
Namespace OmniaIS

    '=== Base resistance methods
    Public Class GeoPaloMetQbAssegnato
        Public CapPortanteLim As Double
        Public RapportoSDLimInf, RapportoSDLimTri, RapportoSDLimEli, RapportoSDLimMic As Double
    End Class
    Partial Public Class GeoPaloMetQbVesic
        Public Enum MetodoZcSuD
            Assegna = 0
            ZcSuD00375 = 1
        End Enum
        Public Enum MetodoFi
            Nulla = 0
            Assegna = 1
            Nspt_meyerhof = 2
            Schmertmann = 3
        End Enum
        Public MetZcSuD As MetodoZcSuD
        Public MetZcSuD0Rapporto, MetZcSuD1Coef As Double
        Public MetFi As MetodoFi
        Public MetFi0Fi, MetFi1Coef As Double
    End Class
    Partial Public Class GeoPaloMetQbProvaSPT
        Public Enum TipologiaTerreno
            Varia = 0
            Incoerente = 1
            NonCoesivo = 1
            SoloCoesivo = 2
        End Enum
        Public TipoTerreno As TipologiaTerreno
    End Class
    Partial Public Class GeoPaloMetQbProvaCPT
        Public Enum TipologiaTerreno
            Varia = 0
            Incoerente = 1
            NonCoesivo = 1
            SoloCoesivo = 2
        End Enum
        Public TipoTerreno As TipologiaTerreno
        Public NumeroDiametri As Double
    End Class
    Partial Public Class GeoPaloMetQbCoesivo
        Public Enum MetodoNc
            Assegna = 0
            Nc05 = 1
        End Enum
        Public MetNc As MetodoNc
        Public MetNc0Coeff As Double
        Public UsaRc As Boolean
    End Class
    Partial Public Class GeoPaloMetQbAgi
        Public Enum MetodoQb
            Diretto = 0
            Newton = 1
        End Enum
        Public Enum MetodoNqNon
            SabbiaLS1 = 0
            Meyerhof = 1
        End Enum
        Public Enum MetodoNcCoe
            Cu = 0
            Prandt = 1
        End Enum
        Public Enum MetodoZcSuD
            Assegna = 0
            ZcSuD00375 = 1
        End Enum
        Public MetQb As MetodoQb
        Public MetNqNonCoesivo As MetodoNqNon
        Public MetNqCorreggiFi As Boolean
        Public MetNqNonCoesivo0Nq As Double
        Public MetNcCoesivo As MetodoNcCoe
        Public MetNcCoesivo0Nc As Double
        Public MetZcSuD As MetodoZcSuD
        Public MetZcSuD0Rapporto As Double
    End Class
    Partial Public Class GeoPaloMetQbRoccia
        Public Enum MetodoPlQu
            Assegna = 0
            PressMedia = 1
        End Enum
        Public MetPlQu As MetodoPlQu
        Public MetPlQu0Rapporto, MetPlQu1Coef As Double
    End Class
    Partial Public Class GeoPaloMetQbAvvitato
        Public Enum MetodoQb
            Diretto = 0
            Newton = 1
        End Enum
        Public MetQb As MetodoQb
        Public QcMaxNonCoe, NcCoe As Double
    End Class

    '=== Shaft resistance methods
    Public Class GeoPaloMetQsAssegnato
        Public AttritoCompLim, AttritoTrazLim, RapportoSDCompLim, RapportoSDTrazLim As Double
    End Class
    Partial Public Class GeoPaloMetQsGenerale
        Public Enum TipoK
            Assegnato = 0
            DaK0 = 1
        End Enum
        Public Enum TipoDelta
            Assegnato = 0
            DaFi = 1
        End Enum
        Public MetCoefficienteSpinta As TipoK
        Public CoefficienteSpinta As Double
        Public CoefficienteSpintaSuK0Inf, CoefficienteSpintaSuK0Tri As Double
        Public CoefficienteSpintaSuK0ClsPreInf, CoefficienteSpintaSuK0ClsPreTri As Double
        Public CoefficienteSpintaSuK0ClsOpInf, CoefficienteSpintaSuK0ClsOpTri As Double
        Public CoefficienteSpintaSuK0AccInf, CoefficienteSpintaSuK0AccTri As Double
        Public CoefficienteSpintaSuK0LegInf, CoefficienteSpintaSuK0LegTri As Double
        Public CoefficienteSpintaSuK0SpiAccInf, CoefficienteSpintaSuK0SpiAccTri As Double
        Public MetAttritoPaloTerreno As TipoDelta
        Public AttritoPaloTerreno As Double
        Public AttritoPaloTerrenoDaFiInf, AttritoPaloTerrenoDaFiTri As Double
        Public AttritoPaloTerrenoDaFiClsPreInf, AttritoPaloTerrenoDaFiClsPreTri As Double
        Public AttritoPaloTerrenoDaFiClsOpInf, AttritoPaloTerrenoDaFiClsOpTri As Double
        Public AttritoPaloTerrenoDaFiAccInf, AttritoPaloTerrenoDaFiAccTri As Double
        Public AttritoPaloTerrenoDaFiLegInf, AttritoPaloTerrenoDaFiLegTri As Double
        Public AttritoPaloTerrenoDaFiSpiAccInf, AttritoPaloTerrenoDaFiSpiAccTri As Double
        Public RapportoZcDiametro As Double
    End Class
    Partial Public Class GeoPaloMetQsKulhavy
        Public Enum TipoCompattazione
            Assegnata = 0
            Sciolta = 1
            Media = 2
            Densa = 3
        End Enum
        Public DeltaSuFi As Double
        Public Compattazione As TipoCompattazione
        Public KSuK0 As Double
        Public RapportoZcDiametro As Double
    End Class
    Public Class GeoPaloMetQsMeardi
        Public GammaCls, ApprofondimentoMax As Double
    End Class
    Partial Public Class GeoPaloMetQsAlfa
        Public Enum MetodoInfisso
            Assegna = 0
            API = 1
        End Enum
        Public Enum MetodoTrivellato
            Assegna = 0
            FangEllingwood = 1
            Power = 2
            Haimel = 3
        End Enum
        Public MetInfisso As MetodoInfisso
        Public MetTrivellato As MetodoTrivellato
        Public MetInf0Alfa, MetTri0Alfa, MetTri1Coef, MetTri2PressAtm As Double
        Public MetInf2Alfa, MetTri3Alfa, MetInf2AlfaClsPre, MetTri3AlfaClsPre, MetInf2AlfaClsOp, MetTri3AlfaClsOp As Double
        Public MetInf2AlfaAcc, MetTri3AlfaAcc, MetInf2AlfaLeg, MetTri3AlfaLeg, MetInf2AlfaSpiAcc, MetTri3AlfaSpiAcc As Double
    End Class
    Partial Public Class GeoPaloMetQsBeta
        Public Enum MetodoBeta
            Assegna = 0
            K0TanFi = 1
        End Enum
        Public MetBeta As MetodoBeta
        Public MetBeta0Delta, MetBeta0K As Double
    End Class
    Partial Public Class GeoPaloMetQsBustamanteDoix
        Public Enum MetodoQs
            Abachi = 0
            BassaPressione = 1
        End Enum
        Public Enum TipoIniezione
            Tubo21Es6 = 0
            Es2Es4 = 1
        End Enum
        Public CoeffCD As Double
        Public MetQs As MetodoQs
        Public Iniezione As TipoIniezione
        Public BassaPressioneCoeffNspt, BassaPressioneCoeffSu As Double
    End Class
    Partial Public Class GeoPaloMetQsAgi
        Public Enum MetodoQs
            Diretto = 0
            Limitato = 1
        End Enum
        Public Enum MetodoQsCoe
            Alfa = 0
            Cu = 1
        End Enum
        Public Enum MetodoZcSuD
            Assegna = 0
            ZcSuD00375 = 1
        End Enum
        Public MetQs As MetodoQs
        Public CoeffKNonCoesivo As Double
        Public MetQsCoesivo As MetodoQsCoe
        Public MetZcSuD As MetodoZcSuD
        Public MetZcSuD0Rapporto As Double
        Public LimitaQsNonDrenato As Boolean
    End Class
    Partial Public Class GeoPaloMetQsRoccia
        Public Enum MetodoFsMalta
            Nessuno = 0
            Rapporto = 1
        End Enum
        Public Enum MetodoFsRocFra
            Nessuno = 0
            Assegnato = 1
            Ridotto = 2
        End Enum
        Public RapportoFsQu As Double
        Public MetFsMalta As MetodoFsMalta
        Public MetFsMalta1Rapporto, MetFsMalta1ClsFcd As Double
        Public MetFsRocFra As MetodoFsRocFra
        Public MetFsRocFra1Fs, MetFsRocFra2Coef As Double
    End Class
    Partial Public Class GeoPaloMetQsAvvitato
        Public Enum MetodoQs
            Cilindro = 0
            Eliche = 1
        End Enum
        Public Enum MetodoKappaNonCoe
            Assegna = 0
            K0 = 1
        End Enum
        Public Enum MetodoDeltaNonCoe
            Assegna = 0
            Fi = 1
        End Enum
        Public Enum MetodoAlfaCoe
            Assegna = 0
            API = 1
        End Enum
        Public Enum MetodoZcSuD
            Assegna = 0
            ZcSuD00375 = 1
        End Enum
        Public MetQs As MetodoQs
        Public MetKappaAsta, MetKappaSpirale As MetodoKappaNonCoe
        Public CoefKappaAssegnatoAsta, CoefKappaAssegnatoSpirale As Double
        Public MetDeltaAsta, MetDeltaSpirale As MetodoDeltaNonCoe
        Public CoefDeltaAssegnatoAsta, CoefDeltaAssegnatoSpirale As Double
        Public MetAlfaAsta, MetAlfaSpirale As MetodoAlfaCoe
        Public CoefAlfaAssegnatoAsta, CoefAlfaAssegnatoSpirale As Double
        Public MetZcSuD As MetodoZcSuD
        Public MetZcSuD0Rapporto As Double
    End Class

    '=== Uplift of the enlargements
    Public Class GeoPaloMetRaAssegnato
        Public ResistenzaLim, RapportoSDLim As Double
    End Class
    Public Class GeoPaloMetRaMeyerhofAdams
        Public MetNu0Coeff As Double
    End Class
    Partial Public Class GeoPaloMetRaGhaly
        Public Enum MetodoDr
            Nulla = 0
            NSPT_meyerhof = 1
        End Enum
        Public Enum MetodoFi
            Nulla = 0
            Assegna = 1
            Nspt_meyerhof = 2
            Schmertmann = 3
        End Enum
        Public Enum MetodoGd
            Nulla = 0
            dati_trat = 1
        End Enum
        Public MetDr As MetodoDr
        Public MetDr0Addensamento As Geo.DrAddensamento
        Public MetFi As MetodoFi
        Public MetFi0Fi As Double
        Public MetGd As MetodoGd
        Public MetGd0Gd As Double
    End Class

    '=== Lateral resistance
    Public Class GeoPaloMetTrAssegnato
        Public PressioneLim As Double
    End Class
    Public Class GeoPaloMetTrCoesivo
        Public RapportoZcDiametro, CoefResistenza As Double
    End Class
    Partial Public Class GeoPaloMetTrBroms
        Public Enum MetodoPl
            Nulla = 0
            Kp3 = 1
        End Enum
        Public MetPl As MetodoPl
    End Class

    '=== Horizontal reaction
    Public Class GeoPaloMetKsAssegnato
        Public ModuloReaz As Double
    End Class
    Partial Public Class GeoPaloMetKsLineare
        Public Enum MetodoKs
            Manuale = 0
            Formula_mV = 1
        End Enum
        Public MetKs As MetodoKs
        Public TermA, CoeffB, CoeffKi As Double
    End Class
    Partial Public Class GeoPaloMetKsPalmerThompson
        Public Enum MetodoKl
            Manuale = 0
            Formula2_1d1 = 1
        End Enum
        Public Enum MetodoN
            Manuale = 0
            eq1_3b_a = 1
        End Enum
        Public MetKl As MetodoKl
        Public ModuloKl As Double
        Public MetN As MetodoN
        Public EspN As Double
    End Class

    '=== Sets of methods, one per layer
    ''' <summary>Active methods of a set with their coefficients, listed by Metti.</summary>
    Friend NotInheritable Class ListaAttivi(Of M)
        Inherits List(Of KeyValuePair(Of M, Double))
        Friend Sub Metti(ByVal metodo As M, ByVal attivo As Boolean, ByVal coef As Double)
            If attivo Then Add(New KeyValuePair(Of M, Double)(metodo, coef))
        End Sub
    End Class

    Partial Public Class GeoPaloInsMetQb
        Public MetAssegnatoAttivo, MetVesicAttivo, MetProvaSPTAttivo, MetProvaCPTAttivo, MetJamLanAttivo, MetReeseONeillAttivo As Boolean
        Public MetBerezantzevAttivo, MetCoesivoAttivo, MetAgiAttivo, MetRocciaAttivo, MetAvvitatoAttivo As Boolean
        Public MetAssegnatoCoef, MetVesicCoef, MetProvaSPTCoef, MetProvaCPTCoef, MetJamLanCoef, MetReeseONeillCoef As Double
        Public MetBerezantzevCoef, MetCoesivoCoef, MetAgiCoef, MetRocciaCoef, MetAvvitatoCoef As Double
        Public ReadOnly MetAssegnatoDati As New GeoPaloMetQbAssegnato
        Public ReadOnly MetVesicDati As New GeoPaloMetQbVesic
        Public ReadOnly MetProvaSPTDati As New GeoPaloMetQbProvaSPT
        Public ReadOnly MetProvaCPTDati As New GeoPaloMetQbProvaCPT
        Public ReadOnly MetCoesivoDati As New GeoPaloMetQbCoesivo
        Public ReadOnly MetAgiDati As New GeoPaloMetQbAgi
        Public ReadOnly MetRocciaDati As New GeoPaloMetQbRoccia
        Public ReadOnly MetAvvitatoDati As New GeoPaloMetQbAvvitato
        ''' <summary>Active methods with their coefficients.</summary>
        Friend Function Attivi() As List(Of KeyValuePair(Of Geo.MCalPaloQb, Double))
            Dim l As New ListaAttivi(Of Geo.MCalPaloQb)
            l.Metti(Geo.MCalPaloQb.Assegnato, MetAssegnatoAttivo, MetAssegnatoCoef)
            l.Metti(Geo.MCalPaloQb.Vesic, MetVesicAttivo, MetVesicCoef)
            l.Metti(Geo.MCalPaloQb.ProvaSPT, MetProvaSPTAttivo, MetProvaSPTCoef)
            l.Metti(Geo.MCalPaloQb.ProvaCPT, MetProvaCPTAttivo, MetProvaCPTCoef)
            l.Metti(Geo.MCalPaloQb.Jalan, MetJamLanAttivo, MetJamLanCoef)
            l.Metti(Geo.MCalPaloQb.Reone, MetReeseONeillAttivo, MetReeseONeillCoef)
            l.Metti(Geo.MCalPaloQb.Berezantsev, MetBerezantzevAttivo, MetBerezantzevCoef)
            l.Metti(Geo.MCalPaloQb.Coesivo, MetCoesivoAttivo, MetCoesivoCoef)
            l.Metti(Geo.MCalPaloQb.AssegnatoIter, MetAgiAttivo, MetAgiCoef)
            l.Metti(Geo.MCalPaloQb.Roccia, MetRocciaAttivo, MetRocciaCoef)
            l.Metti(Geo.MCalPaloQb.Avvitato, MetAvvitatoAttivo, MetAvvitatoCoef)
            Return l
        End Function
    End Class

    Partial Public Class GeoPaloInsMetQs
        Public MetAssegnatoAttivo, MetGeneraleAttivo, MetKulhavyAttivo, MetMeyerhofAttivo, MetDeBeerAttivo, MetReeseAttivo, MetReeseONeillAttivo As Boolean
        Public MetMeardiAttivo, MetAlfaAttivo, MetBetaAttivo, MetBustamanteDoixAttivo, MetAgiAttivo, MetRocciaAttivo, MetAvvitatoAttivo As Boolean
        Public MetAssegnatoCoef, MetGeneraleCoef, MetKulhavyCoef, MetMeyerhofCoef, MetDeBeerCoef, MetReeseCoef, MetReeseONeillCoef As Double
        Public MetMeardiCoef, MetAlfaCoef, MetBetaCoef, MetBustamanteDoixCoef, MetAgiCoef, MetRocciaCoef, MetAvvitatoCoef As Double
        Public ReadOnly MetAssegnatoDati As New GeoPaloMetQsAssegnato
        Public ReadOnly MetGeneraleDati As New GeoPaloMetQsGenerale
        Public ReadOnly MetKulhavyDati As New GeoPaloMetQsKulhavy
        Public ReadOnly MetMeardiDati As New GeoPaloMetQsMeardi
        Public ReadOnly MetAlfaDati As New GeoPaloMetQsAlfa
        Public ReadOnly MetBetaDati As New GeoPaloMetQsBeta
        Public ReadOnly MetBustamanteDoixDati As New GeoPaloMetQsBustamanteDoix
        Public ReadOnly MetAgiDati As New GeoPaloMetQsAgi
        Public ReadOnly MetRocciaDati As New GeoPaloMetQsRoccia
        Public ReadOnly MetAvvitatoDati As New GeoPaloMetQsAvvitato
        Friend Function Attivi() As List(Of KeyValuePair(Of Geo.MCalPaloQs, Double))
            Dim l As New ListaAttivi(Of Geo.MCalPaloQs)
            l.Metti(Geo.MCalPaloQs.Assegnato, MetAssegnatoAttivo, MetAssegnatoCoef)
            l.Metti(Geo.MCalPaloQs.Gen, MetGeneraleAttivo, MetGeneraleCoef)
            l.Metti(Geo.MCalPaloQs.Kul, MetKulhavyAttivo, MetKulhavyCoef)
            l.Metti(Geo.MCalPaloQs.Mey, MetMeyerhofAttivo, MetMeyerhofCoef)
            l.Metti(Geo.MCalPaloQs.deB, MetDeBeerAttivo, MetDeBeerCoef)
            l.Metti(Geo.MCalPaloQs.ReSS, MetReeseAttivo, MetReeseCoef)
            l.Metti(Geo.MCalPaloQs.ReON, MetReeseONeillAttivo, MetReeseONeillCoef)
            l.Metti(Geo.MCalPaloQs.Mea, MetMeardiAttivo, MetMeardiCoef)
            l.Metti(Geo.MCalPaloQs.Mal, MetAlfaAttivo, MetAlfaCoef)
            l.Metti(Geo.MCalPaloQs.Mbe, MetBetaAttivo, MetBetaCoef)
            l.Metti(Geo.MCalPaloQs.Bus, MetBustamanteDoixAttivo, MetBustamanteDoixCoef)
            l.Metti(Geo.MCalPaloQs.Terr, MetAgiAttivo, MetAgiCoef)
            l.Metti(Geo.MCalPaloQs.Roc, MetRocciaAttivo, MetRocciaCoef)
            l.Metti(Geo.MCalPaloQs.Avv, MetAvvitatoAttivo, MetAvvitatoCoef)
            Return l
        End Function
    End Class

    ''' <summary>One uplift method is chosen per layer.</summary>
    Partial Public Class GeoPaloInsMetRa
        Public MetAttivo As Geo.MCalPaloRa
        Public ReadOnly MetAssegnatoDati As New GeoPaloMetRaAssegnato
        Public ReadOnly MetMeyerhofAdamsDati As New GeoPaloMetRaMeyerhofAdams
        Public ReadOnly MetGhalyDati As New GeoPaloMetRaGhaly
    End Class

    Partial Public Class GeoPaloInsMetKs
        Public MetAssegnatoAttivo, MetLineareAttivo, MetPalmerThompsonAttivo As Boolean
        Public MetAssegnatoCoef, MetLineareCoef, MetPalmerThompsonCoef As Double
        Public ReadOnly MetAssegnatoDati As New GeoPaloMetKsAssegnato
        Public ReadOnly MetLineareDati As New GeoPaloMetKsLineare
        Public ReadOnly MetPalmerThompsonDati As New GeoPaloMetKsPalmerThompson
        Friend Function Attivi() As List(Of KeyValuePair(Of Geo.MCalPaloKs, Double))
            Dim l As New ListaAttivi(Of Geo.MCalPaloKs)
            l.Metti(Geo.MCalPaloKs.Assegnato, MetAssegnatoAttivo, MetAssegnatoCoef)
            l.Metti(Geo.MCalPaloKs.Lineare, MetLineareAttivo, MetLineareCoef)
            l.Metti(Geo.MCalPaloKs.PalmerThompson, MetPalmerThompsonAttivo, MetPalmerThompsonCoef)
            Return l
        End Function
    End Class

    Partial Public Class GeoPaloInsMetTr
        Public MetAssegnatoAttivo, MetCoesivoAttivo, MetBrinchHansenAttivo, MetBromsAttivo As Boolean
        Public MetAssegnatoCoef, MetCoesivoCoef, MetBrinchHansenCoef, MetBromsCoef As Double
        Public ReadOnly MetAssegnatoDati As New GeoPaloMetTrAssegnato
        Public ReadOnly MetCoesivoDati As New GeoPaloMetTrCoesivo
        Public ReadOnly MetBromsDati As New GeoPaloMetTrBroms
        Friend Function Attivi() As List(Of KeyValuePair(Of Geo.MCalPaloTr, Double))
            Dim l As New ListaAttivi(Of Geo.MCalPaloTr)
            l.Metti(Geo.MCalPaloTr.ATM_assegnato, MetAssegnatoAttivo, MetAssegnatoCoef)
            l.Metti(Geo.MCalPaloTr.ATM_coesivo, MetCoesivoAttivo, MetCoesivoCoef)
            l.Metti(Geo.MCalPaloTr.ATM_brinch_hansen, MetBrinchHansenAttivo, MetBrinchHansenCoef)
            l.Metti(Geo.MCalPaloTr.ATM_broms, MetBromsAttivo, MetBromsCoef)
            Return l
        End Function
    End Class
End Namespace
