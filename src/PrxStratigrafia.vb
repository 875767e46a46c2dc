' Draws a soil column for one stratigraphy record of DBPalificate as a CAD element. Each layer
' between its two levels becomes a rectangle filled with its soil's colour and pattern. Each
' active falda becomes a transparent rectangle over the layers, and dimensions and text boxes are
' added on request. Ingombro derives the column rectangle from the database levels and a global
' width factor, and both the bounds calculation and the drawing start from it, so they agree on
' width and offsets. The element keeps no geometry of its own: every level is read from the
' database at call time, and the editing and intersection members have no effect.
Imports OmniaIS

Friend Class PrxStratigrafia
    Inherits CadElemento

    '===================================================================================================
    ' Variabili membro
    '===================================================================================================
    Protected m_db As DBPalificate
    ''' <summary>
    ''' Index of the stratigraphy in the database; it is the first argument of every st2_/st3_
    ''' accessor, so all drawing reads the same record.
    ''' </summary>
    Protected m_pstr As Integer
    ''' <summary>
    ''' When set, a dimension is drawn for each layer and each active falda, and Limiti widens the
    ''' bounds to include them.
    ''' </summary>
    Protected m_dquo As Boolean
    ''' <summary>
    ''' When set, DisegnaElemento adds a text box with soil data inside each layer.
    ''' </summary>
    Protected m_ddat As Boolean

    '===================================================================================================
    Friend Sub New(ByVal db As DBPalificate, ByVal pstr As Integer, ByVal dquo As Boolean, ByVal ddat As Boolean)
        ' The arguments are only stored and no database data is read here, so the element shows
        ' the database content current at each draw.
        m_db = db
        m_pstr = pstr
        m_dquo = dquo
        m_ddat = ddat
    End Sub

    '===================================================================================================
    ' Proprieta'
    '===================================================================================================
    Friend ReadOnly Property DataBase() As DBPalificate
        Get
            Return m_db
        End Get
    End Property

    '===================================================================================================
    Friend ReadOnly Property Puntatore() As Integer
        Get
            Return m_pstr
        End Get
    End Property

    '===================================================================================================
    Friend ReadOnly Property DisegnaQuote() As Boolean
        Get
            Return m_dquo
        End Get
    End Property

    '===================================================================================================
    Friend ReadOnly Property DisegnaDati() As Boolean
        Get
            Return m_ddat
        End Get
    End Property

    '===================================================================================================
    ' Metodi
    '===================================================================================================
    Friend Function Ingombro() As G2dRett
        ' Recupera quota superiore ed inferiore
        Dim z0 As Double, z1 As Double
        ' st3_estremi_z fills z0 and z1 through its ByRef arguments; the check below treats z0 as
        ' the upper level and z1 as the lower one, and the column uses these levels directly as y.
        m_db.st3_estremi_z(m_pstr, False, z0, z1)
        ' A column without positive height (z1 not below z0) returns the empty rectangle instead
        ' of an inverted one.
        If z1 >= z0 Then Return G2dRett.Nullo

        ' Crea il rettangolo (Znord = Ynord)
        Dim b As Double : b = g_dp.ParGlo(0).ParDouble(11) * (z0 - z1) ' Valore arbitrario
        ' The column is centred on x = 0; with the numbers above it runs from (-5, -20) to (5, 0).
        Return New G2dRett(-0.5 * b, z1, 0.5 * b, z0)
    End Function

    '===================================================================================================
    Protected Sub CadImpostaStileTratto(ByVal sttr As CadStileTratto)
        ' Sizes in this style are in millimetres, and the line thickness comes from a global
        ' parameter, so every outline of the column has the same weight.
        sttr.DimensioniStile = Cad.DimensioniStile.mm
        sttr.Tratto.Spessore = g_dp.ParGlo(0).ParDouble(10)
    End Sub

    '===================================================================================================
    Protected Sub CadImpostaStileQuota(ByVal stqu As CadStileQuota)
        stqu.DimensioniStile = Cad.DimensioniStile.mm
        ' The arrowhead size and the maximum extension length below are derived from this text
        ' height, so they scale with it: a height of 2.5 gives arrowheads of 0.5.
        stqu.Testo.Altezza = g_dp.ParGlo(0).ParDouble(27)
        stqu.AdattaTesto = g_dp.ParGlo(0).ParBoolean(7)
        stqu.DimensioniPuntaFreccia = 0.2F * stqu.Testo.Altezza
        stqu.StilePuntaFreccia = Cad.TipoPuntaFreccia.PuntoPieno
        stqu.LunghezzaMaxEstensione = stqu.Testo.Altezza
        ' Dimension values are shown with one decimal.
        stqu.NumeroDecimali = 1
    End Sub

    '===================================================================================================
    Protected Sub CadImpostaStileTesto(ByVal stqu As CadStileTesto)
        stqu.DimensioniStile = Cad.DimensioniStile.mm
        ' This is the same text height as the dimensions, so data boxes and dimension text match.
        stqu.Testo.Altezza = g_dp.ParGlo(0).ParDouble(27)
    End Sub

    '===================================================================================================
    Protected Sub CadImpostaStileRetinoStrato(ByVal stre As CadStileRetino, ByVal istra As Integer)
        stre.DimensioniStile = Cad.DimensioniStile.mm
        stre.UsaRiempimento = True
        stre.Riempimento.Tipo = CadDatiTinta.TipoRetino.Immagine
        ' The soil of layer istra is found through st2_strtt, and that same value selects both the
        ' colour and the pattern tile, so layers of the same soil look alike.
        stre.Riempimento.Colore = Disegni.ColoreTerreno(m_db, m_db.st2_strtt(m_pstr, istra))
        stre.Riempimento.Piastrella = Disegni.RetinoTerreno(m_db, m_db.st2_strtt(m_pstr, istra))
    End Sub

    '===================================================================================================
    Protected Sub CadImpostaStileRetinoFalda(ByVal stre As CadStileRetino)
        stre.DimensioniStile = Cad.DimensioniStile.mm
        stre.UsaRiempimento = True
        stre.Riempimento.Tipo = CadDatiTinta.TipoRetino.Trasparente
        ' ParInteger(1) is scaled as a percentage to the 0–255 alpha range: 40 gives 40 * 255 /
        ' 100 = 102, so the layers under a falda stay visible.
        stre.Riempimento.Colore = Col.AssegnaAlpha(g_dp.ParGlo(0).ParColor(14), (g_dp.ParGlo(0).ParInteger(1) * 255) / 100)
    End Sub

    '===================================================================================================
    ' Metodi implementazione CadOggetto
    '===================================================================================================
    Public Overrides Property Colore() As System.Drawing.Color
        Get
            ' The colour is fixed and writes to it are ignored; the colours actually drawn come
            ' from the global parameters in DisegnaElemento.
            Return Drawing.Color.Black
        End Get
        Set(ByVal value As System.Drawing.Color)
        End Set
    End Property

    '===================================================================================================
    Public Overrides Property Allineamento() As OmniaIS.G2d.Allineamento
        Get
            ' Alignment is always centred and the setter ignores any value.
            Return G2d.Allineamento.Centrato
        End Get
        Set(ByVal value As OmniaIS.G2d.Allineamento)
            ' Non fa nulla
        End Set
    End Property

    '===================================================================================================
    ' Metodi implemetazione CadElementoBase
    '===================================================================================================
    Public Overrides ReadOnly Property Nome() As String
        Get
            ' The name carries the stratigraphy index, for example "Stratigrafia 3", so columns
            ' can be told apart.
            Return String.Format("Stratigrafia {0}", m_pstr)
        End Get
    End Property

    '===================================================================================================
    ' Metodi implementazione ICollegabile
    '===================================================================================================
    Public Overrides ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
        Get
            ' Bounds are reported as available for both values of fog.
            Return True
        End Get
    End Property

    '===================================================================================================
    ' Metodi implementazione CadElementoStili
    '===================================================================================================
    Public Overrides Function StileUsa(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
        ' No style from the style set is referenced because all styles are built locally when
        ' drawing, so the replace and assign members below have nothing to act on.
        Return False
    End Function

    '===================================================================================================
    Public Overrides Sub StileSostituisci(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
    End Sub

    '===================================================================================================
    Public Overrides Sub StileAssegna(ByVal ts As CadStile.TipologiaStile, ByVal ind As Integer)
    End Sub

    '===================================================================================================
    ' Metodi implementazione IGeometria2D
    '===================================================================================================
    Public Overrides ReadOnly Property PtRot() As G2dPunto
        Get
            ' No rotation or translation point is exposed; the column's position comes only from
            ' the database levels and the transforms passed in.
            Return G2dPunto.Zero
        End Get
    End Property

    '===================================================================================================
    Public Overrides ReadOnly Property PtRotAttivo() As Boolean
        Get
            Return False
        End Get
    End Property

    '===================================================================================================
    Public Overrides Function PtRotImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
        ' Setting a rotation point is refused by returning False.
        Return False
    End Function

    '===================================================================================================
    Public Overrides ReadOnly Property PtTra() As G2dPunto
        Get
            Return G2dPunto.Zero
        End Get
    End Property

    '===================================================================================================
    Public Overrides ReadOnly Property PtTraAttivo() As Boolean
        Get
            Return False
        End Get
    End Property

    '===================================================================================================
    Public Overrides Function PtTraImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
        Return False
    End Function

    '===================================================================================================
    Public Overrides Function Limiti() As G2dRett
        ' The plain bounds are the column rectangle alone, with no dimensions and no transform.
        Return Ingombro()
    End Function

    '===================================================================================================
    Public Overrides Function Interseca(ByVal lin As IG2dLinea) As Boolean
        ' The element reports no intersection with lines or other elements in any overload.
        Return False
    End Function

    '===================================================================================================
    Public Overrides Function Interseca(ByVal lin As IG2dLinea, ByVal ip As G2dInsPunti) As Integer
        Return 0
    End Function

    '===================================================================================================
    Public Overrides Function Interseca(ByVal ele As CadElemento) As Boolean
        Return False
    End Function

    '===================================================================================================
    Public Overrides Function Interseca(ByVal ele As CadElemento, ByVal ip As G2dInsPunti) As Integer
        Return 0
    End Function

    '===================================================================================================
    Public Overrides Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Boolean
        Return False
    End Function

    '===================================================================================================
    Public Overrides Function Interseca(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal ip As G2dInsPunti, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Integer
        Return 0
    End Function

    '===================================================================================================
    Public Overrides Function Distanza(ByVal p0 As G2dPunto, ByVal dis As WGdiDisegnatore, ByVal tr As G2dTrasf, ByVal ist As CadInsStili) As Double
        ' The distance to any point is reported as zero.
        Return 0
    End Function

    '===================================================================================================
    Public Overrides Function Proietta(ByVal p As G2dPunto, ByRef ppr As G2dPunto) As Boolean
        ' No projection onto the column is offered.
        Return False
    End Function

    '===================================================================================================
    Public Overrides Sub Trasforma(ByVal tr As G2dTrasf)
        ' Non esegue nulla
    End Sub

    '===================================================================================================
    Public Overrides ReadOnly Property PcNum() As Integer
        Get
            ' With no control points the column cannot be reshaped by dragging, and PcImposta
            ' accepts any call without changing anything.
            Return 0
        End Get
    End Property

    '===================================================================================================
    Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
        Get
            Return G2dPunto.Zero
        End Get
    End Property

    '===================================================================================================
    Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
        Return True
    End Function

    '===================================================================================================
    Public Overrides Function Limiti(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As CadInsStili) As G2dRett
        ' Recupera ingombro (Znord = Ynord)
        Dim rx As G2dRett : rx = Ingombro()

        ' bx is the column width from Ingombro; the dimension offset on the next line is derived
        ' from it before the emptiness check but used only after it.
        Dim bx As Double = rx.Base

        ' Valori arbitrari
        Dim dquo As Double = Math.Max(0.05 * bx, 2 * g_dp.ParGlo(0).ParDouble(27))
        ' The offset is 5% of the width but at least two text heights: width 10 and text height
        ' 2.5 give max(0.5, 5) = 5. A column without width has no bounds.
        If bx <= 0 Then Return G2dRett.Nullo

        ' Crea lo stile per le quote
        Dim stqu As CadStileQuota : stqu = New CadStileQuota : CadImpostaStileQuota(stqu)

        ' Trasforma il riferimento
        Dim rlim As G2dRett : rlim = rx
        ' The column rectangle is moved into the reference frame first; the dimension below is
        ' computed with the same transform, so the two can be merged directly.
        rlim.Trasforma(tr_rf)

        ' Without dimensions the bounds are just the transformed column.
        If m_dquo Then
            ' Determina se e' presente almeno una falda attiva
            For i As Integer = 0 To m_db.st2_falnro(m_pstr) - 1
                ' One active falda is enough to double the offset; this matches DisegnaElemento,
                ' where falda dimensions sit at 2 * dquo, further left than the layer dimensions.
                ' Exit For stops at the first active falda.
                If m_db.st2_falatt(m_pstr, i) Then dquo *= 2 : Exit For
            Next
            ' Recupera informazioni
            Dim quoHeight As Double : quoHeight = rx.Altezza
            ' A single dimension over the whole column height is measured here; the layer and
            ' falda dimensions drawn later lie on the same left side at offsets no larger than
            ' this one.
            Dim quoTesto As String : quoTesto = g_dp.UnitaMisura.TestoNumero(quoHeight, UMisConvenzioni.Tipologia.lunghezza, UMis.OpzTesto.Predefinito.OpzioniNumero)
            Dim quop1 As G2dPunto : quop1 = rx.Vertice(0)
            Dim quop0 As G2dPunto : quop0 = rx.Vertice(3)
            ' LimitiQuota returns the space the dimension takes when placed dquo to the left of
            ' the first corner; rx is reused to hold that result.
            rx = Cad.LimitiQuota(dis, quop1, quop0, quop1.Traslato(-dquo, 0), Cad.TipoQuota.Allineata, G2d.Allineamento.SopraCentro, quoTesto, tr_rf, stqu)
            ' Including both corners enlarges rlim so it covers the dimension as well as the
            ' column.
            rlim.Includi(rx.PMin)
            rlim.Includi(rx.PMax)
        End If

        Return rlim
    End Function

    '===================================================================================================
    Protected Overrides Sub DisegnaElemento(ByVal dis As WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal tr_fd As G2dTrasf, ByVal ist As CadInsStili, ByVal opzd As Cad.OpzDisegno)
        ' Recupera ingombro (Znord = Ynord)
        Dim rx As G2dRett : rx = Ingombro()
        ' Width and offset are computed as in Limiti, so the drawn dimensions fall inside the
        ' bounds reported there.
        Dim bx As Double = rx.Base
        ' Valore arbitrario
        Dim dquo As Double = Math.Max(0.05 * bx, 2 * g_dp.ParGlo(0).ParDouble(27))

        ' A column without width draws nothing.
        If bx <= 0 Then Return

        ' Crea gli stili
        Dim sttr As CadStileTratto : sttr = New CadStileTratto : CadImpostaStileTratto(sttr)
        ' The fill style is not set up here because it is reassigned before each layer and each
        ' falda; one instance serves every polygon below.
        Dim stre As CadStileRetino : stre = New CadStileRetino
        Dim stqu As CadStileQuota : stqu = New CadStileQuota : CadImpostaStileQuota(stqu)
        Dim stte As CadStileTesto : stte = New CadStileTesto : CadImpostaStileTesto(stte)

        Dim i As Integer
        ' -----------------------------------------------------------------------------------------------------
        ' Disegna gli strati
        For i = 0 To m_db.st2_strnro(m_pstr) - 1
            ' Imposta lo stile del retino
            CadImpostaStileRetinoStrato(stre, i)

            ' Crea il poligono (Znord = Ynord)
            Dim pmod As G2dPoligono : pmod = New G2dPoligono(4)
            ' Each layer spans the full width from st3_strato_z0_ to st3_strato_z1_. The vertex
            ' order matters because the dimension measures from vertex 0 to vertex 3.
            pmod.Vertice(0) = New G2dPunto(-0.5 * bx, m_db.st3_strato_z0_(m_pstr, i))
            pmod.Vertice(1) = New G2dPunto(0.5 * bx, m_db.st3_strato_z0_(m_pstr, i))
            pmod.Vertice(2) = New G2dPunto(0.5 * bx, m_db.st3_strato_z1_(m_pstr, i))
            pmod.Vertice(3) = New G2dPunto(-0.5 * bx, m_db.st3_strato_z1_(m_pstr, i))

            ' Disegna retino e profilo
            Cad.DisegnaPoligono(dis, pmod, tr_rf, tr_fd, g_dp.ParGlo(0).ParColor(12), sttr, stre, opzd)

            ' Disegna la quota
            If m_dquo Then
                ' Recupera informazioni
                Dim quoHeight As Double : quoHeight = pmod.Vertice(0).y - pmod.Vertice(3).y
                ' quoHeight is z0 - z1, the layer thickness: a layer from -2 to -6 gives 4. The
                ' dimension is placed dquo to the left of vertex 0, along the column's left edge.
                Dim quoTesto As String : quoTesto = g_dp.UnitaMisura.TestoNumero(quoHeight, UMisConvenzioni.Tipologia.misura, UMis.OpzTesto.Predefinito.OpzioniNumero)

                ' Disegna la quota a sinistra
                Cad.DisegnaQuota(dis, pmod.Vertice(3), pmod.Vertice(0), pmod.Vertice(0).Traslato(-dquo, 0), quoTesto, Cad.TipoQuota.Allineata, G2d.Allineamento.SopraCentro, tr_rf, tr_fd, Color.Black, stqu, opzd)
            End If
        Next i

        ' -----------------------------------------------------------------------------------------------------
        ' Disegna le falde
        For i = 0 To m_db.st2_falnro(m_pstr) - 1
            ' An inactive falda gets no rectangle and no dimension.
            If Not m_db.st2_falatt(m_pstr, i) Then Continue For

            ' Imposta lo stile del retino
            CadImpostaStileRetinoFalda(stre)

            ' Crea il poligono (Znord = Ynord)
            Dim pmod As G2dPoligono : pmod = New G2dPoligono(4)
            ' The falda rectangle spans the column width from st2_falz0 to st2_falz1.
            pmod.Vertice(0) = New G2dPunto(-0.5 * bx, m_db.st2_falz0(m_pstr, i))
            pmod.Vertice(1) = New G2dPunto(0.5 * bx, m_db.st2_falz0(m_pstr, i))
            pmod.Vertice(2) = New G2dPunto(0.5 * bx, m_db.st2_falz1(m_pstr, i))
            pmod.Vertice(3) = New G2dPunto(-0.5 * bx, m_db.st2_falz1(m_pstr, i))

            ' Disegna la falda
            Cad.DisegnaPoligono(dis, pmod, tr_rf, tr_fd, g_dp.ParGlo(0).ParColor(13), sttr, stre, opzd)

            ' Disegna le quote se presenti
            If m_dquo Then
                ' Recupera informazioni
                Dim quoHeight As Double : quoHeight = pmod.Vertice(0).y - pmod.Vertice(3).y
                ' The falda dimension sits at twice the layer offset so it does not overlap the
                ' layer dimensions on the same side; Limiti doubles its offset for this case.
                Dim quoTesto As String : quoTesto = g_dp.UnitaMisura.TestoNumero(quoHeight, UMisConvenzioni.Tipologia.misura, UMis.OpzTesto.Predefinito.OpzioniNumero)

                ' Disegna le quote a sinistra
                Cad.DisegnaQuota(dis, pmod.Vertice(3), pmod.Vertice(0), pmod.Vertice(0).Traslato(-2 * dquo, 0), quoTesto, Cad.TipoQuota.Allineata, G2d.Allineamento.SopraCentro, tr_rf, tr_fd, Color.Black, stqu, opzd)
            End If
        Next i

        ' -----------------------------------------------------------------------------------------------------
        ' Disegna dati letterali se richiesti
        If m_ddat Then
            ' Ciclo sugli strati
            For i = 0 To m_db.st2_strnro(m_pstr) - 1
                ' Crea il poligono (Znord = Ynord)
                Dim pmod As G2dPoligono : pmod = New G2dPoligono(4)
                pmod.Vertice(0) = New G2dPunto(-0.5 * bx, m_db.st3_strato_z0_(m_pstr, i))
                pmod.Vertice(1) = New G2dPunto(0.5 * bx, m_db.st3_strato_z0_(m_pstr, i))
                pmod.Vertice(2) = New G2dPunto(0.5 * bx, m_db.st3_strato_z1_(m_pstr, i))
                pmod.Vertice(3) = New G2dPunto(-0.5 * bx, m_db.st3_strato_z1_(m_pstr, i))

                ' The text box takes 80% of the layer's thickness and width and is centred,
                ' leaving 10% on each side. For example, bx = 10, z0 = -2 and z1 = -6 give ht = 4,
                ' hb = 3.2, lb = 8 and a corner pb0 of (-4, -5.6).
                Dim ht As Double : ht = m_db.st3_strato_z0_(m_pstr, i) - m_db.st3_strato_z1_(m_pstr, i)
                Dim hb As Double : hb = 0.8 * ht
                Dim lb As Double : lb = 0.8 * bx
                Dim pb0 As G2dPunto : pb0 = New G2dPunto(-0.5 * bx + 0.5 * (bx - lb), m_db.st3_strato_z1_(m_pstr, i) + 0.5 * (ht - hb))

                ' Recupera le informazioni
                Dim txt As String = String.Format("Strato {0}", i + 1)
                ' The lines are the 1-based layer number, the soil code from tt3_sigla_terreno_,
                ' then the category and its mean parameters.
                txt += Environment.NewLine
                txt += String.Format("Terreno {0}", m_db.tt3_sigla_terreno_(m_db.st2_strtt(m_pstr, i)))
                txt += Environment.NewLine
                ' The parameters listed depend on the soil category and each is formatted with one
                ' decimal; an unrecognised category gets only the label Altro.
                Select Case m_db.tt3_categoria_(m_db.st2_strtt(m_pstr, i))
                    Case CategoriaTerreno.Coesivo
                        txt += "Coesivo"
                        txt += Environment.NewLine
                        txt += String.Format(" c'={0:N1}", m_db.tt3_media_c(m_db.st2_strtt(m_pstr, i)))
                        txt += String.Format(" fi={0:N1}", m_db.tt3_media_fi(m_db.st2_strtt(m_pstr, i)))
                        txt += String.Format(" su={0:N1}", m_db.tt3_media_su(m_db.st2_strtt(m_pstr, i)))
                    Case CategoriaTerreno.NonCoesivo
                        txt += "Non coesivo"
                        txt += Environment.NewLine
                        txt += String.Format(" c'={0:N1}", m_db.tt3_media_c(m_db.st2_strtt(m_pstr, i)))
                        txt += String.Format(" fi={0:N1}", m_db.tt3_media_fi(m_db.st2_strtt(m_pstr, i)))
                    Case CategoriaTerreno.Roccia
                        txt += "Roccia"
                        txt += Environment.NewLine
                        txt += String.Format(" c'={0:N1}", m_db.tt3_media_c(m_db.st2_strtt(m_pstr, i)))
                        txt += String.Format(" fi={0:N1}", m_db.tt3_media_fi(m_db.st2_strtt(m_pstr, i)))
                        txt += String.Format(" qu={0:N1}", m_db.tt3_media_qum(m_db.st2_strtt(m_pstr, i)))
                    Case Else
                        txt += "Altro"
                End Select

                ' The box is anchored at pb0 with the size lb by hb computed above and uses the
                ' shared text style, with MCAdattamento.Forza and zero margins.
                Cad.DisegnaCasellaTesto(dis, pb0, lb, hb, txt, 0, G2d.Allineamento.Centrato, Cad.MCAdattamento.Forza, G2d.MarginiRett.Zero, _
                    tr_rf, tr_fd, Color.Black, stte, opzd)
            Next i
        End If
    End Sub

    '===================================================================================================
    ' Metodi implementazione ICloneable
    '===================================================================================================
    Public Overrides Function Clone() As CadElemento
        ' The clone shares the database object and the index, so both copies draw the same record.
        Return New PrxStratigrafia(m_db, m_pstr, m_dquo, m_ddat)
    End Function
End Class
