' Connects the main form's toolbar buttons and menu items to the program's commands. It also
' paints the owner-drawn sextet list with a coloured verification dot and keeps the input toolbar
' and status bar in step with the command queue. Many menu entries either call the matching
' toolbar handler or call the same Prog/OFApri routine, so each action has a single code path. The
' key handlers of the input box and both queue handlers share the m_DisattivaEvento flag: a queue
' handler sets it while it updates controls, and the other handlers return at once while it is
' set. The file also defines two IGeoPalo adapters and an IGeoStratigrafia adapter. One pile
' adapter reads its data from a DBPalificate by pile type and index, and the other holds fixed
' sample values. The stratigraphy adapter forwards every query to a plane stratigraphy filled from
' the database when it is built.
Imports OmniaIS
Imports OmniaIS.CopiaDXF
Imports OmniaIS.Cad
Imports OmniaIS.Geo
Imports OmniaIS.Geo3d
Imports OmniaIS.Geo.Rck
Imports OmniaIS.Geo.Calc
Imports OmniaIS.Pdf.Builder
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.IO
Imports OmniaIS.Cmd
Imports OmniaIS.ModCad
Imports OmniaIS.ModPlot
Imports OmniaIS.Drv
Imports OmniaIS.Bru
Imports OmniaIS.ModPlot.Utl
Imports OmniaIS.Utl
Imports OmniaIS.Doc
Imports IS_Geotecnica.Calcolo3D

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Codice dichiarato Programma.Inp"
#End Region

#Region "Codice dichiarato Programma.Cad"
#End Region

#Region "Codice dichiarato Programma.Coda"
#End Region

#Region "Codice dichiarato Programma.Status"
#End Region

#Region "Codice dichiarato Programma.Diseqn"
#End Region

#Region "Codice dichiarato Programma.Layout"
#End Region

#Region "Codice dichiarato Programma.Assegna"
#End Region

#Region "Codice dichiarato Programma.CPortata"
#End Region

#Region "Codice dichiarato Programma.RTaratura"
#End Region

