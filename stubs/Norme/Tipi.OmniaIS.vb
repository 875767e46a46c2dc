' Stand-in for the maker's library (OmniaIS): type declarations written from the program's callers.
Namespace OmniaIS
    Public Partial Class CtrNorNTC14gen08MatAcc
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC14gen08MatBar
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC14gen08MatCls
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC14gen08TabCap6p2pI
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC14gen08TabCap6p2pII
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC14gen08TabCap6p4pII
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC14gen08TabCap6p4pIV
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC14gen08TabCap6p4pVI
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC14gen08TabCap6p6pI
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC14gen08TabCap6p6pIII
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC17gen18MatAcc
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC17gen18MatBar
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC17gen18MatCls
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC17gen18TabCap6p2pI
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC17gen18TabCap6p2pII
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC17gen18TabCap6p4pII
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC17gen18TabCap6p4pIV
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC17gen18TabCap6p4pVI
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC17gen18TabCap6p6pI
        Inherits UserControl
    End Class
    Public Partial Class CtrNorNTC17gen18TabCap6p6pIII
        Inherits UserControl
    End Class
    Public Partial Class NorNTC14gen08
        Public Enum CategoriaSottosuolo
            A
            B
            C
            D
            E
            NonDefinita
            NonDefinito
            S1
            S2
            SA
            SB
            SC
            SD
            SE
            cs_A
            cs_B
            cs_C
            cs_D
            cs_E
            nessuna
        End Enum
        Public Enum CategoriaTopografica
            NonDefinita
            NonDefinito
            T1
            T2
            T3
            T4
            ct_t1
            ct_t2
            ct_t3
            ct_t4
            nessuna
        End Enum
        Public Enum ClasseAcc
            ND
        End Enum
        Public Enum ClasseBar
            ACQ
            ACR
            ND
        End Enum
        Public Enum ClasseCLS
            ND
        End Enum
        Public Enum ClasseDUso
            CU1
            CU2
            CU3
            CU4
            ClI
            ClII
            ClIII
            ClIV
            I
            II
            III
            IV
            NonDefinita
            NonDefinito
            cu_0
            cu_1
            cu_2
            cu_3
            cu_4
        End Enum
        Public Enum CondizioniAmbientali
            A
            Aggressiva
            Aggressive
            B
            C
            CoAmAggressive
            CoAmMoltoAggressive
            CoAmOrdinarie
            MoltoAggressiva
            MoltoAggressive
            NonDefinita
            NonDefinito
            Normali
            Ordinaria
            Ordinarie
        End Enum
        Public Partial Class DatiAcc
        End Class
        Public Partial Class DatiBar
        End Class
        Public Partial Class DatiCls
        End Class
        Public Enum SpessoreProfiloAcc
            Minore
            sp0
            sp1
            t04
            t48
        End Enum
        Public Partial Class TabellaCap6p2pI
        End Class
        Public Partial Class TabellaCap6p2pII
        End Class
        Public Partial Class TabellaCap6p4pII
        End Class
        Public Partial Class TabellaCap6p4pIV
        End Class
        Public Partial Class TabellaCap6p4pVI
        End Class
        Public Partial Class TabellaCap6p6pI
        End Class
        Public Partial Class TabellaCap6p6pIII
        End Class
        Public Partial Class TipoLeggeCostitutivaBar
        End Class
        Public Partial Class TipoProfiloAcc
        End Class
        Public Enum TipoSLESismico
            NonDefinito
            SLD
            SLO
            nessuno
            sle_sld
            sle_slo
        End Enum
        Public Enum TipoSLUSismico
            NonDefinito
            SLC
            SLV
            nessuno
            slu_slc
            slu_slv
        End Enum
    End Class
    Public Partial Class NorNTC17gen18
        Public Enum CategoriaSottosuolo
            A
            B
            C
            D
            E
            NonDefinita
            NonDefinito
            S1
            S2
            SA
            SB
            SC
            SD
            SE
            cs_A
            cs_B
            cs_C
            cs_D
            cs_E
            nessuna
        End Enum
        Public Enum CategoriaTopografica
            NonDefinita
            NonDefinito
            T1
            T2
            T3
            T4
            ct_t1
            ct_t2
            ct_t3
            ct_t4
            nessuna
        End Enum
        Public Enum ClasseAcc
            ND
        End Enum
        Public Enum ClasseBar
            ACQ
            ACR
            ND
        End Enum
        Public Enum ClasseCLS
            ND
        End Enum
        Public Enum ClasseDUso
            CU1
            CU2
            CU3
            CU4
            ClI
            ClII
            ClIII
            ClIV
            I
            II
            III
            IV
            NonDefinita
            NonDefinito
            cu_0
            cu_1
            cu_2
            cu_3
            cu_4
        End Enum
        Public Enum CondizioniAmbientali
            A
            Aggressiva
            Aggressive
            B
            C
            CoAmAggressive
            CoAmMoltoAggressive
            CoAmOrdinarie
            MoltoAggressiva
            MoltoAggressive
            NonDefinita
            NonDefinito
            Normali
            Ordinaria
            Ordinarie
        End Enum
        Public Partial Class DatiAcc
        End Class
        Public Partial Class DatiBar
        End Class
        Public Partial Class DatiCls
        End Class
        Public Enum SpessoreProfiloAcc
            Minore
            sp0
            sp1
            t04
            t48
        End Enum
        Public Partial Class TabellaCap6p2pI
        End Class
        Public Partial Class TabellaCap6p2pII
        End Class
        Public Partial Class TabellaCap6p4pII
        End Class
        Public Partial Class TabellaCap6p4pIV
        End Class
        Public Partial Class TabellaCap6p4pVI
        End Class
        Public Partial Class TabellaCap6p6pI
        End Class
        Public Partial Class TabellaCap6p6pIII
        End Class
        Public Partial Class TipoLeggeCostitutivaBar
        End Class
        Public Partial Class TipoProfiloAcc
        End Class
        Public Enum TipoSLESismico
            NonDefinito
            SLD
            SLO
            nessuno
            sle_sld
            sle_slo
        End Enum
        Public Enum TipoSLUSismico
            NonDefinito
            SLC
            SLV
            nessuno
            slu_slc
            slu_slv
        End Enum
    End Class
    Public Partial Class materiali08_dati
    End Class
End Namespace
