' Computes geometry and mechanical quantities for two families of piles stored in shared per-pile
' arrays: tm2_* arrays describe piles split into injected segments, and tv2_* arrays describe
' piles split into conci that may carry a spiral and a tip. For the tm family, a coordinate is
' mapped to its segment, and that segment feeds material type, embedded length, weight and
' homogenised elastic section data. For the tv family, the code keeps a list of piles and their
' conci (add, insert, delete, swap, copy, compare, search) and derives length, volume, weight,
' representative diameters and anti-spalling positions. The counters tv2_nro and tv2_connro must
' stay in step with the arrays, so every edit routine shifts entries and clears the freed slot
' before changing the count. The two families stack their segments in opposite directions.
Imports OmniaIS
Partial Friend Class DBPalificate

#Region "Localizzazione sezioni"

    ''' <summary>Verifica se la coordinata è interna ad un tratto o coincidente con una giunzione</summary>
    ''' <param name="ptpa">Numero micropalo</param>
    ''' <param name="s">Coordinata della sezione</param>
    ''' <param name="s0">Estremo superiore del tratto</param>
    ''' <param name="s1">Estremo inferiore del tratto</param>
    ''' <returns>Numero tratto (s0 e s1 son ascisse dall'alto, la numerazione è dall'alto)</returns>
    ''' <remarks>Se la coordinata non ricade in un tratto regolare, restituisce un valore negativo</remarks>
    Friend Function tm3_tratto_da_s_(ByVal ptpa As Integer, ByVal s As MatCoordLim, ByRef s0 As Double, ByRef s1 As Double) As Integer
        ' With no segments, the whole pile from 0 to tm2_lun is returned as the range, and -1 says
        ' that no regular segment applies.
        If tm2_ntri(ptpa) <= 0 Then
            s0 = 0
            s1 = tm2_lun(ptpa)
            Return -1
        End If
        ' Segments are laid downward from tm2_lun. Segment i1 spans (s0, s1), where s1 is the
        ' previous lower bound. Example: length 10 with heights 4 and 6 gives segment 0 = (6,10)
        ' and segment 1 = (0,6).
        s0 = tm2_lun(ptpa)
        s1 = tm2_lun(ptpa)
        For i1 As Integer = 0 To tm2_ntri(ptpa) - 1
            s1 = s0
            s0 -= tm2_trih(ptpa, i1)
            If s.Coordinata > s0 AndAlso s.Coordinata < s1 Then Return i1
            ' A coordinate on a junction is resolved by its Posizione. InfImm on the upper bound
            ' moves to segment i1-1 and recomputes the bounds. At the very top (i1 = 0) there is
            ' no such segment, so -1 is returned.
            If s.Coordinata = s1 Then
                If s.Posizione = MatCoordLim.TipoPosizione.InfImm Then
                    If i1 = 0 Then Return -1
                    s0 = s1
                    s1 += tm2_trih(ptpa, i1 - 1)
                    Return i1 - 1
                Else
                    Return i1
                End If
            End If
            ' Example: with heights 4 and 6, s = 6 with SupImm returns segment 1 with bounds
            ' (0,6), and any other Posizione returns segment 0. SupImm on the lowest segment's
            ' lower bound gives -1.
            If s.Coordinata = s0 Then
                If s.Posizione = MatCoordLim.TipoPosizione.SupImm Then
                    If i1 = tm2_ntri(ptpa) - 1 Then Return -1
                    s1 = s0
                    s0 = s1 - tm2_trih(ptpa, i1 + 1)
                    Return i1 + 1
                Else
                    Return i1
                End If
            End If
        Next
        ' Coordinates above tm2_lun or below the last segment end here, and the leftover span from
        ' 0 to the last lower bound is reported.
        s1 = s0
        s0 = 0
        Return -1
    End Function
    ''' <summary>Restituisce il numero dei tratti di quota nulla tra testa e s</summary>
    ''' <param name="ptpa">Numero micropalo</param>
    ''' <returns>numero di tratti alti di quota nulla</returns>
    Friend Function tm3_numero_quote_tratti_(ByVal ptpa As Integer) As Integer
        ' Counts how many segments, taken from index 0, are needed for their cumulative height to
        ' reach the embedded length.
        If tm2_ntri(ptpa) <= 0 Then Return 0
        Dim nquotetratti As Integer
        Dim quotaini As Double
        Dim alt As Double

        quotaini = tm3_lunghezza_interra_(ptpa)
        alt = 0.0
        nquotetratti = 0
        For i1 As Integer = 0 To tm2_ntri(ptpa) - 1 Step 1
            ' Example: embedded length 5 with heights 4 and 6 gives 2. The count is 1 with 4
            ' accumulated and then 2 with 10, when the loop ends. An embedded length of 0 gives 0.
            If alt >= quotaini Then Return nquotetratti
            alt += tm2_trih(ptpa, i1)
            nquotetratti += 1
        Next

        Return nquotetratti
    End Function
    ''' <summary>Restituisce l'ascissa del tratto i-esimo</summary>
    ''' <param name="ptpa">Numero micropalo</param>
    ''' <param name="i">Numero di tratto: 0 corrisponde al superiore</param>
    ''' <returns>Ascissa del tratto i-esimo</returns>
    Friend Function tm3_quota_tratto_(ByVal ptpa As Integer, ByVal i As Integer) As Double
        ' Out-of-range indices and piles without segments return 0.0, which is the same value as a
        ' genuine result at the bottom of the embedded length.
        Dim nt As Integer = tm3_numero_quote_tratti_(ptpa)
        If nt <= 0 Then Return 0.0
        If i < 0 OrElse i > nt - 1 Then Return 0.0
        ' The index is reversed, and the heights of segments 0..i are subtracted from the embedded
        ' length. Example: embedded 10, heights 4 and 6: i = 0 gives 10-4-6 = 0, and i = 1 gives
        ' 10-4 = 6.
        i = nt - 1 - i
        Dim quotatestatratti As Double
        quotatestatratti = tm3_lunghezza_interra_(ptpa)
        For i1 As Integer = 0 To i Step 1
            quotatestatratti -= tm2_trih(ptpa, i1)
        Next
        Return quotatestatratti
    End Function
