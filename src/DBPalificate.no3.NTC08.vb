' Copies design coefficient tables and material records between NorNTC14gen08 objects and this
' class's flat no2_n08_* fields, and derives names and anchorage data from those fields. Each
' no3_ntc08_leggi_* routine pulls values from an object into the fields, and its matching
' no3_ntc08_scrivi_* routine pushes the same fields back, so a read followed by a write
' round-trips a table or material. The overloads are chosen by the table type passed in. The
' material routines work on one slot at a time, chosen by the index argument. The naming helpers
' and no3_ntc08_datiancoraggio_ read only from fields that the leggi routines or other code have
' already filled.
Imports OmniaIS

Partial Friend Class DBPalificate

#Region "NO3 - NTC08"

#Region "RIDUZIONI PARZIALI PER I COEFFICIENTI"

    '1. Gruppi di coefficienti parziali per le azioni
    Friend Sub no3_ntc08_leggi_coef(tab As NorNTC14gen08.TabellaCap6p2pI)
        ' Reads every favourable/sfavorevole pair of GammaG1, GammaG2 and GammaQ for the three
        ' TipoSLU columns, giving 18 fields in all. The field suffix encodes the combination: for
        ' example, equ_gg1f is GammaG1 with Favorevole under EQU, and gqis is GammaQ with
        ' Sfavorevole.
        no2_n08_tab6p2pi_equ_gg1f = tab.GammaG1(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.EQU)
        no2_n08_tab6p2pi_equ_gg1s = tab.GammaG1(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.EQU)
        no2_n08_tab6p2pi_equ_gg2f = tab.GammaG2(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.EQU)
        no2_n08_tab6p2pi_equ_gg2s = tab.GammaG2(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.EQU)
        no2_n08_tab6p2pi_equ_gqif = tab.GammaQ(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.EQU)
        no2_n08_tab6p2pi_equ_gqis = tab.GammaQ(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.EQU)

        ' The STR column uses the same six-value pattern as EQU, so a new coefficient must be
        ' added to all three blocks and to the matching scrivi overload.
        no2_n08_tab6p2pi_str_gg1f = tab.GammaG1(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.STR)
        no2_n08_tab6p2pi_str_gg1s = tab.GammaG1(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.STR)
        no2_n08_tab6p2pi_str_gg2f = tab.GammaG2(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.STR)
        no2_n08_tab6p2pi_str_gg2s = tab.GammaG2(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.STR)
        no2_n08_tab6p2pi_str_gqif = tab.GammaQ(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.STR)
        no2_n08_tab6p2pi_str_gqis = tab.GammaQ(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.STR)

        ' GEO column, last of the three.
        no2_n08_tab6p2pi_geo_gg1f = tab.GammaG1(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.GEO)
        no2_n08_tab6p2pi_geo_gg1s = tab.GammaG1(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.GEO)
        no2_n08_tab6p2pi_geo_gg2f = tab.GammaG2(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.GEO)
        no2_n08_tab6p2pi_geo_gg2s = tab.GammaG2(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.GEO)
        no2_n08_tab6p2pi_geo_gqif = tab.GammaQ(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.GEO)
        no2_n08_tab6p2pi_geo_gqis = tab.GammaQ(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.GEO)
    End Sub

    '2. Parametri geotecnici del terreno da applicare in analisi
    Friend Sub no3_ntc08_leggi_coef(tab As NorNTC14gen08.TabellaCap6p2pII)
        ' Copies the five material factors for column M1. The field infix m1 or m2 selects the
        ' ColonnaMateriale column and the suffix selects the property.
        no2_n08_tab6p2pii_m1_gcoe = tab.GammaCoe(NorNTC14gen08.ColonnaMateriale.M1)
        no2_n08_tab6p2pii_m1_gfi = tab.GammaFi(NorNTC14gen08.ColonnaMateriale.M1)
        no2_n08_tab6p2pii_m1_gsu = tab.GammaSu(NorNTC14gen08.ColonnaMateriale.M1)
        no2_n08_tab6p2pii_m1_gqu = tab.GammaQu(NorNTC14gen08.ColonnaMateriale.M1)
        no2_n08_tab6p2pii_m1_ggt = tab.GammaGt(NorNTC14gen08.ColonnaMateriale.M1)

        ' The M2 column mirrors M1 field for field.
        no2_n08_tab6p2pii_m2_gcoe = tab.GammaCoe(NorNTC14gen08.ColonnaMateriale.M2)
        no2_n08_tab6p2pii_m2_gfi = tab.GammaFi(NorNTC14gen08.ColonnaMateriale.M2)
        no2_n08_tab6p2pii_m2_gsu = tab.GammaSu(NorNTC14gen08.ColonnaMateriale.M2)
        no2_n08_tab6p2pii_m2_gqu = tab.GammaQu(NorNTC14gen08.ColonnaMateriale.M2)
        no2_n08_tab6p2pii_m2_ggt = tab.GammaGt(NorNTC14gen08.ColonnaMateriale.M2)
    End Sub

    '5. Pali di fondazione soggetti a carichi assiali
    Friend Sub no3_ntc08_leggi_coef(tab As NorNTC14gen08.TabellaCap6p4pII)
        ' For each ColonnaResistenza column, reads four factors (B, S, St, T) in three variants
        ' (Inf, Tri, Eli), giving 12 fields per column and 36 in total. The trailing i, t or e in
        ' each field name matches the Inf, Tri or Eli accessor.
        no2_n08_tab6p4pii_r1_gbci = tab.GammaBInf(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pii_r1_gsci = tab.GammaSInf(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pii_r1_gsti = tab.GammaStInf(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pii_r1_gtci = tab.GammaTInf(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pii_r1_gbct = tab.GammaBTri(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pii_r1_gsct = tab.GammaSTri(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pii_r1_gstt = tab.GammaStTri(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pii_r1_gtct = tab.GammaTTri(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pii_r1_gbce = tab.GammaBEli(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pii_r1_gsce = tab.GammaSEli(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pii_r1_gste = tab.GammaStEli(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pii_r1_gtce = tab.GammaTEli(NorNTC14gen08.ColonnaResistenza.R1)

        ' The R2 block repeats the R1 pattern with the same suffix order.
        no2_n08_tab6p4pii_r2_gbci = tab.GammaBInf(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pii_r2_gsci = tab.GammaSInf(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pii_r2_gsti = tab.GammaStInf(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pii_r2_gtci = tab.GammaTInf(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pii_r2_gbct = tab.GammaBTri(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pii_r2_gsct = tab.GammaSTri(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pii_r2_gstt = tab.GammaStTri(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pii_r2_gtct = tab.GammaTTri(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pii_r2_gbce = tab.GammaBEli(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pii_r2_gsce = tab.GammaSEli(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pii_r2_gste = tab.GammaStEli(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pii_r2_gtce = tab.GammaTEli(NorNTC14gen08.ColonnaResistenza.R2)

        ' The R3 block completes the three resistance columns.
        no2_n08_tab6p4pii_r3_gbci = tab.GammaBInf(NorNTC14gen08.ColonnaResistenza.R3)
        no2_n08_tab6p4pii_r3_gsci = tab.GammaSInf(NorNTC14gen08.ColonnaResistenza.R3)
        no2_n08_tab6p4pii_r3_gsti = tab.GammaStInf(NorNTC14gen08.ColonnaResistenza.R3)
        no2_n08_tab6p4pii_r3_gtci = tab.GammaTInf(NorNTC14gen08.ColonnaResistenza.R3)
        no2_n08_tab6p4pii_r3_gbct = tab.GammaBTri(NorNTC14gen08.ColonnaResistenza.R3)
        no2_n08_tab6p4pii_r3_gsct = tab.GammaSTri(NorNTC14gen08.ColonnaResistenza.R3)
        no2_n08_tab6p4pii_r3_gstt = tab.GammaStTri(NorNTC14gen08.ColonnaResistenza.R3)
        no2_n08_tab6p4pii_r3_gtct = tab.GammaTTri(NorNTC14gen08.ColonnaResistenza.R3)
        no2_n08_tab6p4pii_r3_gbce = tab.GammaBEli(NorNTC14gen08.ColonnaResistenza.R3)
        no2_n08_tab6p4pii_r3_gsce = tab.GammaSEli(NorNTC14gen08.ColonnaResistenza.R3)
        no2_n08_tab6p4pii_r3_gste = tab.GammaStEli(NorNTC14gen08.ColonnaResistenza.R3)
        no2_n08_tab6p4pii_r3_gtce = tab.GammaTEli(NorNTC14gen08.ColonnaResistenza.R3)
    End Sub

    '6. Gruppi indotti per l'individuazione della resistenza caratteristica 
    '   a partire dai risultati delle prove geotecniche o dinamiche di progetto
    Friend Sub no3_ntc08_leggi_coef(tab As NorNTC14gen08.TabellaCap6p4pIV)
        ' Math.Min caps the number of copied N/Csi3/Csi4 triples at 20, whatever NumeroCoppie
        ' reports. The stored count is the capped one, so a table of 25 pairs is read as 20, and a
        ' later scrivi call writes back NumeroCoppie = 20.
        no2_n08_tab6p4piv_nro = Math.Min(tab.NumeroCoppie, 20)
        ' Index i is shared by the three arrays, so entry i of n, csi3 and csi4 always describe
        ' the same pair. When the count is 0 the loop body never runs and the arrays keep their
        ' earlier contents.
        For i As Integer = 0 To no2_n08_tab6p4piv_nro - 1
            no2_n08_tab6p4piv_n(i) = tab.N(i)
            no2_n08_tab6p4piv_csi3(i) = tab.Csi3(i)
            no2_n08_tab6p4piv_csi4(i) = tab.Csi4(i)
        Next
    End Sub

    '8. Pali soggetti a carichi trasversali
    Friend Sub no3_ntc08_leggi_coef(tab As NorNTC14gen08.TabellaCap6p4pVI)
        ' One GammaT value per resistance column, stored separately for R1, R2 and R3.
        no2_n08_tab6p4pvi_r1_gt = tab.GammaT(NorNTC14gen08.ColonnaResistenza.R1)
        no2_n08_tab6p4pvi_r2_gt = tab.GammaT(NorNTC14gen08.ColonnaResistenza.R2)
        no2_n08_tab6p4pvi_r3_gt = tab.GammaT(NorNTC14gen08.ColonnaResistenza.R3)
    End Sub

    '11. Riduzione dei parmetri geotecnici caratteristici ai valori di progetto
    Friend Sub no3_ntc08_leggi_coef(tab As NorNTC14gen08.TabellaCap6p6pI)
        ' GammaTem and GammaPer are single properties with no column argument, even though both
        ' target fields carry an r3 infix.
        no2_n08_tab6p6pi_r3_grat = tab.GammaTem
        no2_n08_tab6p6pi_r3_grap = tab.GammaPer
    End Sub

    '13. Gruppi indotti per l'aderenza all’interfaccia palo-terreno
    Friend Sub no3_ntc08_leggi_coef(tab As NorNTC14gen08.TabellaCap6p6pIII)
        ' Same capped copy as the TabellaCap6p4pIV overload, here with CsiA3/CsiA4. A count above
        ' 20 is truncated to 20 and the capped count is what gets stored.
        no2_n08_tab6p6piii_nro = Math.Min(tab.NumeroCoppie, 20)
        For i As Integer = 0 To no2_n08_tab6p6piii_nro - 1
            no2_n08_tab6p6piii_n(i) = tab.N(i)
            no2_n08_tab6p6piii_csia3(i) = tab.CsiA3(i)
            no2_n08_tab6p6piii_csia4(i) = tab.CsiA4(i)
        Next
    End Sub

    '1. Gruppi di coefficienti parziali per le azioni
    Friend Sub no3_ntc08_scrivi_coef(tab As NorNTC14gen08.TabellaCap6p2pI)
        ' Inverse of the TabellaCap6p2pI reader. It assigns the indexed GammaG1/GammaG2/GammaQ
        ' properties from the 18 fields in the same EQU, STR, GEO order, so any values set on the
        ' object before this call are overwritten.
        tab.GammaG1(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.EQU) = no2_n08_tab6p2pi_equ_gg1f
        tab.GammaG1(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.EQU) = no2_n08_tab6p2pi_equ_gg1s
        tab.GammaG2(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.EQU) = no2_n08_tab6p2pi_equ_gg2f
        tab.GammaG2(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.EQU) = no2_n08_tab6p2pi_equ_gg2s
        tab.GammaQ(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.EQU) = no2_n08_tab6p2pi_equ_gqif
        tab.GammaQ(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.EQU) = no2_n08_tab6p2pi_equ_gqis

        ' STR block, same field-to-property pairing as in the reader.
        tab.GammaG1(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.STR) = no2_n08_tab6p2pi_str_gg1f
        tab.GammaG1(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.STR) = no2_n08_tab6p2pi_str_gg1s
        tab.GammaG2(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.STR) = no2_n08_tab6p2pi_str_gg2f
        tab.GammaG2(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.STR) = no2_n08_tab6p2pi_str_gg2s
        tab.GammaQ(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.STR) = no2_n08_tab6p2pi_str_gqif
        tab.GammaQ(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.STR) = no2_n08_tab6p2pi_str_gqis

        ' GEO block.
        tab.GammaG1(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.GEO) = no2_n08_tab6p2pi_geo_gg1f
        tab.GammaG1(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.GEO) = no2_n08_tab6p2pi_geo_gg1s
        tab.GammaG2(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.GEO) = no2_n08_tab6p2pi_geo_gg2f
        tab.GammaG2(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.GEO) = no2_n08_tab6p2pi_geo_gg2s
        tab.GammaQ(NorNTC14gen08.TipoEffetto.Favorevole, NorNTC14gen08.TipoSLU.GEO) = no2_n08_tab6p2pi_geo_gqif
        tab.GammaQ(NorNTC14gen08.TipoEffetto.Sfavorevole, NorNTC14gen08.TipoSLU.GEO) = no2_n08_tab6p2pi_geo_gqis
    End Sub

    '2. Parametri geotecnici del terreno da applicare in analisi
    Friend Sub no3_ntc08_scrivi_coef(tab As NorNTC14gen08.TabellaCap6p2pII)
        ' Writes the M1 then M2 material factors back, pairing each field with the same accessor
        ' and column used by the reader.
        tab.GammaCoe(NorNTC14gen08.ColonnaMateriale.M1) = no2_n08_tab6p2pii_m1_gcoe
        tab.GammaFi(NorNTC14gen08.ColonnaMateriale.M1) = no2_n08_tab6p2pii_m1_gfi
        tab.GammaSu(NorNTC14gen08.ColonnaMateriale.M1) = no2_n08_tab6p2pii_m1_gsu
        tab.GammaQu(NorNTC14gen08.ColonnaMateriale.M1) = no2_n08_tab6p2pii_m1_gqu
        tab.GammaGt(NorNTC14gen08.ColonnaMateriale.M1) = no2_n08_tab6p2pii_m1_ggt

        tab.GammaCoe(NorNTC14gen08.ColonnaMateriale.M2) = no2_n08_tab6p2pii_m2_gcoe
        tab.GammaFi(NorNTC14gen08.ColonnaMateriale.M2) = no2_n08_tab6p2pii_m2_gfi
        tab.GammaSu(NorNTC14gen08.ColonnaMateriale.M2) = no2_n08_tab6p2pii_m2_gsu
        tab.GammaQu(NorNTC14gen08.ColonnaMateriale.M2) = no2_n08_tab6p2pii_m2_gqu
        tab.GammaGt(NorNTC14gen08.ColonnaMateriale.M2) = no2_n08_tab6p2pii_m2_ggt
    End Sub

    '5. Pali di fondazione soggetti a carichi assiali
    Friend Sub no3_ntc08_scrivi_coef(tab As NorNTC14gen08.TabellaCap6p4pII)
        ' Writes the 12 factors for each of R1, R2 and R3. Each assignment must use the same
        ' accessor-and-column pair as its reader line, or a read/write round trip would move
        ' values between cells.
        tab.GammaBInf(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gbci
        tab.GammaSInf(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gsci
        tab.GammaStInf(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gsti
        tab.GammaTInf(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gtci
        tab.GammaBTri(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gbct
        tab.GammaSTri(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gsct
        tab.GammaStTri(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gstt
        tab.GammaTTri(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gtct
        tab.GammaBEli(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gbce
        tab.GammaSEli(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gsce
        tab.GammaStEli(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gste
        tab.GammaTEli(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pii_r1_gtce

        ' R2 block.
        tab.GammaBInf(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gbci
        tab.GammaSInf(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gsci
        tab.GammaStInf(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gsti
        tab.GammaTInf(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gtci
        tab.GammaBTri(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gbct
        tab.GammaSTri(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gsct
        tab.GammaStTri(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gstt
        tab.GammaTTri(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gtct
        tab.GammaBEli(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gbce
        tab.GammaSEli(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gsce
        tab.GammaStEli(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gste
        tab.GammaTEli(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pii_r2_gtce

        ' R3 block.
        tab.GammaBInf(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gbci
        tab.GammaSInf(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gsci
        tab.GammaStInf(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gsti
        tab.GammaTInf(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gtci
        tab.GammaBTri(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gbct
        tab.GammaSTri(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gsct
        tab.GammaStTri(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gstt
        tab.GammaTTri(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gtct
        tab.GammaBEli(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gbce
        tab.GammaSEli(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gsce
        tab.GammaStEli(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gste
        tab.GammaTEli(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pii_r3_gtce
    End Sub

    '6. Gruppi indotti per l'individuazione della resistenza caratteristica 
    '   a partire dai risultati delle prove geotecniche o dinamiche di progetto
    Friend Sub no3_ntc08_scrivi_coef(tab As NorNTC14gen08.TabellaCap6p4pIV)
        ' NumeroCoppie is set before the loop so that the object knows the count while N, Csi3 and
        ' Csi4 are being filled. The count written is the one stored by the reader, which is at
        ' most 20 only if it was filled through that reader.
        tab.NumeroCoppie = no2_n08_tab6p4piv_nro
        For i As Integer = 0 To no2_n08_tab6p4piv_nro - 1
            tab.N(i) = no2_n08_tab6p4piv_n(i)
            tab.Csi3(i) = no2_n08_tab6p4piv_csi3(i)
            tab.Csi4(i) = no2_n08_tab6p4piv_csi4(i)
        Next
    End Sub

    '8. Pali soggetti a carichi trasversali
    Friend Sub no3_ntc08_scrivi_coef(tab As NorNTC14gen08.TabellaCap6p4pVI)
        ' Writes back the three GammaT values, one per resistance column.
        tab.GammaT(NorNTC14gen08.ColonnaResistenza.R1) = no2_n08_tab6p4pvi_r1_gt
        tab.GammaT(NorNTC14gen08.ColonnaResistenza.R2) = no2_n08_tab6p4pvi_r2_gt
        tab.GammaT(NorNTC14gen08.ColonnaResistenza.R3) = no2_n08_tab6p4pvi_r3_gt
    End Sub

    '11. Riduzione dei parmetri geotecnici caratteristici ai valori di progetto
    Friend Sub no3_ntc08_scrivi_coef(tab As NorNTC14gen08.TabellaCap6p6pI)

        ' Writes the two scalar factors that the reader stored in the r3-named fields.
        tab.GammaTem = no2_n08_tab6p6pi_r3_grat
        tab.GammaPer = no2_n08_tab6p6pi_r3_grap
    End Sub

    '13. Gruppi indotti per l'aderenza all’interfaccia palo-terreno
    Friend Sub no3_ntc08_scrivi_coef(tab As NorNTC14gen08.TabellaCap6p6pIII)
        ' Same pattern as the TabellaCap6p4pIV writer: the count is written first, then the
        ' CsiA3/CsiA4 pairs by shared index.
        tab.NumeroCoppie = no2_n08_tab6p6piii_nro
        For i As Integer = 0 To no2_n08_tab6p6piii_nro - 1
            tab.N(i) = no2_n08_tab6p6piii_n(i)
            tab.CsiA3(i) = no2_n08_tab6p6piii_csia3(i)
            tab.CsiA4(i) = no2_n08_tab6p6piii_csia4(i)
        Next
    End Sub
#End Region

#Region "DATI COMUNI"
    ''' <summary>
    ''' Builds a DatiAncoraggio from the no2_n08_anc_* fields plus a value derived from the chosen
    ''' concrete slot (pmat_cls) and bar slot (pmat_bar). The first two constructor arguments are
    ''' copied straight from fields, and only the third is computed here.
    ''' </summary>
    Friend Function no3_ntc08_datiancoraggio_(pmat_cls As Int32, pmat_bar As Int32, clt As Boolean, sism As Boolean) As DatiAncoraggio
        ' m is the value returned by no3_ntc08_cls_fbd_ for the concrete slot. It becomes the
        ' numerator factor of the derived ratio.
        Dim m As Double = no3_ntc08_cls_fbd_(pmat_cls)
        Dim ft As Double = 0.0
        ' The divisor depends on sism. When sism is True the bar value comes from
        ' no3_ntc08_bar_fyd_, and otherwise from no3_ntc08_bar_ftd_.
        If (sism) Then
            ft = no3_ntc08_bar_fyd_(pmat_bar)
        Else
            ft = no3_ntc08_bar_ftd_(pmat_bar)
        End If
        Dim at As Double = 0.0
        ' When no2_n08_anc_cmbd is zero or negative, at stays 0.0 and the division below is
        ' skipped.
        If (no2_n08_anc_cmbd > 0.0) Then
            ' at = cmbd * 4 * m / ft. For example, cmbd = 2, m = 3 and ft = 400 give 2 * 4 * 3 /
            ' 400 = 0.06. This is Double arithmetic, so an ft of zero yields an infinite or NaN
            ' value rather than an exception.
            at = no2_n08_anc_cmbd * 4.0 * m / ft
            ' VB's Or evaluates both operands, which is harmless here because they are plain
            ' Booleans. If either clt or sism is True, the ratio is divided once by 1.5, so 0.06
            ' becomes 0.04. Both flags being set still divides only once.
            If (clt Or sism) Then
                at = at / 1.5
            End If
        End If
        ' Order matters: DatiAncoraggio receives ndmin, lamin and then the computed at, in that
        ' order.
        Dim d As DatiAncoraggio = New DatiAncoraggio(no2_n08_anc_ndmin, no2_n08_anc_lamin, at)
        Return d
    End Function

    ''' <summary>
    ''' Fills concrete slot ind from a DatiCls, one field array per property. The index must already
    ''' be valid for every no2_n08_cls_* array, because each assignment indexes its own array.
    ''' </summary>
    Friend Sub no3_ntc08_leggi_cls(mat As OmniaIS.NorNTC14gen08.DatiCls, ind As Int32)
        Me.no2_n08_cls_cla(ind) = mat.Classe
        Me.no2_n08_cls_no(ind) = mat.Nome
        Me.no2_n08_cls_fck(ind) = mat.Fck
        Me.no2_n08_cls_ec2(ind) = mat.Epsc2
        Me.no2_n08_cls_ecu(ind) = mat.Epscu
        Me.no2_n08_cls_nu(ind) = mat.Nu
        Me.no2_n08_cls_gc(ind) = mat.Gammac
        Me.no2_n08_cls_acc(ind) = mat.Alfacc
        Me.no2_n08_cls_pv(ind) = mat.PesoVol
    End Sub
    ''' <summary>
    ''' Fills bar slot ind from a DatiBar. TipoLeggeCostitutiva is stored alongside the strength
    ''' values, so the slot keeps the chosen constitutive law too.
    ''' </summary>
    Friend Sub no3_ntc08_leggi_bar(mat As OmniaIS.NorNTC14gen08.DatiBar, ind As Int32)
        Me.no2_n08_bar_cla(ind) = mat.Classe
        Me.no2_n08_bar_tlc(ind) = mat.TipoLeggeCostitutiva
        Me.no2_n08_bar_no(ind) = mat.Nome
        Me.no2_n08_bar_fyk(ind) = mat.Fyk
        Me.no2_n08_bar_euk(ind) = mat.Epsuk
        Me.no2_n08_bar_ftfyk(ind) = mat.FtFyk
        Me.no2_n08_bar_me(ind) = mat.Es
        Me.no2_n08_bar_gs(ind) = mat.Gammas
        Me.no2_n08_bar_pv(ind) = mat.PesoVol
    End Sub
    ''' <summary>
    ''' Fills steel slot ind from a DatiAcc. Fyk and Ftk are indexed by SpessoreProfiloAcc, and each
    ''' of the two entries, sp0 and sp1, lands in its own field array (fyk0/fyk1, ftk0/ftk1).
    ''' </summary>
    Friend Sub no3_ntc08_leggi_acc(mat As OmniaIS.NorNTC14gen08.DatiAcc, ind As Int32)
        Me.no2_n08_acc_cla(ind) = mat.Classe
        Me.no2_n08_acc_no(ind) = mat.Nome
        Me.no2_n08_acc_nn(ind) = mat.NomeNorma
        ' sp0 and sp1 are read separately, so a DatiAcc with other SpessoreProfiloAcc entries
        ' would have only these two carried into the fields.
        Me.no2_n08_acc_fyk0(ind) = mat.Fyk(OmniaIS.NorNTC14gen08.SpessoreProfiloAcc.sp0)
        Me.no2_n08_acc_fyk1(ind) = mat.Fyk(OmniaIS.NorNTC14gen08.SpessoreProfiloAcc.sp1)
        Me.no2_n08_acc_ftk0(ind) = mat.Ftk(OmniaIS.NorNTC14gen08.SpessoreProfiloAcc.sp0)
        Me.no2_n08_acc_ftk1(ind) = mat.Ftk(OmniaIS.NorNTC14gen08.SpessoreProfiloAcc.sp1)
        Me.no2_n08_acc_me(ind) = mat.E
        Me.no2_n08_acc_nu(ind) = mat.Nu
        Me.no2_n08_acc_tp(ind) = mat.TipoProfilo
        Me.no2_n08_acc_gm0(ind) = mat.GammaM0
        Me.no2_n08_acc_gm1(ind) = mat.GammaM1
        Me.no2_n08_acc_gm2(ind) = mat.GammaM2
        Me.no2_n08_acc_gm3(ind) = mat.GammaM3
        Me.no2_n08_acc_pv(ind) = mat.PesoVol
    End Sub

    ''' <summary>
    ''' Inverse of no3_ntc08_leggi_cls: it writes slot ind back into the DatiCls, property by
    ''' property, overwriting what the object held.
    ''' </summary>
    Friend Sub no3_ntc08_scrivi_cls(mat As OmniaIS.NorNTC14gen08.DatiCls, ind As Int32)
        mat.Classe = Me.no2_n08_cls_cla(ind)
        mat.Nome = Me.no2_n08_cls_no(ind)
        mat.Fck = Me.no2_n08_cls_fck(ind)
        mat.Epsc2 = Me.no2_n08_cls_ec2(ind)
        mat.Epscu = Me.no2_n08_cls_ecu(ind)
        mat.Nu = Me.no2_n08_cls_nu(ind)
        mat.Gammac = Me.no2_n08_cls_gc(ind)
        mat.Alfacc = Me.no2_n08_cls_acc(ind)
        mat.PesoVol = Me.no2_n08_cls_pv(ind)
    End Sub
    ''' <summary>
    ''' Inverse of no3_ntc08_leggi_bar for slot ind.
    ''' </summary>
    Friend Sub no3_ntc08_scrivi_bar(mat As OmniaIS.NorNTC14gen08.DatiBar, ind As Int32)
        mat.Classe = Me.no2_n08_bar_cla(ind)
        mat.TipoLeggeCostitutiva = Me.no2_n08_bar_tlc(ind)
        mat.Nome = Me.no2_n08_bar_no(ind)
        mat.Fyk = Me.no2_n08_bar_fyk(ind)
        mat.Epsuk = Me.no2_n08_bar_euk(ind)
        mat.FtFyk = Me.no2_n08_bar_ftfyk(ind)
        mat.Es = Me.no2_n08_bar_me(ind)
        mat.Gammas = Me.no2_n08_bar_gs(ind)
        mat.PesoVol = Me.no2_n08_bar_pv(ind)
    End Sub
    ''' <summary>
    ''' Inverse of no3_ntc08_leggi_acc. It writes the sp0/sp1 strengths back into the indexed Fyk
    ''' and Ftk properties.
    ''' </summary>
    Friend Sub no3_ntc08_scrivi_acc(mat As OmniaIS.NorNTC14gen08.DatiAcc, ind As Int32)
        mat.Classe = Me.no2_n08_acc_cla(ind)
        mat.Nome = Me.no2_n08_acc_no(ind)
        mat.NomeNorma = Me.no2_n08_acc_nn(ind)
        mat.Fyk(OmniaIS.NorNTC14gen08.SpessoreProfiloAcc.sp0) = Me.no2_n08_acc_fyk0(ind)
        mat.Fyk(OmniaIS.NorNTC14gen08.SpessoreProfiloAcc.sp1) = Me.no2_n08_acc_fyk1(ind)
        mat.Ftk(OmniaIS.NorNTC14gen08.SpessoreProfiloAcc.sp0) = Me.no2_n08_acc_ftk0(ind)
        mat.Ftk(OmniaIS.NorNTC14gen08.SpessoreProfiloAcc.sp1) = Me.no2_n08_acc_ftk1(ind)
        mat.E = Me.no2_n08_acc_me(ind)
        mat.Nu = Me.no2_n08_acc_nu(ind)
        mat.TipoProfilo = Me.no2_n08_acc_tp(ind)
        mat.GammaM0 = Me.no2_n08_acc_gm0(ind)
        mat.GammaM1 = Me.no2_n08_acc_gm1(ind)
        mat.GammaM2 = Me.no2_n08_acc_gm2(ind)
        mat.GammaM3 = Me.no2_n08_acc_gm3(ind)
        mat.PesoVol = Me.no2_n08_acc_pv(ind)
    End Sub

    ''' <summary>
    ''' Builds a display label for concrete slot ind. indi adds the "Cls n" index tag and desc adds
    ''' the material name, where n = ind + 1, so slot 0 shows as Cls 1.
    ''' </summary>
    Friend Function no3_ntc08_nome_cls_(ind As Int32, indi As Boolean, desc As Boolean) As String
        Dim m As String = String.Empty
        ' A class of ND means the slot has no catalogue class, so the free-text name stored in
        ' no2_n08_cls_no is used. Any other class is converted to text through
        ' NorNTC14gen08.ClsNome.
        If (Me.no2_n08_cls_cla(ind) = OmniaIS.NorNTC14gen08.ClasseCLS.ND) Then
            m = Me.no2_n08_cls_no(ind)
        Else
            m = OmniaIS.NorNTC14gen08.ClsNome(Me.no2_n08_cls_cla(ind))
        End If
        ' The four cases, with m = "X" and ind = 0: indi and desc gives "X (Cls 1)"; indi without
        ' desc gives "Cls 1"; desc alone gives "X"; neither gives an empty string.
        If indi Then
            ' With indi set but an empty or Nothing m, the result falls back to the bare "Cls n"
            ' tag, so the label is never empty in this branch.
            If desc AndAlso Not String.IsNullOrEmpty(m) Then
                Return String.Format("{0} ({1} {2})", m, "Cls", ind + 1)
            Else
                Return String.Format("{0} {1}", "Cls", ind + 1)
            End If
        Else
            ' Without indi, an empty m is returned as it is when desc is set, so the caller can
            ' receive an empty label.
            If desc Then
                Return m
            Else
                Return String.Empty
            End If
        End If
    End Function
    ''' <summary>
    ''' Same labelling rules as no3_ntc08_nome_cls_, but for bar slots. It uses BarNome for
    ''' catalogued classes and the tag "Bar n".
    ''' </summary>
    Friend Function no3_ntc08_nome_bar_(ind As Int32, indi As Boolean, desc As Boolean) As String
        Dim m As String = String.Empty
        If (Me.no2_n08_bar_cla(ind) = OmniaIS.NorNTC14gen08.ClasseBar.ND) Then
            m = Me.no2_n08_bar_no(ind)
        Else
            m = OmniaIS.NorNTC14gen08.BarNome(Me.no2_n08_bar_cla(ind))
        End If
        If indi Then
            If desc AndAlso Not String.IsNullOrEmpty(m) Then
                Return String.Format("{0} ({1} {2})", m, "Bar", ind + 1)
            Else
                Return String.Format("{0} {1}", "Bar", ind + 1)
            End If
        Else
            If desc Then
                Return m
            Else
                Return String.Empty
            End If
        End If
    End Function
    ''' <summary>
    ''' Same labelling rules for steel slots, using AccNome and the tag "Acc n". Only the class and
    ''' stored name are consulted, not the sp0/sp1 strengths.
    ''' </summary>
    Friend Function no3_ntc08_nome_acc_(ind As Int32, indi As Boolean, desc As Boolean) As String
        Dim m As String = String.Empty
        If (Me.no2_n08_acc_cla(ind) = OmniaIS.NorNTC14gen08.ClasseAcc.ND) Then
            m = Me.no2_n08_acc_no(ind)
        Else
            m = OmniaIS.NorNTC14gen08.AccNome(Me.no2_n08_acc_cla(ind))
        End If
        If indi Then
            If desc AndAlso Not String.IsNullOrEmpty(m) Then
                Return String.Format("{0} ({1} {2})", m, "Acc", ind + 1)
            Else
                Return String.Format("{0} {1}", "Acc", ind + 1)
            End If
        Else
            If desc Then
                Return m
            Else
                Return String.Empty
            End If
        End If
    End Function

    ''' <summary>
    ''' Maps element ppal to its concrete slot through tc2_cls, then labels that slot. The lookup
    ''' value is passed as the ind argument, so it must be a valid concrete slot index.
    ''' </summary>
    Friend Function no3_cls_tc_nome_(ppal As Int32, indi As Boolean, desc As Boolean) As String
        Return no3_ntc08_nome_cls_(tc2_cls(ppal), indi, desc)

    End Function
    ''' <summary>
    ''' Same as the tc variant, but the concrete slot comes from tm2_cls.
    ''' </summary>
    Friend Function no3_cls_tm_nome_(ppal As Int32, indi As Boolean, desc As Boolean) As String
        Return no3_ntc08_nome_cls_(tm2_cls(ppal), indi, desc)

    End Function
    ''' <summary>
    ''' Same again, with the concrete slot taken from tv2_cls.
    ''' </summary>
    Friend Function no3_cls_tv_nome_(ppal As Int32, indi As Boolean, desc As Boolean) As String
        Return no3_ntc08_nome_cls_(tv2_cls(ppal), indi, desc)

    End Function
    ''' <summary>
    ''' Ignores ppal and pconc and always labels concrete slot 0.
    ''' </summary>
    Friend Function no3_cls_tg_nome_(ppal As Int32, pconc As Int32, indi As Boolean, desc As Boolean) As String
        Return no3_ntc08_nome_cls_(0, indi, desc)

    End Function

    ''' <summary>
    ''' Bar slot for element ppal is looked up in tc2_bar before labelling.
    ''' </summary>
    Friend Function no3_bar_tc_nome_(ppal As Int32, indi As Boolean, desc As Boolean) As String
        Return no3_ntc08_nome_bar_(tc2_bar(ppal), indi, desc)

    End Function
    ''' <summary>
    ''' Ignores both indices and always labels bar slot 0.
    ''' </summary>
    Friend Function no3_bar_tg_nome_(ppal As Int32, pconc As Int32, indi As Boolean, desc As Boolean) As String
        Return no3_ntc08_nome_bar_(0, indi, desc)

    End Function

    ''' <summary>
    ''' Steel slot for element ppal comes from tm2_acc.
    ''' </summary>
    Friend Function no3_acc_tm_nome_(ppal As Int32, indi As Boolean, desc As Boolean) As String
        Return no3_ntc08_nome_acc_(tm2_acc(ppal), indi, desc)

    End Function
    ''' <summary>
    ''' Two-dimensional lookup: the steel slot is tv2_conacc(ppal, pconc), so both indices must lie
    ''' inside that array's bounds.
    ''' </summary>
    Friend Function no3_acc_tv_nome_(ppal As Int32, pconc As Int32, indi As Boolean, desc As Boolean) As String
        Return no3_ntc08_nome_acc_(tv2_conacc(ppal, pconc), indi, desc)

    End Function
    ''' <summary>
    ''' Same as no3_acc_tv_nome_, but the slot is read from tv2_conacs instead of tv2_conacc.
    ''' </summary>
    Friend Function no3_acc_tv_spi_nome_(ppal As Int32, pconc As Int32, indi As Boolean, desc As Boolean) As String
        Return no3_ntc08_nome_acc_(tv2_conacs(ppal, pconc), indi, desc)

    End Function
    ''' <summary>
    ''' Ignores ppal and pconc and always labels steel slot 0.
    ''' </summary>
    Friend Function no3_acc_tg_nome_(ppal As Int32, pconc As Int32, indi As Boolean, desc As Boolean) As String
        Return no3_ntc08_nome_acc_(0, indi, desc)

    End Function

#End Region

#End Region

End Class
