Imports OmniaIS

Partial Friend Class DBPalificate

#Region "Sezioni"


    ''' <summary>
    ''' Imposta le dimensioni della sezione circolare vuota
    ''' </summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_circ_d_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)
        'Definizione del nuovo raggio della circonferenza

        Dim cz0 As Double = 0.5 * (se2_zver(psez, pcon, 1) + se2_zver(psez, pcon, 3))
        Dim cy0 As Double = 0.5 * (se2_yver(psez, pcon, 0) + se2_yver(psez, pcon, 2))

        ' The four vertices are set at top, right, bottom and left of the centre, each storing the
        ' radius val / 2 in se2_rver. Example: centre z 10, y 5 and val 40 give vertex 0 at (10,
        ' 25) and vertex 3 at (-10, 5).
        se2_zver(psez, pcon, 0) = cz0
        se2_yver(psez, pcon, 0) = cy0 + 0.5 * val
        se2_rver(psez, pcon, 0) = 0.5 * val

        se2_zver(psez, pcon, 1) = cz0 + 0.5 * val
        se2_yver(psez, pcon, 1) = cy0
        se2_rver(psez, pcon, 1) = 0.5 * val

        se2_zver(psez, pcon, 2) = cz0
        se2_yver(psez, pcon, 2) = cy0 - 0.5 * val
        se2_rver(psez, pcon, 2) = 0.5 * val

        se2_zver(psez, pcon, 3) = cz0 - 0.5 * val
        se2_yver(psez, pcon, 3) = cy0
        se2_rver(psez, pcon, 3) = 0.5 * val

    End Sub

    ''' <summary>Restituisce la larghezza della sezione quadrata piena</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_rett_a_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_yver(psez, pcon, 0) - se2_yver(psez, pcon, 3)
    End Function

    ''' <summary>Imposta la larghezza della sezione quadrata piena</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_rett_a_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' Vertices 3 and 2 stay fixed and 0 and 1 move, so 0 and 1 are assumed to share one y, and
        ' 2 and 3 another.
        se2_yver(psez, pcon, 0) = se2_yver(psez, pcon, 3) + val
        se2_yver(psez, pcon, 1) = se2_yver(psez, pcon, 2) + val

    End Sub

    ''' <summary>Restituisce l'altezza della sezione quadrata piena</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_rett_b_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_zver(psez, pcon, 1) - se2_zver(psez, pcon, 0)
    End Function

    ''' <summary>Imposta l'altezza della sezione quadrata piena</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_rett_b_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' The height changes symmetrically about the current mid-height. Vertices 0 and 3 take the
        ' low z and 1 and 2 the high z. Example: z0 = 0, z1 = 60, val = 80 gives -10 and 70.
        Dim zm As Double = 0.5 * (se2_zver(psez, pcon, 0) + se2_zver(psez, pcon, 1))

        se2_zver(psez, pcon, 0) = zm - 0.5 * val
        se2_zver(psez, pcon, 1) = zm + 0.5 * val

        se2_zver(psez, pcon, 2) = zm + 0.5 * val
        se2_zver(psez, pcon, 3) = zm - 0.5 * val

    End Sub

    ''' <summary>Restituisce la larghezza della sezione scatolare alta</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_tsi_a_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_yver(psez, pcon, 0) - se2_yver(psez, pcon, 7)
    End Function

    ''' <summary>Imposta la larghezza della sezione scatolare alta</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_tsi_a_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' dy must be read before vertex 7 is overwritten. Vertices 6 and 3 shift by the same
        ' amount as 7 and 2, so the left web thickness y7 - y6 is preserved. Example: y0 = 100, y7
        ' = 0, val = 120 gives y7 = -20 and moves y6 and y3 down by 20.
        Dim dy As Double = se2_yver(psez, pcon, 0) - se2_yver(psez, pcon, 7)

        se2_yver(psez, pcon, 7) = se2_yver(psez, pcon, 0) - val
        se2_yver(psez, pcon, 2) = se2_yver(psez, pcon, 1) - val
        se2_yver(psez, pcon, 6) -= (val - dy)
        se2_yver(psez, pcon, 3) -= (val - dy)

    End Sub

    ''' <summary>Restituisce l'altezza della sezione scatolare alta</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_tsi_b_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_zver(psez, pcon, 1) - se2_zver(psez, pcon, 0)
    End Function

    ''' <summary>Imposta l'altezza della sezione scatolare alta</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_tsi_b_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' The midpoint is kept. Vertices 0 and 7 go to the low z and 1 and 2 to the high z.
        Dim zm As Double = 0.5 * (se2_zver(psez, pcon, 0) + se2_zver(psez, pcon, 1))

        se2_zver(psez, pcon, 0) = zm - 0.5 * val
        se2_zver(psez, pcon, 1) = zm + 0.5 * val

        se2_zver(psez, pcon, 2) = zm + 0.5 * val
        se2_zver(psez, pcon, 7) = zm - 0.5 * val

    End Sub

    ''' <summary>Restituisce lo spessore dell'anima destra nella sezioni scatolare alta</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_tsi_c_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_yver(psez, pcon, 1) - se2_yver(psez, pcon, 4)
    End Function

    ''' <summary>Imposta lo spessore dell'anima destra nella sezioni scatolare alta</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_tsi_c_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' The current right web is measured as y0 - y5, not y1 - y4, so this assumes both
        ' differences are equal. Vertices 4 and 5 stay fixed. The outer ones shift by val - dy, so
        ' the total width and the left web keep their values. Example: y5 = 80, y0 = 100, val = 30
        ' gives a shift of 10 for every other vertex.
        Dim dy As Double = se2_yver(psez, pcon, 0) - se2_yver(psez, pcon, 5)

        se2_yver(psez, pcon, 0) = se2_yver(psez, pcon, 5) + val
        se2_yver(psez, pcon, 1) = se2_yver(psez, pcon, 4) + val
        se2_yver(psez, pcon, 7) += (val - dy)
        se2_yver(psez, pcon, 2) += (val - dy)
        se2_yver(psez, pcon, 6) += (val - dy)
        se2_yver(psez, pcon, 3) += (val - dy)

    End Sub

    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_tsi_d_(psez As Integer, Optional pcon As Integer = 0) As Double
        ' This returns z4 - z5, the vertical distance between inner vertices 4 and 5.
        Return se2_zver(psez, pcon, 4) - se2_zver(psez, pcon, 5)
    End Function

    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_tsi_d_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' The midpoint of z4 and z5 is kept. Vertices 5 and 6 take the low z and 4 and 3 the high
        ' z.
        Dim zm As Double = 0.5 * (se2_zver(psez, pcon, 4) + se2_zver(psez, pcon, 5))

        se2_zver(psez, pcon, 5) = zm - 0.5 * val
        se2_zver(psez, pcon, 4) = zm + 0.5 * val
        se2_zver(psez, pcon, 6) = zm - 0.5 * val
        se2_zver(psez, pcon, 3) = zm + 0.5 * val

    End Sub

    ''' <summary>Restituisce lo spessore dell'anima sinistra
    ''' nella sezion scatolare alta</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_tsi_e_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_yver(psez, pcon, 7) - se2_yver(psez, pcon, 6)
    End Function

    ''' <summary>Imposta lo spessore dell'anima sinistra
    ''' nella sezioni scatolare alta</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_tsi_e_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' Vertices 7 and 2 stay fixed, so only the inner side moves and the total width does not
        ' change.
        se2_yver(psez, pcon, 6) = se2_yver(psez, pcon, 7) - val
        se2_yver(psez, pcon, 3) = se2_yver(psez, pcon, 2) - val

    End Sub

    ''' <summary>Restituisce la larghezza della sezione scatolare invertita</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_isi_a_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_yver(psez, pcon, 0) - se2_yver(psez, pcon, 11)
    End Function

    ''' <summary>Imposta la larghezza della sezione scatolare invertita</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_isi_a_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' Vertices 0 and 1 stay fixed and 11 and 2 move to the new width. Vertices 3 and 10 shift
        ' by the same change, so y11 - y10 is preserved.
        Dim dy As Double = se2_yver(psez, pcon, 0) - se2_yver(psez, pcon, 11)

        se2_yver(psez, pcon, 11) = se2_yver(psez, pcon, 0) - val
        se2_yver(psez, pcon, 2) = se2_yver(psez, pcon, 1) - val
        se2_yver(psez, pcon, 3) -= (val - dy)
        se2_yver(psez, pcon, 10) -= (val - dy)

    End Sub

    ''' <summary>Restituisce l'altezza della sezione scatolare invertita</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_isi_b_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_zver(psez, pcon, 1) - se2_zver(psez, pcon, 0)
    End Function

    ''' <summary>Imposta l'altezza della sezione scatolare invertita</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_isi_b_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' The midpoint is kept. Vertices 0 and 11 take the low z and 1 and 2 the high z.
        Dim zm As Double = 0.5 * (se2_zver(psez, pcon, 1) + se2_zver(psez, pcon, 0))

        se2_zver(psez, pcon, 0) = zm - 0.5 * val
        se2_zver(psez, pcon, 1) = zm + 0.5 * val
        se2_zver(psez, pcon, 2) = zm + 0.5 * val
        se2_zver(psez, pcon, 11) = zm - 0.5 * val

    End Sub

    ''' <summary>Restituisce lo spessore dell'anima destra nella sezione scatolare invertita</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_isi_c_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_yver(psez, pcon, 1) - se2_yver(psez, pcon, 6)
    End Function

    ''' <summary>Imposta lo spessore dell'anima destra nella sezione scatolare invertita</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_isi_c_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' This assumes y0 - y7 equals y1 - y6, because only the latter is measured. Vertices 6 and
        ' 7 stay fixed. Vertices 2, 3, 10 and 11 follow the outer edge, so the total width y0 -
        ' y11 does not change.
        Dim dy As Double = se2_yver(psez, pcon, 1) - se2_yver(psez, pcon, 6)

        se2_yver(psez, pcon, 1) = se2_yver(psez, pcon, 6) + val
        se2_yver(psez, pcon, 0) = se2_yver(psez, pcon, 7) + val
        se2_yver(psez, pcon, 2) += (val - dy)
        se2_yver(psez, pcon, 3) += (val - dy)
        se2_yver(psez, pcon, 10) += (val - dy)
        se2_yver(psez, pcon, 11) += (val - dy)

    End Sub

    ''' <summary>Restituisce l'altezza dell'ala superiore della sezione scatolare invertita</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_isi_d_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_zver(psez, pcon, 6) - se2_zver(psez, pcon, 7)
    End Function

    ''' <summary>Imposta l'altezza dell'ala superiore della sezione scatolare invertita</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_isi_d_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' The midpoint of z6 and z7 is kept. Vertices 7 and 8 take the low z and 5 and 6 the high
        ' z.
        Dim zm As Double = 0.5 * (se2_zver(psez, pcon, 6) + se2_zver(psez, pcon, 7))

        se2_zver(psez, pcon, 7) = zm - 0.5 * val
        se2_zver(psez, pcon, 5) = zm + 0.5 * val
        se2_zver(psez, pcon, 6) = zm + 0.5 * val
        se2_zver(psez, pcon, 8) = zm - 0.5 * val

    End Sub

    ''' <summary>Restituisce la sporgenza a sinistra dell'ala superiore 
    ''' della sezione scatolare invertita</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_isi_e_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_yver(psez, pcon, 8) - se2_yver(psez, pcon, 7)
    End Function

    ''' <summary>Imposta la sporgenza a sinistra dell'ala superiore 
    ''' della sezione scatolare invertita</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_isi_e_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' The current overhang is measured as y5 - y6, so it must match y8 - y7. Vertices 4 and 9
        ' shift with 5 and 8, which keeps y9 - y8 unchanged.
        Dim dy As Double = se2_yver(psez, pcon, 5) - se2_yver(psez, pcon, 6)

        se2_yver(psez, pcon, 8) = se2_yver(psez, pcon, 7) + val
        se2_yver(psez, pcon, 5) = se2_yver(psez, pcon, 6) + val
        se2_yver(psez, pcon, 4) += (val - dy)
        se2_yver(psez, pcon, 9) += (val - dy)

    End Sub

    ''' <summary>Restituisce la sporgenza a destra dell'ala superiore 
    ''' della sezione scatolare invertita</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_isi_f_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_yver(psez, pcon, 9) - se2_yver(psez, pcon, 8)
    End Function

    ''' <summary>Imposta la sporgenza a destra dell'ala superiore 
    ''' della sezione scatolare invertita</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_isi_f_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' Vertices 8 and 5 stay fixed, and 9 and 4 move by the same value.
        se2_yver(psez, pcon, 9) = se2_yver(psez, pcon, 8) + val
        se2_yver(psez, pcon, 4) = se2_yver(psez, pcon, 5) + val

    End Sub

    ''' <summary>Restituisce la sporgenza a destra dell'ala inferiore 
    ''' della sezione scatolare invertita</summary>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_isi_g_(psez As Integer, Optional pcon As Integer = 0) As Double
        Return se2_yver(psez, pcon, 11) - se2_yver(psez, pcon, 10)
    End Function

    ''' <summary>Imposta la sporgenza a destra dell'ala inferiore 
    ''' della sezione scatolare invertita</summary>
    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_isi_g_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' Vertices 11 and 2 stay fixed, and 10 and 3 move by the same value.
        se2_yver(psez, pcon, 10) = se2_yver(psez, pcon, 11) - val
        se2_yver(psez, pcon, 3) = se2_yver(psez, pcon, 2) - val

    End Sub

    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Function se3_qs_isi_h_(psez As Integer, Optional pcon As Integer = 0) As Double
        ' This returns z3 - z10, the vertical distance between vertices 3 and 10.
        Return se2_zver(psez, pcon, 3) - se2_zver(psez, pcon, 10)
    End Function

    ''' <param name="val">valore di imposizione</param>
    ''' <param name="psez">indice della sezione</param>
    ''' <param name="pcon">indice del contorno</param>
    Friend Sub se3_qs_isi_h_imp(val As Double, psez As Integer, Optional pcon As Integer = 0)

        ' The midpoint of z3 and z10 is kept. Vertices 10 and 9 take the low z and 3 and 4 the
        ' high z.
        Dim zm As Double = 0.5 * (se2_zver(psez, pcon, 3) + se2_zver(psez, pcon, 10))

        se2_zver(psez, pcon, 10) = zm - 0.5 * val
        se2_zver(psez, pcon, 3) = zm + 0.5 * val
        se2_zver(psez, pcon, 4) = zm + 0.5 * val
        se2_zver(psez, pcon, 9) = zm - 0.5 * val

    End Sub

