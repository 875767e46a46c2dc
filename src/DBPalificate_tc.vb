' Keeps two pile tables in arrays shared by the partial class: the tc2_ table of piles with a
' linearly tapered circular section, longitudinal bar fields and stirrup fields, and the tm2_
' table of micropiles with injection segments. Geometry helpers derive the diameter at a depth,
' then volume, weight and section properties from it. The field and segment lists are parallel
' arrays indexed by pile and slot, with a separate count. A field count of zero means one implicit
' field spanning the whole pile, and the accessors then read slot 0. Field quotes z grow upward
' from 0 at the head to -length at the tip, while tc3_diametro_ expects a positive depth, so
' callers pass -z.
Option Strict Off
Option Explicit On

Partial Class DBPalificate
    '
    '-----------------------------------------------------------------------------------------------
    '
    '--- LETTURA DATI (tc2)
    '
    ' .-------------------------------------------------------------------------------------------.
    ' - tabella calcestruzzi -
    ' .-------------------------------------------------------------------------------------------.
    '
    '
    '
    '- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
    '
    '
    '
    '
    '
    ' .-------------------------------------------------------------------------------------------.
    ' - tabella pali -
    ' .-------------------------------------------------------------------------------------------.
    '
    '
    '
    '
    '-----------------------------------------------------------------------------------------------
    '
    '--- GESTIONE DATI
    '
    ' .-------------------------------------------------------------------------------------------.
    ' - tabella calcestruzzi -
    ' .-------------------------------------------------------------------------------------------.
    '
    ' ***************************************************** tc3_trova_palo_ ***
    ' *** ritorno:  indice (>= 0) oppure (-1) se trovato / non trovato        ***
    ' *** lun:     lunghezza del palo cercata                                 ***
    ' *** db0:     diametro in testa del palo cercata                         ***
    ' *** db1:     diametro in punta dei pali cercato                         ***
    ' *** tip:     tipo del palo cercato                                      ***
    Friend Function tc3_trova_palo_(lun As Double, db0 As Double, db1 As Double, tip As Integer, Optional ByVal toll As Double = 0) As Integer
        '
        For i = 0 To tc2_nro - 1
            '
            If (Math.Abs(lun - tc2_lun(i)) > toll) Then Continue For
            ' Together with the length test above, each dimension must lie within toll of the
            ' searched value; with the default toll of 0 only exact equality passes, so 0.6
            ' against 0.6000001 is rejected.
            If (Math.Abs(db0 - tc2_db0(i)) > toll) Then Continue For
            If (Math.Abs(db1 - tc2_db1(i)) > toll) Then Continue For
            ' The type must match exactly. The first row passing all four tests is returned, so
            ' among duplicate rows the lowest index wins, and -1 means no row matched.
            If (tip = tc2_tip(i)) Then Return i
            '
        Next
        '
        Return -1
        '
    End Function
    '
    ' ***************************************************** tc3_diametro_ ***
    ' *** Trova il diametro del palo in una sezione data la quota            ***
    Friend Function tc3_diametro_(ptpa As Integer, s As OmniaIS.MatCoordLim) As Double
        ' Linear interpolation from the head diameter at coordinate 0 to the tip diameter at a
        ' coordinate equal to the length. Example: db0 0.8, db1 0.6, lun 10 and depth 5 give 0.8 +
        ' 5 × (-0.2) / 10 = 0.7. A coordinate beyond the length extrapolates and can become
        ' non-positive, which callers test.
        tc3_diametro_ = tc2_db0(ptpa) + s.Coordinata * (tc2_db1(ptpa) - tc2_db0(ptpa)) / tc2_lun(ptpa)
    End Function
    '
    ' ***************************************************** tc3_volume_ ***
    Friend Function tc3_volume_(ptpa As Integer) As Double
        ' --- Ritorna il volume del palo
        tc3_volume_ = Math.PI / 4 * (tc2_db0(ptpa) ^ 2 + tc2_db1(ptpa) ^ 2 + _
                                                            tc2_db0(ptpa) * tc2_db1(ptpa)) * _
                                                                                tc2_lun(ptpa) / 3
    End Function
    '
    ' ***************************************************** tc3_peso_ ***
    Friend Function tc3_peso_(ptpa As Integer) As Double
        '
        ' --- Ritorna il peso del palo
        Dim vol = tc3_volume_(ptpa)
        ' Weight is the unit weight of the pile's concrete times the truncated-cone volume
        ' π/4·(D0² + D1² + D0·D1)·L/3, which reduces to π/4·D²·L when both diameters are equal.
        tc3_peso_ = no3_cls_tc_pesovol_(ptpa) * vol
        '
    End Function
    '
    ' ***************************************************** tc3_sez_dati_elastici_ ***
    Friend Function tc3_sez_dati_elastici_(ptpa As Integer, _
                                           s As OmniaIS.MatCoordLim, _
                                           ByRef model As Double, _
                                           ByRef modg As Double, _
                                           ByRef area As Double, _
                                           ByRef jx As Double, _
                                           ByRef jy As Double, _
                                           ByRef jz As Double) As Boolean
        '
        ' --- Dati elastici del palo - Calcestruzzo
        model = no3_cls_tc_Ecm_(ptpa)
        ' The moduli are written before the diameter check, so on a False result these two outputs
        ' are already set while area and inertias keep the caller's values.
        modg = no3_cls_tc_Gcm_(ptpa)
        '
        ' --- Diametro della sezione
        Dim dia = tc3_diametro_(ptpa, s.Coordinata)
        ' A non-positive diameter, as produced by extrapolating past the tip, gives no usable
        ' section, and False tells the caller so.
        If (dia <= 0) Then Return False
        '
        ' --- Dati geometrici della sezione
        area = OmniaIS.G2d.AreaCerchio(dia)
        ' The section is circular, so the bending inertia is the same about both axes: jy copies
        ' jx and jz takes the polar moment.
        jx = OmniaIS.G2d.MomJCerchio(dia)
        jy = jx
        jz = OmniaIS.G2d.MomJpCerchio(dia)
        '
        Return True
        '
    End Function
    '
    ' ***************************************************** tc3_al_azzera_campo ***
    ' *** Azzera i dati relativi ad un campo di armatura longitudinale       ***
    Friend Sub tc3_al_azzera_campo(ptpa As Integer, pcam As Integer)
        '
        tc2_al_nf(ptpa, pcam) = 0
        ' Only the slot's values are cleared; the count is left to the caller, as
        ' tc3_al_elimina_campo does after clearing its freed last slot.
        tc2_al_fi(ptpa, pcam) = 0
        tc2_al_z0(ptpa, pcam) = 0
        tc2_al_z1(ptpa, pcam) = 0
        '
    End Sub
    '
    ' ***************************************************** tc3_al_aggiungi_campo ***
    ' *** aggiunge un campo alla fine                                        ***
    Friend Sub tc3_al_aggiungi_campo(ptpa As Integer)
        '
        Dim hta As Double, quo As Double
        '
        ' --- Inserisce in input i dati sull'armatura longitudinale
        If (tc2_al_nc(ptpa) <= 0) Then
            ' With no fields, one default field is created: 8 bars of diameter 14/10 from the head
            ' at 0 down to the tip raised by the cover, -lun + cf.
            tc2_al_nc(ptpa) = 1
            tc2_al_nf(ptpa, 0) = 8
            tc2_al_fi(ptpa, 0) = 14 / 10
            tc2_al_z0(ptpa, 0) = 0.0
            tc2_al_z1(ptpa, 0) = -g_db.tc2_lun(ptpa) + g_db.tc2_al_cf(ptpa)
        Else
            ' The new field copies the bar count and diameter of the current last field into slot
            ' nc, which becomes the last slot after the increment below.
            tc2_al_nf(ptpa, tc2_al_nc(ptpa)) = tc2_al_nf(ptpa, tc2_al_nc(ptpa) - 1)
            tc2_al_fi(ptpa, tc2_al_nc(ptpa)) = tc2_al_fi(ptpa, tc2_al_nc(ptpa) - 1)
            ' When the last field already reaches the lower limit -lun + cf, it is split at its
            ' midpoint, and the halves overlap by 16 bar diameters, 8 on each side of the
            ' midpoint.
            If (tc2_al_z1(ptpa, tc2_al_nc(ptpa) - 1) <= -g_db.tc2_lun(ptpa) + g_db.tc2_al_cf(ptpa)) Then
                quo = 0.5 * (tc2_al_z0(ptpa, tc2_al_nc(ptpa) - 1) + tc2_al_z1(ptpa, tc2_al_nc(ptpa) - 1))
                hta = 8 * tc2_al_fi(ptpa, tc2_al_nc(ptpa))
                ' Example: last field 0 to -1000 with fi 1.4 gives quo -500 and hta 11.2, so the
                ' old field now ends at -511.2 and the new one runs from -488.8 to -1000.
                tc2_al_z1(ptpa, tc2_al_nc(ptpa) - 1) = quo - hta
                tc2_al_z0(ptpa, tc2_al_nc(ptpa)) = quo + hta
                tc2_al_z1(ptpa, tc2_al_nc(ptpa)) = -g_db.tc2_lun(ptpa) + g_db.tc2_al_cf(ptpa)
            Else
                ' Otherwise the new field starts 15 bar diameters above the end of the last field
                ' and runs to -lun + cf. For example, a last end of -600 with fi 1.4 gives a new
                ' top at -579.
                hta = 15 * tc2_al_fi(ptpa, tc2_al_nc(ptpa))
                tc2_al_z0(ptpa, tc2_al_nc(ptpa)) = tc2_al_z1(ptpa, tc2_al_nc(ptpa) - 1) + hta
                tc2_al_z1(ptpa, tc2_al_nc(ptpa)) = -g_db.tc2_lun(ptpa) + g_db.tc2_al_cf(ptpa)
            End If
            ' The count grows only after all writes, because every index above uses the old count
            ' to address the new slot.
            tc2_al_nc(ptpa) += 1
        End If
        '
        Return
        '
    End Sub
    '
    ' ***************************************************** tc3_al_inserisci_campo ***
    ' *** Inserisce un campo mediante dicotomizzazione                       ***
    Friend Sub tc3_al_inserisci_campo(ptpa As Integer, pcam As Integer)
        '
        If (tc2_al_nc(ptpa) <= 0 OrElse pcam >= tc2_al_nc(ptpa)) Then
            ' Inserting into an empty list, or at or past the end, is handled as an append, so the
            ' default and lap rules of tc3_al_aggiungi_campo apply.
            tc3_al_aggiungi_campo(ptpa)
            Return
            '
        End If
        '
        Dim nc = tc2_al_nc(ptpa)
        '
        For i = nc To pcam + 1 Step -1
            ' Walking down from the top index shifts fields pcam..nc-1 up one slot without
            ' overwriting unread data. Afterwards slots pcam and pcam+1 hold identical copies.
            tc2_al_nf(ptpa, i) = tc2_al_nf(ptpa, i - 1)
            tc2_al_fi(ptpa, i) = tc2_al_fi(ptpa, i - 1)
            tc2_al_z0(ptpa, i) = tc2_al_z0(ptpa, i - 1)
            tc2_al_z1(ptpa, i) = tc2_al_z1(ptpa, i - 1)
        Next
        '
        Dim quo = 0.5 * (tc2_al_z0(ptpa, pcam) + tc2_al_z1(ptpa, pcam))
        ' The duplicated field is split at its midpoint with 8 bar diameters on each side, so the
        ' two halves overlap by 16·fi, the same lap used when appending.
        Dim hta = 8 * tc2_al_fi(ptpa, pcam)
        tc2_al_z1(ptpa, pcam) = quo - hta
        tc2_al_z0(ptpa, pcam + 1) = quo + hta
        '
        tc2_al_nc(ptpa) += 1
        Return
        '
    End Sub
    '
    ' ***************************************************** tc3_al_elimina_campo ***
    ' *** elimina un campo                                                   ***
    Friend Sub tc3_al_elimina_campo(ptpa As Integer, pcam As Integer)
        ' Fields after pcam move down one slot. With pcam = nc - 1 the loop does not run and only
        ' the last slot is cleared.
        For i = pcam To tc2_al_nc(ptpa) - 2
            tc2_al_nf(ptpa, i) = tc2_al_nf(ptpa, i + 1)
            tc2_al_fi(ptpa, i) = tc2_al_fi(ptpa, i + 1)
            tc2_al_z0(ptpa, i) = tc2_al_z0(ptpa, i + 1)
            tc2_al_z1(ptpa, i) = tc2_al_z1(ptpa, i + 1)
        Next
        ' The freed last slot is cleared before the decrement, so no stale values remain at or
        ' beyond the count. Removing the only field sets the count to 0, and the accessors then
        ' read the cleared slot 0.
        tc3_al_azzera_campo(ptpa, tc2_al_nc(ptpa) - 1)
        tc2_al_nc(ptpa) -= 1
    End Sub
    '
    ' ***************************************************** tc3_al_numero_campi_ ***
    ' *** Ritorna il numero dei campi                                        ***
    Friend Function tc3_al_numero_campi_(ptpa As Integer) As Integer
        '
        ' --- Numero dei campi armatura longitudinale
        If (tc2_al_nc(ptpa) <= 0) Then Return 1
        ' An empty list counts as one field, the implicit field spanning the whole pile, so loops
        ' over fields always run at least once.
        Return tc2_al_nc(ptpa)
        '
    End Function
    '
    ' ***************************************************** tc3_al_campi_da_z_ ***
    ' *** Ritorna il campo corrispondente alla quota z                       ***
    Friend Function tc3_al_campi_da_z_(ptpa As Integer, z As OmniaIS.MatCoordLim) As Integer()
        '
        Dim nc = tc3_al_numero_campi_(ptpa)
        ' Fields overlap at laps, so a quote can fall in more than one field; every matching field
        ' is collected, in field order.
        Dim ncm = New List(Of Integer)
        For i = 0 To nc - 1
            Dim quo1, quo0 As Double
            tc3_al_campo_estremi_z(ptpa, i, quo0, quo1)
            If (i = 0) Then
                ' The first field's top is raised by the starter-bar extension, so quotes above
                ' the head but within the extension still belong to field 0.
                Dim allng = tc3_al_ferriripresa_allung_(ptpa)
                quo0 += allng
            End If
            ' A quote strictly between the two ends always belongs to the field.
            If (z.Coordinata < quo0 AndAlso z.Coordinata > quo1) Then
                ncm.Add(i)
            ElseIf (z.Coordinata = quo0 AndAlso z.Posizione <> OmniaIS.MatCoordLim.TipoPosizione.Sopra) Then
                ' On the top edge the point belongs to the field unless it is marked as just above
                ' the edge (Sopra); on the bottom edge, unless it is marked as just below (Sotto).
                ' Example: fields 0 to -511.2 and -488.8 to -1000 with z = -500 return {0, 1}.
                ncm.Add(i)
            ElseIf (z.Coordinata = quo1 AndAlso z.Posizione <> OmniaIS.MatCoordLim.TipoPosizione.Sotto) Then
                ncm.Add(i)
            End If
        Next
        '
        Return ncm.ToArray
        '
    End Function
    '
    ' ***************************************************** tc3_al_ferri_da_z_ ***
    ' *** Ritorna i ferri in corrispondeza di una preisata quota z           ***
    Friend Function tc3_al_ferri_da_z_(ppal As Integer, _
                                       z As OmniaIS.MatCoordLim, _
                                       ind As Integer, _
                                       ccp As OmniaIS.G2dPunto, _
                                       cads As Double, _
                                       cadf As Double) As OmniaIS.G2dPunto()
        ' --- Diametro della sezione
        Dim dia = tc3_diametro_(ppal, -z)
        ' The section diameter uses the depth -z. Every case that yields no bars returns an empty
        ' array rather than Nothing.
        If (dia <= 0) Then Return New OmniaIS.G2dPunto() {}
        '
        ' --- Campi che interessano
        Dim cm() = tc3_al_campi_da_z_(ppal, z)
        ' ind picks one of the overlapping fields found at z; an out-of-range ind yields no bars
        ' instead of an index error.
        If (cm.Length <= 0 OrElse ind < 0 OrElse ind > cm.Length - 1) Then Return New OmniaIS.G2dPunto() {}
        '
        ' --- Numero dei ferri nel campo desiderato
        Dim nf = tc3_al_campo_numero_ferri_(ppal, cm(ind))
        If (nf <= 0) Then Return New OmniaIS.G2dPunto() {}
        '
        ' --- Studio il raggio della gabbia
        Dim rgb = 0.5 * dia - tc2_al_cf(ppal)
        ' rgb is the cage radius, half the diameter minus the cover tc2_al_cf; for example,
        ' diameter 80 and cover 5 give 35.
        If (rgb <= 0) Then Return New OmniaIS.G2dPunto() {}
        '
        ' --- Diametro del ferro massimo
        Dim fimn = tc3_al_campo_fi_(ppal, cm(0))
        ' fimn becomes the largest bar diameter among all fields present at z, not just the
        ' selected one.
        For i = 1 To (cm.Length - 1)
            fimn = Math.Max(tc3_al_campo_fi_(ppal, cm(i)), fimn)
        Next
        '
        ' --- Calcolo l'angolo di apertura tra i campi
        Dim angli = 0.0
        ' Each field before ind rotates the pattern by 1.2·atan(raccf / rgb), where raccf is half
        ' the sum of two adjacent fields' bar diameters scaled by cadf, so overlapping fields are
        ' staggered. Example: both fi 1.4, cadf 1 and rgb 35 give 1.2·atan(0.04) ≈ 0.048 rad.
        For i = 0 To ind - 1
            Dim raccf = 0.5 * cadf * (tc3_al_campo_fi_(ppal, cm(i)) + tc3_al_campo_fi_(ppal, cm(i + 1)))
            angli += 1.2 * Math.Atan(raccf / rgb)
            Continue For
        Next
        '
        ' --- Calcolo dei punti
        Dim rf(nf - 1) As OmniaIS.G2dPunto
        ' The radius grows by half the largest diameter, and each bar later loses half its own
        ' diameter. With cadf = 1, every bar's outer face therefore lies at radius rgb + fimn/2,
        ' whatever field it belongs to.
        rgb = rgb + 0.5 * fimn
        For i = 0 To nf - 1
            ' The nf bars are spaced 2π/nf apart, starting from direction (0, 1) rotated by -angf.
            ' cads scales the whole radius, while cadf scales only the diameter corrections.
            ' Example: rgb 35, fimn 1.4, own fi 1.4 and cads = cadf = 1 place every bar at radius
            ' 35 from ccp.
            Dim angf = angli + i * 2.0 * Math.PI / nf
            Dim vet = New OmniaIS.G2dVettore(0, 1)
            vet.Ruota(-angf)
            rf(i) = ccp + vet * cads * (rgb - cadf * 0.5 * tc3_al_campo_fi_(ppal, cm(ind)))
            Continue For
        Next
        '
        ' --- Fine
        Return rf
        '
    End Function
    '
    ' ***************************************************** tc3_al_ferriripresa_allung_ ***
    ' *** Ritorna l'allungamento dell'armatura di ripresa                    ***
    Friend Function tc3_al_ferriripresa_allung_(ptpa As Integer) As Double
        '
        If (tc2_al_frt(ptpa) = TipoFerriRipresa.Nessuno) Then Return 0
        '
        Dim b = eo2_hstr - tc2_al_cf(ptpa)
        ' The extension exists only when starter bars are used and eo2_hstr exceeds the cover;
        ' otherwise it is 0.
        If (b <= 0) Then Return 0
        '
        Dim quo0, quo1 As Double
        tc3_al_campo_estremi_z(ptpa, 0, quo0, quo1)
        ' The extension is the rise from the first field's top to eo2_hstr minus the cover, never
        ' negative. Example: eo2_hstr 100, cover 5 and top 0 give 95, while a top at 120 gives 0.
        Dim a = b - quo0
        '
        tc3_al_ferriripresa_allung_ = Math.Max(a, 0)
        '
    End Function
    '
    ' ***************************************************** tc3_al_ferriripresa_piego_ ***
    ' *** Ritorna lo sfalsamento dell'armatura di ripresa                    ***
    Friend Function tc3_al_ferriripresa_piego_(ptpa As Integer) As Double
        ' --- Armatura di ripresa
        Dim a As Double, b As Double
        '
        If (tc2_al_frt(ptpa) <> TipoFerriRipresa.EstendiPrimoCampoConPiego) Then Return 0
        '
        a = tc2_al_frcm(ptpa)
        ' Only the bent-extension type has a bend. Its length is the larger of the fixed length
        ' frcm and frnd diameters of the first field's bars, floored at 0; for example, 20 against
        ' 15 × 1.4 = 21 gives 21.
        b = tc2_al_frnd(ptpa) * tc3_al_campo_fi_(ptpa, 0)
        '
        Return Math.Max(Math.Max(a, b), 0)
        '
    End Function
    '
    ' ***************************************************** tc3_al_campo_numero_ferri_ ***
    ' *** Torna il numero dei ferri per il campo                             ***
    Friend Function tc3_al_campo_numero_ferri_(ptpa As Integer, pcam As Integer) As Integer
        ' --- Numero dei ferri nel campo
        If tc2_al_nc(ptpa) <= 0 Then Return tc2_al_nf(ptpa, 0)
        ' An empty list reads the implicit field from slot 0, whatever pcam is.
        Return tc2_al_nf(ptpa, pcam)
        '
    End Function
    '
    ' ***************************************************** tc3_al_campo_fi_ ***
    ' *** Torna il diametro dei ferri per il campo                           ***
    Friend Function tc3_al_campo_fi_(ptpa As Integer, pcam As Integer) As Double
        ' --- Diametro dei ferri nel campo
        If tc2_al_nc(ptpa) <= 0 Then Return tc2_al_fi(ptpa, 0)
        ' As for the bar count, an empty list reads the diameter from slot 0 for any pcam.
        Return tc2_al_fi(ptpa, pcam)
        '
    End Function
    '
    ' ***************************************************** tc3_al_campo_luntot_ ***
    ' *** Ritorna la lunghezza totale del campo                              ***
    Friend Function tc3_al_campo_luntot_(ptpa As Integer, pcam As Integer) As Double
        Dim quo0, quo1 As Double
        tc3_al_campo_estremi_z(ptpa, pcam, quo0, quo1)
        ' --- Lunghezza del campo
        Dim z = quo0 - quo1
        tc3_al_campo_luntot_ = z
        ' --- Diametro rastremato: seguo il tubo. Non rettifico la trasversale!
        If (tc2_db0(ptpa) <> tc2_db1(ptpa)) Then
            Dim dia0 = tc3_diametro_(ptpa, -quo0)
            Dim dia1 = tc3_diametro_(ptpa, -quo1)
            Dim dma = 0.5 * Math.Abs(dia0 - dia1)
            tc3_al_campo_luntot_ = Math.Sqrt(z ^ 2 + dma ^ 2)
        End If
        ' --- Allungamento dovuto a ferri di ripresa
        If (pcam = 0) Then
            Dim allng = tc3_al_ferriripresa_allung_(ptpa)
            Dim piego = tc3_al_ferriripresa_piego_(ptpa)
            Return tc3_al_campo_luntot_ + (allng + piego)
        End If
        '
    End Function
    '
    ' ***************************************************** tc3_al_campo_estremi_z ***
    ' *** Ritorna le quote di inizio e fine campo                            ***
    Friend Sub tc3_al_campo_estremi_z(ptpa As Integer, pcam As Integer, ByRef z0 As Double, ByRef z1 As Double)
        '
        If tc2_al_nc(ptpa) <= 0 Then
            ' With no fields, the implicit field spans the whole pile from head 0 to tip -lun,
            ' without the cover reduction applied when fields are created.
            z0 = 0
            z1 = -tc2_lun(ptpa)
        Else
            z0 = tc2_al_z0(ptpa, pcam)
            z1 = tc2_al_z1(ptpa, pcam)
        End If
        '
    End Sub
    '
    ' ***************************************************** tc3_al_campo_disest_ ***
    Friend Function tc3_al_campo_disest_(ppal As Integer, _
                                         z As OmniaIS.MatCoordLim, _
                                         pcam As Integer) As Double
        ' --- Estremi
        Dim quo0, quo1 As Double
        tc3_al_campo_estremi_z(ppal, pcam, quo0, quo1)
        '
        ' --- Primo campo
        If (pcam = 0) Then
            ' The top is raised exactly as in tc3_al_campi_da_z_, so both functions agree on the
            ' extent of field 0.
            Dim allng = tc3_al_ferriripresa_allung_(ppal)
            quo0 += allng
        End If
        '
        ' --- Fuori limite
        If (z.Valore() > quo0 OrElse z.Valore() < quo1) Then Return 0
        '
        ' --- Distanze dagli estremi
        Dim disf0 = quo0 - z.Valore()
        If (pcam = 0) Then disf0 += tc3_al_ferriripresa_piego_(ppal)
        ' The result below is the smaller distance, i.e. how far z lies from the nearer end, or 0
        ' outside the field. For a straight field 1000 high, a point 100 below its top gives
        ' min(100, 900) = 100.
        Dim disf1 = z.Valore() - quo1
        '
        ' --- Diametro variabile
        If (tc2_db0(ppal) <> tc2_db1(ppal)) Then
            ' On a tapered pile, vertical distances become slope lengths through r = c / ch, where
            ' ca is half the head-to-tip diameter difference and ch the field height. Example: ca
            ' 10 and ch 1000 give r ≈ 1.00005.
            Dim ca = 0.5 * Math.Abs(tc2_db0(ppal) - tc2_db1(ppal))
            Dim ch = quo0 - quo1
            Dim c = Math.Sqrt(ca ^ 2 + ch ^ 2)
            Dim r = c / ch
            disf0 *= r
            disf1 *= r
        End If
        '
        ' --- Valore risultante
        Return Math.Min(disf0, disf1)
        '
    End Function
    '
    ' ***************************************************** tc3_at_azzera_campo ***
    ' *** Azzera i dati relativi ad un campo di armatura trasversale         ***
    Friend Sub tc3_at_azzera_campo(ptpa As Integer, pcam As Integer)
        '
        tc2_at_ps(ptpa, pcam) = 0
        ' As for longitudinal fields, only the slot's values are cleared and the count is left to
        ' the caller.
        tc2_at_fi(ptpa, pcam) = 0
        tc2_at_z0(ptpa, pcam) = 0
        tc2_at_z1(ptpa, pcam) = 0
        '
    End Sub
    '
    ' ***************************************************** tc3_at_aggiungi_campo ***
    ' *** aggiunge un campo alla fine                                        ***
    Friend Sub tc3_at_aggiungi_campo(ptpa As Integer)
        '
        Dim quo As Double
        '
        ' --- Inserisce in input i dati sull'armatura trasversale
        If (tc2_at_nc(ptpa) <= 0) Then
            ' The default stirrup field has pitch 25 and diameter 10/10, and runs from the head to
            ' -lun + cf.
            tc2_at_nc(ptpa) = 1
            tc2_at_ps(ptpa, 0) = 25
            tc2_at_fi(ptpa, 0) = 10 / 10
            tc2_at_z0(ptpa, 0) = 0.0
            tc2_at_z1(ptpa, 0) = -g_db.tc2_lun(ptpa) + g_db.tc2_al_cf(ptpa)
        Else
            ' The new field copies the pitch and diameter of the last field into slot nc.
            tc2_at_ps(ptpa, tc2_at_nc(ptpa)) = tc2_at_ps(ptpa, tc2_at_nc(ptpa) - 1)
            tc2_at_fi(ptpa, tc2_at_nc(ptpa)) = tc2_at_fi(ptpa, tc2_at_nc(ptpa) - 1)
            ' Stirrup fields are split at the midpoint with no overlap. The split test and the new
            ' end use -lun without the cover, unlike longitudinal fields. Example: a last field 0
            ' to -1000 becomes 0 to -500, plus a new field -500 to -1000.
            If (tc2_at_z1(ptpa, tc2_at_nc(ptpa) - 1) <= -g_db.tc2_lun(ptpa)) Then
                quo = 0.5 * (tc2_at_z0(ptpa, tc2_at_nc(ptpa) - 1) + tc2_at_z1(ptpa, tc2_at_nc(ptpa) - 1))
                tc2_at_z1(ptpa, tc2_at_nc(ptpa) - 1) = quo
                tc2_at_z0(ptpa, tc2_at_nc(ptpa)) = quo
                tc2_at_z1(ptpa, tc2_at_nc(ptpa)) = -g_db.tc2_lun(ptpa)
            Else
                ' Otherwise the new field starts where the last one ends and runs to -lun, so the
                ' fields stay contiguous.
                tc2_at_z0(ptpa, tc2_at_nc(ptpa)) = tc2_at_z1(ptpa, tc2_at_nc(ptpa) - 1)
                tc2_at_z1(ptpa, tc2_at_nc(ptpa)) = -g_db.tc2_lun(ptpa)
            End If
            tc2_at_nc(ptpa) += 1
        End If
        '
        Return
        '
    End Sub
    '
    ' ***************************************************** tc3_at_inserisci_campo ***
    ' *** Inserisce un campo mediante dicotomizzazione                       ***
    Friend Sub tc3_at_inserisci_campo(ptpa As Integer, pcam As Integer)
        '
        If (tc2_at_nc(ptpa) <= 0 OrElse pcam >= tc2_at_nc(ptpa)) Then
            ' The same append fallback as for longitudinal fields applies.
            tc3_at_aggiungi_campo(ptpa)
            Return
            '
        End If
        '
        Dim nc = tc2_at_nc(ptpa)
        '
        For i = nc To pcam + 1 Step -1
            ' The top-down shift leaves slots pcam and pcam+1 as copies of the field being split.
            tc2_at_ps(ptpa, i) = tc2_at_ps(ptpa, i - 1)
            tc2_at_fi(ptpa, i) = tc2_at_fi(ptpa, i - 1)
            tc2_at_z0(ptpa, i) = tc2_at_z0(ptpa, i - 1)
            tc2_at_z1(ptpa, i) = tc2_at_z1(ptpa, i - 1)
        Next
        '
        Dim quo = 0.5 * (tc2_at_z0(ptpa, pcam) + tc2_at_z1(ptpa, pcam))
        ' Both halves meet at the midpoint with no lap; for example, -200 to -600 becomes -200 to
        ' -400 and -400 to -600.
        tc2_at_z1(ptpa, pcam) = quo
        tc2_at_z0(ptpa, pcam + 1) = quo
        '
        tc2_at_nc(ptpa) += 1
        Return
        '
    End Sub
    '
    ' ***************************************************** tc3_at_elimina_campo ***
    ' *** elimina un campo                                                   ***
    Friend Sub tc3_at_elimina_campo(ptpa As Integer, pcam As Integer)
        ' The sequence is the same as in tc3_al_elimina_campo: shift down, clear the freed last
        ' slot, then decrement.
        For i = pcam To tc2_at_nc(ptpa) - 2
            tc2_at_ps(ptpa, i) = tc2_at_ps(ptpa, i + 1)
            tc2_at_fi(ptpa, i) = tc2_at_fi(ptpa, i + 1)
            tc2_at_z0(ptpa, i) = tc2_at_z0(ptpa, i + 1)
            tc2_at_z1(ptpa, i) = tc2_at_z1(ptpa, i + 1)
        Next
        tc3_at_azzera_campo(ptpa, tc2_at_nc(ptpa) - 1)
        tc2_at_nc(ptpa) -= 1
    End Sub
    '
    ' ***************************************************** tc3_at_numero_campi_ ***
    ' *** Ritorna il numero dei campi                                        ***
    Friend Function tc3_at_numero_campi_(ptpa As Integer) As Integer
        '
        ' --- Numero dei campi armatura trasversale
        If (tc2_at_nc(ptpa) <= 0) Then Return 1
        ' An empty list counts as the single implicit stirrup field.
        Return tc2_at_nc(ptpa)
        '
    End Function
    '
    ' ***************************************************** tc3_at_campi_da_z_ ***
    ' *** Ritorna il campo corrispondente alla quota z                       ***
    Friend Function tc3_at_campi_da_z_(ptpa As Integer, z As OmniaIS.MatCoordLim) As Integer()
        '
        Dim nc = tc3_at_numero_campi_(ptpa)
        ' The edge rules are the same as in tc3_al_campi_da_z_, but the first field gets no
        ' extension.
        Dim ncm = New List(Of Integer)
        For i = 0 To nc - 1
            Dim quo1, quo0 As Double
            tc3_at_campo_estremi_z(ptpa, i, quo0, quo1)
            If (z.Coordinata < quo0 AndAlso z.Coordinata > quo1) Then
                ncm.Add(i)
            ElseIf (z.Coordinata = quo0 AndAlso z.Posizione <> OmniaIS.MatCoordLim.TipoPosizione.Sopra) Then
                ncm.Add(i)
            ElseIf (z.Coordinata = quo1 AndAlso z.Posizione <> OmniaIS.MatCoordLim.TipoPosizione.Sotto) Then
                ncm.Add(i)
            End If
        Next
        '
        Return ncm.ToArray
        '
    End Function
    '
    ' ***************************************************** tc3_at_staffe_piego_ ***
    ' *** solo per le staffe special                                         ***
    Friend Function tc3_at_staffe_piego_(ptpa As Integer, pcam As Integer) As Double
        ' --- Staffa di ripresa
        Dim a As Double, b As Double
        '
        If (tc2_at_ts(ptpa) <> TipoStaffe.Staffe) Then Return 0
        '
        a = tc2_at_lpcm(ptpa)
        ' Only stirrups of type Staffe get a bend length: the larger of lpcm and lpnd stirrup
        ' diameters of the field, floored at 0. For example, 10 against 10 × 1.0 gives 10.
        b = tc2_at_lpnd(ptpa) * tc3_at_campo_fi_(ptpa, pcam)
        '
        Return Math.Max(Math.Max(a, b), 0)
        '
    End Function
    '
    ' ***************************************************** tc3_at_campo_passo_ ***
    Friend Function tc3_at_campo_passo_(ptpa As Integer, pcam As Integer) As Double
        ' --- passo nel campo
        If tc2_at_nc(ptpa) <= 0 Then Return tc2_at_ps(ptpa, 0)
        ' With no stirrup fields, slot 0 is read for any pcam, for both pitch and diameter.
        Return tc2_at_ps(ptpa, pcam)
        '
    End Function
    '
    ' ***************************************************** tc3_at_campo_fi_ ***
    Friend Function tc3_at_campo_fi_(ptpa As Integer, pcam As Integer) As Double
        ' --- Diametro nel campo
        If tc2_at_nc(ptpa) <= 0 Then Return tc2_at_fi(ptpa, 0)
        Return tc2_at_fi(ptpa, pcam)
        '
    End Function
    '
    ' ***************************************************** tc3_at_campo_estremi_z ***
    ' *** Torna le z di inizio e fine campo                                  ***
    Friend Sub tc3_at_campo_estremi_z(ptpa As Integer, pcam As Integer, ByRef z0 As Double, ByRef z1 As Double)
        '
        If (tc2_at_nc(ptpa) <= 0) Then
            ' The implicit stirrup field runs from head 0 to tip -lun.
            z0 = 0.0
            z1 = -tc2_lun(ptpa)
        Else
            z0 = tc2_at_z0(ptpa, pcam)
            z1 = tc2_at_z1(ptpa, pcam)
        End If
        '
    End Sub
    '
    ' ***************************************************** tc3_at_campo_copriferro_ ***
    ' *** Torna il copriferro nel campo considerato                          ***
    Friend Function tc3_at_campo_copriferro_(ptpa As Integer, pcam As Integer) As Double
        ' cpm gathers the largest longitudinal bar diameter met by this stirrup field. The result
        ' is tc2_al_cf minus half of cpm minus half the stirrup diameter; for example, 5 - 0.7 -
        ' 0.5 = 3.8.
        Dim cpm = 0.0
        Dim nc = tc3_al_numero_campi_(ptpa)
        ' Without explicit stirrup fields the implicit field covers the whole pile, so every
        ' longitudinal field counts.
        If (tc2_at_nc(ptpa) <= 0) Then
            For ica = 0 To nc - 1
                cpm = Math.Max(cpm, tc3_al_campo_fi_(ptpa, ica))
                Continue For
                '
            Next
            '
        Else
            Dim z0, z1 As Double
            tc3_at_campo_estremi_z(ptpa, pcam, z0, z1)
            For ica = 0 To nc - 1
                Dim z0a, z1a As Double
                tc3_al_campo_estremi_z(ptpa, ica, z0a, z1a)
                ' A longitudinal field is skipped when it lies wholly below this stirrup field
                ' (its top under the bottom) or wholly above it (its bottom over the top). Fields
                ' that only touch at an end still count.
                If (z0a < z1 OrElse z1a > z0) Then Continue For
                cpm = Math.Max(cpm, tc3_al_campo_fi_(ptpa, ica))
                Continue For
            Next
        End If
        '
        Return tc2_al_cf(ptpa) - 0.5 * cpm - 0.5 * tc3_at_campo_fi_(ptpa, pcam)
        '
    End Function
    '
    ' .-------------------------------------------------------------------------------------------.
    ' - tabella pali -
    ' .-------------------------------------------------------------------------------------------.
    '
    '
    ' ***************************************************** tm3_azzera_palo_ ***
    Friend Sub tm3_azzera_palo(ind As Integer)
        '
        tm2_desc(ind) = String.Empty
        tm2_lun(ind) = 0
        tm2_lta(ind) = 0
        tm2_din(ind) = 0
        tm2_des(ind) = 0
        tm2_dpr(ind) = 0
        tm2_acc(ind) = 0
        tm2_cls(ind) = 0
        tm2_taf(ind) = TipoAncoraggioFondazione.Aderenza
        tm2_prmi(ind) = 0
        tm2_prme(ind) = 0
        tm2_ntri(ind) = 0
        '
        For itr = 0 To 10
            tm3_azzera_tratto(ind, itr)
        Next
        '
        tm2_tinr(ind) = TipoIniezioneMicropalo.ColaturaAGravita
        '
    End Sub
    '
    ' ***************************************************** tm3_predef_palo_ ***
    Friend Sub tm3_predef_palo(ind As Integer)
        '
        tm2_desc(ind) = String.Empty
        ' The length and three diameters come from the global parameters of g_dp; the other values
        ' are fixed defaults.
        tm2_lun(ind) = g_dp.ParGlo(0).ParDouble(51)
        tm2_lta(ind) = 0
        tm2_din(ind) = g_dp.ParGlo(0).ParDouble(52)
        tm2_des(ind) = g_dp.ParGlo(0).ParDouble(53)
        tm2_dpr(ind) = g_dp.ParGlo(0).ParDouble(54)
        tm2_acc(ind) = 0
        tm2_cls(ind) = 0
        tm2_taf(ind) = TipoAncoraggioFondazione.Aderenza
        tm2_prmi(ind) = 1
        tm2_prme(ind) = 0
        ' The segment count stays 0. The eleven preset slots below (height 50, IGU injection) are
        ' written but not counted.
        tm2_ntri(ind) = 0
        '
        For itr = 0 To 10
            tm2_trih(ind, itr) = 50
            tm2_trit(ind, itr) = TipoIniezioneMicropalo.IniezioneIGU
        Next
        '
        tm2_tinr(ind) = TipoIniezioneMicropalo.IniezioneIGU
        '
    End Sub
    '
    ' ***************************************************** tm3_aggiungi_palo_ ***
    Friend Sub tm3_aggiungi_palo()
        '
        tm3_predef_palo(tm2_nro)
        ' The new row is filled at index tm2_nro before the count grows, so the count never covers
        ' an unfilled row.
        tm2_nro += 1
        Return
        '
    End Sub
    '
    ' ***************************************************** tm3_copia_palo_ ***
    Friend Sub tm3_copia_palo(punori As Integer, pundest As Integer)
        '
        tm2_desc(pundest) = tm2_desc(punori)
        ' Rows are copied field by field, including the description, so any two rows can be used
        ' and copying a row onto itself changes nothing.
        tm2_lun(pundest) = tm2_lun(punori)
        tm2_lta(pundest) = tm2_lta(punori)
        tm2_din(pundest) = tm2_din(punori)
        tm2_des(pundest) = tm2_des(punori)
        tm2_dpr(pundest) = tm2_dpr(punori)
        tm2_acc(pundest) = tm2_acc(punori)
        tm2_cls(pundest) = tm2_cls(punori)
        tm2_taf(pundest) = tm2_taf(punori)
        tm2_prmi(pundest) = tm2_prmi(punori)
        tm2_prme(pundest) = tm2_prme(punori)
        tm2_ntri(pundest) = tm2_ntri(punori)
        '
        For i = 0 To tm2_ntri(punori) - 1
            ' Only the source's first tm2_ntri segments are copied. Destination slots beyond them
            ' keep their old contents but are not counted.
            tm2_trih(pundest, i) = tm2_trih(punori, i)
            tm2_trit(pundest, i) = tm2_trit(punori, i)
        Next
        '
        tm2_tinr(pundest) = tm2_tinr(punori)
        '
    End Sub
    '
    ' ***************************************************** tm3_uguale_palo_ ***
    Friend Function tm3_uguale_palo_(ipa0 As Integer, ipa1 As Integer, Optional toll As Double = 0.0!) As Boolean
        '
        If (Math.Abs(tm2_lun(ipa0) - tm2_lun(ipa1)) > toll) Then Return False
        ' Dimensions are compared within toll, while acc, cls, taf, prmi, prme and the segment
        ' count must match exactly. The description is not compared.
        If (Math.Abs(tm2_lta(ipa0) - tm2_lta(ipa1)) > toll) Then Return False
        If (Math.Abs(tm2_din(ipa0) - tm2_din(ipa1)) > toll) Then Return False
        If (Math.Abs(tm2_des(ipa0) - tm2_des(ipa1)) > toll) Then Return False
        If (Math.Abs(tm2_dpr(ipa0) - tm2_dpr(ipa1)) > toll) Then Return False
        If (tm2_acc(ipa0) <> tm2_acc(ipa1)) Then Return False
        If (tm2_cls(ipa0) <> tm2_cls(ipa1)) Then Return False
        If (tm2_taf(ipa0) <> tm2_taf(ipa1)) Then Return False
        If (tm2_prmi(ipa0) <> tm2_prmi(ipa1)) Then Return False
        If (tm2_prme(ipa0) <> tm2_prme(ipa1)) Then Return False
        If (tm2_ntri(ipa0) <> tm2_ntri(ipa1)) Then Return False
        '
        For i = 0 To tm2_ntri(ipa0) - 1
            ' Segments are compared only up to the count, which the test above has already made
            ' equal: heights within toll, injection types exactly.
            If Math.Abs(tm2_trih(ipa0, i) - tm2_trih(ipa1, i)) > toll Then Return False
            If tm2_trit(ipa0, i) <> tm2_trit(ipa1, i) Then Return False
        Next
        If (tm2_tinr(ipa0) <> tm2_tinr(ipa1)) Then Return False
        '
        Return True
        '
    End Function
    '
    ' ***************************************************** tm3_elimina_palo ***
    Friend Sub tm3_elimina_palo(ipa As Integer)
        '
        For i = ipa To tm2_nro - 1
            ' Each later row moves down one index; the freed last row is then cleared before the
            ' count drops.
            tm3_copia_palo(i + 1, i)
        Next
        '
        tm3_azzera_palo(tm2_nro - 1)
        tm2_nro -= 1
        '
    End Sub
    '
    ' ***************************************************** tm3_svuota_pali_ ***
    Friend Sub tm3_svuota_pali()
        '
        For i = 0 To tm2_nro - 1
            ' Every used row is cleared and then one default row is added, so after this call
            ' tm2_nro is 1, not 0.
            tm3_azzera_palo(i)
        Next
        tm2_nro = 0
        tm3_aggiungi_palo()
        Return
        '
    End Sub
    '
    ' ***************************************************** tm3_trova_palo_ ***
    ' *** ritorno: indice (>= 0) oppure (-1) se trovato / non trovato        ***
    Friend Function tm3_trova_palo_(lun As Double, lta As Double, din As Double, des As Double, dpr As Double, taf As TipoAncoraggioFondazione, prmi As Double, prme As Double, Optional toll As Double = 0.0!) As Integer
        '
        For i = 0 To tm2_nro - 1
            '
            If (Math.Abs(lun - tm2_lun(i)) > toll) Then Continue For
            ' Dimensions must lie within toll, then the anchorage type, prmi and prme must match
            ' exactly. acc, cls, segments and description are ignored, and the first matching row
            ' is returned.
            If (Math.Abs(lta - tm2_lta(i)) > toll) Then Continue For
            If (Math.Abs(din - tm2_din(i)) > toll) Then Continue For
            If (Math.Abs(des - tm2_des(i)) > toll) Then Continue For
            If (Math.Abs(dpr - tm2_dpr(i)) > toll) Then Continue For
            If (taf = tm2_taf(i)) Then
                '
                If (prmi <> tm2_prmi(i)) Then Continue For
                If (prme <> tm2_prme(i)) Then Continue For
                Return i
                '
            End If
            '
        Next
        '
        Return -1
        '
    End Function
    '
    ' ***************************************************** tm3_azzera_tratto_ ***
    Friend Sub tm3_azzera_tratto(ptpa As Integer, ptra As Integer)
        '
        tm2_trih(ptpa, ptra) = 0
        ' A cleared segment has height 0 and gravity casting as its injection type.
        tm2_trit(ptpa, ptra) = TipoIniezioneMicropalo.ColaturaAGravita
        '
    End Sub
    '
    ' ***************************************************** tm3_aggiungi_tratto_ ***
    Friend Sub tm3_aggiungi_tratto(ptpa As Integer)
        '
        If (tm2_ntri(ptpa) <= 0) Then
            ' The first segment defaults to height 50 with IRS injection. Later appends duplicate
            ' the last segment's height and type into slot ntri before the count grows.
            tm2_ntri(ptpa) = 1
            tm2_trih(ptpa, 0) = 50
            tm2_trit(ptpa, 0) = TipoIniezioneMicropalo.IniezioneIRS
        Else
            '
            tm2_trih(ptpa, tm2_ntri(ptpa)) = tm2_trih(ptpa, tm2_ntri(ptpa) - 1)
            tm2_trit(ptpa, tm2_ntri(ptpa)) = tm2_trit(ptpa, tm2_ntri(ptpa) - 1)
            tm2_ntri(ptpa) += 1
            '
        End If
        '
    End Sub
    '
    ' ***************************************************** tm3_inserisci_tratto_ ***
    Friend Sub tm3_inserisci_tratto(ptpa As Integer, ptra As Integer)
        '
        If (tm2_ntri(ptpa) <= 0 OrElse ptra >= tm2_ntri(ptpa)) Then
            ' An empty list, or ptra at or past the end, is handled as an append.
            tm3_aggiungi_tratto(ptpa)
            Return
        End If
        '
        For i = tm2_ntri(ptpa) To ptra + 1 Step -1
            ' Segments ptra..ntri-1 shift up one slot, top down. Slot ptra then receives a new
            ' default segment (height 50, IRS) instead of a copy of its neighbour.
            tm2_trih(ptpa, i) = tm2_trih(ptpa, i - 1)
            tm2_trit(ptpa, i) = tm2_trit(ptpa, i - 1)
        Next
        '
        tm2_trih(ptpa, ptra) = 50
        tm2_trit(ptpa, ptra) = TipoIniezioneMicropalo.IniezioneIRS
        tm2_ntri(ptpa) += 1
        '
    End Sub
    '
    ' ***************************************************** tm3_elimina_tratto_ ***
    Friend Sub tm3_elimina_tratto(ptpa As Integer, ptra As Integer)
        '
        For i = ptra To tm2_ntri(ptpa) - 2
            ' The sequence is shift down, clear the freed last slot, then decrement; removing the
            ' only segment leaves the count at 0.
            tm2_trih(ptpa, i) = tm2_trih(ptpa, i + 1)
            tm2_trit(ptpa, i) = tm2_trit(ptpa, i + 1)
        Next
        tm3_azzera_tratto(ptpa, tm2_ntri(ptpa) - 1)
        tm2_ntri(ptpa) -= 1
        '
    End Sub
    '
    ' ***************************************************** tm3_tratto_da_s_ ***
    Friend Function tm3_tratto_da_s_(ptpa As Integer, _
                                     s As OmniaIS.MatCoordLim) As Integer
        Dim q0, q1 As Double
        ' This delegates to the overload that also returns the segment ends through two ByRef
        ' quotes, discards q0 and q1, and returns only the segment index for s.
        Return tm3_tratto_da_s_(ptpa, s, q0, q1)
    End Function
    '
End Class
