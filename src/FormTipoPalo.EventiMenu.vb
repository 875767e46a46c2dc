' Event handlers for the pile-type form, which route user edits, list and button actions, CAD
' mouse input and menu commands into the g_db tables. Each handler works on the pile chosen by the
' shared pair m_tpa (type) and m_ipa (index within that type). The shared flag m_DisattivaEvento
' is set to True while the handlers refresh controls (CtrAggiorna, CtrAggiornaLista,
' CtrSelezionaTipo, CtrDisegnaCad), so that changes made in code do not re-enter these handlers;
' it is reset afterwards. Where the data changed, m_prc.OFAggiorna(Me) is called last, after the
' flag has been cleared. When the command queue c_cmd_coda holds a command, CAD clicks go to it,
' CAD moves and keys in the input box are always passed to it, and its IsCmdEseguito and
' IsCmdRichiesta events refresh the form and the input bar.
Option Strict Off
Option Explicit On

Imports OmniaIS
Imports OmniaIS.AppComandiStandard

Partial Public Class FormTipoPalo
    Inherits System.Windows.Forms.Form

    'variabili locali.

#Region "GENERICO"

    ''' <summary>
    ''' Stores an edited value of the selected generic pile in g_db.tg2_at_lpnd. The column is m_ipa
    ''' and the row is the one selected in c_gene_con, so an edit made with no row selected
    ''' (SelectedIndex -1) is dropped.
    ''' </summary>
    Private Sub c_gene_at_lpnd_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_gene_at_lpnd.ISNumTextChanged
        If m_DisattivaEvento = True Then Exit Sub
        ' The tg2_ tables are only written for generic piles, so an edit on any other pile type is
        ' ignored.
        If m_tpa <> TipoPalo.PaloGenerico Then Exit Sub
        Dim indre As Integer                                                            'indice del risultato
        indre = c_gene_con.SelectedIndex                                                'trova l'indice selezionato
        If indre < 0 Then Exit Sub                                                      'controllo sull'indice
        g_db.tg2_at_lpnd(m_ipa, indre) = c_gene_at_lpnd.NumValore                       'copia nel data base la nuova lunghezza
        ' Refresh runs with events disabled, because CtrAggiorna rewrites the numeric controls and
        ' would otherwise fire this handler again with the same value.
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        ' The owner is told about the change only after the flag is cleared, so its own updates
        ' are not silenced.
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Validation before the change: a negative new value is refused by clearing ConsentiModifica,
    ''' while zero is accepted, e.g. -0.5 is rejected and 0 is kept. With no row selected the check
    ''' is not reached, but the matching Changed handler also exits without storing anything.
    ''' </summary>
    Private Sub c_lpcm_at_lpcm_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_gene_at_lpcm.ISNumTextChanging
        If m_DisattivaEvento = True Then Exit Sub
        If m_tpa <> TipoPalo.PaloGenerico Then Exit Sub
        Dim indre As Integer                                                            'indice del risultato
        indre = c_gene_con.SelectedIndex                                                'trova l'indice selezionato
        If indre < 0 Then Exit Sub                                                      'controllo sull'indice
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Same flow as the length handler above, but writes into g_db.tg2_at_lpcm for the selected
    ''' pile and row, then refreshes with events disabled and notifies the owner.
    ''' </summary>
    Private Sub c_lpcm_at_lpcm_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_gene_at_lpcm.ISNumTextChanged
        If m_DisattivaEvento = True Then Exit Sub
        If m_tpa <> TipoPalo.PaloGenerico Then Exit Sub
        Dim indre As Integer                                                            'indice del risultato
        indre = c_gene_con.SelectedIndex                                                'trova l'indice selezionato
        If indre < 0 Then Exit Sub                                                      'controllo sull'indice
        g_db.tg2_at_lpcm(m_ipa, indre) = c_gene_at_lpcm.NumValore                       'copia nel data base la nuova lunghezza
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Refuses negative values for c_gene_at_ps before they are accepted, with the same type and
    ''' row checks as the other Changing handlers.
    ''' </summary>
    Private Sub c_lpcm_at_ps_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_gene_at_ps.ISNumTextChanging
        If m_DisattivaEvento = True Then Exit Sub
        If m_tpa <> TipoPalo.PaloGenerico Then Exit Sub
        Dim indre As Integer                                                            'indice del risultato
        indre = c_gene_con.SelectedIndex                                                'trova l'indice selezionato
        If indre < 0 Then Exit Sub                                                      'controllo sull'indice
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Writes the accepted c_gene_at_ps value into g_db.tg2_at_ps at (m_ipa, selected row), then
    ''' follows the usual refresh and notify order.
    ''' </summary>
    Private Sub c_lpcm_at_ps_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_gene_at_ps.ISNumTextChanged
        If m_DisattivaEvento = True Then Exit Sub
        If m_tpa <> TipoPalo.PaloGenerico Then Exit Sub
        Dim indre As Integer                                                            'indice del risultato
        indre = c_gene_con.SelectedIndex                                                'trova l'indice selezionato
        If indre < 0 Then Exit Sub                                                      'controllo sull'indice
        g_db.tg2_at_ps(m_ipa, indre) = c_gene_at_ps.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Refuses negative values for c_gene_at_fi, so values reaching the Changed handler below are
    ''' zero or positive.
    ''' </summary>
    Private Sub c_lpcm_at_fi_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles c_gene_at_fi.ISNumTextChanging
        If m_DisattivaEvento = True Then Exit Sub
        If m_tpa <> TipoPalo.PaloGenerico Then Exit Sub
        Dim indre As Integer                                                            'indice del risultato
        indre = c_gene_con.SelectedIndex                                                'trova l'indice selezionato
        If indre < 0 Then Exit Sub                                                      'controllo sull'indice
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Writes the accepted c_gene_at_fi value into g_db.tg2_at_fi at (m_ipa, selected row), then
    ''' refreshes and notifies like the other Changed handlers.
    ''' </summary>
    Private Sub c_lpcm_at_fi_ISNumTextChanged(sender As Object, e As EventArgs) Handles c_gene_at_fi.ISNumTextChanged
        If m_DisattivaEvento = True Then Exit Sub
        If m_tpa <> TipoPalo.PaloGenerico Then Exit Sub
        Dim indre As Integer                                                            'indice del risultato
        indre = c_gene_con.SelectedIndex                                                'trova l'indice selezionato
        If indre < 0 Then Exit Sub                                                      'controllo sull'indice
        g_db.tg2_at_fi(m_ipa, indre) = c_gene_at_fi.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