#End Region
#Region "Grandezze meccaniche"
    Friend Function tm3_lunghezza_interra_(ByVal ptpa As Integer) As Double
        ' Total length minus tm2_lta, clamped at zero so that a tm2_lta longer than the pile never
        ' yields a negative length.
        Return Math.Max(tm2_lun(ptpa) - tm2_lta(ptpa), 0)
    End Function
    Friend Function tm3_volume_(ByVal ptpa As Integer) As Double
        Dim sp As Double
        ' Full circular section of diameter tm2_dpr times the total length; the segments and the
        ' inner diameters play no part here.
        sp = 0.25 * Math.PI * tm2_dpr(ptpa) * tm2_dpr(ptpa)
        Return sp * tm2_lun(ptpa)
    End Function
    ''' <summary>Peso del micropalo</summary>
    ''' <param name="ptpa">Numero micropalo</param>
    ''' <param name="ltot">Se True, considera la lunghezza totale del micropalo
    ''' Se False, quella interrata, escludendo la parte emergente dalla quota di sbancamento</param>
    ''' <returns>Peso del palo</returns>
    Friend Function tm3_peso_(ByVal ptpa As Integer, ByVal ltot As Boolean) As Double
        Dim se As Double
        Dim aiu As Double, aru As Double
        Dim p As Double

        ' Three concentric areas are built. After the subtractions, aiu is the disc of tm2_din,
        ' aru is the ring from tm2_din to tm2_des, and se is the ring from tm2_des to tm2_dpr. All
        ' three are non-negative only when din <= des <= dpr.
        aiu = 0.25 * Math.PI * tm2_din(ptpa) * tm2_din(ptpa)
        aru = 0.25 * Math.PI * tm2_des(ptpa) * tm2_des(ptpa)
        se = 0.25 * Math.PI * tm2_dpr(ptpa) * tm2_dpr(ptpa)
        se -= aru
        aru -= aiu

        ' Weight per unit length: the inner disc and the outer ring use the concrete unit weight,
        ' and the middle ring uses the steel unit weight.
        p = (aiu + se) * no3_cls_tm_pesovol_(ptpa) +
            aru * no3_acc_tm_pesovol_(ptpa)
        If ltot Then
            Return p * tm2_lun(ptpa)
        Else
            Return p * tm3_lunghezza_interra_(ptpa)
        End If
    End Function
    ''' <summary>Tipo di materiale che determina la resistenza</summary>
    ''' <param name="s">Coordinata o limite</param>
    Friend Function tm3_matattr_(ByVal ptpa As Integer, ByVal s As MatCoordLim) As Geo.TipoMatAttrito
        Dim tin As TipoIniezioneMicropalo
        Dim i1 As Integer
        ' The pile-wide injection type tm2_tinr is the default. It is replaced by the segment's
        ' own type only when the coordinate falls inside a segment (non-negative index). IGU and
        ' IRS map to their own friction materials, and every other type maps to Trafila.
        tin = tm2_tinr(ptpa)
        i1 = tm3_tratto_da_s_(ptpa, s)
        If i1 >= 0 Then tin = tm2_trit(ptpa, i1)
        Select Case tin
            Case TipoIniezioneMicropalo.IniezioneIGU
                Return Geo.TipoMatAttrito.IniezIGU
            Case TipoIniezioneMicropalo.IniezioneIRS
                Return Geo.TipoMatAttrito.IniezIRS
            Case Else
                Return Geo.TipoMatAttrito.Trafila
        End Select

    End Function
    ''' <summary>Restituisce le grandezze della sezione utili ad un calcolo elastico lineare</summary>
    ''' <param name="ptpa">Numero micropalo</param>
    ''' <param name="s">Coordinata della sezione</param>
    ''' <param name="model">Modulo elastico del materiale del palo</param>
    ''' <param name="modg">Modulo elastico tangenziale del materiale del palo</param>
    ''' <param name="area">Area della sezione</param>
    ''' <param name="jx">Momento d'inerzia rispetto ad asse X orizzontale</param>
    ''' <param name="jy">Momento d'inerzia rispetto ad asse Y orizzontale</param>
    ''' <param name="jz">Momento d'inerzia rispetto ad asse Z verticale</param>
    ''' <returns>True se il calcolo elastico lineare è utilizzabile (Es sez cava ossia con diametro interno -> 0)</returns>
    Friend Function tm3_sez_dati_elastici_(ByVal ptpa As Integer, ByVal s As MatCoordLim,
                                           ByRef model As Double, ByRef modg As Double,
                                           ByRef area As Double, ByRef jx As Double, ByRef jy As Double, ByRef jz As Double) As Boolean
        ' The section is only computed for a real hollow tube, with 0 < din < des; any other input
        ' returns False and leaves the ByRef outputs untouched.
        If tm2_din(ptpa) <= 0 OrElse tm2_des(ptpa) <= 0 OrElse tm2_des(ptpa) <= tm2_din(ptpa) Then Return False

        model = no3_acc_tm_E_(ptpa)
        modg = no3_acc_tm_G_(ptpa)
        ' Homogenisation ratio. The concrete parts count as nc times their area, so with a
        ' concrete modulus one seventh of the steel modulus, each concrete mm² contributes one
        ' seventh.
        Dim nc As Double = no3_cls_tm_Ecm_(ptpa) / no3_acc_tm_E_(ptpa)
        Dim ai As Double, ac As Double, ae As Double
        Dim ji As Double, jc As Double, je As Double

        ac = G2d.AreaCorona(tm2_din(ptpa), tm2_des(ptpa))
        ' tm2_prmi and tm2_prme scale the core disc and the outer ring by plain multiplication, so
        ' 0 drops that part and 1 includes it fully.
        ae = tm2_prmi(ptpa) * G2d.AreaCerchio(tm2_din(ptpa))
        ai = tm2_prme(ptpa) * G2d.AreaCorona(tm2_des(ptpa), tm2_dpr(ptpa))

        jc = G2d.MomJCorona(tm2_din(ptpa), tm2_des(ptpa))
        je = tm2_prmi(ptpa) * G2d.MomJCerchio(tm2_din(ptpa))
        ji = tm2_prme(ptpa) * G2d.MomJCorona(tm2_des(ptpa), tm2_dpr(ptpa))

        area = ac + nc * (ae + ai)
        jx = jc + nc * (je + ji)
        ' The section is circular, so both horizontal inertias are equal, and the polar inertia
        ' about the vertical axis is their sum (perpendicular axis theorem).
        jy = jx
        jz = jx + jy


        Return True
    End Function
    ''' <summary>Estremi in z locale</summary>
    ''' <param name="ptpa">Numero micropalo</param>
    ''' <param name="ptra">Palo interrato solo fino al tratto selezionato compreso (numerazione dall'alto)</param>
    ''' <param name="z0">Estremo superiore alto</param>
    ''' <param name="z1">Estremo inferiore basso</param>
    ''' <returns>True se Ok</returns>
    Friend Function tm3_estremi_z(ByVal ptpa As Integer, ByVal ptra As Integer, ByRef z0 As Double, ByRef z1 As Double) As Boolean
        ' Local z has its origin at the top of the embedded length and is negative below it.
        ' Segment heights are stacked upward from the bottom at -embedded length, starting with
        ' segment 0.
        z1 = -tm3_lunghezza_interra_(ptpa)

        z0 = z1 + tm2_trih(ptpa, 0)
        ' Example: embedded 10, heights 4 and 6. ptra = 0 gives (-10,-6), and ptra = 1 gives
        ' (-6,0).
        For i1 As Integer = 1 To ptra Step 1
            z1 = z0
            z0 = z0 + tm2_trih(ptpa, i1)
        Next
        ' A segment lying entirely at or above z = 0 is rejected, and one that crosses 0 is
        ' clipped so that only its buried part is reported.
        If z1 >= 0 Then Return False
        z0 = Math.Min(z0, 0)
        Return True
    End Function
#End Region
#Region "gestione dati TREFOLI"
    Friend Sub tv3_azzera_palo(ByVal ind As Integer)
        tv2_desc(ind) = String.Empty ' per controllo su creazione palo con presenza di descr.
        tv2_lta(ind) = 0
        tv2_pth(ind) = 0
        tv2_ptl(ind) = 0
        tv2_pts(ind) = 0
        tv2_connro(ind) = 0
        ' Conci 0..20 are cleared regardless of tv2_connro, so the per-pile concio arrays must
        ' hold at least 21 entries.
        For ic As Integer = 0 To 20
            tv3_azzera_concio(ind, ic)
        Next
        tv2_rcs(ind) = False
        tv2_cls(ind) = 0
    End Sub
    Friend Sub tv3_predef_palo(ByVal ind As Integer)
        tv2_desc(ind) = String.Empty ' per controllo su creazione palo con presenza di descr.
        tv2_lta(ind) = 0
        ' A new pile gets tip data and two conci from the global parameters in ParGlo(0). Concio 0
        ' has zero pitch and thickness, so tv3_concio_ha_spira_ treats it as having no spiral.
        ' Concio 1 takes its spiral data from the parameters.
        tv2_pth(ind) = g_dp.ParGlo(0).ParDouble(106)
        tv2_ptl(ind) = g_dp.ParGlo(0).ParDouble(107)
        tv2_pts(ind) = g_dp.ParGlo(0).ParDouble(108)
        tv2_connro(ind) = 2
        tv2_conh(ind, 0) = g_dp.ParGlo(0).ParDouble(99)
        tv2_condi(ind, 0) = g_dp.ParGlo(0).ParDouble(101)
        tv2_conde(ind, 0) = g_dp.ParGlo(0).ParDouble(102)
        tv2_conds(ind, 0) = g_dp.ParGlo(0).ParDouble(102)
        tv2_conps(ind, 0) = 0
        tv2_conssi(ind, 0) = 0
        tv2_consse(ind, 0) = 0
        tv2_conacc(ind, 0) = 0
        tv2_conacs(ind, 0) = 0
        tv2_conh(ind, 1) = g_dp.ParGlo(0).ParDouble(100)
        tv2_condi(ind, 1) = g_dp.ParGlo(0).ParDouble(101)
        tv2_conde(ind, 1) = g_dp.ParGlo(0).ParDouble(102)
        tv2_conds(ind, 1) = g_dp.ParGlo(0).ParDouble(103)
        tv2_conps(ind, 1) = g_dp.ParGlo(0).ParDouble(104)
        tv2_conssi(ind, 1) = g_dp.ParGlo(0).ParDouble(105)
        tv2_consse(ind, 1) = g_dp.ParGlo(0).ParDouble(105)
        tv2_conacc(ind, 1) = 0
        tv2_conacs(ind, 1) = 0
        tv2_rcs(ind) = False
        tv2_cls(ind) = 0
    End Sub
    Friend Sub tv3_aggiungi_palo()
        ' Defaults are written into slot tv2_nro before the counter is incremented, so that slot
        ' must already exist in the arrays.
        tv3_predef_palo(tv2_nro)
        tv2_nro += 1
    End Sub
    Friend Sub tv3_copia_palo(ByVal punori As Integer, ByVal pundest As Integer)
        tv2_desc(pundest) = tv2_desc(punori)
        tv2_lta(pundest) = tv2_lta(punori)
        tv2_pth(pundest) = tv2_pth(punori)
        tv2_ptl(pundest) = tv2_ptl(punori)
        tv2_pts(pundest) = tv2_pts(punori)
        tv2_connro(pundest) = tv2_connro(punori)
        ' Only the source's active conci are copied; destination conci at or beyond
        ' tv2_connro(punori) keep their old values.
        For i1 As Integer = 0 To tv2_connro(punori) - 1
            tv2_conh(pundest, i1) = tv2_conh(punori, i1)
            tv2_condi(pundest, i1) = tv2_condi(punori, i1)
            tv2_conde(pundest, i1) = tv2_conde(punori, i1)
            tv2_conds(pundest, i1) = tv2_conds(punori, i1)
            tv2_conps(pundest, i1) = tv2_conps(punori, i1)
            tv2_conssi(pundest, i1) = tv2_conssi(punori, i1)
            tv2_consse(pundest, i1) = tv2_consse(punori, i1)
            tv2_conacc(pundest, i1) = tv2_conacc(punori, i1)
            tv2_conacs(pundest, i1) = tv2_conacs(punori, i1)
        Next
        tv2_rcs(pundest) = tv2_rcs(punori)
        tv2_cls(pundest) = tv2_cls(punori)
    End Sub
    ''' <summary>
    ''' The description is not compared. Scalar fields and the integer fields conacc/conacs must
    ''' match exactly, while the concio dimensions only need to agree within toll (default 0,
    ''' meaning exact).
    ''' </summary>
    Friend Function tv3_uguale_palo_(ByVal ipa0 As Integer, ByVal ipa1 As Integer, Optional ByVal toll As Double = 0) As Boolean

        If tv2_lta(ipa0) <> tv2_lta(ipa1) Then Return False
        If tv2_pth(ipa0) <> tv2_pth(ipa1) Then Return False
        If tv2_ptl(ipa0) <> tv2_ptl(ipa1) Then Return False
        If tv2_pts(ipa0) <> tv2_pts(ipa1) Then Return False
        If tv2_connro(ipa0) <> tv2_connro(ipa1) Then Return False
        For i1 As Integer = 0 To tv2_connro(ipa0) - 1
            If Math.Abs(tv2_conh(ipa0, i1) - tv2_conh(ipa1, i1)) > toll Then Return False
            If Math.Abs(tv2_condi(ipa0, i1) - tv2_condi(ipa1, i1)) > toll Then Return False
            If Math.Abs(tv2_conde(ipa0, i1) - tv2_conde(ipa1, i1)) > toll Then Return False
            If Math.Abs(tv2_conds(ipa0, i1) - tv2_conds(ipa1, i1)) > toll Then Return False
            If Math.Abs(tv2_conps(ipa0, i1) - tv2_conps(ipa1, i1)) > toll Then Return False
            If Math.Abs(tv2_conssi(ipa0, i1) - tv2_conssi(ipa1, i1)) > toll Then Return False
            If Math.Abs(tv2_consse(ipa0, i1) - tv2_consse(ipa1, i1)) > toll Then Return False
            If tv2_conacc(ipa0, i1) <> tv2_conacc(ipa1, i1) Then Return False
            If tv2_conacs(ipa0, i1) <> tv2_conacs(ipa1, i1) Then Return False
        Next
        If tv2_rcs(ipa0) <> tv2_rcs(ipa1) Then Return False
        If tv2_cls(ipa0) <> tv2_cls(ipa1) Then Return False
        Return True
    End Function
    Friend Sub tv3_elimina_palo(ByVal ipa As Integer)
        ' Each pile after ipa moves down one slot. The last slot is then cleared and the count is
        ' reduced, so indices of later piles shift by one.
        For i1 As Integer = ipa To tv2_nro - 1
            tv3_copia_palo(i1 + 1, i1)
        Next
        tv3_azzera_palo(tv2_nro - 1)
        tv2_nro -= 1
    End Sub
    Friend Sub tv3_svuota_pali()
        ' After clearing, one default pile is added, so the list is left with tv2_nro = 1 rather
        ' than empty.
        For i1 As Integer = 0 To tv2_nro - 1
            tv3_azzera_palo(i1)
        Next
        tv2_nro = 0
        tv3_aggiungi_palo()
    End Sub

    Friend Function tv3_trova_palo_(ByVal connro As Integer, ByVal luntot As Double,
                                    ByVal din As Double, ByVal des As Double, ByVal dsp As Double, ByVal psp As Double,
                                    Optional ByVal toll As Double = 0) As Integer
        For i1 As Integer = 0 To tv2_nro - 1
            Dim l As Double
            Dim trovato As Boolean
            ' The match uses the conci length only, excluding tv2_lta and the tip. A pile must
            ' also have the same concio count, and every concio must match din and des within
            ' toll.
            l = tv3_lunghezza_(i1, False, False)
            If Math.Abs(luntot - l) > toll Then Continue For
            If connro = tv2_connro(i1) Then
                trovato = True
                For ic As Integer = 0 To connro - 1
                    If Math.Abs(din - tv2_condi(i1, ic)) > toll Then
                        trovato = False
                    ElseIf Math.Abs(des - tv2_conde(i1, ic)) > toll Then
                        trovato = False
                    ElseIf tv3_concio_ha_spira_(i1, ic) Then
                        If Math.Abs(dsp - tv2_conds(i1, ic)) > toll Then
                            trovato = False
                        ElseIf Math.Abs(psp - tv2_conps(i1, ic)) > toll Then
                            trovato = False
                        End If
                    End If
                Next
                If Not trovato Then Continue For
                ' Trovato palo uguale
                Return i1
            End If
        Next
        Return -1
    End Function

    Friend Sub tv3_azzera_concio(ByVal ptpa As Integer, ByVal ind As Integer)
        tv2_conh(ptpa, ind) = 0
        tv2_condi(ptpa, ind) = 0
        tv2_conde(ptpa, ind) = 0
        tv2_conds(ptpa, ind) = 0
        tv2_conps(ptpa, ind) = 0
        tv2_conssi(ptpa, ind) = 0
        tv2_consse(ptpa, ind) = 0
        tv2_conacc(ptpa, ind) = 0
        tv2_conacs(ptpa, ind) = 0
    End Sub
    Friend Sub tv3_aggiungi_concio(ByVal ptpa As Integer, Optional ByVal alt As Double = 400)
        ' Appends at index tv2_connro with height alt (default 400) and default diameters. The
        ' spiral diameter is set equal to the external diameter, so the new concio has no spiral.
        tv2_conh(ptpa, tv2_connro(ptpa)) = alt
        tv2_condi(ptpa, tv2_connro(ptpa)) = g_dp.ParGlo(0).ParDouble(101)
        tv2_conde(ptpa, tv2_connro(ptpa)) = g_dp.ParGlo(0).ParDouble(102)
        tv2_conds(ptpa, tv2_connro(ptpa)) = g_dp.ParGlo(0).ParDouble(102)
        tv2_conps(ptpa, tv2_connro(ptpa)) = 0
        tv2_conssi(ptpa, tv2_connro(ptpa)) = 0
        tv2_consse(ptpa, tv2_connro(ptpa)) = 0
        tv2_conacc(ptpa, tv2_connro(ptpa)) = 0
        tv2_conacs(ptpa, tv2_connro(ptpa)) = 0
        tv2_connro(ptpa) += 1
    End Sub
    Friend Sub tv3_inserisci_concio(ByVal ptpa As Integer, ByVal pconc As Integer, Optional ByVal alt As Double = 400)
        ' Entries are moved from the top down so that none is overwritten before it is copied.
        ' Example: 3 conci, pconc 1: slot 3 takes 2, slot 2 takes 1, then slot 1 is reinitialised
        ' and the count becomes 4.
        For ic As Integer = tv2_connro(ptpa) To pconc + 1 Step -1
            tv2_conh(ptpa, ic) = tv2_conh(ptpa, ic - 1)
            tv2_condi(ptpa, ic) = tv2_condi(ptpa, ic - 1)
            tv2_conde(ptpa, ic) = tv2_conde(ptpa, ic - 1)
            tv2_conds(ptpa, ic) = tv2_conds(ptpa, ic - 1)
            tv2_conps(ptpa, ic) = tv2_conps(ptpa, ic - 1)
            tv2_conssi(ptpa, ic) = tv2_conssi(ptpa, ic - 1)
            tv2_consse(ptpa, ic) = tv2_consse(ptpa, ic - 1)
            tv2_conacc(ptpa, ic) = tv2_conacc(ptpa, ic - 1)
            tv2_conacs(ptpa, ic) = tv2_conacs(ptpa, ic - 1)
        Next
        ' The inserted concio gets the same defaults as tv3_aggiungi_concio.
        tv2_conh(ptpa, pconc) = alt
        tv2_condi(ptpa, pconc) = g_dp.ParGlo(0).ParDouble(101)
        tv2_conde(ptpa, pconc) = g_dp.ParGlo(0).ParDouble(102)
        tv2_conds(ptpa, pconc) = g_dp.ParGlo(0).ParDouble(102)
        tv2_conps(ptpa, pconc) = 0
        tv2_conssi(ptpa, pconc) = 0
        tv2_consse(ptpa, pconc) = 0
        tv2_conacc(ptpa, pconc) = 0
        tv2_conacs(ptpa, pconc) = 0
        tv2_connro(ptpa) += 1
    End Sub
    Friend Sub tv3_elimina_concio(ByVal ptpa As Integer, ByVal pconc As Integer)
        ' Later conci move down one slot; the last active slot is then zeroed before the count is
        ' decremented.
        For ic As Integer = pconc To tv2_connro(ptpa) - 2
            tv2_conh(ptpa, ic) = tv2_conh(ptpa, ic + 1)
            tv2_condi(ptpa, ic) = tv2_condi(ptpa, ic + 1)
            tv2_conde(ptpa, ic) = tv2_conde(ptpa, ic + 1)
            tv2_conds(ptpa, ic) = tv2_conds(ptpa, ic + 1)
            tv2_conps(ptpa, ic) = tv2_conps(ptpa, ic + 1)
            tv2_conssi(ptpa, ic) = tv2_conssi(ptpa, ic + 1)
            tv2_consse(ptpa, ic) = tv2_consse(ptpa, ic + 1)
            tv2_conacc(ptpa, ic) = tv2_conacc(ptpa, ic + 1)
            tv2_conacs(ptpa, ic) = tv2_conacs(ptpa, ic + 1)
        Next
        tv3_azzera_concio(ptpa, tv2_connro(ptpa) - 1)
        tv2_connro(ptpa) -= 1
    End Sub
    Friend Sub tv3_scambia_conci(ByVal ptpa As Integer, ByVal pconc0 As Integer, ByVal pconc1 As Integer)
        Dim dtmp As Double
        Dim atmp As Integer

        dtmp = tv2_conh(ptpa, pconc0)
        tv2_conh(ptpa, pconc0) = tv2_conh(ptpa, pconc1)
        tv2_conh(ptpa, pconc1) = dtmp

        dtmp = tv2_condi(ptpa, pconc0)
        tv2_condi(ptpa, pconc0) = tv2_condi(ptpa, pconc1)
        tv2_condi(ptpa, pconc1) = dtmp

        dtmp = tv2_conde(ptpa, pconc0)
        tv2_conde(ptpa, pconc0) = tv2_conde(ptpa, pconc1)
        tv2_conde(ptpa, pconc1) = dtmp

        dtmp = tv2_conds(ptpa, pconc0)
        tv2_conds(ptpa, pconc0) = tv2_conds(ptpa, pconc1)
        tv2_conds(ptpa, pconc1) = dtmp

        dtmp = tv2_conps(ptpa, pconc0)
        tv2_conps(ptpa, pconc0) = tv2_conps(ptpa, pconc1)
        tv2_conps(ptpa, pconc1) = dtmp

        dtmp = tv2_conssi(ptpa, pconc0)
        tv2_conssi(ptpa, pconc0) = tv2_conssi(ptpa, pconc1)
        tv2_conssi(ptpa, pconc1) = dtmp

        dtmp = tv2_consse(ptpa, pconc0)
        tv2_consse(ptpa, pconc0) = tv2_consse(ptpa, pconc1)
        tv2_consse(ptpa, pconc1) = dtmp

        ' conacc and conacs are swapped through an Integer temporary, while the other seven fields
        ' use a Double one.
        atmp = tv2_conacc(ptpa, pconc0)
        tv2_conacc(ptpa, pconc0) = tv2_conacc(ptpa, pconc1)
        tv2_conacc(ptpa, pconc1) = atmp

        atmp = tv2_conacs(ptpa, pconc0)
        tv2_conacs(ptpa, pconc0) = tv2_conacs(ptpa, pconc1)
        tv2_conacs(ptpa, pconc1) = atmp

    End Sub
    Friend Function tv3_campo_da_s_(ByVal ptpa As Integer, ByVal s As MatCoordLim) As Integer
        Dim s0 As Double, s1 As Double
        ' Convenience overload that discards the concio bounds.
        Return tv3_campo_da_s_(ptpa, s, s0, s1)
    End Function
    Friend Function tv3_campo_da_s_(ByVal ptpa As Integer, ByVal s As MatCoordLim, ByRef s0 As Double, ByRef s1 As Double) As Integer
        s0 = 0.0
        s1 = 0.0
        If tv2_connro(ptpa) <= 0 Then Return -1
        ' Conci are stacked upward from 0, so concio i1 spans (s0, s1) with s1 the running sum of
        ' heights. Example: heights 400 and 300 give 0 = (0,400) and 1 = (400,700).
        For i1 As Integer = 0 To tv2_connro(ptpa) - 1
            s0 = s1
            s1 += tv2_conh(ptpa, i1)
            If s.Coordinata > s0 AndAlso s.Coordinata < s1 Then Return i1
            If s.Coordinata = s1 Then
                ' On an upper bound, InfImm selects the next concio, which starts there. Example:
                ' s = 400 with InfImm returns 1 with bounds (400,700); otherwise it returns 0. The
                ' top of the last concio with InfImm gives -1.
                If s.Posizione = MatCoordLim.TipoPosizione.InfImm Then
                    If i1 = tv2_connro(ptpa) - 1 Then Return -1
                    s0 = s1
                    s1 += tv2_conh(ptpa, i1 + 1)
                    Return i1 + 1
                Else
                    Return i1
                End If
            End If
            ' Every lower bound after the first equals the previous upper bound, which was already
            ' handled above, so this branch is reached only for s = 0 on concio 0. There, SupImm
            ' yields -1.
            If s.Coordinata = s0 Then
                If s.Posizione = MatCoordLim.TipoPosizione.SupImm Then
                    If i1 = 0 Then Return -1
                    s1 = s0
                    s0 = s1 - tv2_conh(ptpa, i1 - 1)
                    Return i1 - 1
                Else
                    Return i1
                End If
            End If
        Next
        s0 = 0
        s1 = 0
        Return -1
    End Function

    Friend Function tv3_lunghezza_(ByVal ptpa As Integer, ByVal cta As Boolean, ByVal cpt As Boolean) As Double
        Dim l As Double
        l = 0
        For i1 As Integer = 0 To tv2_connro(ptpa) - 1
            l += tv2_conh(ptpa, i1)
        Next
        ' cta adds the tv2_lta length. cpt adds the tip height, but only when tv3_ha_punta_
        ' accepts the tip.
        If cta Then l += tv2_lta(ptpa)
        If cpt AndAlso tv3_ha_punta_(ptpa) Then l += tv2_pth(ptpa)
        Return l
    End Function
    Friend Function tv3_diametro_max_(ByVal ptpa As Integer) As Double
        Dim dm As Double
        ' Starts from concio 0's spiral diameter and keeps the largest tv2_conds over the active
        ' conci.
        dm = tv2_conds(ptpa, 0)
        For i1 As Integer = 1 To tv2_connro(ptpa) - 1
            dm = Math.Max(dm, tv2_conds(ptpa, i1))
        Next
        Return dm
    End Function
    Friend Function tv3_ha_punta_(ByVal ptpa As Integer) As Boolean
        ' A tip counts only when all three of its dimensions are positive.
        If tv2_pth(ptpa) <= 0 Then Return False
        If tv2_ptl(ptpa) <= 0 Then Return False
        If tv2_pts(ptpa) <= 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' A screw pile has a spiral when at least one of its segments has one.
    ''' </summary>
    Friend Function tv3_ha_spira_(ByVal ptpa As Integer) As Boolean
        For i As Integer = 0 To tv2_connro(ptpa) - 1
            If tv3_concio_ha_spira_(ptpa, i) Then Return True
        Next
        Return False
    End Function
    Friend Function tv3_concio_ha_spira_(ByVal ptpa As Integer, ByVal pconc As Integer) As Boolean
        ' A spiral needs a spiral diameter larger than the external one, a positive pitch, and
        ' thicknesses with conssi > 0 and conssi >= consse >= 0. A zeroed concio fails the first
        ' test.
        If tv2_conds(ptpa, pconc) <= tv2_conde(ptpa, pconc) Then Return False
        If tv2_conps(ptpa, pconc) <= 0 Then Return False
        If tv2_conssi(ptpa, pconc) <= 0 Then Return False
        If tv2_conssi(ptpa, pconc) < tv2_consse(ptpa, pconc) Then Return False
        If tv2_consse(ptpa, pconc) < 0 Then Return False
        Return True
    End Function
    Friend Function tv3_volume_(ByVal ptpa As Integer) As Double
        Dim sp As Double, se As Double
        Dim v As Double
        Dim pti As Double
        v = 0
        For i1 As Integer = 0 To tv2_connro(ptpa) - 1
            ' Each concio is taken as a solid cylinder of its external diameter, and the inner
            ' diameter is ignored here.
            sp = 0.25 * Math.PI * tv2_conde(ptpa, i1) * tv2_conde(ptpa, i1)
            se = 0
            If tv3_concio_ha_spira_(ptpa, i1) Then
                se = 0.25 * Math.PI * tv2_conds(ptpa, i1) * tv2_conds(ptpa, i1)
                se -= sp
                ' The spiral becomes an equivalent area per unit length: the annulus times the
                ' mean thickness divided by the pitch. Example: annulus 100, thicknesses 2 and 1,
                ' pitch 50 gives 100 × 1.5 / 50 = 3.
                se *= 0.5 * (tv2_conssi(ptpa, i1) + tv2_consse(ptpa, i1)) / tv2_conps(ptpa, i1)
            End If

            v += (sp + se) * tv2_conh(ptpa, i1)
        Next
        If tv3_ha_punta_(ptpa) Then
            ' The tip adds half the product of its three dimensions.
            pti = 0.5 * tv2_pth(ptpa) * tv2_ptl(ptpa) * tv2_pts(ptpa)
            v += pti
        End If

        Return v

    End Function
    ''' <summary>Peso del micropalo a trefoli</summary>
    ''' <param name="ptpa">Numero micropalo</param>
    ''' <param name="ltot">Se True, considera la lunghezza totale del micropalo
    ''' Se False, quella interrata, escludendo la parte emergente dalla quota di sbancamento</param>
    ''' <returns>Peso del palo</returns>
    Friend Function tv3_peso_(ByVal ptpa As Integer, ByVal ltot As Boolean) As Double
        Dim p As Double
        Dim psp As Double, pse As Double
        Dim pti As Double
        Dim pic As Double, pis As Double, pi As Double

        p = 0
        ' With ltot, the tv2_lta length is added using concio 0's tube ring and concio 0's steel
        ' unit weight. Without ltot, only that part is left out; all conci are still counted.
        If ltot AndAlso tv2_lta(ptpa) > 0 Then
            pti = 0.25 * Math.PI * tv2_condi(ptpa, 0) * tv2_condi(ptpa, 0)
            pse = 0.25 * Math.PI * tv2_conde(ptpa, 0) * tv2_conde(ptpa, 0)
            pse -= pti
            pis = no3_acc_tv_pesovol_(ptpa, 0)

            p += pse * tv2_lta(ptpa) * pis
        End If
        For i1 As Integer = 0 To tv2_connro(ptpa) - 1
            pti = 0.25 * Math.PI * tv2_condi(ptpa, i1) * tv2_condi(ptpa, i1)
            pse = 0.25 * Math.PI * tv2_conde(ptpa, i1) * tv2_conde(ptpa, i1)
            pis = 0
            If tv3_concio_ha_spira_(ptpa, i1) Then
                ' The spiral annulus is measured against the full external disc, so it must be
                ' computed before pse is reduced to the tube ring on the next step.
                pis = 0.25 * Math.PI * tv2_conds(ptpa, i1) * tv2_conds(ptpa, i1)
                pis -= pse
                pis *= 0.5 * (tv2_conssi(ptpa, i1) + tv2_consse(ptpa, i1)) / tv2_conps(ptpa, i1)
            End If

            pse -= pti

            pic = no3_acc_tv_pesovol_(ptpa, i1)
            p += (pse + pis) * tv2_conh(ptpa, i1) * pic

            ' When tv2_rcs is set, the inner core disc of each concio is filled with concrete at
            ' the concrete unit weight.
            If tv2_rcs(ptpa) Then
                pi = no3_cls_tv_pesovol_(ptpa)
                p += pti * tv2_conh(ptpa, i1) * pi
            End If

        Next
        If tv3_ha_punta_(ptpa) Then
            Dim pit As Double
            Dim vp As Double
            pit = 0.5 * tv2_pth(ptpa) * tv2_ptl(ptpa) * tv2_pts(ptpa)
            ' The tip is weighed with the steel unit weight of the last concio.
            vp = no3_acc_tv_pesovol_(ptpa, tv2_connro(ptpa) - 1)
            p += pit * vp
        End If

        Return p
    End Function
    Friend Function tv3_diametro_med_(ByVal ptpa As Integer) As Double
        Dim dmd As Double
        Dim sumh As Double
        dmd = 0
        sumh = 0
        ' Media pesata con le altezze concio
        For i1 As Integer = 0 To tv2_connro(ptpa) - 1
            ' Example: spiral diameter 300 over height 400 and 200 over height 600 gives (120000 +
            ' 120000) / 1000 = 240. With no height, the result is 0.
            dmd += tv2_conds(ptpa, i1) * tv2_conh(ptpa, i1)
            sumh += tv2_conh(ptpa, i1)
        Next
        If sumh <= 0 Then Return 0
        dmd /= sumh
        Return dmd
    End Function
    Friend Function tv3_diametro_qb_(ByVal ptpa As Integer) As Double
        ' The last concio's spiral diameter is used directly when there are fewer than two conci,
        ' when the factor ParGlo(2).ParDouble(37) is not positive, or when the last concio has its
        ' own spiral.
        If tv2_connro(ptpa) < 2 OrElse g_dp.ParGlo(2).ParDouble(37) <= 0 _
            OrElse tv3_concio_ha_spira_(ptpa, tv2_connro(ptpa) - 1) Then
            Return tv2_conds(ptpa, tv2_connro(ptpa) - 1)
        Else
            ' Ultimo concio senza spira
            Dim l As Double
            If tv3_concio_ha_spira_(ptpa, tv2_connro(ptpa) - 2) Then
                ' A plain last concio no longer than factor × the spiral diameter of the concio
                ' above still counts as that spiral. Example: factor 3 with spiral 300 gives a
                ' limit of 900, so a last concio of 800 returns 300, while one of 1000 returns its
                ' own external diameter.
                l = tv2_conds(ptpa, tv2_connro(ptpa) - 2) * g_dp.ParGlo(2).ParDouble(37)
                If tv2_conh(ptpa, tv2_connro(ptpa) - 1) <= l Then
                    Return tv2_conds(ptpa, tv2_connro(ptpa) - 2)
                End If
            End If
            Return tv2_conde(ptpa, tv2_connro(ptpa) - 1)
        End If
    End Function
    ''' <summary>Tipo di materiale che determina la resistenza</summary>
    ''' <param name="s">Coordinata o limite</param>
    Friend Function tv3_matattr_(ByVal ptpa As Integer, ByVal s As MatCoordLim) As Geo.TipoMatAttrito
        Dim i1 As Integer
        i1 = tv3_campo_da_s_(ptpa, s)
        ' Outside every concio, the result is Nessuno; otherwise the material depends only on
        ' whether that concio has a spiral.
        If i1 < 0 Then Return Geo.TipoMatAttrito.Nessuno
        If tv3_concio_ha_spira_(ptpa, i1) Then Return Geo.TipoMatAttrito.Trefoli
        Return Geo.TipoMatAttrito.Felci
    End Function

    ''' <summary>punta di riferimento per confronto diametro: incide sul numero barre cestelli scelto a norma RCC</summary>
    Friend Function tv3_diametro_qsc_(ByVal ptpa As Integer, ByVal s As MatCoordLim) As Double
        Dim i1 As Integer
        Dim s0 As Double, s1 As Double
        ' Returns the spiral diameter of the concio containing s, or 0 outside the pile. This is
        ' the same value as tv3_diametro_qst_ and tv3_diametro_pl_.
        i1 = tv3_campo_da_s_(ptpa, s, s0, s1)
        If i1 < 0 Then Return 0
        Return tv2_conds(ptpa, i1)
    End Function
    ''' <summary>punta di riferimento per confronto diametro del palo: incide sugli sforzi nel calcestruzzo in caso di verifiche a trazione ad elastico lineare</summary>
    Friend Function tv3_diametro_qst_(ByVal ptpa As Integer, ByVal s As MatCoordLim) As Double
        Dim i1 As Integer
        Dim s0 As Double, s1 As Double
        i1 = tv3_campo_da_s_(ptpa, s, s0, s1)
        If i1 < 0 Then Return 0
        Return tv2_conds(ptpa, i1)
    End Function
    ''' <summary>punta di riferimento per confronto diametro del palo: incide sulla resistenza a sfilamento</summary>
    Friend Function tv3_diametro_pl_(ByVal ptpa As Integer, ByVal s As MatCoordLim) As Double
        Dim i1 As Integer
        Dim s0 As Double, s1 As Double
        i1 = tv3_campo_da_s_(ptpa, s, s0, s1)
        If i1 < 0 Then Return 0
        Return tv2_conds(ptpa, i1)
    End Function
    ''' <summary>Numero delle armature anti-spalling</summary>
    ''' <param name="ppal">Numero del palo</param>
    ''' <returns>Numero delle armature anti-spalling</returns>
    Friend Function tv3_aac_num_(ByVal ppal As Integer) As Integer
        Dim inum As Integer
        inum = 0
        ' Counts spiral conci other than the last one, so a spiral on the last concio never adds a
        ' count.
        For i1 As Integer = 0 To tv2_connro(ppal) - 1
            If tv3_concio_ha_spira_(ppal, i1) AndAlso
                i1 < tv2_connro(ppal) - 1 Then
                ' Applies the same short-last-concio rule as tv3_diametro_qb_. Example: three
                ' spiral-free… conci where 0 and 1 have spirals and the last is plain and within
                ' the limit give 1, because counting stops at concio 1.
                If i1 = tv2_connro(ppal) - 2 AndAlso Not tv3_concio_ha_spira_(ppal, tv2_connro(ppal) - 1) Then
                    Dim dnp As Double
                    dnp = tv2_conds(ppal, tv2_connro(ppal) - 2) * g_dp.ParGlo(2).ParDouble(37)
                    If tv2_conh(ppal, tv2_connro(ppal) - 1) <= dnp Then Return inum
                End If

                inum += 1
            End If
        Next
        Return inum
    End Function
    ''' <summary>Posizione z della armatura anti-spalling</summary>
    ''' <param name="ppal">Numero del palo</param>
    ''' <returns>Coordinata z della armatura anti-spalling cercata</returns>
    Friend Function tv3_aac_z_(ByVal ppal As Integer, ByVal iaac As Integer) As Double
        Dim ic As Integer
        ' tv3_campo_da_aac_ maps the anti-spalling index to a concio; a negative result gives 0.
        ic = tv3_campo_da_aac_(ppal, iaac)
        If ic < 0 Then Return 0
        Dim val As Double
        val = 0
        ' Sums heights 0..ic, which is the upper bound of that concio in the upward stacking used
        ' by tv3_campo_da_s_. Example: heights 400 and 300 with ic = 0 give 400.
        For i1 As Integer = 0 To ic
            val += tv2_conh(ppal, i1)
        Next
        Return val
    End Function
#End Region
End Class
