' Stand-in for the maker's library (OmniaIS.Muri, OmniaIS.Plinti): the data the retaining-wall and
' pad-footing programs hand over (walls with pile rows, footings with piles, load cases, soils,
' seismic data), read from the exchange file by XmlConv.XmlFileApriOggetto. Lengths cm, forces daN.
Namespace OmniaIS

    ''' <summary>A point of the exchanged drawings.</summary>
    Public Structure EstPunto2d
        Public x As Double
        Public y As Double
    End Structure

End Namespace

Namespace OmniaIS.Muri

    Public Class EstMuriDati
        Public Muro As New EstMuriDatiMuro
        Public Pali As New EstMuriDatiPali
        Public Stratigrafia As New EstMuriDatiStratigrafia
        Public Casi As New EstMuriDatiCasi
        Public NormaNTC08 As New EstMuriDatiNormaNTC08
    End Class

    Public Class EstMuriDatiMuro
        ''' <summary>Ends of the foundation base of the wall (section plane).</summary>
        Public FondPianoPosaPunto0 As EstPunto2d
        Public FondPianoPosaPunto1 As EstPunto2d
    End Class

    Public Class EstMuriDatiFilaPali
        ''' <summary>0, 1, 2: bored concrete piles (2 = ...); 3: micropiles.</summary>
        Public Tipo As Integer
        Public LunghezzaPalo As Double
        Public TipoClsDiametro As Double
        Public TipoMicroDiametroInterno As Double
        Public TipoMicroDiametroEsterno As Double
        Public TipoMicroDiametroPerforazione As Double
        Public DistanzaDaBordo As Double
        Public Scostamento As Double
        Public DistanzaPali As Double
        ''' <summary>Inclination in degrees (sign: towards or away from the wall face).</summary>
        Public Inclinazione As Double
        Public Incernierato As Boolean
    End Class

    ''' <summary>Actions at the head of a pile of a row, in the pile's axes.</summary>
    Public Class EstMuriDatiSollecitazione
        Public Nor As Double
        Public Tag As Double
        Public Mom As Double
    End Class

    Public Class EstMuriDatiPali
        Public FilaDiPali() As EstMuriDatiFilaPali = New EstMuriDatiFilaPali() {}
        ''' <summary>Actions by (row, case).</summary>
        Public Sollecitazioni(,) As EstMuriDatiSollecitazione = New EstMuriDatiSollecitazione(-1, -1) {}

        Public ReadOnly Property NumeroFileDiPali As Integer
            Get
                Return If(FilaDiPali Is Nothing, 0, FilaDiPali.Length)
            End Get
        End Property
    End Class

    Public Class EstMuriDatiStratigrafia
        Public CtlStrati As CtlStratigrafia
        Public CtlProvaSpt As CtlProvaSpt
    End Class

    Public Class EstMuriDatiCaso
        Public Enum TipoCasoNTC08
            slu = 1
            rara = 2
            frequente = 3
            qp = 4
            sld = 5
            slu_geo = 10
        End Enum

        Public Nome As String = String.Empty
        Public Descrizione As String = String.Empty
        Public TipoNTC08 As TipoCasoNTC08 = TipoCasoNTC08.slu
        Public SismaAttivo As Boolean
    End Class

    Public Class EstMuriDatiCasi
        Public Caso() As EstMuriDatiCaso = New EstMuriDatiCaso() {}

        Public ReadOnly Property NumeroCasi As Integer
            Get
                Return If(Caso Is Nothing, 0, Caso.Length)
            End Get
        End Property
    End Class

    Public Class EstMuriDatiNormaNTC08
        ''' <summary>0: approach 1; 1: approach 2.</summary>
        Public Approccio As Integer
        Public SismaLocalita As String = String.Empty
        Public SismaVitaNominale As String = String.Empty
        ''' <summary>"I", "II", "III" or "IV".</summary>
        Public SismaClasseDUso As String = String.Empty
        Public SismaCategoriaTopografica As NorNTC14gen08.CategoriaTopografica
        Public SismaCategoriaSottosuolo As NorNTC14gen08.CategoriaSottosuolo
        ''' <summary>"SLV" or "SLC".</summary>
        Public SismaTipoSlu As String = String.Empty
        Public SismaF0 As Double
        Public SismaAg As Double
    End Class

End Namespace

Namespace OmniaIS.Plinti

    Public Class EstPlintiDati
        Public TipoPalo() As EstPlintiDatiTipoPalo = New EstPlintiDatiTipoPalo() {}
        Public PuntoMaglia() As EstPlintiDatiPuntoMaglia = New EstPlintiDatiPuntoMaglia() {}
        Public PlintoQuadrato() As EstPlintiDatiPlinto = New EstPlintiDatiPlinto() {}
        Public PlintoRettangolare() As EstPlintiDatiPlinto = New EstPlintiDatiPlinto() {}
        Public BicchiereRastremato() As EstPlintiDatiPilastro = New EstPlintiDatiPilastro() {}
        Public PilastroQuadrato() As EstPlintiDatiPilastro = New EstPlintiDatiPilastro() {}
        Public PilastroRettangolare() As EstPlintiDatiPilastro = New EstPlintiDatiPilastro() {}
        Public PilastroCircolare() As EstPlintiDatiPilastro = New EstPlintiDatiPilastro() {}
        Public PilastroFormaLibera() As EstPlintiDatiPilastroLibero = New EstPlintiDatiPilastroLibero() {}
        Public Stratigrafie As New EstPlintiDatiStratigrafie
        Public Caso() As EstPlintiDatiCaso = New EstPlintiDatiCaso() {}
        Public Azioni As New EstPlintiDatiAzioni
        Public NormaNTC08 As New EstPlintiDatiNormaNTC08

        Public ReadOnly Property NumeroTipoPalo As Integer
            Get
                Return Lunghezza(TipoPalo)
            End Get
        End Property
        Public ReadOnly Property NumeroPuntiMaglia As Integer
            Get
                Return Lunghezza(PuntoMaglia)
            End Get
        End Property
        Public ReadOnly Property NumeroBicchieriRastremati As Integer
            Get
                Return Lunghezza(BicchiereRastremato)
            End Get
        End Property
        Public ReadOnly Property NumeroPilastriQuadrati As Integer
            Get
                Return Lunghezza(PilastroQuadrato)
            End Get
        End Property
        Public ReadOnly Property NumeroPilastriRettangolari As Integer
            Get
                Return Lunghezza(PilastroRettangolare)
            End Get
        End Property
        Public ReadOnly Property NumeroPilastriCircolari As Integer
            Get
                Return Lunghezza(PilastroCircolare)
            End Get
        End Property
        Public ReadOnly Property NumeroPilastriFormaLibera As Integer
            Get
                Return Lunghezza(PilastroFormaLibera)
            End Get
        End Property
        Public ReadOnly Property NumeroCasi As Integer
            Get
                Return Lunghezza(Caso)
            End Get
        End Property

        Friend Shared Function Lunghezza(ByVal a As Array) As Integer
            Return If(a Is Nothing, 0, a.Length)
        End Function
    End Class

    Public Class EstPlintiDatiTipoPalo
        ''' <summary>0, 1, 2: bored concrete pile; 3: micropile.</summary>
        Public Tipo As Integer
        Public ClsLung As Double
        Public ClsDiam As Double
        Public AccCopriFerro As Double
        Public AccLongNum As Integer
        Public AccLongFi As Double
        Public AccStaffePasso As Double
        Public AccStaffeFi As Double
    End Class

    Public Class EstPlintiDatiPuntoMaglia
        Public CoordX As Double
        Public CoordY As Double
        Public CoordZ As Double
        ''' <summary>1: square footing; 2: rectangular footing.</summary>
        Public TipoPlinto As Integer
        Public IndicePlinto As Integer
        ''' <summary>Rotation of the footing (radians).</summary>
        Public RotazionePlinto As Double
        ''' <summary>1 tapered socket, 2 square, 3 rectangular, 4 circular, 5 free-shape column.</summary>
        Public TipoPilastro As Integer
        Public IndicePilastro As Integer
        ''' <summary>Rotation of the column (radians).</summary>
        Public RotazionePilastro As Double
        Public IndiceStratigrafia As Integer
    End Class

    Public Class EstPlintiDatiPalo
        Public PaloX As Double
        Public PaloY As Double
        Public PaloTeta As Double
        Public PaloBeta As Double
        ''' <summary>Index of the pile type.</summary>
        Public PuntatPalo As Integer
        Public Incernierato As Boolean
    End Class

    ''' <summary>A footing: sides A, B, pile edge distances C, F, height H (square: Quad*, rectangular: Rett*).</summary>
    Public Class EstPlintiDatiPlinto
        Public QuadA, QuadB, QuadC, QuadF, QuadH As Double
        Public RettA, RettB, RettC, RettF, RettH As Double
        Public DatiPalo() As EstPlintiDatiPalo = New EstPlintiDatiPalo() {}

        Public ReadOnly Property NumeroPali As Integer
            Get
                Return EstPlintiDati.Lunghezza(DatiPalo)
            End Get
        End Property
    End Class

    ''' <summary>A column: sides (Quad*, Rett*, Rastr*) or diameter (CircA).</summary>
    Public Class EstPlintiDatiPilastro
        Public QuadA As Double
        Public RettA, RettB As Double
        Public RastrA, RastrB As Double
        Public CircA As Double
    End Class

    Public Class EstPlintiDatiContorno
        Public Vertice() As EstPunto2d = New EstPunto2d() {}

        Public ReadOnly Property NumVertici As Integer
            Get
                Return EstPlintiDati.Lunghezza(Vertice)
            End Get
        End Property
    End Class

    Public Class EstPlintiDatiPilastroLibero
        Public DatiContorno() As EstPlintiDatiContorno = New EstPlintiDatiContorno() {}

        Public ReadOnly Property NumeroContorni As Integer
            Get
                Return EstPlintiDati.Lunghezza(DatiContorno)
            End Get
        End Property
    End Class

    Public Class EstPlintiDatiStratigrafie
        Public Stratigrafia() As CtlStratigrafia = New CtlStratigrafia() {}
        Public ProvaSPT() As CtlProvaSpt = New CtlProvaSpt() {}
        Public ProvaCPT() As CtlProvaCpt = New CtlProvaCpt() {}
        ''' <summary>Test of each stratigraphy: kind (1 SPT, 2 CPT) and index.</summary>
        Public StrTipoProva() As Integer = New Integer() {}
        Public StrIndiceProva() As Integer = New Integer() {}

        Public ReadOnly Property NumeroStratigrafie As Integer
            Get
                Return EstPlintiDati.Lunghezza(Stratigrafia)
            End Get
        End Property
        Public ReadOnly Property NumeroProveSPT As Integer
            Get
                Return EstPlintiDati.Lunghezza(ProvaSPT)
            End Get
        End Property
        Public ReadOnly Property NumeroProveCPT As Integer
            Get
                Return EstPlintiDati.Lunghezza(ProvaCPT)
            End Get
        End Property
    End Class

    Public Class EstPlintiDatiCaso
        Public Nome As String = String.Empty
        Public Descrizione As String = String.Empty
        ''' <summary>1 SLU, 10 SLU GEO, 5 SLD, 2 rare, 3 frequent, 4 quasi-permanent.</summary>
        Public Tipo As Integer
        Public NumeroQuintetti As Integer = 1
        Public SismaAttivo As Boolean
    End Class

    ''' <summary>Actions at the head of a pile, global axes.</summary>
    Public Class EstPlintiDatiAzionePalo
        Public NorX, NorY, NorZ As Double
        Public MomX, MomY, MomZ As Double
    End Class

    Public Class EstPlintiDatiAzioniCaso
        ''' <summary>Actions by (pile, combination).</summary>
        Public AzioniPalo(,) As EstPlintiDatiAzionePalo = New EstPlintiDatiAzionePalo(-1, -1) {}
    End Class

    Public Class EstPlintiDatiAzioniPunto
        Public AzioniCaso() As EstPlintiDatiAzioniCaso = New EstPlintiDatiAzioniCaso() {}
    End Class

    Public Class EstPlintiDatiAzioni
        Public AzioniPunto() As EstPlintiDatiAzioniPunto = New EstPlintiDatiAzioniPunto() {}
    End Class

    Public Class EstPlintiDatiNormaNTC08
        Public Enum SismaCatTopoNTC08
            ct01 = 1
            ct02
            ct03
            ct04
        End Enum
        Public Enum SismaCatSuoloNTC08
            cs_A = 1
            cs_B
            cs_C
            cs_D
        End Enum

        ''' <summary>0: approach 1; 1: approach 2.</summary>
        Public Approccio As Integer
        Public SismaCategoriaTopografica As SismaCatTopoNTC08 = SismaCatTopoNTC08.ct01
        Public SismaCategoriaSottosuolo As SismaCatSuoloNTC08 = SismaCatSuoloNTC08.cs_A
        Public SismaF0 As Double
        Public SismaAg As Double
    End Class

End Namespace