#End Region

#Region "CAD"

    'gestione doppio click nel cad
    Private Sub c_cad_ISCadMouseClick(sender As Object, e As CtrMiniCad.ISCadMouseEventArgs) Handles c_cad.ISCadMouseClick
        If m_DisattivaEvento = True Then Exit Sub                                       'esce se disattivato
        ' While a command is in the queue, the click belongs to that command and no node move is
        ' started.
        If c_cmd_coda.Numero > 0 Then c_cmd_coda.DatiCadMouseClick(sender, e) : Exit Sub 'se comanno attivo passa il controllo esce
        If g_dp.DemoAttiva = True Then Exit Sub                                         'versione demo esce
        Dim pu As G2dPunto                                                              'punto
        ' CadNodiBlocca locks the nodes under the cursor and returns the point to start from.
        ' CadNodiBloccati then tells whether anything was caught.
        pu = c_cad.CadNodiBlocca(e.PuntoReale)                                          'blocca i nodi sotto il mirino e cerca il punto
        If c_cad.CadNodiBloccati <= 0 Then Exit Sub                                     'controllo sul numero
        ' The move command starts from the returned point, so later mouse moves are measured from
        ' there.
        c_cmd_coda.Avvia(New CadSpostaNodi(c_cad, pu.x, pu.y))
    End Sub

    'gestione movimento del mouse sul cad
    Private Sub c_cad_ISCadMouseMove(sender As Object, e As CtrMiniCad.ISCadMouseEventArgs) Handles c_cad.ISCadMouseMove
        If m_DisattivaEvento = True Then Exit Sub                                       'esce se disattivato
        ' The status bar shows the snapped point (TrappolaPuntoReale), so it matches what the grid
        ' capture would use, not the raw cursor position.
        c_status_xy.Text = WinCtr.info_mouse_sez_(e.TrappolaPuntoReale)
        ' The move is passed on even when no command is in the queue.
        c_cmd_coda.DatiCadMouseMove(sender, e)
    End Sub

    'gestione uscita mouse dal cad
    Private Sub c_cad_MouseLeave(sender As Object, e As EventArgs) Handles c_cad.MouseLeave
        If m_DisattivaEvento = True Then Exit Sub                                       'esce se disattivato
        ' Clears the coordinates so stale values are not left shown once the cursor is off the
        ' drawing.
        c_status_xy.Text = String.Empty
    End Sub

