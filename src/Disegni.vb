' Builds CAD drawings from DBPalificate data and can turn them into bitmaps or JPEG files. Most
' features come in three layers: a dis_ routine adds elements to a caller's ICadDisegno, an img_
' function runs it on a new CadDisegno with the chosen background colour and rasterises it through
' ImmagineBitmap at dimpix, and a file_ routine saves that bitmap as JPEG and disposes it. The two
' testo_ functions build label strings from an index, a name and a bracketed value.
' dis_prop_armatura_tc sets up its layers and styles first, then draws the pile, bars, stirrups,
' dimensions and, optionally, the exploded views and cross-sections, switching the active layer
' before each group.
Option Strict Off
Option Explicit On

Imports OmniaIS
Imports OmniaIS.Cad
Imports OmniaIS.Col

Partial Module Disegni

#Region "Nomi Testo punti"

    ''' <summary>
    ''' Each of the three flags switches on one part of the label: the 1-based index (ipm + 1),
    ''' db.pm2_nome(ipm), and db.pm2_nodo3d(ipm) in square brackets. Parts keep that order and are
    ''' separated by single spaces. For example, ipm = 4 with dind and dndw set gives "5 [x]", where
    ''' x is the pm2_nodo3d value. With all flags off the result is String.Empty, and with only dnom
    ''' set the name is returned without any formatting.
    ''' </summary>
    Friend Function testo_puntomaglia(ByVal db As DBPalificate, ByVal ipm As Integer, ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dndw As Boolean) As String
        If dind Then
            If dnom Then
                If dndw Then
                    Return String.Format("{0} {1} [{2}]", ipm + 1, db.pm2_nome(ipm), db.pm2_nodo3d(ipm))
                Else
                    Return String.Format("{0} {1}", ipm + 1, db.pm2_nome(ipm))
                End If
            Else
                If dndw Then
                    Return String.Format("{0} [{1}]", ipm + 1, db.pm2_nodo3d(ipm))
                Else
                    Return String.Format("{0}", ipm + 1)
                End If
            End If
        Else
            If dnom Then
                If dndw Then
                    Return String.Format("{0} [{1}]", db.pm2_nome(ipm), db.pm2_nodo3d(ipm))
                Else
                    Return db.pm2_nome(ipm)
                End If
            Else
                If dndw Then
                    Return String.Format("[{0}]", db.pm2_nodo3d(ipm))
                Else
                    Return String.Empty
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Follows the same flag scheme as testo_puntomaglia, but uses db.eo2_dpas(ipas) as the name
    ''' part and db.eo2_3pas(ipas) as the bracketed part. For example, ipas = 0 with all three flags
    ''' set gives "1 n [v]", where n and v are those two values.
    ''' </summary>
    Friend Function testo_puntosoll(ByVal db As DBPalificate, ByVal ipas As Integer, ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dndw As Boolean) As String
        If dind Then
            If dnom Then
                If dndw Then
                    Return String.Format("{0} {1} [{2}]", ipas + 1, db.eo2_dpas(ipas), db.eo2_3pas(ipas))
                Else
                    Return String.Format("{0} {1}", ipas + 1, db.eo2_dpas(ipas))
                End If
            Else
                If dndw Then
                    Return String.Format("{0} [{1}]", ipas + 1, db.eo2_3pas(ipas))
                Else
                    Return String.Format("{0}", ipas + 1)
                End If
            End If
        Else
            If dnom Then
                If dndw Then
                    Return String.Format("{0} [{1}]", db.eo2_dpas(ipas), db.eo2_3pas(ipas))
                Else
                    Return db.eo2_dpas(ipas)
                End If
            Else
                If dndw Then
                    Return String.Format("[{0}]", db.eo2_3pas(ipas))
                Else
                    Return String.Empty
                End If
            End If
        End If
    End Function

#End Region

