' Computes and edits cross-section geometry held in the shared se2_ arrays, which are indexed by
' section, contour and vertex. se3_sezione_limiti is the main calculation: it finds which contour
' encloses which, turns outer contours and holes to opposite signs of area, and feeds every
' straight edge or arc chord to se3_inerzie_segmento. That routine adds each edge's area,
' perimeter, first and second moments and bounding box into totals passed by reference. The
' editing routines append, copy, delete, reset and compare sections, contours, vertices and bars
' in those same arrays. Each vertex row relies on copies of vertices 0 and 1 kept at slots nver
' and nver+1, so the last edge can read vertex j+1 like any other edge.
Imports System.Math
Partial Class DBPalificate

    ''' <summary>
    ''' Validates section punsez and fills its derived data: contour parents, orientation, bounding
    ''' boxes, area, perimeter, centroid and central second moments, per contour and for the whole
    ''' section. ritorno ends as 1 unless the nesting check fails. msgout collects "|key=1|" flags,
    ''' whether or not message boxes are shown.
    ''' </summary>
    Friend Sub se3_sezione_limiti(ByVal punsez As Integer, Optional ByVal opzioni As String = "", Optional ByRef msgout As String = "", Optional ByRef ritorno As Integer = 0)
        ' ys(i) holds the signed area of contour i, so the section can have at most six contours,
        ' the same 0..5 range that se3_azzera_sezione resets.
        Dim i As Integer, j As Integer, ys(5) As Double
        Dim alfat As Double, areas As Double, betat As Double
        Dim p As Integer, n As Integer, m As Integer
        Dim npas As Integer
        ' 1-based copy of one contour's vertices for RegionMember_, with index 0 unused; 101 slots
        ' match the 0..100 vertex range that se3_azzera_contorno clears.
        Dim vz() As Double = New Double(100) {}, vy() As Double = New Double(100) {}
        Dim yil As Double, zil As Double, zin As Double, yin As Double, z1 As Double, y1 As Double, z2 As Double, y2 As Double
        Dim Sy As Double, Sz As Double, Jy As Double, Jz As Double
        Dim SyG As Double, SzG As Double, JyG As Double, JzG As Double
        Dim spires As String = "", noerrori As Integer
        msgout = ""
        noerrori = 0
        ritorno = 1
        ' A nonzero value after "noerrori=" in opzioni suppresses every message box, while the
        ' msgout flags are still written. The extracted text is converted implicitly to Integer.
        If opzioni <> "" Then
            If OmniaIS03.FunzioniBanali.EstraiStringaDaTesto(opzioni, "noerrori=", spires, "=") Then
                noerrori = spires
            End If
        End If
        ' Parents start at -1 (no enclosing contour), and the closing copies are rewritten so that
        ' edge nver-1 ends at vertex 0.
        For j = 0 To se2_ncon(punsez) - 1
            se2_padre(punsez, j) = -1
            se3_copia_vertice(punsez, j, 0, se2_nver(punsez, j))
            se3_copia_vertice(punsez, j, 1, se2_nver(punsez, j) + 1)
        Next
        '
        For i = 0 To se2_ncon(punsez) - 1
            ' Trapezoid sum over the edges gives a signed area. For example, the square
            ' (0,0),(1,0),(1,1),(0,1) gives 0 + 0 + (0-1)*(1+1)/2 + 0 = -1, and the same square
            ' listed in reverse order gives +1.
            ys(i) = 0
            For j = 0 To se2_nver(punsez, i) - 1
                ys(i) += (se2_zver(punsez, i, j + 1) - se2_zver(punsez, i, j)) * (se2_yver(punsez, i, j) + se2_yver(punsez, i, j + 1)) / 2
            Next
        Next
        ' For each candidate container i, every vertex of each other contour j is tested against
        ' polygon i. A contour already recorded as i's parent is skipped, so the two are not
        ' tested the other way round.
        For i = 0 To se2_ncon(punsez) - 1
            For j = 0 To se2_nver(punsez, i) - 1
                vz(j + 1) = se2_zver(punsez, i, j)
                vy(j + 1) = se2_yver(punsez, i, j)
            Next
            For j = 0 To se2_ncon(punsez) - 1
                If Not (i = j) And Not (se2_padre(punsez, i) = j) Then
                    n = 0 : m = 0
                    For p = 0 To se2_nver(punsez, j) - 1
                        npas = RegionMember_(se2_zver(punsez, j, p), se2_yver(punsez, j, p), se2_nver(punsez, i), vz, vy)
                        ' A result of 0 or 2 on any vertex sets n, and any other result sets m.
                        ' Contour j counts as inside i only when no vertex gave 0 or 2.
                        If npas = 0 Or npas = 2 Then
                            n = 1
                        Else
                            m = 1
                        End If
                    Next
                    ' Mixed results mean the contours cross. This is reported, but the loop
                    ' continues, and ritorno is left unchanged.
                    If m = 1 And n = 1 Then
                        msgout = msgout & "|contorniintersecati=1|"
                        If noerrori = 0 Then
                            MsgBox("Contorni intersecati: contorni " & Str(i + 1) & " e" & Str(j + 1) & " .", MsgBoxStyle.Exclamation, g_dp.TitoloProg)
                        End If
                    End If
                    ' If several contours enclose j, the one with the smallest absolute area is
                    ' kept, which is the nearest one. For example, j inside contours of area 100
                    ' and 20 gets the parent with area 20.
                    If n = 0 Then
                        If se2_padre(punsez, j) = -1 Then
                            se2_padre(punsez, j) = i
                        Else
                            If Abs(ys(i)) < Abs(ys(se2_padre(punsez, j))) Then
                                se2_padre(punsez, j) = i
                            End If
                        End If
                    End If
                End If
            Next
        Next
        '
        j = 0
        ' Only one level of nesting is accepted. A hole inside a hole sets ritorno to 0 and leaves
        ' before any area or moment is computed. j is reused here as a flag for "some contour was
        ' reversed".
        For i = 0 To se2_ncon(punsez) - 1
            If se2_padre(punsez, i) >= 0 Then
                If se2_padre(punsez, se2_padre(punsez, i)) <> -1 Then
                    ritorno = 0
                    msgout = msgout & "|troppicontorniannidati=1|"
                    If noerrori = 0 Then
                        MsgBox("Troppi contorni annidati: contorno " & Str(i + 1) & " .", MsgBoxStyle.Exclamation, g_dp.TitoloProg)
                    End If
                    Exit Sub
                Else
                    ' Holes are made negative and outer contours positive, the same sign
                    ' convention as Ar in se3_inerzie_segmento. That way the sums over contours
                    ' subtract the holes from the solid parts.
                    If ys(i) > 0 Then
                        se3_contornocambiosensodirotazione(punsez, i)
                        ys(i) = -ys(i)
                        j = 1
                    End If
                End If
            Else
                If ys(i) < 0 Then
                    se3_contornocambiosensodirotazione(punsez, i)
                    ys(i) = -ys(i)
                    j = 1
                End If
            End If
        Next
        If j = 1 Then
            msgout = msgout & "|sensodirotazioneinvertito=1|"
        End If
        '
        se2_zmiG(punsez) = se2_zver(punsez, 0, 0)
        se2_ymiG(punsez) = se2_yver(punsez, 0, 0)
        se2_zmaG(punsez) = se2_zver(punsez, 0, 0)
        se2_ymaG(punsez) = se2_yver(punsez, 0, 0)
        '
        se2_AclG(punsez) = 0 : se2_pclG(punsez) = 0
        SzG = 0 : JzG = 0 : SyG = 0 : JyG = 0
        For i = 0 To se2_ncon(punsez) - 1
            ' These accumulators are reset for each contour, and their totals are added into the
            ' section-wide sums at the end of the iteration.
            Sz = 0 : Jz = 0 : Sy = 0 : Jy = 0
            '
            se2_zmin(punsez, i) = se2_zver(punsez, i, 0)
            se2_ymin(punsez, i) = se2_yver(punsez, i, 0)
            se2_zmax(punsez, i) = se2_zver(punsez, i, 0)
            se2_ymax(punsez, i) = se2_yver(punsez, i, 0)
            se2_Acls(punsez, i) = 0
            se2_pcls(punsez, i) = 0
            For j = 0 To se2_nver(punsez, i) - 1
                ' A nonzero radius shorter than half the chord cannot give an arc through both
                ' ends of the edge, so it is set to zero and the edge is handled as straight. For
                ' example, chord 10 with radius 3 (3 < 5) is zeroed; radius 5 or more is kept.
                If Abs(se2_rver(punsez, i, j)) > 0.000001 And Abs(se2_rver(punsez, i, j)) < Lunghezza_Segmento_Piano_(se2_zver(punsez, i, j), se2_yver(punsez, i, j), se2_zver(punsez, i, j + 1), se2_yver(punsez, i, j + 1)) / 2 - 0.000001 Then
                    If noerrori = 0 Then
                        MsgBox("Raggio arco non compatibile - il valore viene azzerato (contorno " & Str(i + 1) & " - vertice " & Str(j + 1) & ").", MsgBoxStyle.Exclamation, g_dp.TitoloProg)
                    End If
                    se2_rver(punsez, i, j) = 0
                    msgout = msgout & "|compatibilitaraggio=1|"
                End If
                ' dati_arco returns, through its ByRef arguments, the arc centre (zil, yil), start
                ' angle alfat, angular step betat and chord count npas. npas = 0 sends the edge
                ' down the straight-segment branch.
                dati_arco(1, 20, 5, se2_zver(punsez, i, j), se2_yver(punsez, i, j), se2_zver(punsez, i, j + 1), se2_yver(punsez, i, j + 1), se2_rver(punsez, i, j), zil, yil, zin, yin, alfat, betat, npas)
                'versione con un poligono di corde equivalente
                If npas > 0 Then
                    ' The arc is replaced by npas chords. Each chord starts at the previous end
                    ' point and ends at angle alfat + betat*(p+1) on the circle of radius |r|.
                    z1 = zil + Abs(se2_rver(punsez, i, j)) * Cos(alfat)
                    y1 = yil + Abs(se2_rver(punsez, i, j)) * Sin(alfat)
                    For p = 0 To npas - 1
                        areas = alfat + betat * (p + 1)
                        z2 = zil + Abs(se2_rver(punsez, i, j)) * Cos(areas)
                        y2 = yil + Abs(se2_rver(punsez, i, j)) * Sin(areas)
                        ' The contour's own area, perimeter and box fields are passed ByRef, so
                        ' each chord adds directly into them.
                        se3_inerzie_segmento(z1, y1, z2, y2, se2_Acls(punsez, i), se2_pcls(punsez, i), Sz, Sy, Jz, Jy, se2_zmin(punsez, i), se2_ymin(punsez, i), se2_zmax(punsez, i), se2_ymax(punsez, i))
                        z1 = z2 : y1 = y2
                    Next
                Else
                    z1 = se2_zver(punsez, i, j)
                    y1 = se2_yver(punsez, i, j)
                    z2 = se2_zver(punsez, i, j + 1)
                    y2 = se2_yver(punsez, i, j + 1)
                    se3_inerzie_segmento(z1, y1, z2, y2, se2_Acls(punsez, i), se2_pcls(punsez, i), Sz, Sy, Jz, Jy, se2_zmin(punsez, i), se2_ymin(punsez, i), se2_zmax(punsez, i), se2_ymax(punsez, i))
                End If
            Next
            se2_zmiG(punsez) = Min(se2_zmiG(punsez), se2_zmin(punsez, i))
            se2_ymiG(punsez) = Min(se2_ymiG(punsez), se2_ymin(punsez, i))
            se2_zmaG(punsez) = Max(se2_zmaG(punsez), se2_zmax(punsez, i))
            se2_ymaG(punsez) = Max(se2_ymaG(punsez), se2_ymax(punsez, i))
            se2_AclG(punsez) = se2_AclG(punsez) + se2_Acls(punsez, i)
            se2_pclG(punsez) = se2_pclG(punsez) + se2_pcls(punsez, i)
            ' With near-zero area the centroid is set to 0, and the moments are stored about the
            ' axes without the parallel-axis reduction, which would divide by zero.
            If Abs(se2_Acls(punsez, i)) < 0.000001 Then
                If noerrori = 0 Then
                    MsgBox("Contorno" & Str(i + 1) & " - Area nulla.", MsgBoxStyle.Exclamation, g_dp.TitoloProg)
                End If
                msgout = msgout & "|areanulla=1|"
                se2_ybar(punsez, i) = 0
                se2_jzgcls(punsez, i) = Jz
                se2_zbar(punsez, i) = 0
                se2_jygcls(punsez, i) = Jy
            Else
                ' Centroid is first moment divided by area, and the central moment comes from the
                ' parallel-axis rule. For example, a 3 by 2 rectangle on y 0..2 gives A = 6, Sz =
                ' 6, ybar = 1, Jz = 8, so the central value is 8 - 6*1*1 = 2.
                se2_ybar(punsez, i) = Sz / se2_Acls(punsez, i)
                se2_jzgcls(punsez, i) = Jz - se2_Acls(punsez, i) * se2_ybar(punsez, i) * se2_ybar(punsez, i)
                se2_zbar(punsez, i) = Sy / se2_Acls(punsez, i)
                se2_jygcls(punsez, i) = Jy - se2_Acls(punsez, i) * se2_zbar(punsez, i) * se2_zbar(punsez, i)
            End If
            '
            SzG = SzG + Sz : JzG = JzG + Jz : SyG = SyG + Sy : JyG = JyG + Jy
        Next
        If Abs(se2_AclG(punsez)) < 0.000001 Then
            If noerrori = 0 Then
                MsgBox("Area nulla.", MsgBoxStyle.Exclamation, g_dp.TitoloProg)
            End If
            msgout = msgout & "|areanulla=1|"
            se2_ybaG(punsez) = 0
            se2_jzgclG(punsez) = JzG
            se2_zbaG(punsez) = 0
            se2_jygclG(punsez) = JyG
        Else
            se2_ybaG(punsez) = SzG / se2_AclG(punsez)
            se2_jzgclG(punsez) = JzG - se2_AclG(punsez) * se2_ybaG(punsez) * se2_ybaG(punsez)
            se2_zbaG(punsez) = SyG / se2_AclG(punsez)
            se2_jygclG(punsez) = JyG - se2_AclG(punsez) * se2_zbaG(punsez) * se2_zbaG(punsez)
        End If
    End Sub
    '
    Public Sub se3_inerzie_segmento(ByVal z1 As Double, ByVal y1 As Double, ByVal z2 As Double, ByVal y2 As Double, ByRef Ar As Double, ByRef Pr As Double, ByRef Sz As Double, ByRef Sy As Double, ByRef Jz As Double, ByRef Jy As Double, ByRef zmin As Double, ByRef ymin As Double, ByRef zmax As Double, ByRef ymax As Double)
        ' Adds one edge's contribution to closed-contour integrals. Along the line y = m*z + Ord
        ' it integrates y (area), y²/2 (Sz), z*y (Sy), y³/3 (Jz) and z²*y (Jy) from z1 to z2.
        ' Summed round a closed contour, these give the signed area and moments about the z and y
        ' axes. For example, edge (0,2)-(3,2) adds Ar 6, Sz 6, Sy 9, Jz 8 and Jy 18.
        Dim m As Double, Ord As Double, acoef As Double

        ' Only the end point widens the box. The start point is covered because every vertex ends
        ' some edge and the box was started at vertex 0.
        zmin = Min(zmin, z2) : zmax = Max(zmax, z2)
        ymin = Min(ymin, y2) : ymax = Max(ymax, y2)
        ' Perimeter is added before the vertical-edge exit, so vertical edges still count toward
        ' it.
        Pr = Pr + (((y1 - y2) * (y1 - y2) + (z2 - z1) * (z2 - z1)) ^ 0.5)
        ' A vertical edge encloses no area under the line, and its slope would divide by zero, so
        ' it adds nothing else.
        If Abs(z2 - z1) < 0.000001 Then Exit Sub
        m = (y2 - y1) / (z2 - z1)
        Ord = y1 - z1 * m
        acoef = m ^ 3 / 4 * (z2 ^ 4 - z1 ^ 4)
        ' Area uses the trapezoid form, the same as ys in se3_sezione_limiti, so its sign follows
        ' the same orientation rule.
        Ar = Ar + (y1 + y2) * (z2 - z1) / 2
        Sz = Sz + (m ^ 2 / 3 * (z2 ^ 3 - z1 ^ 3) + Ord ^ 2 * (z2 - z1) + m * Ord * (z2 ^ 2 - z1 ^ 2)) / 2
        Sy = Sy + (m / 3 * (z2 ^ 3 - z1 ^ 3) + Ord / 2 * (z2 ^ 2 - z1 ^ 2))
        Jz = Jz + (acoef + m ^ 2 * Ord * (z2 ^ 3 - z1 ^ 3) + 3 * m * Ord ^ 2 / 2 * (z2 ^ 2 - z1 ^ 2) + Ord ^ 3 * (z2 - z1)) / 3
        Jy = Jy + (m / 4 * (z2 ^ 4 - z1 ^ 4) + Ord / 3 * (z2 ^ 3 - z1 ^ 3))
    End Sub
    '
    Public Sub se3_contornocambiosensodirotazione(ByVal punsez As Integer, ByVal puncon As Integer)
        ' Reverses the order of a contour's vertices. The radius at slot j belongs to edge j→j+1,
        ' so radii are reversed over slots 0..nver-2 only, and the closing edge's radius stays in
        ' slot nver-1. For example, with nver = 4, r0 and r2 are swapped and r3 stays. The radius
        ' signs are flipped because each edge is now travelled the other way, and the closing
        ' copies are rewritten last.
        Dim i As Integer
        '
        For i = 0 To se2_nver(punsez, puncon) \ 2 - 1
            OmniaIS.Gen.Scambia(se2_zver(punsez, puncon, i), se2_zver(punsez, puncon, se2_nver(punsez, puncon) - 1 - i))
            OmniaIS.Gen.Scambia(se2_yver(punsez, puncon, i), se2_yver(punsez, puncon, se2_nver(punsez, puncon) - 1 - i))
            OmniaIS.Gen.Scambia(se2_rver(punsez, puncon, i), se2_rver(punsez, puncon, se2_nver(punsez, puncon) - 2 - i))
        Next
        For i = 0 To se2_nver(punsez, puncon) - 1
            se2_rver(punsez, puncon, i) = -se2_rver(punsez, puncon, i)
        Next
        se3_copia_vertice(punsez, puncon, 0, se2_nver(punsez, puncon))
        se3_copia_vertice(punsez, puncon, 1, se2_nver(punsez, puncon) + 1)
    End Sub
    '
    Public Sub se3_copia_vertice(ByVal punsez As Integer, ByVal puncon As Integer, ByVal ori As Integer, ByVal des As Integer)
        ' Copies position and radius within one contour; it is used to write the closing copies at
        ' slots nver and nver+1.
        se2_zver(punsez, puncon, des) = se2_zver(punsez, puncon, ori)
        se2_yver(punsez, puncon, des) = se2_yver(punsez, puncon, ori)
        se2_rver(punsez, puncon, des) = se2_rver(punsez, puncon, ori)
    End Sub
    '
    Friend Function se3_trova_sezione_(ByVal tsez As FormaSezione) As Integer
        ' Returns the index of the first section of the given shape, or -1 if there is none.
        Dim i As Integer
        '
        For i = 0 To se2_nro - 1
            If se2_tipo(i) = tsez Then
                Return i
            End If
        Next
        '
        Return -1
    End Function
    '
    'Funzioni su testi ...SEZIONI
    Friend Function se3_nome_sezione_(ByVal psez As Integer, ByVal indi As Boolean, ByVal desc As Boolean) As String
        ' indi adds the "Sez. n" prefix, with the description in brackets when desc is set and one
        ' exists. Without indi, desc returns the description or "Sezione n". With neither flag the
        ' result is empty. Numbers shown are index + 1.
        If indi Then
            If desc AndAlso Not String.IsNullOrEmpty(se2_desc(psez)) Then
                Return String.Format("Sez. {0} ({1})", psez + 1, se2_desc(psez))
            Else
                Return String.Format("Sez. {0}", psez + 1)
            End If
        Else
            If desc Then
                If Not String.IsNullOrEmpty(se2_desc(psez)) Then
                    Return se2_desc(psez)
                Else
                    Return String.Format("Sezione {0}", psez + 1)
                End If
            Else
                Return String.Empty
            End If
        End If
    End Function
    Friend Function se3_sigla_sezione_(ByVal ind As Integer) As String
        Return String.Format("{0}", ind + 1)
    End Function
    '
    Friend Sub se3_copia_sezione(ByVal punori As Integer, ByVal pundest As Integer)
        ' Copies one section slot onto another, stored results included. Vertices are copied from
        ' 0 to nver inclusive, which includes the first closing copy.
        Dim i As Integer, j As Integer, k As Integer, m As Integer
        '
        se2_tipo(pundest) = se2_tipo(punori)
        se2_desc(pundest) = se2_desc(punori)
        se2_ncon(pundest) = se2_ncon(punori)
        For i = 0 To se2_ncon(punori) - 1
            se2_tcon(pundest, i) = se2_tcon(punori, i)
            se2_nver(pundest, i) = se2_nver(punori, i)
            For j = 0 To se2_nver(punori, i)
                se2_zver(pundest, i, j) = se2_zver(punori, i, j)
                se2_yver(pundest, i, j) = se2_yver(punori, i, j)
                se2_rver(pundest, i, j) = se2_rver(punori, i, j)
            Next
        Next
        se2_bwz(pundest) = se2_bwz(punori)
        se2_bwy(pundest) = se2_bwy(punori)
        se2_nrofer(pundest) = se2_nrofer(punori)
        For k = 0 To se2_nrofer(punori) - 1
            se2_Zfer(pundest, k) = se2_Zfer(punori, k)
            se2_Yfer(pundest, k) = se2_Yfer(punori, k)
            se2_Dfer(pundest, k) = se2_Dfer(punori, k)
        Next
        For m = 0 To se2_ncon(punori) - 1
            se2_zmin(pundest, m) = se2_zmin(punori, m)
            se2_ymin(pundest, m) = se2_ymin(punori, m)
            se2_zmax(pundest, m) = se2_zmax(punori, m)
            se2_ymax(pundest, m) = se2_ymax(punori, m)
            se2_Acls(pundest, m) = se2_Acls(punori, m)
            se2_pcls(pundest, m) = se2_pcls(punori, m)
            se2_jzgcls(pundest, m) = se2_jzgcls(punori, m)
            se2_jygcls(pundest, m) = se2_jygcls(punori, m)
            se2_zbar(pundest, m) = se2_zbar(punori, m)
            se2_ybar(pundest, m) = se2_ybar(punori, m)
            se2_padre(pundest, m) = se2_padre(punori, m)
        Next
        se2_zmiG(pundest) = se2_zmiG(punori)
        se2_ymiG(pundest) = se2_ymiG(punori)
        se2_zmaG(pundest) = se2_zmaG(punori)
        se2_ymaG(pundest) = se2_ymaG(punori)
        se2_AclG(pundest) = se2_AclG(punori)
        se2_pclG(pundest) = se2_pclG(punori)
        se2_jzgclG(pundest) = se2_jzgclG(punori)
        se2_jygclG(pundest) = se2_jygclG(punori)
        se2_zbaG(pundest) = se2_zbaG(punori)
        se2_ybaG(pundest) = se2_ybaG(punori)
    End Sub
    '
    Friend Function se3_uguale_vertice_(ByVal psez0 As Integer, ByVal pcon0 As Integer, ByVal pver0 As Integer, ByVal psez1 As Integer, ByVal pcon1 As Integer, ByVal pver1 As Integer, Optional ByVal toll As Double = 0.0#) As Boolean
        ' Vertices match when z, y and radius all differ by no more than toll. The default
        ' tolerance of 0 requires exact equality.
        If Abs(se2_zver(psez0, pcon0, pver0) - se2_zver(psez1, pcon1, pver1)) <= toll AndAlso Abs(se2_yver(psez0, pcon0, pver0) - se2_yver(psez1, pcon1, pver1)) <= toll AndAlso Abs(se2_rver(psez0, pcon0, pver0) - se2_rver(psez1, pcon1, pver1)) <= toll Then
            Return True
        Else
            Return False
        End If
    End Function
    '
    Friend Function se3_uguale_contorno_(ByVal psez0 As Integer, ByVal pcon0 As Integer, ByVal psez1 As Integer, ByVal pcon1 As Integer, Optional ByVal toll As Double = 0.0#) As Boolean
        ' Contours match only with the same shape type, the same vertex count and matching
        ' vertices in the same order, so a rotated start point counts as different.
        Dim i As Integer
        '
        If se2_tcon(psez0, pcon0) <> se2_tcon(psez1, pcon1) Then
            Return False
        End If
        '
        If se2_nver(psez0, pcon0) <> se2_nver(psez1, pcon1) Then
            Return False
        End If
        '
        For i = 0 To se2_nver(psez0, pcon0) - 1
            If Not se3_uguale_vertice_(psez0, pcon0, i, psez1, pcon1, i, toll) Then
                Return False
            End If
        Next
        '
        Return True
    End Function
    '
    Friend Function se3_uguale_ferro_(ByVal psez0 As Integer, ByVal pfer0 As Integer, ByVal psez1 As Integer, ByVal pfer1 As Integer, Optional ByVal toll As Double = 0.0#) As Boolean
        ' Bars are compared by position and diameter, within toll.
        If Abs(se2_Zfer(psez0, pfer0) - se2_Zfer(psez1, pfer1)) <= toll AndAlso Abs(se2_Yfer(psez0, pfer0) - se2_Yfer(psez1, pfer1)) <= toll AndAlso Abs(se2_Dfer(psez0, pfer0) - se2_Dfer(psez1, pfer1)) <= toll Then
            Return True
        Else
            Return False
        End If
    End Function
    '
    Friend Function se3_uguale_sezione_(ByVal psez0 As Integer, ByVal psez1 As Integer, Optional ByVal toll As Double = 0.0#) As Boolean
        ' Type, contour count, bar count and bwz/bwy are compared exactly, while coordinates use
        ' toll. Contours and bars are compared slot by slot, so the same items in another order
        ' make the sections differ.
        Dim i As Integer
        '
        If se2_tipo(psez0) <> se2_tipo(psez1) Then
            Return False
        End If
        '
        If se2_ncon(psez0) <> se2_ncon(psez1) Then
            Return False
        End If
        '
        If se2_bwz(psez0) <> se2_bwz(psez1) Then
            Return False
        End If
        '
        If se2_bwy(psez0) <> se2_bwy(psez1) Then
            Return False
        End If
        '
        For i = 0 To se2_ncon(psez0) - 1
            If Not se3_uguale_contorno_(psez0, i, psez1, i, toll) Then
                Return False
            End If
        Next
        '
        If se2_nrofer(psez0) <> se2_nrofer(psez1) Then
            Return False
        End If
        '
        For i = 0 To se2_nrofer(psez0) - 1
            If Not se3_uguale_ferro_(psez0, i, psez1, i, toll) Then
                Return False
            End If
        Next
        '
        Return True
    End Function
    '
    Friend Sub se3_azzera_sezione(ByVal ind As Integer)
        ' Resets one slot to an empty rectangular section. All six contour slots (0..5) and bar
        ' slots 0..40 are cleared, whatever the current counts are.
        Dim i As Integer
        '
        se2_tipo(ind) = FormaSezione.Rettangolare
        se2_desc(ind) = String.Empty
        se2_ncon(ind) = 0
        se2_nrofer(ind) = 0
        se2_bwz(ind) = 0.0#
        se2_bwy(ind) = 0.0#
        'calce
        se2_zmiG(ind) = 0.0# : se2_ymiG(ind) = 0.0#
        se2_zmaG(ind) = 0.0# : se2_ymaG(ind) = 0.0#
        se2_AclG(ind) = 0.0#
        se2_pclG(ind) = 0.0#
        se2_jzgclG(ind) = 0.0#
        se2_jygclG(ind) = 0.0#
        se2_zbaG(ind) = 0.0#
        se2_ybaG(ind) = 0.0#
        For i = 0 To 5
            se3_azzera_contorno(ind, i)
        Next
        For i = 0 To 40
            se3_fer_azzera(ind, i)
        Next
    End Sub
    '
    Friend Sub se3_azzera_contorno(ByVal psez As Integer, ByVal ind As Integer)
        ' Clears every vertex slot from 0 to 100 and sets the parent back to -1, the "no enclosing
        ' contour" value used by se3_sezione_limiti.
        Dim i As Integer
        '
        se2_tcon(psez, ind) = FormaContorno.Rettangolare
        se2_nver(psez, ind) = 0
        For i = 0 To 100
            se2_zver(psez, ind, i) = 0
            se2_yver(psez, ind, i) = 0
            se2_rver(psez, ind, i) = 0
        Next
        'calce
        se2_zmin(psez, ind) = 0.0# : se2_ymin(psez, ind) = 0.0#
        se2_zmax(psez, ind) = 0.0# : se2_ymax(psez, ind) = 0.0#
        se2_Acls(psez, ind) = 0.0# : se2_pcls(psez, ind) = 0.0#
        se2_jzgcls(psez, ind) = 0.0# : se2_jygcls(psez, ind) = 0.0#
        se2_zbar(psez, ind) = 0.0# : se2_ybar(psez, ind) = 0.0#
        se2_padre(psez, ind) = -1
    End Sub
    '
    'operazioni dirette su dati sezioni
    '
    Friend Sub se3_aggiungi_sezione(ByVal ts As FormaSezione)
        ' The new section is set up at index se2_nro before the count is raised, so the setup
        ' routine writes into the first free slot.
        se3_imposta_sezione_predefinita(se2_nro, ts)
        se2_nro += 1
    End Sub
    '
    Friend Function se3_aggiungi_sezione_dxf_(ByVal dxfl As OmniaIS.DXFLettoreGeometria) As Boolean
        ' The count is raised only if the import succeeds, so a failed import leaves se2_nro
        ' unchanged.
        If Not se3_imposta_sezione_dxf_(se2_nro, dxfl) Then Return False
        se3_aggiungi_ferri_dxf_(se2_nro, dxfl, False, True, False)
        se2_nro += 1
        Return True
    End Function
    '
    Friend Sub se3_aggiungi_contorno(ByVal psez As Integer, ByVal tcon As FormaContorno)
        ' New contours go into the first free contour slot; the count is raised after the slot is
        ' filled.
        Dim puncon As Integer
        '
        puncon = se2_ncon(psez)
        se3_imposta_contorno_predefinito(psez, puncon, tcon)
        se2_ncon(psez) += 1
    End Sub
    '
    Friend Sub se3_elimina_sezione(ByVal psez As Integer)
        ' Later sections move down one slot each, and the now-duplicate last slot is cleared
        ' before the count drops.
        Dim i As Integer
        '
        For i = psez To se2_nro - 2
            se3_copia_sezione(i + 1, i)
        Next
        se3_azzera_sezione(se2_nro - 1)
        se2_nro -= 1
    End Sub
    '
    Friend Sub se3_svuota_sezioni()
        ' Clears every used slot and then sets the count to zero.
        Dim i As Integer
        '
        For i = 0 To se2_nro - 1
            se3_azzera_sezione(i)
        Next
        se2_nro = 0
    End Sub
    '
    Friend Sub se3_elimina_contorno(ByVal psez As Integer, ByVal pcon As Integer)
        ' Indices outside 0..ncon-1 are ignored. Later contours move down one slot, carrying their
        ' type, count and vertices 0..nver-1. The last slot is then cleared.
        Dim i As Integer, j As Integer
        '
        If pcon < 0 Then Exit Sub
        If pcon >= se2_ncon(psez) Then Exit Sub
        '
        For i = pcon To se2_ncon(psez) - 2
            se2_tcon(psez, i) = se2_tcon(psez, i + 1)
            se2_nver(psez, i) = se2_nver(psez, i + 1)
            For j = 0 To se2_nver(psez, i + 1) - 1
                se2_zver(psez, i, j) = se2_zver(psez, i + 1, j)
                se2_yver(psez, i, j) = se2_yver(psez, i + 1, j)
                se2_rver(psez, i, j) = se2_rver(psez, i + 1, j)
            Next
        Next
        se3_azzera_contorno(psez, se2_ncon(psez) - 1)
        se2_ncon(psez) -= 1
    End Sub
    '
    Friend Sub se3_elimina_vertice(ByVal psez As Integer, ByVal pcon As Integer, ByVal pver As Integer)
        ' Removes one vertex by shifting the later entries down one slot, starting with the
        ' closing copy at slot nver. For example, nver = 4 and pver = 1 moves 2→1, 3→2, 4→3,
        ' clears slot 3 and leaves nver at 3.
        Dim i As Integer
        '
        If pcon < 0 Then Exit Sub
        If pcon >= se2_ncon(psez) Then Exit Sub
        If pver < 0 Then Exit Sub
        If pver >= se2_nver(psez, pcon) Then Exit Sub
        '
        For i = pver To se2_nver(psez, pcon) - 1
            se2_zver(psez, pcon, i) = se2_zver(psez, pcon, i + 1)
            se2_yver(psez, pcon, i) = se2_yver(psez, pcon, i + 1)
            se2_rver(psez, pcon, i) = se2_rver(psez, pcon, i + 1)
        Next
        se2_zver(psez, pcon, se2_nver(psez, pcon) - 1) = 0
        se2_yver(psez, pcon, se2_nver(psez, pcon) - 1) = 0
        se2_rver(psez, pcon, se2_nver(psez, pcon) - 1) = 0
        se2_nver(psez, pcon) -= 1
    End Sub
    ''' <summary>
    ''' Removes nver vertices starting at pver, and does nothing if the range passes the last
    ''' vertex. For example, count 6, pver = 1 and nver = 2 moves slots 3..5 to 1..3, clears 4..5
    ''' and leaves the count at 4.
    ''' </summary>
    Friend Sub se3_elimina_vertici(ByVal psez As Integer, ByVal pcon As Integer, ByVal pver As Integer, ByVal nver As Integer)
        Dim i As Integer
        '
        If pcon < 0 Then Exit Sub
        If pcon >= se2_ncon(psez) Then Exit Sub
        If pver < 0 Then Exit Sub
        If pver + nver - 1 >= se2_nver(psez, pcon) Then Exit Sub
        '
        For i = pver + nver To se2_nver(psez, pcon) - 1
            se2_zver(psez, pcon, i - nver) = se2_zver(psez, pcon, i)
            se2_yver(psez, pcon, i - nver) = se2_yver(psez, pcon, i)
            se2_rver(psez, pcon, i - nver) = se2_rver(psez, pcon, i)
        Next
        For i = se2_nver(psez, pcon) - nver To se2_nver(psez, pcon) - 1
            se2_zver(psez, pcon, i) = 0
            se2_yver(psez, pcon, i) = 0
            se2_rver(psez, pcon, i) = 0
        Next
        se2_nver(psez, pcon) -= nver
    End Sub
    '
    Friend Function se3_estradosso_sup_(ByVal psez As Integer) As Double
        Dim i As Integer, val As Double
        '
        Select Case se2_tipo(psez)
            Case FormaSezione.Circolare, FormaSezione.Rettangolare, FormaSezione.T_Simmetrica, FormaSezione.I_Simmetrica
                Return se2_yver(psez, 0, 0)
            Case Else
                val = se2_yver(psez, 0, 0)
                For i = 1 To se2_nver(psez, 0) - 1
                    val = Max(val, se2_yver(psez, 0, i))
                Next
                Return val
        End Select
    End Function
End Class