#End Region

#Region "FORMS PARTIALI"

    ''' <summary>
    ''' The tab control and the type combo both send their own SelectedIndex to CtrTipoSelezionato.
    ''' </summary>
    Private Sub c_tab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_tab.SelectedIndexChanged
        If m_DisattivaEvento = True Then Exit Sub
        CtrTipoSelezionato(c_tab.SelectedIndex)
    End Sub

    Private Sub c_cb_tipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_cb_tipo.SelectedIndexChanged
        If m_DisattivaEvento = True Then Exit Sub
        CtrTipoSelezionato(c_cb_tipo.SelectedIndex)
    End Sub

#End Region

#Region "CONTROLLI LISTA TIPI PALO"

    'gestione cambio di selezione indice
    Private Sub c_lsttpa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles c_lsttpa.SelectedIndexChanged
        If m_DisattivaEvento = True Then Exit Sub
        ' tp3_indice_parziale receives the list position together with m_tpa and m_ipa. The
        ' refresh calls that follow read the pile selection from those two fields.
        g_db.tp3_indice_parziale(c_lsttpa.SelectedIndex, m_tpa, m_ipa)                  'trova il tipo e l'indice del palo
        m_DisattivaEvento = True
        ' Order matters: the type is selected first, then the controls are filled, then the CAD
        ' view is redrawn, all with events disabled.
        CtrSelezionaTipo()                                                              'seleziona la tipologia del palo
        CtrAggiorna()
        CtrDisegnaCad(True)
        m_DisattivaEvento = False
    End Sub

    'gestione ridisegno contenuto lista
    Private Sub c_lsttpa_DrawItem(sender As Object, e As DrawItemEventArgs) Handles c_lsttpa.DrawItem
        ' Items are owner-drawn from g_db data by WinCtr.tpa_drawitem.
        WinCtr.tpa_drawitem(g_db, sender, e)
    End Sub

    'gestione ridisegno lista
    Private Sub c_lsttpa_Resize(sender As Object, e As EventArgs) Handles c_lsttpa.Resize
        ' The whole list is repainted on resize because owner-drawn items are laid out on the
        ' current width.
        c_lsttpa.Invalidate()
    End Sub

    'gestione movimento del mouse sulla lista x effettuare drag
    Private Sub c_lsttpa_MouseMove(sender As Object, e As MouseEventArgs) Handles c_lsttpa.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub                    'esce se non premuto il bottone sinistro
        If c_lsttpa.SelectedIndex < 0 Then Exit Sub                                     'controllo sull'esistenza di un elemento selezionato
        ' A drag starts only when the left button is held, an item is selected and the pointer has
        ' left the list's client area. Moving inside the list therefore keeps normal selection
        ' behaviour.
        If c_lsttpa.ClientRectangle.Contains(e.X, e.Y) Then Exit Sub
        Dim dati_drag As New DataObject                                                 'dati x eseguire il drag
        ' The payload is stored under the PrxLstPalo type, so a drop target asks for that type to
        ' get the dragged item back.
        dati_drag.SetData(GetType(PrxLstPalo), c_lsttpa.SelectedItem)                   'imposta i dati come tipo palo
        Dim dati_effe As DragDropEffects                                                'effetti del drag
        dati_effe = DragDropEffects.Copy
        dati_effe = c_lsttpa.DoDragDrop(dati_drag, dati_effe)                           'esegui il drag
    End Sub

#End Region

#Region "EVENTI PULSANTI"

    'gestione aggiunta palo
    Private Sub c_bt_agg_Click(sender As Object, ByVal e As EventArgs) Handles c_bt_agg.Click
        Dim tpa As TipoPalo                                                             'tipo del palo

        If g_dp.DemoAttiva = True Then                                                  'versione demo
            MessageBox.Show("Operazione non eseguibile in modalità DEMO.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Maps the combo position to a pile type: 0 circular reinforced-concrete, 1 micropile, 2
        ' steel screw, 3 generic.
        Select Case c_cb_tipo.SelectedIndex
            Case 0 : tpa = TipoPalo.PaloCircolareCA
            Case 1 : tpa = TipoPalo.Micropalo
            Case 2 : tpa = TipoPalo.PaloViteAcciaio
            Case 3 : tpa = TipoPalo.PaloGenerico
        End Select
        ' AndAlso binds tighter than OrElse, so each line is one type/count pair. Each type is
        ' capped at 10 entries: e.g. adding a micropile when tm2_nro is 10 is refused, while with
        ' 9 it goes on to become the tenth.
        If tpa = TipoPalo.PaloCircolareCA AndAlso g_db.tc2_nro >= 10 OrElse _
            tpa = TipoPalo.Micropalo AndAlso g_db.tm2_nro >= 10 OrElse _
            tpa = TipoPalo.PaloViteAcciaio AndAlso g_db.tv2_nro >= 10 OrElse _
            tpa = TipoPalo.PaloGenerico AndAlso g_db.tg2_nro >= 10 Then
            MessageBox.Show("Raggiunto il numero massimo di tipologie di palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The new pile is appended, so its index is the new count minus one, e.g. 3 existing piles
        ' give count 4 and m_ipa 3.
        g_db.tp3_aggiungi_palo(tpa)
        m_tpa = tpa
        m_ipa = g_db.tp3_nro_(tpa) - 1

        m_DisattivaEvento = True                                                        'attivo disattivazione eventi
        ' The list is rebuilt before the type is selected and the controls are refreshed, so the
        ' new entry exists when it is selected.
        CtrAggiornaLista()
        CtrSelezionaTipo()
        CtrAggiorna()
        CtrDisegnaCad(True)
        ' Forces the owner-drawn list to repaint with the new entry.
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
    End Sub

    'gestione duplica palo
    Private Sub c_bt_dup_Click(sender As Object, ByVal e As EventArgs) Handles c_bt_dup.Click
        If g_dp.DemoAttiva = True Then                                                  'versione demo
            MessageBox.Show("Operazione non eseguibile in modalità DEMO.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Same per-type cap of 10 as for adding, checked against the type being duplicated.
        If m_tpa = TipoPalo.PaloCircolareCA AndAlso g_db.tc2_nro >= 10 OrElse _
            m_tpa = TipoPalo.Micropalo AndAlso g_db.tm2_nro >= 10 OrElse _
            m_tpa = TipoPalo.PaloViteAcciaio AndAlso g_db.tv2_nro >= 10 OrElse _
            m_tpa = TipoPalo.PaloGenerico AndAlso g_db.tg2_nro >= 10 Then
            MessageBox.Show("Raggiunto il numero massimo di tipologie di palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The duplicate's index returned by tp3_duplica_palo_ becomes the current selection. A
        ' negative m_ipa skips duplication but still refreshes.
        If m_ipa >= 0 Then m_ipa = g_db.tp3_duplica_palo_(m_tpa, m_ipa)                  'esegui la duplicazione

        m_DisattivaEvento = True                                                        'attivo disattivazione eventi
        CtrAggiornaLista()
        CtrSelezionaTipo()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
    End Sub

    'gestione eliminazione palo
    Private Sub c_bt_eli_Click(sender As Object, ByVal e As EventArgs) Handles c_bt_eli.Click
        If g_dp.DemoAttiva = True Then                                                  'versione demo
            MessageBox.Show("Operazione non eseguibile in modalità DEMO.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' At least one pile of each type must remain, so a type with a single entry cannot lose
        ' it.
        If g_db.tp3_nro_(m_tpa) <= 1 Then                                               'controlla il numero minimo di pali
            MessageBox.Show("Raggiunto il numero minimo di pali per questa tipologia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' A pile still used by the project is deleted only after the user confirms.
        If g_db.pm3_tipopalo_utilizzato_(m_tpa, m_ipa) = True Then                      'palo usato
            If MessageBox.Show("Attenzione: il palo è utilizzato dal progetto. Eliminarlo comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        End If

        g_db.db3_elimina_tipopalo(m_tpa, m_ipa)                                         'elimina il palo dalla lista
        ' Keeps the index in range after removal: with 3 piles, deleting index 2 leaves count 2
        ' and moves m_ipa to 1, while deleting index 0 keeps m_ipa at 0.
        If m_ipa >= g_db.tp3_nro_(m_tpa) Then m_ipa = g_db.tp3_nro_(m_tpa) - 1          'sistema indice
        ' Guards the index from going negative if the count comes back as zero.
        If m_ipa < 0 Then m_ipa = 0                                                     'sistema indice

        m_DisattivaEvento = True                                                        'attivo disattivazione eventi
        CtrAggiornaLista()
        CtrSelezionaTipo()
        CtrAggiorna()
        CtrDisegnaCad(True)
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    'gestione svuotamento lista
    Private Sub c_bt_svu_Click(sender As Object, ByVal e As EventArgs) Handles c_bt_svu.Click
        If g_dp.DemoAttiva = True Then                                                  'versione demo
            MessageBox.Show("Operazione non eseguibile in modalità DEMO.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Asks for confirmation before emptying; answering No leaves the data untouched.
        If MessageBox.Show("Eliminare tutte le tipologie di palo?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then Exit Sub
        ' m_tpa and m_ipa are not changed here; the refresh calls below run with whatever values
        ' they held.
        g_db.db3_svuota_tipipalo()

        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrSelezionaTipo()
        CtrAggiorna()
        CtrDisegnaCad(True)
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

#End Region

#Region "EVENTI MENU STRUMENTI"

    'gestione apertura menu
    Private Sub m_stru_DropDownOpening(sender As Object, e As EventArgs) Handles m_stru.DropDownOpening
        ' Undo items are enabled only while the command queue holds at least one command, so they
        ' never act on an empty queue.
        If c_cmd_coda.Numero > 0 Then
            m_stru_cmdannult.Enabled = True
            m_stru_cmdanntut.Enabled = True
        Else
            m_stru_cmdannult.Enabled = False
            m_stru_cmdanntut.Enabled = False
        End If
    End Sub

    'gestione esegui calcolo pali
    Private Sub m_stru_calcola_Click(sender As Object, e As EventArgs) Handles m_stru_calcola.Click
        ' Menu item and toolbar button share one handler, so both run the same calculation.
        c_tool_calcola_Click(sender, e)
    End Sub

    Private Sub c_tool_calcola_Click(sender As Object, e As EventArgs) Handles c_tool_calcola.Click
        ' Runs the calculation through the owner object m_prc, passing False.
        m_prc.ProgEseguiCalcolo(False)
    End Sub

    'gestione esegui chiusura
    Private Sub m_stru_esci_Click(sender As Object, e As EventArgs) Handles m_stru_esci.Click
        c_tool_esci_Click(sender, e)
    End Sub

    Private Sub c_tool_esci_Click(sender As Object, e As EventArgs) Handles c_tool_esci.Click
        ' Close goes through the normal form closing sequence.
        Me.Close()
    End Sub

    'gestione comando annulla
    Private Sub m_stru_cmdannult_Click(sender As System.Object, e As System.EventArgs) Handles m_stru_cmdannult.Click
        If c_cmd_coda.Numero <= 0 Then Exit Sub
        ' Closes or cancels only the last queued command, passing True.
        c_cmd_coda.ChiudiOAnnulla(True)
    End Sub

    'gestione comando annulla tutto
    Private Sub m_stru_cmdanntut_Click(sender As System.Object, e As System.EventArgs) Handles m_stru_cmdanntut.Click
        If c_cmd_coda.Numero <= 0 Then Exit Sub
        ' Cancels every queued command, passing True.
        c_cmd_coda.AnnullaTutto(True)
    End Sub

    'gestione comando elimina duplicati
    Private Sub m_pal_elidop_Click(sender As Object, e As EventArgs) Handles m_pal_elidop.Click
        c_tool_elidop_Click(sender, e)
    End Sub

    Private Sub c_tool_elidop_Click(sender As Object, e As EventArgs) Handles c_tool_elidop.Click
        ' Both the menu item and the toolbar button end up here, so one guard covers both.
        If m_DisattivaEvento = True Then Exit Sub
        g_db.db3_elimina_tipipalo_duplicati()
        ' Removing duplicates can shrink the current type's list, so the index is clamped to the
        ' last entry. If the count drops to zero, this gives -1 and the next line raises it to 0.
        If m_ipa >= g_db.tp3_nro_(m_tpa) Then m_ipa = g_db.tp3_nro_(m_tpa) - 1
        If m_ipa < 0 Then m_ipa = 0

        m_DisattivaEvento = True                                                        'attivo disattivazione eventi
        ' Same refresh sequence as after a delete, so list, selection, controls and drawing are
        ' rebuilt from the reduced tables.
        CtrAggiornaLista()
        CtrSelezionaTipo()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    'gestione comando elimina inutilizzati
    Private Sub m_pal_elinut_Click(sender As Object, e As EventArgs) Handles m_pal_elinut.Click
        c_tool_elinut_Click(sender, e)
    End Sub

    Private Sub c_tool_elinut_Click(sender As Object, e As EventArgs) Handles c_tool_elinut.Click
        If m_DisattivaEvento = True Then Exit Sub
        ' Unused pile types are removed, which can also shrink the list.
        g_db.db3_elimina_tipipalo_inutilizzati()
        ' Same clamping as above: first to count minus one, then to no less than zero.
        If m_ipa >= g_db.tp3_nro_(m_tpa) Then m_ipa = g_db.tp3_nro_(m_tpa) - 1
        If m_ipa < 0 Then m_ipa = 0

        m_DisattivaEvento = True                                                        'attivo disattivazione eventi
        CtrAggiornaLista()
        CtrSelezionaTipo()
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    'gestione comando assegna tutto
    Private Sub m_pal_asstut_Click(sender As Object, e As EventArgs) Handles m_pal_asstut.Click
        Dim i As Integer                                                                'contatore punti
        ' Nothing is assigned unless a real type and index are selected.
        If m_tpa = TipoPalo.Nessuno Then Exit Sub                                       'esce se tipo non valido
        If m_ipa < 0 Then Exit Sub                                                      'controllo sull'indice
        If MessageBox.Show("Assegnare il tipo di palo selezionato a tutti i punti?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        ' Assigns the selected pile to every point 0 to pm2_nro-1. With no points the loop does
        ' not run.
        For i = 0 To g_db.pm2_nro - 1
            g_db.db3_assegna_tipopalo(m_tpa, m_ipa, i)
        Next
        m_DisattivaEvento = True
        ' Only the list is repainted, since its drawing reflects the pile assignments; the CAD
        ' view is not redrawn here.
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    'gestione comando assegna selezionate
    Private Sub m_pal_asssel_Click(sender As Object, e As EventArgs) Handles m_pal_asssel.Click
        Dim i As Integer                                                                'contatore punti
        Dim lis() As Integer                                                            'lista dei punti

        If m_tpa = TipoPalo.Nessuno Then Exit Sub                                       'esce se tipo non valido
        If m_ipa < 0 Then Exit Sub                                                      'controllo sull'indice
        ' The Using block disposes the dialog on every exit path, including the early Exit Sub
        ' when the user cancels.
        Using dia As New DlgSelezionaPali                                               'finestra di dialogo
        ' Layers are hidden in the dialog.
        dia.DlgMostraStrati = False
        If dia.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        ' Only the mesh points the user picked receive the selected pile; an empty selection
        ' leaves everything unchanged.
        lis = dia.ListaPuntiMagliaSelezionati()
        For i = 0 To lis.Length - 1
            g_db.db3_assegna_tipopalo(m_tpa, m_ipa, lis(i))
        Next
        End Using

        m_DisattivaEvento = True
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

#End Region

#Region "BARRA IMPUT"

    'gestione bottoni tastiera inserimento coordinate
    Private Sub c_tool_inp_txt_KeyDown(sender As Object, e As KeyEventArgs) Handles c_tool_inp_txt.KeyDown
        If m_DisattivaEvento = True Then Exit Sub                                       'esce se disabilitato
        ' Every key is passed to the command queue together with the current text, so a command
        ' can read typed coordinates.
        c_cmd_coda.DatiKeyDown(sender, e, c_tool_inp_txt.Text)
    End Sub

    'gestione bottone escape input x annullamento
    Private Sub c_tool_inp_txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles c_tool_inp_txt.KeyPress
        If m_DisattivaEvento = True Then Exit Sub                                       'esce se disabilitato
        ' Character code 27 is Escape. It cancels the last command in the same way as the menu
        ' item.
        If Asc(e.KeyChar) = 27 Then m_stru_cmdannult_Click(sender, e)
    End Sub

#End Region

#Region "EVENTI MENU CAD"

    'gestione evento apertura menu contestuale cad
    Private Sub c_cmcad_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles c_cmcad.Opening
        If m_DisattivaEvento = True Then Exit Sub
        ' The context menu contents are refreshed with events disabled, because CtrAggiornaMenuCad
        ' sets the grid check box and text boxes whose handlers would otherwise fire.
        m_DisattivaEvento = True
        CtrAggiornaMenuCad()
        m_DisattivaEvento = False
    End Sub

    'proprieta cad: ottimizza pesi
    Private Sub c_cmcad_ott_Click(sender As Object, e As EventArgs) Handles c_cmcad_ott.Click
        If m_DisattivaEvento = True Then Exit Sub
        ' Weight optimisation runs as a queued command on the CAD control, so it takes mouse and
        ' key input through the queue.
        c_cmd_coda.Avvia(New CadOttimizza(c_cad))
    End Sub

    'proprieta cad: ridimensiona
    Private Sub c_cmcad_rid_Click(sender As Object, e As EventArgs) Handles c_cmcad_rid.Click
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        ' Redraws with False, as after a finished command, whereas list and button actions redraw
        ' with True.
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub

    'proprieta cad: zoom in
    Private Sub c_cmcad_zoomin_Click(sender As Object, e As EventArgs) Handles c_cmcad_zoomin.Click
        If m_DisattivaEvento = True Then Exit Sub
        ' Zoom in is queued as a command, so it waits for its input through the queue.
        c_cmd_coda.Avvia(New CadZoomIn(c_cad))
    End Sub

    'proprieta cad: zoom out
    Private Sub c_cmcad_zoomout_Click(sender As Object, e As EventArgs) Handles c_cmcad_zoomout.Click
        If m_DisattivaEvento = True Then Exit Sub
        ' Zoom out is queued in the same way.
        c_cmd_coda.Avvia(New CadZoomOut(c_cad))
    End Sub

    'proprieta cad: trasla
    Private Sub c_cmcad_tra_Click(sender As Object, e As EventArgs) Handles c_cmcad_tra.Click
        If m_DisattivaEvento = True Then Exit Sub
        ' Panning is queued in the same way and moves the view until the command ends.
        c_cmd_coda.Avvia(New CadPan(c_cad))
    End Sub

    ''attivazione griglia
    Private Sub c_cmcad_gri_CheckedChanged(sender As Object, e As EventArgs) Handles c_cmcad_gri.CheckedChanged
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        ' Toggling the grid and editing any of its four values all call CtrAttivaTrappolaDaMenu,
        ' which rebuilds the snap settings from the menu controls.
        CtrAttivaTrappolaDaMenu()
        m_DisattivaEvento = False
    End Sub

    'modifica griglia
    Private Sub c_cmcad_grix_TextChanged(sender As Object, e As EventArgs) Handles c_cmcad_grix.TextChanged
        ' Each keystroke in the grid X spacing box reapplies the settings.
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        CtrAttivaTrappolaDaMenu()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_cmcad_griy_TextChanged(sender As Object, e As EventArgs) Handles c_cmcad_griy.TextChanged
        ' The Y spacing box follows the same path.
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        CtrAttivaTrappolaDaMenu()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_cmcad_grix0_TextChanged(sender As Object, e As EventArgs) Handles c_cmcad_grix0.TextChanged
        ' The X origin box follows the same path.
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        CtrAttivaTrappolaDaMenu()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_cmcad_griy0_TextChanged(sender As Object, e As EventArgs) Handles c_cmcad_griy0.TextChanged
        ' The Y origin box follows the same path.
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        CtrAttivaTrappolaDaMenu()
        m_DisattivaEvento = False
    End Sub

#End Region

#Region "CODA COMANDI"

    'gestione evento comando eseguito
    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        ' After any queued command runs, the controls, the CAD view and the list are refreshed
        ' with events disabled. The owner is notified last.
        If m_DisattivaEvento = True Then Exit Sub                                       'esce se disattivato
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrDisegnaCad(False)
        c_lsttpa.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    'gestione evento richiesta dimensione
    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        If m_DisattivaEvento = True Then Exit Sub
        m_DisattivaEvento = True
        ' An empty title together with empty text means no command is active. The input bar and
        ' status bar are then reset to the idle message and grey marker.
        If e.Titolo = String.Empty AndAlso e.Testo = String.Empty Then
            c_tool_inp_lab.Text = "Nessun comando attivo."
            c_tool_inp_lab.Image = Nothing
            c_tool_inp_txt.Text = String.Empty
            c_status_cmdtitolo.Text = "Nessun comando attivo."
            c_status_cmdtitolo.Image = WinCtr.RisPallaGrigia()
            c_status_cmdtesto.Text = String.Empty
            c_status_cmdtesto.Image = Nothing
        Else
            c_tool_inp_lab.Text = e.Testo
            c_tool_inp_lab.Image = WinCtr.RisPallaBlu()
            ' The previous input is selected so that the next typed value replaces it.
            c_tool_inp_txt.SelectAll()
            c_status_cmdtitolo.Text = e.Titolo
            c_status_cmdtitolo.Image = WinCtr.RisPallaVerde()
            c_status_cmdtesto.Text = e.Testo
            c_status_cmdtesto.Image = WinCtr.RisPallaBlu()
        End If
        ' The input bar is placed right after the toolbar c_tool and shown only while the queue
        ' holds commands. Focus is moved to its text box so keys reach the queue.
        If c_cmd_coda.Numero > 0 Then                                                   'gestione modalita' di accettazione input
            c_tool_inp.Location = New Point(c_tool.Location.X + c_tool.Size.Width, c_tool.Location.Y)
            c_tool_inp.Visible = True
            c_tool_inp_txt.Focus()
        Else
            c_tool_inp.Visible = False
        End If
        m_DisattivaEvento = False
    End Sub

#End Region

End Class
