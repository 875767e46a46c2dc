' Keeps a catalogue of four pile kinds (circular reinforced-concrete, micropile, steel screw and
' generic), each stored in parallel arrays indexed by pile number under the prefixes tc2_, tm2_,
' tv2_ and tg2_. The tp3_estremi_ routines find a pile's range along x, y and z for the angles
' beta and teta. They sample points on the tilted axis through tp3_punto_asse_3d and widen the
' range by half the section size at each point. The NTC2008 queries report whether a concrete, bar
' or steel material index is referenced by any pile, optionally only by piles that
' pm3_tipopalo_utilizzato_ marks as used, and count the referenced materials. The circular-pile
' region resets, defaults, adds, copies, compares, deletes and clears slots, with tc2_nro as the
' number of occupied slots; adding writes at index tc2_nro, so that slot must already exist.
Partial Friend Class DBPalificate

    ' TC2_... pali

    ' TM2_... micropali

    ' TV2_... viti

    ' TG2_... pali generici

    ' NTC2008 specifico

    Friend Sub tp3_estremi_x(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal beta As Double, ByVal teta As Double, ByRef x0 As Double, ByRef x1 As Double)
        ' Both outputs start at zero, so a tpa not handled below returns the range 0..0.
        x0 = 0.0
        x1 = 0.0
        Dim xc, yc, zc As Double, xp, yp, zp, xm, ym, zm As Double
        Dim x_con, y_con, z_con As Double
        Dim i As Integer
        Dim z As Double, xcon As Double, ycon As Double, zcon As Double, xc0 As Double, xc1 As Double, zc0 As Double, zc1 As Double
        Dim j As Integer
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                ' Only the toe point is sampled; the head section is centred on x = 0. Example:
                ' db0 = 0.8, db1 = 1.2 and toe xc = 0.5 give x0 = min(-0.4, -0.1) = -0.4 and x1 =
                ' max(0.4, 1.1) = 1.1.
                tp3_punto_asse_3d(-tc2_lun(ppal), beta, teta, xc, yc, zc)
                x0 = -0.5 * tc2_db0(ppal)
                x1 = 0.5 * tc2_db0(ppal)
                x0 = Math.Min(x0, -0.5 * tc2_db1(ppal) + xc)
                x1 = Math.Max(x1, 0.5 * tc2_db1(ppal) + xc)
            Case TipoPalo.Micropalo
                ' The constant diameter tm2_dpr is applied around two axis points: one at axial
                ' coordinate tm2_lta and one at minus the buried length from
                ' tm3_lunghezza_interra_.
                tp3_punto_asse_3d(tm2_lta(ppal), beta, teta, xc, yc, zc)
                tp3_punto_asse_3d(-tm3_lunghezza_interra_(ppal), beta, teta, xp, yp, zp)
                x0 = -0.5 * tm2_dpr(ppal) + xc
                x1 = 0.5 * tm2_dpr(ppal) + xc
                x0 = Math.Min(x0, -0.5 * tm2_dpr(ppal) + xp)
                x1 = Math.Max(x1, 0.5 * tm2_dpr(ppal) + xp)
            Case TipoPalo.PaloViteAcciaio ' pendenza non considerata
                ' The range is seeded with the first segment's diameter at axial coordinate
                ' tv2_lta, then the segments are walked downward starting from z = 0.
                tp3_punto_asse_3d(tv2_lta(ppal), beta, teta, xcon, ycon, zcon)
                x0 = -0.5 * tv2_conds(ppal, 0) + xcon
                x1 = 0.5 * tv2_conds(ppal, 0) + xcon
                z = 0.0
                tp3_punto_asse_3d(z, beta, teta, xm, ym, zm)
                ' Each segment i applies its half diameter at its upper point and again at its
                ' lower point, with z lowered by tv2_conh(ppal, i) in between, so the next segment
                ' starts where this one ends. With tv2_connro = 0 only the seed range at tv2_lta
                ' remains.
                For i = 0 To tv2_connro(ppal) - 1
                    x0 = Math.Min(x0, -0.5 * tv2_conds(ppal, i) + xm)
                    x1 = Math.Max(x1, 0.5 * tv2_conds(ppal, i) + xm)
                    z = z - tv2_conh(ppal, i)
                    tp3_punto_asse_3d(z, beta, teta, xm, ym, zm)
                    x0 = Math.Min(x0, -0.5 * tv2_conds(ppal, i) + xm)
                    x1 = Math.Max(x1, 0.5 * tv2_conds(ppal, i) + xm)
                Next i
                ' The tip adds only its axis point, tv2_pth below the last segment, with no width.
                If tv3_ha_punta_(ppal) Then
                    z = z - tv2_pth(ppal)
                    tp3_punto_asse_3d(z, beta, teta, xm, ym, zm)
                    x0 = Math.Min(x0, xm)
                    x1 = Math.Max(x1, xm)
                End If
            Case TipoPalo.PaloGenerico ' pendenza non considerata
                ' tg3_estremi_x gives the extents of segment j at end 0 or 1 relative to the axis.
                ' Segment 0's top is used unshifted, which places the head axis point at x = 0; it
                ' is handled before the loop because it has no preceding axis point.
                tg3_estremi_x(ppal, 0, 0, x0, x1)
                z = -tg2_conh(ppal, 0)
                tp3_punto_asse_3d(z, beta, teta, xc, yc, zc)
                tg3_estremi_x(ppal, 0, 1, xc0, xc1)
                x0 = Math.Min(x0, xc0 + xc)
                x1 = Math.Max(x1, xc1 + xc)
                ' Segment j's top extents are shifted by the axis point reached at the end of
                ' segment j - 1. Then z drops by tg2_conh(ppal, j), and its bottom extents use the
                ' new point.
                For j = 1 To tg2_connro(ppal) - 1
                    tg3_estremi_x(ppal, j, 0, xc0, xc1)
                    x0 = Math.Min(x0, xc0 + xc)
                    x1 = Math.Max(x1, xc1 + xc)
                    z = z - tg2_conh(ppal, j)
                    tp3_punto_asse_3d(z, beta, teta, xc, yc, zc)
                    tg3_estremi_x(ppal, j, 1, xc0, xc1)
                    x0 = Math.Min(x0, xc0 + xc)
                    x1 = Math.Max(x1, xc1 + xc)
                Next j
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same sampling as tp3_estremi_x, taking the y coordinate of each axis point and
    ''' tg3_estremi_y for generic sections; an unhandled tpa again yields 0..0.
    ''' </summary>
    Friend Sub tp3_estremi_y(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal beta As Double, ByVal teta As Double, ByRef y0 As Double, ByRef y1 As Double)
        y0 = 0.0
        y1 = 0.0
        Dim xc, yc, zc As Double, xp, yp, zp, xm, ym, zm As Double
        Dim x_con, y_con, z_con As Double
        Dim i As Integer
        Dim z As Double, xcon As Double, ycon As Double, zcon As Double
        Dim yc0 As Double, yc1 As Double
        Dim j As Integer
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                tp3_punto_asse_3d(-tc2_lun(ppal), beta, teta, xc, yc, zc)
                y0 = -0.5 * tc2_db0(ppal)
                y1 = 0.5 * tc2_db0(ppal)
                y0 = Math.Min(y0, -0.5 * tc2_db1(ppal) + yc)
                y1 = Math.Max(y1, 0.5 * tc2_db1(ppal) + yc)
            Case TipoPalo.Micropalo
                tp3_punto_asse_3d(tm2_lta(ppal), beta, teta, xc, yc, zc)
                tp3_punto_asse_3d(-tm3_lunghezza_interra_(ppal), beta, teta, xp, yp, zp)
                y0 = -0.5 * tm2_dpr(ppal) + yc
                y1 = 0.5 * tm2_dpr(ppal) + yc
                y0 = Math.Min(y0, -0.5 * tm2_dpr(ppal) + yp)
                y1 = Math.Max(y1, 0.5 * tm2_dpr(ppal) + yp)
            Case TipoPalo.PaloViteAcciaio ' pendenza non considerata
                tp3_punto_asse_3d(tv2_lta(ppal), beta, teta, xcon, ycon, zcon)
                y0 = -0.5 * tv2_conds(ppal, 0) + ycon
                y1 = 0.5 * tv2_conds(ppal, 0) + ycon
                z = 0.0
                tp3_punto_asse_3d(z, beta, teta, xm, ym, zm)
                For i = 0 To tv2_connro(ppal) - 1
                    y0 = Math.Min(y0, -0.5 * tv2_conds(ppal, i) + ym)
                    y1 = Math.Max(y1, 0.5 * tv2_conds(ppal, i) + ym)
                    z = z - tv2_conh(ppal, i)
                    tp3_punto_asse_3d(z, beta, teta, xm, ym, zm)
                    y0 = Math.Min(y0, -0.5 * tv2_conds(ppal, i) + ym)
                    y1 = Math.Max(y1, 0.5 * tv2_conds(ppal, i) + ym)
                Next i
                If tv3_ha_punta_(ppal) Then
                    z = z - tv2_pth(ppal)
                    tp3_punto_asse_3d(z, beta, teta, xm, ym, zm)
                    y0 = Math.Min(y0, ym)
                    y1 = Math.Max(y1, ym)
                End If
            Case TipoPalo.PaloGenerico ' pendenza non considerata
                tg3_estremi_y(ppal, 0, 0, y0, y1)
                z = -tg2_conh(ppal, 0)
                tp3_punto_asse_3d(z, beta, teta, xc, yc, zc)
                tg3_estremi_y(ppal, 0, 1, yc0, yc1)
                y0 = Math.Min(y0, yc0 + yc)
                y1 = Math.Max(y1, yc1 + yc)
                For j = 1 To tg2_connro(ppal) - 1
                    tg3_estremi_y(ppal, j, 0, yc0, yc1)
                    y0 = Math.Min(y0, yc0 + yc)
                    y1 = Math.Max(y1, yc1 + yc)
                    z = z - tg2_conh(ppal, j)
                    tp3_punto_asse_3d(z, beta, teta, xc, yc, zc)
                    tg3_estremi_y(ppal, j, 1, yc0, yc1)
                    y0 = Math.Min(y0, yc0 + yc)
                    y1 = Math.Max(y1, yc1 + yc)
                Next j
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same axis sampling as the x and y ranges, but each half width is scaled by c, the
    ''' sine of teta given in degrees. Example: teta = 30 gives c = 0.5, so a half width of 0.4
    ''' contributes 0.2 to the z range.
    ''' </summary>
    Friend Sub tp3_estremi_z(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal beta As Double, ByVal teta As Double, ByRef z0 As Double, ByRef z1 As Double)
        z0 = 0.0
        z1 = 0.0
        Dim zc0, zc1 As Double
        Dim c As Double = Math.Sin(teta * Math.PI / 180.0)
        Dim xc, yc, zc As Double, xp, yp, zp, xm, ym, zm As Double
        Dim x_con, y_con, z_con As Double
        Dim i As Integer
        Dim z As Double, xcon As Double, ycon As Double, zcon As Double
        Dim xc0 As Double, xc1 As Double
        Dim j As Integer
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                tp3_punto_asse_3d(-tc2_lun(ppal), beta, teta, xc, yc, zc)
                ' The bottom is the toe point zc lowered by half db1 times c; the top is half db0
                ' times c above z = 0. Example: c = 0.5 and db0 = 0.8 give z1 = 0.2.
                z0 = zc - 0.5 * tc2_db1(ppal) * c
                z1 = 0.5 * tc2_db0(ppal) * c
            Case TipoPalo.Micropalo
                tp3_punto_asse_3d(tm2_lta(ppal), beta, teta, xc, yc, zc)
                tp3_punto_asse_3d(-tm3_lunghezza_interra_(ppal), beta, teta, xp, yp, zp)
                ' The bottom comes from the buried end point zp and the top from the point at
                ' tm2_lta; both use the same diameter tm2_dpr.
                z0 = zp - 0.5 * tm2_dpr(ppal) * c
                z1 = zc + 0.5 * tm2_dpr(ppal) * c
            Case TipoPalo.PaloViteAcciaio ' pendenza non considerata
                tp3_punto_asse_3d(tv2_lta(ppal), beta, teta, xcon, ycon, zcon)
                z0 = -0.5 * tv2_conds(ppal, 0) * c + zcon
                z1 = 0.5 * tv2_conds(ppal, 0) * c + zcon
                z = 0.0
                tp3_punto_asse_3d(z, beta, teta, xm, ym, zm)
                ' Each segment contributes its scaled half diameter at its upper and lower axis
                ' points, while the tip contributes only its axis z.
                For i = 0 To tv2_connro(ppal) - 1
                    z0 = Math.Min(z0, -0.5 * tv2_conds(ppal, i) * c + zm)
                    z1 = Math.Max(z1, 0.5 * tv2_conds(ppal, i) * c + zm)
                    z = z - tv2_conh(ppal, i)
                    tp3_punto_asse_3d(z, beta, teta, xm, ym, zm)
                    z0 = Math.Min(z0, -0.5 * tv2_conds(ppal, i) * c + zm)
                    z1 = Math.Max(z1, 0.5 * tv2_conds(ppal, i) * c + zm)
                Next i
                If tv3_ha_punta_(ppal) Then
                    z = z - tv2_pth(ppal)
                    tp3_punto_asse_3d(z, beta, teta, xm, ym, zm)
                    z0 = Math.Min(z0, zm)
                    z1 = Math.Max(z1, zm)
                End If
            Case TipoPalo.PaloGenerico ' pendenza non considerata
                ' Generic sections take their extents from tg3_estremi_x and multiply them by c.
                ' Min and Max are applied to each pair because a negative c (teta between 180 and
                ' 360 degrees) swaps their order.
                Dim y0, y1 As Double
                tg3_estremi_x(ppal, 0, 0, y0, y1)
                Dim v0, v1 As Double
                ' Segment 0's top has no axis offset, so its range is just its scaled extents.
                v0 = y0 * c
                v1 = y1 * c
                z0 = Math.Min(v0, v1)
                z1 = Math.Max(v0, v1)
                z = -tg2_conh(ppal, 0)
                tp3_punto_asse_3d(z, beta, teta, xc, yc, zc)
                tg3_estremi_x(ppal, 0, 1, y0, y1)
                v0 = zc + y0 * c
                v1 = zc + y1 * c
                z0 = Math.Min(z0, Math.Min(v0, v1))
                z1 = Math.Max(z1, Math.Max(v0, v1))
                ' This is the same walk as in the other generic cases: segment j's top uses the
                ' previous end point zc, and its bottom uses zc after z drops by tg2_conh(ppal,
                ' j).
                For j = 1 To tg2_connro(ppal) - 1
                    tg3_estremi_x(ppal, j, 0, y0, y1)
                    v0 = zc + y0 * c
                    v1 = zc + y1 * c
                    z0 = Math.Min(z0, Math.Min(v0, v1))
                    z1 = Math.Max(z1, Math.Max(v0, v1))
                    z = z - tg2_conh(ppal, j)
                    tp3_punto_asse_3d(z, beta, teta, xc, yc, zc)
                    tg3_estremi_x(ppal, j, 1, y0, y1)
                    v0 = zc + y0 * c
                    v1 = zc + y1 * c
                    z0 = Math.Min(z0, Math.Min(v0, v1))
                    z1 = Math.Max(z1, Math.Max(v0, v1))
                Next j
        End Select
    End Sub

    ''' <summary>
    ''' Returns the description stored for pile ppal in the arrays of its type, or an empty string
    ''' for PaloGenerico-free types outside the four listed.
    ''' </summary>
    Friend Function tp3_descrizione_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As String
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                Return tc2_desc(ppal)
            Case TipoPalo.Micropalo
                Return tm2_desc(ppal)
            Case TipoPalo.PaloViteAcciaio
                Return tv2_desc(ppal)
            Case TipoPalo.PaloGenerico
                Return tg2_desc(ppal)
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Returns True at the first pile of type tpa whose concrete index equals pmat. When soloatt is
    ''' set, each candidate is skipped unless pm3_tipopalo_utilizzato_ holds for tpa and that pile.
    ''' </summary>
    Friend Function tp3_ntc08_cls_utilizzato_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal pmat As Integer, ByVal soloatt As Boolean) As Boolean
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                For i As Integer = 0 To tc2_nro - 1
                    If soloatt AndAlso Not pm3_tipopalo_utilizzato_(tpa, i) Then Continue For
                    If tc2_cls(i) = pmat Then Return True
                Next i
            Case TipoPalo.Micropalo
                For i As Integer = 0 To tm2_nro - 1
                    If soloatt AndAlso Not pm3_tipopalo_utilizzato_(tpa, i) Then Continue For
                    If tm2_cls(i) = pmat Then Return True
                Next i
            Case TipoPalo.PaloViteAcciaio
                For i As Integer = 0 To tv2_nro - 1
                    If soloatt AndAlso Not pm3_tipopalo_utilizzato_(tpa, i) Then Continue For
                    ' A screw pile counts only when tv2_rcs(i) is True; otherwise its tv2_cls
                    ' value is ignored.
                    If tv2_rcs(i) AndAlso tv2_cls(i) = pmat Then Return True
                Next i
        End Select
        ' Reached when no pile matches, or when tpa is PaloGenerico, which has no concrete index
        ' here.
        Return False
    End Function

    ''' <summary>
    ''' Only circular reinforced-concrete piles carry a bar index (tc2_bar), so every other type
    ''' returns False. The first circular pile whose bar index equals pmat returns True, with
    ''' soloatt filtering as in the concrete check.
    ''' </summary>
    Friend Function tp3_ntc08_bar_utilizzato_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal pmat As Integer, ByVal soloatt As Boolean) As Boolean
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                For i As Integer = 0 To tc2_nro - 1
                    If soloatt AndAlso Not pm3_tipopalo_utilizzato_(tpa, i) Then Continue For
                    If tc2_bar(i) = pmat Then Return True
                Next i
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Steel is matched on tm2_acc for micropiles. For screw piles, both tv2_conacc and tv2_conacs
    ''' of every segment up to tv2_connro(i) are checked, so a screw pile with no segments never
    ''' matches.
    ''' </summary>
    Friend Function tp3_ntc08_acc_utilizzato_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal pmat As Integer, ByVal soloatt As Boolean) As Boolean
        Select Case tpa
            Case TipoPalo.Micropalo
                For i As Integer = 0 To tm2_nro - 1
                    If soloatt AndAlso Not pm3_tipopalo_utilizzato_(tpa, i) Then Continue For
                    If tm2_acc(i) = pmat Then Return True
                Next i
            Case TipoPalo.PaloViteAcciaio
                For i As Integer = 0 To tv2_nro - 1
                    If soloatt AndAlso Not pm3_tipopalo_utilizzato_(tpa, i) Then Continue For
                    For j As Integer = 0 To tv2_connro(i) - 1
                        If tv2_conacc(i, j) = pmat Then Return True
                        If tv2_conacs(i, j) = pmat Then Return True
                    Next j
                Next i
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Checks the concrete index against circular, micro and screw piles in that order and returns
    ''' on the first hit; generic piles are not consulted. A type with zero piles is skipped because
    ''' its loop does not run.
    ''' </summary>
    Friend Function tp3_ntc08_cls_utilizzato_(ByVal pmat As Integer, ByVal soloatt As Boolean) As Boolean
        For i As Integer = 0 To tc2_nro - 1
            If tp3_ntc08_cls_utilizzato_(TipoPalo.PaloCircolareCA, i, pmat, soloatt) Then Return True
        Next i
        For i As Integer = 0 To tm2_nro - 1
            If tp3_ntc08_cls_utilizzato_(TipoPalo.Micropalo, i, pmat, soloatt) Then Return True
        Next i
        For i As Integer = 0 To tv2_nro - 1
            If tp3_ntc08_cls_utilizzato_(TipoPalo.PaloViteAcciaio, i, pmat, soloatt) Then Return True
        Next i
        Return False
    End Function

    ''' <summary>
    ''' Only circular piles are searched, since they alone hold a bar index.
    ''' </summary>
    Friend Function tp3_ntc08_bar_utilizzato_(ByVal pmat As Integer, ByVal soloatt As Boolean) As Boolean
        For i As Integer = 0 To tc2_nro - 1
            If tp3_ntc08_bar_utilizzato_(TipoPalo.PaloCircolareCA, i, pmat, soloatt) Then Return True
        Next i
        Return False
    End Function

    ''' <summary>
    ''' Searches micropiles first, then screw piles, for the steel index.
    ''' </summary>
    Friend Function tp3_ntc08_acc_utilizzato_(ByVal pmat As Integer, ByVal soloatt As Boolean) As Boolean
        For i As Integer = 0 To tm2_nro - 1
            If tp3_ntc08_acc_utilizzato_(TipoPalo.Micropalo, i, pmat, soloatt) Then Return True
        Next i
        For i As Integer = 0 To tv2_nro - 1
            If tp3_ntc08_acc_utilizzato_(TipoPalo.PaloViteAcciaio, i, pmat, soloatt) Then Return True
        Next i
        Return False
    End Function

    ''' <summary>
    ''' Counts the entries of the NTC2008 concrete list (0 to no2_n08_cls_nro - 1) that at least one
    ''' pile references. Example: with three entries and piles using only indices 0 and 2, the
    ''' result is 2. An entry referenced by several piles still counts once, because each entry is
    ''' tested once.
    ''' </summary>
    Friend Function tp3_ntc08_numero_cls_utilizzati_(ByVal soloatt As Boolean) As Integer
        tp3_ntc08_numero_cls_utilizzati_ = 0
        For i As Integer = 0 To no2_n08_cls_nro - 1
            If tp3_ntc08_cls_utilizzato_(i, soloatt) Then tp3_ntc08_numero_cls_utilizzati_ = tp3_ntc08_numero_cls_utilizzati_ + 1
        Next i
    End Function

    ''' <summary>
    ''' Counts the bar list in the same way, so only circular piles can raise this number.
    ''' </summary>
    Friend Function tp3_ntc08_numero_bar_utilizzati_(ByVal soloatt As Boolean) As Integer
        tp3_ntc08_numero_bar_utilizzati_ = 0
        For i As Integer = 0 To no2_n08_bar_nro - 1
            If tp3_ntc08_bar_utilizzato_(i, soloatt) Then tp3_ntc08_numero_bar_utilizzati_ = tp3_ntc08_numero_bar_utilizzati_ + 1
        Next i
    End Function

    ''' <summary>
    ''' Counts the steel list in the same way, looking at micropiles and screw piles.
    ''' </summary>
    Friend Function tp3_ntc08_numero_acc_utilizzati_(ByVal soloatt As Boolean) As Integer
        tp3_ntc08_numero_acc_utilizzati_ = 0
        For i As Integer = 0 To no2_n08_acc_nro - 1
            If tp3_ntc08_acc_utilizzato_(i, soloatt) Then tp3_ntc08_numero_acc_utilizzati_ = tp3_ntc08_numero_acc_utilizzati_ + 1
        Next i
    End Function