#Region "Eventi Programma.Diseqn"
    ''' <summary>
    ''' Paints one row of the sextet list. Row 0 is the "all sextets" entry, and every other row
    ''' holds a sextet number whose verification outcome is shown as a coloured dot and a short
    ''' text. The case comes from c_tool_dis_cas and the pile from c_tool_dis_pma, and index 0 in
    ''' either combo means no filter. If any item text does not parse as a non-negative integer, the
    ''' handler returns without drawing anything.
    ''' </summary>
    Private Sub c_tool_dis_ses_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim gr As Graphics = e.Graphics
        Dim ics As Integer, ise As Integer, ipm As Integer
        Dim rc As Rectangle = e.Bounds
        ' e.Index is -1 when there is no item to draw, so nothing is painted.
        If e.Index < 0 Then Exit Sub
        ' With no case selected the row is left unpainted, including its background.
        If c_tool_dis_cas.SelectedIndex < 0 Then Exit Sub
        ' -1 in each of the three indices means "not chosen". It stays -1 whenever the case or
        ' pile combo is on its first entry.
        ics = -1
        ise = -1
        ipm = -1
        ' The case and the row number are parsed only when a specific case is chosen. With case
        ' index 0, ics and ise both stay -1, so every row falls to the summary branch below and
        ' shows the total from cc3_numero_sestetti_.
        If c_tool_dis_cas.SelectedIndex <> 0 Then
            If Not Integer.TryParse(c_tool_dis_cas.SelectedItem.ToString(), ics) Then Exit Sub
            If ics < 0 Then Exit Sub
            ' Row 0 keeps ise at -1 and is drawn as the summary entry for the chosen case.
            If e.Index > 0 Then
                If Not Integer.TryParse(c_tool_dis_ses.Items(e.Index).ToString(), ise) Then Exit Sub
                If ise < 0 Then Exit Sub
            End If
        End If
        ' Pile filter: index 0, or no selection, leaves ipm at -1, and -1 is what is passed on
        ' when the outcome for all piles of the sextet is wanted.
        If c_tool_dis_pma.SelectedIndex > 0 Then
            If Not Integer.TryParse(c_tool_dis_pma.SelectedItem.ToString(), ipm) Then Exit Sub
            If ipm < 0 Then Exit Sub
        End If
        ' The background is painted first. A selected row gets the highlight colour, and the text
        ' calls below switch to the matching HighlightText brush.
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If
        ' Insets the drawing area by 2 px at top and bottom. For example, a 20 px item gives
        ' rc.Height 16, so the dot is a 14 x 14 circle placed 1 px in from the corner.
        rc.Y += 2
        rc.Height -= 4
        If ise >= 0 Then
            Dim rcf As New RectangleF(rc.X + 1, rc.Y + 1, rc.Height - 2, rc.Height - 2)
            ' Gets one overall outcome for case ics, sextet ise and pile ipm, where -1 means all
            ' piles. Any result other than Superata or NonSuperata draws a grey dot and reads
            ' "Nessuna verifica".
            Dim ris As RisultatoVerificaPalo = g_ri.pm3_ver_ok_tot_(g_db, ics, ise, ipm, RisultatoVerificaPalo.Nessuno)
            If ris = RisultatoVerificaPalo.Superata Then
                gr.FillEllipse(Brushes.LightGreen, rcf)
            ElseIf ris = RisultatoVerificaPalo.NonSuperata Then
                gr.FillEllipse(Brushes.Red, rcf)
            Else
                gr.FillEllipse(Brushes.LightGray, rcf)
            End If
            gr.DrawEllipse(Pens.Black, rcf)
            ' The text starts to the right of the dot, at 1.2 times the row height, and its width
            ' shrinks by the same amount. With rc.Height 16 it starts 19.2 px in.
            rcf = New RectangleF(rc.X + 1.2F * rc.Height, rc.Y, rc.Width - 1.2F * rc.Height, rc.Height)
            Dim txt As String = String.Empty
            If ris = RisultatoVerificaPalo.Superata Then
                ' The displayed number is ise + 1, so item text "0" reads "Sestetto 1". The tab
                ' separates the label from the outcome column.
                txt = String.Format("Sestetto {0}{1}Tutto verificato", ise + 1, ControlChars.Tab)
            ElseIf ris = RisultatoVerificaPalo.NonSuperata Then
                ' The list of failing piles is shown only when no single pile is filtered. With a
                ' pile filter the row just says "Non verificato".
                If ipm < 0 Then
                    ' Gets the indices of the failing piles for this case and sextet. Each index
                    ' is raised by one so the text counts from 1; for example {0, 1, 4} becomes
                    ' {1, 2, 5} before it is formatted with "," and "÷" as separators.
                    Dim lst() As Integer = g_ri.pm3_ver_lista_pm_(g_db, RisultatoVerificaPalo.NonSuperata, ics, ise, RisultatoVerificaPalo.Nessuno)
                    For p As Integer = 0 To lst.Length - 1
                        lst(p) += 1
                    Next
                    Dim elenco As String = OmniaIS.Util.StringaDaElencoInteriOrdinato(lst, ",", "÷", False)
                    txt = String.Format("Sestetto {0}{2}No: {1}", ise + 1, elenco, ControlChars.Tab)
                Else
                    txt = String.Format("Sestetto {0}{1}Non verificato", ise + 1, ControlChars.Tab)
                End If
            Else
                txt = String.Format("Sestetto {0}{1}Nessuna verifica", ise + 1, ControlChars.Tab)
            End If
            ' NoWrap together with ellipsis trimming keeps each row on one line, so a long pile
            ' list is cut with an ellipsis instead of spilling outside the row.
            Dim sf As New StringFormat(StringFormatFlags.NoWrap)
            sf.Alignment = StringAlignment.Near
            sf.LineAlignment = StringAlignment.Center
            sf.Trimming = StringTrimming.EllipsisCharacter
            ' Tab stops scale with the row height so the outcome column lines up on every row.
            ' With rc.Height 16 the first stop is 96 px from the start of the text. Each string
            ' has a single tab, so only the first stop is used.
            sf.SetTabStops(0.0F, New Single() {6.0F * rc.Height, 4.5F * rc.Height, 7.5F * rc.Height})
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                gr.DrawString(txt, e.Font, SystemBrushes.HighlightText, rcf, sf)
            Else
                gr.DrawString(txt, e.Font, SystemBrushes.WindowText, rcf, sf)
            End If
            ' StringFormat wraps a GDI+ object, so it is disposed after each paint instead of
            ' waiting for the finalizer.
            sf.Dispose()
        Else
            ' The summary text uses the full inset width because no dot is drawn on this row.
            Dim rcf2 As New RectangleF(rc.X, rc.Y, rc.Width, rc.Height)
            Dim sf2 As New StringFormat(StringFormatFlags.NoWrap)
            sf2.Alignment = StringAlignment.Near
            sf2.LineAlignment = StringAlignment.Center
            sf2.Trimming = StringTrimming.EllipsisCharacter
            Dim txt2 As String = String.Empty
            ' Summary row count: for the chosen case it comes from cc2_nses(ics), and with no case
            ' chosen it is the total from cc3_numero_sestetti_.
            If ics >= 0 Then
                txt2 = String.Format("Tutti i sestetti ({0})", g_db.cc2_nses(ics))
            Else
                txt2 = String.Format("Tutti i sestetti ({0})", g_db.cc3_numero_sestetti_())
            End If
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                gr.DrawString(txt2, e.Font, SystemBrushes.HighlightText, rcf2, sf2)
            Else
                gr.DrawString(txt2, e.Font, SystemBrushes.WindowText, rcf2, sf2)
            End If
            sf2.Dispose()
        End If
    End Sub
#End Region

#Region "Eventi Programma.Inp"
    ''' <summary>
    ''' Every key pressed in the input box is passed to the command queue together with the box's
    ''' current text, and the queue handles it from there.
    ''' </summary>
    Private Sub c_tool_inp_txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_tool_inp_txt.KeyDown
        ' Keys are ignored while a queue handler is updating controls, so no input reaches the
        ' queue in the middle of an update.
        If m_DisattivaEvento Then Exit Sub
        c_cmd_coda.DatiKeyDown(sender, e, c_tool_inp_txt.Text)
    End Sub
    Private Sub c_tool_inp_txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles c_tool_inp_txt.KeyPress
        If m_DisattivaEvento Then Exit Sub
        ' Character code 27 is Escape. It runs the same routine as the cancel-command menu item.
        If Asc(e.KeyChar) = 27 Then m_stru_cmdannult_Click(sender, e)
    End Sub
#End Region

#Region "Eventi Programma.File"
    Private Sub c_tool_nuovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_nuovo.Click
        ProgNuovoFile()
    End Sub
    Private Sub c_tool_apri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_apri.Click
        ProgApriFile()
    End Sub
    Private Sub c_tool_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_salva.Click
        ProgSalvaFile()
    End Sub
#End Region

#Region "Eventi Programma.Layout"
    ''' <summary>
    ''' The main part of the split button toggles the layout. When the splitter is vertical it calls
    ''' the handler that makes it horizontal, and the reverse, so each click switches to the other
    ''' arrangement.
    ''' </summary>
    Private Sub c_tool_wnd_ButtonClick(sender As Object, e As System.EventArgs) Handles c_tool_wnd.ButtonClick
        Select Case c_splcon1.Orientation
            Case Orientation.Vertical
                c_tool_wnd_ve_Click(sender, e)
            Case Orientation.Horizontal
                c_tool_wnd_or_Click(sender, e)
        End Select
    End Sub
    Private Sub c_tool_wnd_or_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_wnd_or.Click
        c_splcon1.Orientation = Orientation.Vertical
        ' Gives the first panel two thirds of the width using integer division; for example, 900
        ' px gives 600 px.
        c_splcon1.SplitterDistance = (c_splcon1.Width * 2) \ 3
        ' The CAD view is refitted here because the size of its panel has just changed.
        c_cad.CadVistaOttimizza()
        ' The split button takes the icon of the other handler. Its next click, with the splitter
        ' now vertical, goes to c_tool_wnd_ve_Click.
        c_tool_wnd.Image = c_tool_wnd_ve.Image
    End Sub
    Private Sub c_tool_wnd_ve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_wnd_ve.Click
        c_splcon1.Orientation = Orientation.Horizontal
        ' Same two-thirds rule applied to the height; for example, 600 px gives 400 px.
        c_splcon1.SplitterDistance = (c_splcon1.Height * 2) \ 3
        c_cad.CadVistaOttimizza()
        ' The icon swaps back, matching the orientation the next click will leave.
        c_tool_wnd.Image = c_tool_wnd_or.Image
    End Sub
