' Stand-in for the maker's library (OmniaIS): type declarations written from the program's callers.
Namespace OmniaIS
    Public Partial Class Fs3Modello
    End Class
    Public Partial Class Geo
        Public Partial Class FsAncoraggio
        End Class
        Public Partial Class FsPalo
        End Class
        Public Partial Class FsProve
        End Class
        Public Partial Class FsTerreno
        End Class
        Public Enum DrAddensamento
            addensamento_molto
            addensamento_nessuno
        End Enum
        Public Partial Class FsAzioni
        End Class
        Public Enum MCalLiquefazione
            Assente
            Idriss
            Ordinario
            Semplificato
            Youd
        End Enum
        Public Enum MCalPaloIntCinematica
            Calcola
            MetodoV2
            Nessuno
            No
            NonUsare
        End Enum
        Public Enum MCalPaloRa
            ALL_assegnato
            ALL_ghaly_hanna
            ALL_meyerhof_adams
            ALL_nessuno
            Coesivo
        End Enum
        Public Enum ModEsecPalo
            ACoclea
            AElicaContinua
            Avvitati
            Avvitato
            Condizione0
            Condizione1
            Condizione2
            Condizione3
            Condizione4
            Elica
            ElicaContinua
            Infissi
            Infisso
            Lubrificato
            Micropali
            Micropalo
            Microplalo
            Trivellati
            Trivellato
        End Enum
        Public Enum TipoMatAttrito
            Acciaio
            Allargamento
            ClsGettatoInOpera
            ClsPrefabbricato
            Felci
            IniezIGU
            IniezIRS
            Nessuno
            Pali_CA_Infissi
            Trafila
            Trefoli
        End Enum
        Public Enum TipoTerreno
            Lapideo
            NonDefinito
            Roccia
            Roccioso
            SU
            Sciolto
            TC
            TCoerente
            TLapideo
            TR
            Terreno
            TerrenoCage
            TerrenoSciolto
            TipoTerrenoCoesivo
            TipoTerrenoLapideo
        End Enum
    End Class
    Public Partial Class GeoClasseRoccia
        Public Enum CRClasseContinuita
            NonDefinito
        End Enum
        Public Enum CRClasseResistenza
            NonDefinito
        End Enum
    End Class
    Public Partial Class GeoClasseTerreno
        Public Enum SUSottoGruppo
            AM
            NonDefinito
            TerrenoOrganico
        End Enum
    End Class
    Public Partial Class GeoDatiPalo
    End Class
    Public Partial Class GeoFluido
    End Class
    Public Partial Class GeoPalo
        Public Partial Class OpzCalcolo
        End Class
        Public Partial Class OpzRelazione
        End Class
        Public Partial Class OpzSisma
        End Class
    End Class
    Public Partial Class GeoPaloInsMetKs
    End Class
    Public Partial Class GeoPaloInsMetQb
    End Class
    Public Partial Class GeoPaloInsMetQs
    End Class
    Public Partial Class GeoPaloInsMetRa
    End Class
    Public Partial Class GeoPaloInsMetTr
    End Class
    Public Partial Class GeoPaloMetKsLineare
        Public Enum MetodoKs
            Formula_mV
            Manuale
        End Enum
    End Class
    Public Partial Class GeoPaloMetKsPalmerThompson
        Public Enum MetodoKl
            Formula2_1d1
            Manuale
        End Enum
        Public Enum MetodoN
            eq1_3b_a
        End Enum
    End Class
    Public Partial Class GeoPaloMetQbAgi
        Public Enum MetodoNcCoe
            Cu
            Prandt
        End Enum
        Public Enum MetodoNqNon
            Meyerhof
            SabbiaLS1
        End Enum
        Public Enum MetodoQb
            Diretto
            Newton
        End Enum
        Public Enum MetodoZcSuD
            Assegna
            ZcSuD00375
        End Enum
    End Class
    Public Partial Class GeoPaloMetQbAvvitato
        Public Enum MetodoQb
            Diretto
            Newton
        End Enum
    End Class
    Public Partial Class GeoPaloMetQbCoesivo
        Public Enum MetodoNc
            Assegna
            Nc05
        End Enum
    End Class
    Public Partial Class GeoPaloMetQbProvaCPT
        Public Enum TipologiaTerreno
            Incoerente
            NonCoesivo
            SoloCoesivo
            Varia
        End Enum
    End Class
    Public Partial Class GeoPaloMetQbProvaSPT
        Public Enum TipologiaTerreno
            Incoerente
            NonCoesivo
            SoloCoesivo
            Varia
        End Enum
    End Class
    Public Partial Class GeoPaloMetQbRoccia
        Public Enum MetodoPlQu
            Assegna
            PressMedia
        End Enum
    End Class
    Public Partial Class GeoPaloMetQbVesic
        Public Enum MetodoFi
            Assegna
            Nspt_meyerhof
            Nulla
            Schmertmann
        End Enum
        Public Enum MetodoZcSuD
            Assegna
            ZcSuD00375
        End Enum
    End Class
    Public Partial Class GeoPaloMetQsAgi
        Public Partial Class MetodoQs
        End Class
        Public Partial Class MetodoQsCoe
        End Class
        Public Enum MetodoZcSuD
            Assegna
            ZcSuD00375
        End Enum
    End Class
    Public Partial Class GeoPaloMetQsAlfa
        Public Partial Class MetodoInfisso
        End Class
        Public Partial Class MetodoTrivellato
        End Class
    End Class
    Public Partial Class GeoPaloMetQsAvvitato
        Public Partial Class MetodoAlfaCoe
        End Class
        Public Partial Class MetodoDeltaNonCoe
        End Class
        Public Partial Class MetodoKappaNonCoe
        End Class
        Public Partial Class MetodoQs
        End Class
        Public Enum MetodoZcSuD
            Assegna
            ZcSuD00375
        End Enum
    End Class
    Public Partial Class GeoPaloMetQsBeta
        Public Partial Class MetodoBeta
        End Class
    End Class
    Public Partial Class GeoPaloMetQsBustamanteDoix
        Public Partial Class MetodoQs
        End Class
        Public Enum TipoIniezione
            Es2Es4
            Tubo21Es6
        End Enum
    End Class
    Public Partial Class GeoPaloMetQsGenerale
        Public Partial Class TipoDelta
        End Class
        Public Partial Class TipoK
        End Class
    End Class
    Public Partial Class GeoPaloMetQsKulhavy
        Public Partial Class TipoCompattazione
        End Class
    End Class
    Public Partial Class GeoPaloMetQsRoccia
        Public Partial Class MetodoFsMalta
        End Class
        Public Partial Class MetodoFsRocFra
        End Class
    End Class
    Public Partial Class GeoPaloMetRaGhaly
        Public Enum MetodoDr
            NSPT_meyerhof
            Nulla
        End Enum
        Public Enum MetodoFi
            Assegna
            Nspt_meyerhof
            Nulla
            Schmertmann
        End Enum
        Public Enum MetodoGd
            Nulla
            dati_trat
        End Enum
    End Class
    Public Partial Class GeoPaloMetTrBroms
        Public Enum MetodoPl
            Nulla
        End Enum
    End Class
    Public Partial Class GeoProvaCPT
    End Class
    Public Partial Class GeoProvaSPT
    End Class
    Public Partial Class GeoStrPiana2d
    End Class
    Public Partial Class GeoTerreno
    End Class
    Public Partial Interface IGeoPalo
    End Interface
    Public Partial Interface IGeoProvaCPT
    End Interface
    Public Partial Interface IGeoProvaSPT
    End Interface
    Public Partial Interface IGeoSondaggioVerticale
    End Interface
    Public Partial Interface IGeoStratigrafia
    End Interface
    Public Partial Class ProGeo
        Public Partial Class ModCedoGran
        End Class
        Public Partial Class ModIperFond
        End Class
    End Class
End Namespace
