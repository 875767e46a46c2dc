' Event handlers for a form that edits three pile kinds: PaloCircolareCA, Micropalo and
' PaloViteAcciaio. Each pile's data lives in arrays of g_db, indexed by m_ipa, and each handler
' acts only when m_tpa matches its pile kind. "Changing" handlers check a typed value against its
' limits and veto it through e.ConsentiModifica; "Changed" handlers write the accepted value into
' g_db. Add, remove and move buttons check a count limit before calling the g_db tc3/tm3/tv3
' routines. After a change the form is refreshed with m_DisattivaEvento set, so refilling the
' controls does not re-enter these handlers. Finally m_prc.OFAggiorna(Me) is called.
Imports OmniaIS

Partial Public Class FormTipoPalo
    Inherits Form

#Region "Palo circolare CA"
    ''' <summary>
    ''' Removes one entry from the tc2_al list: the row selected in c_circ_al_cam, or the last row
    ''' when none is selected.
    ''' </summary>
    Private Sub c_circ_al_cameli_Click(sender As Object, e As EventArgs) Handles c_circ_al_cameli.Click
        If (m_tpa <> TipoPalo.PaloCircolareCA) Then Exit Sub

        ' At least one entry must remain, so with a count of 1 the button only shows the message
        ' and changes nothing.
        If (g_db.tc2_al_nc(m_ipa) <= 1) Then
            MessageBox.Show("Raggiunto il numero minimo di campi armatura per questo palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim ir As Integer = c_circ_al_cam.GriSelRig
        ' GriSelRig below zero means no row is selected, so the last index is used instead; with 3
        ' entries that gives ir = 2.
        If (ir < 0) Then ir = g_db.tc2_al_nc(m_ipa) - 1

        g_db.tc3_al_elimina_campo(m_ipa, ir)
        ' The count is read again after the deletion, so this compares against the reduced count.
        If (ir >= g_db.tc2_al_nc(m_ipa)) Then ir = g_db.tc2_al_nc(m_ipa) - 1

        ' CtrAggiorna rewrites the controls from g_db, which raises their change events. With the
        ' flag set, every handler here exits at once, so the refresh cannot write half-updated
        ' control values back into g_db. The flag is cleared afterwards so that later user edits
        ' are handled again.
        Me.m_DisattivaEvento = True
        CtrAggiorna()
        Me.m_DisattivaEvento = False

        ' Called last, after the form's controls already show the new data.
        m_prc.OFAggiorna(Me)
    End Sub
#End Region

#Region "Palo circolare CA asta profonda"
    ''' <summary>
    ''' Combo index 1 selects Spirale; any other index, including -1 when nothing is selected, falls
    ''' back to Staffe.
    ''' </summary>
    Private Sub c_circ_at_ts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_circ_at_ts.SelectedIndexChanged
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloCircolareCA) Then Exit Sub

        Dim ip As Integer = c_circ_at_ts.SelectedIndex
        If (ip = 1) Then
            g_db.tc2_at_ts(m_ipa) = TipoStaffe.Spirale
        Else
            g_db.tc2_at_ts(m_ipa) = TipoStaffe.Staffe
        End If

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Unlike most handlers, this one does not test m_tpa. Checking the box sets the tc2_at count
    ''' to 0. Unchecking sets it to exactly 1, not to any earlier count: a pile with 4 entries,
    ''' checked and then unchecked, ends with a count of 1.
    ''' </summary>
    Private Sub c_circ_at_ac_CheckedChanged(sender As Object, e As EventArgs) Handles c_circ_at_ac.CheckedChanged
        If (Me.m_DisattivaEvento = True) Then Exit Sub

        If (c_circ_at_ac.Checked = True) Then
            g_db.tc2_at_nc(m_ipa) = 0
        Else
            g_db.tc2_at_nc(m_ipa) = 1
        End If

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Rejects only negative values, so zero is accepted here, unlike most fields in this file,
    ''' which need a value above zero.
    ''' </summary>
    Private Sub c_circ_at_lpcm_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_circ_at_lpcm.ISNumTextChanging
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloCircolareCA) Then Exit Sub

        If (e.ValoreNuovo < 0) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs only for a value the Changing handler above let through, and stores it unchanged.
    ''' </summary>
    Private Sub c_circ_at_lpcm_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_circ_at_lpcm.ISNumTextChanged
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloCircolareCA) Then Exit Sub

        g_db.tc2_at_lpcm(m_ipa) = c_circ_at_lpcm.NumValore

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Same rule as c_circ_at_lpcm: negative values are vetoed and zero is allowed.
    ''' </summary>
    Private Sub c_circ_at_lpnd_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_circ_at_lpnd.ISNumTextChanging
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloCircolareCA) Then Exit Sub

        If (e.ValoreNuovo < 0) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_circ_at_lpnd_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_circ_at_lpnd.ISNumTextChanged
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloCircolareCA) Then Exit Sub

        g_db.tc2_at_lpnd(m_ipa) = c_circ_at_lpnd.NumValore

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Checks one cell of the c_circ_at_cam grid. Columns 0 and 1 show depths as positive numbers,
    ''' but g_db keeps them negated, so each check flips the sign of the typed value. Both tests in
    ''' a column always run, and either one can veto the edit; nothing sets ConsentiModifica back to
    ''' true.
    ''' </summary>
    Private Sub c_circ_at_cam_ISGriTextChanging(sender As Object, e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_circ_at_cam.ISGriTextChanging
        If (m_DisattivaEvento = True) Then Exit Sub

        ' e is read through its ISGriIndexEventArgs type to get the column and row of the cell
        ' being edited.
        Dim ig As CtrGriStringhe.ISGriIndexEventArgs = e
        Select Case ig.ICol
            Case 0 'Z0
                ' A negative grid value would become a positive stored depth, so it is rejected.
                ' Z0 must also stay strictly above Z1 of the same row. Example: Z1 stored as -5.
                ' Typing 3 gives -3, which is above -5, so it is accepted. Typing 6 gives -6,
                ' which is at or below -5, so it is rejected.
                If (-e.ValoreNumeroNuovo > 0) Then e.ConsentiModifica = False
                If (-e.ValoreNumeroNuovo <= g_db.tc2_at_z1(m_ipa, ig.IRig)) Then
                    e.ConsentiModifica = False
                End If
            Case 1 'Z1
                ' Z1 may not go below the negated pile length and must stay strictly below Z0 of
                ' the same row. Example: tc2_lun 12 and Z0 stored as -2. Typing 15 gives -15,
                ' below -12, so it is rejected. Typing 2 gives -2, equal to Z0, so it is rejected.
                ' Typing 8 is accepted.
                If (-e.ValoreNumeroNuovo < -g_db.tc2_lun(m_ipa)) Then e.ConsentiModifica = False
                If (-e.ValoreNumeroNuovo >= g_db.tc2_at_z0(m_ipa, ig.IRig)) Then
                    e.ConsentiModifica = False
                End If
            Case 2 'PS
                ' Columns 2 and 3 only need a value strictly greater than zero.
                If (e.ValoreNumeroNuovo <= 0) Then
                    e.ConsentiModifica = False
                End If
            Case 3 'FI
                If (e.ValoreNumeroNuovo <= 0) Then
                    e.ConsentiModifica = False
                End If
        End Select
    End Sub

    Private Sub c_circ_at_cam_ISGriTextChanged(sender As Object, e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_circ_at_cam.ISGriTextChanged
        If (m_DisattivaEvento = True) Then Exit Sub

        Select Case (e.ICol)
            Case 0
                ' Stored negated, to mirror the sign flip in the validation above: a grid value of
                ' 5 becomes -5 in g_db.
                g_db.tc2_at_z0(m_ipa, e.IRig) = -c_circ_at_cam.GriValoreNumero(e.IRig, e.ICol)
            Case 1
                g_db.tc2_at_z1(m_ipa, e.IRig) = -c_circ_at_cam.GriValoreNumero(e.IRig, e.ICol)
            Case 2
                ' Columns 2 and 3 are copied as they are, with no sign change.
                g_db.tc2_at_ps(m_ipa, e.IRig) = c_circ_at_cam.GriValoreNumero(e.IRig, e.ICol)
            Case 3
                g_db.tc2_at_fi(m_ipa, e.IRig) = c_circ_at_cam.GriValoreNumero(e.IRig, e.ICol)
        End Select

        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Appends an entry to the tc2_at list, up to a maximum of 10; at 10 the button only shows the
    ''' message.
    ''' </summary>
    Private Sub c_circ_at_camagg_Click(sender As Object, e As EventArgs) Handles c_circ_at_camagg.Click
        If (m_tpa <> TipoPalo.PaloCircolareCA) Then Exit Sub

        If (g_db.tc2_at_nc(m_ipa) >= 10) Then
            MessageBox.Show("Raggiunto il numero massimo di campi armatura per questo palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        g_db.tc3_at_aggiungi_campo(m_ipa)

        Me.m_DisattivaEvento = True
        ' The first refresh rebuilds the grid so it holds the new row. GriAttivaRiga then selects
        ' that last row, at index count - 1, and the second refresh runs with the new row active.
        CtrAggiorna()
        c_circ_at_cam.GriAttivaRiga(g_db.tc2_at_nc(m_ipa) - 1)
        CtrAggiorna()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Same removal logic as for the tc2_al list, applied to tc2_at: it keeps at least one entry
    ''' and removes the selected row, or the last row when none is selected.
    ''' </summary>
    Private Sub c_circ_at_cameli_Click(sender As Object, e As EventArgs) Handles c_circ_at_cameli.Click
        If (m_tpa <> TipoPalo.PaloCircolareCA) Then Exit Sub

        If (g_db.tc2_at_nc(m_ipa) <= 1) Then
            MessageBox.Show("Raggiunto il numero minimo di campi armatura per questo palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim ir As Integer = c_circ_at_cam.GriSelRig
        If (ir < 0) Then ir = g_db.tc2_at_nc(m_ipa) - 1

        g_db.tc3_at_elimina_campo(m_ipa, ir)
        If (ir >= g_db.tc2_at_nc(m_ipa)) Then ir = g_db.tc2_at_nc(m_ipa) - 1

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

#End Region

#Region "Micropali"
    ''' <summary>
    ''' e.Nome names the region clicked on the picture; it moves keyboard focus to the matching
    ''' numeric input. Any other name is ignored.
    ''' </summary>
    Private Sub c_img_micr_ISPanMouseClick(sender As Object, e As CtrPanMappaImmagine.ISPanMouseClickEventArgs) Handles c_img_micr.ISPanMouseClick
        If (m_DisattivaEvento = True) Then Exit Sub

        Select Case (e.Nome)
            Case "L" : c_micr_l.Focus()
            Case "La" : c_micr_la.Focus()
            Case "Di" : c_micr_di.Focus()
            Case "De" : c_micr_de.Focus()
            Case "Dp" : c_micr_dp.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The length must be strictly greater than zero.
    ''' </summary>
    Private Sub c_micr_l_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_micr_l.ISNumTextChanging
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        If (e.ValoreNuovo <= 0) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_micr_l_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_micr_l.ISNumTextChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        g_db.tm2_lun(m_ipa) = c_micr_l.NumValore

        ' Besides refreshing the controls, geometry changes redraw the drawing with
        ' CtrDisegnaCad(True) and repaint the c_lsttpa list.
        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' tm2_din must stay strictly between zero and tm2_des. Example: with tm2_des 0.2, the value
    ''' 0.15 is accepted, while 0.2 and 0 are rejected.
    ''' </summary>
    Private Sub c_micr_di_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_micr_di.ISNumTextChanging
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        If (e.ValoreNuovo <= 0) OrElse (e.ValoreNuovo >= g_db.tm2_des(m_ipa)) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_micr_di_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_micr_di.ISNumTextChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        g_db.tm2_din(m_ipa) = c_micr_di.NumValore

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' tm2_des must stay strictly between tm2_din and tm2_dpr, which keeps the order din &lt; des
    ''' &lt; dpr. Example: din 0.1 and dpr 0.3; 0.1 is rejected, 0.25 is accepted and 0.3 is
    ''' rejected.
    ''' </summary>
    Private Sub c_micr_de_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_micr_de.ISNumTextChanging
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        If (e.ValoreNuovo <= g_db.tm2_din(m_ipa)) OrElse (e.ValoreNuovo >= g_db.tm2_dpr(m_ipa)) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_micr_de_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_micr_de.ISNumTextChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        g_db.tm2_des(m_ipa) = c_micr_de.NumValore

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_micr_dp_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_micr_dp.ISNumTextChanging
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        ' Only a lower limit applies: tm2_dpr must be strictly greater than tm2_des, with no upper
        ' limit.
        If (e.ValoreNuovo <= g_db.tm2_des(m_ipa)) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_micr_dp_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_micr_dp.ISNumTextChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        g_db.tm2_dpr(m_ipa) = c_micr_dp.NumValore

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_micr_acc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_micr_acc.SelectedIndexChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        ' The raw combo index is stored, so the order of the items in c_micr_acc decides the
        ' stored value; the same holds for c_micr_cls below.
        g_db.tm2_acc(m_ipa) = c_micr_acc.SelectedIndex

        Me.m_DisattivaEvento = True
        Me.CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_micr_cls_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_micr_cls.SelectedIndexChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        g_db.tm2_cls(m_ipa) = c_micr_cls.SelectedIndex

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_micr_tinr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_micr_tinr.SelectedIndexChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        ' Index 1, 2 or 3 maps to DebolePressione, IniezioneIGU or IniezioneIRS. Index 0, and -1
        ' when nothing is selected, fall back to ColaturaAGravita.
        Select Case c_micr_tinr.SelectedIndex
            Case 1 : g_db.tm2_tinr(m_ipa) = TipoIniezioneMicropalo.DebolePressione
            Case 2 : g_db.tm2_tinr(m_ipa) = TipoIniezioneMicropalo.IniezioneIGU
            Case 3 : g_db.tm2_tinr(m_ipa) = TipoIniezioneMicropalo.IniezioneIRS
            Case Else : g_db.tm2_tinr(m_ipa) = TipoIniezioneMicropalo.ColaturaAGravita
        End Select

        ' This change refreshes only the controls, with no drawing or list repaint.
        Me.m_DisattivaEvento = True
        CtrAggiorna()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Only column 0 (H) is validated, and it must be strictly positive; column 1 is a choice from
    ''' a list and needs no check.
    ''' </summary>
    Private Sub c_micr_tri_ISGriTextChanging(sender As Object, e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_micr_tri.ISGriTextChanging
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        Dim ig As CtrGriStringhe.ISGriIndexEventArgs = e
        Select Case ig.ICol
            Case 0 'H
                If (e.ValoreNumeroNuovo <= 0) Then
                    e.ConsentiModifica = False
                    Exit Sub
                End If
        End Select
    End Sub

    Private Sub c_micr_tri_ISGriTextChanged(sender As Object, e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_micr_tri.ISGriTextChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        Select Case e.ICol
            Case 0 'H
                g_db.tm2_trih(m_ipa, e.IRig) = c_micr_tri.GriValoreNumero(e.IRig, e.ICol)
            Case 1 'Tipo
                ' Uses the same index-to-enum mapping as c_micr_tinr, applied to the chosen row
                ' only.
                Select Case c_micr_tri.GriValoreIndice(e.IRig, e.ICol)
                    Case 1 : g_db.tm2_trit(m_ipa, e.IRig) = TipoIniezioneMicropalo.DebolePressione
                    Case 2 : g_db.tm2_trit(m_ipa, e.IRig) = TipoIniezioneMicropalo.IniezioneIGU
                    Case 3 : g_db.tm2_trit(m_ipa, e.IRig) = TipoIniezioneMicropalo.IniezioneIRS
                    Case Else : g_db.tm2_trit(m_ipa, e.IRig) = TipoIniezioneMicropalo.ColaturaAGravita
                End Select
        End Select

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' A change of row selection only redraws the highlight of the selected row. It writes nothing
    ''' to g_db and does not call OFAggiorna.
    ''' </summary>
    Private Sub c_micr_tri_ISGriSelectedIndexChanged(sender As Object, e As CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles c_micr_tri.ISGriSelectedIndexChanged
        If (m_DisattivaEvento = True) Then Exit Sub

        Me.m_DisattivaEvento = True
        CtrDisegnaCadAggiungiEvidenziaMicTra(True)
        Me.m_DisattivaEvento = False
    End Sub

    Private Sub c_micr_tri_agg_Click(sender As Object, e As EventArgs) Handles c_micr_tri_agg.Click
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        ' At most 10 rows are allowed, as with the reinforcement lists.
        If (g_db.tm2_ntri(m_ipa) >= 10) Then
            MessageBox.Show("Raggiunto il numero massimo di tratti iniettati per questo palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        g_db.tm3_aggiungi_tratto(m_ipa)

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        ' The new row is assumed to be last, so it is activated at index count - 1 before the
        ' second refresh.
        c_micr_tri.GriAttivaRiga(g_db.tm2_ntri(m_ipa) - 1)
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_micr_tri_eli_Click(sender As Object, e As EventArgs) Handles c_micr_tri_eli.Click
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        ' Unlike the reinforcement lists, this list may be emptied. The guard only stops removal
        ' when no rows are left, so the index passed on is never negative. With 1 row and no
        ' selection, ir is 0.
        If (g_db.tm2_ntri(m_ipa) <= 0) Then
            MessageBox.Show("Raggiunto il numero minimo di tratti iniettati per questo palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim ir As Integer = c_micr_tri.GriSelRig
        If (ir < 0) Then ir = g_db.tm2_ntri(m_ipa) - 1

        g_db.tm3_elimina_tratto(m_ipa, ir)
        If (ir >= g_db.tm2_ntri(m_ipa)) Then ir = g_db.tm2_ntri(m_ipa) - 1

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_micr_la_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_micr_la.ISNumTextChanging
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        ' tm2_lta may be zero but must stay strictly below tm2_lun. Example: with a length of 10,
        ' the values 0 and 9.99 are accepted and 10 is rejected.
        If (e.ValoreNuovo < 0) OrElse (e.ValoreNuovo >= g_db.tm2_lun(m_ipa)) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_micr_la_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_micr_la.ISNumTextChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        g_db.tm2_lta(m_ipa) = c_micr_la.NumValore

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_micr_taf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_micr_taf.SelectedIndexChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        ' Index 1 to 4 maps to Barre, BarreSaldate, PiastraCircolare and PiastraQuadrata. Any
        ' other index stores Aderenza.
        Select Case c_micr_taf.SelectedIndex
            Case 1 : g_db.tm2_taf(m_ipa) = TipoAncoraggioFondazione.Barre
            Case 2 : g_db.tm2_taf(m_ipa) = TipoAncoraggioFondazione.BarreSaldate
            Case 3 : g_db.tm2_taf(m_ipa) = TipoAncoraggioFondazione.PiastraCircolare
            Case 4 : g_db.tm2_taf(m_ipa) = TipoAncoraggioFondazione.PiastraQuadrata
            Case Else : g_db.tm2_taf(m_ipa) = TipoAncoraggioFondazione.Aderenza
        End Select

        Me.m_DisattivaEvento = True
        Me.CtrAggiorna()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_micr_prmi_ValueChanged(sender As Object, e As EventArgs) Handles c_micr_prmi.ValueChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        ' In Visual Basic, "/" is floating-point division even for whole numbers, so a control
        ' value of 35 is stored as 0.35 and not truncated to 0.
        g_db.tm2_prmi(m_ipa) = c_micr_prmi.Value / 100

        Me.m_DisattivaEvento = True
        ' The tooltip shows the control value as a percentage, for example "35 [%]".
        c_tip.SetToolTip(c_micr_prmi, String.Format("{0} [%]", c_micr_prmi.Value))
        CtrAggiorna()
        ' The drawing call here passes False, and c_lsttpa is not repainted, unlike the geometry
        ' handlers.
        CtrDisegnaCad(False)
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_micr_prme_ValueChanged(sender As Object, e As EventArgs) Handles c_micr_prme.ValueChanged
        If (m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.Micropalo) Then Exit Sub

        ' Same percent-to-fraction conversion as c_micr_prmi: a value of 20 is stored as 0.2.
        g_db.tm2_prme(m_ipa) = c_micr_prme.Value / 100

        Me.m_DisattivaEvento = True
        c_tip.SetToolTip(c_micr_prme, String.Format("{0} [%]", c_micr_prme.Value))
        CtrAggiorna()
        CtrDisegnaCad(False)
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

#End Region

#Region "Palo a vite in acciaio"
    ''' <summary>
    ''' A change of selected segment writes nothing. It refreshes the fields that show the segment
    ''' and highlights it in the drawing.
    ''' </summary>
    Private Sub c_vite_con_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_vite_con.SelectedIndexChanged
        If (Me.m_DisattivaEvento = True) Then Exit Sub

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCadAggiungiEvidenziaVitCon(True)
        Me.m_DisattivaEvento = False
    End Sub

    Private Sub c_vite_con_agg_Click(sender As Object, e As EventArgs) Handles c_vite_con_agg.Click
        If (m_tpa <> TipoPalo.PaloViteAcciaio) Then Exit Sub

        ' At most 20 segments are allowed; the new one is created with the value 400.0 passed to
        ' tv3_aggiungi_concio.
        If (g_db.tv2_connro(m_ipa) >= 20) Then
            MessageBox.Show("Raggiunto il numero massimo di conci per il palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        g_db.tv3_aggiungi_concio(m_ipa, 400.0)

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        ' The selection moves to the newly appended last segment before the second refresh, so the
        ' fields then show that segment.
        c_vite_con.SelectedIndex = g_db.tv2_connro(m_ipa) - 1
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_vite_con_eli_Click(sender As Object, e As EventArgs) Handles c_vite_con_eli.Click
        If (m_tpa <> TipoPalo.PaloViteAcciaio) Then Exit Sub

        ' At least one segment must remain; otherwise the selected segment is removed, or the last
        ' one when none is selected.
        If (g_db.tv2_connro(m_ipa) <= 1) Then
            MessageBox.Show("Raggiunto il numero minimo di conci per questo palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim ir As Integer = c_vite_con.SelectedIndex
        If (ir < 0) Then ir = g_db.tv2_connro(m_ipa) - 1

        g_db.tv3_elimina_concio(m_ipa, ir)
        ' The index is limited to the new last position, so the selection stays valid. Example:
        ' with 3 segments, removing index 2 leaves 2 segments, and ir becomes 1.
        If (ir >= g_db.tv2_connro(m_ipa)) Then ir = g_db.tv2_connro(m_ipa) - 1

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        c_vite_con.SelectedIndex = ir
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_vite_con_su_Click(sender As Object, e As EventArgs) Handles c_vite_con_su.Click
        If (m_tpa <> TipoPalo.PaloViteAcciaio) Then Exit Sub
        If (g_db.tv2_connro(m_ipa) <= 1) Then Exit Sub

        Dim ir As Integer = c_vite_con.SelectedIndex
        ' ir <= 0 covers both "nothing selected" (-1) and the first segment, which cannot move up.
        If (ir <= 0) Then Exit Sub

        ' After the swap, the selection follows the moved segment to its new index.
        g_db.tv3_scambia_conci(m_ipa, ir, ir - 1)
        ir -= 1

        Me.m_DisattivaEvento = True
        c_vite_con.SelectedIndex = ir
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_vite_con_giu_Click(sender As Object, e As EventArgs) Handles c_vite_con_giu.Click
        If (m_tpa <> TipoPalo.PaloViteAcciaio) Then Exit Sub
        If (g_db.tv2_connro(m_ipa) <= 1) Then Exit Sub

        Dim ir As Integer = c_vite_con.SelectedIndex
        If (ir < 0) Then Exit Sub
        ' The last segment cannot move down. Example: with 4 segments, ir 3 exits here, while ir 1
        ' swaps with 2 and selects 2.
        If (ir >= g_db.tv2_connro(m_ipa) - 1) Then Exit Sub

        g_db.tv3_scambia_conci(m_ipa, ir, ir + 1)
        ir += 1

        Me.m_DisattivaEvento = True
        c_vite_con.SelectedIndex = ir
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Each segment field below applies to the segment selected in c_vite_con. With no selection,
    ''' no check is made and nothing is stored.
    ''' </summary>
    Private Sub c_vite_conh_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_vite_conh.ISNumTextChanging
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloViteAcciaio) Then Exit Sub

        Dim ir As Integer = c_vite_con.SelectedIndex
        If (ir < 0) Then Exit Sub

        ' The height must be strictly positive.
        If (e.ValoreNuovo <= 0) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_vite_conh_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_vite_conh.ISNumTextChanged
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloViteAcciaio) Then Exit Sub

        Dim ir As Integer = c_vite_con.SelectedIndex
        If (ir < 0) Then Exit Sub

        g_db.tv2_conh(m_ipa, ir) = c_vite_conh.NumValore

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_vite_condi_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_vite_condi.ISNumTextChanging
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloViteAcciaio) Then Exit Sub

        Dim ir As Integer = c_vite_con.SelectedIndex
        If (ir < 0) Then Exit Sub

        ' tv2_condi must be strictly positive and strictly less than tv2_conde of the same
        ' segment.
        If (e.ValoreNuovo <= 0) OrElse (e.ValoreNuovo >= g_db.tv2_conde(m_ipa, ir)) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_vite_condi_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_vite_condi.ISNumTextChanged
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloViteAcciaio) Then Exit Sub

        Dim ir As Integer = c_vite_con.SelectedIndex
        If (ir < 0) Then Exit Sub

        g_db.tv2_condi(m_ipa, ir) = c_vite_condi.NumValore

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_vite_conde_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_vite_conde.ISNumTextChanging
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloViteAcciaio) Then Exit Sub

        Dim ir As Integer = c_vite_con.SelectedIndex
        If (ir < 0) Then Exit Sub

        ' tv2_conde must be strictly above tv2_condi and may equal tv2_conds, but not exceed it.
        ' Example: condi 50 and conds 100; 100 is accepted, 101 is rejected and 50 is rejected.
        If (e.ValoreNuovo <= g_db.tv2_condi(m_ipa, ir)) OrElse (e.ValoreNuovo > g_db.tv2_conds(m_ipa, ir)) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_vite_conde_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_vite_conde.ISNumTextChanged
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloViteAcciaio) Then Exit Sub

        Dim ir As Integer = c_vite_con.SelectedIndex
        If (ir < 0) Then Exit Sub

        g_db.tv2_conde(m_ipa, ir) = c_vite_conde.NumValore

        Me.m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        Me.m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_vite_conds_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_vite_conds.ISNumTextChanging
        If (Me.m_DisattivaEvento = True) Then Exit Sub
        If (m_tpa <> TipoPalo.PaloViteAcciaio) Then Exit Sub

        Dim ir As Integer = c_vite_con.SelectedIndex
        If (ir < 0) Then Exit Sub

        ' tv2_conds may equal tv2_conde but not fall below it, matching the upper limit checked
        ' for tv2_conde.
        If (e.ValoreNuovo < g_db.tv2_conde(m_ipa, ir)) Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

#End Region

End Class