#End Region

#Region "Eventi Programma.Info"
    Private Sub c_tool_info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_info.Click
        g_dp.ApriManualePDF()
    End Sub
#End Region

#Region "Eventi Programma.SelTipoAna"
    ''' <summary>
    ''' Menu entries in this region go through the toolbar handler, so a change made to the toolbar
    ''' handler applies to both.
    ''' </summary>
    Private Sub m_dati_sez_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_sez.Click
        c_tool_sez_Click(sender, e)
    End Sub
    Private Sub c_tool_sez_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_sez.Click
        OFApriSezioni()
    End Sub
    Private Sub m_dati_tpa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_tpa.Click
        c_tool_tpa_Click(sender, e)
    End Sub
    Private Sub c_tool_tpa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_tpa.Click
        OFApriTipoPalo()
    End Sub
    Private Sub m_dati_tte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_tte.Click
        c_tool_tte_Click(sender, e)
    End Sub
    ''' <summary>
    ''' These three options have no toolbar handler and call their routines directly from the menu.
    ''' </summary>
    Private Sub m_dati_liq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_liq.Click
        ProgOpzioniLiquefazione()
    End Sub
    Private Sub m_dati_ici_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_ici.Click
        ProgOpzioniInterazioneCinematica()
    End Sub
    Private Sub m_dati_cpu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_cpu.Click
        ProgOpzioniCaricoCritico()
    End Sub
    Private Sub c_tool_tte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_tte.Click
        OFApriTipoTerreno()
    End Sub

#End Region

#Region "Eventi Programma.TipoTer"
    ''' <summary>
    ''' The menu entry reuses the toolbar handler, as in the regions above.
    ''' </summary>
    Private Sub m_dati_str_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_str.Click
        c_tool_str_Click(sender, e)
    End Sub
    Private Sub c_tool_str_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_str.Click
        OFApriStratigrafie()
    End Sub
#End Region

