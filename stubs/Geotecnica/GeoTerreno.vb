' Stand-in for the maker's geotechnical library: one soil or rock type (strength lists, unit
' weights, moduli), its USCS class and rock class, and the pore fluid.
Namespace OmniaIS

    ''' <summary>Soil class by USCS subgroup, grouped into coarse (non-cohesive), fine (cohesive)
    ''' and organic categories.</summary>
    Partial Public Class GeoClasseTerreno
        Public Enum SUSottoGruppo
            NonDefinito = 0
            GW
            GP
            GM
            GC
            SW
            SP
            SM
            SC
            ML
            CL
            MH
            CH
            OL
            OH
            TerrenoOrganico
            AM = TerrenoOrganico
        End Enum
        Public Enum SUCategoria
            NonDefinito = 0
            NonCoesivo = 1
            Incoerente = 1
            GHIAIA_SABBIA = 1
            Coesivo = 2
            Organico = 3
        End Enum

        Private m_sg As SUSottoGruppo
        Public Sub New(ByVal sg As SUSottoGruppo)
            m_sg = sg
        End Sub
        Public ReadOnly Property Sottogruppo As SUSottoGruppo
            Get
                Return m_sg
            End Get
        End Property
        Public ReadOnly Property Categoria As SUCategoria
            Get
                Return CategoriaDaSottogruppo(m_sg)
            End Get
        End Property
        Public Shared ReadOnly Property ClasseArgillaMedia As GeoClasseTerreno
            Get
                Return New GeoClasseTerreno(SUSottoGruppo.CL)
            End Get
        End Property
        Public Shared ReadOnly Property ClasseSabbiaMedia As GeoClasseTerreno
            Get
                Return New GeoClasseTerreno(SUSottoGruppo.SP)
            End Get
        End Property
        Public Shared Function CategoriaDaSottogruppo(ByVal sg As SUSottoGruppo) As SUCategoria
            Select Case sg
                Case SUSottoGruppo.GW To SUSottoGruppo.SC : Return SUCategoria.NonCoesivo
                Case SUSottoGruppo.ML To SUSottoGruppo.CH : Return SUCategoria.Coesivo
                Case SUSottoGruppo.OL, SUSottoGruppo.OH, SUSottoGruppo.TerrenoOrganico : Return SUCategoria.Organico
            End Select
            Return SUCategoria.NonDefinito
        End Function
        Public Shared Function DescrizioneSottoGruppo(ByVal sg As SUSottoGruppo, ByVal sigla As Boolean) As String
            Dim d As String
            Select Case sg
                Case SUSottoGruppo.GW : d = "Ghiaia ben gradata"
                Case SUSottoGruppo.GP : d = "Ghiaia poco gradata"
                Case SUSottoGruppo.GM : d = "Ghiaia limosa"
                Case SUSottoGruppo.GC : d = "Ghiaia argillosa"
                Case SUSottoGruppo.SW : d = "Sabbia ben gradata"
                Case SUSottoGruppo.SP : d = "Sabbia poco gradata"
                Case SUSottoGruppo.SM : d = "Sabbia limosa"
                Case SUSottoGruppo.SC : d = "Sabbia argillosa"
                Case SUSottoGruppo.ML : d = "Limo di bassa plasticità"
                Case SUSottoGruppo.CL : d = "Argilla di bassa plasticità"
                Case SUSottoGruppo.MH : d = "Limo di alta plasticità"
                Case SUSottoGruppo.CH : d = "Argilla di alta plasticità"
                Case SUSottoGruppo.OL : d = "Limo organico"
                Case SUSottoGruppo.OH : d = "Argilla organica"
                Case SUSottoGruppo.TerrenoOrganico : Return "Terreno organico"
                Case Else : Return "Non definito"
            End Select
            If sigla Then d = String.Format("{0} ({1})", d, sg.ToString())
            Return d
        End Function
    End Class

    ''' <summary>Rock class: strength class (Deere and Miller, A very high to E very low) and
    ''' continuity class (from RQD).</summary>
    Partial Public Class GeoClasseRoccia
        Public Enum CRClasseResistenza
            NonDefinito = 0
            A
            B
            C
            D
            E
        End Enum
        Public Enum CRClasseContinuita
            NonDefinito = 0
            Eccellente
            Buona
            Discreta
            Scadente
            MoltoScadente
        End Enum
        Private m_r As CRClasseResistenza
        Private m_c As CRClasseContinuita
        Public Sub New(ByVal r As CRClasseResistenza, ByVal c As CRClasseContinuita)
            m_r = r : m_c = c
        End Sub
        Public ReadOnly Property ClasseResistenza As CRClasseResistenza
            Get
                Return m_r
            End Get
        End Property
        Public ReadOnly Property ClasseContinuita As CRClasseContinuita
            Get
                Return m_c
            End Get
        End Property
        Public Shared ReadOnly Property ClasseRocciaMediaResistenza As GeoClasseRoccia
            Get
                Return New GeoClasseRoccia(CRClasseResistenza.C, CRClasseContinuita.Discreta)
            End Get
        End Property
        Public Shared Function DescrizioneClasseResistenza(ByVal r As CRClasseResistenza, ByVal sigla As Boolean) As String
            Dim d As String
            Select Case r
                Case CRClasseResistenza.A : d = "Resistenza molto alta (qu > 2000 kg/cm²)"
                Case CRClasseResistenza.B : d = "Resistenza alta (qu 1000-2000 kg/cm²)"
                Case CRClasseResistenza.C : d = "Resistenza media (qu 500-1000 kg/cm²)"
                Case CRClasseResistenza.D : d = "Resistenza bassa (qu 250-500 kg/cm²)"
                Case CRClasseResistenza.E : d = "Resistenza molto bassa (qu < 250 kg/cm²)"
                Case Else : Return "Non definita"
            End Select
            If sigla Then d = String.Format("{0}: {1}", r.ToString(), d)
            Return d
        End Function
        Public Shared Function DescrizioneClasseContinuita(ByVal c As CRClasseContinuita) As String
            Select Case c
                Case CRClasseContinuita.Eccellente : Return "Eccellente (RQD 90-100%)"
                Case CRClasseContinuita.Buona : Return "Buona (RQD 75-90%)"
                Case CRClasseContinuita.Discreta : Return "Discreta (RQD 50-75%)"
                Case CRClasseContinuita.Scadente : Return "Scadente (RQD 25-50%)"
                Case CRClasseContinuita.MoltoScadente : Return "Molto scadente (RQD < 25%)"
            End Select
            Return "Non definita"
        End Function
    End Class

    ''' <summary>Fluid of a water table: kind and unit weight.</summary>
    Partial Public Class GeoFluido
        Public Tipo As Geo.TipoFluido = Geo.TipoFluido.Acqua
        Public Gw As Double = 0.001
    End Class

    ''' <summary>One soil or rock type. Coe/Fi, Su and Qu are lists of values whose counts are set
    ''' by the *Numero properties; the calculation uses their mean.</summary>
    Partial Public Class GeoTerreno
        Public Nome As String = String.Empty
        Public Tipo As Geo.TipoTerreno = Geo.TipoTerreno.Terreno
        Public ClasseTerreno As New GeoClasseTerreno(GeoClasseTerreno.SUSottoGruppo.NonDefinito)
        Public ClasseRoccia As New GeoClasseRoccia(GeoClasseRoccia.CRClasseResistenza.NonDefinito, GeoClasseRoccia.CRClasseContinuita.NonDefinito)
        Public Gd As Double
        Public Gt As Double
        Public ModE1 As Double
        Public ModG1 As Double
        Public MvMc As Geo.MCalMv
        Public K0Mc As Geo.MCalK0
        Public Liquef As Boolean
        Private m_coe As New Lista, m_fi As New Lista, m_su As New Lista, m_qu As New Lista

        ''' <summary>A list of values that grows when a count or an index beyond its end is set.</summary>
        Friend Class Lista
            Friend V As New List(Of Double)
            Friend Property Numero As Integer
                Get
                    Return V.Count
                End Get
                Set(ByVal n As Integer)
                    While V.Count < n : V.Add(0) : End While
                    If n >= 0 AndAlso V.Count > n Then V.RemoveRange(n, V.Count - n)
                End Set
            End Property
            Default Public Property Item(ByVal i As Integer) As Double
                Get
                    Return If(i >= 0 AndAlso i < V.Count, V(i), 0)
                End Get
                Set(ByVal x As Double)
                    If i >= V.Count Then Numero = i + 1
                    V(i) = x
                End Set
            End Property
            Friend Function Media() As Double
                Return If(V.Count > 0, V.Average(), 0)
            End Function
        End Class

        Public Property CoeNumero As Integer
            Get
                Return m_coe.Numero
            End Get
            Set(ByVal v As Integer)
                m_coe.Numero = v
            End Set
        End Property
        Public Property FiNumero As Integer
            Get
                Return m_fi.Numero
            End Get
            Set(ByVal v As Integer)
                m_fi.Numero = v
            End Set
        End Property
        Public Property SuNumero As Integer
            Get
                Return m_su.Numero
            End Get
            Set(ByVal v As Integer)
                m_su.Numero = v
            End Set
        End Property
        Public Property QuNumero As Integer
            Get
                Return m_qu.Numero
            End Get
            Set(ByVal v As Integer)
                m_qu.Numero = v
            End Set
        End Property
        Public Property Coe(ByVal i As Integer) As Double
            Get
                Return m_coe(i)
            End Get
            Set(ByVal v As Double)
                m_coe(i) = v
            End Set
        End Property
        Public Property Fi(ByVal i As Integer) As Double
            Get
                Return m_fi(i)
            End Get
            Set(ByVal v As Double)
                m_fi(i) = v
            End Set
        End Property
        Public Property Su(ByVal i As Integer) As Double
            Get
                Return m_su(i)
            End Get
            Set(ByVal v As Double)
                m_su(i) = v
            End Set
        End Property
        Public Property Qu(ByVal i As Integer) As Double
            Get
                Return m_qu(i)
            End Get
            Set(ByVal v As Double)
                m_qu(i) = v
            End Set
        End Property

        ' Mean values used by the calculation (cohesion, friction angle in degrees, undrained
        ' strength, uniaxial compressive strength).
        Friend ReadOnly Property CoeMed As Double
            Get
                Return m_coe.Media()
            End Get
        End Property
        Friend ReadOnly Property FiMed As Double
            Get
                Return m_fi.Media()
            End Get
        End Property
        Friend ReadOnly Property SuMed As Double
            Get
                Return m_su.Media()
            End Get
        End Property
        Friend ReadOnly Property QuMed As Double
            Get
                Return m_qu.Media()
            End Get
        End Property
        Friend ReadOnly Property IsRoccia As Boolean
            Get
                Return Tipo = Geo.TipoTerreno.Roccia
            End Get
        End Property
        ''' <summary>Fine-grained soil that is checked in undrained conditions (cohesive or organic
        ''' class, or no class but an undrained strength given).</summary>
        Friend ReadOnly Property IsCoesivo As Boolean
            Get
                If IsRoccia Then Return False
                Dim c = ClasseTerreno.Categoria
                If c = GeoClasseTerreno.SUCategoria.Coesivo OrElse c = GeoClasseTerreno.SUCategoria.Organico Then Return True
                If c = GeoClasseTerreno.SUCategoria.NonCoesivo Then Return False
                Return SuMed > 0 AndAlso FiMed <= 0
            End Get
        End Property
        Friend Function Copia() As GeoTerreno
            Dim t As GeoTerreno = DirectCast(MemberwiseClone(), GeoTerreno)
            t.m_coe = New Lista : t.m_coe.V.AddRange(m_coe.V)
            t.m_fi = New Lista : t.m_fi.V.AddRange(m_fi.V)
            t.m_su = New Lista : t.m_su.V.AddRange(m_su.V)
            t.m_qu = New Lista : t.m_qu.V.AddRange(m_qu.V)
            Return t
        End Function
    End Class
End Namespace
