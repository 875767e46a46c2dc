' Event handlers for the section editor form: each reacts to a control, writes the edited value
' into g_db for the section at index m_psez, and then brings the form back in line. The usual
' sequence is to exit early while m_DisattivaEvento is set, write the data, call
' se3_sezione_limiti, then raise m_DisattivaEvento around CtrAggiorna, CtrDisegnaCad and a repaint
' of c_lstsez, and finally call m_prc.OFAggiorna(Me). The flag is the shared guard: a handler
' raises it so that control values changed during a refresh do not fire other handlers that would
' write back into g_db. Every handler depends on m_psez pointing at the section being edited.
Imports OmniaIS

Partial Public Class FormSezioni
    Inherits System.Windows.Forms.Form

#Region " Img "

    ''' <summary>
    ''' A click on a named area of the picture moves focus to the numeric field with the same
    ''' letter, so the user can edit that dimension. Names outside A to H are ignored.
    ''' </summary>
    Private Sub c_img_isi_ISPanMouseClick(sender As Object, e As CtrPanMappaImmagine.ISPanMouseClickEventArgs) Handles c_img_isi.ISPanMouseClick
        ' This handler does nothing while a refresh is running.
        If m_DisattivaEvento Then Exit Sub

        Select Case e.Nome
            Case "A" : c_isi_a.Focus()
            Case "B" : c_isi_b.Focus()
            Case "C" : c_isi_c.Focus()
            Case "D" : c_isi_d.Focus()
            Case "E" : c_isi_e.Focus()
            Case "F" : c_isi_f.Focus()
            Case "G" : c_isi_g.Focus()
            Case "H" : c_isi_h.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Refuses zero or negative values. For example, typing 0 sets ConsentiModifica to False, so
    ''' the control keeps its old value. The Changing handlers for fields b to h apply the same
    ''' check.
    ''' </summary>
    Private Sub c_isi_a_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_isi_a.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False
    End Sub

    Private Sub c_isi_a_ISNumTextChanged(sender As Object, e As System.EventArgs) Handles c_isi_a.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub

        ' Stores the accepted value as dimension a of the current section.
        g_db.se3_qs_isi_a_imp(c_isi_a.NumValore, m_psez, 0)

        ' Limits are recomputed after the geometry is written and before the refresh, so the
        ' redraw and the list item use the new extents.
        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        ' The flag stays raised for the whole refresh, so values that CtrAggiorna puts into the
        ' controls do not re-enter these handlers. It must be cleared afterwards, or every later
        ' user edit would be ignored.
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        ' The notification runs last, once the data and the form agree.
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Same positivity rule as field a.
    ''' </summary>
    Private Sub c_isi_b_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_isi_b.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False
    End Sub

    Private Sub c_isi_b_ISNumTextChanged(sender As Object, e As System.EventArgs) Handles c_isi_b.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub

        ' Stores dimension b, then follows the same recompute and refresh sequence as field a.
        g_db.se3_qs_isi_b_imp(c_isi_b.NumValore, m_psez, 0)

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_isi_c_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_isi_c.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False
    End Sub

    Private Sub c_isi_c_ISNumTextChanged(sender As Object, e As System.EventArgs) Handles c_isi_c.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub

        ' Stores dimension c of the current section.
        g_db.se3_qs_isi_c_imp(c_isi_c.NumValore, m_psez, 0)

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_isi_d_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_isi_d.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False
    End Sub

    Private Sub c_isi_d_ISNumTextChanged(sender As Object, e As System.EventArgs) Handles c_isi_d.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub

        ' Stores dimension d of the current section.
        g_db.se3_qs_isi_d_imp(c_isi_d.NumValore, m_psez, 0)

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_isi_e_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_isi_e.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False
    End Sub

    Private Sub c_isi_e_ISNumTextChanged(sender As Object, e As System.EventArgs) Handles c_isi_e.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub

        ' Stores dimension e of the current section.
        g_db.se3_qs_isi_e_imp(c_isi_e.NumValore, m_psez, 0)

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_isi_f_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_isi_f.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False
    End Sub

    Private Sub c_isi_f_ISNumTextChanged(sender As Object, e As System.EventArgs) Handles c_isi_f.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub

        ' Stores dimension f of the current section.
        g_db.se3_qs_isi_f_imp(c_isi_f.NumValore, m_psez, 0)

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_isi_g_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_isi_g.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False
    End Sub

    Private Sub c_isi_g_ISNumTextChanged(sender As Object, e As System.EventArgs) Handles c_isi_g.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub

        ' Stores dimension g of the current section.
        g_db.se3_qs_isi_g_imp(c_isi_g.NumValore, m_psez, 0)

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_isi_h_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_isi_h.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False
    End Sub

    Private Sub c_isi_h_ISNumTextChanged(sender As Object, e As System.EventArgs) Handles c_isi_h.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub

        ' Stores dimension h of the current section.
        g_db.se3_qs_isi_h_imp(c_isi_h.NumValore, m_psez, 0)

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