#Region "Eventi Programma.Prove"
    ''' <summary>
    ''' Both test types follow the same pattern, menu item to toolbar handler to OFApri routine.
    ''' </summary>
    Private Sub m_dati_pro_spt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_pro_spt.Click
        c_tool_spt_Click(sender, e)
    End Sub
    Private Sub c_tool_spt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_spt.Click
        OFApriProveSPT()
    End Sub
    Private Sub m_dati_pro_cpt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_pro_cpt.Click
        c_tool_cpt_Click(sender, e)
    End Sub
    Private Sub c_tool_cpt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_cpt.Click
        OFApriProveCPT()
    End Sub
#End Region

#Region "Eventi Programma.CPortata"
    ''' <summary>
    ''' Clicking the main part of the split button opens its drop-down instead of running one of its
    ''' entries.
    ''' </summary>
    Private Sub c_tool_cpo_ButtonClick(sender As System.Object, e As System.EventArgs) Handles c_tool_cpo.ButtonClick
        c_tool_cpo.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Each sheet type has a menu item and a drop-down item that call the same routine directly,
    ''' without going through each other.
    ''' </summary>
    Private Sub m_dati_cpo_qb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_cpo_qb.Click
        OFApriSchedeQb()
    End Sub
    Private Sub c_tool_cpo_qb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_cpo_qb.Click
        OFApriSchedeQb()
    End Sub
    Private Sub m_dati_cpo_qs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_cpo_qs.Click
        OFApriSchedeQs()
    End Sub
    Private Sub c_tool_cpo_qs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_cpo_qs.Click
        OFApriSchedeQs()
    End Sub
    Private Sub m_dati_cpo_ra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_cpo_ra.Click
        OFApriSchedeRa()
    End Sub
    Private Sub c_tool_cpo_ra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_cpo_ra.Click
        OFApriSchedeRa()
    End Sub
    Private Sub m_dati_cpo_scpr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_cpo_scpr.Click
        ProgOpzioniSchedePredefiniteVe()
    End Sub
    Private Sub c_tool_cpo_scpr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_cpo_scpr.Click
        ProgOpzioniSchedePredefiniteVe()
    End Sub
#End Region

#Region "Eventi Programma.RTaratura"
    ''' <summary>
    ''' Same drop-down behaviour as c_tool_cpo: the main button only opens the list.
    ''' </summary>
    Private Sub c_tool_rtr_ButtonClick(sender As System.Object, e As System.EventArgs) Handles c_tool_rtr.ButtonClick
        c_tool_rtr.ShowDropDown()
    End Sub
    Private Sub m_dati_rtr_tr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_rtr_tr.Click
        OFApriSchedeTr()
    End Sub
    Private Sub c_tool_rtr_tr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_rtr_tr.Click
        OFApriSchedeTr()
    End Sub
    Private Sub m_dati_rtr_ks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_rtr_ks.Click
        OFApriSchedeKs()
    End Sub
    Private Sub c_tool_rtr_ks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_rtr_ks.Click
        OFApriSchedeKs()
    End Sub
    Private Sub m_dati_rtr_scpr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_rtr_scpr.Click
        ProgOpzioniSchedePredefiniteOr()
    End Sub
    Private Sub c_tool_rtr_scpr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_rtr_scpr.Click
        ProgOpzioniSchedePredefiniteOr()
    End Sub
#End Region

#Region "Eventi Programma.Assegna"
    ''' <summary>
    ''' Here the plain Click event, not ButtonClick, opens the drop-down.
    ''' </summary>
    Private Sub c_tool_ass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_ass.Click
        c_tool_ass.ShowDropDown()
    End Sub
    Private Sub m_dati_ass_pes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_ass_pes.Click
        ProgAssegnaPalStr()
    End Sub
    Private Sub c_tool_ass_pes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_ass_pes.Click
        ProgAssegnaPalStr()
    End Sub
    Private Sub m_dati_ass_scc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_ass_scc.Click
        ' Both entries for this command pass -1 to ProgAssegnaSchede.
        ProgAssegnaSchede(-1)
    End Sub
    Private Sub c_tool_ass_scc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_ass_scc.Click
        ProgAssegnaSchede(-1)
    End Sub
    Private Sub m_dati_ass_pro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_ass_pro.Click
        ProgAssegnaProve()
    End Sub
    Private Sub c_tool_ass_pro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_ass_pro.Click
        ProgAssegnaProve()
    End Sub
    Private Sub c_tool_ass_wizmet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_ass_wizmet.Click
        ' The toolbar and menu entries both run ProgReimpostaMetodiPortata with no arguments.
        ProgReimpostaMetodiPortata()
    End Sub
    Private Sub m_dati_ass_wizmet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_ass_wizmet.Click
        ProgReimpostaMetodiPortata()
    End Sub
#End Region

#Region "Eventi Programma.Norm"
    ''' <summary>
    ''' The menu entry reuses the toolbar handler, so both end in ProgOpzioniNormativa.
    ''' </summary>
    Private Sub m_dati_norm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_norm.Click
        c_tool_norm_Click(sender, e)
    End Sub
    Private Sub c_tool_norm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_norm.Click
        ProgOpzioniNormativa()
    End Sub
#End Region

#Region "Eventi Programma.Mat"
    Private Sub m_dati_mat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_mat.Click
        c_tool_mat_Click(sender, e)
    End Sub
    Private Sub c_tool_mat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_mat.Click
        ProgOpzioniMateriali()
    End Sub
#End Region

#Region "Eventi Programma.Casi"
    ''' <summary>
    ''' The menu entry reuses the toolbar handler, so both open OFApriCasi.
    ''' </summary>
    Private Sub m_dati_cas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_dati_cas.Click
        c_tool_cas_Click(sender, e)
    End Sub
    Private Sub c_tool_cas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_cas.Click
        OFApriCasi()
    End Sub
#End Region

#Region "Eventi Programma.Calc"
    ''' <summary>
    ''' The "calcola" menu entry reuses the toolbar handler and so runs ProgEseguiCalcolo(False).
    ''' Only the separate "calcolageo" entry passes True.
    ''' </summary>
    Private Sub m_calc_calcola_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_calc_calcola.Click
        c_tool_calcola_Click(sender, e)
    End Sub
    Private Sub m_calc_calcolageo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_calc_calcolageo.Click
        ProgEseguiCalcolo(True)
    End Sub
    Private Sub c_tool_calcola_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tool_calcola.Click
        ProgEseguiCalcolo(False)
    End Sub
    Private Sub m_calc_porsin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_calc_porsin.Click
        ProgCalcoloPortataSingoloPalo()
    End Sub
#End Region

#Region "Eventi Programma.Macro"
    Private Sub m_macro_impdxf_Click(sender As System.Object, e As System.EventArgs) Handles m_macro_impdxf.Click
        ' The macro entries exist only in the menu and call their routines directly.
        ProgMacroPaliDaDxf()
    End Sub
    Private Sub m_macro_ottmis_Click(sender As System.Object, e As System.EventArgs) Handles m_macro_ottmis.Click
        ProgMacroOttimizzaMista()
    End Sub
#End Region

#Region "Eventi Programma.Relaz"
    ''' <summary>
    ''' The two report entries differ only in the Boolean passed to ProgSalvaRelazione.
    ''' </summary>
    Private Sub m_file_crearel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_file_crearel.Click
        ProgSalvaRelazione(False)
    End Sub
    Private Sub m_file_crearelcal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_file_crearelcal.Click
        ProgSalvaRelazione(True)
    End Sub
