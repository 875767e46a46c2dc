' Draws the elevation and cross sections of one pile with its tubular reinforcement into an
' ICadDisegno, taking every size from the DBPalificate record picked by ppal. dis_prop_armatura_tv
' is the entry point. It makes sure the layers exist, creates the trait, fill, text and dimension
' styles, and picks the section depths. It then passes those indices to helpers that draw the pile
' references and axis, the tube segments with spirals and tip, and the dimensions. In exploded
' mode it also stacks cross sections below the pile. The tm_ helpers draw a single tube, its
' dimensions and a section from the tm2_ fields, and g_dp.ParGlo(0) supplies the shared scale
' factors, offsets and colours.
Option Strict On

Imports System.Runtime.InteropServices
Imports System.Math
Imports OmniaIS.Cad
Imports OmniaIS.G2d
Imports OmniaIS.UMis
Imports OmniaIS.UMisConvenzioni
Imports OmniaIS
Partial Module Disegni
#Region "distinta armatura - frammento singolo palo, non espanso"


    ''' <summary>
    ''' Builds the tube as two wall rectangles, one on each side of the axis, running from -ztop
    ''' (the buried length below the origin) up to tm2_lta, with x between half of din and half of
    ''' des; for example des=20, din=18 gives walls from -10 to -9 and from 9 to 10.
    ''' </summary>
    Private Sub dis_prop_armatura_tm_tubo(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dis As ICadDisegno, ByVal istr_tubo As Integer, ByVal istr_tubo_tr As Integer, ByVal isre_tubo As Integer, ByVal vtr As G2dVettore)

        Dim ztop As Double = db.tm3_lunghezza_interra_(ppal)

        Dim pl, pr As G2dPoligono

        pl = New G2dPoligono(4)

        pl.Vertice(0) = New G2dPunto(-0.5 * db.tm2_des(ppal), -ztop)
        pl.Vertice(1) = New G2dPunto(-0.5 * db.tm2_din(ppal), -ztop)
        pl.Vertice(2) = New G2dPunto(-0.5 * db.tm2_din(ppal), db.tm2_lta(ppal))
        pl.Vertice(3) = New G2dPunto(-0.5 * db.tm2_des(ppal), db.tm2_lta(ppal))

        pr = New G2dPoligono(4)
        pr.Vertice(0) = New G2dPunto(0.5 * db.tm2_din(ppal), -ztop)
        pr.Vertice(1) = New G2dPunto(0.5 * db.tm2_des(ppal), -ztop)
        pr.Vertice(2) = New G2dPunto(0.5 * db.tm2_des(ppal), db.tm2_lta(ppal))
        pr.Vertice(3) = New G2dPunto(0.5 * db.tm2_din(ppal), db.tm2_lta(ppal))
        pl.Trasla(vtr)
        pr.Trasla(vtr)

        dis.AggiungiPoligono(pl, String.Empty, Color.Black, istr_tubo, isre_tubo)
        dis.AggiungiPoligono(pr, String.Empty, Color.Black, istr_tubo, isre_tubo)

        ' The polygons were translated first, so these vertices are already in drawing
        ' coordinates; this segment closes the bore across the top, from the inner top corner of
        ' the left wall to that of the right wall.
        dis.AggiungiSegmento(pl.Vertice(2), pr.Vertice(3), String.Empty, _
                             g_dp.ParGlo(0).ParColor(29), istr_tubo)

        ' Same closing line at the bottom, joining the inner corners at -ztop.
        dis.AggiungiSegmento(pl.Vertice(1), pr.Vertice(0), String.Empty, _
                             g_dp.ParGlo(0).ParColor(29), istr_tubo)
    End Sub

    ''' <summary>
    ''' Adds a vertical dimension for the buried length along the left face of the pile, at
    ''' x=-0.5*dpr, set off to the left. When eo2_hstr is positive, a second dimension for that
    ''' height is stacked directly above it.
    ''' </summary>
    Private Sub dis_prop_armatura_tm_quotepalo(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dis As ICadDisegno, ByVal isttr_quo As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)

        Dim lunqsx, lund As Double
        Dim otst As OpzTesto
        Dim testoquo As String
        Dim qz0, qz1, qz2 As G2dPunto

        ' opzioni testo quote
        otst = OpzTesto.Predefinito
        otst.OpzioniNumero.Arrotondamento = OpzTestoNumero.MetodoArrotondamento.NumeroCifre
        otst.OpzioniNumero.OrdinePredefinito = 0

        ' Offset of the dimension line from the pile face: the pile size, raised to at least 50
        ' and to at least twice ParDouble(69)*cst, then widened by twice ParDouble(35)*cst; e.g.
        ' dpr=40 with ParDouble(69)*cst=30 gives max(40,50,60)=60 before the extra term.
        lunqsx = db.tm2_dpr(ppal)
        lunqsx = Max(lunqsx, 50)
        lunqsx = Max(lunqsx, 2 * g_dp.ParGlo(0).ParDouble(69) * cst)
        lunqsx += 2 * g_dp.ParGlo(0).ParDouble(35) * cst

        lund = db.tm2_dpr(ppal)
        qz0 = New G2dPunto(-0.5 * lund, 0) : qz0 += vtr
        qz1 = New G2dPunto(-0.5 * lund, -db.tm3_lunghezza_interra_(ppal)) : qz1 += vtr

        ' qz2 is the placement point of the dimension line, lunqsx to the left of the pile top
        ' point.
        qz2 = qz0.Traslato(-lunqsx, 0)
        ' vtr shifts qz0 and qz1 equally, so the measured value is exactly tm3_lunghezza_interra_.
        testoquo = g_dp.UnitaMisura.TestoMisura(qz0.y - qz1.y, Tipologia.DimensioneLineare, otst)
        dis.AggiungiQuota(qz1, qz0, qz2, TipoQuota.Verticale, testoquo, Allineamento.SopraCentro, String.Empty, Color.Black, isttr_quo)

        If db.eo2_hstr > 0 Then
            testoquo = g_dp.UnitaMisura.TestoMisura(db.eo2_hstr, Tipologia.DimensioneLineare, otst)
            ' The upper dimension goes from qz0 up by eo2_hstr, and its line point is qz2 raised
            ' by the same amount, so both dimensions share one vertical line.
            dis.AggiungiQuota(qz0, qz0.Traslato(0, db.eo2_hstr), qz2.Traslato(0, db.eo2_hstr), TipoQuota.Verticale, testoquo, Allineamento.SopraCentro, String.Empty, Color.Black, isttr_quo)
        End If
    End Sub

    ''' <summary>
    ''' Draws a cross section of the pile at height z: an irregular 36-vertex outline, two circles
    ''' for the tube, an optional title above and a size label to the right, all centred on vtr.
    ''' </summary>
    Private Sub dis_prop_armatura_tm_sezione(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal z As Double, ByVal tit As String, ByVal dis As ICadDisegno, ByVal istr_palo As Integer, ByVal isre_palo As Integer, ByVal istr_tubo As Integer, ByVal isre_tubo As Integer, ByVal iste_seztes1 As Integer, ByVal iste_seztes2 As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)

        Dim punto_cen As G2dPunto
        Dim p As G2dPoligono, numvert As Integer
        Dim mcs As MatCasualeGaussiano
        Dim i As Integer
        Dim angolo As Double
        Dim spostref As Double
        Dim vers As G2dVettore
        Dim testodim1 As String


        ' z is measured from the origin and negative downward, so depths above the origin or below
        ' tm2_lun draw nothing; a non-positive dpr also stops here.
        If z > 0 Then Exit Sub
        If z < -db.tm2_lun(ppal) Then Exit Sub
        Dim lung As Double = db.tm2_dpr(ppal)
        If lung <= 0 Then Exit Sub

        ' definisce il punto
        punto_cen = New G2dPunto(G2dPunto.Zero, vtr)

        ' crea lo shape

        '   genera il vettore di poligono dell'area della sezione originale
        numvert = 36
        p = New G2dPoligono(numvert)
        ' Each vertex radius is taken from this generator, built from 0.5*dpr*ParDouble(59) and
        ' 0.05*dpr, which gives the outline its irregular shape.
        mcs = New MatCasualeGaussiano(0.5 * db.tm2_dpr(ppal) * g_dp.ParGlo(0).ParDouble(59), 0.05 * db.tm2_dpr(ppal))
        For i = 0 To numvert - 1
            ' The floor of 0.51*des keeps every vertex just beyond half the outer tube size, so
            ' the outline cannot cut inside the tube.
            spostref = Max(0.51 * db.tm2_des(ppal), mcs.GeneraValore)
            vers = New G2dVettore(spostref, 0)
            ' Steps of 10 degrees in radians; i from 0 to 35 covers 0 to 350 degrees, and the
            ' polygon closes back on vertex 0.
            angolo = i * PI * 10 / 180
            vers.Ruota(angolo)
            ' The radial offset is scaled by ParDouble(72), the same factor applied to both
            ' circles, so the outline and the tube are drawn at one scale.
            p.Vertice(i) = punto_cen + vers * g_dp.ParGlo(0).ParDouble(72)
        Next i

        dis.AggiungiPoligono(p, String.Empty, _
                             g_dp.ParGlo(0).ParColor(35), istr_palo, isre_palo)

        ' Label shows 10×des and 5×(des-din), i.e. ten times half the wall difference; des=20,
        ' din=18 gives "tubo Ø200.0×10.0".
        testodim1 = String.Format("tubo Ø{0:N1}×{1:N1}", 10 * db.tm2_des(ppal), 5 * (db.tm2_des(ppal) - db.tm2_din(ppal)))
        dis.AggiungiCerchio(punto_cen, db.tm2_des(ppal) * g_dp.ParGlo(0).ParDouble(72), _
                          String.Empty, g_dp.ParGlo(0).ParColor(35), istr_tubo, isre_tubo)
        dis.AggiungiCerchio(punto_cen, db.tm2_din(ppal) * g_dp.ParGlo(0).ParDouble(72), _
                          String.Empty, g_dp.ParGlo(0).ParColor(35), istr_tubo, isre_palo)
        If Not String.IsNullOrEmpty(tit) Then
            ' The title sits above the centre by half the nominal scaled outline width plus a gap
            ' of 0.15*ParDouble(69)*cst.
            dis.AggiungiTesto(punto_cen.Traslato(0, 0.5 * lung * g_dp.ParGlo(0).ParDouble(59) * g_dp.ParGlo(0).ParDouble(72) + 0.15 * g_dp.ParGlo(0).ParDouble(69) * cst), _
                              tit, 0, Allineamento.SopraCentro, String.Empty, g_dp.ParGlo(0).ParColor(40), iste_seztes1)
        End If
        If Not String.IsNullOrEmpty(testodim1) Then
            ' The size label sits to the right by the same half width plus ParDouble(70)*cst.
            dis.AggiungiTesto(punto_cen.Traslato(0.5 * lung * g_dp.ParGlo(0).ParDouble(59) * g_dp.ParGlo(0).ParDouble(72) + g_dp.ParGlo(0).ParDouble(70) * cst, 0), _
                              testodim1, 0, Allineamento.CentroDestra, String.Empty, g_dp.ParGlo(0).ParColor(41), iste_seztes2)
        End If
    End Sub

    ''' <summary>
    ''' Entry point for one pile: gets or creates layers, creates styles, chooses section depths,
    ''' draws pile, tube and dimensions on the pile layer, and, when dis_espl is set, draws the
    ''' selected cross sections stacked below the pile.
    ''' </summary>
    Friend Sub dis_prop_armatura_tv(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dis As ICadDisegno, ByVal vtr As G2dVettore, ByVal cst As Double, ByVal dis_espl As Boolean)

        Dim iste_contornopalo, istr_palo, istr_palo_tr, istr_palo_asse As Integer
        Dim istr_tubo, istr_tubo_tr, isre_tubo As Integer
        Dim istq_quopalo As Integer
        Dim iste_seztes1, iste_seztes2 As Integer
        Dim istr_sezpalo, isre_sezpalo As Integer
        Dim istr_sezallgat_tr, isre_sezallgat As Integer
        Dim qzs() As Double
        Dim i As Integer
        Dim A_, B_, C_, D_, E_ As Integer
        Dim v As Double
        Dim dh As Double
        Dim testodim1 As String

        'recupera/crea livelli
        A_ = dis.Livelli.IndiceDi("ArmaturePalo_Palo")
        ' A missing layer is created non-trappable, non-selectable and non-readable, and its index
        ' is taken as Numero - 1, i.e. the layer just appended.
        If A_ < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Palo", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Palo") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Palo") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Palo") = False
            A_ = dis.Livelli.Numero - 1
        End If
        B_ = dis.Livelli.IndiceDi("ArmaturePalo_Armature")
        If B_ < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Armature", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Armature") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Armature") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Armature") = False
            B_ = dis.Livelli.Numero - 1
        End If
        C_ = dis.Livelli.IndiceDi("ArmaturePalo_Quote")
        If C_ < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Quote", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Quote") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Quote") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Quote") = False
            C_ = dis.Livelli.Numero - 1
        End If
        D_ = dis.Livelli.IndiceDi("ArmaturePalo_Sezioni")
        ' The sections layer is only looked up or created in exploded mode; D_ is used only inside
        ' the dis_espl branch below.
        If dis_espl AndAlso D_ < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Sezioni", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Sezioni") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Sezioni") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Sezioni") = False
            D_ = dis.Livelli.Numero - 1
        End If


        ' Each crea_ helper returns a style index for the given name; the sttr and stre helpers
        ' share names such as "ArmaturePalo_Tubolare" for trait and fill styles of the same
        ' element.
        iste_contornopalo = crea_sttr_armaturapalo_palo_tv_(dis, "ArmaturePalo_ContornoPalo")
        istr_palo = crea_stre_armaturapalo_palo_tv_(dis, "ArmaturePalo_Palo")
        istr_palo_tr = crea_sttr_armaturapalo_palotratteggio_tv_(dis, "ArmaturePalo_TratteggioPalo")
        istr_palo_asse = crea_sttr_armaturapalo_assepalo_tv_(dis, "ArmaturePalo_AssePalo")

        istr_tubo = crea_sttr_armaturapalo_tubolare_tv_(dis, "ArmaturePalo_Tubolare")
        istr_tubo_tr = crea_sttr_armaturapalo_tubolaretratteggio_tv_(dis, "ArmaturePalo_TratteggioTubolare")
        isre_tubo = crea_stre_armaturapalo_tubolare_tv_(dis, "ArmaturePalo_Tubolare")
        istq_quopalo = crea_stqu_armaturapalo_quotepalo_tv_(dis, "ArmaturePalo_QuotePalo", cst)
        iste_seztes1 = crea_stte_armaturapalo_testisezione1_tv_(dis, "ArmaturePalo_SezioneTesti1", cst)
        iste_seztes2 = crea_stte_armaturapalo_testisezione2_tv_(dis, "ArmaturePalo_SezioneTesti2", cst)

        istr_sezpalo = crea_sttr_armaturapalo_palosezione_tv_(dis, "ArmaturePalo_SezionePalo")
        isre_sezpalo = crea_stre_armaturapalo_palosezione_tv_(dis, "ArmaturePalo_SezionePalo")
        istr_sezallgat_tr = crea_sttr_armaturapalo_tubolaresezione_tv_(dis, "ArmaturePalo_SezioneTubolare")
        isre_sezallgat = crea_stre_armaturapalo_tubolaresezione_tv_(dis, "ArmaturePalo_SezioneTubolare")

        ' qzs holds section heights as y values, negative below the origin: markers are drawn at
        ' y=qzs(i) and labels print -qzs(i).
        qzs = dis_prop_armatura_tv_sezioni_scegli_(db, ppal)

        ' attivazione livello frammento singolo palo
        dis.Livelli.Attiva(A_)

        ' Arguments are positional: iste_contornopalo fills the helper's istr_palo, istr_palo_tr
        ' its istr_palo_asse slot order as listed, and istr_palo lands in its isre_palo parameter.
        dis_prop_armatura_tv_palo(db, ppal, qzs, dis, iste_contornopalo, istr_palo_tr, istr_palo_asse, istr_palo, iste_seztes1, vtr, cst)

        dis_prop_armatura_tv_tubo(db, ppal, dis, istr_tubo, istr_tubo_tr, isre_tubo, vtr)

        dis_prop_armatura_tv_quotepalo(db, ppal, dis, istq_quopalo, vtr, cst)

        If dis_espl Then
            ' dh, the largest pile diameter, is the same margin the pile helper uses to extend the
            ' axis below the pile.
            dh = 1 * db.tv3_diametro_max_(ppal)

            ' First section centre: below the pile bottom and the axis overshoot dh, lowered by
            ' half the first scaled section width (ParDouble(109)*tv2_conds) and a gap of
            ' 1.25*ParDouble(69)*cst.
            v = -db.tv3_lunghezza_(ppal, False, True) - dh _
              - 0.5 * g_dp.ParGlo(0).ParDouble(109) * db.tv2_conds(ppal, 0) _
              - 1.25 * g_dp.ParGlo(0).ParDouble(69) * cst

            For i = 0 To qzs.Length - 1
                ' E_ is the field found at depth -qzs(i); a negative result means no field there,
                ' and that section is skipped.
                E_ = db.tv3_campo_da_s_(ppal, CType(-qzs(i), MatCoordLim))
                If E_ >= 0 Then
                    dis.Livelli.Attiva(D_)

                    ' Sections are lettered A, B, C by their index, with depth shown positive;
                    ' qzs(1)=-300 gives "Sezione B-B z=300".
                    testodim1 = String.Format("Sezione {0}-{0} z={1:N0}", ChrW(65 + i), -qzs(i))
                    dis_prop_armatura_tv_sezione(db, ppal, E_, qzs(i), testodim1, dis, istr_sezpalo, isre_sezpalo, istr_sezallgat_tr, isre_sezallgat, iste_seztes1, iste_seztes2, vtr + New G2dVettore(0, v), cst)

                    ' v moves down by 0.55 of the two adjacent scaled section widths plus
                    ' 1.5*ParDouble(69)*cst; a skipped section does not move v, so the next one
                    ' takes its slot.
                    If i < qzs.Length - 1 Then
                        v -= 0.55 * (db.tv2_conds(ppal, i) + db.tv2_conds(ppal, i + 1)) * g_dp.ParGlo(0).ParDouble(109) _
                           + 1.5 * g_dp.ParGlo(0).ParDouble(69) * cst
                    End If
                End If
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Draws the reference lines around the pile top, the pile axis and the section cut markers,
    ''' with y=0 at the origin and depths negative.
    ''' </summary>
    Private Sub dis_prop_armatura_tv_palo(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal qzs() As Double, ByVal dis As ICadDisegno, ByVal istr_palo As Integer, ByVal istr_palo_tr As Integer, ByVal istr_palo_asse As Integer, ByVal isre_palo As Integer, ByVal iste_seztes1 As Integer, ByVal vtr As G2dVettore, ByVal cst As Double)

        Dim dh As Double
        Dim ptl1, ptl2 As G2dPunto
        Dim i As Integer
        Dim testosezione As String


        dh = 1 * db.tv3_diametro_max_(ppal)
        ' With eo2_hstr positive, short horizontal ticks of length dh leave the outer face of the
        ' first segment at y=0, and a line at y=eo2_hstr spans the full width conds(0)+2*dh.
        If db.eo2_hstr > 0 Then
            Dim ptll As G2dPunto = New G2dPunto(-0.5 * db.tv2_conds(ppal, 0), 0)
            Dim ptlr As G2dPunto = New G2dPunto(0.5 * db.tv2_conds(ppal, 0), 0)
            Dim ptll2 As G2dPunto = ptll.Traslato(-dh, 0)
            Dim ptll3 As G2dPunto = ptll.Traslato(-dh, db.eo2_hstr)
            Dim ptlr2 As G2dPunto = ptlr.Traslato(dh, 0)
            Dim ptlr3 As G2dPunto = ptlr.Traslato(dh, db.eo2_hstr)
            dis.AggiungiSegmento(ptll, ptll2, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
            dis.AggiungiSegmento(ptlr, ptlr2, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
            dis.AggiungiSegmento(ptll3, ptlr3, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)

            ' With eo2_hstr and eo2_hmag both positive, matching ticks are drawn at y=-eo2_hmag,
            ' and the dashed outer sides start from that level instead of from y=0.
            If db.eo2_hmag > 0 Then
                Dim ptlm As G2dPunto = ptll.Traslato(0, -db.eo2_hmag)
                Dim ptlm2 As G2dPunto = ptlm.Traslato(-dh, 0)
                Dim ptrm As G2dPunto = ptlr.Traslato(0, -db.eo2_hmag)
                Dim ptrm2 As G2dPunto = ptrm.Traslato(dh, 0)
                dis.AggiungiSegmento(ptrm, ptrm2, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                dis.AggiungiSegmento(ptlm, ptlm2, String.Empty, g_dp.ParGlo(0).ParColor(22), istr_palo)
                ' The dashed sides overshoot both end levels by 0.5*dh.
                dis.AggiungiSegmento(ptlm2.Traslato(0, -0.5 * dh), ptll3.Traslato(0, 0.5 * dh), String.Empty, _
                                    g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
                dis.AggiungiSegmento(ptrm2.Traslato(0, -0.5 * dh), ptlr3.Traslato(0, 0.5 * dh), String.Empty, _
                                     g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
            Else
                dis.AggiungiSegmento(ptll2.Traslato(0, -0.5 * dh), ptll3.Traslato(0, 0.5 * dh), String.Empty, _
                                    g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
                dis.AggiungiSegmento(ptlr2.Traslato(0, -0.5 * dh), ptlr3.Traslato(0, 0.5 * dh), String.Empty, _
                                     g_dp.ParGlo(0).ParColor(22), istr_palo_tr)
            End If
        End If

        ' The axis runs from dh below the pile bottom to dh above the higher of tv2_lta and
        ' eo2_hstr.
        ptl1 = New G2dPunto(0, -db.tv3_lunghezza_(ppal, False, True))
        ptl1.Somma(0, -dh)
        ptl2 = New G2dPunto(0, Max(db.tv2_lta(ppal), db.eo2_hstr))
        ptl2.Somma(0, dh)
        dis.AggiungiSegmento(ptl1, ptl2, String.Empty, g_dp.ParGlo(0).ParColor(31), istr_palo_asse)

        For i = 0 To qzs.Length - 1
            testosezione = CStr(ChrW(65 + i))

            Dim dis_ As Double = db.tv3_diametro_max_(ppal)
            ' Each cut marker spans the largest diameter plus ParDouble(69)*cst on each side at
            ' y=qzs(i), with the section letter at both ends.
            Dim ptl3 As New G2dPunto(-0.5 * dis_ - g_dp.ParGlo(0).ParDouble(69) * cst, qzs(i))
            Dim ptl4 As New G2dPunto(0.5 * dis_ + g_dp.ParGlo(0).ParDouble(69) * cst, qzs(i))

            dis.AggiungiSegmento(ptl3, ptl4, String.Empty, g_dp.ParGlo(0).ParColor(40), istr_palo_tr)
            dis.AggiungiTesto(ptl3, testosezione, 0, Allineamento.SopraCentro, String.Empty, _
                              g_dp.ParGlo(0).ParColor(40), iste_seztes1)
            dis.AggiungiTesto(ptl4, testosezione, 0, Allineamento.SopraCentro, String.Empty, _
                              g_dp.ParGlo(0).ParColor(40), iste_seztes1)
        Next i
    End Sub

    ''' <summary>
    ''' Draws the tube as stacked segments going down from y=0, each with wall rectangles, optional
    ''' spiral half-turns and discontinuity lines, then an optional tip under the last segment.
    ''' </summary>
    Private Sub dis_prop_armatura_tv_tubo(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dis As ICadDisegno, ByVal istr_tubo As Integer, ByVal istr_tubo_tr As Integer, ByVal isre_tubo As Integer, ByVal vtr As G2dVettore)

        Dim y1, y2 As Double

        y1 = 0 : y2 = 0

        Dim pl, pr As G2dPoligono
        Dim i As Integer
        Dim yp1, yp2 As G2dPunto
        Dim pp As G2dPoligono
        Dim lstivi As Double
        Dim numsp As Integer
        Dim punto_ As G2dPunto
        Dim vers, verstras As G2dVettore
        Dim pp2() As G2dPoligono
        Dim ii As Integer

        ' The part above ground, from 0 to tv2_lta, uses the sizes of segment 0.
        If db.tv2_lta(ppal) > 0 Then
            y1 = db.tv2_lta(ppal)

            pl = New G2dPoligono(4)
            pl.Vertice(0) = New G2dPunto(-0.5 * db.tv2_conde(ppal, 0), y2)
            pl.Vertice(1) = New G2dPunto(-0.5 * db.tv2_condi(ppal, 0), y2)
            pl.Vertice(2) = New G2dPunto(-0.5 * db.tv2_condi(ppal, 0), y1)
            pl.Vertice(3) = New G2dPunto(-0.5 * db.tv2_conde(ppal, 0), y1)

            pr = New G2dPoligono(4)
            pr.Vertice(0) = New G2dPunto(0.5 * db.tv2_condi(ppal, 0), y2)
            pr.Vertice(1) = New G2dPunto(0.5 * db.tv2_conde(ppal, 0), y2)
            pr.Vertice(2) = New G2dPunto(0.5 * db.tv2_conde(ppal, 0), y1)
            pr.Vertice(3) = New G2dPunto(0.5 * db.tv2_condi(ppal, 0), y1)

            dis.AggiungiPoligono(pl, String.Empty, Color.Black, istr_tubo, isre_tubo)
            dis.AggiungiPoligono(pr, String.Empty, Color.Black, istr_tubo, isre_tubo)
        End If

        ' ciclo sui conci
        ' traccia su distinta di armatura, in forma non espansa, senza dettaglio sui concio
        y1 = 0 : y2 = 0
        ' Segments are stacked downward: y1 is the top and y2 the bottom of segment i; heights 100
        ' and 150 give 0 to -100 and -100 to -250.
        For i = 0 To db.tv2_connro(ppal) - 1

            y1 = y2
            y2 -= db.tv2_conh(ppal, i)

            pl = New G2dPoligono(4)
            pl.Vertice(0) = New G2dPunto(-0.5 * db.tv2_conde(ppal, i), y2)
            pl.Vertice(1) = New G2dPunto(-0.5 * db.tv2_condi(ppal, i), y2)
            pl.Vertice(2) = New G2dPunto(-0.5 * db.tv2_condi(ppal, i), y1)
            pl.Vertice(3) = New G2dPunto(-0.5 * db.tv2_conde(ppal, i), y1)

            pr = New G2dPoligono(4)
            pr.Vertice(0) = New G2dPunto(0.5 * db.tv2_condi(ppal, i), y2)
            pr.Vertice(1) = New G2dPunto(0.5 * db.tv2_conde(ppal, i), y2)
            pr.Vertice(2) = New G2dPunto(0.5 * db.tv2_conde(ppal, i), y1)
            pr.Vertice(3) = New G2dPunto(0.5 * db.tv2_condi(ppal, i), y1)

            dis.AggiungiPoligono(pl, String.Empty, Color.Black, istr_tubo, isre_tubo)
            dis.AggiungiPoligono(pr, String.Empty, Color.Black, istr_tubo, isre_tubo)

            ' aggiunta spire
            If db.tv3_concio_ha_spira_(ppal, i) Then
                ' questo concio ha delle spire, aggiunta su layout di montaggio
                lstivi = db.tv2_conh(ppal, i) / db.tv2_conps(ppal, i)
                ' Whole turns only: tv2_conh=100 with pitch tv2_conps=30 gives 3.33, floored to 3.
                ' The pitch must be positive, since a zero pitch makes the ratio infinite and
                ' Convert.ToInt32 then throws.
                numsp = Convert.ToInt32(Math.Floor(lstivi))
                If numsp > 0 Then
                    For ii = 0 To numsp - 1
                        ' versori di inclinazione delle spire
                        punto_ = New G2dPunto(0, y1 - ii * db.tv2_conps(ppal, i))
                        vers = -1 * G2dVettore.VersoreJy
                        verstras = G2dVettore.VersoreIx
                        ' spira in primo piano
                        pp2 = dis_prop_armatura_tv_polisemispira_sez(punto_, vers, verstras, _
                                                                0.45 * db.tv2_conps(ppal, i), _
                                                                0.5 * db.tv2_conde(ppal, i), 0.5 * db.tv2_conds(ppal, i), _
                                                                db.tv2_conssi(ppal, i), db.tv2_consse(ppal, i))
                        ' Of the two polygons returned, the first gets fill index 1 and the second
                        ' gets the tube fill style.
                        dis.AggiungiPoligono(pp2(0), String.Empty, Color.Black, istr_tubo, 1)
                        dis.AggiungiPoligono(pp2(1), String.Empty, Color.Black, istr_tubo, isre_tubo)
                        ' spira in secondo piano
                        punto_ = New G2dPunto(0, y1 - (ii + 0.9) * db.tv2_conps(ppal, i))
                        vers = G2dVettore.VersoreJy
                        verstras = -1 * G2dVettore.VersoreIx
                        pp2 = dis_prop_armatura_tv_polisemispira_sez(punto_, vers, verstras, _
                                                                0.45 * db.tv2_conps(ppal, i), _
                                                                0.5 * db.tv2_conde(ppal, i), 0.5 * db.tv2_conds(ppal, i), _
                                                                db.tv2_conssi(ppal, i), db.tv2_consse(ppal, i))
                        dis.AggiungiPoligono(pp2(0), String.Empty, Color.Black, istr_tubo, 1)
                        dis.AggiungiPoligono(pp2(1), String.Empty, Color.Black, istr_tubo, isre_tubo)
                    Next ii
                End If
            End If

            ' aggiunta traccia discontinuita
            yp1 = New G2dPunto(-0.5 * db.tv2_condi(ppal, i), y1)
            yp2 = New G2dPunto(+0.5 * db.tv2_condi(ppal, i), y1)
            dis.AggiungiSegmento(yp1, yp2, String.Empty, _
                                 g_dp.ParGlo(0).ParColor(29), istr_tubo)

            yp1 = New G2dPunto(-0.5 * db.tv2_condi(ppal, i), y2)
            yp2 = New G2dPunto(+0.5 * db.tv2_condi(ppal, i), y2)
            dis.AggiungiSegmento(yp1, yp2, String.Empty, _
                                 g_dp.ParGlo(0).ParColor(29), istr_tubo)

        Next i

        ' aggiunta puntazza (se presente)
        If db.tv3_ha_punta_(ppal) Then
            ' The tip triangle hangs below the bottom of the last segment, tv2_ptl wide and
            ' tv2_pth high; with no segments, y2 is still 0 and the tip starts at the origin.
            pp = New G2dPoligono(3)
            pp.Vertice(0) = New G2dPunto(-0.5 * db.tv2_ptl(ppal), y2)
            pp.Vertice(1) = New G2dPunto(+0.5 * db.tv2_ptl(ppal), y2)
            pp.Vertice(2) = New G2dPunto(0, y2 - db.tv2_pth(ppal))
            dis.AggiungiPoligono(pp, String.Empty, Color.Black, istr_tubo, isre_tubo)
        End If
    End Sub
#End Region


End Module