#Region "Proprieta Sezione"

    ''' <summary>
    ''' A negative psez exits before anything is added, so even the bars are skipped. A shape value
    ''' outside the five listed cases adds no outline, but bars are still added when fer is set. The
    ''' quo and dat flags are passed unchanged to whichever element is built.
    ''' </summary>
    Friend Sub dis_prop_sezione(ByVal db As DBPalificate, ByVal psez As Integer, ByVal dis As ICadDisegno, ByVal fer As Boolean, ByVal quo As Boolean, ByVal dat As Boolean)
        If psez < 0 Then Exit Sub
        Select Case db.se2_tipo(psez)
            Case FormaSezione.Circolare
                dis.AggiungiElemento(New PrxSezCircolare(db, psez, quo, dat))
            Case FormaSezione.Rettangolare
                dis.AggiungiElemento(New PrxSezRettangolare(db, psez, quo, dat))
            Case FormaSezione.T_Simmetrica
                dis.AggiungiElemento(New PrxSezTSimmetrica(db, psez, quo, dat))
            Case FormaSezione.I_Simmetrica
                dis.AggiungiElemento(New PrxSezISimmetrica(db, psez, quo, dat))
            Case FormaSezione.Poligonale
                dis.AggiungiElemento(New PrxSezPoligonale(db, psez, quo, dat))
        End Select
        ' Bars are appended after the outline element, so in the drawing's element list they
        ' always follow it.
        If fer Then
            Call dis_prop_ferri(db, psez, dis)
        End If
    End Sub

    ''' <summary>
    ''' A new CadDisegno is created on every call, so no elements or styles carry over between
    ''' images. The background colour is set before any element is added.
    ''' </summary>
    Friend Function img_prop_sezione(ByVal db As DBPalificate, ByVal psez As Integer, ByVal fer As Boolean, ByVal quo As Boolean, ByVal dat As Boolean, ByVal dimpix As Integer, ByVal colsf As Color) As Bitmap
        Dim d As New CadDisegno
        d.ColoreSfondo = colsf
        Call dis_prop_sezione(db, psez, d, fer, quo, dat)
        ' The image's pixel size comes from dimpix through ImmagineBitmap. The caller owns the
        ' returned bitmap and must dispose it.
        Dim bm As Bitmap = ImmagineBitmap(d, dimpix)
        Return bm
    End Function

    ''' <summary>
    ''' The file is always written as JPEG, whatever extension nf has. The Using block disposes the
    ''' bitmap even when Save throws.
    ''' </summary>
    Friend Sub file_prop_sezione(ByVal nf As String, ByVal db As DBPalificate, ByVal psez As Integer, ByVal fer As Boolean, ByVal quo As Boolean, ByVal dat As Boolean, ByVal dimpix As Integer, ByVal colsf As Color)
        Using bm As Bitmap = img_prop_sezione(db, psez, fer, quo, dat, dimpix, colsf)
            bm.Save(nf, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    Friend Sub dis_prop_ferri(ByVal db As DBPalificate, ByVal psez As Integer, ByVal dis As ICadDisegno)
        ' Adds one PrxFerroSez for each index from 0 to se2_nrofer(psez) - 1. When the count is
        ' zero the loop does not run and no bars are added.
        For i As Integer = 0 To db.se2_nrofer(psez) - 1
            dis.AggiungiElemento(New PrxFerroSez(db, psez, i))
        Next i
    End Sub

    Friend Sub dis_err_sezione(ByVal db As DBPalificate, ByVal psez As Integer, ByVal dis As ICadDisegno)
        ' Only the polygon returned for index 0 of se3_poligono2d_ is drawn.
        Dim pol As G2dPoligono = db.se3_poligono2d_(psez, 0)
        Call dis_err_poli(pol, dis)
    End Sub

    Friend Sub dis_err_poli(ByVal pol As G2dPoligono, ByVal dis As ICadDisegno)

        ' Each call asks dis.Stili for a new stroke style of width 0.1 and a new hatch style, both
        ' with the small style size.
        Dim sol As CadStileTratto = dis.Stili.AggiungiStileTratto(0.1, True)
        sol.DimensioniStile = OmniaIS.Cad.DimensioniStile.Piccola

        Dim sro As CadStileRetino = dis.Stili.AggiungiStileRetino(True)
        sro.DimensioniStile = OmniaIS.Cad.DimensioniStile.Piccola
        sro.UsaRiempimento = True
        ' The hatch fill is a pattern, using red passed through MoltiplicaAlpha with factor 0.5
        ' and the FrecceSud motif style.
        sro.Riempimento.Tipo = CadDatiTinta.TipoRetino.Motivo
        sro.Riempimento.MotivoColore = MoltiplicaAlpha(Color.Red, 0.5)
        sro.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.FrecceSud

        ' The polygon is added with an empty string as its second argument and black as its
        ' colour.
        dis.AggiungiPoligono(pol, String.Empty, Color.Black)

    End Sub

#End Region

#Region "Proprieta PianoXY"

    Friend Sub dis_prop_pianoxy_puntimaglia(ByVal db As DBPalificate, ByVal dis As ICadDisegno, ByVal dpm As Boolean, ByVal dpal As Boolean, ByVal diii As Boolean, ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dndw As Boolean, ByVal dsrl As Boolean, ByVal cst As Double)
        ' Adds one PrxPuntoMagliaPianoXY for each index from 0 to pm2_nro - 1. Every flag and cst
        ' are forwarded unchanged, so all points are drawn with the same options.
        For i As Integer = 0 To db.pm2_nro - 1
            dis.AggiungiElemento(New PrxPuntoMagliaPianoXY(db, i, dpm, dpal, diii, dind, dnom, dndw, dsrl, cst))
        Next i
    End Sub

    Friend Function img_prop_pianoxy_puntimaglia(ByVal db As DBPalificate, ByVal dpm As Boolean, ByVal dpal As Boolean, _
                                                 ByVal diii As Boolean, ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dndw As Boolean, ByVal dsrl As Boolean, _
                                                 ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color) As Bitmap
        Dim d As New CadDisegno
        d.ColoreSfondo = colsf
        Call dis_prop_pianoxy_puntimaglia(db, d, dpm, dpal, diii, dind, dnom, dndw, dsrl, cst)
        Dim bm As Bitmap = ImmagineBitmap(d, dimpix)
        Return bm
    End Function

    Friend Sub file_prop_pianoxy_puntimaglia(ByVal nf As String, ByVal db As DBPalificate, ByVal dpm As Boolean, ByVal dpal As Boolean, _
                                             ByVal diii As Boolean, ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dndw As Boolean, ByVal dsrl As Boolean, _
                                             ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color)
        Using bm As Bitmap = img_prop_pianoxy_puntimaglia(db, dpm, dpal, diii, dind, dnom, dndw, dsrl, cst, dimpix, colsf)
            bm.Save(nf, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    Friend Sub dis_prop_pianoxy_entitaoscura(ByVal db As DBPalificate, ByVal dis As ICadDisegno, ByVal dver As Boolean, ByVal cst As Double)
        ' Adds a single element for the whole entity, and only when eo2_nver is positive. With no
        ' vertices the drawing is left untouched.
        If db.eo2_nver > 0 Then dis.AggiungiElemento(New PrxEntitaOscura(db, dver, cst))
    End Sub

    Friend Function img_prop_pianoxy_entitaoscura(ByVal db As DBPalificate, ByVal dver As Boolean, ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color) As Bitmap
        Dim d As New CadDisegno
        d.ColoreSfondo = colsf
        Call dis_prop_pianoxy_entitaoscura(db, d, dver, cst)
        Dim bm As Bitmap = ImmagineBitmap(d, dimpix)
        Return bm
    End Function

    Friend Sub file_prop_pianoxy_entitaoscura(ByVal nf As String, ByVal db As DBPalificate, ByVal dver As Boolean, ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color)
        Using bm As Bitmap = img_prop_pianoxy_entitaoscura(db, dver, cst, dimpix, colsf)
            bm.Save(nf, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    Friend Sub dis_prop_pianoxy_puntisoll(ByVal db As DBPalificate, ByVal dis As ICadDisegno, ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dndw As Boolean, ByVal cst As Double)
        ' Adds one element for each index from 0 to eo2_npas - 1. The label flags and cst reach
        ' each element unchanged.
        For i As Integer = 0 To db.eo2_npas - 1
            dis.AggiungiElemento(New PrxPuntoSollPianoXY(db, i, dind, dnom, dndw, cst))
        Next i
    End Sub

    Friend Function img_prop_pianoxy_puntisoll(ByVal db As DBPalificate, ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dndw As Boolean, ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color) As Bitmap
        Dim d As New CadDisegno
        d.ColoreSfondo = colsf
        Call dis_prop_pianoxy_puntisoll(db, d, dind, dnom, dndw, cst)
        Dim bm As Bitmap = ImmagineBitmap(d, dimpix)
        Return bm
    End Function

    Friend Sub file_prop_pianoxy_puntisoll(ByVal nf As String, ByVal db As DBPalificate, ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dndw As Boolean, ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color)
        Using bm As Bitmap = img_prop_pianoxy_puntisoll(db, dind, dnom, dndw, cst, dimpix, colsf)
            bm.Save(nf, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    Friend Sub dis_prop_pianoxy_inforisultati(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal dis As ICadDisegno, ByVal die As Boolean, ByVal diso As Boolean, ByVal drg As Boolean, ByVal drs As Boolean, ByVal pcas As Integer, ByVal pses As Integer, ByVal cst As Double)
        ' Iterates over the same pm2_nro points as the mesh-point drawing, so each result element
        ' matches one mesh point. pcas and pses are passed through to select which results are
        ' shown.
        For i As Integer = 0 To db.pm2_nro - 1
            dis.AggiungiElemento(New PrxInfoPuntoMagliaPianoXY(db, ri, i, die, diso, drg, drs, pcas, pses, cst))
        Next i
    End Sub

    Friend Function img_prop_pianoxy_inforisultati(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal die As Boolean, ByVal diso As Boolean, ByVal drg As Boolean, ByVal drs As Boolean, ByVal pcas As Integer, ByVal pses As Integer, ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color) As Bitmap
        Dim d As New CadDisegno
        d.ColoreSfondo = colsf
        Call dis_prop_pianoxy_inforisultati(db, ri, d, die, diso, drg, drs, pcas, pses, cst)
        Dim bm As Bitmap = ImmagineBitmap(d, dimpix)
        Return bm
    End Function

    Friend Sub file_prop_pianoxy_inforisultati(ByVal nf As String, ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal die As Boolean, ByVal diso As Boolean, ByVal drg As Boolean, ByVal drs As Boolean, ByVal pcas As Integer, ByVal pses As Integer, ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color)
        Using bm As Bitmap = img_prop_pianoxy_inforisultati(db, ri, die, diso, drg, drs, pcas, pses, cst, dimpix, colsf)
            bm.Save(nf, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    ''' <summary>
    ''' Combines the plan-view layers in a fixed order: the entity first, then the mesh points, then
    ''' the soll points, and finally, only when dris is set, the result info. The flags for each
    ''' layer are fixed here except dind and dnom. For example, mesh points always get dpm, dpal and
    ''' dsrl set and diii and dndw cleared, and results always get die, drg and drs set and diso
    ''' cleared.
    ''' </summary>
    Friend Function img_prop_pianoxy_totale(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dris As Boolean, ByVal pcas As Integer, ByVal pses As Integer, ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color) As Bitmap
        Dim d As New CadDisegno
        d.ColoreSfondo = colsf
        Call dis_prop_pianoxy_entitaoscura(db, d, True, cst)
        Call dis_prop_pianoxy_puntimaglia(db, d, True, True, False, dind, dnom, False, True, cst)
        Call dis_prop_pianoxy_puntisoll(db, d, dind, dnom, False, cst)
        ' ri, pcas and pses reach the drawing only through this call, so they have no effect when
        ' dris is False.
        If dris Then Call dis_prop_pianoxy_inforisultati(db, ri, d, True, False, True, True, pcas, pses, cst)
        Dim bm As Bitmap = ImmagineBitmap(d, dimpix)
        Return bm
    End Function

    Friend Sub file_prop_pianoxy_totale(ByVal nf As String, ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dris As Boolean, ByVal pcas As Integer, ByVal pses As Integer, ByVal cst As Double, ByVal dimpix As Integer, ByVal colsf As Color)
        Using bm As Bitmap = img_prop_pianoxy_totale(db, ri, dind, dnom, dris, pcas, pses, cst, dimpix, colsf)
            bm.Save(nf, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

#End Region

#Region "Proprieta Dettaglio"

    Friend Sub dis_dettaglio_puntomaglia(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal ppma As Integer, ByVal dis As ICadDisegno, ByVal dpm As Boolean, ByVal dpal As Boolean, ByVal dstr As Boolean, _
                                         ByVal dind As Boolean, ByVal dnom As Boolean, ByVal dndw As Boolean, _
                                         ByVal die As Boolean, ByVal pcas As Integer, ByVal pses As Integer, ByVal cst As Double)
        ' Adds exactly one element for the point at index ppma, with all options forwarded as
        ' given.
        dis.AggiungiElemento(New PrxPuntoMagliaDettaglio(db, ri, ppma, dpm, dpal, dstr, dind, dnom, dndw, die, pcas, pses, cst))
    End Sub

#End Region

#Region "Proprieta TipoPalo"

    Friend Sub dis_prop_tipopalo(ByVal db As DBPalificate, ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal dis As ICadDisegno, ByVal quo As Boolean, ByVal dat As Boolean)
        ' A tpa value outside the four listed pile types adds nothing, and the drawing stays
        ' empty.
        Select Case tpa
            Case ObteRo.TipoPalo.PaloCircolareCA
                dis.AggiungiElemento(New PrxTiPaCircolare(db, ppal, quo, dat))
            Case ObteRo.TipoPalo.Micropalo
                dis.AggiungiElemento(New PrxTiPaMicropalo(db, ppal, quo, dat))
            Case ObteRo.TipoPalo.PaloViteAcciaio
                dis.AggiungiElemento(New PrxTiPaVite(db, ppal, quo, dat))
            Case ObteRo.TipoPalo.PaloGenerico
                dis.AggiungiElemento(New PrxTiPaGenerale(db, ppal, quo, dat))
        End Select
    End Sub

    Friend Function img_prop_tipopalo(ByVal db As DBPalificate, _
                               ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal quo As Boolean, ByVal dat As Boolean, ByVal dimpix As Integer, ByVal colsf As Color) As Bitmap
        Dim d As New CadDisegno
        d.ColoreSfondo = colsf
        Call dis_prop_tipopalo(db, tpa, ppal, d, quo, dat)
        Dim bm As Bitmap = ImmagineBitmap(d, dimpix)
        Return bm
    End Function

    Friend Sub file_prop_tipopalo(ByVal nf As String, ByVal db As DBPalificate, _
                                  ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal quo As Boolean, ByVal dat As Boolean, ByVal dimpix As Integer, ByVal colsf As Color)
        Using bm As Bitmap = img_prop_tipopalo(db, tpa, ppal, quo, dat, dimpix, colsf)
            bm.Save(nf, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

#End Region

#Region "Proprieta Armatura TC"

    Friend Sub dis_prop_armatura_tc(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dis As ICadDisegno, ByVal vtr As G2dVettore, ByVal cst As Double, ByVal dis_espl As Boolean)
        ' setta layer
        Dim p_palo As Integer = dis.Livelli.IndiceDi("ArmaturePalo_Palo")
        If p_palo < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Palo", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Palo") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Palo") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Palo") = False
            p_palo = dis.Livelli.Numero - 1
        End If
        Dim p_armatura As Integer = dis.Livelli.IndiceDi("ArmaturePalo_Armature")
        If p_armatura < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Armature", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Armature") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Armature") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Armature") = False
            p_armatura = dis.Livelli.Numero - 1
        End If
        Dim p_quote As Integer = dis.Livelli.IndiceDi("ArmaturePalo_Quote")
        If p_quote < 0 Then
            dis.Livelli.Crea("ArmaturePalo_Quote", False)
            dis.Livelli.StatoIntrappolabile("ArmaturePalo_Quote") = False
            dis.Livelli.StatoSelezionabile("ArmaturePalo_Quote") = False
            dis.Livelli.StatoLeggibile("ArmaturePalo_Quote") = False
            p_quote = dis.Livelli.Numero - 1
        End If
        Dim p_esplosi As Integer
        ' The exploded-view and section layers exist only when dis_espl is set. Otherwise
        ' p_esplosi and p_sezioni stay 0 and are never activated.
        If dis_espl Then
            p_esplosi = dis.Livelli.IndiceDi("ArmaturePalo_Esplosi")
            If p_esplosi < 0 Then
                dis.Livelli.Crea("ArmaturePalo_Esplosi", False)
                dis.Livelli.StatoIntrappolabile("ArmaturePalo_Esplosi") = False
                dis.Livelli.StatoSelezionabile("ArmaturePalo_Esplosi") = False
                dis.Livelli.StatoLeggibile("ArmaturePalo_Esplosi") = False
                p_esplosi = dis.Livelli.Numero - 1
            End If
        End If
        Dim p_sezioni As Integer
        If dis_espl Then
            p_sezioni = dis.Livelli.IndiceDi("ArmaturePalo_Sezioni")
            If p_sezioni < 0 Then
                dis.Livelli.Crea("ArmaturePalo_Sezioni", False)
                dis.Livelli.StatoIntrappolabile("ArmaturePalo_Sezioni") = False
                dis.Livelli.StatoSelezionabile("ArmaturePalo_Sezioni") = False
                dis.Livelli.StatoLeggibile("ArmaturePalo_Sezioni") = False
                p_sezioni = dis.Livelli.Numero - 1
            End If
        End If

        ' setta stili
        Dim p_tr_cont_palo As Integer = crea_sttr_armaturapalo_palo_tc_(dis, "ArmaturePalo_ContornoPalo")
        ' Each style is created under a fixed name through its own crea_ helper, and the returned
        ' index is passed to the drawing routines below. The dimension and text styles also
        ' receive cst.
        Dim p_tr_tra_palo As Integer = crea_sttr_armaturapalo_palotratteggio_tc_(dis, "ArmaturePalo_TratteggioPalo")
        Dim p_tr_ass_palo As Integer = crea_sttr_armaturapalo_assepalo_tc_(dis, "ArmaturePalo_AssePalo")
        Dim p_tr_bar_palo As Integer = crea_sttr_armaturapalo_barre_tc_(dis, "ArmaturePalo_BarrePalo")
        Dim p_tr_sta_palo As Integer = crea_sttr_armaturapalo_staffe_tc_(dis, "ArmaturePalo_StaffePalo")
        Dim p_qs_qot_palo As Integer = crea_stqu_armaturapalo_quotepalo_tc_(dis, "ArmaturePalo_QuotePalo", cst)
        Dim p_qs_cam_sta As Integer = crea_stqu_armaturapalo_quotecampistaffe_tc_(dis, "ArmaturePalo_QuoteCampiStaffe", cst)
        Dim p_tr_bar_esp As Integer = crea_sttr_armaturapalo_esplosibarre_tc_(dis, "ArmaturePalo_TrattoEsplosiBarre")
        Dim p_qs_bar_esp As Integer = crea_stqu_armaturapalo_quoteesplosibarre_tc_(dis, "ArmaturePalo_QuoteEsplosiBarre", cst)
        Dim p_te_tes_sez1 As Integer = crea_stte_armaturapalo_testisezione1_tc_(dis, "ArmaturePalo_SezioneTesti1", cst)
        Dim p_te_tes_sez2 As Integer = crea_stte_armaturapalo_testisezione2_tc_(dis, "ArmaturePalo_SezioneTesti2", cst)
        Dim p_tr_pal_sez As Integer = crea_sttr_armaturapalo_palosezione_tc_(dis, "ArmaturePalo_SezionePalo")
        Dim p_tr_sez_bar1 As Integer = crea_sttr_armaturapalo_barresezione1_tc_(dis, "ArmaturePalo_SezioneBarre1")
        Dim p_tr_sez_bar2 As Integer = crea_sttr_armaturapalo_barresezione2_tc_(dis, "ArmaturePalo_SezioneBarre2")
        Dim p_tr_sez_sta As Integer = crea_sttr_armaturapalo_staffesezione_tc_(dis, "ArmaturePalo_SezioneStaffe")
        Dim p_tr_sez_sta_espl As Integer = crea_sttr_armaturapalo_esplosistaffesezione_tc_(dis, "ArmaturePalo_SezioneEsplosiStaffe")

        ' scegli sezioni
        Dim z_sez() As Double = dis_prop_armatura_tc_sezioni_scegli_(db, ppal)

        ' disegna palo
        dis.Livelli.Attiva(p_palo)
        ' The pile is drawn first on the pile layer. It receives the section heights chosen above
        ' and the first section-text style.
        Call dis_prop_armatura_tc_palo(db, ppal, z_sez, dis, p_tr_cont_palo, p_tr_tra_palo, p_tr_ass_palo, p_te_tes_sez1, vtr, cst)

        ' disegna barre
        dis.Livelli.Attiva(p_armatura)
        ' The bar fields are counted with tc3_al_numero_campi_ and the stirrup fields with
        ' tc3_at_numero_campi_. The two loops can therefore run a different number of times.
        For ic As Integer = 0 To db.tc3_al_numero_campi_(ppal) - 1
            Call dis_prop_armatura_tc_barre(db, ppal, ic, dis, p_tr_bar_palo, vtr)
        Next ic

        ' disegna staffe
        dis.Livelli.Attiva(p_armatura)
        For ic As Integer = 0 To db.tc3_at_numero_campi_(ppal) - 1
            Call dis_prop_armatura_tc_staffe(db, ppal, ic, dis, p_tr_sta_palo, vtr)
        Next ic

        ' quote a campo staffe
        dis.Livelli.Attiva(p_quote)
        ' Stirrup-field dimensions go on the dimension layer. That layer is still active for the
        ' overall pile dimensions added right after this loop.
        For ic As Integer = 0 To db.tc3_at_numero_campi_(ppal) - 1
            Call dis_prop_armatura_tc_quotecampostaffe(db, ppal, ic, dis, p_qs_cam_sta, vtr, cst)
        Next ic

        ' quote palo
        Call dis_prop_armatura_tc_quotepalo(db, ppal, dis, p_qs_qot_palo, vtr, cst)

        ' disegna esploso barre
        If dis_espl Then
            dis.Livelli.Attiva(p_esplosi)
            ' The exploded bars repeat the bar-field loop on their own layer, with their own
            ' stroke and dimension styles.
            For ic As Integer = 0 To db.tc3_al_numero_campi_(ppal) - 1
                Call dis_prop_armatura_tc_esplosobarre(db, ppal, ic, dis, p_tr_bar_esp, p_qs_bar_esp, vtr, cst)
            Next ic
        End If

        ' disegna sezioni
        If dis_espl Then
            ' zq_cor is the vertical offset where the first section is placed. It starts at
            ' -tc2_lun, then moves down by (1 + 0.5 * ParDouble(71)) times the larger of tc2_db0
            ' and tc2_db1, then by ParDouble(69) * cst. For example, with lun 10000, the larger
            ' value 1000, ParDouble(71) = 2, ParDouble(69) = 10 and cst = 1, it starts at -10000 -
            ' 2000 - 10 = -12010.
            Dim zq_cor As Double = -db.tc2_lun(ppal) - (1.0 + 0.5 * g_dp.ParGlo(0).ParDouble(71)) * Math.Max(db.tc2_db0(ppal), db.tc2_db1(ppal)) - g_dp.ParGlo(0).ParDouble(69) * cst
            ' An empty z_sez draws no sections, and zq_cor is then unused.
            For iz As Integer = 0 To z_sez.Length - 1
                ' The section layer is re-activated on every pass because the exploded step at the
                ' end of the previous pass leaves p_esplosi active.
                dis.Livelli.Attiva(p_sezioni)
                ' The letter is ChrW(Asc("A") + iz), so passes give A, B, C and so on. {0} appears
                ' twice to produce, for example, "Sezione A-A". The height is shown negated, with
                ' thousands separators and no decimals.
                Dim des_sez As String = String.Format("Sezione {0}-{0} z={1:N0}", ChrW(Asc("A") + iz), -z_sez(iz))
                ' The section is placed at vtr shifted vertically by zq_cor. Note that the second
                ' bar style is passed before the first.
                Call dis_prop_armatura_tc_sezione(db, ppal, z_sez(iz), des_sez, dis, p_tr_pal_sez, p_tr_sez_bar2, p_tr_sez_bar1, p_tr_sez_sta, p_te_tes_sez1, p_te_tes_sez2, vtr + New G2dVettore(0.0, zq_cor), cst)
                ' Moves down by the pile diameter at that height times ParDouble(71) before the
                ' exploded stirrup. Continuing the example, a diameter of 1000 moves zq_cor from
                ' -12010 to -14010.
                zq_cor -= 1.0 * db.tc3_diametro_(ppal, -z_sez(iz)) * g_dp.ParGlo(0).ParDouble(71)
                dis.Livelli.Attiva(p_esplosi)
                Call dis_prop_armatura_tc_sezione_esploso(db, ppal, z_sez(iz), dis, p_tr_sez_sta_espl, p_te_tes_sez2, vtr + New G2dVettore(0.0, zq_cor), cst)
                ' Leaves room below the exploded stirrup before the next section: 1.1 times the
                ' diameter times ParDouble(71), plus 1.5 * ParDouble(69) * cst. In the example
                ' that is 2200 + 15, moving zq_cor to -16225.
                zq_cor -= 1.1 * db.tc3_diametro_(ppal, -z_sez(iz)) * g_dp.ParGlo(0).ParDouble(71) + 1.5 * g_dp.ParGlo(0).ParDouble(69) * cst
            Next iz
        End If

    End Sub

#End Region

End Module