#End Region

#Region "Evento Programma.Coda"
    ''' <summary>
    ''' Copies the queue's current request into the input toolbar and the two status-bar panels. It
    ''' then shows or hides the input toolbar depending on whether the queue still holds commands.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        'can-exit
        If m_DisattivaEvento Then Exit Sub
        ' While the flag is set, the input box's key handlers and both queue handlers return at
        ' once. Events raised as controls change, for instance by moving focus, therefore do not
        ' re-enter them.
        m_DisattivaEvento = True
        '-------------------
        If e.Titolo = String.Empty AndAlso e.Testo = String.Empty Then
            'se c'è coda comandi ma non richiesta
            c_tool_inp_lab.Text = "Nessun comando attivo."
            ' Empty title and text mean there is nothing to ask for. The status bar shows a grey
            ' ball, the input label loses its icon, and the input box is emptied.
            c_tool_inp_lab.Image = Nothing
            c_tool_inp_txt.Text = String.Empty
            c_status_cmdtitolo.Text = "Nessun comando attivo."
            c_status_cmdtitolo.Image = WinCtr.RisPallaGrigia()
            c_status_cmdtesto.Text = String.Empty
            c_status_cmdtesto.Image = Nothing
        Else
            'se nuova richiesta
            c_tool_inp_lab.Text = e.Testo
            ' A blue ball marks the prompt text and a green ball marks the active command title.
            c_tool_inp_lab.Image = WinCtr.RisPallaBlu()
            ' The previous text is selected rather than cleared, so the next keystroke replaces
            ' it.
            c_tool_inp_txt.SelectAll()
            c_status_cmdtitolo.Text = e.Titolo
            c_status_cmdtitolo.Image = WinCtr.RisPallaVerde()
            c_status_cmdtesto.Text = e.Testo
            c_status_cmdtesto.Image = WinCtr.RisPallaBlu()
        End If
        '-------------------
        'potrebbe essere abilitato perchè c'è un comando attivo oppure perchè c'è un comando appena annullato oppure perchè è in corso l'uso di zoomstoria
        If c_cmd_coda.Numero > 0 Then
            ' The input toolbar is placed right after the main toolbar on the same row and is
            ' shown only while the queue holds commands. Focus moves to the text box so typed
            ' values reach the queue.
            c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Width, c_tool.Location.Y)
            c_tool_inp.Visible = True
            c_tool_inp_txt.Focus()
        Else
            ' When the queue is empty the input toolbar is hidden.
            c_tool_inp.Visible = False
        End If
        '-------------------
        'can-exit
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' After a command runs, this refreshes the controls and then redraws both CAD views. It uses
    ''' the same guard, so events raised during the redraw do not start another refresh.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        'can-exit
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        '-------------------
        CtrAggiorna(Nothing)
        CtrDisegnaCad(False)
        CtrDisegnaCadDet(False)
        '-------------------
        'can-exit
        m_DisattivaEvento = False
    End Sub
#End Region

