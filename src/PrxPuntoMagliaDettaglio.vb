Imports OmniaIS
Imports OmniaIS.Cad
Imports OmniaIS.Cmd
Imports OmniaIS.G2d
Imports OmniaIS.Col
Imports OmniaIS.UMisConvenzioni
Imports OmniaIS.Usr
Imports OmniaIS.WGdi
Imports OmniaIS.std

Partial Friend Class PrxPuntoMagliaDettaglio
    Inherits OmniaIS.CadElemento

    '''Database e ricerca
    Private m_db As DBPalificate
    ''' <summary>
    ''' Only handed back through Risultati and passed on by Clone; none of the drawing code reads
    ''' it.
    ''' </summary>
    Private m_ri As DBRisultati

    'Dati elemento
    Private m_ppm As Integer
    ''' <summary>
    ''' Each flag turns one part on or off in DisegnaElemento, Esporta and Limiti: m_dstr the layer
    ''' band, m_dpal the pile, m_dpm the marker circle, m_die the info column. The axis is drawn
    ''' when either m_dpm or m_dpal is set. The label is drawn when any of m_dind, m_dnom or m_dndw
    ''' is set, and testo_puntomaglia receives all three.
    ''' </summary>
    Private m_dpm, m_dpal, m_dstr, m_dind, m_dnom, m_dndw, m_die As Boolean
    Private m_pcas, m_pses As Integer
    ''' <summary>
    ''' Multiplies every text and row height read from ParDouble 29 to 33, and the offsets derived
    ''' from them. Changing it scales all lettering, dimension offsets and the info-box layout
    ''' together.
    ''' </summary>
    Private m_cst As Double

    'Appoggio disegno
    Private m_cd_pal_xmin, m_cd_pal_xmax As Double
    ''' <summary>
    ''' Model-space extents, filled once by CalcoliDisegno. The z values are taken from the .y
    ''' coordinate of G2dPunto, so "z" here means the vertical axis of the drawing.
    ''' </summary>
    Private m_cd_pal_zmin, m_cd_pal_zmax As Double
    ''' <summary>
    ''' The band reuses the pile's x range widened on both sides. The layer rectangles, the layer
    ''' dimensions (right edge) and the pile's above-ground and embedded dimensions (left edge) all
    ''' hang off these edges.
    ''' </summary>
    Private m_cd_str_xmin, m_cd_str_xmax As Double
    Private m_cd_str_zmin, m_cd_str_zmax As Double

    'Appoggio calcolo sezione
    Private m_cs_str_pms() As OmniaIS.G2dPunto
    ''' <summary>
    ''' Parallel arrays indexed by layer: the point where each leader meets the band, the joined
    ''' body text, and the box height in rows (body rows plus the title row).
    ''' </summary>
    Private m_cs_str_txt() As String
    Private m_cs_str_nrig() As Integer
    ''' <summary>
    ''' Widest row over all layers, counted in characters. Every box shares this width, so the boxes
    ''' line up as one column of equal width.
    ''' </summary>
    Private m_cs_str_ncol As Integer
    Private m_cs_str_xmin, m_cs_str_xmax As Double
    Private m_cs_str_zmin, m_cs_str_zmax As Double
    ''' <summary>
    ''' Vertical gap between consecutive boxes, set to one row height; DisegnaInfo and the zmin sum
    ''' both step by it.
    ''' </summary>
    Private m_cs_str_dzst As Double

    ''' <summary>
    ''' Stores every argument unchanged, then computes the layout. The cache reflects the database
    ''' as it was at construction, so later database edits only show up in a new instance; Clone
    ''' builds one the same way.
    ''' </summary>
    Friend Sub New(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ppm As Integer, _
                   ByVal dpm As Boolean, ByVal dpal As Boolean, ByVal dstr As Boolean, ByVal dind As Boolean, _
                   ByVal dnom As Boolean, ByVal dndw As Boolean, ByVal die As Boolean, _
                   ByVal pcas As Integer, ByVal pses As Integer, ByVal cst As Double)
        m_db = db
        m_ri = ri

        m_ppm = ppm
        m_dpm = dpm
        m_dpal = dpal
        m_dstr = dstr
        m_dind = dind
        m_dnom = dnom
        m_dndw = dndw
        m_die = die
        m_pcas = pcas
        m_pses = pses
        m_cst = cst

        ' Must run after the assignments above, because CalcoliDisegno reads m_db, m_ppm and
        ' m_cst.
        CalcoliDisegno()
    End Sub

    ''' <summary>
    ''' Lays out the drawing once: the extents of the pile (m_cd_pal_*) and of the layer band around
    ''' it (m_cd_str_*, the pile width plus ParDouble(28) on each side), and one info box per layer
    ''' (text, rows, widest row) stacked to the right of the band from its top (m_cs_str_*).
    ''' </summary>
    Private Sub CalcoliDisegno()
        ' With no pile (type Nessuno or a negative index), the origin, top and bottom all return
        ' G2dPunto.Zero, so the pile extents shrink to a single point.
        Dim o As OmniaIS.G2dPunto = PuntoOrigine()
        Dim ps As OmniaIS.G2dPunto = PuntoSuperiore(), pi As OmniaIS.G2dPunto = PuntoInferiore()
        ' Both start at the origin x, so the min/max below still give a valid range when the pile
        ' check fails and tp3_estremi_x is not called.
        Dim xt1 As Double = o.x, xt0 As Double = o.x
        If m_db.pm2_tpa(m_ppm) <> TipoPalo.Nessuno AndAlso m_db.pm2_ipa(m_ppm) >= 0 Then
            m_db.tp3_estremi_x(m_db.pm2_tpa(m_ppm), m_db.pm2_ipa(m_ppm), o.x, m_db.pm2_teta(m_ppm), xt1, xt0)
        End If
        ' Example: extremes −0.3 and 0.3 with axis ends at x 0.5 and −1 give xmin −1 and xmax 0.5.
        m_cd_pal_xmin = Math.Min(Math.Min(xt1, xt0), Math.Min(ps.x, pi.x))
        m_cd_pal_xmax = Math.Max(Math.Max(xt1, xt0), Math.Max(ps.x, pi.x))
        m_cd_pal_zmin = Math.Min(ps.y, pi.y)
        m_cd_pal_zmax = Math.Max(ps.y, pi.y)

        Dim istr As Integer = m_db.pm2_ist(m_ppm)
        ' A negative stratigraphy index counts as zero layers. The band height then falls back to
        ' the pile's own z range, and both box loops do nothing.
        Dim nstr As Integer = If(istr >= 0, m_db.st2_strnro(istr), 0)
        ' Added to each side of the pile range. Example: a pile spanning x −0.4 to 0.4 with a
        ' value of 2 gives a band from −2.4 to 2.4.
        Dim lar As Double = g_dp.ParGlo(0).ParDouble(28)
        m_cd_str_xmin = m_cd_pal_xmin - lar
        m_cd_str_xmax = m_cd_pal_xmax + lar
        If nstr > 0 Then
            ' Layers are read top-down: the band top is the first layer's z0 and its bottom is the
            ' last layer's z1.
            m_cd_str_zmax = m_db.st3_strato_z0_(istr, 0)
            m_cd_str_zmin = m_db.st3_strato_z1_(istr, nstr - 1)
        Else
            m_cd_str_zmax = m_cd_pal_zmax
            m_cd_str_zmin = m_cd_pal_zmin
        End If

        ' Each array gets at least one slot even with no layers. With nstr = 0 the loop below
        ' never writes them, and slot 0 keeps its default value.
        ReDim m_cs_str_pms(Math.Max(nstr, 1) - 1), m_cs_str_txt(Math.Max(nstr, 1) - 1), m_cs_str_nrig(Math.Max(nstr, 1) - 1)
        Dim oot As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito
        ' Minimum width in characters: the title format with a two-digit number is 15 characters.
        ' The shared width therefore fits every title up to layer 99, even when all body rows are
        ' shorter.
        m_cs_str_ncol = "** STRATO 00 **".Length
        For i As Integer = 0 To nstr - 1
            ' z0 and z1 are used here only for the z row text and for the anchor's mid-height.
            Dim z0 As Double = m_db.st3_strato_z0_(istr, i), z1 As Double = m_db.st3_strato_z1_(istr, i)
            Dim itt As Integer = m_db.st2_strtt(istr, i)
            Dim righe As New List(Of String)
            ' The soil index must lie between 0 and tt2_nro − 1. Otherwise the body shows only the
            ' z-range row, so a layer without a valid soil still gets a one-row box.
            If itt >= 0 AndAlso itt < m_db.tt2_nro Then
                righe.Add(m_db.tt3_nome_terreno_(itt, True, True))
                righe.Add("z: " & g_dp.UnitaMisura.TestoMisura(z0, UMisConvenzioni.Tipologia.Quota, oot) & " ÷ " & g_dp.UnitaMisura.TestoMisura(z1, UMisConvenzioni.Tipologia.Quota, oot))
                righe.Add("γ: " & g_dp.UnitaMisura.TestoMisura(m_db.tt2_gt(itt), UMisConvenzioni.Tipologia.TerrenoPesoSpecifico, oot))
                ' The c and φ rows appear only when the soil has at least one stored pair, and
                ' only entry 0 is shown. φ is printed directly in degrees with at most one
                ' decimal, without going through UnitaMisura: 30 prints as "30°" and 27.5 as
                ' "27.5°".
                If m_db.tt2_nvcfi(itt) > 0 Then
                    righe.Add("c: " & g_dp.UnitaMisura.TestoMisura(m_db.tt2_c(itt, 0), UMisConvenzioni.Tipologia.GeoCoesione, oot))
                    righe.Add(String.Format("φ: {0:0.#}°", m_db.tt2_fi(itt, 0)))
                End If
                ' The su row likewise shows only the first stored value, and only when tt2_nvsu is
                ' positive.
                If m_db.tt2_nvsu(itt) > 0 Then righe.Add("su: " & g_dp.UnitaMisura.TestoMisura(m_db.tt2_su(itt, 0), UMisConvenzioni.Tipologia.GeoCoesione, oot))
            Else
                righe.Add("z: " & g_dp.UnitaMisura.TestoMisura(z0, UMisConvenzioni.Tipologia.Quota, oot) & " ÷ " & g_dp.UnitaMisura.TestoMisura(z1, UMisConvenzioni.Tipologia.Quota, oot))
            End If
            ' The width counts characters, not rendered glyph widths; the per-character factor
            ' applied later turns it into drawing units.
            For Each r As String In righe
                m_cs_str_ncol = Math.Max(m_cs_str_ncol, r.Length)
            Next
            ' The rows are joined with Environment.NewLine, so each row becomes one line of a
            ' single string stored per layer.
            m_cs_str_txt(i) = String.Join(Environment.NewLine, righe)
            ' The title row is drawn apart, above the text, and counted here.
            m_cs_str_nrig(i) = righe.Count + 1
            ' The leader anchor is on the band's right edge at the layer's mid-height. Example: z0
            ' = −2 and z1 = −5 give y = −3.5.
            m_cs_str_pms(i) = New OmniaIS.G2dPunto(m_cd_str_xmax, 0.5 * (z0 + z1))
        Next

        ' Row height. DisegnaInfo recomputes it with the same formula, and
        ' CadImpostaStileTestoInfo uses it as the text height. Keep all three in step so the
        ' cached column extents match what is drawn.
        Dim h_r As Double = g_dp.ParGlo(0).ParDouble(29) * m_cst
        ' Box width in drawing units: (widest row + 1) characters, times a per-character factor,
        ' times the row height. Example: ncol 20, factor 0.6 and h_r 2 give 21 × 0.6 × 2 = 25.2.
        Dim lrig As Double = (m_cs_str_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * h_r
        m_cs_str_dzst = h_r
        ' The column starts four row heights to the right of whichever reaches further right, the
        ' band or the pile.
        m_cs_str_xmin = Math.Max(m_cd_str_xmax, m_cd_pal_xmax) + 4 * h_r
        m_cs_str_xmax = m_cs_str_xmin + lrig
        ' Stacking starts from the higher of the band top and the pile top. DisegnaInfo starts its
        ' Y at this same value.
        m_cs_str_zmax = Math.Max(m_cd_str_zmax, m_cd_pal_zmax)
        m_cs_str_zmin = m_cs_str_zmax
        ' Each box takes nrig·h_r plus one gap, the same step DisegnaInfo uses, so zmin ends at
        ' the bottom of the last gap. Example: h_r 1 with boxes of 6 and 2 rows gives zmin = zmax
        ' − 7 − 3 = zmax − 10.
        For i As Integer = 0 To nstr - 1
            m_cs_str_zmin -= m_cs_str_nrig(i) * h_r + m_cs_str_dzst
        Next
    End Sub

    ''' <summary>
    ''' Read-only access to the constructor arguments; the element never replaces them after
    ''' construction.
    ''' </summary>
    Friend ReadOnly Property DataBase() As DBPalificate
        Get
            Return m_db
        End Get
    End Property
    Friend ReadOnly Property Risultati() As DBRisultati
        Get
            Return m_ri
        End Get
    End Property

    ''' <summary>
    ''' Index of the drawn entry in the pm2_* tables; InfoStringa and InfoStringaPunto write the
    ''' same value as ipma.
    ''' </summary>
    Friend ReadOnly Property Puntatore() As Integer
        Get
            Return m_ppm
        End Get
    End Property

    ''' <summary>
    ''' Outline for the marker circle (tratt False: solid, width ParDouble(9)) and for the axis
    ''' (tratt True: dashed at the same width, plus a solid ParColor(7) fill).
    ''' </summary>
    Private Sub CadImpostaStileTrattoPunto(ByVal sttr As OmniaIS.CadStileTratto, ByVal tratt As Boolean)
        Dim sp As Single = Val2Single(g_dp.ParGlo(0).ParDouble(9))
        If tratt Then
            sttr.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta
            sttr.Tratto.Spessore = sp
            ' The dash pattern scales with the width: four entries of 5, 1, 2 and 1 times the
            ' width, so a width of 0.25 gives 1.25, 0.25, 0.5 and 0.25.
            sttr.Tratto.Tratteggio = New Single() {5 * sp, sp, 2 * sp, sp}

            sttr.UsaRiempimento = True
            sttr.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
            sttr.Riempimento.Colore = g_dp.ParGlo(0).ParColor(7)
        Else
            sttr.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta
            sttr.Tratto.Spessore = Val2Single(sp)
        End If
    End Sub

    ''' <summary>
    ''' Outline of the leaders that join info boxes to layers. Its width is ParDouble(20), the same
    ''' value CadImpostaStileTestoInfo uses for the box borders.
    ''' </summary>
    Private Sub CadImpostaStileTrattoInfo(ByVal sttr As OmniaIS.CadStileTratto)
        Dim sp As Single = Val2Single(g_dp.ParGlo(0).ParDouble(20))

        sttr.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta
        sttr.Tratto.Spessore = sp

        sttr.UsaRiempimento = True
        sttr.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
        sttr.Riempimento.Colore = Color.Gray
    End Sub

    ''' <summary>
    ''' Solid ParColor(7) fill, the same color the dashed axis style sets, so the marker and axis
    ''' match.
    ''' </summary>
    Private Sub CadImpostaStileRetinoPunto(ByVal stre As OmniaIS.CadStileRetino)
        stre.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta

        stre.UsaRiempimento = True
        stre.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
        stre.Riempimento.Colore = g_dp.ParGlo(0).ParColor(7)
    End Sub

    ''' <summary>
    ''' Solid for pile outlines (tratt False). Dashed at 5 and 2.5 times the width (tratt True) for
    ''' the lines drawn inside PaloGenerico segments.
    ''' </summary>
    Private Sub CadImpostaStileTrattoPalo(ByVal sttr As OmniaIS.CadStileTratto, ByVal tratt As Boolean)
        Dim sp As Single = Val2Single(g_dp.ParGlo(0).ParDouble(8))

        If tratt Then
            sttr.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta
            sttr.Tratto.Spessore = sp
            sttr.Tratto.Tratteggio = New Single() {5 * sp, 2.5 * sp}
        Else
            sttr.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta
            sttr.Tratto.Spessore = Val2Single(sp)
        End If
    End Sub
    ''' <summary>
    ''' Solid ParColor(0) fill shared by every pile polygon, spiral half and tip triangle.
    ''' </summary>
    Private Sub CadImpostaStileRetinoPalo(ByVal stre As OmniaIS.CadStileRetino)
        stre.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta

        stre.UsaRiempimento = True
        stre.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
        stre.Riempimento.Colore = g_dp.ParGlo(0).ParColor(0)
    End Sub
    ''' <summary>
    ''' Elevation labels along the pile. The height is ParDouble(33)·m_cst but never below 1, so 0.4
    ''' × 2 = 0.8 is raised to 1. With no border and no background, the labels sit directly on the
    ''' drawing.
    ''' </summary>
    Private Sub CadImpostaStileTestoPalo(ByVal stte As OmniaIS.CadStileTesto)
        Dim ss As Single = Math.Max(Val2Single(g_dp.ParGlo(0).ParDouble(33) * m_cst), 1)

        stte.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta
        stte.Testo.Altezza = ss

        stte.UsaRiempimentoTesto = True
        stte.RiempimentoTesto.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
        stte.RiempimentoTesto.Colore = Color.Black

        stte.UsaBordo = False

        stte.UsaSfondo = False
    End Sub
    ''' <summary>
    ''' Dimension style for pile lengths, with the same height floor of 1 as the labels. It starts
    ''' text-only, so segment and length dimensions show just their numbers; the above-ground and
    ''' embedded dimensions switch this off later on the same instance. Arrow size is 0.2 of the
    ''' text height and the extension limit equals it, so a height of 2.5 gives arrows of 0.5.
    ''' </summary>
    Private Sub CadImpostaStileQuotaPalo(ByVal stqu As OmniaIS.CadStileQuota)
        Dim ss As Single = Math.Max(Val2Single(g_dp.ParGlo(0).ParDouble(32) * m_cst), 1)

        stqu.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta

        stqu.DisegnaSoloTesto = True

        stqu.Testo.Altezza = ss

        stqu.AdattaTesto = g_dp.ParGlo(0).ParBoolean(6)
        stqu.DimensioniPuntaFreccia = stqu.Testo.Altezza * 0.2
        stqu.StilePuntaFreccia = OmniaIS.Cad.TipoPuntaFreccia.Tick
        stqu.LunghezzaMaxEstensione = stqu.Testo.Altezza
    End Sub
    ''' <summary>
    ''' Edge width shared by the layer and falda rectangles and passed to their dimensions' drawing
    ''' calls.
    ''' </summary>
    Private Sub CadImpostaStileTrattoStrati(ByVal sttr As OmniaIS.CadStileTratto)
        sttr.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta

        sttr.Tratto.Spessore = Val2Single(g_dp.ParGlo(0).ParDouble(10))
    End Sub

    ''' <summary>
    ''' Layer and falda thickness dimensions, shown with one decimal. Unlike the pile styles, the
    ''' height ParDouble(30)·m_cst has no floor. The same ParDouble(30)·m_cst also sets how far
    ''' right of the band these dimensions sit in DisegnaStrati, EsportaStrati and Limiti.
    ''' </summary>
    Private Sub CadImpostaStileQuotaStrati(ByVal stqu As OmniaIS.CadStileQuota)
        stqu.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta

        stqu.Testo.Altezza = Val2Single(g_dp.ParGlo(0).ParDouble(30) * m_cst)
        stqu.AdattaTesto = g_dp.ParGlo(0).ParBoolean(7)
        stqu.DimensioniPuntaFreccia = stqu.Testo.Altezza * 0.2
        stqu.StilePuntaFreccia = OmniaIS.Cad.TipoPuntaFreccia.Tick
        stqu.LunghezzaMaxEstensione = stqu.Testo.Altezza
        stqu.NumeroDecimali = 1
    End Sub
    ''' <summary>
    ''' Looks up the soil of layer istra in this entry's stratigraphy and takes the hatch color and
    ''' tile from ColoreTerreno and RetinoTerreno, with the tile scaled to 0.1. DisegnaStrati reuses
    ''' one style object and calls this once per layer, so each call must set every field a previous
    ''' call set.
    ''' </summary>
    Private Sub CadImpostaStileRetinoStrato(ByVal stre As OmniaIS.CadStileRetino, ByVal istra As Integer)
        stre.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta

        stre.UsaRiempimento = True
        stre.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.CampitinoAT1I
        stre.Riempimento.Colore = ColoreTerreno(m_db, m_db.st2_strtt(m_db.pm2_ist(m_ppm), istra))
        stre.Riempimento.Piastrella = RetinoTerreno(m_db, m_db.st2_strtt(m_db.pm2_ist(m_ppm), istra))
        stre.Riempimento.PiastrellaScala = 0.1
    End Sub
    ''' <summary>
    ''' Translucent solid fill. ParInteger(1) is treated as a percentage and scaled to 0–255 alpha:
    ''' 40 gives 102, and 50 gives 127.5, which CInt rounds to the even 128. Applied to the same
    ''' object that held a layer hatch, it switches Tipo back to Pieno.
    ''' </summary>
    Private Sub CadImpostaStileRetinoFalda(ByVal stre As OmniaIS.CadStileRetino)
        stre.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta

        stre.UsaRiempimento = True
        stre.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
        stre.Riempimento.Colore = g_dp.ParGlo(0).ParColor(14).AssegnaAlpha(CInt(g_dp.ParGlo(0).ParInteger(1) * 255 / 100))
    End Sub

    ''' <summary>
    ''' Body text of every info box: black text with a black border of width ParDouble(20) on a
    ''' ParColor(21) background. Its height equals the row height h_r from CalcoliDisegno.
    ''' </summary>
    Private Sub CadImpostaStileTestoInfo(ByVal stte As OmniaIS.CadStileTesto)
        Dim ss As Single = Val2Single(g_dp.ParGlo(0).ParDouble(29) * m_cst)
        Dim sb As Single = Val2Single(g_dp.ParGlo(0).ParDouble(20))

        stte.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta
        stte.Testo.Altezza = ss

        stte.UsaRiempimentoTesto = True
        stte.RiempimentoTesto.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
        stte.RiempimentoTesto.Colore = Color.Black

        stte.UsaBordo = True
        stte.TrattoBordo.Spessore = sb
        stte.RiempimentoBordo.Colore = Color.Black

        stte.UsaSfondo = True
        stte.RiempimentoSfondo.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Pieno
        stte.RiempimentoSfondo.Colore = g_dp.ParGlo(0).ParColor(21)
    End Sub

    ''' <summary>
    ''' Title strip: same height and border width as the body, with a linear gradient at angle 90
    ''' from the layer's soil color to white. A negative istra uses ParColor(20) as the first
    ''' gradient color instead.
    ''' </summary>
    Private Sub CadImpostaStileTestoInfoTitoli(ByVal stte As OmniaIS.CadStileTesto, ByVal istra As Integer)
        Dim ss As Single = Val2Single(g_dp.ParGlo(0).ParDouble(29) * m_cst)
        Dim sb As Single = Val2Single(g_dp.ParGlo(0).ParDouble(20))

        stte.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta
        stte.Testo.Altezza = ss

        stte.UsaBordo = True
        stte.TrattoBordo.Spessore = sb

        stte.UsaSfondo = True
        stte.RiempimentoSfondo.Tipo = OmniaIS.CadDatiTinta.TipoRetino.GradLin
        If istra < 0 Then
            stte.RiempimentoSfondo.GradLinColore0 = g_dp.ParGlo(0).ParColor(20)
        Else
            stte.RiempimentoSfondo.GradLinColore0 = ColoreTerreno(m_db, m_db.st2_strtt(m_db.pm2_ist(m_ppm), istra))
        End If
        stte.RiempimentoSfondo.GradLinColore1 = Color.White
        stte.RiempimentoSfondo.GradLinAngolo = 90
    End Sub
    ''' <summary>
    ''' Top end of the pile: the origin moved along the axis by tp3_lunghezza_sup_, using
    ''' tp3_punto_asse_2d with the tilt pm2_teta. Without a pile it is just the origin.
    ''' </summary>
    Private Function PuntoSuperiore() As OmniaIS.G2dPunto
        Dim psup As OmniaIS.G2dPunto = PuntoOrigine()

        If m_db.pm2_tpa(m_ppm) = TipoPalo.Nessuno OrElse _
            m_db.pm2_ipa(m_ppm) < 0 Then Return psup

        Dim lsup As Double = m_db.tp3_lunghezza_sup_(m_db.pm2_tpa(m_ppm), m_db.pm2_ipa(m_ppm))
        Dim dx As Double, dz As Double
        m_db.tp3_punto_asse_2d(lsup, m_db.pm2_teta(m_ppm), dx, dz)

        Return psup.Traslato(dx, dz)
    End Function

    ''' <summary>
    ''' Same walk with the length negated, so the bottom end lies on the opposite side of the origin
    ''' from the top. Lengths of 1 above and 10 below give signed distances +1 and −10 along the
    ''' axis.
    ''' </summary>
    Private Function PuntoInferiore() As OmniaIS.G2dPunto
        Dim pinf As OmniaIS.G2dPunto = PuntoOrigine()

        If m_db.pm2_tpa(m_ppm) = TipoPalo.Nessuno OrElse _
            m_db.pm2_ipa(m_ppm) < 0 Then Return pinf

        Dim linf As Double = m_db.tp3_lunghezza_inf_(m_db.pm2_tpa(m_ppm), m_db.pm2_ipa(m_ppm))
        Dim dx As Double, dz As Double
        m_db.tp3_punto_asse_2d(-linf, m_db.pm2_teta(m_ppm), dx, dz)

        Return pinf.Traslato(dx, dz)
    End Function

    ''' <summary>
    ''' x is always 0 and only z comes from eo2_zppo, so every entry is drawn on a local axis at x =
    ''' 0. Without a pile the origin is (0, 0), not (0, eo2_zppo).
    ''' </summary>
    Private Function PuntoOrigine() As OmniaIS.G2dPunto
        If m_db.pm2_tpa(m_ppm) = TipoPalo.Nessuno OrElse m_db.pm2_ipa(m_ppm) < 0 Then
            Return G2dPunto.Zero
        Else
            Dim porg As New OmniaIS.G2dPunto(0, m_db.eo2_zppo)

            Return porg
        End If
    End Function

    ''' <summary>
    ''' Point at signed distance d along the axis from the origin. The segment loops pass negative
    ''' running sums of segment heights, the same sign PuntoInferiore uses, so segments stack from
    ''' the origin toward the bottom end.
    ''' </summary>
    Private Function PuntoAsse(ByVal d As Double) As OmniaIS.G2dPunto
        Dim pfo As OmniaIS.G2dPunto = PuntoOrigine()

        If m_db.pm2_tpa(m_ppm) = TipoPalo.Nessuno OrElse m_db.pm2_ipa(m_ppm) < 0 Then Return pfo

        Dim dx As Double, dz As Double
        m_db.tp3_punto_asse_2d(d, m_db.pm2_teta(m_ppm), dx, dz)

        Return pfo.Traslato(dx, dz)
    End Function

    ''' <summary>
    ''' Marker circle of diameter ParDouble(4) at the origin. Limiti reserves half that diameter on
    ''' each side of the origin, so both read the same parameter.
    ''' </summary>
    Private Sub DisegnaPuntoMaglia(ByVal dis As OmniaIS.WGdiDisegnatore, _
                                   ByVal tr_rf As OmniaIS.G2dTrasf, ByVal tr_fd As OmniaIS.G2dTrasf, _
                                   ByVal ist As OmniaIS.CadInsStili, ByVal opzd As OmniaIS.Cad.OpzDisegno)
        Dim cerpun As New OmniaIS.G2dCerchio
        cerpun.Centro = PuntoOrigine()
        cerpun.Diametro = g_dp.ParGlo(0).ParDouble(4)

        Dim sttpun As New OmniaIS.CadStileTratto
        CadImpostaStileTrattoPunto(sttpun, False)
        Dim stepun As New OmniaIS.CadStileRetino
        CadImpostaStileRetinoPunto(stepun)

        OmniaIS.Cad.DisegnaCerchio(dis, cerpun, tr_rf, tr_fd, Color.Black, sttpun, stepun, opzd)
    End Sub

    ''' <summary>
    ''' DXF counterpart: the circle is written as centre and radius, and its fill is hidden unless
    ''' opz.EsportaRetini is set.
    ''' </summary>
    Private Sub EsportaPuntoMaglia(ByVal sc As OmniaIS.ICadDxfDisegno, _
                                   ByVal tr_rf As OmniaIS.G2dTrasf, _
                                   ByVal ist As OmniaIS.CadInsStili, ByVal opz As OmniaIS.Cad.OpzEsportaDxf)
        Dim cerpun As New OmniaIS.G2dCerchio
        cerpun.Centro = PuntoOrigine()
        cerpun.Diametro = g_dp.ParGlo(0).ParDouble(4)

        Dim sttpun As New OmniaIS.CadStileTratto
        CadImpostaStileTrattoPunto(sttpun, False)
        Dim stepun As New OmniaIS.CadStileRetino
        CadImpostaStileRetinoPunto(stepun)

        stepun.Visibile = opz.EsportaRetini
        OmniaIS.Cad.EsportaCerchio(sc, cerpun.Centro, cerpun.Raggio, tr_rf, Color.Black, sttpun, stepun)
    End Sub

    ''' <summary>
    ''' Dashed segment from the top end to the bottom end. Without a pile both ends are the origin,
    ''' and the segment has zero length.
    ''' </summary>
    Private Sub DisegnaAsse(ByVal dis As OmniaIS.WGdiDisegnatore, _
                            ByVal tr_rf As OmniaIS.G2dTrasf, ByVal tr_fd As OmniaIS.G2dTrasf, _
                            ByVal ist As OmniaIS.CadInsStili, ByVal opzd As OmniaIS.Cad.OpzDisegno)
        Dim segasse As New OmniaIS.G2dSegmento
        segasse.p0 = PuntoSuperiore()
        segasse.p1 = PuntoInferiore()

        Dim sttasse As New OmniaIS.CadStileTratto
        CadImpostaStileTrattoPunto(sttasse, True)

        OmniaIS.Cad.DisegnaSegmento(dis, segasse, tr_rf, tr_fd, Color.Black, sttasse, opzd)
    End Sub

    Private Sub EsportaAsse(ByVal sc As OmniaIS.ICadDxfDisegno, _
                            ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili, _
                            ByVal opz As OmniaIS.Cad.OpzEsportaDxf)
        Dim segasse As New OmniaIS.G2dSegmento
        segasse.p0 = PuntoSuperiore()
        segasse.p1 = PuntoInferiore()

        Dim sttasse As New OmniaIS.CadStileTratto
        CadImpostaStileTrattoPunto(sttasse, True)

        OmniaIS.Cad.EsportaSegmento(sc, segasse.p0, segasse.p1, tr_rf, Color.Black, sttasse)
    End Sub

    ''' <summary>
    ''' Draws each layer of the entry's stratigraphy as a hatched rectangle across the band, with
    ''' its thickness dimension on the right. Then it draws the active falde as translucent
    ''' rectangles, with their dimensions placed further out. The geometry is in model space; tr_rf
    ''' and tr_fd are only passed on to the library calls.
    ''' </summary>
    Private Sub DisegnaStrati(ByVal dis As OmniaIS.WGdiDisegnatore, _
                              ByVal tr_rf As OmniaIS.G2dTrasf, ByVal tr_fd As OmniaIS.G2dTrasf, _
                              ByVal ist As OmniaIS.CadInsStili, ByVal opzd As OmniaIS.Cad.OpzDisegno)
        Dim istr As Integer = m_db.pm2_ist(m_ppm)

        Dim sttstr As New OmniaIS.CadStileTratto
        CadImpostaStileTrattoStrati(sttstr)
        Dim stestr As New OmniaIS.CadStileQuota
        CadImpostaStileQuotaStrati(stestr)
        Dim steret As New OmniaIS.CadStileRetino

        'Strati
        For i As Integer = 0 To m_db.st2_strnro(istr) - 1
            'Disegna retino strato
            CadImpostaStileRetinoStrato(steret, i)

            ' With z0 above z1, the vertices run top-left, top-right, bottom-right, bottom-left,
            ' so Vertice(1)–Vertice(2) is the band's right edge.
            Dim polret As New OmniaIS.G2dPoligono(4)
            polret.Vertice(0) = New OmniaIS.G2dPunto(m_cd_str_xmin, m_db.st3_strato_z0_(istr, i))
            polret.Vertice(1) = New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st3_strato_z0_(istr, i))
            polret.Vertice(2) = New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st3_strato_z1_(istr, i))
            polret.Vertice(3) = New OmniaIS.G2dPunto(m_cd_str_xmin, m_db.st3_strato_z1_(istr, i))

            OmniaIS.Cad.DisegnaPoligono(dis, polret, _
                                        tr_rf, tr_fd, g_dp.ParGlo(0).ParColor(12), sttstr, steret, opzd)

            'Disegna quota strato
            Dim dzv As Double = polret.Vertice(1).y - polret.Vertice(2).y
            Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Lunghezza)

            ' The thickness is z0 − z1 formatted as a length, so z0 = −2 and z1 = −5 give 3. The
            ' dimension measures the right edge and sits to its right by ParDouble(30)·m_cst, the
            ' same amount as the dimension text height.
            OmniaIS.Cad.DisegnaQuota(dis, polret.Vertice(1), polret.Vertice(2), polret.Vertice(2).Traslato(g_dp.ParGlo(0).ParDouble(30) * m_cst, 0), _
                                     tstr, _
                                     OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                     tr_rf, tr_fd, _
                                     Color.Black, stestr, opzd)
        Next
        'Falde
        For i As Integer = 0 To m_db.st2_falnro(istr) - 1
            ' The loop stops at the first inactive entry, so later entries are skipped even if
            ' they are active: active, inactive, active draws only the first.
            If Not m_db.st2_falatt(istr, i) Then Exit For 'Falda non attiva
            'strato terreno
            CadImpostaStileRetinoFalda(steret)

            Dim polret As New OmniaIS.G2dPoligono(4)
            polret.Vertice(0) = New OmniaIS.G2dPunto(m_cd_str_xmin, m_db.st2_falz0(istr, i))
            polret.Vertice(1) = New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st2_falz0(istr, i))
            polret.Vertice(2) = New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st2_falz1(istr, i))
            polret.Vertice(3) = New OmniaIS.G2dPunto(m_cd_str_xmin, m_db.st2_falz1(istr, i))

            OmniaIS.Cad.DisegnaPoligono(dis, polret, _
                                        tr_rf, tr_fd, g_dp.ParGlo(0).ParColor(13), sttstr, steret, opzd)

            'Disegna quota strato
            Dim dzv As Double = polret.Vertice(0).y - polret.Vertice(3).y
            Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Lunghezza)

            ' An offset of 2.5 times the layer offset keeps falda dimensions to the right of the
            ' layer dimensions on the same edge.
            OmniaIS.Cad.DisegnaQuota(dis, polret.Vertice(1), polret.Vertice(2), polret.Vertice(2).Traslato(2.5 * g_dp.ParGlo(0).ParDouble(30) * m_cst, 0), _
                                     tstr, _
                                     OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                     tr_rf, tr_fd, _
                                     Color.Black, stestr, opzd)

        Next
    End Sub

    ''' <summary>
    ''' Repeats DisegnaStrati for DXF with identical rectangles, offsets and early stop; fills are
    ''' shown only when opz.EsportaRetini is set. A layout change here needs the same change in
    ''' DisegnaStrati and in Limiti(dis, ...).
    ''' </summary>
    Private Sub EsportaStrati(ByVal sc As OmniaIS.ICadDxfDisegno, _
                              ByVal tr_rf As OmniaIS.G2dTrasf, _
                              ByVal ist As OmniaIS.CadInsStili, ByVal opz As OmniaIS.Cad.OpzEsportaDxf)
        Dim istr As Integer = m_db.pm2_ist(m_ppm)

        Dim sttstr As New OmniaIS.CadStileTratto
        CadImpostaStileTrattoStrati(sttstr)
        Dim stestr As New OmniaIS.CadStileQuota
        CadImpostaStileQuotaStrati(stestr)
        Dim steret As New OmniaIS.CadStileRetino

        'Strati
        For i As Integer = 0 To m_db.st2_strnro(istr) - 1
            'Disegna retino strato
            CadImpostaStileRetinoStrato(steret, i)

            Dim polret As New OmniaIS.G2dPoligono(4)
            polret.Vertice(0) = New OmniaIS.G2dPunto(m_cd_str_xmin, m_db.st3_strato_z0_(istr, i))
            polret.Vertice(1) = New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st3_strato_z0_(istr, i))
            polret.Vertice(2) = New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st3_strato_z1_(istr, i))
            polret.Vertice(3) = New OmniaIS.G2dPunto(m_cd_str_xmin, m_db.st3_strato_z1_(istr, i))

            steret.Visibile = opz.EsportaRetini
            OmniaIS.Cad.EsportaPoligono(sc, polret, _
                                        tr_rf, g_dp.ParGlo(0).ParColor(12), sttstr, steret)

            'Disegna quota strato
            Dim dzv As Double = polret.Vertice(1).y - polret.Vertice(2).y
            Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Lunghezza)

            OmniaIS.Cad.EsportaQuota(sc, polret.Vertice(1), polret.Vertice(2), polret.Vertice(2).Traslato(g_dp.ParGlo(0).ParDouble(30) * m_cst, 0), False, _
                                     tstr, _
                                     OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                     tr_rf, _
                                      Color.Black, stestr)
        Next
        'Falde
        For i As Integer = 0 To m_db.st2_falnro(istr) - 1
            If Not m_db.st2_falatt(istr, i) Then Exit For 'Falda non attiva
            'strato terreno
            CadImpostaStileRetinoFalda(steret)

            Dim polret As New OmniaIS.G2dPoligono(4)
            polret.Vertice(0) = New OmniaIS.G2dPunto(m_cd_str_xmin, m_db.st2_falz0(istr, i))
            polret.Vertice(1) = New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st2_falz0(istr, i))
            polret.Vertice(2) = New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st2_falz1(istr, i))
            polret.Vertice(3) = New OmniaIS.G2dPunto(m_cd_str_xmin, m_db.st2_falz1(istr, i))

            steret.Visibile = opz.EsportaRetini
            OmniaIS.Cad.EsportaPoligono(sc, polret, _
                                        tr_rf, g_dp.ParGlo(0).ParColor(13), sttstr, steret)

            'Disegna quota strato
            Dim dzv As Double = polret.Vertice(0).y - polret.Vertice(3).y
            Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Lunghezza)

            OmniaIS.Cad.EsportaQuota(sc, polret.Vertice(1), polret.Vertice(2), polret.Vertice(2).Traslato(2.5 * g_dp.ParGlo(0).ParDouble(30) * m_cst, 0), False, _
                                     tstr, _
                                     OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                     tr_rf, _
                                      Color.Black, stestr)
        Next
    End Sub

    ''' <summary>
    ''' Draws the pile by type, then up to two vertical dimensions at the band's left edge.
    ''' PaloCircolareCA and Micropalo are one quadrilateral with top and bottom elevations and a
    ''' length label. PaloViteAcciaio and PaloGenerico walk their segments down from the origin with
    ''' PuntoAsse, drawing each piece, its length and elevation labels at the joints. Any other
    ''' TipoPalo value draws nothing in the Select, but the closing dimensions are still evaluated.
    ''' </summary>
    Private Sub DisegnaPalo(ByVal dis As OmniaIS.WGdiDisegnatore, _
                            ByVal tr_rf As OmniaIS.G2dTrasf, ByVal tr_fd As OmniaIS.G2dTrasf, _
                            ByVal ist As OmniaIS.CadInsStili, ByVal opzd As OmniaIS.Cad.OpzDisegno)
        Dim ipalo As Integer, pporig As OmniaIS.G2dPunto, pbpalo As OmniaIS.G2dPunto 'punti significativi
        Dim spal As Single = Val2Single(g_dp.ParGlo(0).ParDouble(8)) 'spessore palo
        Dim stqu As OmniaIS.CadStileQuota, stepal As OmniaIS.CadStileRetino, stte As OmniaIS.CadStileTesto

        Dim sttpal As New OmniaIS.CadStileTratto
        CadImpostaStileTrattoPalo(sttpal, False)

        stepal = New OmniaIS.CadStileRetino
        CadImpostaStileRetinoPalo(stepal)

        Dim sttasp As New OmniaIS.CadStileTratto
        CadImpostaStileTrattoPalo(sttasp, True)

        stqu = New OmniaIS.CadStileQuota
        CadImpostaStileQuotaPalo(stqu)

        stte = New OmniaIS.CadStileTesto
        CadImpostaStileTestoPalo(stte)

        ' The type decides which table family (tc2_, tm2_, tv2_ or tg2_) the Select reads; ipalo
        ' indexes into that family.
        Dim tpl As TipoPalo = m_db.pm2_tpa(m_ppm)
        ipalo = m_db.pm2_ipa(m_ppm)

        ' pbpalo holds the top end and pporig the bottom end; every pile outline, label and
        ' closing dimension below is placed from these two points.
        pbpalo = PuntoSuperiore()
        pporig = PuntoInferiore()

        Select Case tpl
            Case TipoPalo.PaloCircolareCA
                ' Half diameters: tc2_db1 at the bottom and tc2_db0 at the top, so the outline is
                ' a trapezoid when they differ. Both are turned by pm2_teta converted from degrees
                ' to radians; 30° becomes about 0.5236 rad.
                Dim va As New OmniaIS.G2dVettore(0.5 * m_db.tc2_db1(ipalo), 0)
                Dim ve As New OmniaIS.G2dVettore(0.5 * m_db.tc2_db0(ipalo), 0)
                va.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)
                ve.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)

                ' The vertices go bottom-left, bottom-right, top-right, top-left along the rotated
                ' width direction. Vertice(2) and Vertice(1) are the top and bottom corners on the
                ' same side, and the length dimension runs between them.
                Dim polp As New OmniaIS.G2dPoligono(4)
                polp.Vertice(0) = pporig - va
                polp.Vertice(1) = pporig + va
                polp.Vertice(2) = pbpalo + ve
                polp.Vertice(3) = pbpalo - ve

                OmniaIS.Cad.DisegnaPoligono(dis, polp, _
                                            tr_rf, tr_fd, Color.Black, sttpal, stepal, opzd)

                ' Each end gets its own z formatted as an elevation, aligned SottoCentro at that
                ' end.
                Dim stp As String = g_dp.UnitaMisura.TestoNumero(pbpalo.y, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.DisegnaTesto(dis, pbpalo, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                         tr_rf, tr_fd, Color.Black, stte, opzd)
                stp = g_dp.UnitaMisura.TestoNumero(pporig.y, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.DisegnaTesto(dis, pporig, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                         tr_rf, tr_fd, Color.Black, stte, opzd)

                ' The label shows the stored length tc2_lun, not the distance between the drawn
                ' ends. Because the style is still text-only here, just that number appears along
                ' the Vertice(2)→Vertice(1) side.
                Dim lpalo As Double = m_db.tc2_lun(ipalo)
                Dim stpal As String = g_dp.UnitaMisura.TestoNumero(lpalo, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.DisegnaQuota(dis, polp.Vertice(2), polp.Vertice(1), polp.Vertice(2), stpal, _
                                       OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                       tr_rf, tr_fd, Color.Black, stqu, opzd)
            Case TipoPalo.Micropalo
                ' A single half-diameter tm2_dpr serves both ends, so the outline keeps a constant
                ' width along the tilted axis.
                Dim vp As New OmniaIS.G2dVettore(0.5 * m_db.tm2_dpr(ipalo), 0)
                vp.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)

                Dim polp As New OmniaIS.G2dPoligono(4)
                polp.Vertice(0) = pporig - vp
                polp.Vertice(1) = pporig + vp
                polp.Vertice(2) = pbpalo + vp
                polp.Vertice(3) = pbpalo - vp

                OmniaIS.Cad.DisegnaPoligono(dis, polp, _
                                            tr_rf, tr_fd, Color.Black, sttpal, stepal, opzd)

                Dim stp As String = g_dp.UnitaMisura.TestoNumero(pbpalo.y, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.DisegnaTesto(dis, pbpalo, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                         tr_rf, tr_fd, Color.Black, stte, opzd)
                stp = g_dp.UnitaMisura.TestoNumero(pporig.y, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.DisegnaTesto(dis, pporig, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                         tr_rf, tr_fd, Color.Black, stte, opzd)

                Dim lpalo As Double = m_db.tm2_lun(ipalo)
                Dim stpal As String = g_dp.UnitaMisura.TestoNumero(lpalo, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.DisegnaQuota(dis, polp.Vertice(2), polp.Vertice(1), polp.Vertice(2), stpal, _
                                       OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                       tr_rf, tr_fd, Color.Black, stqu, opzd)
            Case TipoPalo.PaloViteAcciaio
                ' vd is a unit vector across the pile, scaled per segment by its diameter. x is
                ' the running signed distance along the axis: it starts at the origin and
                ' decreases by each segment height.
                Dim vd As New OmniaIS.G2dVettore(1, 0)
                vd.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)

                Dim x As Double = 0
                Dim polcon As New OmniaIS.G2dPoligono(4)

                For i As Integer = 0 To m_db.tv2_connro(ipalo) - 1
                    'concio
                    Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                    ' pc0 and pc1 are a segment's upper and lower joints. Heights 2 and 3 give
                    ' joints at 0, −2 and −5 along the axis.
                    x = x - m_db.tv2_conh(ipalo, i)
                    Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)
                    ' A rectangle of full width tv2_conde, centred on the axis between the joints.
                    ' polcon is reused and overwritten on each pass, so it must be drawn before
                    ' the next segment.
                    polcon.Vertice(0) = pc1 - vd * m_db.tv2_conde(ipalo, i) * 0.5
                    polcon.Vertice(1) = pc1 + vd * m_db.tv2_conde(ipalo, i) * 0.5
                    polcon.Vertice(2) = pc0 + vd * m_db.tv2_conde(ipalo, i) * 0.5
                    polcon.Vertice(3) = pc0 - vd * m_db.tv2_conde(ipalo, i) * 0.5

                    OmniaIS.Cad.DisegnaPoligono(dis, polcon, _
                                                tr_rf, tr_fd, Color.Black, sttpal, stepal, opzd)

                    If m_db.tv3_concio_ha_spira_(ipalo, i) Then
                        ' Only whole pitches are drawn: a height of 1.0 with a pitch of 0.3 gives
                        ' 3.33, floored to 3, and the last partial turn is left out.
                        Dim nspire As Double = m_db.tv2_conh(ipalo, i) / m_db.tv2_conps(ipalo, i)
                        Dim nsp As Integer = Math.Floor(nspire)
                        If nsp > 0 Then
                            'spire
                            'vettore lato superiore concio
                            Dim vsc As New OmniaIS.G2dVettore(pc0, pc1)
                            ' vsc becomes the unit direction from the upper joint to the lower
                            ' one; the turns are stepped along it.
                            vsc.Versore()

                            For j As Integer = 0 To nsp - 1
                                ' Each pitch draws two halves from
                                ' dis_prop_armatura_tv_polisemispira. One is at j·pitch with vsc
                                ' and vsc.Ruotato90a; the other is at (j + 0.9)·pitch with −vsc
                                ' and vsc.Ruotato270a. With a pitch of 0.3 the halves sit at 0,
                                ' 0.27, 0.3, 0.57, 0.6 and 0.87. Each half uses depth 0.45·pitch
                                ' and half of tv2_conde and tv2_conds.
                                Dim ps As OmniaIS.G2dPunto = pc0 + vsc * j * m_db.tv2_conps(ipalo, i)

                                Dim polsp As OmniaIS.G2dPoligono = _
                                    dis_prop_armatura_tv_polisemispira(ps, vsc, vsc.Ruotato90a, _
                                                                       0.45 * m_db.tv2_conps(ipalo, i), _
                                                                       0.5 * m_db.tv2_conde(ipalo, i), _
                                                                       0.5 * m_db.tv2_conds(ipalo, i))

                                OmniaIS.Cad.DisegnaPoligono(dis, polsp, _
                                                            tr_rf, tr_fd, Color.Black, sttpal, stepal, opzd)

                                ps = pc0 + vsc * (j + 0.9) * m_db.tv2_conps(ipalo, i)

                                polsp = dis_prop_armatura_tv_polisemispira(ps, -1 * vsc, vsc.Ruotato270a, _
                                                                           0.45 * m_db.tv2_conps(ipalo, i), _
                                                                           0.5 * m_db.tv2_conde(ipalo, i), _
                                                                           0.5 * m_db.tv2_conds(ipalo, i))

                                OmniaIS.Cad.DisegnaPoligono(dis, polsp, _
                                                            tr_rf, tr_fd, Color.Black, sttpal, stepal, opzd)
                            Next
                        End If
                    End If
                    'DIMENSIONE concio 
                    Dim lcon As Double = m_db.tv2_conh(ipalo, i)

                    Dim stcon As String = g_dp.UnitaMisura.TestoNumero(lcon, UMisConvenzioni.Tipologia.Quota)
                    ' The segment length is measured at half tv2_conde from the axis, or at half
                    ' tv2_conds when the segment has a spiral. With the text-only style, only the
                    ' height number shows, at the midpoint between the two points.
                    Dim pqui As OmniaIS.G2dPunto = pc0 + vd * 0.5 * m_db.tv2_conde(ipalo, i)
                    Dim pqul As OmniaIS.G2dPunto = pc1 + vd * 0.5 * m_db.tv2_conde(ipalo, i)
                    If m_db.tv3_concio_ha_spira_(ipalo, i) Then
                        pqui = pc0 + vd * 0.5 * m_db.tv2_conds(ipalo, i)
                        pqul = pc1 + vd * 0.5 * m_db.tv2_conds(ipalo, i)
                    End If
                    OmniaIS.Cad.DisegnaQuota(dis, pqui, pqul, OmniaIS.G2d.PuntoMedio(pqui, pqul, 0.5), stcon, _
                                            OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                            tr_rf, tr_fd, Color.Black, stqu, opzd)
                Next

                'punta
                If m_db.tv3_ha_punta_(ipalo) Then
                    ' Tip triangle: its base, of width tv2_ptl, sits at the last joint (x after
                    ' the loop), and its apex lies tv2_pth further along the axis. With no
                    ' segments x stays 0, and the tip starts at the origin.
                    Dim ppunta As OmniaIS.G2dPunto = PuntoAsse(x)
                    Dim pbaseconpunta As OmniaIS.G2dPunto = PuntoAsse(x - m_db.tv2_pth(ipalo))
                    Dim vpt As New OmniaIS.G2dVettore(0.5 * m_db.tv2_ptl(ipalo), 0)
                    vpt.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)
                    Dim polpun As New OmniaIS.G2dPoligono(3)
                    polpun.Vertice(0) = ppunta + vpt
                    polpun.Vertice(1) = ppunta - vpt
                    polpun.Vertice(2) = pbaseconpunta

                    OmniaIS.Cad.DisegnaPoligono(dis, polpun, _
                                                tr_rf, tr_fd, Color.Black, sttpal, stepal, opzd)
                End If

                'Quote cali cm
                x = 0
                ' A second pass over the same joints, for labels only, after x is reset. It places
                ' one elevation at each segment's lower joint plus one at the first upper joint,
                ' so n segments give n + 1 labels.
                For i As Integer = 0 To m_db.tv2_connro(ipalo) - 1
                    'concio
                    Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                    x = x - m_db.tv2_conh(ipalo, i)
                    Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)

                    Dim stp As String = g_dp.UnitaMisura.TestoNumero(pc1.y, UMisConvenzioni.Tipologia.Quota)
                    OmniaIS.Cad.DisegnaTesto(dis, pc1, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                             tr_rf, tr_fd, Color.Black, stte, opzd)
                    If i = 0 Then
                        stp = g_dp.UnitaMisura.TestoNumero(pc0.y, UMisConvenzioni.Tipologia.Quota)
                        OmniaIS.Cad.DisegnaTesto(dis, pc0, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                                 tr_rf, tr_fd, Color.Black, stte, opzd)
                    End If
                Next
            Case TipoPalo.PaloGenerico
                ' Each piece takes its outline from cross-section data: edges at se2_zmiG and
                ' se2_zmaG of section tg2_cons0 at the upper joint and of tg2_cons1 at the lower
                ' joint. These are signed offsets along vd, so a piece can sit off the axis or
                ' taper.
                Dim vd As New OmniaIS.G2dVettore(1, 0)
                vd.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)

                Dim x As Double = 0
                Dim polcon As New OmniaIS.G2dPoligono(4)

                For i As Integer = 0 To m_db.tg2_connro(ipalo) - 1
                    Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                    x = x - m_db.tg2_conh(ipalo, i)
                    Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)
                    polcon.Vertice(0) = pc1 + vd * m_db.se2_zmiG(m_db.tg2_cons1(ipalo, i))
                    polcon.Vertice(1) = pc1 + vd * m_db.se2_zmaG(m_db.tg2_cons1(ipalo, i))
                    polcon.Vertice(2) = pc0 + vd * m_db.se2_zmaG(m_db.tg2_cons0(ipalo, i))
                    polcon.Vertice(3) = pc0 + vd * m_db.se2_zmiG(m_db.tg2_cons0(ipalo, i))

                    OmniaIS.Cad.DisegnaPoligono(dis, polcon, _
                                                tr_rf, tr_fd, Color.Black, sttpal, stepal, opzd)

                    'DIMENSIONE concio 
                    Dim lcon As Double = m_db.tg2_conh(ipalo, i)

                    Dim stcon As String = g_dp.UnitaMisura.TestoNumero(lcon, UMisConvenzioni.Tipologia.Quota)

                    ' Text-only dimension between the zmaG corners of the two joints, showing
                    ' tg2_conh.
                    OmniaIS.Cad.DisegnaQuota(dis, polcon.Vertice(2), polcon.Vertice(1), polcon.Vertice(2), stcon, _
                                            OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                            tr_rf, tr_fd, Color.Black, stqu, opzd)
                Next

                'Quote cali cm
                x = 0
                For i As Integer = 0 To m_db.tg2_connro(ipalo) - 1
                    'concio
                    Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                    x = x - m_db.tg2_conh(ipalo, i)
                    Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)

                    Dim stp As String = g_dp.UnitaMisura.TestoNumero(pc1.y, UMisConvenzioni.Tipologia.Quota)
                    OmniaIS.Cad.DisegnaTesto(dis, pc1, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                             tr_rf, tr_fd, Color.Black, stte, opzd)
                    If i = 0 Then
                        stp = g_dp.UnitaMisura.TestoNumero(pc0.y, UMisConvenzioni.Tipologia.Quota)
                        OmniaIS.Cad.DisegnaTesto(dis, pc0, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                                 tr_rf, tr_fd, Color.Black, stte, opzd)
                    End If
                Next

                'Disegno passo spirali + diametro di sfilo reale
                x = 0
                Dim segs As New OmniaIS.G2dSegmento
                ' Draws one dashed line per vertex of contour 0 of the upper section, joining
                ' vertex j at the upper joint to vertex j of the lower section at the lower joint.
                ' The count comes from the upper section, and the lower section is indexed with
                ' the same j.
                For i As Integer = 0 To m_db.tg2_connro(ipalo) - 1
                    Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                    x = x - m_db.tg2_conh(ipalo, i)
                    Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)

                    For j As Integer = 0 To m_db.se2_nver(m_db.tg2_cons0(ipalo, i), 0) - 1
                        segs.p0 = pc0 + vd * m_db.se2_zver(m_db.tg2_cons0(ipalo, i), 0, j)
                        segs.p1 = pc1 + vd * m_db.se2_zver(m_db.tg2_cons1(ipalo, i), 0, j)

                        OmniaIS.Cad.DisegnaSegmento(dis, segs, tr_rf, tr_fd, Color.Black, sttasp, opzd)
                    Next j
                Next i
        End Select

        'Disegno quota altezza fuori terreno
        If pbpalo.y <> m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0) Then
            ' Above-ground dimension, drawn only when the top differs from st2_strz0 of layer 0.
            ' p0 and p1 are swapped when needed so that p0 is the higher and dzv stays positive:
            ' top 1.5 and ground 0 give 1.5; top −0.5 and ground 0 swap to give 0.5.
            Dim p0 As New OmniaIS.G2dPunto(m_cd_str_xmin, pbpalo.y)
            Dim p1 As New OmniaIS.G2dPunto(m_cd_str_xmin, m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0))

            If p0.y < p1.y Then
                p0.y = m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0)
                p1.y = pbpalo.y
            End If

            ' From here on the shared style draws dimension lines as well as text. This change
            ' must stay after every text-only use in the Select above.
            stqu.DisegnaSoloTesto = False
            Dim dzv As Double = p0.y - p1.y
            Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Quota)

            ' The dimension sits left of the band's left edge by ParDouble(32)·m_cst, the same
            ' value that sets the pile dimension text height.
            OmniaIS.Cad.DisegnaQuota(dis, p0, p1, p1.Traslato(-g_dp.ParGlo(0).ParDouble(32) * m_cst, 0), _
                                     tstr, _
                                     OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                     tr_rf, tr_fd, _
                                     Color.Black, stqu, opzd)
        End If

        'Disegno quota parte infissa
        If m_db.pm2_teta(m_ppm) <> 0 AndAlso pporig.y < m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0) Then
            ' Embedded-length dimension, only for a tilted pile (pm2_teta ≠ 0) whose bottom lies
            ' below st2_strz0. It runs from the lower of top and ground down to the bottom end:
            ' top 1, ground 0 and bottom −8 give 8.
            Dim p0 As New OmniaIS.G2dPunto(m_cd_str_xmin, Math.Min(pbpalo.y, m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0)))
            Dim p1 As New OmniaIS.G2dPunto(m_cd_str_xmin, pporig.y)

            stqu.DisegnaSoloTesto = False
            Dim dzv As Double = p0.y - p1.y
            Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Quota)

            OmniaIS.Cad.DisegnaQuota(dis, p0, p1, p1.Traslato(-g_dp.ParGlo(0).ParDouble(32) * m_cst, 0), _
                                     tstr, _
                                     OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                     tr_rf, tr_fd, _
                                     Color.Black, stqu, opzd)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors DisegnaPalo step by step with Esporta* calls, the same geometry and the same closing
    ''' dimensions. Each polygon's fill is shown only when opz.EsportaRetini is set. A change to the
    ''' pile layout needs the same change here, in DisegnaPalo and in Limiti(dis, ...).
    ''' </summary>
    Private Sub EsportaPalo(ByVal sc As OmniaIS.ICadDxfDisegno, _
                   ByVal tr_rf As OmniaIS.G2dTrasf, _
                   ByVal ist As OmniaIS.CadInsStili, ByVal opz As OmniaIS.Cad.OpzEsportaDxf)
        Dim ipalo As Integer, pporig As OmniaIS.G2dPunto, pbpalo As OmniaIS.G2dPunto 'punti significativi
        Dim spal As Single = Val2Single(g_dp.ParGlo(0).ParDouble(8)) 'spessore palo
        Dim stqu As OmniaIS.CadStileQuota, stepal As OmniaIS.CadStileRetino, stte As OmniaIS.CadStileTesto

        Dim sttpal As New OmniaIS.CadStileTratto
        CadImpostaStileTrattoPalo(sttpal, False)

        stepal = New OmniaIS.CadStileRetino
        CadImpostaStileRetinoPalo(stepal)

        Dim sttasp As New OmniaIS.CadStileTratto
        CadImpostaStileTrattoPalo(sttasp, True)

        stqu = New OmniaIS.CadStileQuota
        CadImpostaStileQuotaPalo(stqu)

        stte = New OmniaIS.CadStileTesto
        CadImpostaStileTestoPalo(stte)

        Dim tpl As TipoPalo = m_db.pm2_tpa(m_ppm)
        ipalo = m_db.pm2_ipa(m_ppm)

        pbpalo = PuntoSuperiore()
        pporig = PuntoInferiore()


        Select Case tpl
            Case TipoPalo.PaloCircolareCA
                Dim va As New OmniaIS.G2dVettore(0.5 * m_db.tc2_db1(ipalo), 0)
                Dim ve As New OmniaIS.G2dVettore(0.5 * m_db.tc2_db0(ipalo), 0)
                va.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)
                ve.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)

                Dim polp As New OmniaIS.G2dPoligono(4)
                polp.Vertice(0) = pporig - va
                polp.Vertice(1) = pporig + va
                polp.Vertice(2) = pbpalo + ve
                polp.Vertice(3) = pbpalo - ve

                stepal.Visibile = opz.EsportaRetini
                OmniaIS.Cad.EsportaPoligono(sc, polp, _
                                            tr_rf, Color.Black, sttpal, stepal)

                Dim stp As String = g_dp.UnitaMisura.TestoNumero(pbpalo.y, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.EsportaTesto(sc, pbpalo, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                         tr_rf, Color.Black, stte)
                stp = g_dp.UnitaMisura.TestoNumero(pporig.y, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.EsportaTesto(sc, pporig, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                         tr_rf, Color.Black, stte)

                Dim lpalo As Double = m_db.tc2_lun(ipalo)
                Dim stpal As String = g_dp.UnitaMisura.TestoNumero(lpalo, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.EsportaQuota(sc, polp.Vertice(2), polp.Vertice(1), polp.Vertice(2), False, stpal, _
                                       OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                       tr_rf, Color.Black, stqu)

            Case TipoPalo.Micropalo
                Dim vp As New OmniaIS.G2dVettore(0.5 * m_db.tm2_dpr(ipalo), 0)
                vp.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)

                Dim polp As New OmniaIS.G2dPoligono(4)
                polp.Vertice(0) = pporig - vp
                polp.Vertice(1) = pporig + vp
                polp.Vertice(2) = pbpalo + vp
                polp.Vertice(3) = pbpalo - vp

                stepal.Visibile = opz.EsportaRetini
                OmniaIS.Cad.EsportaPoligono(sc, polp, _
                                            tr_rf, Color.Black, sttpal, stepal)

                Dim stp As String = g_dp.UnitaMisura.TestoNumero(pbpalo.y, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.EsportaTesto(sc, pbpalo, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                         tr_rf, Color.Black, stte)
                stp = g_dp.UnitaMisura.TestoNumero(pporig.y, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.EsportaTesto(sc, pporig, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                        tr_rf, Color.Black, stte)

                Dim lpalo As Double = m_db.tm2_lun(ipalo)
                Dim stpal As String = g_dp.UnitaMisura.TestoNumero(lpalo, UMisConvenzioni.Tipologia.Quota)
                OmniaIS.Cad.EsportaQuota(sc, polp.Vertice(2), polp.Vertice(1), polp.Vertice(2), False, stpal, _
                                       OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                       tr_rf, Color.Black, stqu)

            Case TipoPalo.PaloViteAcciaio
                Dim vd As New OmniaIS.G2dVettore(1, 0)
                vd.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)

                Dim x As Double = 0
                Dim polcon As New OmniaIS.G2dPoligono(4)

                For i As Integer = 0 To m_db.tv2_connro(ipalo) - 1
                    'concio
                    Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                    x = x - m_db.tv2_conh(ipalo, i)
                    Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)
                    polcon.Vertice(0) = pc1 - vd * m_db.tv2_conde(ipalo, i) * 0.5
                    polcon.Vertice(1) = pc1 + vd * m_db.tv2_conde(ipalo, i) * 0.5
                    polcon.Vertice(2) = pc0 + vd * m_db.tv2_conde(ipalo, i) * 0.5
                    polcon.Vertice(3) = pc0 - vd * m_db.tv2_conde(ipalo, i) * 0.5

                    stepal.Visibile = opz.EsportaRetini
                    OmniaIS.Cad.EsportaPoligono(sc, polcon, _
                                                tr_rf, Color.Black, sttpal, stepal)

                    If m_db.tv3_concio_ha_spira_(ipalo, i) Then
                        ' Same whole-pitch count as in DisegnaPalo, so the exported turns match
                        ' the drawn ones.
                        Dim nspire As Double = m_db.tv2_conh(ipalo, i) / m_db.tv2_conps(ipalo, i)
                        Dim nsp As Integer = Math.Floor(nspire)
                        If nsp > 0 Then
                            'spire
                            'vettore lato superiore concio
                            Dim vsc As New OmniaIS.G2dVettore(pc0, pc1)
                            vsc.Versore()

                            For j As Integer = 0 To nsp - 1
                                Dim ps As OmniaIS.G2dPunto = pc0 + vsc * j * m_db.tv2_conps(ipalo, i)

                                Dim polsp As OmniaIS.G2dPoligono = _
                                    dis_prop_armatura_tv_polisemispira(ps, vsc, vsc.Ruotato90a, _
                                                                       0.45 * m_db.tv2_conps(ipalo, i), _
                                                                       0.5 * m_db.tv2_conde(ipalo, i), _
                                                                       0.5 * m_db.tv2_conds(ipalo, i))

                                stepal.Visibile = opz.EsportaRetini
                                OmniaIS.Cad.EsportaPoligono(sc, polsp, _
                                                            tr_rf, Color.Black, sttpal, stepal)

                                ps = pc0 + vsc * (j + 0.9) * m_db.tv2_conps(ipalo, i)

                                polsp = dis_prop_armatura_tv_polisemispira(ps, -1 * vsc, vsc.Ruotato270a, _
                                                                           0.45 * m_db.tv2_conps(ipalo, i), _
                                                                           0.5 * m_db.tv2_conde(ipalo, i), _
                                                                           0.5 * m_db.tv2_conds(ipalo, i))

                                stepal.Visibile = opz.EsportaRetini
                                OmniaIS.Cad.EsportaPoligono(sc, polsp, _
                                                            tr_rf, Color.Black, sttpal, stepal)
                            Next
                        End If
                    End If
                    'DIMENSIONE concio 
                    Dim lcon As Double = m_db.tv2_conh(ipalo, i)

                    Dim stcon As String = g_dp.UnitaMisura.TestoNumero(lcon, UMisConvenzioni.Tipologia.Quota)
                    Dim pqui As OmniaIS.G2dPunto = pc0 + vd * 0.5 * m_db.tv2_conde(ipalo, i)
                    Dim pqul As OmniaIS.G2dPunto = pc1 + vd * 0.5 * m_db.tv2_conde(ipalo, i)
                    If m_db.tv3_concio_ha_spira_(ipalo, i) Then
                        pqui = pc0 + vd * 0.5 * m_db.tv2_conds(ipalo, i)
                        pqul = pc1 + vd * 0.5 * m_db.tv2_conds(ipalo, i)
                    End If
                    OmniaIS.Cad.EsportaQuota(sc, pqui, pqul, OmniaIS.G2d.PuntoMedio(pqui, pqul, 0.5), False, stcon, _
                                            OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                            tr_rf, Color.Black, stqu)
                Next

                'punta
                If m_db.tv3_ha_punta_(ipalo) Then
                    Dim ppunta As OmniaIS.G2dPunto = PuntoAsse(x)
                    Dim pbaseconpunta As OmniaIS.G2dPunto = PuntoAsse(x - m_db.tv2_pth(ipalo))
                    Dim vpt As New OmniaIS.G2dVettore(0.5 * m_db.tv2_ptl(ipalo), 0)
                    vpt.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)
                    Dim polpun As New OmniaIS.G2dPoligono(3)
                    polpun.Vertice(0) = ppunta + vpt
                    polpun.Vertice(1) = ppunta - vpt
                    polpun.Vertice(2) = pbaseconpunta

                    stepal.Visibile = opz.EsportaRetini
                    OmniaIS.Cad.EsportaPoligono(sc, polpun, _
                                                tr_rf, Color.Black, sttpal, stepal)
                End If

                'Quote cali cm
                x = 0
                For i As Integer = 0 To m_db.tv2_connro(ipalo) - 1
                    'concio
                    Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                    x = x - m_db.tv2_conh(ipalo, i)
                    Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)

                    Dim stp As String = g_dp.UnitaMisura.TestoNumero(pc1.y, UMisConvenzioni.Tipologia.Quota)
                    OmniaIS.Cad.EsportaTesto(sc, pc1, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                             tr_rf, Color.Black, stte)
                    If i = 0 Then
                        stp = g_dp.UnitaMisura.TestoNumero(pc0.y, UMisConvenzioni.Tipologia.Quota)
                        OmniaIS.Cad.EsportaTesto(sc, pc0, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                                 tr_rf, Color.Black, stte)
                    End If
                Next

            Case TipoPalo.PaloGenerico
                Dim vd As New OmniaIS.G2dVettore(1, 0)
                vd.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)

                Dim x As Double = 0
                Dim polcon As New OmniaIS.G2dPoligono(4)

                For i As Integer = 0 To m_db.tg2_connro(ipalo) - 1
                    Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                    x = x - m_db.tg2_conh(ipalo, i)
                    Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)
                    polcon.Vertice(0) = pc1 + vd * m_db.se2_zmiG(m_db.tg2_cons1(ipalo, i))
                    polcon.Vertice(1) = pc1 + vd * m_db.se2_zmaG(m_db.tg2_cons1(ipalo, i))
                    polcon.Vertice(2) = pc0 + vd * m_db.se2_zmaG(m_db.tg2_cons0(ipalo, i))
                    polcon.Vertice(3) = pc0 + vd * m_db.se2_zmiG(m_db.tg2_cons0(ipalo, i))

                    stepal.Visibile = opz.EsportaRetini
                    OmniaIS.Cad.EsportaPoligono(sc, polcon, _
                                                tr_rf, Color.Black, sttpal, stepal)

                    'DIMENSIONE concio 
                    Dim lcon As Double = m_db.tg2_conh(ipalo, i)

                    Dim stcon As String = g_dp.UnitaMisura.TestoNumero(lcon, UMisConvenzioni.Tipologia.Quota)

                    OmniaIS.Cad.EsportaQuota(sc, polcon.Vertice(2), polcon.Vertice(1), polcon.Vertice(2), False, stcon, _
                                            OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                            tr_rf, Color.Black, stqu)
                Next

                'Quote cali cm
                x = 0
                For i As Integer = 0 To m_db.tg2_connro(ipalo) - 1
                    'concio
                    Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                    x = x - m_db.tg2_conh(ipalo, i)
                    Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)

                    Dim stp As String = g_dp.UnitaMisura.TestoNumero(pc1.y, UMisConvenzioni.Tipologia.Quota)
                    OmniaIS.Cad.EsportaTesto(sc, pc1, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                           tr_rf, Color.Black, stte)
                    If i = 0 Then
                        stp = g_dp.UnitaMisura.TestoNumero(pc0.y, UMisConvenzioni.Tipologia.Quota)
                        OmniaIS.Cad.EsportaTesto(sc, pc0, stp, 0, OmniaIS.G2d.Allineamento.SottoCentro, _
                                               tr_rf, Color.Black, stte)
                    End If
                Next

                'Disegno passo spirali + diametro di sfilo reale
                x = 0
                Dim segs As New OmniaIS.G2dSegmento
                For i As Integer = 0 To m_db.tg2_connro(ipalo) - 1
                    Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                    x = x - m_db.tg2_conh(ipalo, i)
                    Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)

                    For j As Integer = 0 To m_db.se2_nver(m_db.tg2_cons0(ipalo, i), 0) - 1
                        segs.p0 = pc0 + vd * m_db.se2_zver(m_db.tg2_cons0(ipalo, i), 0, j)
                        segs.p1 = pc1 + vd * m_db.se2_zver(m_db.tg2_cons1(ipalo, i), 0, j)

                        OmniaIS.Cad.EsportaSegmento(sc, segs.p0, segs.p1, tr_rf, Color.Black, sttasp)
                    Next j
                Next i
        End Select

        'Disegno quota altezza fuori terreno
        If pbpalo.y <> m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0) Then
            Dim p0 As New OmniaIS.G2dPunto(m_cd_str_xmin, pbpalo.y)
            Dim p1 As New OmniaIS.G2dPunto(m_cd_str_xmin, m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0))

            If p0.y < p1.y Then
                p0.y = m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0)
                p1.y = pbpalo.y
            End If

            ' Same change to a full dimension as in DisegnaPalo, placed after every text-only use
            ' of the style.
            stqu.DisegnaSoloTesto = False
            Dim dzv As Double = p0.y - p1.y
            Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Quota)

            OmniaIS.Cad.EsportaQuota(sc, p0, p1, p1.Traslato(-g_dp.ParGlo(0).ParDouble(32) * m_cst, 0), False, _
                                     tstr, _
                                     OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                     tr_rf, Color.Black, stqu)
        End If

        'Disegno quota parte infissa
        If m_db.pm2_teta(m_ppm) <> 0 AndAlso pporig.y < m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0) Then
            Dim p0 As New OmniaIS.G2dPunto(m_cd_str_xmin, Math.Min(pbpalo.y, m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0)))
            Dim p1 As New OmniaIS.G2dPunto(m_cd_str_xmin, pporig.y)

            stqu.DisegnaSoloTesto = False
            Dim dzv As Double = p0.y - p1.y
            Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Quota)

            OmniaIS.Cad.EsportaQuota(sc, p0, p1, p1.Traslato(-g_dp.ParGlo(0).ParDouble(32) * m_cst, 0), False, _
                                     tstr, _
                                     OmniaIS.Cad.TipoQuota.Monodirezionale, OmniaIS.G2d.Allineamento.SopraCentro, _
                                     tr_rf, Color.Black, stqu)
        End If
    End Sub

    ''' <summary>
    ''' Label anchored at the origin, raised by half the label height and aligned SopraDestra.
    ''' Limiti(dis, ...) builds the same style, anchor and text to measure the label, so both must
    ''' change together.
    ''' </summary>
    Private Sub DisegnaTesto(ByVal dis As OmniaIS.WGdiDisegnatore, _
                             ByVal tr_rf As OmniaIS.G2dTrasf, ByVal tr_fd As OmniaIS.G2dTrasf, _
                             ByVal ist As OmniaIS.CadInsStili, ByVal opzd As OmniaIS.Cad.OpzDisegno)
        Dim pte0 As OmniaIS.G2dPunto
        Dim stte As New OmniaIS.CadStileTesto
        stte.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta
        stte.Testo.Altezza = Val2Single(g_dp.ParGlo(0).ParDouble(31) * m_cst)
        stte.UsaRiempimentoTesto = False
        stte.UsaBordo = False
        stte.UsaSfondo = False

        pte0 = PuntoOrigine()
        ' Example: ParDouble(31) of 2.5 with m_cst 1 lifts the anchor by 1.25.
        pte0.y = pte0.y + 0.5 * g_dp.ParGlo(0).ParDouble(31) * m_cst

        '********************
        Dim tes As String = StringaTesto()
        '********************

        OmniaIS.Cad.DisegnaTesto(dis, pte0, tes, 0, OmniaIS.G2d.Allineamento.SopraDestra, _
                                 tr_rf, tr_fd, Color.Black, stte, opzd)
    End Sub

    Private Sub EsportaTesto(ByVal sc As OmniaIS.ICadDxfDisegno, _
                    ByVal tr_rf As OmniaIS.G2dTrasf, _
                    ByVal ist As OmniaIS.CadInsStili, ByVal opz As OmniaIS.Cad.OpzEsportaDxf)

    End Sub

    ''' <summary>
    ''' The only source of the label text for both DisegnaTesto and Limiti(dis, ...), built by
    ''' testo_puntomaglia from the three text flags.
    ''' </summary>
    Private Function StringaTesto() As String
        Return testo_puntomaglia(m_db, m_ppm, m_dind, m_dnom, m_dndw)
    End Function

    ''' <summary>
    ''' Draws the info column from the cached layout. For each layer it draws a leader to the band
    ''' anchor, a title strip and a body box, stepping down from m_cs_str_zmax. It reuses
    ''' CalcoliDisegno's row counts, width and gap, so the drawn column spans the same m_cs_str_zmax
    ''' to m_cs_str_zmin range that Limiti reports.
    ''' </summary>
    Private Sub DisegnaInfo(ByVal dis As OmniaIS.WGdiDisegnatore, _
                             ByVal tr_rf As OmniaIS.G2dTrasf, ByVal tr_fd As OmniaIS.G2dTrasf, _
                             ByVal ist As OmniaIS.CadInsStili, ByVal opzd As OmniaIS.Cad.OpzDisegno)
        Dim h_r As Double = g_dp.ParGlo(0).ParDouble(29) * m_cst 'altezza rigo

        Dim sttasp As New OmniaIS.CadStileTratto
        CadImpostaStileTrattoInfo(sttasp)
        Dim stte As New OmniaIS.CadStileTesto, sttetitoli As New OmniaIS.CadStileTesto
        CadImpostaStileTestoInfo(stte)

        'Disegna Info
        Dim i As Integer = m_db.pm2_ist(m_ppm) 'indice stratigrafia 
        ' Must equal the layer count CalcoliDisegno used, because the cached arrays are indexed
        ' with it.
        Dim nstrat As Integer = m_db.st2_strnro(m_db.pm2_ist(m_ppm))

        'posizione corrente
        Dim Y As Double = m_cs_str_zmax
        For iis As Integer = 0 To nstrat - 1 'Strati
            'Disegno separatore f 
            Dim hs As Double = m_cs_str_nrig(iis) * h_r
            ' Same formula as in CalcoliDisegno, so every box spans exactly m_cs_str_xmin to
            ' m_cs_str_xmax.
            Dim lrig As Double = (m_cs_str_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * h_r
            ' The leader starts on the box's right side at the box's mid-height and ends at the
            ' cached anchor on the band. It is drawn before the boxes, so their filled backgrounds
            ' cover any part of it that crosses them.
            Dim psep As New OmniaIS.G2dPunto(m_cs_str_xmax, Y - hs * 0.5)
            Dim segsep As New OmniaIS.G2dSegmento(psep, m_cs_str_pms(iis))

            OmniaIS.Cad.DisegnaSegmento(dis, segsep, tr_rf, tr_fd, Color.Black, sttasp, opzd)

            'Disegno titolo sezione strato
            CadImpostaStileTestoInfoTitoli(sttetitoli, iis)
            ' Taking the point as the lower-left corner, the title strip fills the top row, Y −
            ' h_r to Y. The layer number counts from 1.
            OmniaIS.Cad.DisegnaCasellaTesto(dis, New OmniaIS.G2dPunto(m_cs_str_xmax - lrig, Y - h_r), lrig, h_r, _
                                            String.Format("** STRATO {0} **", iis + 1), _
                                            0, OmniaIS.G2d.Allineamento.Centrato, OmniaIS.Cad.MCAdattamento.FitS, OmniaIS.G2d.MarginiRett.Zero, _
                                            tr_rf, tr_fd, Color.Black, sttetitoli, opzd)

            'Inizializza dimensioni in base a parametri
            stte.RiempimentoTesto.Colore = Color.Black
            ' The body box drawn next spans Y − hs to Y − h_r, which is nrig − 1 rows: h_r 1 and
            ' nrig 6 give 5 rows for the 5 text lines counted in CalcoliDisegno. Its margins are
            ' ACoppie(0.5·h_r, 0).
            stte.RiempimentoBordo.Colore = Color.Black

            'Disegno casella testo
            OmniaIS.Cad.DisegnaCasellaTesto(dis, New OmniaIS.G2dPunto(m_cs_str_xmax - lrig, Y - hs), lrig, hs - h_r, _
                                            m_cs_str_txt(iis), _
                                            0, OmniaIS.G2d.Allineamento.Centrato, OmniaIS.Cad.MCAdattamento.FitS, OmniaIS.G2d.MarginiRett.ACoppie(0.5 * h_r, 0), _
                                            tr_rf, tr_fd, Color.Black, stte, opzd)

            'dist prossimo subdisegno
            Y = Y - (hs + m_cs_str_dzst)
        Next
    End Sub

    Private Sub EsportaInfo(ByVal sc As OmniaIS.ICadDxfDisegno, _
                             ByVal tr_rf As OmniaIS.G2dTrasf, _
                             ByVal ist As OmniaIS.CadInsStili, ByVal opz As OmniaIS.Cad.OpzEsportaDxf)

    End Sub

    ''' <summary>
    ''' Always reports black, and the setter stores nothing, so an assigned color is discarded; the
    ''' parts use their own fixed or parameter colors.
    ''' </summary>
    Public Overrides Property Colore() As System.Drawing.Color
        Get
            Return Color.Black
        End Get
        Set(ByVal value As System.Drawing.Color)
        End Set
    End Property

    ''' <summary>
    ''' Always Centrato; assignments are discarded.
    ''' </summary>
    Public Overrides Property Allineamento() As OmniaIS.G2d.Allineamento
        Get
            Return G2d.Allineamento.Centrato
        End Get
        Set(ByVal value As OmniaIS.G2d.Allineamento)
        End Set
    End Property


    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Punto maglia dettaglio"
        End Get
    End Property


    Default Public Overrides ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' No style in the shared set is ever reported as used. Every style here is built locally by
    ''' the CadImposta* helpers from g_dp.ParGlo(0), so StileSostituisci and StileAssegna have
    ''' nothing to change.
    ''' </summary>
    Public Overrides Function StileUsa(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
        Return False
    End Function

    Public Overrides Sub StileSostituisci(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
    End Sub

    Public Overrides Sub StileAssegna(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer)
    End Sub

    ''' <summary>
    ''' The element exposes no control points: PcNum and PmNum are 0, PcVal and PmVal return the
    ''' zero point, and PcImposta reports success without changing anything.
    ''' </summary>
    Public Overrides ReadOnly Property PcNum() As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As OmniaIS.G2dPunto
        Get
            Return G2dPunto.Zero
        End Get
    End Property

    Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean
        Return True
    End Function

    Public Overrides ReadOnly Property PmNum() As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As OmniaIS.G2dPunto
        Get
            Return G2dPunto.Zero
        End Get
    End Property


    ''' <summary>
    ''' Neither the rotation nor the translation handle is active. Both return the zero point, and
    ''' their setters refuse with False.
    ''' </summary>
    Public Overrides ReadOnly Property PtRot() As OmniaIS.G2dPunto
        Get
            Return G2dPunto.Zero
        End Get
    End Property
    Public Overrides ReadOnly Property PtRotAttivo() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides Function PtRotImposta(ByVal p As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property PtTra() As OmniaIS.G2dPunto
        Get
            Return G2dPunto.Zero
        End Get
    End Property
    Public Overrides ReadOnly Property PtTraAttivo() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides Function PtTraImposta(ByVal p As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Model-space bounds built from cached values only. It starts at the origin and, as the flags
    ''' select, adds the pile extents, the band corners, a square the size of the marker and the
    ''' info column. Labels and dimensions are left to the overload below, which needs a drawer to
    ''' measure text.
    ''' </summary>
    Public Overrides Function Limiti() As OmniaIS.G2dRett
        Dim r As OmniaIS.G2dRett, o As OmniaIS.G2dPunto = PuntoOrigine()
        r = New OmniaIS.G2dRett(o, o)

        If m_dpal Then
            r.Includi(m_cd_pal_xmin, m_cd_pal_zmin)
            r.Includi(m_cd_pal_xmax, m_cd_pal_zmax)
        End If


        If m_dstr Then
            r.Includi(m_cd_str_xmin, m_cd_str_zmax)
            r.Includi(m_cd_str_xmax, m_cd_str_zmax)
            r.Includi(m_cd_str_xmax, m_cd_str_zmin)
            r.Includi(m_cd_str_xmin, m_cd_str_zmin)
        End If

        If m_dpm Then
            ' Half the marker diameter, so ParDouble(4) of 0.6 reserves a ±0.3 square around the
            ' origin.
            Dim distpm As Double = 0.5 * g_dp.ParGlo(0).ParDouble(4)
            r.Includi(o.x - distpm, o.y - distpm)
            r.Includi(o.x + distpm, o.y + distpm)
        End If

        ' Covers the axis whenever it is drawn, because both axis ends lie within the pile
        ' extents.
        If m_dpm OrElse m_dpal Then
            r.Includi(m_cd_pal_xmin, m_cd_pal_zmin)
            r.Includi(m_cd_pal_xmax, m_cd_pal_zmax)
        End If

        ' Uses the cached column box, which matches DisegnaInfo as long as the layer data is the
        ' same as at construction.
        If m_die Then
            r.Includi(m_cs_str_xmin, m_cs_str_zmin)
            r.Includi(m_cs_str_xmax, m_cs_str_zmax)
        End If

        Return r
    End Function


    ''' <summary>
    ''' Bounds in drawing space. The model box is first moved through tr_rf; then every text and
    ''' dimension extent from LimitiTesto or LimitiQuota, already computed with tr_rf, is added. It
    ''' repeats the positions and styles of DisegnaTesto, DisegnaPalo and DisegnaStrati, so anything
    ''' drawn without a matching entry here can fall outside the reported bounds.
    ''' </summary>
    Public Overrides Function Limiti(ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As OmniaIS.G2dRett
        Dim r As OmniaIS.G2dRett = Limiti()

        r.Trasforma(tr_rf)

        Dim stte As New OmniaIS.CadStileTesto
        ' Same anchor, style and text as DisegnaTesto.
        If m_dind OrElse m_dnom OrElse m_dndw Then
            'disegno testo
            stte.DimensioniStile = OmniaIS.Cad.DimensioniStile.Carta
            stte.Testo.Altezza = Val2Single(g_dp.ParGlo(0).ParDouble(31) * m_cst)
            stte.UsaRiempimentoTesto = False
            stte.UsaBordo = False
            stte.UsaSfondo = False

            Dim lte As OmniaIS.G2dRett, pte0 As OmniaIS.G2dPunto = PuntoOrigine()
            pte0.y = pte0.y + 0.5 * g_dp.ParGlo(0).ParDouble(31) * m_cst
            '*******************
            Dim tes As String = StringaTesto()
            '********************
            lte = OmniaIS.Cad.LimitiTesto(dis, pte0, tes, OmniaIS.G2d.Allineamento.SopraDestra, 0, tr_rf, stte)

            r.Includi(lte.PMin)
            r.Includi(lte.PMax)
        End If

        Dim ipalo As Integer

        If m_dpal Then
            ipalo = m_db.pm2_ipa(m_ppm)
            ' stte is switched from the label style to the pile label style;
            ' CadImpostaStileTestoPalo sets again every field the label setup set.
            CadImpostaStileTestoPalo(stte)
            Dim pbpalo As OmniaIS.G2dPunto = PuntoSuperiore()
            Dim pporig As OmniaIS.G2dPunto = PuntoInferiore()

            Select Case m_db.pm2_tpa(m_ppm)
                Case TipoPalo.PaloCircolareCA
                    Dim vda As New OmniaIS.G2dVettore(0.5 * m_db.tc2_db1(ipalo), 0)
                    Dim vde As New OmniaIS.G2dVettore(0.5 * m_db.tc2_db0(ipalo), 0)
                    vda.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)
                    vde.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)

                    ' p1 and p2 are the corners DisegnaPalo uses as Vertice(1) and Vertice(2) for
                    ' the length dimension, and the same applies to the Micropalo case.
                    Dim p1 As OmniaIS.G2dPunto = pporig + vda, p2 As OmniaIS.G2dPunto = pbpalo + vde
                    Dim strp1 As String = g_dp.UnitaMisura.TestoNumero(pbpalo.y, UMisConvenzioni.Tipologia.Quota)
                    Dim strp2 As String = g_dp.UnitaMisura.TestoNumero(pporig.y, UMisConvenzioni.Tipologia.Quota)
                    Dim rq1 As OmniaIS.G2dRett = OmniaIS.Cad.LimitiTesto(dis, pbpalo, strp1, OmniaIS.G2d.Allineamento.SottoCentro, 0, tr_rf, stte)
                    Dim rq2 As OmniaIS.G2dRett = OmniaIS.Cad.LimitiTesto(dis, pporig, strp2, OmniaIS.G2d.Allineamento.SottoCentro, 0, tr_rf, stte)

                    r.Includi(rq1.PMin)
                    r.Includi(rq1.PMax)
                    r.Includi(rq2.PMin)
                    r.Includi(rq2.PMax)

                    Dim lpalo As Double = m_db.tc2_lun(ipalo)
                    Dim stpal As String = g_dp.UnitaMisura.TestoNumero(lpalo, UMisConvenzioni.Tipologia.Quota)

                    Dim stqu As New OmniaIS.CadStileQuota
                    CadImpostaStileQuotaPalo(stqu)

                    Dim rq As OmniaIS.G2dRett = OmniaIS.Cad.LimitiQuota(dis, p2, p1, p2, _
                                                                        OmniaIS.Cad.TipoQuota.Monodirezionale, _
                                                                        OmniaIS.G2d.Allineamento.SopraCentro, stpal, _
                                                                        tr_rf, stqu)

                    r.Includi(rq.PMin)
                    r.Includi(rq.PMax)
                Case TipoPalo.Micropalo
                    Dim vp As New OmniaIS.G2dVettore(0.5 * m_db.tm2_dpr(ipalo), 0)
                    vp.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)
                    Dim p1 As OmniaIS.G2dPunto = pporig + vp, p2 As OmniaIS.G2dPunto = pbpalo + vp
                    Dim strp1 As String = g_dp.UnitaMisura.TestoNumero(pbpalo.y, UMisConvenzioni.Tipologia.Quota)
                    Dim strp2 As String = g_dp.UnitaMisura.TestoNumero(pporig.y, UMisConvenzioni.Tipologia.Quota)
                    Dim rq1 As OmniaIS.G2dRett = OmniaIS.Cad.LimitiTesto(dis, pbpalo, strp1, OmniaIS.G2d.Allineamento.SottoCentro, 0, tr_rf, stte)
                    Dim rq2 As OmniaIS.G2dRett = OmniaIS.Cad.LimitiTesto(dis, pporig, strp2, OmniaIS.G2d.Allineamento.SottoCentro, 0, tr_rf, stte)

                    r.Includi(rq1.PMin)
                    r.Includi(rq1.PMax)
                    r.Includi(rq2.PMin)
                    r.Includi(rq2.PMax)

                    Dim lpalo As Double = m_db.tm2_lun(ipalo)
                    Dim stpal As String = g_dp.UnitaMisura.TestoNumero(lpalo, UMisConvenzioni.Tipologia.Quota)
                    Dim stqu As New OmniaIS.CadStileQuota
                    CadImpostaStileQuotaPalo(stqu)
                    Dim rq As OmniaIS.G2dRett = OmniaIS.Cad.LimitiQuota(dis, p2, p1, p2, _
                                                                        OmniaIS.Cad.TipoQuota.Monodirezionale, _
                                                                        OmniaIS.G2d.Allineamento.SopraCentro, stpal, _
                                                                        tr_rf, stqu)

                    r.Includi(rq.PMin)
                    r.Includi(rq.PMax)
                ' For PaloViteAcciaio, each segment adds its elevation labels (plus the first
                ' upper joint) and a length dimension measured at half tv2_conds from the axis.
                Case TipoPalo.PaloViteAcciaio
                    Dim vd As New OmniaIS.G2dVettore(1, 0)
                    vd.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)
                    Dim x As Double = 0
                    For i As Integer = 0 To m_db.tv2_connro(ipalo) - 1
                        Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                        x = x - m_db.tv2_conh(ipalo, i)
                        Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)

                        'Quote cali cm 
                        Dim ipc0 As OmniaIS.G2dPunto = pc1 + vd * 0.5 * m_db.tv2_conds(ipalo, i)
                        Dim ipc1 As OmniaIS.G2dPunto = pc0 + vd * 0.5 * m_db.tv2_conds(ipalo, i)

                        Dim stp As String = g_dp.UnitaMisura.TestoNumero(pc1.y, UMisConvenzioni.Tipologia.Quota)
                        Dim rq As OmniaIS.G2dRett = OmniaIS.Cad.LimitiTesto(dis, pc1, stp, OmniaIS.G2d.Allineamento.SottoCentro, 0, tr_rf, stte)

                        r.Includi(rq.PMin)
                        r.Includi(rq.PMax)

                        If i = 0 Then
                            stp = g_dp.UnitaMisura.TestoNumero(pc0.y, UMisConvenzioni.Tipologia.Quota)
                            rq = OmniaIS.Cad.LimitiTesto(dis, pc0, stp, OmniaIS.G2d.Allineamento.SottoCentro, 0, tr_rf, stte)

                            r.Includi(rq.PMin)
                            r.Includi(rq.PMax)
                        End If

                        'Quote
                        Dim lcon As Double = m_db.tv2_conh(ipalo, i)
                        Dim stcon As String = g_dp.UnitaMisura.TestoNumero(lcon, UMisConvenzioni.Tipologia.Quota)

                        Dim stqu As New OmniaIS.CadStileQuota
                        CadImpostaStileQuotaPalo(stqu)
                        Dim rqu As OmniaIS.G2dRett = OmniaIS.Cad.LimitiQuota(dis, ipc1, ipc0, ipc1, _
                                                                             OmniaIS.Cad.TipoQuota.Monodirezionale, _
                                                                             OmniaIS.G2d.Allineamento.SopraCentro, stcon, _
                                                                             tr_rf, stqu)

                        r.Includi(rqu.PMin)
                        r.Includi(rqu.PMax)
                    Next
                ' The dimension corners sit at the zmaG edge of each joint's section, the same
                ' points DisegnaPalo uses as polcon Vertice(2) and Vertice(1).
                Case TipoPalo.PaloGenerico
                    Dim vd As New OmniaIS.G2dVettore(1, 0)
                    vd.Ruota(m_db.pm2_teta(m_ppm) * Math.PI / 180)
                    Dim x As Double = 0

                    For i As Integer = 0 To m_db.tg2_connro(ipalo) - 1
                        Dim pc0 As OmniaIS.G2dPunto = PuntoAsse(x)
                        x = x - m_db.tg2_conh(ipalo, i)
                        Dim pc1 As OmniaIS.G2dPunto = PuntoAsse(x)
                        Dim ipc0 As OmniaIS.G2dPunto = pc0 + vd * m_db.se2_zmaG(m_db.tg2_cons0(ipalo, i))
                        Dim ipc1 As OmniaIS.G2dPunto = pc1 + vd * m_db.se2_zmaG(m_db.tg2_cons1(ipalo, i))

                        'Quote cali cm 
                        Dim stp As String = g_dp.UnitaMisura.TestoNumero(pc1.y, UMisConvenzioni.Tipologia.Quota)
                        Dim rq As OmniaIS.G2dRett = OmniaIS.Cad.LimitiTesto(dis, pc1, stp, OmniaIS.G2d.Allineamento.SottoCentro, 0, tr_rf, stte)

                        r.Includi(rq.PMin)
                        r.Includi(rq.PMax)

                        If i = 0 Then
                            stp = g_dp.UnitaMisura.TestoNumero(pc0.y, UMisConvenzioni.Tipologia.Quota)
                            rq = OmniaIS.Cad.LimitiTesto(dis, pc0, stp, OmniaIS.G2d.Allineamento.SottoCentro, 0, tr_rf, stte)

                            r.Includi(rq.PMin)
                            r.Includi(rq.PMax)
                        End If

                        'Quote
                        Dim lcon As Double = m_db.tg2_conh(ipalo, i)
                        Dim stcon As String = g_dp.UnitaMisura.TestoNumero(lcon, UMisConvenzioni.Tipologia.Quota)

                        Dim stqu As New OmniaIS.CadStileQuota
                        CadImpostaStileQuotaPalo(stqu)
                        Dim rqu As OmniaIS.G2dRett = OmniaIS.Cad.LimitiQuota(dis, ipc0, ipc1, ipc0, _
                                                                             OmniaIS.Cad.TipoQuota.Monodirezionale, _
                                                                             OmniaIS.G2d.Allineamento.SopraCentro, stcon, _
                                                                             tr_rf, stqu)

                        r.Includi(rqu.PMin)
                        r.Includi(rqu.PMax)
                    Next
            End Select

            ' Same condition, swap and left offset as the above-ground dimension in DisegnaPalo,
            ' measured with lines drawn (DisegnaSoloTesto False).
            If pbpalo.y <> m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0) Then
                Dim p0 As New OmniaIS.G2dPunto(m_cd_str_xmin, pbpalo.y)
                Dim p1 As New OmniaIS.G2dPunto(m_cd_str_xmin, m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0))

                If p0.y < p1.y Then
                    p0.y = m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0)
                    p1.y = pbpalo.y
                End If

                Dim stqu As New OmniaIS.CadStileQuota
                CadImpostaStileQuotaPalo(stqu)
                stqu.DisegnaSoloTesto = False
                Dim dzv As Double = p0.y - p1.y
                Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Quota)
                Dim rqu As OmniaIS.G2dRett = OmniaIS.Cad.LimitiQuota(dis, p0, p1, p1.Traslato(-g_dp.ParGlo(0).ParDouble(32) * m_cst, 0), _
                                         OmniaIS.Cad.TipoQuota.Monodirezionale, _
                                         OmniaIS.G2d.Allineamento.SopraCentro, _
                                         tstr, tr_rf, stqu)

                r.Includi(rqu.PMin)
                r.Includi(rqu.PMax)
            End If

            If m_db.pm2_teta(m_ppm) <> 0 AndAlso pporig.y < m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0) Then
                Dim p0 As New OmniaIS.G2dPunto(m_cd_str_xmin, Math.Min(pbpalo.y, m_db.st2_strz0(m_db.pm2_ist(m_ppm), 0)))
                Dim p1 As New OmniaIS.G2dPunto(m_cd_str_xmin, pporig.y)
                Dim stqu As New OmniaIS.CadStileQuota
                CadImpostaStileQuotaPalo(stqu)

                stqu.DisegnaSoloTesto = False
                Dim dzv As Double = p0.y - p1.y
                Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Quota)
                Dim rq As OmniaIS.G2dRett = OmniaIS.Cad.LimitiQuota(dis, p0, p1, p1.Traslato(-g_dp.ParGlo(0).ParDouble(32) * m_cst, 0), _
                                         OmniaIS.Cad.TipoQuota.Monodirezionale, _
                                         OmniaIS.G2d.Allineamento.SopraCentro, _
                                         tstr, tr_rf, stqu)
                r.Includi(rq.PMin)
                r.Includi(rq.PMax)
            End If
        End If

        ' Layer and falda dimensions on the band's right edge, with the same offsets as
        ' DisegnaStrati (1 and 2.5 times ParDouble(30)·m_cst) and the same stop at the first
        ' inactive falda.
        If m_dstr Then
            'Disegna quote strati terreno
            Dim stqu As New OmniaIS.CadStileQuota
            CadImpostaStileQuotaStrati(stqu)

            Dim istr As Integer = m_db.pm2_ist(m_ppm)

            'Strati
            For i As Integer = 0 To m_db.st2_strnro(istr) - 1
                Dim p0 As New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st3_strato_z0_(istr, i))
                Dim p1 As New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st3_strato_z1_(istr, i))

                Dim dzv As Double = p0.y - p1.y
                Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Lunghezza)
                Dim rq As OmniaIS.G2dRett = OmniaIS.Cad.LimitiQuota(dis, p0, p1, p1.Traslato(g_dp.ParGlo(0).ParDouble(30) * m_cst, 0), _
                                         OmniaIS.Cad.TipoQuota.Monodirezionale, _
                                         OmniaIS.G2d.Allineamento.SopraCentro, _
                                         tstr, tr_rf, stqu)

                r.Includi(rq.PMin)
                r.Includi(rq.PMax)
            Next

            'Falde
            For i As Integer = 0 To m_db.st2_falnro(istr) - 1
                If Not m_db.st2_falatt(istr, i) Then Exit For 'Falda non attiva

                Dim p0 As New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st2_falz0(istr, i))
                Dim p1 As New OmniaIS.G2dPunto(m_cd_str_xmax, m_db.st2_falz1(istr, i))

                Dim dzv As Double = p0.y - p1.y
                Dim tstr As String = g_dp.UnitaMisura.TestoNumero(dzv, UMisConvenzioni.Tipologia.Lunghezza)
                Dim rq As OmniaIS.G2dRett = OmniaIS.Cad.LimitiQuota(dis, p0, p1, p1.Traslato(2.5 * g_dp.ParGlo(0).ParDouble(30) * m_cst, 0), _
                                         OmniaIS.Cad.TipoQuota.Monodirezionale, _
                                         OmniaIS.G2d.Allineamento.SopraCentro, _
                                         tstr, tr_rf, stqu)

                r.Includi(rq.PMin)
                r.Includi(rq.PMax)
            Next
        End If

        Return r
    End Function


    ''' <summary>
    ''' A pipe-delimited key=value record: m_ppm 3 gives "|elemento=puntomaglia|ipma=3|".
    ''' </summary>
    Public Overrides ReadOnly Property InfoStringa() As String
        Get
            Dim res As New System.Text.StringBuilder
            res.AppendFormat("|elemento=puntomaglia|ipma={0}|", m_ppm)
            Return res.ToString
        End Get
    End Property

    ''' <summary>
    ''' pf arrives in drawing space; the inverse of tr_rf brings it back to model space before
    ''' pm3_distanza_puntomaglia_ measures it against the entry. The record gains a dist field, such
    ''' as "|elemento=puntomaglia|ipma=3|dist=0.25|". AppendFormat without a provider writes dp in
    ''' the current culture, so the decimal separator follows the locale.
    ''' </summary>
    Public Overrides Function InfoStringaPunto(ByRef pf As OmniaIS.G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As String
        Dim dp As Double, pfo As OmniaIS.G2dPunto

        'calcolo distanza del punto
        Dim itr As New OmniaIS.G2dTrasf
        tr_rf.Inversa(itr)
        pfo = itr.Trasforma(pf)
        dp = m_db.pm3_distanza_puntomaglia_(m_ppm, pfo.x, pfo.y)

        Dim ris As New System.Text.StringBuilder
        ris.AppendFormat("|elemento=puntomaglia|ipma={0}", m_ppm)
        ris.AppendFormat("|dist={0}|", dp)

        Return ris.ToString
    End Function

    ''' <summary>
    ''' Same inverse mapping and distance as InfoStringaPunto; the model distance is then passed
    ''' through tr_rf.Trasforma before it is returned.
    ''' </summary>
    Public Overrides Function Distanza(ByVal p0 As OmniaIS.G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Double
        Dim dp As Double, pfo As OmniaIS.G2dPunto

        'calcolo distanza del punto
        Dim itr As New OmniaIS.G2dTrasf
        tr_rf.Inversa(itr)
        pfo = itr.Trasforma(p0)
        dp = m_db.pm3_distanza_puntomaglia_(m_ppm, pfo.x, pfo.y)

        Return tr_rf.Trasforma(dp)
    End Function

    ''' <summary>
    ''' Parts are painted back to front: layers first, then pile, marker, axis, label and info
    ''' column, each gated by its flag. Later parts cover earlier ones where they overlap, so the
    ''' dashed axis stays visible over the pile and the marker.
    ''' </summary>
    Protected Overrides Sub DisegnaElemento(ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal tr_fd As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili, ByVal opzd As OmniaIS.Cad.OpzDisegno)
        'DISEGNO STRATI a secondo di opzioni
        If m_dstr Then
            DisegnaStrati(dis, tr_rf, tr_fd, ist, opzd)
        End If

        'DISEGNO PALO a secondo di opzioni
        If m_dpal Then
            DisegnaPalo(dis, tr_rf, tr_fd, ist, opzd)
        End If

        'DISEGNO PUNTO DI MAGLIA a secondo di opzioni
        If m_dpm Then
            DisegnaPuntoMaglia(dis, tr_rf, tr_fd, ist, opzd)
        End If

        'DISEGNO asse se c'è palo o punto 
        If m_dpm OrElse m_dpal Then
            DisegnaAsse(dis, tr_rf, tr_fd, ist, opzd)
        End If


        'DISEGNO testo a secondo opzioni
        If m_dind OrElse m_dnom OrElse m_dndw Then
            DisegnaTesto(dis, tr_rf, tr_fd, ist, opzd)
        End If

        If m_die Then
            DisegnaInfo(dis, tr_rf, tr_fd, ist, opzd)
        End If
    End Sub

    Public Overrides Sub Esporta(ByVal sc As OmniaIS.ICadDxfDisegno, ByVal opz As OmniaIS.Cad.OpzEsportaDxf, _
                                 ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili)
        ' The base export runs first; the parts then follow the same order and flags as
        ' DisegnaElemento.
        MyBase.Esporta(sc, opz, tr_rf, ist)

        'DISEGNO STRATI a secondo di opzioni
        If m_dstr Then
            EsportaStrati(sc, tr_rf, ist, opz)
        End If

        'DISEGNO PALO a secondo di opzioni
        If m_dpal Then
            EsportaPalo(sc, tr_rf, ist, opz)
        End If

        'DISEGNO PUNTO DI MAGLIA a secondo di opzioni
        If m_dpm Then
            EsportaPuntoMaglia(sc, tr_rf, ist, opz)
        End If

        'DISEGNO asse se c'è palo o punto
        If m_dpm OrElse m_dpal Then
            EsportaAsse(sc, tr_rf, ist, opz)
        End If


        'DISEGNO testo a secondo opzioni
        If m_dind OrElse m_dnom OrElse m_dndw Then
            EsportaTesto(sc, tr_rf, ist, opz)
        End If

        If m_die Then
            EsportaInfo(sc, tr_rf, ist, opz)
        End If
    End Sub


    ''' <summary>
    ''' Every intersection query reports none, either False or zero points, and Proietta reports no
    ''' projection.
    ''' </summary>
    Public Overrides Function Interseca(ByVal lin As OmniaIS.IG2dLinea) As Boolean
        Return False
    End Function

    Public Overrides Function Interseca(ByVal lin As OmniaIS.IG2dLinea, ByVal ip As OmniaIS.G2dInsPunti) As Integer
        Return 0
    End Function

    Public Overrides Function Interseca(ByVal ele As OmniaIS.CadElemento) As Boolean
        Return False
    End Function

    Public Overrides Function Interseca(ByVal ele As OmniaIS.CadElemento, ByVal ip As OmniaIS.G2dInsPunti) As Integer
        Return 0
    End Function

    Public Overrides Function Interseca(ByVal p0 As OmniaIS.G2dPunto, ByVal p1 As OmniaIS.G2dPunto, _
                                        ByVal dis As OmniaIS.WGdiDisegnatore, _
                                        ByVal tr As OmniaIS.G2dTrasf, _
                                        ByVal ist As OmniaIS.CadInsStili) As Boolean
        Return False
    End Function

    Public Overrides Function Interseca(ByVal p0 As OmniaIS.G2dPunto, ByVal p1 As OmniaIS.G2dPunto, ByVal ip As OmniaIS.G2dInsPunti, _
                                        ByVal dis As OmniaIS.WGdiDisegnatore, _
                                        ByVal tr As OmniaIS.G2dTrasf, _
                                        ByVal ist As OmniaIS.CadInsStili) As Integer
        Return 0
    End Function

    Public Overrides Function Proietta(ByVal p As OmniaIS.G2dPunto, ByRef ppr As OmniaIS.G2dPunto) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Leaves the element unchanged; its position comes from the database and from the tr_rf passed
    ''' to each call.
    ''' </summary>
    Public Overrides Sub Trasforma(ByVal tr As OmniaIS.G2dTrasf)

    End Sub

    ''' <summary>
    ''' Rebuilds the element from the stored arguments, so the copy reruns CalcoliDisegno against
    ''' the current database and shares the same m_db and m_ri references.
    ''' </summary>
    Public Overrides Function Clone() As OmniaIS.CadElemento
        Return New PrxPuntoMagliaDettaglio(m_db, m_ri, m_ppm, m_dpm, m_dpal, m_dstr, m_dind, m_dnom, m_dndw, m_die, m_pcas, m_pses, m_cst)
    End Function

End Class