#End Region

#Region "Opera"

    ''' <summary>Restiusce la stringa col testo della sigla di un vertice.</summary>
    ''' <param name="ind">Indice del vertice</param>
    Friend Function eo3_sigla_vertice_(ind As Integer) As String
        ' The label is one-based, so index 0 is shown as V1.
        Return String.Format("V{0}", ind + 1)
    End Function

    ''' <summary>Restiusce la stringa col testo della sigla di un punto di sollevamento.</summary>
    ''' <param name="ind">Indice del punto di sollevamento</param>
    Friend Function eo3_sigla_puntosoll_(ind As Integer) As String
        Return String.Format("P{0}", ind + 1)
    End Function

    ''' <summary>
    ''' Aggiunge un vertice in coda al poligono dell'opera.
    ''' </summary>
    ''' <remarks>Se il poligono non ha vertici aggiunge l'origine.
    ''' Se c'è un solo vertice aggiunge il secondo con stesse coordinate +100.
    ''' Altrimenti aggiunge in coda il punto medio tra i due punti estremi.
    ''' </remarks>
    ''' <seealso cref="eo2_xver(), eo2_yver(), eo2_nver"/>
    Friend Sub eo3_aggiungi_vertice()

        Select Case eo2_nver

            ' A negative count is only reset to 0, and no vertex is added in this call.
            Case Is < 0
                eo2_nver = 0

            Case 0
                eo3_aggiungi_vertice(0, 0)

            ' A second vertex is placed at +100 in both X and Y from the first.
            Case 1
                eo3_aggiungi_vertice(eo2_xver(0) + 100, eo2_yver(0) + 100)

            Case Else

                ' The midpoint of the closing side is appended after the last vertex, so the
                ' outline keeps its shape. Example: first (0,0) and last (0,100) give (0,50).
                Dim x As Double = 0.5 * (eo2_xver(0) + eo2_xver(eo2_nver - 1))
                Dim y As Double = 0.5 * (eo2_yver(0) + eo2_yver(eo2_nver - 1))

                eo3_aggiungi_vertice(x, y)

        End Select

    End Sub

    ''' <summary>
    ''' Aggiunge un vertice in coda al poligono
    ''' </summary>
    ''' <param name="x">Coordinata X del vertice</param>
    ''' <param name="y">Coordinata Y del vertice</param>
    ''' <seealso cref="eo2_xver(), eo2_yver(), eo2_nver"/>
    Friend Sub eo3_aggiungi_vertice(x As Double, y As Double)
        ' No bounds check is made: eo2_nver must be below the array length.
        eo2_xver(eo2_nver) = x
        eo2_yver(eo2_nver) = y
        eo2_nver += 1
    End Sub

    ''' <summary>
    ''' Inserisce un vertice nel poligono dell'opera
    ''' </summary>
    ''' <param name="ind">Indice dove inserire il vertice</param>
    ''' <remarks>Il nuovo punto viene inserito nella posizione
    ''' data dall'indice e i vertici successivi vengono spostati in avanti. 
    ''' Il punto viene aggiunto in posizione media, tra quella precedente 
    ''' e quella successiva.
    ''' <seealso cref="eo2_xver(), eo2_yver(), eo2_nver"/>
    ''' </remarks>
    Friend Sub eo3_inserisci_vertice(ind As Integer)

        Dim x As Double = 0
        Dim y As Double = 0

        ' For ind > 0 both ind - 1 and ind must be existing vertices. The new vertex then lies on
        ' the side between them, so the outline's shape is unchanged. Example: (0,0) and (10,20)
        ' give (5,10).
        If ind > 0 Then

            x = 0.5 * (eo2_xver(ind - 1) + eo2_xver(ind))
            y = 0.5 * (eo2_yver(ind - 1) + eo2_yver(ind))

        Else

            ' At index 0 the new vertex is the midpoint of the closing side, from the last vertex
            ' to the first.
            x = 0.5 * (eo2_xver(eo2_nver - 1) + eo2_xver(0))
            y = 0.5 * (eo2_yver(eo2_nver - 1) + eo2_yver(0))

        End If

        eo3_inserisci_vertice(ind, x, y)

    End Sub

    ''' <summary>
    ''' Inserisce un vertice nel poligono
    ''' </summary>
    ''' <param name="ind">Indice dove inserire il vertice</param>
    ''' <param name="x">Coordinata X del vertice</param>
    ''' <param name="y">Coordinata Y del vertice</param>
    ''' <seealso cref="eo2_xver(), eo2_yver(), eo2_nver"/>
    ''' <remarks>Il nuovo punto viene inserito nella posizione
    ''' data dall'indice e i vertici successivi vengono spostati in avanti.</remarks>
    Friend Sub eo3_inserisci_vertice(ind As Integer, x As Double, y As Double)

        'Sposto tutti i vertici un posto più avanti
        For i As Integer = eo2_nver - 1 To ind Step -1
            eo3_copia_vertice(i, i + 1)
        Next

        'Inserisco il punto nella posizione indicata
        eo2_xver(ind) = x
        eo2_yver(ind) = y
        eo2_nver += 1

    End Sub

    ''' <summary>
    ''' Elimina un vertice nel poligono dell'opera
    ''' </summary>
    ''' <param name="ind">Indice del vertice da eliminare</param>
    ''' <remarks>I vertici successivi vengono spostati indietro.
    ''' <seealso cref="eo2_xver(), eo2_yver(), eo2_nver"/>
    ''' </remarks>
    Friend Sub eo3_elimina_vertice(ind As Integer)

        ' Later vertices move down one place. The old last slot keeps a stale copy, and it is
        ' ignored once the count drops. The count is decremented without checking ind.
        For i As Integer = ind To eo2_nver - 2
            eo3_copia_vertice(i + 1, i)
        Next

        eo2_nver -= 1

    End Sub

    ''' <summary>
    ''' Copia un vertice nel poligono dell'opera
    ''' </summary>
    ''' <param name="indori">Indice del vertice da copiare</param>
    ''' <param name="inddest">Indice di destinazione del vertice</param>
    ''' <seealso cref="eo2_xver(), eo2_yver(), eo2_nver"/>
    Friend Sub eo3_copia_vertice(indori As Integer, inddest As Integer)
        eo2_xver(inddest) = eo2_xver(indori)
        eo2_yver(inddest) = eo2_yver(indori)
    End Sub

    ''' <summary>
    ''' Svuota il poligono dell'opera
    ''' </summary>
    ''' <seealso cref="eo2_nver"/>
    Friend Sub eo3_svuota_vertici()
        ' Only the count is reset. Old coordinates stay in the arrays until they are overwritten.
        eo2_nver = 0
    End Sub

    ''' <summary>
    ''' Aggiunge un punto di sollevamento
    ''' </summary>
    ''' <param name="x">Coordinata X del punto</param>
    ''' <param name="y">Coordinata Y del punto</param>
    ''' <param name="z">Quota del punto</param>
    ''' <seealso cref="eo2_npas, eo2_xpas, eo2_ypas, eo2_zpas,
    ''' eo2_spas, eo2_rpas, eo2_dpas, eo2_3pas"/>
    Friend Sub eo3_aggiungi_puntosoll(x As Double, y As Double, z As Double)

        eo2_xpas(eo2_npas) = x
        eo2_ypas(eo2_npas) = y
        eo2_zpas(eo2_npas) = z

        ' The first point gets the rectangular section, or 0 when se3_trova_sezione_ returns a
        ' negative value. Later points copy the section of the previous point.
        If eo2_npas > 0 Then
            eo2_spas(eo2_npas) = eo2_spas(eo2_npas - 1)
        Else
            Dim ipas As Integer = se3_trova_sezione_(FormaSezione.Rettangolare)
            If ipas >= 0 Then
                eo2_spas(eo2_npas) = ipas
            Else
                eo2_spas(eo2_npas) = 0
            End If
        End If

        ' These are the reset values for a new point: eo2_rpas 0, eo2_dpas empty and eo2_3pas -1.
        eo2_rpas(eo2_npas) = 0
        eo2_dpas(eo2_npas) = String.Empty
        eo2_3pas(eo2_npas) = -1
        eo2_npas += 1

    End Sub

    ''' <summary>
    ''' Inserisce un punto di sollevamento
    ''' </summary>
    ''' <param name="ind">Indice del punto da inserire</param>
    ''' <param name="x">Coordinata X del punto</param>
    ''' <param name="y">Coordinata Y del punto</param>
    ''' <param name="z">Quota del punto</param>
    ''' <seealso cref="eo2_npas, eo2_xpas, eo2_ypas, eo2_zpas, 
    ''' eo2_spas, eo2_rpas, eo2_dpas, eo2_3pas"/>
    Friend Sub eo3_inserisci_puntosoll(ind As Integer, x As Double, y As Double, z As Double)

        ' The loop runs from the end backwards so each point is copied up before its slot is
        ' overwritten. The arrays must have room for eo2_npas + 1 entries.
        For i As Integer = eo2_npas - 1 To ind Step -1
            eo3_copia_puntosoll(i, i + 1)
        Next

        eo2_xpas(ind) = x
        eo2_ypas(ind) = y
        eo2_zpas(ind) = z

        ' A new point takes the section of the point now before it. At index 0 it uses the
        ' rectangular section from se3_trova_sezione_, not the section of the point it displaced.
        ' If that call returns a negative value, section 0 is used.
        If ind > 0 Then
            eo2_spas(ind) = eo2_spas(ind - 1)
        Else
            Dim ipas As Integer = se3_trova_sezione_(FormaSezione.Rettangolare)
            If ipas >= 0 Then
                eo2_spas(ind) = ipas
            Else
                eo2_spas(ind) = 0
            End If
        End If

        eo2_rpas(ind) = 0
        eo2_dpas(ind) = String.Empty
        eo2_3pas(ind) = -1
        eo2_npas += 1

    End Sub

    ''' <summary>
    ''' Elimina un punto di sollevamento
    ''' </summary>
    ''' <param name="ind">Indice del punto da eliminare</param>
    ''' <seealso cref="eo2_npas"/>
    Friend Sub eo3_elimina_puntosoll(ind As Integer)

        For i As Integer = ind To eo2_npas - 2
            eo3_copia_puntosoll(i + 1, i)
        Next

        eo2_npas -= 1

    End Sub

    ''' <summary>
    ''' Copia un punto di sollevamento
    ''' </summary>
    ''' <param name="indori">Indice del punto da copiare</param>
    ''' <param name="inddest">Indice con cui copiare</param>
    ''' <seealso cref="eo2_npas, eo2_xpas, eo2_ypas, eo2_zpas, 
    ''' eo2_spas, eo2_rpas, eo2_dpas, eo2_3pas"/>
    Friend Sub eo3_copia_puntosoll(indori As Integer, inddest As Integer)

        ' The lifting-point data lives in seven parallel arrays counted by eo2_npas. Any new
        ' per-point array must also be copied here and set in the add and insert routines, or
        ' shifting will misalign it.
        eo2_xpas(inddest) = eo2_xpas(indori)
        eo2_ypas(inddest) = eo2_ypas(indori)
        eo2_zpas(inddest) = eo2_zpas(indori)
        eo2_spas(inddest) = eo2_spas(indori)
        eo2_rpas(inddest) = eo2_rpas(indori)
        eo2_dpas(inddest) = eo2_dpas(indori)
        eo2_3pas(inddest) = eo2_3pas(indori)

    End Sub

    ''' <summary>
    ''' Svuota l'elenco dei punti di sollevamento
    ''' </summary>
    ''' <seealso cref="eo2_npas"/>
    Friend Sub eo3_svuota_puntisoll()
        ' Only the count is reset. The per-point arrays keep their old values.
        eo2_npas = 0
    End Sub

    ''' <summary>Restituisce gli estremi in X della pianta dell'opera.</summary>
    ''' <param name="x0">In uscita: minimo dei valori in X</param>
    ''' <param name="x1">In uscita: massimo dei valori in X</param>
    ''' <param name="cso">Indica se considerare l'opera modificata per 
    ''' sequenze</param>
    ''' <remarks>I punti di intersezione vengono calcolati
    ''' cercando l'intersezine tra due lati considerati, facendoli 
    ''' sempre passare per i punti con indice minore.</remarks>
    Friend Sub eo3_estremi_x(ByRef x0 As Double, ByRef x1 As Double, cso As Boolean)

        x0 = 0
        x1 = 0

        ' With no vertices both extents stay 0, which is indistinguishable from a plan lying at
        ' the origin.
        If eo2_nver <= 0 Then Exit Sub 'errore uscita normale
        Dim i As Integer
        Dim pint As G2dPunto

        If cso = False Then

            x0 = eo2_xver(0)
            x1 = eo2_xver(0)

            For i = 1 To eo2_nver - 1
                x0 = Math.Min(x0, eo2_xver(i))
                x1 = Math.Max(x1, eo2_xver(i))
            Next

        Else

            'Punto 0
            pint = eo3_punto2d_(0, True)
            x0 = pint.x
            x1 = pint.x

            'Punti successivi
            For i = 1 To eo2_nver - 1
                pint = eo3_punto2d_(i, True)
                x0 = Math.Min(x0, pint.x)
                x1 = Math.Max(x1, pint.x)
            Next

        End If

    End Sub

    ''' <summary>Restituisce gli estremi in Y della pianta dell'opera.</summary>
    ''' <param name="y0">In uscita: minimo dei valori in Y</param>
    ''' <param name="y1">In uscita: massimo dei valori in Y</param>
    ''' <param name="cso">Indica se considerare l'opera modificata per 
    ''' sequenze</param>
    ''' <remarks>I punti di intersezione vengono calcolati
    ''' cercando l'intersezine tra due lati considerati, facendoli 
    ''' sempre passare per i punti con indice minore.</remarks>
    Friend Sub eo3_estremi_y(ByRef y0 As Double, ByRef y1 As Double, cso As Boolean)

        y0 = 0
        y1 = 0

        ' With no vertices both extents stay 0.
        If eo2_nver <= 0 Then Exit Sub 'errore uscita normale
        Dim i As Integer
        Dim pint As G2dPunto

        If cso = False Then

            y0 = eo2_yver(0)
            y1 = eo2_yver(0)

            For i = 1 To eo2_nver - 1
                y0 = Math.Min(y0, eo2_yver(i))
                y1 = Math.Max(y1, eo2_yver(i))
            Next

        Else

            'Punto 0
            pint = eo3_punto2d_(0, True)
            y0 = pint.y
            y1 = pint.y

            'Punti successivi
            For i = 1 To eo2_nver - 1
                pint = eo3_punto2d_(i, True)
                y0 = Math.Min(y0, pint.y)
                y1 = Math.Max(y1, pint.y)
            Next

        End If

    End Sub

    ''' <summary>Calcola la distanza tra un punto e la pianta dell'opera</summary>
    ''' <param name="x">Coordinata X del punto</param>
    ''' <param name="y">Coordinata Y del punto</param>
    ''' <param name="cso">Modo. Se false, viene valutata la pianta senza spessore,
    ''' se true invece viene valutata la pianta reale, dipendente da camicie
    ''' e sequenze</param>
    Friend Function eo3_distanza_entita_(x As Double, y As Double, cso As Boolean) As Double
        Dim ilat As Integer
        Dim iver As Integer
        Dim dist As Double
        eo3_distanza_entita_(x, y, cso, ilat, iver, dist)
        Return dist
    End Function

    ''' <summary>Calcola la distanza tra un punto e la pianta dell'opera.
    ''' La distanza iniziale vienen posta infinita.</summary>
    ''' <param name="x">Coordinata X del punto</param>
    ''' <param name="y">Coordinata Y del punto</param>
    ''' <param name="cso">Indica se considerare l'opera modificata per 
    ''' sequenze</param>
    ''' <param name="ilat">Indice del lato che contiene il punto trovato
    ''' o -1 se non ci sono lati nè vertici.</param>
    ''' <param name="iver">Indice del vertice più vicino 
    ''' al punto trovato o -1</param>
    ''' <param name="dist">Disatnza trovata o infinito</param>
    Friend Sub eo3_distanza_entita_(x As Double, y As Double, cso As Boolean, ByRef ilat As Integer, ByRef iver As Integer, ByRef dist As Double)

        'Inizializzazione
        ilat = -1
        iver = -1
        ' With no vertices the outputs stay at -1, -1 and infinity, and callers can test for that.
        dist = Double.PositiveInfinity

        If eo2_nver < 1 Then Exit Sub
        Dim v0 As Integer
        Dim v1 As Integer
        Dim d2 As Double
        Dim pp As New G2dPunto(x, y)

        'Gestione di un solo punto
        If eo2_nver = 1 Then
            ilat = 0
            iver = 0
            dist = G2d.DistanzaPuntoPunto(pp, eo3_punto2d_(0, cso))
        End If

        'Valutazione dei lati
        ilat = 0
        d2 = 0.0
        Dim i As Integer
        Dim pi As G2dPunto
        Dim pj As G2dPunto
        Dim d2t As Double

        ' Index i + 1 reaches eo2_nver on the last pass, and eo3_punto2d_ wraps it to 0, so the
        ' closing side from the last vertex back to the first is included. Squared distances are
        ' compared here and only the minimum is square-rooted.
        For i = 0 To eo2_nver - 1
            pi = eo3_punto2d_(i, cso)
            pj = eo3_punto2d_(i + 1, cso)
            d2t = G2d.DistanzaPuntoSegmento2(pp, pi, pj)
            If i = 0 Then
                d2 = d2t
            ElseIf d2t < d2 Then
                d2 = d2t
                ilat = i
            End If
        Next i

        'Valutazione dei vertici
        v0 = ilat
        v1 = (ilat + 1) Mod eo2_nver

        If G2d.DistanzaPuntoPunto2(pp, eo3_punto2d_(v0, cso)) > G2d.DistanzaPuntoPunto2(pp, eo3_punto2d_(v1, cso)) Then
            iver = v1
        Else
            iver = v0
        End If

        dist = Math.Sqrt(d2)
    End Sub

    ''' <summary>Restituisce l'indice di un punto di sollevamento in un certo punto.</summary>
    ''' <param name="x">Coordinata X del punto di sollevamento</param>
    ''' <param name="y">Coordinata Y del punto di sollevamento</param>
    ''' <returns>Indice del punto di sollevamento più vicino; -1 se non ce ne sono.</returns>
    Friend Function eo3_trova_puntosoll_(x As Double, y As Double) As Integer

        'Per default nessun punto trovato
        If eo2_npas <= 0 Then Return -1

        'Cerco il punto più vicino, assumendolo per default
        Dim iv As Integer = 0
        Dim d As Double = eo3_distanza_puntosoll_(0, x, y)
        Dim i As Integer
        Dim dt As Double

        For i = 1 To eo2_npas - 1
            dt = eo3_distanza_puntosoll_(i, x, y)
            ' The comparison is strict, so among equally distant points the lowest index wins. The
            ' nearest point is returned however far it is.
            If dt < d Then
                iv = i
                d = dt
            End If
        Next
        Return iv

    End Function

    ''' <summary>Calcola la distanza tra un punto e un punto di sollevamento</summary>
    ''' <param name="ipas">Indice del punto di sollevamento</param>
    ''' <param name="x">Coordinata X del punto</param>
    ''' <param name="y">Coordinata Y del punto</param>
    Friend Function eo3_distanza_puntosoll_(ipas As Integer, x As Double, y As Double) As Double
        Dim pp As New G2dPunto(x, y)
        Return G2d.DistanzaPuntoPunto(pp, eo3_punto2d_puntosoll_(ipas))
    End Function

    ''' <summary>Restituisce il punto 2d di un vertice della pianta dell'opera</summary>
    ''' <param name="iver">Indice del vertice</param>
    ''' <param name="cso">Indica se considerare l'opera modificata per 
    ''' sequenze</param>
    Friend Function eo3_punto2d_(iver As Integer, cso As Boolean) As G2dPunto

        ' With cso False, or when eo2_hmag or eo2_fmag is not positive, the raw vertex is
        ' returned. The index is reduced modulo eo2_nver, so the index eo2_nver gives vertex 0
        ' again.
        If Not cso OrElse eo2_hmag <= 0 OrElse eo2_fmag <= 0 Then
            iver = iver Mod eo2_nver
            Dim pv As New G2dPunto(eo2_xver(iver), eo2_yver(iver))
            Return pv
        End If

        'Vertici precedente, corrente e successivo
        Dim iprec As Integer = iver - 1
        If iprec < 0 Then
            iprec = eo2_nver - 1
        End If
        Dim icorr As Integer = iver Mod eo2_nver
        Dim isucc As Integer = (iver + 1) Mod eo2_nver

        Dim p0 As New G2dPunto(eo2_xver(iprec), eo2_yver(iprec))
        Dim p1 As New G2dPunto(eo2_xver(icorr), eo2_yver(icorr))
        Dim p2 As New G2dPunto(eo2_xver(isucc), eo2_yver(isucc))

        ' The flag passed to PuntoBisettrice follows the side of line p0-p1 on which p2 lies, as
        ' PosizionePuntoRetta reports it. This keeps the offset of eo2_fmag on the same side of
        ' the outline at every corner, whatever the turn direction.
        If G2d.PosizionePuntoRetta(p0, p1, p2) > 0 Then
            Return G2d.PuntoBisettrice(p0, p1, p2, eo2_fmag, True)
        End If
        Return G2d.PuntoBisettrice(p0, p1, p2, eo2_fmag, False)

    End Function

    ''' <summary>Restituisce il poligono 2d della pianta dell'opera</summary>
    ''' <param name="cso">Indica se considerare l'opera modificata per 
    ''' sequenze</param>
    Friend Function eo3_poligono2d_(cso As Boolean) As G2dPoligono
        Dim pol As New G2dPoligono(eo2_nver)
        For i As Integer = 0 To eo2_nver - 1
            pol.Vertice(i) = eo3_punto2d_(i, cso)
        Next
        Return pol
    End Function

    ''' <summary>Restituisce il punto 3d di un vertice alla base inferiore dell'opera</summary>
    ''' <param name="iver">Indice del vertice</param>
    ''' <param name="cso">Indica se considerare l'opera modificata per 
    ''' sequenze</param>
    Friend Function eo3_punto3d_binf_(iver As Integer, cso As Boolean) As G3dPunto
        ' The index is reduced before the branch, so the raw arrays are never read out of range
        ' for iver up to any multiple of eo2_nver.
        iver = iver Mod eo2_nver
        Dim p2 As G2dPunto
        Dim p3 As G3dPunto
        ' The plain lower base is at eo2_zppo. The shifted lower base is eo2_hmag below it.
        If Not cso Then
            p3 = New G3dPunto(eo2_xver(iver), eo2_yver(iver), eo2_zppo)
            Return p3
        End If
        p2 = eo3_punto2d_(iver, True)
        p3 = New G3dPunto(p2.x, p2.y, eo2_zppo - eo2_hmag)
        Return p3
    End Function

    ''' <summary>Restituisce il punto 3d di un vertice alla base superiore dell'opera</summary>
    ''' <param name="iver">Indice del vertice</param>
    ''' <param name="cso">Indica se considerare l'opera modificata per 
    ''' sequenze</param>
    Friend Function eo3_punto3d_bsup_(iver As Integer, cso As Boolean) As G3dPunto
        iver = iver Mod eo2_nver
        Dim p2 As G2dPunto
        Dim p3 As G3dPunto
        ' The plain upper base is at eo2_zppo + eo2_hstr. The shifted upper base is at eo2_zppo.
        If Not cso Then
            p3 = New G3dPunto(eo2_xver(iver), eo2_yver(iver), eo2_zppo + eo2_hstr)
            Return p3
        End If
        p2 = eo3_punto2d_(iver, True)
        p3 = New G3dPunto(p2.x, p2.y, eo2_zppo)
        Return p3
    End Function

    ''' <summary>Restituisce la polilinea 3d chiusa della base inferiore dell'opera</summary>
    ''' <param name="cso">Indica se considerare l'opera modificata per 
    ''' sequenze</param>
    Friend Function eo3_polilinea3d_binf_(cso As Boolean) As G3dPolilinea
        ' One extra vertex repeats the first to close the polyline. With no vertices, the single
        ' slot is left unset.
        Dim pl As New G3dPolilinea(eo2_nver + 1)
        For i As Integer = 0 To eo2_nver - 1
            pl.Vertice(i) = eo3_punto3d_binf_(i, cso)
        Next
        If eo2_nver > 0 Then
            pl.Vertice(eo2_nver) = pl.Vertice(0)
        End If
        Return pl
    End Function

    ''' <summary>Restituisce la polilinea 3d chiusa della base superiore dell'opera</summary>
    ''' <param name="cso">Indica se considerare l'opera modificata per 
    ''' sequenze</param>
    Friend Function eo3_polilinea3d_bsup_(cso As Boolean) As G3dPolilinea
        ' The last vertex repeats the first so that the polyline is closed.
        Dim pl As New G3dPolilinea(eo2_nver + 1)
        For i As Integer = 0 To eo2_nver - 1
            pl.Vertice(i) = eo3_punto3d_bsup_(i, cso)
        Next
        If eo2_nver > 0 Then
            pl.Vertice(eo2_nver) = pl.Vertice(0)
        End If
        Return pl
    End Function

    ''' <summary>Restituisce il punto 2d di un punto di sollevamento</summary>
    ''' <param name="ipas">Indice del punto di sollevamento</param>
    ''' <returns>un punto 2d</returns>
    Friend Function eo3_punto2d_puntosoll_(ipas As Integer) As G2dPunto
        ' No wrapping is applied, so ipas must be below eo2_npas.
        Dim p2 As New G2dPunto(eo2_xpas(ipas), eo2_ypas(ipas))
        Return p2
    End Function

    ''' <summary>Restituisce un booleano che indica se la sezione
    ''' è utilizzata nell'opera</summary>
    ''' <param name="psez">Indice della sezione.</param>
    ''' <returns>Booleano di utilizzo della sezione</returns>
    Friend Function eo3_sezione_utilizzata_(psez As Integer) As Boolean
        ' Only the sections assigned to lifting points count as used.
        For i As Integer = 0 To eo2_npas - 1
            If psez = eo2_spas(i) Then Return True
        Next i
        Return False
    End Function

    ''' <summary>Restituisce il numero di sezioni utilizzate nell'opera</summary>
    Friend Function eo3_numero_sezioni_utilizzate_() As Integer
        Dim n As Integer = 0
        ' Every index from 0 to se2_nro - 1 is checked once.
        For i As Integer = 0 To se2_nro - 1
            If eo3_sezione_utilizzata_(i) Then
                n += 1
            End If
        Next
        Return n
    End Function

    ''' <summary>Restituisce il peso dell'opera</summary>
    Friend Function eo3_peso_() As Double
        ' The plain outline is used. Fewer than three vertices or a non-positive height give 0.
        ' Area times height is scaled by 0.0025: area 100 and height 2 give 0.5.
        If eo2_nver < 3 OrElse eo2_hstr <= 0 Then Return 0
        Dim pol As G2dPoligono = eo3_poligono2d_(False)
        Dim vol As Double = pol.Area() * eo2_hstr
        Return vol * 0.0025
    End Function

    ''' <summary>Restituisce il baricentro 2d della pianta dell'opera</summary>
    Friend Function eo3_baricentro_2d_() As G2dPunto
        ' This returns the zero point for fewer than three vertices or a negative height.
        If eo2_nver < 3 OrElse eo2_hstr < 0 Then Return G2dPunto.Zero
        Dim pol As G2dPoligono = eo3_poligono2d_(False)
        Return pol.Baricentro()
    End Function

    ''' <summary>Restituisce il baricentro 3d dell'opera</summary>
    Friend Function eo3_baricentro_() As G3dPunto
        Dim p2 As G2dPunto = eo3_baricentro_2d_()
        ' The centroid sits at mid-height. Example: eo2_zppo 0 and eo2_hstr 2 give z 1.
        Dim p3 As New G3dPunto(p2.x, p2.y, eo2_zppo + 0.5 * eo2_hstr)
        Return p3
    End Function