#Region "*** PALI ***"

    ''' <summary>
    ''' Clears every field of slot ind, including all eleven slots (0 to 10) of the longitudinal and
    ''' transverse reinforcement whatever the field count, so the second array dimension must allow
    ''' index 10. tc2_nro is not changed.
    ''' </summary>
    Friend Sub tc3_azzera_palo(ByVal ind As Integer)
        tc2_desc(ind) = String.Empty
        tc2_lun(ind) = 0.0
        tc2_db0(ind) = 0.0
        tc2_db1(ind) = 0.0
        tc2_tip(ind) = 0
        tc2_cls(ind) = 0
        tc2_bar(ind) = 0
        tc2_al_nc(ind) = 0
        tc2_al_cf(ind) = 0.0
        tc2_al_frt(ind) = TipoFerriRipresa.Nessuno
        tc2_al_frnd(ind) = 0.0
        tc2_al_frcm(ind) = 0.0
        For ia As Integer = 0 To 10
            tc2_al_nf(ind, ia) = 0
            tc2_al_fi(ind, ia) = 0.0
            tc2_al_z0(ind, ia) = 0.0
            tc2_al_z1(ind, ia) = 0.0
        Next ia
        tc2_at_nc(ind) = 0
        tc2_at_ts(ind) = TipoStaffe.Staffe
        tc2_at_lpnd(ind) = 0.0
        tc2_at_lpcm(ind) = 0.0
        For ia As Integer = 0 To 10
            tc2_at_ps(ind, ia) = 0.0
            tc2_at_fi(ind, ia) = 0.0
            tc2_at_z0(ind, ia) = 0.0
            tc2_at_z1(ind, ia) = 0.0
        Next ia
    End Sub

    ''' <summary>
    ''' Fills slot ind with default values from fixed entries of g_dp.ParGlo(0), zero material
    ''' indices and a single reinforcement field of each kind. tc2_nro is not changed.
    ''' </summary>
    Friend Sub tc3_predef_palo(ByVal ind As Integer)
        tc2_desc(ind) = String.Empty
        tc2_lun(ind) = g_dp.ParGlo(0).ParDouble(48)
        tc2_db0(ind) = g_dp.ParGlo(0).ParDouble(49)
        tc2_db1(ind) = g_dp.ParGlo(0).ParDouble(50)
        tc2_tip(ind) = 0
        tc2_cls(ind) = 0
        tc2_bar(ind) = 0
        tc2_al_nc(ind) = 0
        tc2_al_cf(ind) = g_dp.ParGlo(0).ParDouble(55)
        tc2_al_frt(ind) = TipoFerriRipresa.EstendiPrimoCampoConPiego
        tc2_al_frnd(ind) = g_dp.ParGlo(0).ParDouble(47)
        tc2_al_frcm(ind) = g_dp.ParGlo(0).ParDouble(46)
        ' campo unico
        tc2_al_nf(ind, 0) = g_dp.ParGlo(0).ParInteger(2)
        tc2_al_fi(ind, 0) = g_dp.ParGlo(0).ParDouble(56)
        tc2_al_z0(ind, 0) = 0.0
        ' The single longitudinal field runs from 0 down to -tc2_lun + tc2_al_cf. Example: lun =
        ' 12 and cf = 0.05 give z1 = -11.95. A field count of 0 means this one field, stored at
        ' index 0.
        tc2_al_z1(ind, 0) = -tc2_lun(ind) + tc2_al_cf(ind)
        ' armatura trasversale
        tc2_at_nc(ind) = 0
        tc2_at_ts(ind) = TipoStaffe.Spirale
        tc2_at_lpnd(ind) = g_dp.ParGlo(0).ParDouble(67)
        tc2_at_lpcm(ind) = g_dp.ParGlo(0).ParDouble(66)
        ' campo unico
        tc2_at_ps(ind, 0) = g_dp.ParGlo(0).ParDouble(57)
        tc2_at_fi(ind, 0) = g_dp.ParGlo(0).ParDouble(58)
        tc2_at_z0(ind, 0) = 0.0
        ' The transverse field ends at the same depth as the longitudinal one by using tc2_al_cf,
        ' so it relies on tc2_lun having been set first.
        tc2_at_z1(ind, 0) = -tc2_lun(ind) + tc2_al_cf(ind)
    End Sub

    Friend Sub tc3_aggiungi_palo()
        ' The new pile is written at index tc2_nro before the count is raised, so that slot must
        ' already exist in every tc2_ array.
        tc3_predef_palo(tc2_nro)
        tc2_nro = tc2_nro + 1
    End Sub

    ''' <summary>
    ''' Copies pile punori into slot pundest field by field, leaving the pile count unchanged.
    ''' </summary>
    Friend Sub tc3_copia_palo(ByVal punori As Integer, ByVal pundest As Integer)
        tc2_desc(pundest) = tc2_desc(punori)
        tc2_lun(pundest) = tc2_lun(punori)
        tc2_db0(pundest) = tc2_db0(punori)
        tc2_db1(pundest) = tc2_db1(punori)
        tc2_tip(pundest) = tc2_tip(punori)
        tc2_cls(pundest) = tc2_cls(punori)
        tc2_bar(pundest) = tc2_bar(punori)
        tc2_al_nc(pundest) = tc2_al_nc(punori)
        tc2_al_cf(pundest) = tc2_al_cf(punori)
        tc2_al_frt(pundest) = tc2_al_frt(punori)
        tc2_al_frnd(pundest) = tc2_al_frnd(punori)
        tc2_al_frcm(pundest) = tc2_al_frcm(punori)
        ' A field count of 0 or less means a single field at index 0, so only that slot is copied.
        ' Otherwise exactly tc2_al_nc slots are copied, and higher destination slots keep their
        ' old values.
        If tc2_al_nc(punori) <= 0 Then
            tc2_al_nf(pundest, 0) = tc2_al_nf(punori, 0)
            tc2_al_fi(pundest, 0) = tc2_al_fi(punori, 0)
            tc2_al_z0(pundest, 0) = tc2_al_z0(punori, 0)
            tc2_al_z1(pundest, 0) = tc2_al_z1(punori, 0)
        Else
            For ic As Integer = 0 To tc2_al_nc(punori) - 1
                tc2_al_nf(pundest, ic) = tc2_al_nf(punori, ic)
                tc2_al_fi(pundest, ic) = tc2_al_fi(punori, ic)
                tc2_al_z0(pundest, ic) = tc2_al_z0(punori, ic)
                tc2_al_z1(pundest, ic) = tc2_al_z1(punori, ic)
            Next ic
        End If
        tc2_at_nc(pundest) = tc2_at_nc(punori)
        tc2_at_ts(pundest) = tc2_at_ts(punori)
        tc2_at_lpnd(pundest) = tc2_at_lpnd(punori)
        tc2_at_lpcm(pundest) = tc2_at_lpcm(punori)
        ' The same single-field rule applies to the transverse fields.
        If tc2_at_nc(punori) <= 0 Then
            tc2_at_ps(pundest, 0) = tc2_at_ps(punori, 0)
            tc2_at_fi(pundest, 0) = tc2_at_fi(punori, 0)
            tc2_at_z0(pundest, 0) = tc2_at_z0(punori, 0)
            tc2_at_z1(pundest, 0) = tc2_at_z1(punori, 0)
        Else
            For ic As Integer = 0 To tc2_at_nc(punori) - 1
                tc2_at_ps(pundest, ic) = tc2_at_ps(punori, ic)
                tc2_at_fi(pundest, ic) = tc2_at_fi(punori, ic)
                tc2_at_z0(pundest, ic) = tc2_at_z0(punori, ic)
                tc2_at_z1(pundest, ic) = tc2_at_z1(punori, ic)
            Next ic
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every geometric, material and reinforcement value of the two piles
    ''' matches; the description is not compared.
    ''' </summary>
    Friend Function tc3_uguale_palo_(ByVal ipa0 As Integer, ByVal ipa1 As Integer, Optional ByVal toll As Double = 0.0) As Boolean
        tc3_uguale_palo_ = False

        ' The tolerance toll applies only to the length and the two diameters; every later value,
        ' doubles included, must match exactly. Example: toll = 0.01 accepts lengths 12.000 and
        ' 12.005.
        If Math.Abs(tc2_lun(ipa0) - tc2_lun(ipa1)) > toll Then Exit Function
        If Math.Abs(tc2_db0(ipa0) - tc2_db0(ipa1)) > toll Then Exit Function
        If Math.Abs(tc2_db1(ipa0) - tc2_db1(ipa1)) > toll Then Exit Function
        If tc2_tip(ipa0) <> tc2_tip(ipa1) Then Exit Function
        If tc2_cls(ipa0) <> tc2_cls(ipa1) Then Exit Function
        If tc2_bar(ipa0) <> tc2_bar(ipa1) Then Exit Function

        If tc2_al_nc(ipa0) <> tc2_al_nc(ipa1) Then Exit Function
        If tc2_al_cf(ipa0) <> tc2_al_cf(ipa1) Then Exit Function
        If tc2_al_frt(ipa0) <> tc2_al_frt(ipa1) Then Exit Function
        If tc2_al_frnd(ipa0) <> tc2_al_frnd(ipa1) Then Exit Function
        If tc2_al_frcm(ipa0) <> tc2_al_frcm(ipa1) Then Exit Function
        ' The field counts are already known to be equal here, so ipa1's count sets how many slots
        ' are compared, with the same single-field rule as tc3_copia_palo.
        If tc2_al_nc(ipa1) <= 0 Then
            If tc2_al_nf(ipa0, 0) <> tc2_al_nf(ipa1, 0) Then Exit Function
            If tc2_al_fi(ipa0, 0) <> tc2_al_fi(ipa1, 0) Then Exit Function
            If tc2_al_z0(ipa0, 0) <> tc2_al_z0(ipa1, 0) Then Exit Function
            If tc2_al_z1(ipa0, 0) <> tc2_al_z1(ipa1, 0) Then Exit Function
        Else
            For ic As Integer = 0 To tc2_al_nc(ipa1) - 1
                If tc2_al_nf(ipa0, ic) <> tc2_al_nf(ipa1, ic) Then Exit Function
                If tc2_al_fi(ipa0, ic) <> tc2_al_fi(ipa1, ic) Then Exit Function
                If tc2_al_z0(ipa0, ic) <> tc2_al_z0(ipa1, ic) Then Exit Function
                If tc2_al_z1(ipa0, ic) <> tc2_al_z1(ipa1, ic) Then Exit Function
            Next ic
        End If

        If tc2_at_nc(ipa0) <> tc2_at_nc(ipa1) Then Exit Function
        If tc2_at_ts(ipa0) <> tc2_at_ts(ipa1) Then Exit Function
        If tc2_at_lpnd(ipa0) <> tc2_at_lpnd(ipa1) Then Exit Function
        If tc2_at_lpcm(ipa0) <> tc2_at_lpcm(ipa1) Then Exit Function
        ' The transverse fields are compared the same way, after their count, type and the two
        ' lengths have matched.
        If tc2_at_nc(ipa1) <= 0 Then
            If tc2_at_ps(ipa0, 0) <> tc2_at_ps(ipa1, 0) Then Exit Function
            If tc2_at_fi(ipa0, 0) <> tc2_at_fi(ipa1, 0) Then Exit Function
            If tc2_at_z0(ipa0, 0) <> tc2_at_z0(ipa1, 0) Then Exit Function
            If tc2_at_z1(ipa0, 0) <> tc2_at_z1(ipa1, 0) Then Exit Function
        Else
            For ic As Integer = 0 To tc2_at_nc(ipa1) - 1
                If tc2_at_ps(ipa0, ic) <> tc2_at_ps(ipa1, ic) Then Exit Function
                If tc2_at_fi(ipa0, ic) <> tc2_at_fi(ipa1, ic) Then Exit Function
                If tc2_at_z0(ipa0, ic) <> tc2_at_z0(ipa1, ic) Then Exit Function
                If tc2_at_z1(ipa0, ic) <> tc2_at_z1(ipa1, ic) Then Exit Function
            Next ic
        End If

        tc3_uguale_palo_ = True
    End Function

    ''' <summary>
    ''' Removes pile ipa by copying each later pile one slot down, then clears the old last slot and
    ''' lowers the count. Example: with 4 piles and ipa = 1, piles 2 and 3 move to slots 1 and 2,
    ''' and the count becomes 3.
    ''' </summary>
    Friend Sub tc3_elimina_palo(ByVal ipa As Integer)
        For ip As Integer = ipa To tc2_nro - 1
            tc3_copia_palo(ip + 1, ip)
        Next ip
        tc3_azzera_palo(tc2_nro - 1)
        tc2_nro = tc2_nro - 1
    End Sub

    ''' <summary>
    ''' Clears every occupied slot, then adds one default pile, so the list is never left empty:
    ''' tc2_nro ends at 1.
    ''' </summary>
    Friend Sub tc3_svuota_pali()
        For ip As Integer = 0 To tc2_nro - 1
            tc3_azzera_palo(ip)
        Next ip
        tc2_nro = 0
        tc3_aggiungi_palo()
    End Sub

#End Region

End Class
