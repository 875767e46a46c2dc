' Draws the soil layers of a mixed-foundation section as filled rectangles and provides
' get-or-create helpers for the drawing's line, hatch, text and dimension styles. Each helper
' looks up a style by name in dis.Stili and creates it if absent. It then overwrites the style's
' properties from the global parameters in g_dp.ParGlo(0), so a reused style always picks up the
' current settings. It returns the style's index, which drawing calls such as AggiungiPoligono
' take to reference the style. The layer routine therefore obtains each hatch index before adding
' the polygon that uses it.
Partial Module Disegni
    ''' <summary>
    ''' Draws one rectangle per layer of the stratigraphy selected by mc.StratigrafiaIndice. The
    ''' rectangle is lar wide and centred on p0.x, and its layer depths are shifted by p0.y; istr is
    ''' a line-style index supplied by the caller.
    ''' </summary>
    Private Sub dis_prop_wz1_strati_xz_(ByVal mc As MacroFondazioneMista, ByVal dis As OmniaIS.ICadDisegno, ByVal p0 As OmniaIS.G2dPunto, ByVal lar As Double, ByVal istr As Integer)
        ' The layer count comes from st2_strnro, so a stratigraphy with zero layers draws nothing.
        For s As Integer = 0 To mc.Dati.st2_strnro(mc.StratigrafiaIndice) - 1
            ' The hatch is keyed by the layer's type value, so layers of the same type share one
            ' style.
            Dim stre As Integer = crea_stre_wz1_strato_(dis, mc.Dati, mc.Dati.st2_strtt(mc.StratigrafiaIndice, s), "Macro01_Strati")
            Dim po As New OmniaIS.G2dPoligono(4)
            ' The lower edge of the polygon, vertices 0 and 1, uses the st3_strato_z1_ depth, and
            ' the upper edge uses the st3_strato_z0_ depth, both offset by p0.y.
            Dim z1 As Double = mc.Dati.st3_strato_z0_(mc.StratigrafiaIndice, s) + p0.y
            Dim z0 As Double = mc.Dati.st3_strato_z1_(mc.StratigrafiaIndice, s) + p0.y
            ' With p0.x = 10 and lar = 4, the corners fall at x = 8 and x = 12.
            po.Vertice(0) = New OmniaIS.G2dPunto(p0.x - 0.5 * lar, z0)
            po.Vertice(1) = New OmniaIS.G2dPunto(p0.x + 0.5 * lar, z0)
            po.Vertice(2) = New OmniaIS.G2dPunto(p0.x + 0.5 * lar, z1)
            po.Vertice(3) = New OmniaIS.G2dPunto(p0.x - 0.5 * lar, z1)
            ' The polygon has an empty label and a black colour, and its fill comes from the
            ' per-type hatch index.
            dis.AggiungiPoligono(po, "", Color.Black, istr, stre)
        Next s
    End Sub
    Private Function crea_sttr_wz1_platea_(ByVal dis As OmniaIS.ICadDisegno, ByVal nomest As String) As Integer
        Dim sts As OmniaIS.CadStileTratto
        sts = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            sts = dis.Stili.AggiungiStileTratto(nomest, 1, False)
        Else
            sts = dis.Stili.StileTratto(nomest)
        End If
        ' The thickness is read from the same global parameter that the dimension style uses for
        ' its lines.
        Dim spe As Single = Convert.ToSingle(g_dp.ParGlo(0).ParDouble(5))
        sts.Tratto.Spessore = spe
        sts.DimensioniStile = OmniaIS.Cad.DimensioniStile.mm
        Return sts.Indice
    End Function
    Private Function crea_stre_wz1_platea_(ByVal dis As OmniaIS.ICadDisegno, ByVal nomest As String) As Integer
        Dim ste As OmniaIS.CadStileRetino
        ste = Nothing
        If Not dis.Stili.ContieneStileRetino(nomest) Then
            ste = dis.Stili.AggiungiStileRetino(nomest, False)
        Else
            ste = dis.Stili.StileRetino(nomest)
        End If
        ste.DimensioniStile = OmniaIS.Cad.DimensioniStile.mm
        ste.UsaRiempimento = True
        ste.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.colore_unito
        ' The fill is a single solid colour taken from the global colour table.
        ste.Riempimento.Colore = g_dp.ParGlo(0).ParColor(9)
        Return ste.Indice
    End Function
    Private Function crea_stte_wz1_(ByVal dis As OmniaIS.ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer
        Dim ste As OmniaIS.CadStileTesto
        ste = Nothing
        If Not dis.Stili.ContieneStileTesto(nomest) Then
            ste = dis.Stili.AggiungiStileTesto(nomest, 1, "Arial", False)
        Else
            ste = dis.Stili.StileTesto(nomest)
        End If
        ' The height is the global parameter times cst, floored at 0.001 so a zero or negative
        ' product still yields a positive height. For example, a parameter of 2.5 with cst = 0.5
        ' gives a height of 1.25.
        Dim alt As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(29) * cst), 0.001F)
        Dim sbo As Single = Convert.ToSingle(g_dp.ParGlo(0).ParDouble(20))
        ste.DimensioniStile = OmniaIS.Cad.DimensioniStile.mm
        ste.Testo.Altezza = alt
        ste.UsaRiempimentoTesto = True
        ste.RiempimentoTesto.Tipo = OmniaIS.CadDatiTinta.TipoRetino.colore_unito
        ste.RiempimentoTesto.Colore = Color.Black
        ' The text gets a black border and a solid background fill in addition to its black fill.
        ste.UsaBordo = True
        ste.TrattoBordo.Spessore = sbo
        ste.RiempimentoBordo.Colore = Color.Black
        ste.UsaSfondo = True
        ste.RiempimentoSfondo.Tipo = OmniaIS.CadDatiTinta.TipoRetino.colore_unito
        ste.RiempimentoSfondo.Colore = g_dp.ParGlo(0).ParColor(21)
        Return ste.Indice
    End Function
    Private Function crea_stqu_wz1_(ByVal dis As OmniaIS.ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer
        Dim ste As OmniaIS.CadStileQuota
        ste = Nothing
        If Not dis.Stili.ContieneStileQuota(nomest) Then
            ste = dis.Stili.AggiungiStileQuota(nomest, 1, "Arial", False)
        Else
            ste = dis.Stili.StileQuota(nomest)
        End If
        ' The height and line thickness are both clamped to at least 0.001, just like the text
        ' style.
        Dim alt As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(24) * cst), 0.001F)
        Dim spe As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(5)), 0.001F)
        ste.DimensioniStile = OmniaIS.Cad.DimensioniStile.mm
        ste.Testo.Altezza = alt
        ste.AdattaTesto = True
        ste.Linea.Spessore = spe
        ste.Estensione.Spessore = spe
        ' The arrowhead and the maximum extension length are derived from the text height. A
        ' height of 2 gives an arrowhead of 0.4 and a maximum extension of 4.
        ste.DimensioniPuntaFreccia = ste.Testo.Altezza * 0.2F
        ste.StilePuntaFreccia = OmniaIS.Cad.TipoPuntaFreccia.punta_freccia_chiusa
        ste.LunghezzaMaxEstensione = 2.0F * ste.Testo.Altezza
        ste.NumeroDecimali = 1
        Return ste.Indice
    End Function
    Private Function crea_sttr_wz1_palo_(ByVal dis As OmniaIS.ICadDisegno, ByVal nomest As String) As Integer
        Dim sts As OmniaIS.CadStileTratto
        sts = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            sts = dis.Stili.AggiungiStileTratto(nomest, 1, False)
        Else
            sts = dis.Stili.StileTratto(nomest)
        End If
        Dim spe As Single = Convert.ToSingle(g_dp.ParGlo(0).ParDouble(8))
        sts.Tratto.Spessore = spe
        sts.DimensioniStile = OmniaIS.Cad.DimensioniStile.mm
        Return sts.Indice
    End Function
    ''' <summary>
    ''' When tr is True the fill combines the base colour with a black pattern; otherwise it is a
    ''' solid fill of that same colour.
    ''' </summary>
    Private Function crea_stre_wz1_palo_(ByVal dis As OmniaIS.ICadDisegno, ByVal tr As Boolean, ByVal nomest As String) As Integer
        Dim ste As OmniaIS.CadStileRetino
        ste = Nothing
        If Not dis.Stili.ContieneStileRetino(nomest) Then
            ste = dis.Stili.AggiungiStileRetino(nomest, False)
        Else
            ste = dis.Stili.StileRetino(nomest)
        End If
        ste.DimensioniStile = OmniaIS.Cad.DimensioniStile.mm
        ste.UsaRiempimento = True
        If tr Then
            ste.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.retino_e_motivo
            ste.Riempimento.Colore = g_dp.ParGlo(0).ParColor(0)
            ste.Riempimento.MotivoColore = Color.Black
            ste.Riempimento.MotivoStile = OmniaIS.CadDatiTinta.StileMotivo.xm2
        Else
            ste.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.colore_unito
            ste.Riempimento.Colore = g_dp.ParGlo(0).ParColor(0)
        End If
        Return ste.Indice
    End Function
    Private Function crea_sttr_wz1_strato_(ByVal dis As OmniaIS.ICadDisegno, ByVal nomest As String) As Integer
        Dim sts As OmniaIS.CadStileTratto
        sts = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            sts = dis.Stili.AggiungiStileTratto(nomest, 1, False)
        Else
            sts = dis.Stili.StileTratto(nomest)
        End If
        ' The thickness comes from a different global parameter than the one used for the
        ' foundation-slab and pile lines.
        Dim spe As Single = Convert.ToSingle(g_dp.ParGlo(0).ParDouble(10))
        sts.Tratto.Spessore = spe
        sts.DimensioniStile = OmniaIS.Cad.DimensioniStile.mm
        Return sts.Indice
    End Function
    Private Function crea_stre_wz1_strato_(ByVal dis As OmniaIS.ICadDisegno, ByVal db As DBPalificate, ByVal strtt As Integer, ByVal nomest As String) As Integer
        ' The actual style name appends the layer type to nomest. For example, "Macro01_Strati"
        ' with type 3 becomes "Macro01_Strati_Strato_3", so each soil type gets its own hatch.
        Dim nst As String = String.Format("{0}_Strato_{1}", nomest, strtt)
        Dim ste As OmniaIS.CadStileRetino
        ste = Nothing
        If Not dis.Stili.ContieneStileRetino(nst) Then
            ste = dis.Stili.AggiungiStileRetino(nst, False)
        Else
            ste = dis.Stili.StileRetino(nst)
        End If
        ste.DimensioniStile = OmniaIS.Cad.DimensioniStile.mm
        ste.UsaRiempimento = True
        ste.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.retino_tratteggio_per_file
        ' The colour and tile pattern both depend on the layer type in db, which keeps every layer
        ' of one type looking the same.
        ste.Riempimento.Colore = ColoreTerreno(db, strtt)
        ste.Riempimento.Piastrella = RetinoTerreno(db, strtt)
        Return ste.Indice
    End Function
End Module