End Class
''' <summary>
''' Adapter that presents one pile of a DBPalificate as an IGeoPalo. The pile is identified by its
''' type and its index within that type, and is placed with its head at ztp and its axis angles beta
''' and teta. It holds no pile data of its own: each member queries the database when called. Only
''' the head elevation and the two angles are stored here.
''' </summary>
Friend Class PrxCalPalo
    Implements OmniaIS.IGeoPalo
    Private m_db As DBPalificate
    Private m_tp As TipoPalo
    Private m_ip As Integer
    ''' <summary>
    ''' Head elevation; P0 is at (0, 0, m_ztp).
    ''' </summary>
    Private m_ztp As Double
    ''' <summary>
    ''' m_beta and m_teta are passed to tp3_punto_asse_3d to place the tip.
    ''' </summary>
    Private m_beta As Double
    Private m_teta As Double
    Friend Sub New(ByVal db As DBPalificate, ByVal tp As TipoPalo, ByVal ip As Integer, ByVal ztp As Double, ByVal beta As Double, ByVal teta As Double)
        m_db = db
        m_tp = tp
        m_ip = ip
        m_ztp = ztp
        m_beta = beta
        m_teta = teta
    End Sub
    Friend Property Tipo() As TipoPalo
        Set(ByVal Value As TipoPalo)
            m_tp = Value
        End Set
        Get
            Return m_tp
        End Get
    End Property
    Friend Property Indice() As Integer
        Set(ByVal Value As Integer)
            m_ip = Value
        End Set
        Get
            Return m_ip
        End Get
    End Property
    Friend Property Ztp() As Double
        Set(ByVal Value As Double)
            m_ztp = Value
        End Set
        Get
            Return m_ztp
        End Get
    End Property
    Friend Property Beta() As Double
        Set(ByVal Value As Double)
            m_beta = Value
        End Set
        Get
            Return m_beta
        End Get
    End Property
    Friend Property Teta() As Double
        Set(ByVal Value As Double)
            m_teta = Value
        End Set
        Get
            Return m_teta
        End Get
    End Property
    ''' <summary>
    ''' The global index is not stored. The getter derives it from m_tp and m_ip through
    ''' tp3_indice_globale_, and the setter passes the value together with those two fields to
    ''' tp3_indice_parziale.
    ''' </summary>
    Friend Property IndiceGlobale() As Integer
        Set(ByVal Value As Integer)
            m_db.tp3_indice_parziale(Value, m_tp, m_ip)
        End Set
        Get
            Return m_db.tp3_indice_globale_(m_tp, m_ip)
        End Get
    End Property
    ''' <summary>
    ''' The execution mode is read from the database for this pile rather than taken from TipoPalo.
    ''' </summary>
    ReadOnly Property IGeoPalo_Tipo() As Geo.ModEsecPalo Implements IGeoPalo.Tipo
        Get
            IGeoPalo_Tipo = m_db.tp3_modes_(m_tp, m_ip)
        End Get
    End Property
    ''' <summary>
    ''' The head point lies on the local vertical at x = y = 0. Only its elevation comes from the
    ''' constructor.
    ''' </summary>
    ReadOnly Property P0() As G3dPunto Implements IGeoPalo.P0
        Get
            Return New G3dPunto(0, 0, m_ztp)
        End Get
    End Property
    ''' <summary>
    ''' The tip point comes from tp3_punto_asse_3d, which receives the negated length and the two
    ''' angles and returns offsets x1, y1, z1. These are added to the head point.
    ''' </summary>
    ReadOnly Property P1() As G3dPunto Implements IGeoPalo.P1
        Get
            Dim x1 As Double, y1 As Double, z1 As Double
            ' This is the same database value that Lunghezza reports, so the distance P0–P1 and
            ' Lunghezza share one source.
            Dim lun As Double = m_db.tp3_lunghezza_str_(m_tp, m_ip)
            DBPalificate.tp3_punto_asse_3d(-lun, m_beta, m_teta, x1, y1, z1)
            Return New G3dPunto(0 + x1, 0 + y1, m_ztp + z1)
        End Get
    End Property
    ''' <summary>
    ''' QnNum gives the number of entries, and QnVal(i) passes i to the database without checking it
    ''' against that count.
    ''' </summary>
    ReadOnly Property QnNum() As Integer Implements IGeoPalo.QnNum
        Get
            QnNum = m_db.tp3_qn_num_(m_tp, m_ip)
        End Get
    End Property
    ReadOnly Property QnVal(ByVal i As Integer) As Double Implements IGeoPalo.QnVal
        Get
            QnVal = m_db.tp3_qn_val_(m_tp, m_ip, i)
        End Get
    End Property
    ReadOnly Property Lunghezza() As Double Implements IGeoPalo.Lunghezza
        Get
            Return m_db.tp3_lunghezza_str_(m_tp, m_ip)
        End Get
    End Property
    ''' <summary>
    ''' Diametro and Peso pass False to their queries. The diameter functions that take s pass the
    ''' MatCoordLim value straight through.
    ''' </summary>
    Function Diametro() As Double Implements IGeoPalo.Diametro
        Diametro = m_db.tp3_diametro_med_(m_tp, m_ip, False)
    End Function
    Function QbDiametro() As Double Implements IGeoPalo.QbDiametro
        QbDiametro = m_db.tp3_diametro_qb_(m_tp, m_ip)
    End Function
    Function QsMatAttrito(ByVal s As MatCoordLim) As Geo.TipoMatAttrito Implements IGeoPalo.QsMatAttrito
        QsMatAttrito = m_db.tp3_matattr_(m_tp, m_ip, s)
    End Function
    Function QscDiametro(ByVal s As MatCoordLim) As Double Implements IGeoPalo.QscDiametro
        QscDiametro = m_db.tp3_diametro_qsc_(m_tp, m_ip, s)
    End Function
    Function QstDiametro(ByVal s As MatCoordLim) As Double Implements IGeoPalo.QstDiametro
        QstDiametro = m_db.tp3_diametro_qst_(m_tp, m_ip, s)
    End Function
    Function PlDiametro(ByVal s As MatCoordLim) As Double Implements IGeoPalo.PlDiametro
        PlDiametro = m_db.tp3_diametro_pl_(m_tp, m_ip, s)
    End Function
    ''' <summary>
    ''' The Qaac and Qaat groups each expose a count plus indexed Z, Di and De lookups. The index i
    ''' is passed unchecked, so callers keep it below the matching Num.
    ''' </summary>
    ReadOnly Property QaacNum() As Integer Implements IGeoPalo.QaacNum
        Get
            QaacNum = m_db.tp3_aac_num_(m_tp, m_ip)
        End Get
    End Property
    Function QaacZ(ByVal i As Integer) As Double Implements IGeoPalo.QaacZ
        QaacZ = m_db.tp3_aac_z_(m_tp, m_ip, i)
    End Function
    Function QaacDi(ByVal i As Integer) As Double Implements IGeoPalo.QaacDi
        QaacDi = m_db.tp3_aac_di_(m_tp, m_ip, i)
    End Function
    Function QaacDe(ByVal i As Integer) As Double Implements IGeoPalo.QaacDe
        QaacDe = m_db.tp3_aac_de_(m_tp, m_ip, i)
    End Function
    ReadOnly Property QaatNum() As Integer Implements IGeoPalo.QaatNum
        Get
            QaatNum = m_db.tp3_aat_num_(m_tp, m_ip)
        End Get
    End Property
    Function QaatZ(ByVal i As Integer) As Double Implements IGeoPalo.QaatZ
        QaatZ = m_db.tp3_aat_z_(m_tp, m_ip, i)
    End Function
    Function QaatDi(ByVal i As Integer) As Double Implements IGeoPalo.QaatDi
        QaatDi = m_db.tp3_aat_di_(m_tp, m_ip, i)
    End Function
    Function QaatDe(ByVal i As Integer) As Double Implements IGeoPalo.QaatDe
        QaatDe = m_db.tp3_aat_de_(m_tp, m_ip, i)
    End Function
    Function Peso() As Double Implements IGeoPalo.Peso
        Peso = m_db.tp3_peso_(m_tp, m_ip, False)
    End Function