#End Region

#Region " Poligonale "

    ''' <summary>
    ''' Changing the selected contour writes no data, so limits are not recomputed. The form is
    ''' refreshed and the drawing is redone with the selected contour and its vertices highlighted.
    ''' </summary>
    Private Sub c_poli_con_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles c_poli_con.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCadAggiungiEvidenziaConVer(True) : m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Vertex cells cannot be edited while no contour is selected (SelectedIndex is -1), because
    ''' there would be no contour to write into.
    ''' </summary>
    Private Sub c_poli_ver_ISGriTextChanging(sender As Object, e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_poli_ver.ISGriTextChanging
        If m_DisattivaEvento Then Exit Sub
        Dim ic As Integer = c_poli_con.SelectedIndex
        If ic < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Writes the edited cell into the selected contour: column 0 is the Z coordinate and column 1
    ''' is Y. Other columns write nothing but still go through the recompute and refresh.
    ''' </summary>
    Private Sub c_poli_ver_ISGriTextChanged(sender As Object, e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_poli_ver.ISGriTextChanged
        If m_DisattivaEvento Then Exit Sub
        Dim ic As Integer = c_poli_con.SelectedIndex
        If ic < 0 Then Exit Sub
        Select Case e.ICol
            Case 0 : g_db.se2_zver(m_psez, ic, e.IRig) = c_poli_ver.GriValoreNumero(e.IRig, e.ICol)
            Case 1 : g_db.se2_yver(m_psez, ic, e.IRig) = c_poli_ver.GriValoreNumero(e.IRig, e.ICol)
        End Select

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(False) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Moving the grid selection only redraws the highlight; no data changes.
    ''' </summary>
    Private Sub c_poli_ver_ISGriSelectedIndexChanged(sender As Object, e As CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles c_poli_ver.ISGriSelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True : CtrDisegnaCadAggiungiEvidenziaConVer(True) : m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Pasting replaces the whole vertex list of the selected contour. The block must be exactly
    ''' two columns (Z then Y) and between 3 and 100 rows, matching the vertex limits used by the
    ''' add and delete buttons.
    ''' </summary>
    Private Sub c_poli_ver_ISGriPaste(sender As Object, e As CtrGriStringhe.ISGriClipboardEventArgs) Handles c_poli_ver.ISGriPaste
        If m_DisattivaEvento Then Exit Sub
        Dim ic As Integer = c_poli_con.SelectedIndex
        If ic < 0 Then Exit Sub
        If e.NumCol <> 2 Then
            MessageBox.Show("Selezionare due colonne, una per la coordinata Z e l'altra per la coordinata Y.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If e.NumRig < 3 Then
            MessageBox.Show("Selezionare almeno tre righe.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If e.NumRig > 100 Then
            MessageBox.Show("Raggiunto il numero massimo di vertici.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The vertex count is set to the pasted row count before parsing. For example, a paste of
        ' 5 rows by 2 columns makes the contour have 5 vertices and fills indices 0 to 4.
        g_db.se2_nver(m_psez, ic) = e.NumRig
        For i As Integer = 0 To e.NumRig - 1
            ' A cell that Double.Parse (current culture) cannot read is skipped without a message,
            ' and that vertex keeps whatever coordinate it already had.
            Try : g_db.se2_zver(m_psez, ic, i) = Double.Parse(e.Testo(i, 0)) : Catch ex As Exception : End Try
            Try : g_db.se2_yver(m_psez, ic, i) = Double.Parse(e.Testo(i, 1)) : Catch ex As Exception : End Try
        Next

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Width values must be positive, the same rule as the image fields.
    ''' </summary>
    Private Sub c_poli_bwz_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_poli_bwz.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False
    End Sub

    Private Sub c_poli_bwz_ISNumTextChanged(sender As Object, e As System.EventArgs) Handles c_poli_bwz.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        ' Stores the value typed into c_poli_bwz in se2_bwz for the current section, then
        ' refreshes.
        g_db.se2_bwz(m_psez) = c_poli_bwz.NumValore
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
    End Sub

    Private Sub c_poli_bwy_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_poli_bwy.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then e.ConsentiModifica = False
    End Sub

    Private Sub c_poli_bwy_ISNumTextChanged(sender As Object, e As System.EventArgs) Handles c_poli_bwy.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.se2_bwy(m_psez) = c_poli_bwy.NumValore
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Fills bwz with the value that se3_larghezza_min_y_ computes for the current section, then
    ''' refreshes so the field shows it.
    ''' </summary>
    Private Sub c_bwz_sug_Click(sender As System.Object, e As System.EventArgs) Handles c_bwz_sug.Click
        If m_DisattivaEvento Then Exit Sub
        g_db.se2_bwz(m_psez) = g_db.se3_larghezza_min_y_(m_psez)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
    End Sub

    Private Sub c_bwy_sug_Click(sender As System.Object, e As System.EventArgs) Handles c_bwy_sug.Click
        If m_DisattivaEvento Then Exit Sub
        ' Fills bwy with the value returned by se3_larghezza_min_z_ for the current section.
        g_db.se2_bwy(m_psez) = g_db.se3_larghezza_min_z_(m_psez)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' At most 5 contours per section. A new contour is added with rectangular shape.
    ''' </summary>
    Private Sub c_poli_con_agg_Click(sender As System.Object, e As System.EventArgs) Handles c_poli_con_agg.Click
        If m_DisattivaEvento Then Exit Sub
        If g_db.se2_ncon(m_psez) >= 5 Then
            MessageBox.Show("Raggiunto il numero massimo di contorni.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        g_db.se3_aggiungi_contorno(m_psez, FormaContorno.Rettangolare)

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        ' The selection is set after the flag is cleared, so c_poli_con_SelectedIndexChanged runs
        ' and highlights the new last contour.
        c_poli_con.SelectedIndex = c_poli_con.Items.Count - 1
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Deletes the selected contour, but a section always keeps at least one.
    ''' </summary>
    Private Sub c_poli_con_eli_Click(sender As System.Object, e As System.EventArgs) Handles c_poli_con_eli.Click
        If m_DisattivaEvento Then Exit Sub
        Dim ic As Integer = c_poli_con.SelectedIndex
        If ic < 0 Then Exit Sub
        If g_db.se2_ncon(m_psez) <= 1 Then
            MessageBox.Show("Raggiunto il numero minimo di contorni.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        g_db.se3_elimina_contorno(m_psez, ic)

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Adds one vertex at the end of the selected contour, up to 100.
    ''' </summary>
    Private Sub c_poli_ver_agg_Click(sender As System.Object, e As System.EventArgs) Handles c_poli_ver_agg.Click
        If m_DisattivaEvento Then Exit Sub
        Dim ic As Integer = c_poli_con.SelectedIndex
        If ic < 0 Then Exit Sub
        If g_db.se2_nver(m_psez, ic) >= 100 Then
            MessageBox.Show("Raggiunto il numero massimo di vertici.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The new vertex sits at the midpoint between the last and the first vertex, splitting the
        ' closing edge. For example, last (4,0) and first (0,0) give (2,0).
        g_db.se2_zver(m_psez, ic, g_db.se2_nver(m_psez, ic)) = 0.5 * (g_db.se2_zver(m_psez, ic, g_db.se2_nver(m_psez, ic) - 1) + g_db.se2_zver(m_psez, ic, 0))
        g_db.se2_yver(m_psez, ic, g_db.se2_nver(m_psez, ic)) = 0.5 * (g_db.se2_yver(m_psez, ic, g_db.se2_nver(m_psez, ic) - 1) + g_db.se2_yver(m_psez, ic, 0))
        ' The new vertex's r value starts at 0. The count is incremented only after all three
        ' writes, because those writes use the old count as the index of the new slot.
        g_db.se2_rver(m_psez, ic, g_db.se2_nver(m_psez, ic)) = 0.0
        g_db.se2_nver(m_psez, ic) += 1

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_poli_ver_eli_Click(sender As System.Object, e As System.EventArgs) Handles c_poli_ver_eli.Click
        If m_DisattivaEvento Then Exit Sub
        Dim ic As Integer = c_poli_con.SelectedIndex
        If ic < 0 Then Exit Sub
        Dim a As Integer, b As Integer
        ' GriSelRighe returns how many rows are selected and sets a and b to the first and last
        ' selected row.
        Dim selnum As Integer = c_poli_ver.GriSelRighe(a, b)
        ' Deletion must leave at least 3 vertices. For example, with 5 vertices and rows 1 to 3
        ' selected, 5 - 3 = 2, so the deletion is refused.
        If g_db.se2_nver(m_psez, ic) - (b - a + 1) < 3 Then
            MessageBox.Show("Un contorno non può avere meno di 3 vertici.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Vertices are deleted only when a selection exists and its first row is inside the
        ' current vertex list.
        If selnum > 0 And a >= 0 AndAlso a < g_db.se2_nver(m_psez, ic) Then
            g_db.se3_elimina_vertici(m_psez, ic, a, b - a + 1)

            g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
            m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
            m_prc.OFAggiorna(Me)
        End If
    End Sub

#End Region

#Region " Cad - Comando "

    ''' <summary>
    ''' While a command is in the queue, clicks are passed to it. Otherwise the click tries to lock
    ''' nodes at that point, and if any lock, a node-move command starts from the returned point.
    ''' </summary>
    Private Sub c_cad_ISCadMouseClick(sender As Object, e As CtrMiniCad.ISCadMouseEventArgs) Handles c_cad.ISCadMouseClick
        If m_DisattivaEvento Then Exit Sub
        If c_cmd_coda.Numero > 0 Then
            c_cmd_coda.DatiCadMouseClick(sender, e)
        Else
            Dim giunto As G2dPunto = c_cad.CadNodiBlocca(e.PuntoReale)
            If c_cad.CadNodiBloccati > 0 Then
                c_cmd_coda.Avvia(New OmniaIS.AppComandiStandard.CadSpostaNodi(c_cad, giunto.x, giunto.y))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the snapped cursor position in the status bar and passes the move to any running
    ''' command.
    ''' </summary>
    Private Sub c_cad_ISCadMouseMove(sender As Object, e As CtrMiniCad.ISCadMouseEventArgs) Handles c_cad.ISCadMouseMove
        If m_DisattivaEvento Then Exit Sub
        c_status_xy.Text = WinCtr.info_mouse_sez_(e.TrappolaPuntoReale)
        c_cmd_coda.DatiCadMouseMove(sender, e)
    End Sub

    ''' <summary>
    ''' Clears the coordinate readout when the cursor leaves the drawing.
    ''' </summary>
    Private Sub c_cad_MouseLeave(sender As System.Object, e As System.EventArgs) Handles c_cad.MouseLeave
        If m_DisattivaEvento Then Exit Sub
        c_status_xy.Text = String.Empty
    End Sub

#End Region

#Region " Tab "

    ''' <summary>
    ''' The tab strip and the type combo both pass their selected index to CtrTipoSelezionato.
    ''' </summary>
    Private Sub c_tab_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles c_tab.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        CtrTipoSelezionato(c_tab.SelectedIndex)
    End Sub

    Private Sub c_cb_tipo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles c_cb_tipo.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        CtrTipoSelezionato(c_cb_tipo.SelectedIndex)
    End Sub

#End Region

#Region " Lst "

    ''' <summary>
    ''' m_psez is taken from the list index before the refresh, because every refresh step reads it.
    ''' The list order therefore matches the section order in g_db.
    ''' </summary>
    Private Sub c_lstsez_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles c_lstsez.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_psez = c_lstsez.SelectedIndex
        m_DisattivaEvento = True : CtrSelezionaTipo() : CtrAggiorna() : CtrDisegnaCad(True) : m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The list is owner-drawn from g_db data. Paint and resize carry no flag check because they
    ''' change no data.
    ''' </summary>
    Private Sub c_lstsez_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles c_lstsez.DrawItem
        WinCtr.sez_drawitem(g_db, sender, e)
    End Sub

    Private Sub c_lstsez_Resize(sender As Object, e As System.EventArgs) Handles c_lstsez.Resize
        c_lstsez.Invalidate()
    End Sub

    ''' <summary>
    ''' Maps the combo position to a section shape. Outside 0 to 4, fs keeps the enum's zero value.
    ''' </summary>
    Private Sub c_bt_agg_Click(sender As Object, e As System.EventArgs) Handles c_bt_agg.Click
        Dim fs As FormaSezione
        Select Case c_cb_tipo.SelectedIndex
            Case 0 : fs = FormaSezione.Circolare
            Case 1 : fs = FormaSezione.Rettangolare
            Case 2 : fs = FormaSezione.T_Simmetrica
            Case 3 : fs = FormaSezione.I_Simmetrica
            Case 4 : fs = FormaSezione.Poligonale
        End Select
        ' A result of 1 means the section limit was reached and nothing was added.
        If g_db.db3_aggiungi_sezione(fs) = 1 Then
            MessageBox.Show("Raggiunto il numero massimo di sezioni.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The new section is taken as the last one, so it becomes the current one.
        m_psez = g_db.se2_nro - 1
        m_DisattivaEvento = True : CtrAggiornaLista() : CtrSelezionaTipo() : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
    End Sub

    Private Sub c_bt_dup_Click(sender As System.Object, e As System.EventArgs) Handles c_bt_dup.Click
        ' With no current section (m_psez negative), nothing is duplicated, but the form is still
        ' refreshed.
        If m_psez >= 0 Then
            If g_db.db3_duplica_sezione(m_psez) = 1 Then
                MessageBox.Show("Raggiunto il numero massimo di sezioni.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            m_psez = g_db.se2_nro - 1
        End If
        m_DisattivaEvento = True : CtrAggiornaLista() : CtrSelezionaTipo() : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
    End Sub

    Private Sub c_bt_eli_Click(sender As System.Object, e As System.EventArgs) Handles c_bt_eli.Click
        ' At least one section must always exist.
        If g_db.se2_nro <= 1 Then
            MessageBox.Show("Deve esistere almeno una sezione.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If m_psez >= 0 AndAlso m_psez < g_db.se2_nro Then
            ' Warns when the model still uses the section, checked through both
            ' tg3_sezione_utilizzata_ and eo3_sezione_utilizzata_. The user can cancel.
            If g_db.tg3_sezione_utilizzata_(m_psez, False) OrElse g_db.eo3_sezione_utilizzata_(m_psez) Then
                If MessageBox.Show("Attenzione: La sezione è utilizzata dal modello. Eliminarla comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            End If

            g_db.db3_elimina_sezione(m_psez)
            ' Keeps m_psez within range after deletion. For example, with 3 sections, deleting
            ' index 2 leaves 2 sections, so m_psez drops from 2 to 1.
            If m_psez >= g_db.se2_nro Then m_psez = g_db.se2_nro - 1
            If m_psez < 0 Then m_psez = 0
        End If
        m_DisattivaEvento = True : CtrAggiornaLista() : CtrSelezionaTipo() : CtrAggiorna() : CtrDisegnaCad(True) : m_DisattivaEvento = False
    End Sub

    Private Sub c_bt_svu_Click(sender As Object, e As System.EventArgs) Handles c_bt_svu.Click
        ' Clearing needs a Yes from the user.
        If MessageBox.Show("Eliminare tutte le sezioni?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub

        g_db.db3_svuota_sezioni()
        ' After clearing, the first position becomes current.
        m_psez = 0

        m_DisattivaEvento = True : CtrAggiornaLista() : CtrSelezionaTipo() : CtrAggiorna() : CtrDisegnaCad(True) : m_DisattivaEvento = False
    End Sub

#End Region

#Region " Griglia Ferri "

    ''' <summary>
    ''' Bar data is written during Changing rather than Changed, using the new numeric value. The
    ''' args are cast to ISGriIndexEventArgs to get the cell. Column 0 is Z, 1 is Y and 2 is D.
    ''' </summary>
    Private Sub c_fer_ISGriTextChanging(sender As Object, e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_fer.ISGriTextChanging
        If m_DisattivaEvento Then Exit Sub
        Select Case DirectCast(e, CtrGriStringhe.ISGriIndexEventArgs).ICol
            Case 0 : g_db.se2_Zfer(m_psez, DirectCast(e, CtrGriStringhe.ISGriIndexEventArgs).IRig) = e.ValoreNumeroNuovo
            Case 1 : g_db.se2_Yfer(m_psez, DirectCast(e, CtrGriStringhe.ISGriIndexEventArgs).IRig) = e.ValoreNumeroNuovo
            Case 2 : g_db.se2_Dfer(m_psez, DirectCast(e, CtrGriStringhe.ISGriIndexEventArgs).IRig) = e.ValoreNumeroNuovo
        End Select
    End Sub

    ''' <summary>
    ''' The value is already in g_db, so Changed only redraws and notifies, without CtrAggiorna.
    ''' </summary>
    Private Sub c_fer_ISGriTextChanged(sender As Object, e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_fer.ISGriTextChanged
        If m_DisattivaEvento Then Exit Sub

        m_DisattivaEvento = True : CtrDisegnaCad(False) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_fer_agg_Click(sender As System.Object, e As System.EventArgs) Handles c_fer_agg.Click
        If m_DisattivaEvento Then Exit Sub
        ' At most 40 bars per section.
        If g_db.se2_nrofer(m_psez) >= 40 Then
            MessageBox.Show("Raggiunto il numero massimo di ferri.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        g_db.se3_fer_aggiungi(m_psez)

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_fer_eli_Click(sender As System.Object, e As System.EventArgs) Handles c_fer_eli.Click
        If m_DisattivaEvento Then Exit Sub
        Dim ir0 As Integer, ir1 As Integer
        ' GriSelRighe returns the selected row count and sets ir0 and ir1 to the first and last
        ' selected row.
        Dim selnum As Integer = c_fer.GriSelRighe(ir0, ir1)
        ' Deletes the rows ir0 to ir1 as a block, only when the first row exists. For example,
        ' rows 2 to 4 remove 3 bars starting at index 2.
        If selnum > 0 And ir0 >= 0 AndAlso ir0 < g_db.se2_nrofer(m_psez) Then
            g_db.se3_fer_elimina(m_psez, ir0, ir1 - ir0 + 1)

            g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
            m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
            m_prc.OFAggiorna(Me)
        End If
    End Sub

    Private Sub c_fer_svu_Click(sender As System.Object, e As System.EventArgs) Handles c_fer_svu.Click
        If m_DisattivaEvento Then Exit Sub
        ' Removes every bar of the current section; the contour geometry is unchanged.
        g_db.se3_fer_svuota(m_psez)

        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        m_DisattivaEvento = True : CtrAggiorna() : CtrDisegnaCad(True) : c_lstsez.Invalidate() : m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

#End Region

    ''' <summary>
    ''' Before the menu opens, the items m_stru_cmdannult and m_stru_cmdanntut are enabled only
    ''' while the command queue holds at least one command.
    ''' </summary>
    Private Sub m_stru_DropDownOpening(sender As Object, e As System.EventArgs) Handles m_stru.DropDownOpening
        If c_cmd_coda.Numero > 0 Then
            m_stru_cmdannult.Enabled = True
            m_stru_cmdanntut.Enabled = True
        Else
            m_stru_cmdannult.Enabled = False
            m_stru_cmdanntut.Enabled = False
        End If
    End Sub
End Class
