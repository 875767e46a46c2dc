' Geometric queries and in-place edits on cross sections held in the shared se2_* arrays, indexed
' by section psez, contour and vertex. For the four parametric shapes (circular, rectangular,
' symmetric T and symmetric I), extremes and widths come straight from fixed vertex slots of
' contour 0. Any other shape falls back to scanning vertices or cutting the contour polygons with
' a line. The width functions rely on the se3_estradosso_* extremes, and the minimum-width
' functions in turn sample the width functions. Other routines move the top or bottom edge,
' interpolate a section between two compatible ones, and fill a section from defaults or from DXF
' geometry, all writing back into the same arrays.
Imports OmniaIS

Partial Friend Class DBPalificate
  'sezioni

  Friend Function se3_estradosso_inf_(ByVal psez As Integer) As Double
    ' Lowest y of the section. Each parametric shape keeps its bottom at a known slot of contour
    ' 0: slot 2 for circle and rectangle, 4 for T, 6 for I.
    Select Case se2_tipo(psez)
      Case Is = FormaSezione.Circolare
        Return se2_yver(psez, 0, 2)
      Case Is = FormaSezione.Rettangolare
        Return se2_yver(psez, 0, 2)
      Case Is = FormaSezione.T_Simmetrica
        Return se2_yver(psez, 0, 4)
      Case Is = FormaSezione.I_Simmetrica
        Return se2_yver(psez, 0, 6)
      Case Else
        ' Generic shapes scan only contour 0, seeded with vertex 0. If contour 0 has one vertex,
        ' the loop below does not run and that vertex's y is returned.
        Dim ymin As Double = se2_yver(psez, 0, 0)
        Dim i As Integer
        For i = 1 To se2_nver(psez, 0) - 1
          ymin = Math.Min(ymin, se2_yver(psez, 0, i))
        Next i
        Return ymin
    End Select
  End Function
  Friend Function se3_estradosso_des_(ByVal psez As Integer) As Double
    Select Case se2_tipo(psez)
      Case Is = FormaSezione.Circolare
        Return se2_zver(psez, 0, 1)
      Case Is = FormaSezione.Rettangolare
        Return se2_zver(psez, 0, 1)
      Case Is = FormaSezione.T_Simmetrica
        Return se2_zver(psez, 0, 1)
      Case Is = FormaSezione.I_Simmetrica
        Return Math.Max(se2_zver(psez, 0, 1), se2_zver(psez, 0, 5))
      Case Else
        Dim zmax As Double = se2_zver(psez, 0, 0)
        Dim i As Integer
        For i = 1 To se2_nver(psez, 0) - 1
          zmax = Math.Max(zmax, se2_zver(psez, 0, i))
        Next i
        Return zmax
    End Select
  End Function
  Friend Function se3_estradosso_sin_(ByVal psez As Integer) As Double
    Select Case se2_tipo(psez)
      Case Is = FormaSezione.Circolare
        Return se2_zver(psez, 0, 3)
      Case Is = FormaSezione.Rettangolare
        Return se2_zver(psez, 0, 0)
      Case Is = FormaSezione.T_Simmetrica
        Return se2_zver(psez, 0, 0)
      Case Is = FormaSezione.I_Simmetrica
        Return Math.Min(se2_zver(psez, 0, 0), se2_zver(psez, 0, 7))
      Case Else
        Dim zmin As Double = se2_zver(psez, 0, 0)
        Dim i As Integer
        For i = 1 To se2_nver(psez, 0) - 1
          zmin = Math.Min(zmin, se2_zver(psez, 0, i))
        Next i
        Return zmin
    End Select
  End Function

  Friend Function se3_larghezza_y_(ByVal psez As Integer, ByVal y As Double) As Double
    ' Any y outside [bottom, top] gives width 0, so callers can probe freely beyond the section.
    Dim esupg As Double = se3_estradosso_sup_(psez)
    Dim einfi As Double = se3_estradosso_inf_(psez)
    Dim ymax As Double = esupg
    If y < einfi Or y > ymax Then Return 0
    Select Case se2_tipo(psez)
      Case Is = FormaSezione.Circolare
        ' For a circle, half the diameter is returned for every y inside the range.
        Return 0.5 * se3_qs_circ_d_(psez, 0)
      Case Is = FormaSezione.Rettangolare
        Return se3_qs_rett_b_(psez, 0)
      Case Is = FormaSezione.T_Simmetrica
        ' The T has three bands: the web below slot 3, a linear taper up to slot 2, then the
        ' flange. Example: with d=20, b=60, e=10 and y 4 above slot 3, the width is
        ' 20+4*(60-20)/10 = 36.
        If y <= se2_yver(psez, 0, 3) Then
          Return se3_qs_tsi_d_(psez, 0)
        ElseIf y < se2_yver(psez, 0, 2) Then
          Dim l1 As Double = se3_qs_tsi_d_(psez, 0)
          Dim l2 As Double = se3_qs_tsi_b_(psez, 0)
          Dim ht As Double = se3_qs_tsi_e_(psez, 0)
          Dim dy As Double = y - se2_yver(psez, 0, 3)
          Return l1 + dy * (l2 - l1) / ht
        Else
          Return se3_qs_tsi_b_(psez, 0)
        End If
      Case Is = FormaSezione.I_Simmetrica
        If y <= se2_yver(psez, 0, 5) Then
          Return se3_qs_isi_d_(psez, 0)
        ElseIf y < se2_yver(psez, 0, 4) Then
          Dim l1 As Double = se3_qs_isi_d_(psez, 0)
          Dim l2 As Double = se3_qs_isi_h_(psez, 0)
          Dim ht As Double = se3_qs_isi_f_(psez, 0)
          Dim dy As Double = y - se2_yver(psez, 0, 5)
          Return l1 + dy * (l2 - l1) / ht
        ElseIf y <= se2_yver(psez, 0, 3) Then
          Return se3_qs_isi_h_(psez, 0)
        ElseIf y < se2_yver(psez, 0, 2) Then
          Dim l1 As Double = se3_qs_isi_h_(psez, 0)
          Dim l2 As Double = se3_qs_isi_b_(psez, 0)
          Dim ht As Double = se3_qs_isi_g_(psez, 0)
          Dim dy As Double = y - se2_yver(psez, 0, 3)
          Return l1 + dy * (l2 - l1) / ht
        Else
          Return se3_qs_isi_b_(psez, 0)
        End If
      Case Else
        ' Generic shapes cut every contour with the horizontal line through (0,y). Contours with a
        ' negative padre add their chord length and the others subtract it, so holes reduce the
        ' width. The result is clamped at 0.
        Dim qs_sez As Double = 0
        Dim qs_con As Double
        Dim pt0 As New G2dPunto(0, y)
        Dim vdr As New G2dVettore(1, 0)
        Dim pol As G2dPoligono
        Dim icon As Integer
        For icon = 0 To se2_ncon(psez) - 1
          pol = se3_poligono2d_(psez, icon)
          qs_con = pol.Larghezza(pt0, vdr)
          If se2_padre(psez, icon) < 0 Then
            qs_sez += qs_con
          Else
            qs_sez -= qs_con
          End If
        Next icon
        Return Math.Max(qs_sez, 0)
    End Select
  End Function
  Friend Function se3_larghezza_z_(ByVal psez As Integer, ByVal z As Double) As Double
    ' Mirror of se3_larghezza_y_, measuring along y at a given z between the left and right
    ' extremes.
    Dim esupg As Double = se3_estradosso_des_(psez)
    Dim einfi As Double = se3_estradosso_sin_(psez)
    Dim zmax As Double = esupg
    If z < einfi Or z > zmax Then Return 0
    Select Case se2_tipo(psez)
      Case Is = FormaSezione.Circolare
        Return 0.5 * se3_qs_circ_d_(psez, 0)
      Case Is = FormaSezione.Rettangolare
        Return se3_qs_rett_a_(psez, 0)
      Case Is = FormaSezione.T_Simmetrica
        ' In the T, the side zones between slots 7–6 and slots 3–2 grow linearly from a to a+e
        ' toward the web. The zone in between returns c.
        If z <= se2_zver(psez, 0, 6) Then
          Dim l1 As Double = se3_qs_tsi_a_(psez, 0)
          Dim l2 As Double = se3_qs_tsi_a_(psez, 0) + se3_qs_tsi_e_(psez, 0)
          Dim wt As Double = se2_zver(psez, 0, 6) - se2_zver(psez, 0, 7)
          Dim dz As Double = z - se2_zver(psez, 0, 7)
          Return l1 + dz * (l2 - l1) / wt
        ElseIf z < se2_zver(psez, 0, 4) Then
          Return se3_qs_tsi_c_(psez, 0)
        Else
          Dim l1 As Double = se3_qs_tsi_a_(psez, 0) + se3_qs_tsi_e_(psez, 0)
          Dim l2 As Double = se3_qs_tsi_a_(psez, 0)
          Dim wt As Double = se2_zver(psez, 0, 2) - se2_zver(psez, 0, 3)
          Dim dz As Double = z - se2_zver(psez, 0, 3)
          Return l1 + dz * (l2 - l1) / wt
        End If
      Case Is = FormaSezione.I_Simmetrica
        ' In the I, the outer zones blend between a+e and a+g+e+f over the widths given by slots
        ' 11–10 and 3–2. The middle zone returns c.
        If z <= se2_zver(psez, 0, 10) Then
          Dim l1 As Double = se3_qs_isi_a_(psez, 0) + se3_qs_isi_e_(psez, 0)
          Dim l2 As Double = se3_qs_isi_a_(psez, 0) + se3_qs_isi_g_(psez, 0) + se3_qs_isi_e_(psez, 0) + se3_qs_isi_f_(psez, 0)
          Dim wt As Double = se2_zver(psez, 0, 10) - se2_zver(psez, 0, 11)
          Dim dz As Double = z - se2_zver(psez, 0, 11)
          Return l1 + dz * (l2 - l1) / wt
        ElseIf z <= se2_zver(psez, 0, 3) Then
          Return se3_qs_isi_c_(psez, 0)
        Else
          Dim l1 As Double = se3_qs_isi_a_(psez, 0) + se3_qs_isi_g_(psez, 0) + se3_qs_isi_e_(psez, 0) + se3_qs_isi_f_(psez, 0)
          Dim l2 As Double = se3_qs_isi_a_(psez, 0) + se3_qs_isi_e_(psez, 0)
          Dim wt As Double = se2_zver(psez, 0, 2) - se2_zver(psez, 0, 3)
          Dim dz As Double = z - se2_zver(psez, 0, 3)
          Return l1 + dz * (l2 - l1) / wt
        End If
      Case Else
        Dim qs_sez As Double = 0
        Dim qs_con As Double
        ' The cutting line is vertical here: it passes through (z,0) along direction (0,1).
        Dim pt0 As New G2dPunto(z, 0)
        Dim vdr As New G2dVettore(0, 1)
        Dim pol As G2dPoligono
        Dim icon As Integer
        For icon = 0 To se2_ncon(psez) - 1
          pol = se3_poligono2d_(psez, icon)
          qs_con = pol.Larghezza(pt0, vdr)
          If se2_padre(psez, icon) < 0 Then
            qs_sez += qs_con
          Else
            qs_sez -= qs_con
          End If
        Next icon
        Return Math.Max(qs_sez, 0)
    End Select
  End Function
  ''' <summary>
  ''' Smallest positive horizontal width, sampled at each vertex's y and at the midpoint of each
  ''' edge to the next vertex index. The Boolean ymax only records whether a positive sample has
  ''' been found yet. If none is found, 0 is returned.
  ''' </summary>
  Friend Function se3_larghezza_min_y_(ByVal psez As Integer) As Double
    Dim ymin As Double = 0
    Dim ymax = False
    Dim icon As Integer
    For icon = 0 To se2_ncon(psez) - 1
      Dim iver As Integer
      For iver = 0 To se2_nver(psez, icon) - 1
        Dim dy As Double = se3_larghezza_y_(psez, se2_yver(psez, icon, iver))
        If dy > 0 Then
          If Not ymax Then
            ymin = dy : ymax = True
          Else
            ymin = Math.Min(ymin, dy)
          End If
        End If
        ' Sampling the midpoint also catches narrow bands whose ends coincide with vertices, where
        ' the width at a vertex can jump.
        Dim yxx As Double = 0.5 * (se2_yver(psez, icon, iver) + se2_yver(psez, icon, iver + 1))
        dy = se3_larghezza_y_(psez, yxx)
        If dy > 0 Then
          If Not ymax Then
            ymin = dy : ymax = True
          Else
            ymin = Math.Min(ymin, dy)
          End If
        End If
      Next iver
    Next icon
    Return Math.Max(ymin, 0)
  End Function
  ''' <summary>
  ''' Same sampling as se3_larghezza_min_y_, but on z coordinates with se3_larghezza_z_. The
  ''' variable names are kept from the y version.
  ''' </summary>
  Friend Function se3_larghezza_min_z_(ByVal psez As Integer) As Double
    Dim ymin As Double = 0
    Dim ymax = False
    Dim icon As Integer
    For icon = 0 To se2_ncon(psez) - 1
      Dim iver As Integer
      For iver = 0 To se2_nver(psez, icon) - 1
        Dim dy As Double = se3_larghezza_z_(psez, se2_zver(psez, icon, iver))
        If dy > 0 Then
          If Not ymax Then
            ymin = dy : ymax = True
          Else
            ymin = Math.Min(ymin, dy)
          End If
        End If
        Dim yxx As Double = 0.5 * (se2_zver(psez, icon, iver) + se2_zver(psez, icon, iver + 1))
        dy = se3_larghezza_z_(psez, yxx)
        If dy > 0 Then
          If Not ymax Then
            ymin = dy : ymax = True
          Else
            ymin = Math.Min(ymin, dy)
          End If
        End If
      Next iver
    Next icon
    Return Math.Max(ymin, 0)
  End Function
  ''' <summary>
  ''' True only when both the bottom and the top of the section lie within toll of yinf and ysup.
  ''' </summary>
  Friend Function se3_allineata_y_(ByVal psez As Integer, ByVal yinf As Double, ByVal ysup As Double, ByVal toll As Double) As Boolean
    Dim esg As Double = se3_estradosso_inf_(psez)
    Dim esd As Double = se3_estradosso_sup_(psez)
    If Math.Abs(yinf - esg) > toll Then Return False
    If Math.Abs(ysup - esd) > toll Then Return False
    Return True
  End Function
  ''' <summary>
  ''' One-sided form of se3_allineata_y_ that checks only the top edge.
  ''' </summary>
  Friend Function se3_allineata_y_sup_(ByVal psez As Integer, ByVal ysup As Double, ByVal toll As Double) As Boolean
    Dim esd As Double = se3_estradosso_sup_(psez)
    If Math.Abs(ysup - esd) > toll Then Return False
    Return True
  End Function
  ''' <summary>
  ''' One-sided form that checks only the bottom edge.
  ''' </summary>
  Friend Function se3_allineata_y_inf_(ByVal psez As Integer, ByVal yinf As Double, ByVal toll As Double) As Boolean
    Dim esg As Double = se3_estradosso_inf_(psez)
    If Math.Abs(yinf - esg) > toll Then Return False
    Return True
  End Function
  ''' <summary>
  ''' Moves the top edge to ysup, changing the height rather than translating the section.
  ''' </summary>
  Friend Sub se3_allinea_y_sup(ByVal psez As Integer, ByVal ysup As Double)
    Dim esg, esd, dy As Double
    Select Case se2_tipo(psez)
      Case Is = FormaSezione.Circolare
        ' For the circle, raising the top by dy also moves the right point (slot 1) by +dy/2 and
        ' the left point (slot 3) by -dy/2. Example: dy=10 raises the top 10 and widens the
        ' section by 10.
        dy = ysup - se2_yver(psez, 0, 0)
        se2_yver(psez, 0, 0) += dy
        se2_zver(psez, 0, 1) += 0.5 * dy
        se2_zver(psez, 0, 3) -= 0.5 * dy
      Case Is = FormaSezione.Rettangolare
        dy = ysup - se2_yver(psez, 0, 0)
        se2_yver(psez, 0, 0) += dy
        se2_yver(psez, 0, 1) += dy
      Case Is = FormaSezione.T_Simmetrica
        ' The T top edge includes flange slots 0–3 and 6–7. Web slots 4–5 at the bottom stay put.
        dy = ysup - se2_yver(psez, 0, 0)
        se2_yver(psez, 0, 0) += dy
        se2_yver(psez, 0, 1) += dy
        se2_yver(psez, 0, 2) += dy
        se2_yver(psez, 0, 3) += dy
        se2_yver(psez, 0, 6) += dy
        se2_yver(psez, 0, 7) += dy
      Case Is = FormaSezione.I_Simmetrica
        dy = ysup - se2_yver(psez, 0, 0)
        se2_yver(psez, 0, 0) += dy
        se2_yver(psez, 0, 1) += dy
        se2_yver(psez, 0, 2) += dy
        se2_yver(psez, 0, 3) += dy
        se2_yver(psez, 0, 10) += dy
        se2_yver(psez, 0, 11) += dy
      Case Else
        Dim i, isup As Integer
        ' Generic shapes shift every vertex of every contour that is strictly closer to the top
        ' than to the bottom. Vertices at equal distance are left unchanged.
        esd = se3_estradosso_sup_(psez)
        esg = se3_estradosso_inf_(psez)
        dy = ysup - esd
        For isup = 0 To se2_ncon(psez) - 1
          For i = 0 To se2_nver(psez, isup) - 1
            If Math.Abs(esd - se2_yver(psez, isup, i)) < Math.Abs(esg - se2_yver(psez, isup, i)) Then
              se2_yver(psez, isup, i) += dy
            End If
          Next i
        Next isup
    End Select
  End Sub
  ''' <summary>
  ''' Moves the bottom edge to yinf, symmetric to se3_allinea_y_sup.
  ''' </summary>
  Friend Sub se3_allinea_y_inf(ByVal psez As Integer, ByVal yinf As Double)
    Dim esg, esd, dy As Double
    Select Case se2_tipo(psez)
      Case Is = FormaSezione.Circolare
        ' For the circle, lowering the bottom by dy also widens the section by dy, half on each
        ' side: slot 1 gets -dy/2 and slot 3 gets +dy/2.
        dy = yinf - se2_yver(psez, 0, 2)
        se2_yver(psez, 0, 2) += dy
        se2_zver(psez, 0, 1) -= 0.5 * dy
        se2_zver(psez, 0, 3) += 0.5 * dy
      Case Is = FormaSezione.Rettangolare
        dy = yinf - se2_yver(psez, 0, 2)
        se2_yver(psez, 0, 2) += dy
        se2_yver(psez, 0, 3) += dy
      Case Is = FormaSezione.T_Simmetrica
        dy = yinf - se2_yver(psez, 0, 4)
        se2_yver(psez, 0, 4) += dy
        se2_yver(psez, 0, 5) += dy
      Case Is = FormaSezione.I_Simmetrica
        ' The offset is measured from slot 6, but the whole lower part of the I, slots 4 to 9, is
        ' shifted by it.
        dy = yinf - se2_yver(psez, 0, 6)
        se2_yver(psez, 0, 4) += dy
        se2_yver(psez, 0, 5) += dy
        se2_yver(psez, 0, 6) += dy
        se2_yver(psez, 0, 7) += dy
        se2_yver(psez, 0, 8) += dy
        se2_yver(psez, 0, 9) += dy
      Case Else
        Dim i, isup As Integer
        esd = se3_estradosso_sup_(psez)
        esg = se3_estradosso_inf_(psez)
        dy = yinf - esg
        For isup = 0 To se2_ncon(psez) - 1
          For i = 0 To se2_nver(psez, isup) - 1
            If Math.Abs(esg - se2_yver(psez, isup, i)) < Math.Abs(esd - se2_yver(psez, isup, i)) Then
              se2_yver(psez, isup, i) += dy
            End If
          Next i
        Next isup
    End Select
  End Sub
  Friend Function se3_sezioni_compatibili_(ByVal psez0 As Integer, ByVal psez1 As Integer) As Boolean
    ' Two sections of the same parametric type match without counting vertices. Otherwise, contour
    ' counts and per-contour vertex counts must agree so vertices can be paired index by index.
    If se2_tipo(psez0) = se2_tipo(psez1) AndAlso se2_tipo(psez0) <> FormaSezione.Poligonale Then Return True
    If se2_ncon(psez0) <> se2_ncon(psez1) Then Return False
    Dim icon As Integer
    For icon = 0 To se2_ncon(psez0) - 1
      If se2_nver(psez0, icon) <> se2_nver(psez1, icon) Then Return False
    Next icon
    Return True
  End Function
  ''' <summary>
  ''' Fills section psez by linear interpolation at position x between section psez0 at x0 and psez1
  ''' at x1. psez must differ from the sources because it is overwritten slot by slot.
  ''' </summary>
  Friend Function se3_calcola_sezione_intermedia_(ByVal psez As Integer, ByVal x As Double, ByVal psez0 As Integer, ByVal x0 As Double, ByVal psez1 As Integer, ByVal x1 As Double) As Boolean

    'vede se le sezioni sono compatibili
    If Not se3_sezioni_compatibili_(psez0, psez1) Then Return False

    'copia sez0 o sez1
    If x = x0 OrElse x1 = x0 Then
      ' x1 equal to x0 is handled here, which keeps the division below away from a zero interval.
      se3_copia_sezione(psez0, psez)
      Return True
    ElseIf x = x1 Then
      se3_copia_sezione(psez1, psez)
      Return True
    End If
    ' p0 is the weight of psez1. Example: x0=0, x1=10 and x=2.5 give p0=0.25 and pm=0.75, so each
    ' coordinate is 0.75*v0+0.25*v1.
    Dim p0 As Double = (x - x0) / (x1 - x0)
    Dim pm As Double = 1 - p0
    Dim icon As Integer, iver As Integer
    ' Mixing two different shapes yields a generic polygonal section, since the blended slots no
    ' longer fit either parametric layout.
    If se2_tipo(psez0) = se2_tipo(psez1) Then
      se2_tipo(psez) = se2_tipo(psez0)
    Else
      se2_tipo(psez) = FormaSezione.Poligonale
    End If

    'imposta vari parametri
    se2_desc(psez) = String.Format("Intermedia fra sez. {0} e sez. {1} a coord. x = {2:N2}", psez0 + 1, psez1 + 1, x)
    se2_ncon(psez) = se2_ncon(psez0)
    For icon = 0 To se2_ncon(psez) - 1
      ' Contour types follow the same rule: kept when equal, otherwise polygonal.
      If se2_tcon(psez0, icon) = se2_tcon(psez1, icon) Then
        se2_tcon(psez, icon) = se2_tcon(psez0, icon)
      Else
        se2_tcon(psez, icon) = FormaContorno.Poligonale
      End If
      se2_nver(psez, icon) = se2_nver(psez0, icon)
      For iver = 0 To se2_nver(psez, icon) - 1
        se2_zver(psez, icon, iver) = pm * se2_zver(psez0, icon, iver) + p0 * se2_zver(psez1, icon, iver)
        se2_yver(psez, icon, iver) = pm * se2_yver(psez0, icon, iver) + p0 * se2_yver(psez1, icon, iver)
        se2_rver(psez, icon, iver) = pm * se2_rver(psez0, icon, iver) + p0 * se2_rver(psez1, icon, iver)
      Next iver
    Next icon
    se2_bwz(psez) = pm * se2_bwz(psez0) + p0 * se2_bwz(psez1)
    se2_bwy(psez) = pm * se2_bwy(psez0) + p0 * se2_bwy(psez1)
    ' Only the bars present in both sections are interpolated, pairing them by index. Extra bars
    ' of the longer list are dropped.
    se2_nrofer(psez) = Math.Min(se2_nrofer(psez0), se2_nrofer(psez1))
    For iver = 0 To se2_nrofer(psez) - 1
      se2_Zfer(psez, iver) = pm * se2_Zfer(psez0, iver) + p0 * se2_Zfer(psez1, iver)
      se2_Yfer(psez, iver) = pm * se2_Yfer(psez0, iver) + p0 * se2_Yfer(psez1, iver)
      se2_Dfer(psez, iver) = pm * se2_Dfer(psez0, iver) + p0 * se2_Dfer(psez1, iver)
    Next iver
    Dim nerr As Integer = 0
    Dim serr As String = String.Empty
    ' se3_sezione_limiti is run with the |noerrori=1| option. The result follows its count: a zero
    ' nerr makes this function return False.
    se3_sezione_limiti(psez, "|noerrori=1|", serr, nerr)
    If nerr = 0 Then Return False
    Return True

  End Function

  ''' <summary>
  ''' Resets psez to a default of shape tsez. Parametric shapes delegate their contour to
  ''' se3_imposta_contorno_predefinito and set only the description, bwz, bwy and zero bars.
  ''' </summary>
  Friend Sub se3_imposta_sezione_predefinita(ByVal psez As Integer, ByVal tsez As FormaSezione)
    se2_tipo(psez) = tsez
    Select Case tsez
      Case Is = FormaSezione.Circolare
        se2_desc(psez) = "Sezione " & psez + 1
        se2_ncon(psez) = 1
        se3_imposta_contorno_predefinito(psez, 0, FormaContorno.Circolare)
        se2_bwz(psez) = 30
        se2_bwy(psez) = 30
        se2_nrofer(psez) = 0
      Case Is = FormaSezione.Rettangolare
        se2_desc(psez) = "Sezione " & psez + 1
        se2_ncon(psez) = 1
        se3_imposta_contorno_predefinito(psez, 0, FormaContorno.Rettangolare)
        se2_bwz(psez) = 30
        se2_bwy(psez) = 30
        se2_nrofer(psez) = 0
      Case Is = FormaSezione.T_Simmetrica
        se2_desc(psez) = "Sezione " & psez + 1
        se2_ncon(psez) = 1
        se3_imposta_contorno_predefinito(psez, 0, FormaContorno.T_Simmetrica)
        se2_bwz(psez) = 20
        se2_bwy(psez) = 25
        se2_nrofer(psez) = 0
      Case Is = FormaSezione.I_Simmetrica
        se2_desc(psez) = "Sezione " & psez + 1
        se2_ncon(psez) = 1
        se3_imposta_contorno_predefinito(psez, 0, FormaContorno.I_Simmetrica)
        se2_bwz(psez) = 30
        se2_bwy(psez) = 50
        se2_nrofer(psez) = 0
      Case Is = FormaSezione.Poligonale
        se2_desc(psez) = "Sezione " & psez + 1
        ' The polygonal default is a 100 by 50 rectangle with two 40 by 40 rectangular contours
        ' inside it, at z -45..-5 and 5..45.
        se2_ncon(psez) = 3

        se2_tcon(psez, 0) = FormaContorno.Rettangolare
        se2_nver(psez, 0) = 4
        ' The outer contour is listed top-left, top-right, bottom-right, bottom-left. The inner
        ' ones, below, run in the opposite sense.
        se2_zver(psez, 0, 0) = -50 : se2_zver(psez, 0, 1) = 50 : se2_zver(psez, 0, 2) = 50 : se2_zver(psez, 0, 3) = -50
        se2_yver(psez, 0, 0) = 25 : se2_yver(psez, 0, 1) = 25 : se2_yver(psez, 0, 2) = -25 : se2_yver(psez, 0, 3) = -25
        se2_rver(psez, 0, 0) = 0 : se2_rver(psez, 0, 1) = 0 : se2_rver(psez, 0, 2) = 0 : se2_rver(psez, 0, 3) = 0

        se2_tcon(psez, 1) = FormaContorno.Rettangolare
        se2_nver(psez, 1) = 4
        se2_zver(psez, 1, 0) = -45 : se2_zver(psez, 1, 1) = -45 : se2_zver(psez, 1, 2) = -5 : se2_zver(psez, 1, 3) = -5
        se2_yver(psez, 1, 0) = 20 : se2_yver(psez, 1, 1) = -20 : se2_yver(psez, 1, 2) = -20 : se2_yver(psez, 1, 3) = 20
        se2_rver(psez, 1, 0) = 0 : se2_rver(psez, 1, 1) = 0 : se2_rver(psez, 1, 2) = 0 : se2_rver(psez, 1, 3) = 0

        se2_tcon(psez, 2) = FormaContorno.Rettangolare
        se2_nver(psez, 2) = 4
        se2_zver(psez, 2, 0) = 5 : se2_zver(psez, 2, 1) = 5 : se2_zver(psez, 2, 2) = 45 : se2_zver(psez, 2, 3) = 45
        se2_yver(psez, 2, 0) = 20 : se2_yver(psez, 2, 1) = -20 : se2_yver(psez, 2, 2) = -20 : se2_yver(psez, 2, 3) = 20
        se2_rver(psez, 2, 0) = 0 : se2_rver(psez, 2, 1) = 0 : se2_rver(psez, 2, 2) = 0 : se2_rver(psez, 2, 3) = 0

        se2_bwz(psez) = 20
        se2_bwy(psez) = 10
        se2_nrofer(psez) = 0
    End Select
  End Sub
  ''' <summary>
  ''' Replaces psez with a single polygonal contour read from DXF geometry. Sources are tried in
  ''' priority order: the first polygon, then the first polyline, then loose segments.
  ''' </summary>
  Friend Function se3_imposta_sezione_dxf_(ByVal psez As Integer, ByVal dxfl As OmniaIS.DXFLettoreGeometria) As Boolean
    ' These fields are written before any check. A False result therefore still leaves psez typed
    ' as polygonal with one contour.
    se2_tipo(psez) = FormaSezione.Poligonale
    se2_desc(psez) = "Sezione " & psez + 1
    se2_ncon(psez) = 1
    se2_tcon(psez, 0) = FormaContorno.Poligonale
    If dxfl.Poligoni2D.Count > 0 Then
      'prende primo poligono 
      If dxfl.Poligoni2D(0).NumVertici < 3 Then Return False
      Dim pol As G2dPoligono = dxfl.Poligoni2D(0).Clone()
      se3_imposta_sezione_dxf_copia_poligono(psez, pol)
    ElseIf dxfl.Polilinee2D.Count > 0 Then
      'prende prima polilinea
      Dim nv As Integer = dxfl.Polilinee2D(0).NumVertici
      If nv > 1 Then
        ' A closed polyline repeats its first vertex at the end. Dropping that repeat turns, for
        ' example, 5 vertices into a 4-vertex polygon.
        If dxfl.Polilinee2D(0).Vertice(0).Equals(dxfl.Polilinee2D(0).Vertice(nv - 1)) Then
          nv -= 1
        End If
      End If
      If nv < 3 Then Return False
      Dim pol As New G2dPoligono(nv)
      Dim iver As Integer
      For iver = 0 To nv - 1
        pol.Vertice(iver) = dxfl.Polilinee2D(0).Vertice(iver)
      Next iver
      se3_imposta_sezione_dxf_copia_poligono(psez, pol)
    Else
      'usa segmenti
      If dxfl.Segmenti2D.Count >= 3 Then
        ' Loose segments are joined into closed polygons when their ends meet within 0.000001.
        Dim pol() As G2dPoligono = G2dPoligono.SegmentiConnessi(dxfl.Segmenti2D, 0.000001)
        If pol.Length <= 0 Then Return False
        Dim ipol As Integer, iant As Integer
        For ipol = 0 To pol.Length - 1
          ' Collinear vertices are removed first, so the three-vertex test counts only real
          ' corners.
          pol(ipol).EliminaVerticiAllineati()
          If pol(ipol).NumVertici < 3 Then Continue For
          ' Each usable polygon is made clockwise and restarted at its upper-left vertex. Only the
          ' first polygon for which VerticeSupSin returns an index is stored.
          pol(ipol).Antiorario = False
          iant = pol(ipol).VerticeSupSin()
          If iant >= 0 Then
            pol(ipol).CambiaIndiceIniziale(iant)
            se3_imposta_sezione_dxf_copia_poligono(psez, pol(ipol))
            Return True
          End If
        Next ipol
        Return False
      Else
        Return False
      End If
    End If
    Return True
  End Function

End Class
