' Draws one element, selected by `ppal` from a `DBPalificate`, into an `ICadDisegno`: its outline,
' its bars, its dimensions and its cross sections. `dis_prop_armatura_tg` is the driver. It makes
' sure the named layers and styles exist and picks one section height per segment. It then
' switches layers and calls the per-segment helpers in a fixed order. Everything is placed
' relative to `vtr`. Parameter-driven spacings from the global `g_dp.ParGlo(0)` are multiplied by
' `cst`. The `tv` helpers draw a length dimension and a circular section, and the `polisemispira`
' functions return polygons built along two given directions.
Imports OmniaIS


Partial Module Disegni

    ''' <summary>
    ''' Adds a dimension on the left of the element from depth `-tv3_lunghezza_` up to 0, plus a
    ''' second dimension stacked above it when `eo2_hstr` is positive; both use the same witness
    ''' offset `w0`.
    ''' </summary>
    Private Sub dis_prop_armatura_tv_quotepalo(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dis As ICadDisegno, _
                                               ByVal isttr_quo As Integer, _
                                               ByVal vtr As G2dVettore, ByVal cst As Double)
        Dim x As Double, y As Double
        ' Starts from the default text options and switches rounding to `EliminaDecimali` with
        ' default order 0, so the dimension texts carry no decimals.
        Dim ou As New UMis.OpzTesto : ou = UMis.OpzTesto.Predefinito
        With ou.OpzioniNumero
            .Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.EliminaDecimali
            .OrdinePredefinito = 0
        End With
        ' The offset of the dimension line from the left edge is the largest of three values: 0.75
        ' × max diameter, 50, and 2·ParDouble(69)·`cst`. Then 2·ParDouble(35)·`cst` is added.
        ' Example: diameter 60, ParDouble(69)=10, `cst`=1 gives max(45, 50, 20) = 50, and with
        ' ParDouble(35)=5 the offset becomes 60.
        x = 0.75 * db.tv3_diametro_max_(ppal)
        x = Math.Max(x, 50)
        x = Math.Max(x, 2 * g_dp.ParGlo(0).ParDouble(69) * cst)
        x += 2 * g_dp.ParGlo(0).ParDouble(35) * cst
        y = db.tv3_diametro_max_(ppal)
        Dim p0 As G2dPunto, p1 As G2dPunto
        ' Both ends sit on the left edge (x = -½ × max diameter). `p1` is at the top (y=0) and
        ' `p0` is at the bottom, so the text value `p1.y - p0.y` equals the length.
        p1 = New G2dPunto(-0.5 * y, 0)
        p1 = p1 + vtr
        p0 = New G2dPunto(-0.5 * y, -db.tv3_lunghezza_(ppal, False, True))
        p0 = p0 + vtr
        Dim w0 As G2dPunto, tx As String
        w0 = p1.Traslato(-x, 0)
        tx = g_dp.UnitaMisura.TestoMisura(p1.y - p0.y, UMisConvenzioni.Tipologia.Lunghezza, ou)
        dis.AggiungiQuota(p0, p1, w0, Cad.TipoQuota.LineareOrizzontale, tx, G2d.Allineamento.SopraCentro, String.Empty, Color.Black, isttr_quo)

        ' The upper dimension starts at `p1` and rises by `eo2_hstr`; its witness point is shifted
        ' by the same amount so both dimension lines stay aligned.
        If db.eo2_hstr > 0 Then
            tx = g_dp.UnitaMisura.TestoMisura(db.eo2_hstr, UMisConvenzioni.Tipologia.Lunghezza, ou)
            dis.AggiungiQuota(p1, p1.Traslato(0, db.eo2_hstr), w0.Traslato(0, db.eo2_hstr), Cad.TipoQuota.LineareOrizzontale, tx, G2d.Allineamento.SopraCentro, String.Empty, Color.Black, isttr_quo)
        End If
    End Sub

    ''' <summary>
    ''' Draws the circular section of segment `pcon` centred on `vtr`. Nothing is drawn when `z` is
    ''' above 0, below `-tv3_lunghezza_`, or when `pcon` is negative. Circle sizes are the stored
    ''' diameters times ParDouble(109).
    ''' </summary>
    Private Sub dis_prop_armatura_tv_sezione(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal pcon As Integer, ByVal z As Double, ByVal tit As String, ByVal dis As ICadDisegno, _
                                             ByVal istr_palo As Integer, ByVal isre_palo As Integer, _
                                             ByVal istr_tubo As Integer, ByVal isre_tubo As Integer, _
                                             ByVal iste_seztes1 As Integer, _
                                             ByVal iste_seztes2 As Integer, _
                                             ByVal vtr As G2dVettore, ByVal cst As Double)
        If z > 0 Then Return
        If z < -db.tv3_lunghezza_(ppal, False, False) Then Return
        If pcon < 0 Then Return

        Dim dc As Double
        ' `dc` is the outermost size used to place the labels. It is the `spira` size when the
        ' segment has one, otherwise `conde`. A value of zero or less aborts before anything is
        ' drawn.
        dc = db.tv2_conde(ppal, pcon)
        If db.tv3_concio_ha_spira_(ppal, pcon) Then dc = db.tv2_conds(ppal, pcon)
        If dc <= 0 Then Return

        Dim p0 As New G2dPunto(G2dPunto.Zero, vtr)
        ' The label shows `conde`×10 and the wall thickness as 5×(`conde`−`condi`), each with one
        ' decimal. Example: `conde` 16.8 and `condi` 15.0 give "tubo Ø168.0×9.0".
        Dim tx As String = String.Format("tubo Ø{0:N1}×{1:N1}", 10 * db.tv2_conde(ppal, pcon), 5 * (db.tv2_conde(ppal, pcon) - db.tv2_condi(ppal, pcon)))
        If db.tv3_concio_ha_spira_(ppal, pcon) Then
            tx &= String.Format(" spira Ø{0:N1}", 10 * db.tv2_conds(ppal, pcon))
            dis.AggiungiCerchio(p0, db.tv2_conds(ppal, pcon) * g_dp.ParGlo(0).ParDouble(109), _
                                        String.Empty, g_dp.ParGlo(0).ParColor(35), istr_tubo, isre_tubo)
        End If
        dis.AggiungiCerchio(p0, db.tv2_conde(ppal, pcon) * g_dp.ParGlo(0).ParDouble(109), _
                                        String.Empty, g_dp.ParGlo(0).ParColor(35), istr_tubo, isre_tubo)
        ' When `tv2_rcs` is set, the inner circle gets the `isre_palo` fill style. Otherwise it is
        ' drawn white with fill index 0.
        If db.tv2_rcs(ppal) Then
            dis.AggiungiCerchio(p0, db.tv2_condi(ppal, pcon) * g_dp.ParGlo(0).ParDouble(109), _
                                        String.Empty, g_dp.ParGlo(0).ParColor(35), istr_tubo, isre_palo)
        Else
            dis.AggiungiCerchio(p0, db.tv2_condi(ppal, pcon) * g_dp.ParGlo(0).ParDouble(109), _
                                        String.Empty, Color.White, istr_tubo, 0)
        End If
        If Not String.IsNullOrEmpty(tit) Then
            ' The title goes above the outer circle: half of `dc` scaled by ParDouble(109), plus
            ' 0.15·ParDouble(69)·`cst`.
            dis.AggiungiTesto(p0.Traslato(0, 0.5 * dc * g_dp.ParGlo(0).ParDouble(109) + 0.15 * g_dp.ParGlo(0).ParDouble(69) * cst), _
                              tit, 0, G2d.Allineamento.SopraCentro, _
                              String.Empty, g_dp.ParGlo(0).ParColor(40), iste_seztes1)
        End If
        If Not String.IsNullOrEmpty(tx) Then
            ' The description text is anchored to the right of the outer circle at a gap of
            ' ParDouble(70)·`cst`, aligned `CentroDestra`.
            dis.AggiungiTesto(p0.Traslato(0.5 * dc * g_dp.ParGlo(0).ParDouble(109) + g_dp.ParGlo(0).ParDouble(70) * cst, 0), _
                              tx, 0, G2d.Allineamento.CentroDestra, _
                              String.Empty, g_dp.ParGlo(0).ParColor(41), iste_seztes2)
        End If
    End Sub

    ''' <summary>
    ''' Returns one height per segment, taken a third of the way from `zi` to `zf` as filled in by
    ''' `tv3_estremi_z`. Example: `zi`=-10 and `zf`=-4 give -10+0.33×6 = -8.02. The array length is
    ''' `tv2_connro(ppal)`.
    ''' </summary>
    Private Function dis_prop_armatura_tv_sezioni_scegli_(ByVal db As DBPalificate, ByVal ppal As Integer) As Double()
        Dim ncp As Integer = db.tc3_al_numero_campi_(ppal)
        Dim rs(db.tv2_connro(ppal) - 1) As Double
        Dim i As Integer, zi As Double, zf As Double

        For i = 0 To rs.Length - 1
            db.tv3_estremi_z(ppal, i, zi, zf)
            rs(i) = zi + 0.33 * (zf - zi)
        Next i

        dis_prop_armatura_tv_sezioni_scegli_ = rs
    End Function

    ''' <summary>
    ''' Builds a 9-vertex polygon from `p0` using multiples of `vdd` (across) and `vh` (along, up to
    ''' `h`). Vertices 1–5 bulge from `re` out to `rs`, peaking at 9/20 h. Vertex 6 returns to `re`
    ''' at 18/20 h, vertex 7 lies on the `p0` line at `h`, and vertex 8 closes at `re` at
    ''' mid-height. Example: `re`=1, `rs`=2, `h`=20 puts vertex 3 at 2 across and 9 along.
    ''' </summary>
    Friend Function dis_prop_armatura_tv_polisemispira(ByVal p0 As G2dPunto, ByVal vh As G2dVettore, ByVal vdd As G2dVettore, ByVal h As Double, ByVal re As Double, ByVal rs As Double) As G2dPoligono
        vh.Versore()
        vdd.Versore()

        Dim pg As New G2dPoligono(9)
        pg.Vertice(0) = p0 + re * vdd
        pg.Vertice(1) = p0 + (re + 3 / 5 * (rs - re)) * vdd + 3 / 20 * h * vh
        pg.Vertice(2) = p0 + (re + 9 / 10 * (rs - re)) * vdd + 3 / 10 * h * vh
        pg.Vertice(3) = p0 + (re + 1 * (rs - re)) * vdd + 9 / 20 * h * vh
        pg.Vertice(4) = p0 + (re + 9 / 10 * (rs - re)) * vdd + 6 / 10 * h * vh
        pg.Vertice(5) = p0 + (re + 3 / 5 * (rs - re)) * vdd + 15 / 20 * h * vh
        pg.Vertice(6) = p0 + (re + 3 / 5 * 0 * (rs - re)) * vdd + 18 / 20 * h * vh
        pg.Vertice(7) = p0 + h * vh
        pg.Vertice(8) = p0 + re * vdd + 1 / 2 * h * vh

        Return pg
    End Function

    ''' <summary>
    ''' Returns two polygons centred on height 18/40 h. The second polygon is a band whose thickness
    ''' is `spi` at `re` and `spe` at `rs`. The first runs from the lower face of that band down to
    ''' `p0` + `re`, tapering through 0.9 and 0.6 of the width. Example: `h`=20 and `spi`=2 make the
    ''' band span heights 8 to 10 at `re`.
    ''' </summary>
    Private Function dis_prop_armatura_tv_polisemispira_sez(ByVal p0 As G2dPunto, ByVal vh As G2dVettore, ByVal vdd As G2dVettore, ByVal h As Double, ByVal re As Double, ByVal rs As Double, ByVal spi As Double, ByVal spe As Double) As G2dPoligono()
        vh.Versore()
        vdd.Versore()

        Dim pg1 As New G2dPoligono(5)
        pg1.Vertice(0) = p0 + re * vdd + (18 / 40 * h - 1 / 2 * spi) * vh
        pg1.Vertice(1) = p0 + (re + 3 / 3 * (rs - re)) * vdd + (18 / 40 * h - 1 / 2 * spe) * vh
        pg1.Vertice(2) = p0 + (re + 3 / 3 * 0.9 * (rs - re)) * vdd + (18 / 40 * h - 1 / 2 * spe) * (7 / 10) * vh
        pg1.Vertice(3) = p0 + (re + 3 / 3 * 0.6 * (rs - re)) * vdd + (18 / 40 * h - 1 / 2 * spe) * (3 / 10) * vh
        pg1.Vertice(4) = p0 + re * vdd
        Dim pg2 As New G2dPoligono(4)
        pg2.Vertice(0) = p0 + re * vdd + (18 / 40 * h + 1 / 2 * spi) * vh
        pg2.Vertice(1) = p0 + (re + 3 / 3 * 1 * (rs - re)) * vdd + (18 / 40 * h + 1 / 2 * spe) * vh
        pg2.Vertice(2) = p0 + (re + 3 / 3 * 1 * (rs - re)) * vdd + (18 / 40 * h - 1 / 2 * spe) * vh
        pg2.Vertice(3) = p0 + re * vdd + (18 / 40 * h - 1 / 2 * spi) * vh

        Dim rp(1) As G2dPoligono
        rp(0) = pg1
        rp(1) = pg2
        Return rp
    End Function

    Friend Sub dis_prop_armatura_tg(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dis As ICadDisegno, ByVal vtr As G2dVettore, ByVal cst As Double, ByVal dis_espl As Boolean)
        Dim il As Integer, ilepl As Integer

        ' Each layer is looked up by name. If it is missing, it is created with its trap, select
        ' and read flags off, and its index is taken as `Numero - 1`. This relies on `Crea`
        ' appending the new layer last.
        Dim ilpalo As Integer = dis.Livelli.IndiceDi("ArmaturePalo_Palo")
        If ilpalo < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Palo", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Palo") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Palo") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Palo") = False
            ilpalo = dis.Livelli.Numero - 1
        End If
        il = dis.Livelli.IndiceDi("ArmaturePalo_Armature")
        If il < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Armature", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Armature") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Armature") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Armature") = False
            il = dis.Livelli.Numero - 1
        End If
        Dim ilque As Integer = dis.Livelli.IndiceDi("ArmaturePalo_Quote")
        If ilque < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Quote", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Quote") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Quote") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Quote") = False
            ilque = dis.Livelli.Numero - 1
        End If
        ilepl = dis.Livelli.IndiceDi("ArmaturePalo_Esplosi")
        ' The `Esplosi` and `Sezioni` layers are created only when `dis_espl` is set. Otherwise
        ' their indices may stay negative, but they are used only inside `dis_espl` branches
        ' below.
        If dis_espl AndAlso ilepl < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Esplosi", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Esplosi") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Esplosi") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Esplosi") = False
            ilepl = dis.Livelli.Numero - 1
        End If
        Dim ilsez As Integer = dis.Livelli.IndiceDi("ArmaturePalo_Sezioni")
        If dis_espl AndAlso ilsez < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Sezioni", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Sezioni") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Sezioni") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Sezioni") = False
            ilsez = dis.Livelli.Numero - 1
        End If

        ' Each style is created or fetched by name, and the returned index is what the drawing
        ' helpers receive. The dimension and text styles also take `cst`.
        Dim istr_palo As Integer = crea_sttr_armaturapalo_palo_tg_(dis, "ArmaturePalo_ContornoPalo")
        Dim istr_palo_tr As Integer = crea_sttr_armaturapalo_palotratteggio_tg_(dis, "ArmaturePalo_TratteggioPalo")
        Dim istr_palo_asse As Integer = crea_sttr_armaturapalo_assepalo_tg_(dis, "ArmaturePalo_AssePalo")
        Dim istr_bar As Integer = crea_sttr_armaturapalo_barre_tg_(dis, "ArmaturePalo_BarrePalo")
        Dim isttr_sta As Integer = crea_sttr_armaturapalo_staffe_tg_(dis, "ArmaturePalo_StaffePalo")

        Dim iste_quopalo As Integer = crea_stqu_armaturapalo_quotepalo_tg_(dis, "ArmaturePalo_QuotePalo", cst)
        Dim iste_quocamp As Integer = crea_stqu_armaturapalo_quotecampistaffe_tg_(dis, "ArmaturePalo_QuoteCampiStaffe", cst)
        Dim isttr_eplbar As Integer = crea_sttr_armaturapalo_esplosibarre_tg_(dis, "ArmaturePalo_TrattoEsplosiBarre")
        Dim iste_quoepl As Integer = crea_stqu_armaturapalo_quoteesplosibarre_tg_(dis, "ArmaturePalo_QuoteEsplosiBarre", cst)
        Dim iste_seztes1 As Integer = crea_stte_armaturapalo_testisezione1_tg_(dis, "ArmaturePalo_SezioneTesti1", cst)
        Dim iste_seztes2 As Integer = crea_stte_armaturapalo_testisezione2_tg_(dis, "ArmaturePalo_SezioneTesti2", cst)

        Dim istr_spa As Integer = crea_sttr_armaturapalo_palosezione_tg_(dis, "ArmaturePalo_SezionePalo")
        Dim istr_sba1 As Integer = crea_sttr_armaturapalo_barresezione1_tg_(dis, "ArmaturePalo_SezioneBarre1")
        Dim istr_sba2 As Integer = crea_sttr_armaturapalo_barresezione2_tg_(dis, "ArmaturePalo_SezioneBarre2")
        Dim isttr_sst As Integer = crea_sttr_armaturapalo_staffesezione_tg_(dis, "ArmaturePalo_SezioneStaffe")
        Dim isttr_epst As Integer = crea_sttr_armaturapalo_esplosistaffesezione_tg_(dis, "ArmaturePalo_SezioneEsplosiStaffe")

        ' The number of section heights sets how many section markers and section views are drawn,
        ' and lettered A, B, … in order.
        Dim qzs() As Double = dis_prop_armatura_tg_sezioni_scegli_(db, ppal)

        '***** palo
        dis.Livelli.Attiva(ilpalo)
        dis_prop_armatura_tg_palo(db, ppal, qzs, _
                                  dis, istr_palo, istr_palo_tr, istr_palo_asse, _
                                  iste_seztes1, _
                                  vtr, cst)
        '***** barre
        dis.Livelli.Attiva(il)
        Dim i As Integer
        ' Every segment-based loop runs from 0 to `tg2_connro(ppal)` − 1, so nothing is drawn for
        ' an element with no segments.
        For i = 0 To db.tg2_connro(ppal) - 1
            dis_prop_armatura_tg_barre(db, ppal, i, _
                                       dis, istr_bar, _
                                       vtr)
        Next i
        '***** staffe
        dis.Livelli.Attiva(il)
        For i = 0 To db.tg2_connro(ppal) - 1
            dis_prop_armatura_tg_staffe(db, ppal, i, _
                                        dis, isttr_sta, _
                                        vtr)
        Next i
        ' The segment dimensions and the overall `tg` dimension both land on the dimensions layer,
        ' because no other layer is activated between them.
        dis.Livelli.Attiva(ilque)
        For i = 0 To db.tg2_connro(ppal) - 1
            dis_prop_armatura_tg_quotecampostaffe( _
                                                   db, ppal, i, _
                                                   dis, iste_quocamp, _
                                                   vtr, cst)
        Next i
        '***** quote
        dis_prop_armatura_tg_quotepalo( _
                                        db, ppal, _
                                        dis, iste_quopalo, _
                                        vtr, cst)
        '***** esplosi
        If dis_espl = True Then
            dis.Livelli.Attiva(ilepl)
            For i = 0 To db.tg2_connro(ppal) - 1
                dis_prop_armatura_tg_esplosobarre( _
                                                   db, ppal, i, _
                                                   dis, isttr_eplbar, iste_quoepl, _
                                                   vtr, cst)
            Next i
        End If
        '***** sezioni
        If dis_espl Then
            ' The section views stack downward, starting below the element. The start is the
            ' length, plus (1 + ½·ParDouble(140)) × the x extent, plus ParDouble(69)·`cst`.
            Dim y As Double = -db.tg3_lunghezza_(ppal) - (1 + 1 / 2 * g_dp.ParGlo(0).ParDouble(140)) * db.tg3_ingombro_x_(ppal) - g_dp.ParGlo(0).ParDouble(69) * cst
            Dim stit As String
            For i = 0 To qzs.Length - 1
                dis.Livelli.Attiva(ilsez)
                ' The title uses the letter A + `i` and the positive depth with no decimals.
                ' Example: `i`=1 and a height of -8.02 give "Sezione B-B z=8".
                stit = String.Format("Sezione {0}-{0} z={1:N0}", ChrW(AscW("A"c) + i), -qzs(i))
                ' After each section view, `y` drops by the y extent at that depth ×
                ' ParDouble(140). After the exploded view it drops by 1.1 × that amount plus
                ' 1.5·ParDouble(69)·`cst`. Swapping the two calls would change the layout.
                dis_prop_armatura_tg_sezione(db, ppal, qzs(i), stit, _
                                             dis, istr_spa, istr_sba2, istr_sba1, isttr_sst, _
                                             iste_seztes1, iste_seztes2, _
                                             vtr + New G2dVettore(0, y), cst) : _
                        y -= (1) * db.tg3_ingombro_y_da_z_(ppal, -qzs(i)) * g_dp.ParGlo(0).ParDouble(140)
                dis.Livelli.Attiva(ilepl)
                dis_prop_armatura_tg_sezione_esploso(db, ppal, qzs(i), _
                                                     dis, isttr_epst, iste_seztes2, _
                                                     vtr + New G2dVettore(0, y), cst) : _
                        y -= (1.1) * db.tg3_ingombro_y_da_z_(ppal, -qzs(i)) * g_dp.ParGlo(0).ParDouble(140) + _
                        (1.5) * g_dp.ParGlo(0).ParDouble(69) * cst
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Draws the outline segment by segment downward from y=0. `q` accumulates the `conh` heights,
    ''' and the x limits at each face are `zmiG`/`zmaG` minus `zbaG` of the two sections. The
    ''' section markers for `qzs` are drawn afterwards.
    ''' </summary>
    Private Sub dis_prop_armatura_tg_palo(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal qzs() As Double, _
                                          ByVal dis As ICadDisegno, _
                                          ByVal istr_palo As Integer, ByVal istr_palo_tr As Integer, _
                                          ByVal istr_palo_asse As Integer, _
                                          ByVal iste_seztes1 As Integer, _
                                          ByVal vtr As G2dVettore, ByVal cst As Double)
        ' With no positive `eo2_hstr`, every segment is a closed quadrilateral, each with an axis
        ' segment of length 2×`lar` centred on the midpoint of its lower edge.
        If db.eo2_hstr <= 0 Then
            Dim lar As Double = 0.75 * db.tg3_diametro_med_(ppal)
            Dim q As Double = 0
            Dim j As Integer
            For j = 0 To db.tg2_connro(ppal) - 1
                Dim g0min As Double = db.se2_zmiG(db.tg2_cons0(ppal, j)), g0max As Double = db.se2_zmaG(db.tg2_cons0(ppal, j)), g0bas As Double = db.se2_zbaG(db.tg2_cons0(ppal, j))
                Dim g1min As Double = db.se2_zmiG(db.tg2_cons1(ppal, j)), g1max As Double = db.se2_zmaG(db.tg2_cons1(ppal, j)), g1bas As Double = db.se2_zbaG(db.tg2_cons1(ppal, j))
                Dim pl As New G2dPolilinea(5)
                pl.Vertice(0) = (New G2dPunto(g1min - g1bas, -q - db.tg2_conh(ppal, j))).Traslato(vtr)
                pl.Vertice(1) = (New G2dPunto(g1max - g1bas, -q - db.tg2_conh(ppal, j))).Traslato(vtr)
                pl.Vertice(2) = (New G2dPunto(g0max - g0bas, -q)).Traslato(vtr)
                pl.Vertice(3) = (New G2dPunto(g0min - g0bas, -q)).Traslato(vtr)
                pl.Vertice(4) = pl.Vertice(0)
                dis.AggiungiPolilinea(pl, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                Dim p0 As G2dPunto, p1 As G2dPunto
                p0 = G2d.PuntoMedio(pl.Vertice(0), pl.Vertice(1), 0.5) : p0.Somma(0, -lar)
                p1 = G2d.PuntoMedio(pl.Vertice(0), pl.Vertice(1), 0.5) : p1.Somma(0, lar)
                dis.AggiungiSegmento(p0, p1, String.Empty, g_dp.ParGlo(0).ParColor(31), istr_palo_asse)

                q += db.tg2_conh(ppal, j)
            Next j
        Else
            Dim lar As Double = 0.75 * db.tg3_diametro_med_(ppal)
            Dim q As Double = 0
            Dim j As Integer
            For j = 0 To db.tg2_connro(ppal) - 1
                Dim g0min As Double = db.se2_zmiG(db.tg2_cons0(ppal, j)), g0max As Double = db.se2_zmaG(db.tg2_cons0(ppal, j)), g0bas As Double = db.se2_zbaG(db.tg2_cons0(ppal, j))
                Dim g1min As Double = db.se2_zmiG(db.tg2_cons1(ppal, j)), g1max As Double = db.se2_zmaG(db.tg2_cons1(ppal, j)), g1bas As Double = db.se2_zbaG(db.tg2_cons1(ppal, j))
                Dim pl1 As New G2dPunto(g1min - g1bas, -q - db.tg2_conh(ppal, j)) : pl1 += vtr
                Dim pl2 As New G2dPunto(g1max - g1bas, -q - db.tg2_conh(ppal, j)) : pl2 += vtr
                Dim pl3 As New G2dPunto(g0max - g0bas, -q) : pl3 += vtr
                Dim pl4 As New G2dPunto(g0min - g0bas, -q) : pl4 += vtr
                ' For the first segment the top is left open. Stubs of length `lar` extend outward
                ' from the top corners, a line is drawn at height `eo2_hstr` between `p12` and
                ' `p32`, and dashed verticals join the two levels, overshooting by ½ `lar` at each
                ' end.
                If j = 0 Then
                    'prima conio
                    Dim p11 As G2dPunto = pl4.Traslato(-lar, 0)
                    Dim p12 As G2dPunto = pl4.Traslato(-lar, db.eo2_hstr)
                    Dim p31 As G2dPunto = pl3.Traslato(lar, 0)
                    Dim p32 As G2dPunto = pl3.Traslato(lar, db.eo2_hstr)

                    dis.AggiungiSegmento(pl1, pl2, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                    dis.AggiungiSegmento(pl1, pl4, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                    dis.AggiungiSegmento(pl2, pl3, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                    dis.AggiungiSegmento(pl4, p11, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                    dis.AggiungiSegmento(pl3, p31, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                    dis.AggiungiSegmento(p12, p32, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)

                    ' When `eo2_hmag` is positive, the lower stubs move down by `eo2_hmag`, and
                    ' the dashed verticals start from them instead of from the top corners.
                    If db.eo2_hmag > 0 Then
                        'prima parte inferiore
                        Dim la1 As G2dPunto = pl4.Traslato(0, -db.eo2_hmag)
                        Dim la2 As G2dPunto = la1.Traslato(-lar, 0)
                        Dim la3 As G2dPunto = pl3.Traslato(0, -db.eo2_hmag)
                        Dim la4 As G2dPunto = la3.Traslato(lar, 0)

                        dis.AggiungiSegmento(la3, la4, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                        dis.AggiungiSegmento(la1, la2, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)

                        dis.AggiungiSegmento(la2.Traslato(0, -0.5 * lar), p12.Traslato(0, +0.5 * lar), String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
                        dis.AggiungiSegmento(la4.Traslato(0, -0.5 * lar), p32.Traslato(0, +0.5 * lar), String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
                    Else
                        dis.AggiungiSegmento(p11.Traslato(0, -0.5 * lar), p12.Traslato(0, +0.5 * lar), String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
                        dis.AggiungiSegmento(p31.Traslato(0, -0.5 * lar), p32.Traslato(0, +0.5 * lar), String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
                    End If

                    Dim p0 As G2dPunto, p1 As G2dPunto
                    ' The axis runs from `lar` below the first segment's lower edge up to `lar`
                    ' above the `eo2_hstr` line.
                    p0 = G2d.PuntoMedio(pl1, pl2, 0.5).Traslato(0, -lar)
                    p1 = G2d.PuntoMedio(p32, p12, 0.5).Traslato(0, lar)
                    dis.AggiungiSegmento(p0, p1, String.Empty, g_dp.ParGlo(0).ParColor(31), istr_palo_asse)
                Else
                    ' Segments after the first are drawn as closed quadrilaterals without an axis.
                    Dim pl As New G2dPolilinea(5)
                    pl.Vertice(0) = pl1
                    pl.Vertice(1) = pl2
                    pl.Vertice(2) = pl3
                    pl.Vertice(3) = pl4
                    pl.Vertice(4) = pl.Vertice(0)
                    dis.AggiungiPolilinea(pl, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                End If

                q += db.tg2_conh(ppal, j)
            Next j
        End If

        Dim i As Integer
        ' For each section height, a horizontal cut line spans the mean diameter plus
        ' ParDouble(69)·`cst` on each side, and the letter is written at both ends. These letters
        ' match the section titles in `dis_prop_armatura_tg`.
        For i = 0 To qzs.Length - 1
            Dim stit As String = ChrW(AscW("A"c) + i)
            Dim lar As Double = db.tg3_diametro_med_(ppal)
            Dim p0 As New G2dPunto(-0.5 * lar - g_dp.ParGlo(0).ParDouble(69) * cst, qzs(i)) : p0 += vtr
            Dim p1 As New G2dPunto(+0.5 * lar + g_dp.ParGlo(0).ParDouble(69) * cst, qzs(i)) : p1 += vtr
            dis.AggiungiSegmento(p0, p1, String.Empty, g_dp.ParGlo(0).ParColor(40), istr_palo_tr)
            dis.AggiungiTesto(p0, stit, 0, G2d.Allineamento.SopraCentro, String.Empty, g_dp.ParGlo(0).ParColor(40), iste_seztes1)
            dis.AggiungiTesto(p1, stit, 0, G2d.Allineamento.SopraCentro, String.Empty, g_dp.ParGlo(0).ParColor(40), iste_seztes1)
        Next i

    End Sub

    Private Sub dis_prop_armatura_tg_barre(ByVal db As DBPalificate, ByVal ppal As Integer, _
                                           ByVal pcam As Integer, _
                                           ByVal dis As ICadDisegno, _
                                           ByVal isttr_bar As Integer, _
                                           ByVal vtr As G2dVettore)
        Dim iconmin As Integer = db.tg2_cons0(ppal, pcam), iconmax As Integer = db.tg2_cons1(ppal, pcam)
        ' Only the first `nf` bar positions are compared, with `nf` being the smaller bar count of
        ' the two end sections. With no bars nothing is drawn.
        Dim nf As Integer = Math.Min(db.se2_nrofer(iconmin), db.se2_nrofer(iconmax))
        If nf <= 0 Then Return
        Dim zbasmin As Double = db.se2_zbaG(iconmin), zbasmax As Double = db.se2_zbaG(iconmax)
        Dim ypie As Double = db.tg3_al_ferriripresa_allung_(ppal, pcam), lpie As Double = db.tg3_al_ferriripresa_piego_(ppal, pcam)
        Dim zcmin As Double, zcmax As Double
        db.tg3_estremi_z(ppal, pcam, zcmin, zcmax)
        Dim zminmin As Double = db.se2_Zfer(iconmin, 0), zmaxmin As Double = db.se2_Zfer(iconmin, 0), zminmax As Double = db.se2_Zfer(iconmax, 0), zmaxmax As Double = db.se2_Zfer(iconmax, 0)
        Dim i As Integer
        ' Scans the `Zfer` positions of both end sections for their lowest and highest values,
        ' starting from entry 0.
        For i = 1 To nf - 1
            zminmin = Math.Min(db.se2_Zfer(iconmin, i), zminmin) : _
                      zmaxmin = Math.Max(db.se2_Zfer(iconmin, i), zmaxmin)
            zminmax = Math.Min(db.se2_Zfer(iconmax, i), zminmax) : _
                      zmaxmax = Math.Max(db.se2_Zfer(iconmax, i), zmaxmax)
        Next i

        Dim pt0 As G2dPunto, pt1 As G2dPunto, plf As G2dPolilinea
        ' The outer bar on the low side runs from the lower end (shifted by `ypie`) to the upper
        ' end. Its x values are relative to each section's `zbaG`.
        pt0 = New G2dPunto(zminmin - zbasmin, zcmin + ypie) : pt0 += vtr
        pt1 = New G2dPunto(zminmax - zbasmax, zcmax) : pt1 += vtr
        ' A positive `lpie` adds a hook of that length pointing inward. Example: `zminmin`=-30,
        ' `zbasmin`=0 and `lpie`=20 give a hook from x=-10 to x=-30.
        If lpie > 0 Then
            plf = New G2dPolilinea(3)
            plf.Vertice(0) = pt0.Traslato(lpie, 0)
            plf.Vertice(1) = pt0
            plf.Vertice(2) = pt1
        Else
            plf = New G2dPolilinea(2)
            plf.Vertice(0) = pt0
            plf.Vertice(1) = pt1
        End If
        dis.AggiungiPolilinea(plf, String.Empty, g_dp.ParGlo(0).ParColor(29), isttr_bar)

        ' The high-side bar mirrors the low-side one, and its hook points toward negative x.
        pt0 = New G2dPunto(zmaxmin - zbasmin, zcmin + ypie) : pt0 += vtr
        pt1 = New G2dPunto(zmaxmax - zbasmax, zcmax) : pt1 += vtr
        If lpie > 0 Then
            plf = New G2dPolilinea(3)
            plf.Vertice(0) = pt0.Traslato(-lpie, 0)
            plf.Vertice(1) = pt0
            plf.Vertice(2) = pt1
        Else
            plf = New G2dPolilinea(2)
            plf.Vertice(0) = pt0
            plf.Vertice(1) = pt1
        End If
        dis.AggiungiPolilinea(plf, String.Empty, g_dp.ParGlo(0).ParColor(29), isttr_bar)
    End Sub

End Module
