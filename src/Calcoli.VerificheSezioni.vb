' Prepares and evaluates the inputs for the section checks of piles. Concrete and steel materials,
' the section outline and the bars are loaded into a PfdEc2 object through the CA2_ routines. When
' an abscissa x falls between two stored sections at x0 and x1, the geometry, bar data and derived
' quantities are blended linearly, with shortcuts at either end. For the z and y directions it
' derives shear width, lever depth, gross area and longitudinal steel, and also concrete and steel
' areas for the reinforcement percentage and the peak Von Mises stress of a hollow tube. Each
' check's demand, capacity and safety factor is then recorded in DBRisultati and folded into a
' per-pile summary.
Imports OmniaIS.NorNTC14gen08
Imports OmniaIS.NorNTC14spe08
Imports p_calsez
Imports p_calsez.materialiCA08_funzioniedati
Imports p_calsez.pfd_classePrincipale
Imports p_calsez.calcoli_CA
Imports p_calsez.calcoli_CA.calcoliFacilitatiCA

Imports OmniaIS

Partial Module Calcoli
    ''' <summary>
    ''' Gathers the shear inputs of pile ipa at depth z: width, lever depth and longitudinal steel
    ''' from the interpolated section, mean compression from the normal force, and area and value
    ''' from the tg2_at_ fields; returns False when any of these cannot be formed.
    ''' </summary>
    Private Function veri_strutturali_fus_tg_pfd_tag_z_(ByVal db As DBPalificate, ByVal ipa As Integer, ByVal z As OmniaIS.MatCoordLim,
                                                       ByVal nors As Double, ByVal moms As Double,
                                                       ByVal pfd As PfdEc2,
                                                       ByRef tag_bwy As Double, ByRef tag_dz As Double, ByRef tag_asl As Double, ByRef tag_asw As Double, ByRef tag_ps As Double, ByRef tag_sigcp As Double) As Boolean

        Dim alfa, beta, Ast As Double
        Dim ic As Integer
        ' A negative ic means no field was found for -z. The two values returned in alfa and beta
        ' are passed below as the bounding abscissas x0 and x1, with -z.Valore as the position to
        ' interpolate.
        ic = db.tg3_campo_da_s_(ipa, -z, alfa, beta)
        If ic < 0 Then Return False

        Dim isSup As Integer = 0
        ' A negative moment gives tipo 1, which in veri_versez_taglio_z_ takes bars from the band
        ' ending at zmaG; otherwise bars come from the band starting at zmiG.
        If moms < 0 Then isSup = 1
        veri_versez_taglio_z_intermedia_(db, db.tg2_cons0(ipa, ic), alfa, db.tg2_cons1(ipa, ic), beta, -z.Valore, isSup,
                                         tag_bwy, tag_dz, Ast, tag_asl)

        ' A non-positive width, depth or gross area makes the check meaningless; ByRef outputs
        ' already written by the call above keep their values.
        If tag_bwy <= 0 OrElse tag_dz <= 0 OrElse Ast <= 0 Then Return False

        tag_sigcp = 0
        ' Only a negative nors yields a stress, and it comes out positive: nors = -1000 with Ast =
        ' 2000 gives 0.5, while tension leaves 0.
        If nors < 0 Then tag_sigcp = -nors / Ast
        ' Twice the area of a circle of diameter tg2_at_fi: a diameter of 10 gives 2 × 78.54 =
        ' 157.08.
        tag_asw = 2 * (0.25 * db.tg2_at_fi(ipa, ic) * db.tg2_at_fi(ipa, ic) * System.Math.PI)
        tag_ps = db.tg2_at_ps(ipa, ic)

        Return True

    End Function

    ''' <summary>
    ''' Uses the same field lookup as the shear routine above, then fetches interpolated concrete
    ''' and steel areas; fails when no field is found or either area is not positive.
    ''' </summary>
    Private Function veri_strutturali_fus_tg_percarm_(ByVal db As DBPalificate, ByVal ipa As Integer, ByVal z As OmniaIS.MatCoordLim,
                                                      ByRef acls As Double, ByRef afer As Double) As Boolean

        Dim alfa, beta As Double
        Dim ic As Integer
        ic = db.tg3_campo_da_s_(ipa, -z, alfa, beta)
        If ic < 0 Then Return False

        veri_versez_percamm_intermedia_(db, db.tg2_cons0(ipa, ic), alfa, db.tg2_cons1(ipa, ic), beta, -z.Valore, acls, afer)
        If acls <= 0 OrElse afer <= 0 Then Return False

        Return True

    End Function

    'inserisce il materiale cls calcestruzzo nella classe pfd
    Private Sub veri_versez_pfd_ins_mat_ca(ByVal db As DBPalificate, ByVal slu As Boolean, ByVal icls As Integer, ByVal ibar As Integer, ByVal pfd As PfdEc2, ByVal pmat As materiali08_dati)

        ' Fills pmat, then hands it to pfd. Concrete classes 1 to 16 use catalogue index pcc - 1
        ' with fixed parameters; any other class uses index 16 with values read from db, the two
        ' strains divided by 100. Bars ACQ and ACR use index pcb - 1 with fixed parameters; every
        ' other bar class uses index 2 with its db values.
        Dim pcc As ClasseCLS = db.no2_n08_cls_cla(icls)
        Dim pcb As ClasseBar = db.no2_n08_bar_cla(ibar)
        Select Case pcc
            Case 1 To 16
                Select Case pcb
                    Case ClasseBar.ACQ, ClasseBar.ACR
                        pmat.m83_impostaMateriale(0, 0.000012,
                                                  pcc - 1, 1.5, "Altro", 230, 0.002, 0.0035, 0.85,
                                                  1,
                                                  pcb - 1, 1.15, "Altro", 4500, 2000000, 1.15, 0.075,
                                                  15, 2550)
                    Case Else
                        pmat.m83_impostaMateriale(0, 0.000012,
                                                  pcc - 1, 1.5, "Altro", 230, 0.002, 0.0035, 0.85,
                                                  1,
                                                  2, db.no2_n08_bar_gs(ibar), db.no2_n08_bar_no(ibar), db.no2_n08_bar_fyk(ibar), db.no2_n08_bar_me(ibar), db.no2_n08_bar_ftfyk(ibar), db.no2_n08_bar_euk(ibar),
                                                  15, 2550)
                End Select
            Case Else
                Select Case pcb
                    Case ClasseBar.ACQ, ClasseBar.ACR
                        pmat.m83_impostaMateriale(0, 0.000012,
                                                  16, db.no2_n08_cls_gc(icls), db.no2_n08_cls_no(icls), db.no2_n08_cls_fck(icls), db.no2_n08_cls_ec2(icls) / 100, db.no2_n08_cls_ecu(icls) / 100, db.no2_n08_cls_acc(icls),
                                                  1,
                                                  pcb - 1, 1.15, "Altro", 4500, 2000000, 1.15, 0.075,
                                                  15, 2550)
                    Case Else
                        pmat.m83_impostaMateriale(0, 0.000012,
                                                  16, db.no2_n08_cls_gc(icls), db.no2_n08_cls_no(icls), db.no2_n08_cls_fck(icls), db.no2_n08_cls_ec2(icls) / 100, db.no2_n08_cls_ecu(icls) / 100, db.no2_n08_cls_acc(icls),
                                                  1,
                                                  2, db.no2_n08_bar_gs(ibar), db.no2_n08_bar_no(ibar), db.no2_n08_bar_fyk(ibar), db.no2_n08_bar_me(ibar), db.no2_n08_bar_ftfyk(ibar), db.no2_n08_bar_euk(ibar),
                                                  15, 2550)
                End Select

        End Select

        ' The environment value stored in db is lowered by one before it is assigned.
        pmat.m81_ambiente = db.no2_n08_amb_con - 1

        ' slu selects CA2_inserisciMaterialiSLU; otherwise CA2_inserisciMaterialiTA is used with
        ' both extra factors at 1.0.
        If slu Then
            CA2_inserisciMaterialiSLU(pfd, pmat, 1)
        Else
            CA2_inserisciMaterialiTA(pfd, pmat, 1, 1.0, 1.0)
        End If


    End Sub

    'inserisce i dati della sezione circolare in classe pfd, restitutiusce false se c'è un errore
    Private Function veri_versez_pfd_ins_sez_circolare_(ByVal cen As OmniaIS.G2dPunto, ByVal ds As Double,
                                                        ByVal pfd As PfdEc2) As Boolean
        ' Approximates a circle of diameter ds centred at cen with 48 vertices on contour 0. The
        ' radius vector starts at (0, ds/2) and turns by -da each step; 48 × da equals 2π, so the
        ' outline closes one step before the start. i_ok is reset to 1 before each call, and a
        ' returned 0 aborts with False, leaving pfd partly filled.
        Dim pu As OmniaIS.G2dVettore
        Dim da As Double
        pu = New OmniaIS.G2dVettore(0, 0.5 * ds)
        da = 0.1308996938995747

        For i As Integer = 0 To 47
            Dim i_ok As Integer = 1
            CA2_InserisciVertice(pfd, cen.x + pu.u, cen.y + pu.v, 0, i_ok)
            If i_ok = 0 Then Return False
            pu.Ruota(-da)
        Next i
        CA2_inserDatiFissiSezione(pfd)
        Return True

    End Function

    'inserisce i ferri in classe pfd, restitutiusce false se c'è un errore
    Private Function veri_versez_pfd_ins_fer_(ByVal pt As OmniaIS.G2dPunto(), ByVal fi As Double,
                                                        ByVal pfd As PfdEc2) As Boolean

        ' Inserts one bar per point, each with area π/4 · fi²; fi = 20 gives 314.16. An empty
        ' array returns True with nothing inserted. The first failure stops the loop, and earlier
        ' bars remain in pfd.
        For i As Integer = 0 To pt.Length - 1
            Dim i_ok As Integer = 1
            CA2_InseriscsiFerro(pfd, pt(i).x, pt(i).y, 0.7853981633974483 * fi * fi, 1, 0,
                                i_ok)
            If i_ok = 0 Then Return False
        Next

        Return True

    End Function

    'inserisce i dati della sezione in classe pfd, restitutiusce false se c'è un errore
    Private Function veri_versez_pfd_ins_sez_(ByVal db As DBPalificate, ByVal psez As Integer,
                                              ByVal pfd As PfdEc2) As Boolean

        ' A circular section reuses the 48-vertex polygon, centred on the origin, with its
        ' diameter from se3_qs_circ_d_. Any other shape copies each contour j vertex by vertex,
        ' with zver as the first coordinate and yver as the second, and j passed as the contour
        ' index.
        If db.se2_tipo(psez) = FormaSezione.Circolare Then
            Dim ds As Double
            ds = db.se3_qs_circ_d_(psez, 0)
            Dim pu As OmniaIS.G2dVettore
            Dim da As Double
            pu = New OmniaIS.G2dVettore(0, 0.5 * ds)
            da = 0.1308996938995747

            For i As Integer = 0 To 47
                Dim i_ok As Integer = 1
                CA2_InserisciVertice(pfd, 0 + pu.u, 0 + pu.v, 0, i_ok)
                If i_ok = 0 Then Return False
                pu.Ruota(-da)
            Next i
        Else
            For j As Integer = 0 To db.se2_ncon(psez) - 1
                For i As Integer = 0 To db.se2_nver(psez, j) - 1
                    Dim i_ok As Integer = 1
                    CA2_InserisciVertice(pfd, db.se2_zver(psez, j, i), db.se2_yver(psez, j, i), j,
                                         i_ok)
                    If i_ok = 0 Then Return False
                Next
            Next
        End If

        CA2_inserDatiFissiSezione(pfd)

        Return True

    End Function

    ''' <summary>
    ''' Inserts the bars of section psez. Each diameter passes through da.DiametroRidotto with
    ''' da_dde before the area π/4 · d² is formed, so anchorage data can shrink the effective steel.
    ''' </summary>
    Private Function veri_versez_pfd_ins_fer_(ByVal db As DBPalificate, ByVal psez As Integer,
                                              ByVal pfd As PfdEc2,
                                              ByVal da As DatiAncoraggio, ByVal da_dde As Double) As Boolean

        Dim df As Double
        For i As Integer = 0 To db.se2_nrofer(psez) - 1
            df = db.se2_Dfer(psez, i)
            df = da.DiametroRidotto(da_dde, df)
            Dim i_ok As Integer = 1
            CA2_InseriscsiFerro(pfd, db.se2_Zfer(psez, i), db.se2_Yfer(psez, i), 0.7853981633974483 * df * df, 1, 0, i_ok)
            If i_ok = 0 Then Return False
        Next

        Return True

    End Function

    ''' <summary>
    ''' Loads into pfd the outline of the section at x, blended between psez0 at x0 and psez1 at x1.
    ''' Returns False on incompatible sections or on any insertion failure.
    ''' </summary>
    Private Function veri_versez_pfd_ins_sez_intermedia_(ByVal db As DBPalificate, ByVal psez0 As Integer, ByVal x0 As Double, ByVal psez1 As Integer, ByVal x1 As Double,
                                                         ByVal pfd As PfdEc2, ByVal x As Double) As Boolean
        'restituisce false se c'è un errore
        Dim alfa0, alfa1, d, dx, dr As Double

        If Not db.se3_sezioni_compatibili_(psez0, psez1) Then Return False

        ' At x0, or when the span has zero length, or when both ends are the same section, psez0
        ' is used unchanged; the zero-length test also keeps the division below from dividing by
        ' zero. At x1, psez1 is used.
        If x = x0 OrElse x1 = x0 OrElse psez0 = psez1 Then
            If Not veri_versez_pfd_ins_sez_(db, psez0, pfd) Then Return False
            Return True
        ElseIf x = x1 Then
            If Not veri_versez_pfd_ins_sez_(db, psez1, pfd) Then Return False
            Return True
        End If

        ' Weight of psez1 grows from 0 at x0 to 1 at x1: x0 = 0, x1 = 10 and x = 2.5 give alfa1 =
        ' 0.25 and alfa0 = 0.75.
        alfa1 = (x - x0) / (x1 - x0)
        alfa0 = 1 - alfa1

        ' Only when both ends are circular is the diameter blended. With the weights above,
        ' diameters 1.0 and 1.2 give d = 1.05 and a 48-vertex polygon of that size.
        If db.se2_tipo(psez0) = FormaSezione.Circolare AndAlso db.se2_tipo(psez1) = FormaSezione.Circolare Then
            d = alfa0 * db.se3_qs_circ_d_(psez0, 0) + alfa1 * db.se3_qs_circ_d_(psez1, 0)
            Dim pu As New OmniaIS.G2dVettore(0.0, 0.5 * d)
            Dim da As Double = 0.1308996938995747

            For i As Integer = 0 To 47
                Dim i_ok As Integer = 1
                CA2_InserisciVertice(pfd, 0.0 + pu.u, 0.0 + pu.v, 0, i_ok)
                If i_ok = 0 Then Return False
                pu.Ruota(-da)
            Next i
        Else
            ' Contour and vertex counts are taken from psez0, and the same indices are read from
            ' psez1, so each vertex moves straight between its two stored positions.
            Dim num As Integer = db.se2_ncon(psez0)
            For j As Integer = 0 To num - 1
                Dim ncv As Integer = db.se2_nver(psez0, j)
                For i As Integer = 0 To ncv - 1
                    dx = alfa0 * db.se2_zver(psez0, j, i) + alfa1 * db.se2_zver(psez1, j, i)
                    d = alfa0 * db.se2_yver(psez0, j, i) + alfa1 * db.se2_yver(psez1, j, i)
                    dr = alfa0 * db.se2_rver(psez0, j, i) + alfa1 * db.se2_rver(psez1, j, i)
                    Dim i_ok As Integer = 1
                    CA2_InserisciVertice(pfd, dx, d, j, i_ok)
                    If i_ok = 0 Then Return False
                Next
            Next
        End If
        CA2_inserDatiFissiSezione(pfd)
        Return True

    End Function

    ''' <summary>
    ''' Bar counterpart of the outline interpolation: positions and diameters are blended bar by bar
    ''' using the same endpoint shortcuts and weights.
    ''' </summary>
    Private Function veri_versez_pfd_ins_fer_intermedia_(ByVal db As DBPalificate, ByVal psez0 As Integer, ByVal x0 As Double, ByVal psez1 As Integer, ByVal x1 As Double,
                                                         ByVal pfd As PfdEc2, ByVal x As Double, ByVal da As DatiAncoraggio, ByVal da_dde As Double) As Boolean
        'restituisce false se c'è un errore
        Dim alfa0, alfa1, dx, d, df As Double


        ' Bars are paired by index, so differing counts end the routine with False before anything
        ' is inserted; after this check ne equals both counts.
        If db.se2_nrofer(psez0) <> db.se2_nrofer(psez1) Then Return False

        If x = x0 OrElse x1 = x0 OrElse psez0 = psez1 Then
            If Not veri_versez_pfd_ins_fer_(db, psez0, pfd, da, da_dde) Then Return False
            Return True
        ElseIf x = x1 Then
            If Not veri_versez_pfd_ins_fer_(db, psez1, pfd, da, da_dde) Then Return False
            Return True
        End If

        ' Example: x0 = 0, x1 = 4, x = 1 give alfa1 = 0.25; diameters 16 and 24 blend to 18 before
        ' any reduction.
        alfa1 = (x - x0) / (x1 - x0)
        alfa0 = 1 - alfa1

        Dim ne As Integer = Math.Min(db.se2_nrofer(psez0), db.se2_nrofer(psez1))
        For i As Integer = 0 To ne - 1
            dx = alfa0 * db.se2_Zfer(psez0, i) + alfa1 * db.se2_Zfer(psez1, i)
            d = alfa0 * db.se2_Yfer(psez0, i) + alfa1 * db.se2_Yfer(psez1, i)
            df = alfa0 * db.se2_Dfer(psez0, i) + alfa1 * db.se2_Dfer(psez1, i)
            ' The anchorage reduction acts on the blended diameter, not on the two end diameters.
            df = da.DiametroRidotto(da_dde, df)
            Dim i_ok As Integer = 1
            CA2_InseriscsiFerro(pfd, dx, d, 0.7853981633974483 * df * df, 1, 0, i_ok)
            If i_ok = 0 Then Return False
        Next
        Return True

    End Function

    ''' <summary>
    ''' Shear geometry of one section for action along z. tipo 0 collects the bars whose z lies in
    ''' the lowest 40% of the height; any other value collects the top 40%. Example: zmiG = 0 and
    ''' zmaG = 100 give band 0–40 for tipo 0 and 60–100 otherwise. tag_asl is the steel area found
    ''' in that band.
    ''' </summary>
    Private Sub veri_versez_taglio_z_(ByVal db As DBPalificate, ByVal psez As Integer,
                                      ByVal tipo As Integer,
                                      ByRef tag_bwy As Double, ByRef tag_dz As Double, ByRef tag_Asez0 As Double, ByRef tag_asl As Double)
        'tipo = 0 estremo sup, 1 estremo inf
        Dim Asf, xas, yasmin, yasmax, zasmin, zasmax, nb As Double

        'valori di default
        '-------------------------------------------------------------
        If tipo = 0 Then
            Dim zmax As Double = db.se2_zmiG(psez) + 0.4 * (db.se2_zmaG(psez) - db.se2_zmiG(psez))
            Dim zmin As Double = db.se2_zmiG(psez)
            db.se3_fer_dati(psez, zmin, zmax, db.se2_ymiG(psez), db.se2_ymaG(psez), Asf,
                            yasmin, xas, yasmax, zasmin, zasmax, nb)
            tag_asl = Asf
        Else
            Dim zmax As Double = db.se2_zmaG(psez)
            Dim zmin As Double = db.se2_zmaG(psez) - 0.4 * (db.se2_zmaG(psez) - db.se2_zmiG(psez))
            db.se3_fer_dati(psez, zmin, zmax, db.se2_ymiG(psez), db.se2_ymaG(psez), Asf,
                            yasmin, xas, yasmax, zasmin, zasmax, nb)
            tag_asl = Asf
        End If
        ' Circular sections ignore the bar positions for width and depth: with d = 1.0, bwy = 0.9,
        ' dz = 0.45 + 0.64 × (0.9 − 0.5) = 0.706 and gross area π/4 = 0.785.
        If db.se2_tipo(psez) = FormaSezione.Circolare Then
            Dim hw, d As Double
            d = db.se3_qs_circ_d_(psez, 0)
            hw = 0.9 * d
            tag_bwy = 0.9 * d
            tag_dz = 0.45 * d + 0.64 * (hw - 0.5 * d)
            tag_Asez0 = 0.7853981633974483 * d * d
        Else
            ' For other shapes the depth runs from the yasmin value returned by se3_fer_dati to
            ' the opposite edge of the z range, clamped at zero. The width comes from
            ' se3_taglio_bwy_ over the interval between xas and that same edge.
            If tipo = 0 Then
                tag_dz = db.se2_zmaG(psez) - yasmin
                tag_dz = System.Math.Max(tag_dz, 0.0)
                tag_bwy = db.se3_taglio_bwy_(psez, xas, db.se2_zmaG(psez))
            Else
                tag_dz = yasmin - db.se2_zmiG(psez)
                tag_dz = System.Math.Max(tag_dz, 0.0)
                tag_bwy = db.se3_taglio_bwy_(psez, db.se2_zmiG(psez), xas)
            End If
            ' Gross area of non-circular sections is the stored AclG, not a value recomputed from
            ' the vertices.
            tag_Asez0 = db.se2_AclG(psez)
        End If

    End Sub

    ''' <summary>
    ''' The y-direction twin of veri_versez_taglio_z_: the 40% bands are taken across the y range
    ''' over the full z range. The circular case gives the same numbers as for z.
    ''' </summary>
    Private Sub veri_versez_taglio_y_(ByVal db As DBPalificate, ByVal psez As Integer,
                                      ByVal tipo As Integer,
                                      ByRef tag_bwz As Double, ByRef tag_dy As Double, ByRef tag_Asez0 As Double, ByRef tag_asl As Double)
        'tipo = 0 estremo sup, 1 estremo inf
        Dim Asf, xas, yasmin, yasmax, zasmin, zasmax, nb As Double

        'valori di default
        '-------------------------------------------------------------
        If tipo = 0 Then
            Dim ymax As Double = db.se2_ymiG(psez) + 0.4 * (db.se2_ymaG(psez) - db.se2_ymiG(psez))
            Dim ymin As Double = db.se2_ymiG(psez)
            db.se3_fer_dati(psez, db.se2_zmiG(psez), db.se2_zmaG(psez), ymin, ymax, Asf,
                            yasmin, xas, yasmax, zasmin, zasmax, nb)
            tag_asl = Asf
        Else
            Dim ymax As Double = db.se2_ymaG(psez)
            Dim ymin As Double = db.se2_ymaG(psez) - 0.4 * (db.se2_ymaG(psez) - db.se2_ymiG(psez))
            db.se3_fer_dati(psez, db.se2_zmiG(psez), db.se2_zmaG(psez), ymin, ymax, Asf,
                            yasmin, xas, yasmax, zasmin, zasmax, nb)
            tag_asl = Asf
        End If

        If db.se2_tipo(psez) = FormaSezione.Circolare Then
            Dim hw, d As Double
            d = db.se3_qs_circ_d_(psez, 0)
            hw = 0.9 * d
            tag_bwz = 0.9 * d
            tag_dy = 0.45 * d + 0.64 * (hw - 0.5 * d)
            tag_Asez0 = 0.7853981633974483 * d * d
        Else
            ' Here the depth and the width interval start from xas rather than yasmin. The depth
            ' is clamped at zero, so bars lying beyond the far edge yield 0 instead of a negative
            ' value.
            If tipo = 0 Then
                tag_dy = db.se2_ymaG(psez) - xas
                tag_dy = System.Math.Max(tag_dy, 0.0)
                tag_bwz = db.se3_taglio_bwz_(psez, xas, db.se2_ymaG(psez))
            Else
                tag_dy = xas - db.se2_ymiG(psez)
                tag_dy = System.Math.Max(tag_dy, 0.0)
                tag_bwz = db.se3_taglio_bwz_(psez, db.se2_ymiG(psez), xas)
            End If
            tag_Asez0 = db.se2_AclG(psez)
        End If

    End Sub

    ''' <summary>
    ''' Shear quantities at x between two sections. Each end is evaluated separately and the results
    ''' are blended, rather than the geometry being blended first. The same endpoint shortcuts as
    ''' the outline interpolation apply.
    ''' </summary>
    Private Function veri_versez_taglio_z_intermedia_(ByVal db As DBPalificate, ByVal psez0 As Integer, ByVal x0 As Double, ByVal psez1 As Integer, ByVal x1 As Double, ByVal x As Double,
                                                      ByVal tipo As Integer,
                                                      ByRef tag_bwy As Double, ByRef tag_dz As Double, ByRef tag_Asez0 As Double, ByRef tag_asl As Double) As Boolean
        'tipo = 0 estremo inf, 1 estremo sup
        Dim alfa, beta As Double
        Dim tag_bwy0, tag_bwy1, tag_dz0, tag_dz1, tag_Asez00, tag_Asez01, asl0, asl1 As Double

        ' Only width and depth are zeroed before the compatibility test, so on a False return
        ' tag_Asez0 and tag_asl keep whatever the caller passed in.
        tag_bwy = 0
        tag_dz = 0

        If Not db.se3_sezioni_compatibili_(psez0, psez1) Then Return False

        If x = x0 OrElse x1 = x0 OrElse psez0 = psez1 Then
            veri_versez_taglio_z_(db, psez0, tipo, tag_bwy, tag_dz, tag_Asez0, tag_asl)
            Return True
        ElseIf x = x1 Then
            veri_versez_taglio_z_(db, psez1, tipo, tag_bwy, tag_dz, tag_Asez0, tag_asl)
            Return True
        End If

        ' beta weighs psez1: x0 = 2, x1 = 6 and x = 5 give beta = 0.75, so end widths 0.8 and 1.2
        ' blend to 0.25 × 0.8 + 0.75 × 1.2 = 1.1.
        beta = (x - x0) / (x1 - x0)
        alfa = 1 - beta

        veri_versez_taglio_z_(db, psez0, tipo, tag_bwy0, tag_dz0, tag_Asez00, asl0)
        veri_versez_taglio_z_(db, psez1, tipo, tag_bwy1, tag_dz1, tag_Asez01, asl1)

        tag_bwy = alfa * tag_bwy0 + beta * tag_bwy1
        tag_dz = alfa * tag_dz0 + beta * tag_dz1
        tag_Asez0 = alfa * tag_Asez00 + beta * tag_Asez01
        tag_asl = alfa * asl0 + beta * asl1

        Return True

    End Function

    ''' <summary>
    ''' The y-direction twin of the routine above, built on veri_versez_taglio_y_, with the same
    ''' zeroing, shortcuts and weights.
    ''' </summary>
    Private Function veri_versez_taglio_y_intermedia_(ByVal db As DBPalificate, ByVal psez0 As Integer, ByVal x0 As Double, ByVal psez1 As Integer, ByVal x1 As Double, ByVal x As Double,
                                                      ByVal tipo As Integer,
                                                      ByRef tag_bwz As Double, ByRef tag_dy As Double, ByRef tag_Asez0 As Double, ByRef tag_asl As Double) As Boolean
        'tipo = 0 estremo inf, 1 estremo sup
        Dim alfa, beta As Double
        Dim tag_bwz0, tag_bwz1, tag_dy0, tag_dy1, tag_Asez00, tag_Asez01, asl0, asl1 As Double

        tag_bwz = 0
        tag_dy = 0

        If Not db.se3_sezioni_compatibili_(psez0, psez1) Then Return False

        If x = x0 OrElse x1 = x0 OrElse psez0 = psez1 Then
            veri_versez_taglio_y_(db, psez0, tipo, tag_bwz, tag_dy, tag_Asez0, tag_asl)
            Return True
        ElseIf x = x1 Then
            veri_versez_taglio_y_(db, psez1, tipo, tag_bwz, tag_dy, tag_Asez0, tag_asl)
            Return True
        End If

        beta = (x - x0) / (x1 - x0)
        alfa = 1 - beta

        veri_versez_taglio_y_(db, psez0, tipo, tag_bwz0, tag_dy0, tag_Asez00, asl0)
        veri_versez_taglio_y_(db, psez1, tipo, tag_bwz1, tag_dy1, tag_Asez01, asl1)

        tag_bwz = alfa * tag_bwz0 + beta * tag_bwz1
        tag_dy = alfa * tag_dy0 + beta * tag_dy1
        tag_Asez0 = alfa * tag_Asez00 + beta * tag_Asez01
        tag_asl = alfa * asl0 + beta * asl1

        Return True

    End Function

    'determina le caratteristiche per la verifica di presso flessione deviata di una sezione
    'verificando le approssimazioni
    Private Sub veri_versez_percamm_(ByVal db As DBPalificate, ByVal psez As Integer,
                                     ByRef acls As Double, ByRef afer As Double)

        ' Steel area comes from se3_fer_dati over the full bounding box, so it counts every bar
        ' the section holds there; concrete is the stored AclG.
        Dim Asf, xas, yasmin, yasmax, zasmin, zasmax, nb As Double

        db.se3_fer_dati(psez, db.se2_zmiG(psez), db.se2_zmaG(psez), db.se2_ymiG(psez), db.se2_ymaG(psez), Asf,
                        yasmin, xas, yasmax, zasmin, zasmax, nb)
        afer = Asf
        acls = db.se2_AclG(psez)

    End Sub

    'determina le caratteristiche per la verifica di presso flessione deviata di una sezione intermedia
    'verificando le approssimazioni
    Private Function veri_versez_percamm_intermedia_(ByVal db As DBPalificate, ByVal psez0 As Integer, ByVal x0 As Double, ByVal psez1 As Integer, ByVal x1 As Double,
                                                     ByVal x As Double, ByRef acls As Double, ByRef afer As Double) As Boolean

        ' Blends the two end areas with the same weights as the shear routines. Both outputs are
        ' zeroed first, so a False return leaves 0 in each.
        Dim alfa, beta, Acls0, Acls1, Afer0, Afer1 As Double

        afer = 0.0
        acls = 0.0

        If Not db.se3_sezioni_compatibili_(psez0, psez1) Then Return False

        If x = x0 OrElse x1 = x0 OrElse psez0 = psez1 Then
            veri_versez_percamm_(db, psez0, acls, afer)
            Return True
        ElseIf x = x1 Then
            veri_versez_percamm_(db, psez1, acls, afer)
            Return True
        End If

        beta = (x - x0) / (x1 - x0)
        alfa = 1 - beta

        veri_versez_percamm_(db, psez0, Acls0, Afer0)
        veri_versez_percamm_(db, psez1, Acls1, Afer1)

        acls = alfa * Acls0 + beta * Acls1
        afer = alfa * Afer0 + beta * Afer1

        Return True

    End Function

    'calcola le tensioni nei punti del contorno esterno e restituisce la massima sigma ideale secondo la ipotesi di Von Mises
    'de, di diametri esterno e interno della sezione
    Private Function veri_versez_tuboacc_elas_(ByVal de As Double, ByVal di As Double,
                                               ByVal norz As Double, ByVal momx As Double, ByVal momy As Double, ByVal tagx As Double, ByVal tagy As Double, ByVal momz As Double) As Double

        ' Samples 24 points of the outer circle, turning by π/12 each step, so 24 steps cover 2π.
        ' At each point the stresses from the six actions are combined by Sdc.SigmaId, and the
        ' largest value is kept. Starting v at 0 means the result is never negative.
        Dim v As Double = 0
        Dim p As OmniaIS.G2dVettore = New OmniaIS.G2dVettore(0, 0.5 * de)
        For i As Integer = 0 To 23
            Dim sid As Double
            Dim c As Double = 0
            Dim s As Double = 0
            Sdc.CalcolaTauSigSezCircolareCava(de, di, p.u, p.v, norz, momx, momy, tagx, tagy, momz, c, s)
            sid = Sdc.SigmaId(c, 0, s)
            v = Math.Max(v, sid)
            p.Ruota(0.2617993877991494)
        Next
        Return v

    End Function

    ''' <summary>
    ''' Stores the outcome and safety factor of one detail check, then merges it into the per-pile
    ''' summary for the same icas, ises, ipm and iver.
    ''' </summary>
    Private Sub veri_registra_fs_ok(ByVal ri As DBRisultati, ByVal icas As Integer, ByVal ises As Integer,
                                    ByVal tver As TipoVerificaPalo, ByVal iver As Integer,
                                    ByVal ipm As Integer, ByVal ipro As Integer,
                                    ByVal sd As Double, ByVal rd As Double, ByVal dispp As Double)

        'stabilisce se c'è un errore dato da risultato NESSUNO
        If dispp <= g_dp.ParGlo(2).ParDouble(35) Then

            ' When dispp does not exceed the global threshold, no pass or fail is recorded. The
            ' factor is still stored: max(rd/sd, 1) when sd > 0, infinity when only rd is
            ' positive, and 1 otherwise.
            ri.dv3_ok(icas, ises, iver, ipm, ipro, RisultatoVerificaPalo.Nessuno)
            Dim fs As Double = 1.0
            If sd > 0.0 Then
                fs = System.Math.Max(rd / sd, 1.0)
            ElseIf rd > 0 Then
                fs = System.Double.PositiveInfinity
            End If
            ri.dv3_fs(icas, ises, iver, ipm, ipro, fs)
        Else

            ' A positive demand passes when it does not exceed the capacity, and the factor is
            ' rd/sd: sd = 120 and rd = 100 fail with 0.833.
            If sd > 0.0 Then
                If sd <= rd Then
                    ri.dv3_ok(icas, ises, iver, ipm, ipro, RisultatoVerificaPalo.Superata)
                Else
                    ri.dv3_ok(icas, ises, iver, ipm, ipro, RisultatoVerificaPalo.NonSuperata)
                End If
                ri.dv3_fs(icas, ises, iver, ipm, ipro, rd / sd)
            Else
                ' Without demand, zero capacity counts as a failure with factor 0, except for the
                ' five listed check types, which pass with an infinite factor like any positive
                ' capacity.
                If rd = 0 AndAlso tver <> TipoVerificaPalo.CaSleFessure AndAlso
                        tver <> TipoVerificaPalo.CaArmLongMin AndAlso
                        tver <> TipoVerificaPalo.CaArmTrasMin AndAlso
                        tver <> TipoVerificaPalo.GeoCedimentoVerticale AndAlso
                        tver <> TipoVerificaPalo.StrSpostamentoOrizzontale Then
                    ri.dv3_ok(icas, ises, iver, ipm, ipro, RisultatoVerificaPalo.NonSuperata)
                    ri.dv3_fs(icas, ises, iver, ipm, ipro, 0)
                Else
                    ri.dv3_ok(icas, ises, iver, ipm, ipro, RisultatoVerificaPalo.Superata)
                    ri.dv3_fs(icas, ises, iver, ipm, ipro, Double.PositiveInfinity)
                End If
            End If
        End If

        ' ipro = 0 overwrites the pile summary with this detail, so it must be recorded before the
        ' other ipro values for the same keys, or their merge starts from stale data.
        If ipro = 0 Then
            ri.pm3_ver_ok(icas, ises, ipm, tver, ri.dv3_ok_(icas, ises, iver, ipm, ipro, RisultatoVerificaPalo.Nessuno))
            ri.pm3_ver_rd(icas, ises, ipm, iver, ri.dv3_rd_(icas, ises, iver, ipm, ipro))
            ri.pm3_ver_sd(icas, ises, ipm, iver, ri.dv3_sd_(icas, ises, iver, ipm, ipro))
            ri.pm3_ver_fs(icas, ises, ipm, iver, ri.dv3_fs_(icas, ises, iver, ipm, ipro))
        Else
            ' Later details merge into the summary. A failure always wins, and a pass is written
            ' only while the summary still reads Nessuno.
            Dim rv As RisultatoVerificaPalo = ri.dv3_ok_(icas, ises, iver, ipm, ipro, RisultatoVerificaPalo.Nessuno)
            If rv = RisultatoVerificaPalo.NonSuperata Then
                ri.pm3_ver_ok(icas, ises, ipm, tver, RisultatoVerificaPalo.NonSuperata)
            ElseIf rv = RisultatoVerificaPalo.Superata Then
                If ri.pm3_ver_ok_(icas, ises, ipm, tver, RisultatoVerificaPalo.Nessuno) = RisultatoVerificaPalo.Nessuno Then
                    ri.pm3_ver_ok(icas, ises, ipm, tver, RisultatoVerificaPalo.Superata)
                End If
            End If
            If rv <> RisultatoVerificaPalo.Nessuno Then
                ' Demand, capacity and factor are replaced only by a strictly smaller factor, so
                ' the summary keeps the governing detail; the first detail reached with the lowest
                ' factor stays.
                If ri.pm3_ver_fs_(icas, ises, ipm, iver) > ri.dv3_fs_(icas, ises, iver, ipm, ipro) Then
                    ri.pm3_ver_rd(icas, ises, ipm, iver, ri.dv3_rd_(icas, ises, iver, ipm, ipro))
                    ri.pm3_ver_sd(icas, ises, ipm, iver, ri.dv3_sd_(icas, ises, iver, ipm, ipro))
                    ri.pm3_ver_fs(icas, ises, ipm, iver, ri.dv3_fs_(icas, ises, iver, ipm, ipro))
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Safety factors of two demand/capacity pairs, returning the smaller and copying its pair into
    ''' vsol and vres.
    ''' </summary>
    Private Function veri_scegli_fs(ByVal vsol0 As Double, ByVal vres0 As Double,
                                    ByVal vsol1 As Double, ByVal vres1 As Double,
                                    ByRef vsol As Double, ByRef vres As Double) As Double

        'Mette in vsol e vres i dati semplificati delle sollecitazioni e delle resistenze
        'restituisce il valore minimo del coefficiente di sicurezza valendo 
        'per ogni verifica che sia representativo almeno uno dei seguenti coefficienti minimo o  quello associato alle sollecitazioni massime

        'CALCOLA IL VALORE DEL COEFFICIENTE DI SICUREZZA
        Dim fs0, fs1 As Double

        'calcola valori
        fs0 = 0.0
        ' Zero capacity with zero demand gives infinity, and zero capacity with non-zero demand
        ' gives 0. Otherwise a zero demand gives infinity, and the factor is |vres/vsol|, so signs
        ' never matter.
        If System.Math.Abs(vres0) <= 0.0 Then
            If System.Math.Abs(vsol0) <= 0.0 Then
                fs0 = System.Double.PositiveInfinity
            Else
                fs0 = 0.0
            End If
        ElseIf System.Math.Abs(vsol0) <= 0.0 Then
            fs0 = System.Double.PositiveInfinity
        Else
            fs0 = System.Math.Abs(vres0 / vsol0)
        End If

        fs1 = 0.0
        If System.Math.Abs(vres1) <= 0.0 Then
            If System.Math.Abs(vsol1) <= 0.0 Then
                fs1 = System.Double.PositiveInfinity
            Else
                fs1 = 0.0
            End If
        ElseIf System.Math.Abs(vsol1) <= 0.0 Then
            fs1 = System.Double.PositiveInfinity
        Else
            fs1 = System.Math.Abs(vres1 / vsol1)
        End If

        'e li mette nel valore decrementando se necessario
        'In sol e res finiscono i valori rappresentativi
        'restituisce il valore minimo del coefficiente di sicurezza

        If (fs0 < fs1) Then
            'coefficiente di sicurezza 0
            vsol = vsol0
            ' Example: (50, 100) gives 2 and (-80, 120) gives 1.5, so pair 1 is chosen, with vsol
            ' = -80 and 1.5 returned.
            vres = vres0
            Return fs0
        End If
        'coefficiente di sicurezza 1
        vsol = vsol1
        ' This line is reached on ties too, so equal factors report pair 1.
        vres = vres1
        Return fs1
    End Function


End Module
