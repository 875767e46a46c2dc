' Event handlers and helpers of the pile-type form cover pile types, the circular
' reinforced-concrete pile and the CAD view. Each data handler first returns if m_DisattivaEvento
' is set and, for pile-specific fields, if m_tpa is not the matching type. It then writes the
' control value into the g_db arrays at index m_ipa. Refreshes of the form (CtrAggiorna), the
' drawing (CtrDisegnaCad) and the list (c_lsttpa.Invalidate) run with m_DisattivaEvento raised so
' that control updates do not re-enter the handlers. Most numeric edits end with
' m_prc.OFAggiorna(Me). The three highlight routines draw one temporary outline on their own layer
' for the selected element.
Imports OmniaIS

Partial Public Class FormTipoPalo
    Inherits System.Windows.Forms.Form

    '******************************************************************************
    ' Funzioni di interfaccia: CAD
    '******************************************************************************

    Private Sub CtrDisegnaCadAggiungiEvidenziaMicTra(ByVal sd As Boolean)

        ' When sd is True, drawing stays suspended while the layer is rebuilt. Every exit path
        ' below clears the flag again, so an early return never leaves the CAD frozen.
        If sd Then
            c_cad.CadSospendiDisegno = True
        End If
        ' Each highlight kind has its own layer ("TemporaneoMicTra" here). Activating it and
        ' emptying it leaves only the newly drawn outline on it, without touching the other
        ' layers.
        c_cad.CadLivelli.Attiva("TemporaneoMicTra")
        c_cad.CadSvuotaLivelloAttivo()

        ' Componenti ricorrenti
        Dim s As Single
        Dim poly As G2dPoligono
        Dim itr As Integer
        ' Recupero informazioni sulla tirante
        If c_tab.SelectedTab Is c_tab_tm Then
            ' Recupero informazioni su selezione ed elemento
            itr = c_micr_tri.GriSelRig
            ' The selected grid row must be a valid element index from 0 to tm2_ntri-1. With no
            ' elements, or with no row selected (index below zero), nothing is drawn.
            If g_db.tm2_ntri(m_ipa) <= 0 OrElse itr < 0 OrElse itr > g_db.tm2_ntri(m_ipa) - 1 Then
                If sd Then
                    c_cad.CadSospendiDisegno = False
                End If
                Exit Sub
            End If
            ' s is half the pile length and sets the outline width, 1% of s. For example, tm2_lun
            ' = 20 gives s = 10 and a width of 0.1 in drawing units.
            s = 0.5 * g_db.tm2_lun(m_ipa)
            Dim csi As CadStileTratto
            ' The style is created only on the first call, with the width taken from the pile
            ' current at that moment. Later calls, including those from the other highlight
            ' routines, only activate it, so the width is not recomputed.
            If Not c_cad.CadStili.ContieneStileTratto("SelezioneTemporaneaContorno") Then
                csi = c_cad.CadStili.AggiungiStileTratto("SelezioneTemporaneaContorno", s * 0.01F, True)
                csi.DimensioniStile = Cad.DimensioniStile.StiliDisegnoNellaScala
                csi.UsaRiempimento = True
                csi.Riempimento.Tipo = CadDatiTinta.TipoRetino.Nessuno
                ' The fill colour comes from global parameter slot 6. With the hatch type set to
                ' none, the outline is filled with that plain colour.
                csi.Riempimento.Colore = g_dp.ParGlo(0).ParColor(6)
            Else
                c_cad.CadStili.AttivaStileTratto("SelezioneTemporaneaContorno")
            End If
            ' The else branch covers any tab other than the micropile one. There the highlight
            ' layer has already been cleared, so switching tabs removes a stale outline.
            c_cad.CadStili.AttivaStileRetino(1)
        Else
            If sd Then
                c_cad.CadSospendiDisegno = False
            End If
            Exit Sub
        End If

        ' Estremi z
        Dim z0 As Double
        Dim z1 As Double
        ' tm3_estremi_z returns the two z bounds of element itr through ByRef arguments z0 and z1.
        ' These give the polygon's bottom and top edges.
        g_db.tm3_estremi_z(m_ipa, itr, z0, z1)

        ' Coordinate dei vertici
        Dim x0o As Double = -0.5 * g_db.tm2_dpr(m_ipa)
        ' Both the z0 pair and the z1 pair use the same half-diameter, so the result is a
        ' rectangle centred on x = 0. For example, tm2_dpr = 0.3 spans x from -0.15 to +0.15.
        Dim x1o As Double = +0.5 * g_db.tm2_dpr(m_ipa)
        Dim x0i As Double = -0.5 * g_db.tm2_dpr(m_ipa)
        Dim x1i As Double = +0.5 * g_db.tm2_dpr(m_ipa)

        ' Definizione del poligono
        poly = New G2dPoligono(4)
        ' Vertices are listed in order: bottom-left, bottom-right, top-right, top-left. This gives
        ' a closed quadrilateral without self-crossing.
        poly.Vertice(0) = New G2dPunto(x0o, z0)
        poly.Vertice(1) = New G2dPunto(x1o, z0)
        poly.Vertice(2) = New G2dPunto(x1i, z1)
        poly.Vertice(3) = New G2dPunto(x0i, z1)
        c_cad.CadAggiungiPoligono(poly, "", Color.Black)

        ' Ridisegno cad
        If sd Then
            c_cad.CadSospendiDisegno = False
        End If

    End Sub

    ''' <summary>
    ''' Highlights the connector selected in c_vite_con on the steel screw pile tab. It follows the
    ''' same suspend, clear, validate, style and draw steps as the micropile routine, on the
    ''' "TemporaneoVitCon" layer.
    ''' </summary>
    Private Sub CtrDisegnaCadAggiungiEvidenziaVitCon(ByVal sd As Boolean)

        If sd Then
            c_cad.CadSospendiDisegno = True
        End If
        c_cad.CadLivelli.Attiva("TemporaneoVitCon")
        c_cad.CadSvuotaLivelloAttivo()

        ' Componenti ricorrenti
        Dim s As Single
        Dim poly As G2dPoligono
        Dim iconn As Integer
        ' Recupero informazioni sul connettore selezionato
        If c_tab.SelectedTab Is c_tab_tv Then
            iconn = c_vite_con.SelectedIndex
            ' The highlight appears only when the pile has at least two connectors and the list
            ' index falls within 0 to tv2_connro-1. With a single connector, the layer is simply
            ' left empty.
            If g_db.tv2_connro(m_ipa) <= 1 OrElse iconn < 0 OrElse iconn > g_db.tv2_connro(m_ipa) - 1 Then
                If sd Then
                    c_cad.CadSospendiDisegno = False
                End If
                Exit Sub
            End If
            ' The length is read with both flags of tv3_lunghezza_ set to False. Half of it sizes
            ' the outline width on first style creation, as in the micropile case.
            s = 0.5 * g_db.tv3_lunghezza_(m_ipa, False, False)
            Dim csi As CadStileTratto
            If Not c_cad.CadStili.ContieneStileTratto("SelezioneTemporaneaContorno") Then
                csi = c_cad.CadStili.AggiungiStileTratto("SelezioneTemporaneaContorno", s * 0.01F, True)
                csi.DimensioniStile = Cad.DimensioniStile.StiliDisegnoNellaScala
                csi.UsaRiempimento = True
                csi.Riempimento.Tipo = CadDatiTinta.TipoRetino.Nessuno
                csi.Riempimento.Colore = g_dp.ParGlo(0).ParColor(6)
            Else
                c_cad.CadStili.AttivaStileTratto("SelezioneTemporaneaContorno")
            End If
            c_cad.CadStili.AttivaStileRetino(1)
        Else
            If sd Then
                c_cad.CadSospendiDisegno = False
            End If
            Exit Sub
        End If

        ' Estremi z
        Dim z0 As Double
        Dim z1 As Double
        g_db.tv3_estremi_z(m_ipa, iconn, z0, z1)

        ' Coordinate dei vertici
        Dim x0o As Double = -0.5 * g_db.tv2_conds(m_ipa, iconn)
        ' The width is the connector's own tv2_conds value, so each connector can give a rectangle
        ' of a different width, centred on x = 0.
        Dim x1o As Double = +0.5 * g_db.tv2_conds(m_ipa, iconn)
        Dim x0i As Double = -0.5 * g_db.tv2_conds(m_ipa, iconn)
        Dim x1i As Double = +0.5 * g_db.tv2_conds(m_ipa, iconn)

        ' Definizione del poligono
        poly = New G2dPoligono(4)
        poly.Vertice(0) = New G2dPunto(x0o, z0)
        poly.Vertice(1) = New G2dPunto(x1o, z0)
        poly.Vertice(2) = New G2dPunto(x1i, z1)
        poly.Vertice(3) = New G2dPunto(x0i, z1)
        c_cad.CadAggiungiPoligono(poly, "", Color.Black)

        ' Ridisegno cad
        If sd Then
            c_cad.CadSospendiDisegno = False
        End If

    End Sub

    ''' <summary>
    ''' Highlights the connector selected in c_gene_con on the generic pile tab, on the
    ''' "TemporaneoGenCon" layer. The validation and style steps are the same as for the screw pile.
    ''' </summary>
    Private Sub CtrDisegnaCadAggiungiEvidenziaGenCon(ByVal sd As Boolean)

        If sd Then
            c_cad.CadSospendiDisegno = True
        End If
        c_cad.CadLivelli.Attiva("TemporaneoGenCon")
        c_cad.CadSvuotaLivelloAttivo()

        ' Componenti ricorrenti
        Dim s As Single
        Dim poly As G2dPoligono
        Dim iconn As Integer
        ' Recupero informazioni sul connettore selezionato
        If c_tab.SelectedTab Is c_tab_tg Then
            iconn = c_gene_con.SelectedIndex
            If g_db.tg2_connro(m_ipa) <= 1 OrElse iconn < 0 OrElse iconn > g_db.tg2_connro(m_ipa) - 1 Then
                If sd Then
                    c_cad.CadSospendiDisegno = False
                End If
                Exit Sub
            End If
            s = 0.5 * g_db.tg3_lunghezza_(m_ipa)
            Dim csi As CadStileTratto
            If Not c_cad.CadStili.ContieneStileTratto("SelezioneTemporaneaContorno") Then
                csi = c_cad.CadStili.AggiungiStileTratto("SelezioneTemporaneaContorno", s * 0.01F, True)
                csi.DimensioniStile = Cad.DimensioniStile.StiliDisegnoNellaScala
                csi.UsaRiempimento = True
                csi.Riempimento.Tipo = CadDatiTinta.TipoRetino.Nessuno
                csi.Riempimento.Colore = g_dp.ParGlo(0).ParColor(6)
            Else
                c_cad.CadStili.AttivaStileTratto("SelezioneTemporaneaContorno")
            End If
            c_cad.CadStili.AttivaStileRetino(1)
        Else
            If sd Then
                c_cad.CadSospendiDisegno = False
            End If
            Exit Sub
        End If

        ' Estremi z
        Dim z0 As Double
        Dim z1 As Double
        ' tg3_estremi_z returns the z range of connector iconn. Its lower and upper ends are
        ' paired with the sections tg2_cons0 and tg2_cons1 respectively.
        g_db.tg3_estremi_z(m_ipa, iconn, z0, z1)

        ' Coordinate dei vertici
        Dim x0o As Double = g_db.se2_zmiG(g_db.tg2_cons0(m_ipa, iconn))
        ' Unlike the other two routines, the x extents come from section bounds. The z0 edge spans
        ' se2_zmiG..se2_zmaG of section cons0, and the z1 edge spans those of cons1, so the
        ' outline is a trapezoid when the two sections differ in size.
        Dim x1o As Double = g_db.se2_zmaG(g_db.tg2_cons0(m_ipa, iconn))
        Dim x0i As Double = g_db.se2_zmiG(g_db.tg2_cons1(m_ipa, iconn))
        Dim x1i As Double = g_db.se2_zmaG(g_db.tg2_cons1(m_ipa, iconn))

        ' Definizione del poligono
        poly = New G2dPoligono(4)
        poly.Vertice(0) = New G2dPunto(x0o, z0)
        poly.Vertice(1) = New G2dPunto(x1o, z0)
        poly.Vertice(2) = New G2dPunto(x1i, z1)
        poly.Vertice(3) = New G2dPunto(x0i, z1)
        c_cad.CadAggiungiPoligono(poly, "", Color.Black)

        ' Ridisegno cad
        If sd Then
            c_cad.CadSospendiDisegno = False
        End If

    End Sub


    '******************************************************************************
    ' Funzioni di interfaccia: VARIABILI INTERNE, MOUSE E CONTROLLI
    '******************************************************************************

    Private Sub CtrSelezionaTipo()

        ' Palo corrente
        Select Case m_tpa
            ' The combo items and the tab pages share one order for the pile kinds: circular RC,
            ' micropile, screw steel, generic. For TipoPalo.Nessuno neither Select matches, so
            ' both controls keep their current selection.
            Case TipoPalo.PaloCircolareCA : c_cb_tipo.SelectedIndex = 0
            Case TipoPalo.Micropalo : c_cb_tipo.SelectedIndex = 1
            Case TipoPalo.PaloViteAcciaio : c_cb_tipo.SelectedIndex = 2
            Case TipoPalo.PaloGenerico : c_cb_tipo.SelectedIndex = 3
        End Select
        Select Case m_tpa
            ' Setting SelectedIndex on these controls can raise their change events. That is why
            ' every caller shown wraps this call in m_DisattivaEvento = True.
            Case TipoPalo.PaloCircolareCA : c_tab.SelectedIndex = 0
            Case TipoPalo.Micropalo : c_tab.SelectedIndex = 1
            Case TipoPalo.PaloViteAcciaio : c_tab.SelectedIndex = 2
            Case TipoPalo.PaloGenerico : c_tab.SelectedIndex = 3
        End Select

    End Sub

    Private Sub CtrTipoSelezionato(ByVal isel As Integer)

        ' Aggiorna tipo corrente
        m_tpa = TipoPalo.Nessuno
        ' Combo index 0 to 3 maps back to the pile kind in the same order used by
        ' CtrSelezionaTipo. Any other index, such as -1, leaves m_tpa at Nessuno.
        Select Case isel
            Case 0 : m_tpa = TipoPalo.PaloCircolareCA
            Case 1 : m_tpa = TipoPalo.Micropalo
            Case 2 : m_tpa = TipoPalo.PaloViteAcciaio
            Case 3 : m_tpa = TipoPalo.PaloGenerico
        End Select

        ' Verifica esistenza paletti di tipo
        Dim i As Integer = g_db.tp3_nro_(m_tpa)
        If i >= 0 Then

            ' Aggiorna finestra
            m_ipa = 0
            ' The first pile of the new kind becomes current. The form is refilled and redrawn
            ' with a view reset (True) before the combo and tab are synced and the list is
            ' rebuilt.
            m_DisattivaEvento = True
            CtrAggiorna()
            CtrDisegnaCad(True)
            CtrSelezionaTipo()
            CtrAggiornaLista()
            m_DisattivaEvento = False

        Else
            Dim drt As DialogResult = MessageBox.Show("Non sono presenti pali del tipo indicato. Crearne uno nuovo?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If drt = Windows.Forms.DialogResult.Yes Then

                ' Aggiunge elemento
                g_db.tp3_aggiungi_palo(m_tpa)

                ' Aggiorna lista ed elemento correnti
                m_ipa = 0

                ' Disegna
                m_DisattivaEvento = True
                CtrAggiornaLista()
                CtrSelezionaTipo()
                CtrAggiorna()
                CtrDisegnaCad(True)
                c_lsttpa.Invalidate()
                m_DisattivaEvento = False

            Else

                ' Riattiva la selezione precedente
                m_DisattivaEvento = True
                ' Only the combo and tab are re-synced from m_tpa, under suppressed events. No
                ' form refresh, redraw or list rebuild runs on this path.
                CtrSelezionaTipo()
                m_DisattivaEvento = False

            End If
        End If

    End Sub

    Private Sub CtrAttivaTrappolaDaMenu()

        ' Tenta il recupero dei valori dal menu
        Dim att As Boolean
        Dim px As Double
        Dim py As Double
        Dim ox As Double
        Dim oy As Double
        ' Double.Parse follows the current culture's number format. If any of the four grid fields
        ' fails to parse, the whole call returns and the current snap settings stay untouched.
        Try
            att = c_cmcad_gri.Checked
            px = Double.Parse(c_cmcad_grix.Text)
            py = Double.Parse(c_cmcad_griy.Text)
            ox = Double.Parse(c_cmcad_grix0.Text)
            oy = Double.Parse(c_cmcad_griy0.Text)
        Catch ex As Exception : Exit Sub
        End Try

        ' Attiva Trappola
        CtrAttivaTrappola(att, px, py, ox, oy)

    End Sub

    ''' <summary>
    ''' This overload keeps the grid origin currently set in the CAD and changes only the step and
    ''' the on/off state.
    ''' </summary>
    Private Sub CtrAttivaTrappola(ByVal att As Boolean, ByVal px As Double, ByVal py As Double)
        Dim p0 As G2dPunto = c_cad.CadTrappolaGrigliaOrigine
        CtrAttivaTrappola(att, px, py, p0.x, p0.y)
    End Sub

    Private Sub CtrAttivaTrappola(ByVal att As Boolean, ByVal px As Double, ByVal py As Double, _
                                  ByVal ox As Double, ByVal oy As Double)

        ' Imposta parametri
        If px <= 0 OrElse py <= 0 Then
            Exit Sub
        End If
        ' Step and origin are stored even when att is False, so a later switch-on through the
        ' three-argument overload reuses them.
        c_cad.CadTrappolaGrigliaPassoX = px
        c_cad.CadTrappolaGrigliaPassoY = py
        c_cad.CadTrappolaGrigliaOrigine = New G2dPunto(ox, oy)

        ' Attivazione della trappola
        If att Then

            ' Trappola griglia
            c_cad.CadTrappolaAttivaTutti(False)
            c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Griglia, True)
            c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.ModificaVertice, True)
            c_cad.CadTrappolaAttiva = True
            c_cad.CadNodiAttivaTutti()

        Else

            ' Trappola nodo
            c_cad.CadTrappolaAttiva = False
            c_cad.CadNodiAttivaNessuno()

        End If

    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        ' The view is re-optimised here only when WindowState changes, such as on maximise or
        ' restore. m_wsold keeps the last state seen, and drag resizing is handled by OnResizeEnd
        ' instead.
        If WindowState = m_wsold Then
            Exit Sub
        Else
            c_cad.CadVistaOttimizza()
            m_wsold = WindowState
        End If
    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As EventArgs)
        MyBase.OnResizeEnd(e)
        c_cad.CadVistaOttimizza()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)

        ' Gestione standard
        MyBase.OnKeyDown(e)
        If m_DisattivaEvento Then
            Exit Sub
        End If

        ' Comando ESC
        If e.KeyCode = Keys.Escape AndAlso c_cmd_coda.Numero > 0 Then
            c_cmd_coda.ChiudiOAnnulla(True)
        End If

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        c_cad.Focus()   ' Per validazione ultima lunghezza
    End Sub


    '******************************************************************************
    ' Gestione eventi campi dati
    '******************************************************************************

    Private Sub c_destpa_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles c_destpa.KeyDown

        ' Gestione eventi
        If m_DisattivaEvento Then Exit Sub

        ' Modifica il dato
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' The description is stored in the array of the current pile kind at m_ipa. For
        ' TipoPalo.Nessuno nothing is written, but the refresh below still runs.
        Select Case m_tpa
            Case TipoPalo.PaloCircolareCA : g_db.tc2_desc(m_ipa) = c_destpa.Text
            Case TipoPalo.Micropalo : g_db.tm2_desc(m_ipa) = c_destpa.Text
            Case TipoPalo.PaloViteAcciaio : g_db.tv2_desc(m_ipa) = c_destpa.Text
            Case TipoPalo.PaloGenerico : g_db.tg2_desc(m_ipa) = c_destpa.Text
        End Select

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Leaving the field commits the text just as Enter does, so a description typed without
    ''' pressing Enter is still stored.
    ''' </summary>
    Private Sub c_destpa_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles c_destpa.Leave

        ' Gestione eventi
        If m_DisattivaEvento Then Exit Sub

        ' Modifica il dato
        Select Case m_tpa
            Case TipoPalo.PaloCircolareCA : g_db.tc2_desc(m_ipa) = c_destpa.Text
            Case TipoPalo.Micropalo : g_db.tm2_desc(m_ipa) = c_destpa.Text
            Case TipoPalo.PaloViteAcciaio : g_db.tv2_desc(m_ipa) = c_destpa.Text
            Case TipoPalo.PaloGenerico : g_db.tg2_desc(m_ipa) = c_destpa.Text
        End Select

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False

    End Sub


    '******************************************************************************
    '  PALO CIRCOLARE
    ' **_2 PROPRIETA
    ' **_4 DESCRIZIONE GEOMETRICA DEL PALO
    ' **_5 ALTRO (ARMATURA)
    '******************************************************************************

    Private Sub c_img_circ_ISPanMouseClick(ByVal sender As Object, ByVal e As CtrPanMappaImmagine.ISPanMouseClickEventArgs) Handles c_img_circ.ISPanMouseClick

        ' Controlla validazione evento
        If m_DisattivaEvento Then Exit Sub

        ' Assegna il focus ad un controllo
        Select Case e.Nome
            ' The hotspot names of the circular pile picture ("L", "Ds", "Di") each move focus to
            ' the matching numeric field.
            Case "L" : c_circ_l.Focus()
            Case "Ds" : c_circ_ds.Focus()
            Case "Di" : c_circ_di.Focus()
        End Select

    End Sub

    Private Sub c_circ_l_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_circ_l.ISNumTextChanging

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Verifica validità
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False

    End Sub

    Private Sub c_circ_l_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_l.ISNumTextChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Modifica il dato
        g_db.tc2_lun(m_ipa) = c_circ_l.NumValore

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_circ_ds_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_circ_ds.ISNumTextChanging

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Verifica validità
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False

    End Sub

    Private Sub c_circ_ds_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_ds.ISNumTextChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Modifica il dato
        g_db.tc2_db0(m_ipa) = c_circ_ds.NumValore
        If g_db.tc2_db1(m_ipa) > g_db.tc2_db0(m_ipa) Then
            g_db.tc2_db1(m_ipa) = g_db.tc2_db0(m_ipa)
        End If

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_circ_di_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_circ_di.ISNumTextChanging

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Verifica validità
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False

    End Sub

    Private Sub c_circ_di_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_di.ISNumTextChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Modifica il dato
        g_db.tc2_db1(m_ipa) = c_circ_di.NumValore
        If g_db.tc2_db1(m_ipa) > g_db.tc2_db0(m_ipa) Then
            g_db.tc2_db0(m_ipa) = g_db.tc2_db1(m_ipa)
        End If

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_circ_tp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_tp.SelectedIndexChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Modifica il dato
        g_db.tc2_tip(m_ipa) = c_circ_tp.SelectedIndex

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_circ_cls_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_cls.SelectedIndexChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Modifica il dato
        g_db.tc2_cls(m_ipa) = c_circ_cls.SelectedIndex

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_circ_bar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_bar.SelectedIndexChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Modifica il dato
        g_db.tc2_bar(m_ipa) = c_circ_bar.SelectedIndex

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_circ_al_cf_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_circ_al_cf.ISNumTextChanging

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Verifica validità
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False

    End Sub

    Private Sub c_circ_al_cf_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_al_cf.ISNumTextChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Modifica il dato
        g_db.tc2_al_cf(m_ipa) = c_circ_al_cf.NumValore

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_circ_al_frt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_al_frt.SelectedIndexChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Modifica il dato
        Select Case c_circ_al_frt.SelectedIndex
            Case 1 : g_db.tc2_al_frt(m_ipa) = TipoFerriRipresa.EstendiPrimoCampo
            Case 2 : g_db.tc2_al_frt(m_ipa) = TipoFerriRipresa.EstendiPrimoCampoConPiego
            Case Else : g_db.tc2_al_frt(m_ipa) = TipoFerriRipresa.Nessuno
        End Select

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_circ_al_frcm_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_circ_al_frcm.ISNumTextChanging

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Verifica validità
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False

    End Sub

    Private Sub c_circ_al_frcm_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_al_frcm.ISNumTextChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Modifica il dato
        g_db.tc2_al_frcm(m_ipa) = c_circ_al_frcm.NumValore

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_circ_al_frnd_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_circ_al_frnd.ISNumTextChanging

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Verifica validità
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False

    End Sub

    Private Sub c_circ_al_frnd_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_al_frnd.ISNumTextChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Modifica il dato
        g_db.tc2_al_frnd(m_ipa) = c_circ_al_frnd.NumValore

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub


    Private Sub c_circ_al_ac_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_al_ac.CheckedChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub

        ' Modifica il dato
        If c_circ_al_ac.Checked Then
            g_db.tc2_al_nc(m_ipa) = 0
        Else
            g_db.tc2_al_nc(m_ipa) = 1
        End If

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_circ_al_cam_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_circ_al_cam.ISGriTextChanging

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub

        ' Verifica validità
        Select Case e.ICol
            Case 0
                If -e.ValoreNumeroNuovo > 0 Then e.ConsentiModifica = False
                If -e.ValoreNumeroNuovo <= g_db.tc2_al_z1(m_ipa, e.IRig) Then e.ConsentiModifica = False
            ' Column 1, the end depth z1, may not go below -tc2_lun and must lie strictly below
            ' z0. For example, with length 12 and z0 = -2, entering 1 is rejected (-1 >= -2) and
            ' entering 8 is accepted (-8).
            Case 1
                If -e.ValoreNumeroNuovo < -g_db.tc2_lun(m_ipa) Then e.ConsentiModifica = False
                If -e.ValoreNumeroNuovo >= g_db.tc2_al_z0(m_ipa, e.IRig) Then e.ConsentiModifica = False
            ' Column 2 is a bar count. It must be a positive whole number, and Convert.ToInt32
            ' rejects values too large for an Integer.
            Case 2
                If e.ValoreNumeroNuovo <= 0 Then e.ConsentiModifica = False
                If Math.Round(e.ValoreNumeroNuovo, 0) <> e.ValoreNumeroNuovo Then e.ConsentiModifica = False
                Try
                    Dim i As Integer = Convert.ToInt32(e.ValoreNumeroNuovo)
                Catch ex As Exception
                    e.ConsentiModifica = False
                End Try
            Case 3
                If e.ValoreNumeroNuovo <= 0 Then e.ConsentiModifica = False
        End Select

    End Sub

    Private Sub c_circ_al_cam_ISGriTextChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_circ_al_cam.ISGriTextChanged

        ' Verifica coerenza
        If m_DisattivaEvento Then Exit Sub

        ' Modifica il dato
        Select Case e.ICol
            ' Each column writes its own per-row array. The sign flip in columns 0 and 1 matches
            ' the check made in the changing handler.
            Case 0 : g_db.tc2_al_z0(m_ipa, e.IRig) = -c_circ_al_cam.GriValoreNumero(e.IRig, e.ICol)
            Case 1 : g_db.tc2_al_z1(m_ipa, e.IRig) = -c_circ_al_cam.GriValoreNumero(e.IRig, e.ICol)
            Case 2 : g_db.tc2_al_nf(m_ipa, e.IRig) = Convert.ToInt32(c_circ_al_cam.GriValoreNumero(e.IRig, e.ICol))
            Case 3 : g_db.tc2_al_fi(m_ipa, e.IRig) = c_circ_al_cam.GriValoreNumero(e.IRig, e.ICol)
        End Select

        ' Aggiorna
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

    Private Sub c_circ_al_camagg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_circ_al_camagg.Click

        ' Verifica coerenza
        If m_tpa <> TipoPalo.PaloCircolareCA Then Exit Sub

        ' Verifica che non si sia raggiunto il numero massimo di campi
        If g_db.tc2_al_nc(m_ipa) >= 10 Then
            MessageBox.Show("Raggiunto il numero massimo di campi armatura per questo palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Aggiunge il campo
        g_db.tc3_al_aggiungi_campo(m_ipa)

        ' Aggiorna
        m_DisattivaEvento = True
        ' The first refresh fills the grid with the new row. The last row, index tc2_al_nc-1, is
        ' then selected and the form refreshed again so that the shown values match that row.
        CtrAggiorna()
        c_circ_al_cam.GriAttivaRiga(g_db.tc2_al_nc(m_ipa) - 1)
        CtrAggiorna()
        m_DisattivaEvento = False

        ' Modificato
        m_prc.OFAggiorna(Me)

    End Sub

End Class