End Class
''' <summary>
''' Self-contained IGeoPalo that needs no database. It has a vertical axis and one diameter returned
''' by every diameter query, and it has no Qn, Qaac or Qaat entries.
''' </summary>
Friend Class PrxPaloEsempio
    Implements OmniaIS.IGeoPalo
    Private m_tp As Geo.ModEsecPalo
    Private m_ztp As Double
    Private m_lun As Double
    Private m_dia As Double
    Friend Sub New(ByVal tp As Geo.ModEsecPalo, ByVal ztp As Double, ByVal lun As Double, ByVal dia As Double)
        m_tp = tp
        m_ztp = ztp
        m_lun = lun
        m_dia = dia
    End Sub
    Friend Property Tipo() As Geo.ModEsecPalo
        Set(ByVal Value As Geo.ModEsecPalo)
            m_tp = Value
        End Set
        Get
            Return m_tp
        End Get
    End Property
    Friend Property Ztp() As Double
        Set(ByVal Value As Double)
            m_ztp = Value
        End Set
        Get
            Return m_ztp
        End Get
    End Property
    Friend Property Lunghezza() As Double
        Set(ByVal Value As Double)
            m_lun = Value
        End Set
        Get
            Return m_lun
        End Get
    End Property
    Friend Property Diametro() As Double
        Set(ByVal Value As Double)
            m_dia = Value
        End Set
        Get
            Return m_dia
        End Get
    End Property
    ReadOnly Property IGeoPalo_Tipo() As Geo.ModEsecPalo Implements IGeoPalo.Tipo
        Get
            Return m_tp
        End Get
    End Property
    ''' <summary>
    ''' The head sits at (0, 0, m_ztp), the same local origin PrxCalPalo uses.
    ''' </summary>
    ReadOnly Property P0() As G3dPunto Implements IGeoPalo.P0
        Get
            Return New G3dPunto(0, 0, m_ztp)
        End Get
    End Property
    ReadOnly Property P1() As G3dPunto Implements IGeoPalo.P1
        Get
            ' The tip lies straight below the head; for example, ztp 0 and length 12 give P1 = (0,
            ' 0, -12).
            Return New G3dPunto(0, 0, (m_ztp - m_lun))
        End Get
    End Property
    ''' <summary>
    ''' Counts of 0 mean callers iterate over nothing. The indexed lookups return 0 for any i.
    ''' </summary>
    ReadOnly Property QnNum() As Integer Implements IGeoPalo.QnNum
        Get
            Return 0
        End Get
    End Property
    ReadOnly Property QnVal(ByVal i As Integer) As Double Implements IGeoPalo.QnVal
        Get
            Return 0
        End Get
    End Property
    ReadOnly Property IGeoPalo_Lunghezza() As Double Implements IGeoPalo.Lunghezza
        Get
            Return m_lun
        End Get
    End Property
    Function IGeoPalo_Diametro() As Double Implements IGeoPalo.Diametro
        Return m_dia
    End Function
    Function QbDiametro() As Double Implements IGeoPalo.QbDiametro
        Return m_dia
    End Function
    Function QsMatAttrito(ByVal s As MatCoordLim) As Geo.TipoMatAttrito Implements IGeoPalo.QsMatAttrito
        ' Every s gets the same friction type, whatever value it has.
        Return Geo.TipoMatAttrito.Allargamento
    End Function
    Function QscDiametro(ByVal s As MatCoordLim) As Double Implements IGeoPalo.QscDiametro
        Return m_dia
    End Function
    Function QstDiametro(ByVal s As MatCoordLim) As Double Implements IGeoPalo.QstDiametro
        Return m_dia
    End Function
    Function PlDiametro(ByVal s As MatCoordLim) As Double Implements IGeoPalo.PlDiametro
        Return m_dia
    End Function
    ReadOnly Property QaacNum() As Integer Implements IGeoPalo.QaacNum
        Get
            Return 0
        End Get
    End Property
    Function QaacZ(ByVal i As Integer) As Double Implements IGeoPalo.QaacZ
        Return 0
    End Function
    Function QaacDi(ByVal i As Integer) As Double Implements IGeoPalo.QaacDi
        Return 0
    End Function
    Function QaacDe(ByVal i As Integer) As Double Implements IGeoPalo.QaacDe
        Return 0
    End Function
    ReadOnly Property QaatNum() As Integer Implements IGeoPalo.QaatNum
        Get
            Return 0
        End Get
    End Property
    Function QaatZ(ByVal i As Integer) As Double Implements IGeoPalo.QaatZ
        Return 0
    End Function
    Function QaatDi(ByVal i As Integer) As Double Implements IGeoPalo.QaatDi
        Return 0
    End Function
    Function QaatDe(ByVal i As Integer) As Double Implements IGeoPalo.QaatDe
        Return 0
    End Function
    Function Peso() As Double Implements IGeoPalo.Peso
        ' π/4·d² is the area of a circular cross-section, multiplied by the length and by 0.0025.
        ' For example, d 0.6 and length 10 give 0.7854·0.36·10·0.0025 ≈ 0.00707.
        Return 0.7853981633974483 * m_dia * m_dia * m_lun * 0.0025
    End Function