#End Region

#Region "Casi di carico"

    ''' <summary>Restituisce il testo esteso del tipo di caso di carico</summary>
    ''' <param name="tc">Tipo di caso</param>
    Friend Function cc3_testo_esteso_tipo_(tc As TipoCaso) As String
        Select Case tc
            Case TipoCaso.Nessuno
                Return "Nessuno"
            Case TipoCaso.SLU
                Return "Stato limite ultimo"
            Case TipoCaso.SLU_GEO
                Return "SLU Geotecnico"
            Case TipoCaso.SLU_EQU
                Return "SLU Equilibrio"
            Case TipoCaso.SLU_INC
                Return "SLU Incendio"
            Case TipoCaso.SLD
                Return "Stato limite di danno"
            Case TipoCaso.Rara
                Return "Rara"
            Case TipoCaso.Frequente
                Return "Frequente"
            Case TipoCaso.Quasi_Permamente
                Return "Quasi Permanente"
            ' Values not listed give an empty string.
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>Restituisce il testo ristretto del tipo di caso di carico</summary>
    ''' <param name="tc">Tipo di caso</param>
    Friend Function cc3_testo_ristretto_tipo_(tc As TipoCaso) As String
        Select Case tc
            Case TipoCaso.Nessuno
                Return "Nessuno"
            Case TipoCaso.SLU
                Return "SLU"
            Case TipoCaso.SLU_GEO
                Return "SLU Geo"
            Case TipoCaso.SLU_EQU
                Return "SLU Equ"
            Case TipoCaso.SLU_INC
                Return "SLU Inc"
            Case TipoCaso.SLD
                Return "SLD"
            Case TipoCaso.Rara
                Return "Rara"
            Case TipoCaso.Frequente
                Return "Freq"
            Case TipoCaso.Quasi_Permamente
                Return "QPerm"
            ' Values not listed give an empty string.
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>Restituisce il nome e/o la descrizione di un caso di carico</summary>
    ''' <param name="pcas">Indice del caso</param>
    ''' <param name="nome">Indica se includere il nome</param>
    ''' <param name="desc">Indica se includere la descrizione</param>
    Friend Function cc3_nome_caso_(pcas As Integer, nome As Boolean, desc As Boolean) As String
        Dim testo As String = cc2_nome(pcas)
        ' A null or empty name is replaced by a one-based label built from pcas.
        If String.IsNullOrEmpty(testo) Then
            testo = String.Format("Caso {0}", pcas + 1)
        End If
        If nome Then
            If desc Then
                ' The description is joined to the name only when both are requested. Requesting
                ' neither gives an empty string.
                Return String.Format("{0} - {1}", testo, cc2_desc(pcas))
            End If
            Return testo
        End If
        If desc Then
            Return cc2_desc(pcas)
        End If
        Return String.Empty
    End Function

    ''' <summary>Restituisce la sigla di un caso di carico</summary>
    ''' <param name="ind">Indice del caso</param>
    Friend Function cc3_sigla_caso_(ind As Integer) As String
        Return String.Format("C{0}", ind + 1)
    End Function

    ''' <summary>Azzera un caso di carico</summary>
    ''' <param name="ind">Indice del caso</param>
    Friend Sub cc3_azzera_caso(ind As Integer)
        cc2_nome(ind) = String.Empty
        cc2_desc(ind) = String.Empty
        ' A reset case becomes SLU, not Nessuno.
        cc2_tipo(ind) = TipoCaso.SLU
        cc2_sism(ind) = False
        cc2_nses(ind) = 0
        ' The bound is inclusive, so 129 entries are reset and the second dimension of cc2_pspm
        ' and cc2_pseo must reach at least 128.
        For i As Integer = 0 To 128
            cc3_azzera_sestetto(ind, i)
        Next
    End Sub

    ''' <summary>Azzera un sestetto di un caso di carico</summary>
    ''' <param name="pcas">Indice del caso</param>
    ''' <param name="ind">Indice del sestetto</param>
    Friend Sub cc3_azzera_sestetto(pcas As Integer, ind As Integer)
        ' The bounds are inclusive: 301 entries of cc2_pspm and 51 of cc2_pseo are set to -1. The
        ' third dimensions must reach at least 300 and 50.
        For i As Integer = 0 To 300
            cc2_pspm(pcas, ind, i) = -1
        Next
        For j As Integer = 0 To 50
            cc2_pseo(pcas, ind, j) = -1
        Next
    End Sub

#End Region

End Class
