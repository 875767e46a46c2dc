' Stand-in for the maker's geotechnical library (OmniaIS.Geo): soil and pile enums, the partial
' safety factors (NTC actions, pile resistances, soil parameters, test-count correlation factors,
' anchors) and a few textbook correlations used by the program (Nikolaou kinematic moment, Seed
' equivalent cycles, Randolph pile interaction factors).
Namespace OmniaIS
    Partial Public Class Geo

        ''' <summary>General soil kind. The aliases are the names the program uses for the same kind.</summary>
        Public Enum TipoTerreno
            NonDefinito = 0
            Terreno = 1
            Sciolto = 1
            SU = 1
            TC = 1
            TCoerente = 1
            TerrenoSciolto = 1
            TipoTerrenoCoesivo = 1
            Roccia = 2
            Lapideo = 2
            Roccioso = 2
            TLapideo = 2
            TR = 2
            TerrenoCage = 2
            TipoTerrenoLapideo = 2
        End Enum

        ''' <summary>Pile construction mode: driven, bored, continuous flight auger, micropile, screw pile.</summary>
        Public Enum ModEsecPalo
            Infisso = 0
            Infissi = 0
            Condizione0 = 0
            Trivellato = 1
            Trivellati = 1
            Condizione1 = 1
            ElicaContinua = 2
            Elica = 2
            AElicaContinua = 2
            ACoclea = 2
            Condizione2 = 2
            Micropalo = 3
            Micropali = 3
            Microplalo = 3
            Lubrificato = 3
            Condizione3 = 3
            Avvitato = 4
            Avvitati = 4
            Condizione4 = 4
        End Enum

        ''' <summary>Material of the pile surface in contact with the soil.</summary>
        Public Enum TipoMatAttrito
            Nessuno = 0
            ClsPrefabbricato
            ClsGettatoInOpera
            Acciaio
            Pali_CA_Infissi
            IniezIGU
            IniezIRS
            Trafila
            Trefoli
            Felci
            Allargamento
        End Enum

        Public Enum DrAddensamento
            addensamento_nessuno = 0
            addensamento_poco
            addensamento_medio
            addensamento_molto
        End Enum

        Public Enum TipoFluido
            Acqua = 0
            Altro
        End Enum

        Public Enum Comportamento
            Drenato = 0
            NonDrenato
        End Enum

        Public Enum MCalK0
            KoStandard = 0
        End Enum

        Public Enum MCalMv
            Standard = 0
        End Enum

        ''' <summary>Soil parameter an interpretation chart is asked for.</summary>
        Public Enum Parametro
            gParAbacoCohesivesuv = 0
            gParAbacoUnCoheCoraspSPTsu
        End Enum

        Public Enum MCalLiquefazione
            Assente = 0
            Youd = 1
            Semplificato = 1
            Idriss = 2
            Ordinario = 2
        End Enum

        Public Enum MCalPaloIntCinematica
            NonUsare = 0
            No = 0
            Nessuno = 0
            MetodoV2 = 1
            Calcola = 1
        End Enum

        ''' <summary>Base resistance methods.</summary>
        Public Enum MCalPaloQb
            Nic = -1
            Assegnato = 0
            Vesic
            ProvaSPT
            ProvaCPT
            Jalan
            Reone
            Berezantsev
            Coesivo
            AssegnatoIter
            Roccia
            Avvitato
        End Enum

        ''' <summary>Shaft resistance methods.</summary>
        Public Enum MCalPaloQs
            VandenborschNonCoesivo = -1
            Assegnato = 0
            Gen
            Kul
            Mey
            deB
            ReSS
            ReON
            Mea
            Mal
            Mbe
            Bus
            Terr
            Roc
            Avv
        End Enum

        ''' <summary>Uplift resistance of the tension enlargements.</summary>
        Public Enum MCalPaloRa
            ALL_nessuno = 0
            ALL_assegnato
            ALL_meyerhof_adams
            ALL_ghaly_hanna
            Coesivo
        End Enum

        ''' <summary>Horizontal subgrade reaction methods.</summary>
        Public Enum MCalPaloKs
            Schiel = -1
            Assegnato = 0
            Lineare
            PalmerThompson
        End Enum

        ''' <summary>Lateral resistance methods.</summary>
        Public Enum MCalPaloTr
            Seed = -1
            ATM_assegnato = 0
            ATM_coesivo
            ATM_brinch_hansen
            ATM_broms
        End Enum

        Friend Const NumModi As Integer = 5

        '--------------------------------------------------------------------------------------
        ''' <summary>Partial factors on actions (NTC table 6.2.I).</summary>
        Partial Public Class FsAzioni
            Public GammaG1Fav As Double = 1
            Public GammaG1Sfa As Double = 1
            Public GammaG2Fav As Double = 1
            Public GammaG2Sfa As Double = 1
            Public GammaQiFav As Double = 1
            Public GammaQiSfa As Double = 1
        End Class

        ''' <summary>Partial factors on pile resistances, one value per construction mode
        ''' (base, shaft in compression, shaft in tension, total, transverse).</summary>
        Partial Public Class FsPalo
            Private m_b(NumModi - 1), m_s(NumModi - 1), m_st(NumModi - 1), m_t(NumModi - 1), m_tr(NumModi - 1) As Double
            Public Shared Function Unitari() As FsPalo
                Dim f As New FsPalo
                For i = 0 To NumModi - 1
                    f.m_b(i) = 1 : f.m_s(i) = 1 : f.m_st(i) = 1 : f.m_t(i) = 1 : f.m_tr(i) = 1
                Next
                Return f
            End Function
            Public Sub New()
                For i = 0 To NumModi - 1
                    m_b(i) = 1 : m_s(i) = 1 : m_st(i) = 1 : m_t(i) = 1 : m_tr(i) = 1
                Next
            End Sub
            Public Property GammaB(ByVal m As ModEsecPalo) As Double
                Get
                    Return m_b(m)
                End Get
                Set(ByVal v As Double)
                    m_b(m) = v
                End Set
            End Property
            Public Property GammaS(ByVal m As ModEsecPalo) As Double
                Get
                    Return m_s(m)
                End Get
                Set(ByVal v As Double)
                    m_s(m) = v
                End Set
            End Property
            Public Property GammaSt(ByVal m As ModEsecPalo) As Double
                Get
                    Return m_st(m)
                End Get
                Set(ByVal v As Double)
                    m_st(m) = v
                End Set
            End Property
            Public Property GammaT(ByVal m As ModEsecPalo) As Double
                Get
                    Return m_t(m)
                End Get
                Set(ByVal v As Double)
                    m_t(m) = v
                End Set
            End Property
            Public Property GammaTr(ByVal m As ModEsecPalo) As Double
                Get
                    Return m_tr(m)
                End Get
                Set(ByVal v As Double)
                    m_tr(m) = v
                End Set
            End Property
        End Class

        ''' <summary>Partial factors on the soil parameters (NTC table 6.2.II).</summary>
        Partial Public Class FsTerreno
            Public GammaCoe As Double = 1
            Public GammaFi As Double = 1
            Public GammaSu As Double = 1
            Public GammaQu As Double = 1
            Public GammaGt As Double = 1
            Public Shared Function Unitari() As FsTerreno
                Return New FsTerreno
            End Function
        End Class

        ''' <summary>Correlation factors xi3 (mean) and xi4 (minimum) by number of test verticals
        ''' (NTC table 6.4.IV).</summary>
        Partial Public Class FsProve
            Private m_n As New List(Of Integer)
            Private m_med As New List(Of Double)
            Private m_min As New List(Of Double)
            Public Shared Function Unitari() As FsProve
                Dim f As New FsProve
                f.NumeroCoppie = 1
                f.N(0) = 1 : f.CsiMed(0) = 1 : f.CsiMin(0) = 1
                Return f
            End Function
            Public Property NumeroCoppie As Integer
                Get
                    Return m_n.Count
                End Get
                Set(ByVal v As Integer)
                    While m_n.Count < v : m_n.Add(0) : m_med.Add(1) : m_min.Add(1) : End While
                    While m_n.Count > v : m_n.RemoveAt(m_n.Count - 1) : m_med.RemoveAt(m_med.Count - 1) : m_min.RemoveAt(m_min.Count - 1) : End While
                End Set
            End Property
            Public Property N(ByVal i As Integer) As Integer
                Get
                    Return m_n(i)
                End Get
                Set(ByVal v As Integer)
                    m_n(i) = v
                End Set
            End Property
            Public Property CsiMed(ByVal i As Integer) As Double
                Get
                    Return m_med(i)
                End Get
                Set(ByVal v As Double)
                    m_med(i) = v
                End Set
            End Property
            Public Property CsiMin(ByVal i As Integer) As Double
                Get
                    Return m_min(i)
                End Get
                Set(ByVal v As Double)
                    m_min(i) = v
                End Set
            End Property
            ''' <summary>Factor to divide a resistance by, for nv test verticals: with a single
            ''' estimate the mean and the minimum coincide, so the larger of xi3 and xi4 governs.</summary>
            Friend Function Csi(ByVal nv As Integer) As Double
                If m_n.Count = 0 Then Return 1
                Dim k As Integer = 0
                For i = 0 To m_n.Count - 1
                    If m_n(i) <= Math.Max(nv, 1) Then k = i
                Next
                Dim c As Double = Math.Max(m_med(k), m_min(k))
                Return If(c > 0, c, 1)
            End Function
        End Class

        ''' <summary>Partial factors for anchors: permanent and temporary (NTC table 6.6.I).</summary>
        Partial Public Class FsAncoraggio
            Public GammaRap As Double = 1
            Public GammaRat As Double = 1
            Public Shared Function Unitari() As FsAncoraggio
                Return New FsAncoraggio
            End Function
        End Class

        '--------------------------------------------------------------------------------------
        ''' <summary>Maximum kinematic bending moment at the interface of two layers (Nikolaou et
        ''' al. 2001): M = 0.042 tc d^3 (L/d)^0.3 (Ep/E1)^0.65 (V2/V1)^0.5, tc = a q h.</summary>
        Public Shared Function IcpNikolaouMmax(ByVal ag As Double, ByVal d As Double, ByVal l As Double, ByVal ep As Double, ByVal h As Double,
                                               ByVal e1 As Double, ByVal q As Double, ByVal vs1 As Double, ByVal vs2 As Double) As Double
            If d <= 0 OrElse l <= 0 OrElse e1 <= 0 OrElse vs1 <= 0 OrElse vs2 <= 0 OrElse ep <= 0 Then Return 0
            Dim tc As Double = ag * q * Math.Abs(h)
            Return 0.042 * tc * d ^ 3 * (l / d) ^ 0.3 * (ep / e1) ^ 0.65 * (vs2 / vs1) ^ 0.5
        End Function

        ''' <summary>Equivalent number of uniform cycles for an earthquake of magnitude mw (Seed and
        ''' Idriss table, linearly interpolated).</summary>
        Public Shared Function IcpSeedNceq(ByVal mw As Double) As Double
            Dim m() As Double = {5.25, 6.0, 6.75, 7.5, 8.5}
            Dim n() As Double = {2.5, 5, 10, 15, 26}
            If mw <= m(0) Then Return n(0)
            For i = 1 To m.Length - 1
                If mw <= m(i) Then Return n(i - 1) + (n(i) - n(i - 1)) * (mw - m(i - 1)) / (m(i) - m(i - 1))
            Next
            Return n(n.Length - 1)
        End Function

        ''' <summary>Interaction factor between two floating piles (Randolph and Wroth):
        ''' ln(rm/s)/ln(rm/r0) with rm = 2.5 L (1 - nu), nu = 0.3, raised a little for stiff piles.</summary>
        Public Shared Function PaloAlfaF(ByVal lsud As Double, ByVal ssud As Double, ByVal k As Double) As Double
            If lsud <= 0 OrElse ssud <= 0 Then Return 0
            Dim rm As Double = 2.5 * lsud * 0.7
            If ssud >= rm Then Return 0
            Dim a As Double = Math.Log(rm / ssud) / Math.Log(rm / 0.5)
            If k > 0 Then a *= 1 + 0.05 * Math.Max(0, Math.Log10(k / 100))
            Return Math.Max(0, Math.Min(1, a))
        End Function

        ''' <summary>Interaction factor between two end-bearing piles on a rigid layer: the floating
        ''' value reduced as the load goes to the base.</summary>
        Public Shared Function PaloAlfaE(ByVal lsud As Double, ByVal ssud As Double, ByVal k As Double) As Double
            Dim a As Double = PaloAlfaF(lsud, ssud, k)
            Return a * 0.5 / (1 + 0.02 * lsud)
        End Function

        ''' <summary>Weight between floating (0) and end-bearing (1) behaviour from the ratio of the
        ''' base to the shaft soil modulus.</summary>
        Public Shared Function PaloEffeE(ByVal lsud As Double, ByVal ebsues As Double, ByVal k As Double) As Double
            If ebsues <= 1 Then Return 0
            Dim f As Double = 1 - 1 / Math.Sqrt(ebsues)
            If lsud > 0 Then f *= 1 / (1 + 0.01 * lsud)
            Return Math.Max(0, Math.Min(1, f))
        End Function

    End Class
End Namespace