End Class
''' <summary>
''' Adapter that exposes stratigraphy number ist of a DBPalificate as an IGeoStratigrafia. The
''' constructor fills a GeoStrPiana2d from the database once. After that, every query is answered by
''' that object, not by the database.
''' </summary>
Friend Class PrxCalStratigrafia
    Implements OmniaIS.IGeoStratigrafia
    Private m_db As DBPalificate
    Private m_is As Integer
    Private m_st As GeoStrPiana2d
    Friend Sub New(ByVal db As DBPalificate, ByVal ist As Integer)
        m_db = db
        m_is = ist
        m_st = New GeoStrPiana2d
        ' The GeoStrPiana2d is filled here, before any query; every member below reads m_st.
        m_db.st3_scrivi_strpiana(m_is, m_st)
    End Sub
    ''' <summary>
    ''' Setting Indice changes only the stored number. m_st still holds the stratigraphy loaded in
    ''' the constructor.
    ''' </summary>
    Friend Property Indice() As Integer
        Set(ByVal Value As Integer)
            m_is = Value
        End Set
        Get
            Return m_is
        End Get
    End Property
    ''' <summary>
    ''' The cast makes each call go through the IGeoStratigrafia members of GeoStrPiana2d. Those
    ''' members are reachable this way even if the class implements them without public names.
    ''' </summary>
    Function FluidoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoFluido Implements OmniaIS.IGeoStratigrafia.FluidoPunto
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            FluidoPunto = .FluidoPunto(x, y, z)
        End With
    End Function
    ''' <summary>
    ''' Returns the vertical sounding at (x, y) exactly as the wrapped stratigraphy builds it.
    ''' </summary>
    Function SondaggioVerticale(ByVal x As Double, ByVal y As Double) As OmniaIS.IGeoSondaggioVerticale Implements OmniaIS.IGeoStratigrafia.SondaggioVerticale
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            SondaggioVerticale = .SondaggioVerticale(x, y)
        End With
    End Function
    Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements OmniaIS.IGeoStratigrafia.TensPressNeut
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            TensPressNeut = .TensPressNeut(x, y, z)
        End With
    End Function
    ''' <summary>
    ''' Overloads that take cgt and cgf pass both values to the wrapped stratigraphy unchanged. The
    ''' same holds for every stress function below.
    ''' </summary>
    Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements OmniaIS.IGeoStratigrafia.TensPressNeut
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            TensPressNeut = .TensPressNeut(x, y, z, cgt, cgf)
        End With
    End Function
    Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements OmniaIS.IGeoStratigrafia.TensSigma1h0
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            TensSigma1h0 = .TensSigma1h0(x, y, z)
        End With
    End Function
    Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements OmniaIS.IGeoStratigrafia.TensSigma1h0
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            TensSigma1h0 = .TensSigma1h0(x, y, z, cgt, cgf)
        End With
    End Function
    Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements OmniaIS.IGeoStratigrafia.TensSigma1v0
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            TensSigma1v0 = .TensSigma1v0(x, y, z)
        End With
    End Function
    Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements OmniaIS.IGeoStratigrafia.TensSigma1v0
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            TensSigma1v0 = .TensSigma1v0(x, y, z, cgt, cgf)
        End With
    End Function
    Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements OmniaIS.IGeoStratigrafia.TensSigmah0
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            TensSigmah0 = .TensSigmah0(x, y, z)
        End With
    End Function
    Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements OmniaIS.IGeoStratigrafia.TensSigmah0
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            TensSigmah0 = .TensSigmah0(x, y, z, cgt, cgf)
        End With
    End Function
    Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements OmniaIS.IGeoStratigrafia.TensSigmav0
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            TensSigmav0 = .TensSigmav0(x, y, z)
        End With
    End Function
    Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements OmniaIS.IGeoStratigrafia.TensSigmav0
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            TensSigmav0 = .TensSigmav0(x, y, z, cgt, cgf)
        End With
    End Function
    ''' <summary>
    ''' Point queries such as this one use the same x, y, z coordinates the caller passes to the
    ''' stress functions.
    ''' </summary>
    Function TerrenoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoTerreno Implements OmniaIS.IGeoStratigrafia.TerrenoPunto
        With DirectCast(m_st, OmniaIS.IGeoStratigrafia)
            TerrenoPunto = .TerrenoPunto(x, y, z)
        End With
    End Function
End Class
