' Derives geometric and structural quantities of a pile or large beam ptpa from its chain of
' segments, where segment jc runs from section tg2_cons0 to section tg2_cons1 over height
' tg2_conh. Totals such as volume, weight and extents loop over every segment, while point queries
' first locate the segment holding s through tg3_campo_da_s_ and then interpolate linearly between
' its two end sections. Depths start at zero at the first section and become more negative as
' segment heights are subtracted in order. Further helpers size longitudinal bars, lap extensions,
' bends, stirrup bends and cover, count the sections the piles reference, and relate two sections
' through their parent chain.
Imports OmniaIS
Imports OmniaIS.OmniaLog


Partial Friend Class DBPalificate

    ' lunghezza del tronco indicato dalle coppie 

    ' tipo palo

    ' Copriferro del primo ferro [m]

    ' Quote dei centri dei ferri, riferite al baricentro di ogni sezione [m]
    ' Distanza orizzontale dei centri dei ferri, riferita al baricentro di ogni sezione [m]
    ' Diametro dei ferri [m]
    ' Sezione padre

    'Calcolo del volume del palo o della trave grande [m^3]
    Friend Function tg3_volume_(ptpa As Integer) As Double
        ' Averages the two end areas of each segment and multiplies by its height, e.g. areas 0.2
        ' and 0.1 over 4 m give 0.6 m^3; a pile with no segments yields 0.
        Dim ris As Double = 0
        For jc As Integer = 0 To tg2_connro(ptpa) - 1
            Dim s0 As Integer = tg2_cons0(ptpa, jc)
            Dim s1 As Integer = tg2_cons1(ptpa, jc)
            Dim a0, a1 As Double
            a0 = se2_AclG(s0)
            a1 = se2_AclG(s1)
            ris += 0.5 * (a0 + a1) * tg2_conh(ptpa, jc)
        Next
        Return ris
    End Function
    'Calcolo del peso del palo o della trave grande [N]
    Friend Function tg3_peso_(ptpa As Integer) As Double
        Dim ris As Double = 0
        For jc As Integer = 0 To tg2_connro(ptpa) - 1
            Dim s0 As Integer = tg2_cons0(ptpa, jc)
            Dim s1 As Integer = tg2_cons1(ptpa, jc)
            Dim a0, a1 As Double
            a0 = se2_AclG(s0)
            a1 = se2_AclG(s1)
            Dim g As Double = 0
            ' The unit weight is picked per segment from its material, so mixed concrete and steel
            ' piles are weighted segment by segment; any other material leaves g at 0 and adds
            ' nothing.
            Select Case tg2_conms(ptpa, jc)
                Case Module1.MaterialeStrutturale.CA : g = no3_cls_tg_pesovol_(ptpa, jc)
                Case Module1.MaterialeStrutturale.Acciaio : g = no3_acc_tg_pesovol_(ptpa, jc)
            End Select
            ris += 0.5 * (a0 + a1) * tg2_conh(ptpa, jc) * g
        Next
        Return ris
    End Function
    'Determinazione del diametro medio di un palo [m]
    Friend Function tg3_diametro_med_(ptpa As Integer) As Double
        Dim diaz As Double = 0
        Dim l As Double = 0
        For jc As Integer = 0 To tg2_connro(ptpa) - 1
            ' Dividing the first se2_pcls entry by pi gives a diameter, as for a circle's
            ' perimeter; each segment's mean diameter is weighted by its height, and the sum is
            ' divided by the total length below.
            diaz += 0.5 * (se2_pcls(tg2_cons0(ptpa, jc), 0) + se2_pcls(tg2_cons1(ptpa, jc), 0)) * tg2_conh(ptpa, jc) / Math.PI
            l += tg2_conh(ptpa, jc)
        Next
        ' Guards the empty or zero-length pile, which returns 0 instead of dividing by zero.
        diaz = If(l > 0, diaz / l, 0)
        tg3_diametro_med_ = diaz
    End Function

    'Determinazione del diametro della sezione di estremita' inferiore palo o di testa trave [m]
    Friend Function tg3_diametro_qb_(ptpa As Integer) As Double
        ' Takes the area of the lower section of the last segment, so at least one segment is
        ' expected; the diameter is that of the circle with equal area, e.g. 0.19635 m^2 gives 0.5
        ' m.
        Dim ac As Double = se2_Acls(tg2_cons1(ptpa, tg2_connro(ptpa) - 1), 0)
        tg3_diametro_qb_ = Math.Sqrt(4 * ac / Math.PI)
    End Function

    'Determinazione materiale dell'attrito laterale.
    Friend Function tg3_matattr_(ptpa As Integer, s As MatCoordLim) As OmniaIS.Geo.TipoMatAttrito
        Dim jc As Integer = tg3_campo_da_s_(ptpa, s)
        ' A point outside every segment has no lateral friction material.
        If jc < 0 Then Return OmniaIS.Geo.TipoMatAttrito.Nessuno
        Select Case tg2_conms(ptpa, jc)
            Case Module1.MaterialeStrutturale.Acciaio : Return OmniaIS.Geo.TipoMatAttrito.Acciaio
            ' Concrete counts as driven-pile friction only when tg2_tip is nonzero; with tg2_tip =
            ' 0 it gets no friction material.
            Case Module1.MaterialeStrutturale.CA : Return If(tg2_tip(ptpa) = 0, OmniaIS.Geo.TipoMatAttrito.Nessuno, OmniaIS.Geo.TipoMatAttrito.Pali_CA_Infissi)
            Case Else : Return OmniaIS.Geo.TipoMatAttrito.Nessuno
        End Select
    End Function
    'Diametro della sezione passante per s [m]
    Friend Function tg3_diametro_qs_(ptpa As Integer, s As MatCoordLim) As Double
        Dim jc As Integer, fz As Double, lz As Double
        ' fz and lz come back as the bounds of the located segment, used as the interpolation
        ' range.
        jc = tg3_campo_da_s_(ptpa, s, fz, lz)
        If jc < 0 Then Return 0
        Dim di0 As Double = se2_pcls(tg2_cons0(ptpa, jc), 0) / Math.PI
        Dim di1 As Double = se2_pcls(tg2_cons1(ptpa, jc), 0) / Math.PI
        ' Linear interpolation between the end diameters, e.g. 0.6 at fz = 0 and 0.4 at lz = 10
        ' give 0.5 at s = 5; a zero-length segment falls back to the mean so nothing is divided by
        ' zero.
        tg3_diametro_qs_ = If(lz - fz <= 0, 0.5 * (di0 + di1), di0 + (s.Coordinata - fz) * (di1 - di0) / (lz - fz))
    End Function

    ' Diametro della parete laterale nella sezione passante per s [m]
    Friend Function tg3_diametro_pl_(ptpa As Integer, s As MatCoordLim) As Double
        Return tg3_diametro_qs_(ptpa, s)
    End Function

    ''' <summary>
    ''' Fills the elastic and shear moduli, area and inertias of the section at s and returns False
    ''' when s lies in no segment. The moduli follow the segment material, so for a material that is
    ''' neither concrete nor steel model and modg keep the values the caller passed. Area and both
    ''' inertias are interpolated linearly like the diameter, jx taken from the z-axis inertia of
    ''' the sections and jy from the y-axis one, and jz is their sum.
    ''' </summary>
    Friend Function tg3_sez_dati_elastici_(ptpa As Integer, s As MatCoordLim, ByRef model As Double, ByRef modg As Double, ByRef area As Double, ByRef jx As Double, ByRef jy As Double, ByRef jz As Double) As Boolean
        Dim jc As Integer, a0 As Double, a1 As Double, jx0 As Double, jx1 As Double, jy0 As Double, jy1 As Double

        Dim fz As Double, lz As Double
        jc = tg3_campo_da_s_(ptpa, s, fz, lz)
        If jc < 0 Then Return False
        Select Case tg2_conms(ptpa, jc)
            Case Module1.MaterialeStrutturale.CA
                model = no3_cls_tg_Ecm_(ptpa, jc)
                modg = no3_cls_tg_Gcm_(ptpa, jc)
            Case Module1.MaterialeStrutturale.Acciaio
                model = no3_acc_tg_E_(ptpa, jc)
                modg = no3_acc_tg_G_(ptpa, jc)
        End Select
        a0 = se2_AclG(tg2_cons0(ptpa, jc))
        a1 = se2_AclG(tg2_cons1(ptpa, jc))
        jx0 = se2_jzgclG(tg2_cons0(ptpa, jc))
        jx1 = se2_jzgclG(tg2_cons1(ptpa, jc))
        jy0 = se2_jygclG(tg2_cons0(ptpa, jc))
        jy1 = se2_jygclG(tg2_cons1(ptpa, jc))
        If lz - fz <= 0 Then
            area = 0.5 * (a0 + a1)
            jx = 0.5 * (jx0 + jx1)
            jy = 0.5 * (jy0 + jy1)
        Else
            area = a0 + (s.Coordinata - fz) * (a1 - a0) / (lz - fz)
            jx = jx0 + (s.Coordinata - fz) * (jx1 - jx0) / (lz - fz)
            jy = jy0 + (s.Coordinata - fz) * (jy1 - jy0) / (lz - fz)
        End If
        jz = jx + jy
        Return True
    End Function

    'Determinazione degli estremi in quota della trave
    Friend Sub tg3_estremi_z(ptpa As Integer, ByRef z0 As Double, ByRef z1 As Double)
        ' The first section is at depth 0 and the bottom lies at minus the sum of all segment
        ' heights, e.g. heights 2, 3 and 4 give z1 = -9.
        z0 = 0
        z1 = z0
        For jc As Integer = 0 To tg2_connro(ptpa) - 1
            z1 = z1 - tg2_conh(ptpa, jc)
        Next
    End Sub
    ''' <summary>
    ''' Returns the top and bottom depths of segment pconc alone by walking the heights above it,
    ''' e.g. heights 2, 3, 4 with pconc = 1 give z0 = -2 and z1 = -5; pconc = 0 skips the loop and
    ''' gives 0 and minus the first height.
    ''' </summary>
    Friend Sub tg3_estremi_z(ptpa As Integer, pconc As Integer, ByRef z0 As Double, ByRef z1 As Double)
        z0 = 0
        z1 = -tg2_conh(ptpa, 0)
        For jc As Integer = 1 To pconc
            z0 = z1
            z1 = z1 - tg2_conh(ptpa, jc)
        Next
    End Sub
    'Determinazione degli estremi ad x costante della trave
    Friend Sub tg3_estremi_x(ptpa As Integer, ByRef x0 As Double, ByRef x1 As Double)
        ' Starts from the extents of segment 0 and widens them with every later segment, giving
        ' the envelope over the whole pile; an empty pile still reads segment 0.
        tg3_estremi_x(ptpa, 0, x0, x1)
        For jc As Integer = 1 To tg2_connro(ptpa) - 1
            Dim y0 As Double, y1 As Double
            tg3_estremi_x(ptpa, jc, y0, y1)
            x0 = Math.Min(x0, y0)
            x1 = Math.Max(x1, y1)
        Next
    End Sub
    ''' <summary>
    ''' Extents of one end section (psez = 0 for the upper, otherwise the lower) as its minimum and
    ''' maximum z coordinates minus its centroid z, so they are relative to the centroid, e.g. zmi
    ''' 0, zma 0.8, centroid 0.3 give -0.3 and 0.5.
    ''' </summary>
    Friend Sub tg3_estremi_x(ptpa As Integer, pconc As Integer, psez As Integer, ByRef x0 As Double, ByRef x1 As Double)
        If psez = 0 Then
            x0 = se2_zmiG(tg2_cons0(ptpa, pconc)) - se2_zbaG(tg2_cons0(ptpa, pconc))
            x1 = se2_zmaG(tg2_cons0(ptpa, pconc)) - se2_zbaG(tg2_cons0(ptpa, pconc))
        Else
            x0 = se2_zmiG(tg2_cons1(ptpa, pconc)) - se2_zbaG(tg2_cons1(ptpa, pconc))
            x1 = se2_zmaG(tg2_cons1(ptpa, pconc)) - se2_zbaG(tg2_cons1(ptpa, pconc))
        End If
    End Sub
    ''' <summary>
    ''' Envelope of both end sections of segment pconc, each measured from its own centroid, so
    ''' sections with shifted centroids are still aligned on their centroids.
    ''' </summary>
    Friend Sub tg3_estremi_x(ptpa As Integer, pconc As Integer, ByRef x0 As Double, ByRef x1 As Double)
        x0 = Math.Min(se2_zmiG(tg2_cons0(ptpa, pconc)) - se2_zbaG(tg2_cons0(ptpa, pconc)), se2_zmiG(tg2_cons1(ptpa, pconc)) - se2_zbaG(tg2_cons1(ptpa, pconc)))
        x1 = Math.Max(se2_zmaG(tg2_cons0(ptpa, pconc)) - se2_zbaG(tg2_cons0(ptpa, pconc)), se2_zmaG(tg2_cons1(ptpa, pconc)) - se2_zbaG(tg2_cons1(ptpa, pconc)))
    End Sub
    Friend Function tg3_ingombro_x_(ptpa As Integer, pconc As Integer, psez As Integer) As Double
        Dim x0 As Double, x1 As Double
        tg3_estremi_x(ptpa, pconc, psez, x0, x1)
        tg3_ingombro_x_ = x1 - x0
    End Function
    Friend Function tg3_ingombro_x_(ptpa As Integer, pconc As Integer) As Double
        Dim x0 As Double, x1 As Double
        tg3_estremi_x(ptpa, pconc, x0, x1)
        Return x1 - x0
    End Function
    Friend Function tg3_ingombro_x_(ptpa As Integer) As Double
        ' Widest segment envelope over the pile, which is not the width of the overall envelope
        ' when segments are offset differently.
        Dim ris As Double = tg3_ingombro_x_(ptpa, 0)
        For jc As Integer = 1 To tg2_connro(ptpa) - 1
            ris = Math.Max(ris, tg3_ingombro_x_(ptpa, jc))
        Next
        Return ris
    End Function

    ' Ingombro del palo interpolato nel campo a quota s [m]
    Friend Function tg3_ingombro_x_da_z_(ptpa As Integer, s As MatCoordLim) As Double
        Dim jc As Integer, ingbaj As Double, ingbaf As Double, zf0 As Integer, zf1 As Integer

        Dim fz As Double, lz As Double
        jc = tg3_campo_da_s_(ptpa, s, fz, lz)
        If jc < 0 Then Return 0
        zf0 = tg2_cons0(ptpa, jc)
        zf1 = tg2_cons1(ptpa, jc)
        ' At the segment top, or for a zero-length segment, the upper section width is returned
        ' directly, which also avoids dividing by zero below.
        If s.Valore() = fz OrElse lz = fz Then Return se2_zmaG(tg2_cons0(ptpa, jc)) - se2_zmiG(tg2_cons0(ptpa, jc))
        If s.Valore() = lz Then Return se2_zmaG(tg2_cons1(ptpa, jc)) - se2_zmiG(tg2_cons1(ptpa, jc))
        ' p0 is the fraction of the way from fz to lz, e.g. fz 0, lz 4, s 1 gives p0 0.25, so the
        ' result is 0.75 of the upper width plus 0.25 of the lower.
        Dim p0 As Double = (s.Valore() - fz) / (lz - fz), p1 As Double = 1.0 - p0
        ingbaj = se2_zmaG(tg2_cons0(ptpa, jc)) - se2_zmiG(tg2_cons0(ptpa, jc))
        ingbaf = se2_zmaG(tg2_cons1(ptpa, jc)) - se2_zmiG(tg2_cons1(ptpa, jc))
        Return p1 * ingbaj + p0 * ingbaf
    End Function
    Friend Sub tg3_estremi_y(ptpa As Integer, ByRef y0 As Double, ByRef y1 As Double)
        ' Same envelope construction as tg3_estremi_x, using the y extents and y centroid of the
        ' sections.
        tg3_estremi_y(ptpa, 0, y0, y1)
        For jc As Integer = 1 To tg2_connro(ptpa) - 1
            Dim y00 As Double, y11 As Double
            tg3_estremi_y(ptpa, jc, y00, y11)
            y0 = Math.Min(y0, y00)
            y1 = Math.Max(y1, y11)
        Next
    End Sub
    Friend Sub tg3_estremi_y(ptpa As Integer, pconc As Integer, psez As Integer, ByRef y0 As Double, ByRef y1 As Double)
        If psez = 0 Then
            y0 = se2_ymiG(tg2_cons0(ptpa, pconc)) - se2_ybaG(tg2_cons0(ptpa, pconc))
            y1 = se2_ymaG(tg2_cons0(ptpa, pconc)) - se2_ybaG(tg2_cons0(ptpa, pconc))
        Else
            y0 = se2_ymiG(tg2_cons1(ptpa, pconc)) - se2_ybaG(tg2_cons1(ptpa, pconc))
            y1 = se2_ymaG(tg2_cons1(ptpa, pconc)) - se2_ybaG(tg2_cons1(ptpa, pconc))
        End If
    End Sub
    Friend Sub tg3_estremi_y(ptpa As Integer, pconc As Integer, ByRef y0 As Double, ByRef y1 As Double)
        y0 = Math.Min(se2_ymiG(tg2_cons0(ptpa, pconc)) - se2_ybaG(tg2_cons0(ptpa, pconc)), se2_ymiG(tg2_cons1(ptpa, pconc)) - se2_ybaG(tg2_cons1(ptpa, pconc)))
        y1 = Math.Max(se2_ymaG(tg2_cons0(ptpa, pconc)) - se2_ybaG(tg2_cons0(ptpa, pconc)), se2_ymaG(tg2_cons1(ptpa, pconc)) - se2_ybaG(tg2_cons1(ptpa, pconc)))
    End Sub
    Friend Function tg3_ingombro_y_(ptpa As Integer, pconc As Integer) As Double
        Dim y0 As Double, y1 As Double
        tg3_estremi_y(ptpa, pconc, y0, y1)
        Return y1 - y0
    End Function
    Friend Function tg3_ingombro_y_(ptpa As Integer) As Double
        Dim ris As Double = tg3_ingombro_y_(ptpa, 0)
        For jc As Integer = 1 To tg2_connro(ptpa) - 1
            ris = Math.Max(ris, tg3_ingombro_y_(ptpa, jc))
        Next
        Return ris
    End Function

    ' Ingombro del palo interpolato nel campo a quota s [m]
    Friend Function tg3_ingombro_y_da_z_(ptpa As Integer, s As MatCoordLim) As Double
        Dim jc As Integer, ingbaj As Double, ingbaf As Double, zf0 As Integer, zf1 As Integer

        Dim fz As Double, lz As Double
        jc = tg3_campo_da_s_(ptpa, s, fz, lz)
        If jc < 0 Then Return 0
        zf0 = tg2_cons0(ptpa, jc)
        zf1 = tg2_cons1(ptpa, jc)
        ' Same end and zero-length shortcuts as the x version, here on the y extents.
        If s.Valore() = fz OrElse lz = fz Then Return se2_ymaG(tg2_cons0(ptpa, jc)) - se2_ymiG(tg2_cons0(ptpa, jc))
        If s.Valore() = lz Then Return se2_ymaG(tg2_cons1(ptpa, jc)) - se2_ymiG(tg2_cons1(ptpa, jc))
        Dim p0 As Double = (s.Valore() - fz) / (lz - fz), p1 As Double = 1.0 - p0
        ingbaj = se2_ymaG(tg2_cons0(ptpa, jc)) - se2_ymiG(tg2_cons0(ptpa, jc))
        ingbaf = se2_ymaG(tg2_cons1(ptpa, jc)) - se2_ymiG(tg2_cons1(ptpa, jc))
        Return p1 * ingbaj + p0 * ingbaf
    End Function

    'Baricentro superiore della sezione pconc del tronco di palo ptpa
    Friend Function tg3_baricentro_sup_(ptpa As Integer, pconc As Integer) As OmniaIS.G2dPunto
        ' Depth of the top of segment pconc is minus the heights of all segments above it; the
        ' point pairs the centroid z of the upper section with that depth.
        Dim ris0 As Double = 0
        For jc As Integer = 0 To pconc - 1
            ris0 = ris0 - tg2_conh(ptpa, jc)
        Next
        Dim ris1 As Double = se2_zbaG(tg2_cons0(ptpa, pconc))
        Return New OmniaIS.G2dPunto(ris1, ris0)
    End Function
    'Baricentro inferiore della sezione pconc del tronco di palo ptpa
    Friend Function tg3_baricentro_inf_(ptpa As Integer, pconc As Integer) As OmniaIS.G2dPunto
        Dim ris0 As Double = 0
        ' Includes segment pconc itself in the sum, so the depth is that of its lower section,
        ' paired with that section's centroid z.
        For jc As Integer = 0 To pconc
            ris0 = ris0 - tg2_conh(ptpa, jc)
        Next
        Dim ris1 As Double = se2_zbaG(tg2_cons1(ptpa, pconc))
        Return New OmniaIS.G2dPunto(ris1, ris0)
    End Function
    'Determina la sezione a quota assegnata [psez]
    Friend Function tg3_sezione_da_z_(ptpa As Integer, s As MatCoordLim, psez As Integer) As Boolean
        Dim jc As Integer, c0 As Integer, c1 As Integer

        Dim fz As Double, lz As Double
        jc = tg3_campo_da_s_(ptpa, s, fz, lz)
        If jc < 0 Then Return False
        c0 = tg2_cons0(ptpa, jc)
        c1 = tg2_cons1(ptpa, jc)
        ' For a zero-length segment the upper section is copied into slot psez; otherwise
        ' se3_calcola_sezione_intermedia_ receives both end sections with their positions and
        ' builds the section at s into psez.
        If lz - fz <= 0 Then
            se3_copia_sezione(c0, psez)
            Return True
        Else
            Return se3_calcola_sezione_intermedia_(psez, s.Valore(), c0, fz, c1, lz)
        End If
    End Function

    ''' <summary>
    ''' Argument order differs from the overload below: here the section comes first and the Boolean
    ''' chooses the overload, while the integer pair takes the pile first. With soloatt set, piles
    ''' for which pm3_tipopalo_utilizzato_ is false for the generic pile type are skipped.
    ''' </summary>
    Friend Function tg3_sezione_utilizzata_(psez As Integer, soloatt As Boolean) As Boolean
        If soloatt Then
            For ptpa As Integer = 0 To tg2_nro - 1
                If Not pm3_tipopalo_utilizzato_(Module1.TipoPalo.PaloGenerico, ptpa) Then Continue For
                If tg3_sezione_utilizzata_(ptpa, psez) Then Return True
            Next
        Else
            For ptpa As Integer = 0 To tg2_nro - 1
                If tg3_sezione_utilizzata_(ptpa, psez) Then Return True
            Next
        End If
        Return False
    End Function
    Friend Function tg3_sezione_utilizzata_(ptpa As Integer, psez As Integer) As Boolean
        For jc As Integer = 0 To tg2_connro(ptpa) - 1
            ' A section counts as used when it is either end of any segment of this pile.
            If psez = tg2_cons0(ptpa, jc) OrElse psez = tg2_cons1(ptpa, jc) Then
                Return True
            End If
        Next
        Return False
    End Function

    Friend Function tg3_numero_sezioni_utilizzate_(soloatt As Boolean) As Integer
        Dim ris As Integer = 0
        For sez As Integer = 0 To se2_nro - 1
            ' Calls the Boolean overload, so soloatt decides whether only piles passing the
            ' generic pile type check are searched.
            If tg3_sezione_utilizzata_(sez, soloatt) Then ris = ris + 1
        Next
        Return ris
    End Function
    Friend Function tg3_numero_sezioni_utilizzate_(ptpa As Integer) As Integer
        Dim ris As Integer = 0
        For sez As Integer = 0 To se2_nro - 1
            ' Counts each section once even if several segments of the pile share it.
            If tg3_sezione_utilizzata_(ptpa, sez) Then ris = ris + 1
        Next
        Return ris
    End Function
    Friend Function tg3_materiale_utilizzato_(ptpa As Integer, tmat As Module1.MaterialeStrutturale) As Boolean
        For jc As Integer = 0 To tg2_connro(ptpa) - 1
            If tg2_conms(ptpa, jc) = tmat Then Return True
        Next
        Return False
    End Function

    ' Diametro specifico medio dei ferri nel concio con trave
    Friend Function tg3_al_fimed_(ptpa As Integer, pconc As Integer) As Double
        ' Average of the mean bar diameters of the two end sections.
        Dim di0 As Double = se3_fer_fi_med_(tg2_cons0(ptpa, pconc))
        Dim di1 As Double = se3_fer_fi_med_(tg2_cons1(ptpa, pconc))
        Return 0.5 * (di0 + di1)
    End Function
    ' Diametro specifico minimo dei ferri nel concio con trave [m]
    Friend Function tg3_al_fimin_(ptpa As Integer, pconc As Integer) As Double
        Dim di0 As Double = se3_fer_fi_min_(tg2_cons0(ptpa, pconc))
        Dim di1 As Double = se3_fer_fi_min_(tg2_cons1(ptpa, pconc))
        ' The smaller and larger of the two end-section values give the extreme diameters over the
        ' segment.
        Return Math.Min(di0, di1)
    End Function
    ' Diametro specifico massimo dei ferri nel concio con trave [m]
    Friend Function tg3_al_fimax_(ptpa As Integer, pconc As Integer) As Double
        Dim di0 As Double = se3_fer_fi_max_(tg2_cons0(ptpa, pconc))
        Dim di1 As Double = se3_fer_fi_max_(tg2_cons1(ptpa, pconc))
        Return Math.Max(di0, di1)
    End Function
    ' Posizione e diametro dei ferri longitudinali nella sezione a quota z di una trave [m]
    ' igr=0: ferri interpolati nel campo; igr=1: ferri di ripresa del campo successivo.
    Friend Function tg3_al_ferri_da_z_(ppal As Integer, z As MatCoordLim, igr As Integer) As Tuple(Of G2dPunto, Double)()
        ' Any igr other than 0 or 1 yields an empty array.
        If igr < 0 OrElse igr > 1 Then Return {}

        Dim ii As Integer, f0 As Double, l0 As Double
        ' The segment is searched with the negated coordinate, and -z.Valore() below is the
        ' matching position inside the range f0 to l0.
        ii = tg3_campo_da_s_(ppal, -z, f0, l0)
        If ii < 0 OrElse ii > tg2_connro(ppal) - 1 Then Return {}
        Dim ris0 As Tuple(Of G2dPunto, Double)()
        Dim lu As Double, nb As Integer = 0
        If igr = 0 Then
            ' Only as many bars as the shorter list of the two end sections are kept, pairing bar
            ' jf of one end with bar jf of the other.
            nb = Math.Min(se2_nrofer(tg2_cons0(ppal, ii)), se2_nrofer(tg2_cons1(ppal, ii)))
        ElseIf ii < tg2_connro(ppal) - 1 Then
            lu = tg3_al_ferriripresa_allung_(ppal, ii + 1)
            ' Lap bars of the next segment appear only when that segment exists, has a positive
            ' extension and the point lies within that extension of the current segment's lower
            ' end, e.g. l0 10, position 8.5, lu 2 gives 1.5 < 2, so they are included.
            If lu > 0 AndAlso l0 - (-z.Valore()) < lu Then nb = Math.Min(se2_nrofer(tg2_cons0(ppal, ii + 1)), se2_nrofer(tg2_cons1(ppal, ii + 1)))
        End If
        If nb <= 0 Then Return {}

        ReDim ris0(nb - 1)
        Dim p1 As Double, p0 As Double
        Dim yf As Double, zf As Double, df As Double, jf As Integer
        If igr = 0 Then
            ' p1 is the fraction of the way along the segment, so each bar position and diameter
            ' blends the upper section (weight p0) with the lower one (weight p1).
            p1 = (-z.Valore() - f0) / (l0 - f0) : p0 = 1.0 - p1
            For jf = 0 To nb - 1
                zf = p0 * se2_Zfer(tg2_cons0(ppal, ii), jf) + p1 * se2_Zfer(tg2_cons1(ppal, ii), jf)
                yf = p0 * se2_Yfer(tg2_cons0(ppal, ii), jf) + p1 * se2_Yfer(tg2_cons1(ppal, ii), jf)
                df = p0 * se2_Dfer(tg2_cons0(ppal, ii), jf) + p1 * se2_Dfer(tg2_cons1(ppal, ii), jf)
                ris0(jf) = New Tuple(Of G2dPunto, Double)(New G2dPunto(zf, yf), df)
            Next
        Else
            ' Lap bars take the positions and diameters of the next segment's upper section
            ' unchanged, without interpolation.
            For jf = 0 To nb - 1
                zf = se2_Zfer(tg2_cons0(ppal, ii + 1), jf)
                yf = se2_Yfer(tg2_cons0(ppal, ii + 1), jf)
                df = se2_Dfer(tg2_cons0(ppal, ii + 1), jf)
                ris0(jf) = New Tuple(Of G2dPunto, Double)(New G2dPunto(zf, yf), df)
            Next
        End If
        Return ris0
    End Function

    ' Allungamento dei ferri nel concio con trave
    Friend Function tg3_al_ferriripresa_allung_(ptpa As Integer, icam As Integer) As Double
        ' Segments without lap bars have no extension.
        If tg2_al_frt(ptpa, icam) = Module1.TipoFerriRipresa.Nessuno Then Return 0

        Dim di As Double = se3_fer_fi_med_(tg2_cons0(ptpa, icam)), alcm As Double = tg2_al_frcm(ptpa, icam)
        ' The extension is the larger of a fixed length and a multiple of the mean bar diameter,
        ' floored at 0, e.g. 0.5 m against 40 x 0.02 = 0.8 m gives 0.8 m.
        Dim alnd As Double = tg2_al_frnd(ptpa, icam) * di, allung As Double = Math.Max(Math.Max(alcm, alnd), 0)
        ' The first segment caps the extension at eo2_hstr minus tg2_al_cf; later segments cap it
        ' at the height of the segment above, e.g. 0.8 capped by a 0.6 m segment gives 0.6; the
        ' final Max keeps a negative cap from returning below 0.
        allung = If(icam <= 0, Math.Min(allung, eo2_hstr - tg2_al_cf(ptpa, icam)), Math.Min(allung, tg2_conh(ptpa, icam - 1)))
        Return Math.Max(allung, 0)
    End Function

    ' Piego iniziale dei ferri nel primo concio
    Friend Function tg3_al_ferriripresa_piego_(ptpa As Integer, icam As Integer) As Double
        ' A bend exists only for the lap type that extends the first segment with a bend; other
        ' types give 0.
        If tg2_al_frt(ptpa, icam) <> Module1.TipoFerriRipresa.EstendiPrimoCampoConPiego Then Return 0

        Dim di As Double = se3_fer_fi_med_(tg2_cons0(ptpa, icam)), pics As Double = tg2_al_fpcm(ptpa, icam)
        Dim picnd As Double = tg2_al_fpnd(ptpa, icam) * di
        Dim picm As Double = Math.Max(Math.Max(pics, picnd), 0) : Return picm
    End Function

    ' Lunghezza del piegato piu' le estensioni nel concio con trave e piegato
    Friend Function tg3_al_campo_luntot_(ptpa As Integer, pcam As Integer) As Double
        Dim b0 As Double, b1 As Double
        Dim cns0 As Integer = tg2_cons0(ptpa, pcam), cns1 As Integer = tg2_cons1(ptpa, pcam)
        b0 = se2_zmaG(cns0) - se2_zmiG(cns0)
        b1 = se2_zmaG(cns1) - se2_zmiG(cns1)
        Dim lunz0 As Double, lunz1 As Double
        tg3_estremi_z(ptpa, pcam, lunz0, lunz1)
        ' Starts from the segment height; when the end widths differ, half their difference is
        ' taken as the horizontal offset and the sloped length follows by Pythagoras, e.g. height
        ' 3, widths 1.0 and 0.2 give sqrt(9 + 0.16) = 3.027.
        Dim ris As Double = lunz0 - lunz1
        If b0 <> b1 Then
            Dim db As Double = 0.5 * Math.Abs(b0 - b1)
            ris = Math.Sqrt(ris * ris + db * db)
        End If
        Dim alung As Double = tg3_al_ferriripresa_allung_(ptpa, pcam)
        Dim picfer As Double = tg3_al_ferriripresa_piego_(ptpa, pcam)
        ' The lap extension and bend of this segment are added on top of the sloped length.
        ris += (alung + picfer)
        Return ris
    End Function

    ' Determinazione del piegato delle staffe
    Friend Function tg3_at_staffe_piego_(ptpa As Integer, icam As Integer) As Double
        ' Only segments with the stirrup type have a bend length; it is the larger of a fixed
        ' length and a multiple of the stirrup diameter, floored at 0.
        If tg2_at_ts(ptpa, icam) <> Module1.TipoStaffe.Staffe Then Return 0

        Dim picsp As Double = tg2_at_lpcm(ptpa, icam), picnd As Double = tg2_at_lpnd(ptpa, icam) * tg2_at_fi(ptpa, icam)
        Dim picsl As Double = Math.Max(Math.Max(picsp, picnd), 0) : Return picsl
    End Function

    ' Determinazione del copriferro
    Friend Function tg3_at_copriferro_(ptpa As Integer, icam As Integer) As Double
        Dim cons As Double, itmx As Double = tg3_al_fimax_(ptpa, icam)
        ' Subtracts half the largest longitudinal diameter and half the stirrup diameter from
        ' tg2_al_cf, floored at 0, e.g. 0.06 - 0.01 - 0.004 = 0.046 m.
        cons = tg2_al_cf(ptpa, icam) - 0.5 * itmx - 0.5 * tg2_at_fi(ptpa, icam)
        Return Math.Max(cons, 0)
    End Function

    ''' <summary>
    ''' Follows se2_padre upward at most three steps, with -1 ending the chain: 1, 2 or 3 when
    ''' oggetto is that many generations above erede, -1, -2 or -3 when erede is that many above
    ''' oggetto, and 0 when neither is found within three steps.
    ''' </summary>
    Public Function se3_contornoerede_(punsez As Integer, erede As Integer, oggetto As Integer) As Integer
        Dim ris As Integer = 0
        If se2_padre(punsez, erede) = oggetto Then
            ris = 1
        ElseIf se2_padre(punsez, erede) <> -1 Then
            If se2_padre(punsez, se2_padre(punsez, erede)) = oggetto Then
                ris = 2
            ElseIf se2_padre(punsez, se2_padre(punsez, erede)) <> -1 AndAlso se2_padre(punsez, se2_padre(punsez, se2_padre(punsez, erede))) = oggetto Then
                ris = 3
            End If
        End If
        ' The reverse walk runs only when oggetto was not found above erede, so the positive
        ' result takes precedence.
        If ris = 0 Then
            If se2_padre(punsez, oggetto) = erede Then
                ris = -1
            ElseIf se2_padre(punsez, oggetto) <> -1 Then
                If se2_padre(punsez, se2_padre(punsez, oggetto)) = erede Then
                    ris = -2
                ElseIf se2_padre(punsez, se2_padre(punsez, oggetto)) <> -1 AndAlso se2_padre(punsez, se2_padre(punsez, se2_padre(punsez, oggetto))) = erede Then
                    ris = -3
                End If
            End If
        End If
        Return ris
    End Function

End Class
