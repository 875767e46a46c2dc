Option Strict Off

Imports OmniaIS.G2d

Partial Class DBPalificate

    ''' <summary>
    ''' Restituisce il diametro dell'area di competenza dell'angolo indicato
    ''' </summary>
    Friend Function tv3_aac_di_(ByVal ppal As Int32, ByVal iaac As Int32) As Double
        Dim iconc, i&
        '
        iconc = tv3_campo_da_aac_(ppal, iaac)
        ' Reads the segment after the angle, so the last segment, having no successor, yields 0,
        ' as does an angle that is not found.
        If iconc < 0 OrElse iconc >= tv2_connro(ppal) - 1 Then Return 0
        Return tv2_conde(ppal, iconc + 1)
        '
    End Function
    ''' <summary>
    ''' Restituisce il diametro dell'area di competenza dell'angolo indicato
    ''' </summary>
    Friend Function tv3_aac_de_(ByVal ppal As Int32, ByVal iaac As Int32) As Double
        Dim iconc, i&
        '
        iconc = tv3_campo_da_aac_(ppal, iaac)
        ' Unlike the inner value, this reads the found segment itself, so the last segment is
        ' allowed.
        If iconc < 0 Then Return 0
        Return tv2_conds(ppal, iconc)
        '
    End Function
    ''' <summary>
    ''' Restituisce il campo(concio) su cui ricade l'angolo indicato
    ''' </summary>
    Private Function tv3_campo_da_aac_(ByVal ppal As Int32, ByVal iaac As Int32) As Int32
        Dim i As Integer, j As Integer, f As Double
        '
        j = 0
        ' Only segments with a spiral, excluding the last one, count as angles; j is the running
        ' count of those counted so far.
        For i = 0 To tv2_connro(ppal) - 1
            '
            If Not tv3_concio_ha_spira_(ppal, i) OrElse i >= tv2_connro(ppal) - 1 Then Continue For
            '
            If i = tv2_connro(ppal) - 2 AndAlso Not tv3_concio_ha_spira_(ppal, tv2_connro(ppal) - 1) Then
                ' When the last segment has no spiral, its length is compared with the second-last
                ' segment's diameter scaled by global parameter 37. If it is not longer, the angle
                ' at the second-last segment gives -1. Example: diameter 100 and factor 0.5 give f
                ' = 50, so a last segment 50 long drops that angle.
                f = tv2_conds(ppal, tv2_connro(ppal) - 2) * g_dp.ParGlo(2).ParDouble(37)
                If tv2_conh(ppal, tv2_connro(ppal) - 1) <= f Then Return -1
            End If
            '
            If j = iaac Then Return i
            j += 1
        Next i
        Return -1
    End Function

    ''' <summary>
    ''' Restituisce il numero di angoli di staffa presenti per il palo indicato
    ''' </summary>
    Friend Function tv3_aat_num_(ByVal ppal As Int32) As Int32
        Dim i%, k%
        '
        k = 0
        ' An angle starts where a segment with a spiral follows one without; segment 0 never
        ' starts one. Example: spiral flags no, yes, yes, no, yes give 2.
        For i = 0 To tv2_connro(ppal) - 1
            If i > 0 AndAlso tv3_concio_ha_spira_(ppal, i) AndAlso Not tv3_concio_ha_spira_(ppal, i - 1) Then
                'inizio campo
                k += 1
            End If
        Next i
        Return k
        '
    End Function
    ''' <summary>
    ''' Restituisce la profondità a cui è posizionato l'angolo di staffa indicato sul palo indicato
    ''' </summary>
    Friend Function tv3_aat_z_(ByVal ppal As Int32, ByVal iaat As Int32) As Double
        Dim iconc As Int32, z As Double, i&
        'tope della sezione
        iconc = tv3_campo_da_aat_(ppal, iaat)
        If iconc < 0 Then Return 0
        ' Depth is the sum of the lengths above the found segment, positive downward. Example:
        ' lengths 800 and 400 with the angle at segment 2 give 1200. A missing angle also returns
        ' 0.
        z = 0
        For i = 0 To iconc - 1
            z = z + tv2_conh(ppal, i)
        Next i
        Return z
        '
    End Function
    ''' <summary>
    ''' Restituisce il diametro della sezione in cui è collocato l'angolo della staffa indicato
    ''' </summary>
    Friend Function tv3_aat_di_(ByVal ppal As Int32, ByVal iaat As Int32) As Double
        Dim iconc As Int32
        '
        iconc = tv3_campo_da_aat_(ppal, iaat)
        ' Takes the segment above the angle, so segment 0 or a missing angle gives 0.
        If iconc < 1 Then Return 0
        Return tv2_conde(ppal, iconc - 1)
        '
    End Function
    ''' <summary>
    ''' Restituisce il diametro della sezione in cui è collocato l'angolo della staffa indicato
    ''' </summary>
    Friend Function tv3_aat_de_(ByVal ppal As Int32, ByVal iaat As Int32) As Double
        Dim iconc As Int32
        '
        iconc = tv3_campo_da_aat_(ppal, iaat)
        If iconc < 1 Then Return 0
        ' The outer value comes from the segment at the angle itself, not the one above.
        Return tv2_conds(ppal, iconc)
        '
    End Function
    ''' <summary>
    ''' Restituisce il campo (concio) relativo all'angolo di staffa indicato
    ''' </summary>
    Private Function tv3_campo_da_aat_(ByVal ppal As Int32, ByVal iaat As Int32) As Int32
        Dim i&, j%
        '
        j = 0
        ' Uses the same start test as tv3_aat_num_, so iaat runs from 0 to tv3_aat_num_ - 1; any
        ' other value gives -1.
        For i = 0 To tv2_connro(ppal) - 1
            If i > 0 AndAlso tv3_concio_ha_spira_(ppal, i) AndAlso Not tv3_concio_ha_spira_(ppal, i - 1) Then
                'fine campo
                If j = iaat Then Return i
                j += 1
            End If
        Next i
        Return -1
        '
    End Function

    ''' <summary>
    ''' Restituisce le caratteristiche inerziali correnti (E-modulo, G-modolo, A-area, jx-momento di inerzia) per la sezione indicata
    ''' </summary>
    Friend Function tv3_sez_dati_elastici_(ptpa As Int32, _
                                           s As OmniaIS.MatCoordLim, _
                                           ByRef model As Double, ByRef modg As Double, _
                                           ByRef area As Double, ByRef jx As Double, ByRef jy As Double, ByRef jz As Double _
                                          ) As Boolean
        Dim pconc As Int32, z0, z1 As Double
        Dim _r2 As Double
        '
        pconc = tv3_campo_da_s_(ptpa, s, z0, z1)
        ' Coordinate not in any segment: returns False and the ByRef outputs keep their previous
        ' values.
        If pconc < 0 Then Return False
        'sezione circolare
        If tv2_condi(ptpa, pconc) <= 0 OrElse tv2_conde(ptpa, pconc) <= 0 OrElse tv2_condi(ptpa, pconc) >= tv2_conde(ptpa, pconc) Then
            ' Only a circular ring with 0 < inner < outer diameter is handled; anything else
            ' returns False with outputs untouched.
            Return False
        Else
            model = no3_acc_tv_E_(ptpa, pconc)
            modg = no3_acc_tv_G_(ptpa, pconc)
            area = AreaCorona(tv2_condi(ptpa, pconc), tv2_conde(ptpa, pconc))
            jx = MomJCorona(tv2_condi(ptpa, pconc), tv2_conde(ptpa, pconc))
            If tv2_rcs(ptpa) Then
                'sezione in cls; aggiungo le caratteristiche della "barra equivalente"
                _r2 = no3_cls_tv_Ecm_(ptpa) / no3_acc_tv_E_(ptpa, pconc)
                area += _r2 * AreaCerchio(tv2_condi(ptpa, pconc))
                jx += _r2 * MomJCerchio(tv2_condi(ptpa, pconc))
            End If
        End If
        ' The circular section gives jy equal to jx, and the polar moment jz is their sum.
        jy = jx
        jz = jx + jy
        Return True
        '
    End Function

    ''' <summary>
    ''' Restituisce gli estremi del palo in termini di quota z
    ''' </summary>
    Friend Sub tv3_estremi_z(ptpa As Int32, ByRef z0 As Double, ByRef z1 As Double)
        Dim i&
        '
        z0 = tv2_lta(ptpa)
        z1 = 0
        For i = 0 To tv2_connro(ptpa) - 1
            z1 -= tv2_conh(ptpa, i)
        Next i
        If tv3_ha_punta_(ptpa) Then
            z1 -= tv2_pth(ptpa)
        End If
        '
    End Sub
    ''' <summary>
    ''' Restituisce gli estremi del concio dato (sopra e sotto) in termini di quota z
    ''' </summary>
    Friend Sub tv3_estremi_z(ptpa As Int32, pconc As Int32, ByRef z0 As Double, ByRef z1 As Double)
        Dim i&
        '
        z0 = 0
        z1 = -tv2_conh(ptpa, 0)
        For i = 1 To pconc
            z0 = z1
            z1 = z1 - tv2_conh(ptpa, i)
        Next i
        '
    End Sub

    ''' <summary>
    ''' The widest segment sets the extent. Starting from segment 0 requires at least one segment.
    ''' </summary>
    Friend Sub tv3_estremi_x(ptpa As Int32, ByRef x0 As Double, ByRef x1 As Double)
        Dim i As Long, z0, z1 As Double
        '
        tv3_estremi_x(ptpa, 0, x0, x1)
        For i = 1 To tv2_connro(ptpa) - 1
            ' z0 and z1 hold the x bounds of segment i here.
            tv3_estremi_x(ptpa, i, z0, z1)
            x0 = Math.Min(x0, z0)
            x1 = Math.Max(x1, z1)
        Next i
        '
    End Sub
    ''' <summary>
    ''' Symmetric about the pile axis: plus or minus tv2_conds of the segment.
    ''' </summary>
    Friend Sub tv3_estremi_x(ptpa As Int32, pconc As Int32, ByRef x0 As Double, ByRef x1 As Double)
        '
        x0 = -tv2_conds(ptpa, pconc)
        x1 = tv2_conds(ptpa, pconc)
        '
    End Sub
    ''' <summary>
    ''' Same as tv3_estremi_x, since every segment is circular.
    ''' </summary>
    Friend Sub tv3_estremi_y(ptpa As Int32, ByRef y0 As Double, ByRef y1 As Double)
        Dim i As Long, z0, z1 As Double
        '
        tv3_estremi_y(ptpa, 0, y0, y1)
        For i = 1 To tv2_connro(ptpa) - 1
            tv3_estremi_y(ptpa, i, z0, z1)
            y0 = Math.Min(y0, z0)
            y1 = Math.Max(y1, z1)
        Next i
        '
    End Sub
    Friend Sub tv3_estremi_y(ptpa As Int32, pconc As Int32, ByRef y0 As Double, ByRef y1 As Double)
        '
        y0 = -tv2_conds(ptpa, pconc)
        y1 = tv2_conds(ptpa, pconc)
        '
    End Sub

    ''' <summary>
    ''' Point on the axis (x = 0) at the top of segment pconc; z matches z0 from tv3_estremi_z for
    ''' that segment.
    ''' </summary>
    Friend Function tv3_baricentro_sup_(ptpa As Int32, ByVal pconc As Int32) As OmniaIS.G2dPunto
        Dim i As Long, z As Double, x As Double

        z = 0 : x = 0
        For i = 0 To pconc - 1
            z -= tv2_conh(ptpa, i)
        Next i
        x = 0
        Return New OmniaIS.G2dPunto(x, z)
    End Function
    ''' <summary>
    ''' Includes segment pconc's own length, so this is its bottom, matching z1 from tv3_estremi_z.
    ''' </summary>
    Friend Function tv3_baricentro_inf_(ptpa As Int32, ByVal pconc As Int32) As OmniaIS.G2dPunto
        Dim i As Long, z As Double, x As Double

        z = 0 : x = 0

        For i = 0 To pconc
            z -= tv2_conh(ptpa, i)
        Next i
        x = 0
        Return New OmniaIS.G2dPunto(x, z)

    End Function
End Class
