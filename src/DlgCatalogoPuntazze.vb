''' <summary>
''' Dialog that manages a catalogue of triangular pile-tip types (CtlPuntazzePali). It loads the
''' catalogue from its file, or creates and writes a default one, and shows it in the grid c_pun
''' with one row per entry. The user can edit, add, duplicate, delete, reorder, sort or reset the
''' entries. Grid edits are written straight into m_cp by the TextChanging handler, and the
''' TextChanged handler then rebuilds the whole grid from m_cp. The shared flag m_DisattivaEvento is
''' set while code refills the grid, so that grid events raised by the refill are ignored. On OK,
''' when c_salcus is checked, the selected entry's usage data is updated and the catalogue is saved;
''' CtlTriSel exposes the entry of the selected row.
''' </summary>
Public Class DlgCatalogoPuntazze
    '''<summary>
    ''' Nome minimo  del catalogo.
    '''</summary>
    Private Const m_nc As String = "capuntaz"

    ' Classe catalogo
    ''' <summary>
    ''' Catalogo puntazze.
    ''' </summary>
    Private m_cp As OmniaIS.CtlPuntazzePali

    ''' <summary>
    ''' Starts True so that grid events raised while the constructor fills the grid are ignored.
    ''' Every handler that rebuilds the grid sets it to True around the rebuild and back to False
    ''' afterwards.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True

    ''' <summary>
    ''' Inizializza la finestra.
    ''' </summary>
    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' CtrImposta loads m_cp, so it must run before CtrAggiorna, which reads m_cp.
        CtrImposta()
        CtrAggiorna()
        ' A row is activated only when one exists. With an empty catalogue no row is selected, and
        ' the description shows the "nothing selected" message.
        If c_pun.GriNumRig > 0 Then
            c_pun.GriAttivaRiga(0)
        End If
        CtrAggiornaDescrizione()
        ' Grid events are handled only from this point on.
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Puntazza selezionata.
    ''' </summary>
    Friend ReadOnly Property CtlTriSel() As OmniaIS.CtlPuntaTriangolarePalo
        Get
            Dim ip1, ip2 As Integer
            Dim nr As Integer
            ' GriSelRighe returns the number of selected rows and sets ip1 and ip2 by reference.
            ' Only ip1 is used.
            nr = c_pun.GriSelRighe(ip1, ip2)

            ' Returns Nothing when no row is selected or the index falls outside the catalogue.
            ' For example, with 3 entries, ip1 = 3 gives Nothing.
            If nr <= 0 OrElse ip1 < 0 OrElse ip1 >= m_cp.TriNumero Then
                Return Nothing
            End If

            Return m_cp.PuntaTri(ip1)
        End Get
    End Property


    ' --------------- I/O ---------------

    ''' <summary>
    ''' Nome del file catalogo.
    ''' </summary>
    Private ReadOnly Property NomeFileCtl() As String
        Get
            ' The path is obtained from g_dp.CtlNomeFile using the constant catalogue name m_nc.
            Return g_dp.CtlNomeFile(m_nc)
        End Get
    End Property

    ''' <summary>
    ''' Carica il catalogo.
    ''' </summary>
    Private Sub CtlCarica()
        Try
            ' When the file is missing, a default catalogue is built and written at once, so later
            ' openings read it from disk.
            If Not IO.File.Exists(Me.NomeFileCtl) Then
                ' se non esiste, lo creo
                m_cp = OmniaIS.CtlPuntazzePali.CreaPredefinito
                g_dp.CtlScrivi(m_nc, m_cp)
            Else
                ' se esiste, lo leggo
                m_cp = New OmniaIS.CtlPuntazzePali
                g_dp.CtlLeggi(m_nc, m_cp)
            End If
        Catch ex As Exception
            ' Any failure, including a failed write of the new default, is reported, and m_cp
            ' becomes an empty catalogue. The dialog then opens with zero rows, even if the
            ' default had already been built.
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_cp = New OmniaIS.CtlPuntazzePali
        End Try
    End Sub

    ''' <summary>
    ''' Salva il catalogo.
    ''' </summary>
    Private Sub CtlSalva()
        Try
            ' Errors are shown but not rethrown, so c_bt_ok_Click still closes the dialog with an
            ' OK result after a failed save.
            g_dp.CtlScrivi(m_nc, m_cp)
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' --------------- Interfaccia ---------------

    ''' <summary>
    ''' Impostazioni controlli.
    ''' </summary>
    Private Sub CtrImposta()
        ' Loads the catalogue first; every later step reads m_cp.
        CtlCarica()
        ' Tipo dato indice unita'
        c_pun.GriTitoloColonne(1).TipoDatoIndiceUnita = 2
        ' Columns 1 to 3 hold height, width and thickness, which CtrAggiorna writes as numbers.
        ' Column 1 gets the same unit type index on the line above.
        c_pun.GriTitoloColonne(2).TipoDatoIndiceUnita = 2
        c_pun.GriTitoloColonne(3).TipoDatoIndiceUnita = 2
    End Sub

    ''' <summary>
    ''' Aggiorna tutti i controlli.
    ''' </summary>
    Private Sub CtrAggiorna()

        ' The row count is set before the loop so that rows 0 to TriNumero-1 exist when they are
        ' written. With zero entries the loop body never runs.
        c_pun.GriNumRig = m_cp.TriNumero
        For j As Integer = 0 To m_cp.TriNumero - 1

            ' titoli di riga
            c_pun.GriTitoloRighe(j).Titolo = CStr(j + 1)
            ' Row titles are 1-based while indices are 0-based. For example, row 0 shows "1" and
            ' "Tipologia puntazza 1".
            c_pun.GriTitoloRighe(j).Descrizione = String.Format("Tipologia puntazza {0}", j + 1)
            ' valori
            c_pun.GriValoreStringa(j, 0) = m_cp.PuntaTri(j).Nome
            ' These column indices must match the Select Case in c_pun_ISGriTextChanging: 0 name,
            ' 1 height, 2 width, 3 thickness, 4 notes, 5 colour.
            c_pun.GriValoreNumero(j, 1) = m_cp.PuntaTri(j).Altezza
            c_pun.GriValoreNumero(j, 2) = m_cp.PuntaTri(j).Larghezza
            c_pun.GriValoreNumero(j, 3) = m_cp.PuntaTri(j).Spessore
            c_pun.GriValoreStringa(j, 4) = m_cp.PuntaTri(j).Note
            c_pun.GriValoreColore(j, 5) = m_cp.PuntaTri(j).Colore
            ' uso i colori
            If j Mod 2 = 0 Then
                ' Rows with an even index (the 1st, 3rd and so on as displayed) get black text on
                ' lavender.
                c_pun.GriTitoloRighe(j).UsaColoriCelle = True
                c_pun.GriTitoloRighe(j).ColTestoCelle = Drawing.Color.Black
                c_pun.GriTitoloRighe(j).ColSfondoCelle = Drawing.Color.Lavender
            Else
                ' Odd rows have cell colouring explicitly switched off, so they use the grid's own
                ' colours.
                c_pun.GriTitoloRighe(j).UsaColoriCelle = False
            End If

        Next

    End Sub


    ' --------------- Eventi ---------------

    ''' <summary>
    ''' Aggiorna la descrizione sotto la griglia.
    ''' </summary>
    Private Sub CtrAggiornaDescrizione()
        Dim ir As Integer
        Dim tot As Text.StringBuilder
        tot = New Text.StringBuilder
        ' GriSelRig is negative when no row is current. A non-negative value is used directly as
        ' an index into m_cp.
        ir = c_pun.GriSelRig
        If ir < 0 Then
            tot.Append("Nessuna tipologia selezionata. Occorre selezionarne una per esportare i valori.")
        Else

            tot.AppendFormat("Selezionato ""{0}"". ", m_cp.PuntaTri(ir).Nome)
            ' The usage count and last-use date are changed only in c_bt_ok_Click. A never-chosen
            ' entry shows the "never used" text instead.
            If m_cp.PuntaTri(ir).CtlNumeroScelte > 0 Then
                tot.AppendFormat("Utilizzato {0} volte, ", m_cp.PuntaTri(ir).CtlNumeroScelte)
                ' The date is formatted through AppendFormat with default DateTime formatting, so
                ' its appearance follows the current culture.
                tot.AppendFormat("l'ultima volta il {0}.", m_cp.PuntaTri(ir).CtlDataUltimaScelta)
            Else
                tot.Append(" Non è mai stato utilizzato.")
            End If

        End If
        c_txt.Text = tot.ToString
    End Sub


    Private Sub c_pun_ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles c_pun.ISGriSelectedIndexChanged
        ' Skips selection changes caused by code that is refilling the grid.
        If m_DisattivaEvento Then
            Exit Sub
        End If
        m_DisattivaEvento = True
        CtrAggiornaDescrizione()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Runs before the grid accepts a new cell value and writes it straight into m_cp. Edits
    ''' therefore stay in memory and reach the file only through c_bt_ok_Click with c_salcus
    ''' checked.
    ''' </summary>
    Private Sub c_pun_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_pun.ISGriTextChanging
        If m_DisattivaEvento Then
            Exit Sub
        End If
        Select Case e.ICol
            Case 0 ' nome
                ' Name and notes accept any string, including an empty one.
                m_cp.PuntaTri(e.IRig).Nome = e.ValoreStringaNuovo
            Case 1 ' altezza
                ' Dimensions must be strictly positive. Entering 0 or -5 leaves the stored value
                ' unchanged and sets ConsentiModifica to False to refuse the edit; the same rule
                ' applies to width and thickness.
                If e.ValoreNumeroNuovo > 0 Then
                    m_cp.PuntaTri(e.IRig).Altezza = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If
            Case 2 ' larghezza
                If e.ValoreNumeroNuovo > 0 Then
                    m_cp.PuntaTri(e.IRig).Larghezza = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If
            Case 3 ' spessore
                If e.ValoreNumeroNuovo > 0 Then
                    m_cp.PuntaTri(e.IRig).Spessore = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If
            Case 4 ' note
                m_cp.PuntaTri(e.IRig).Note = e.ValoreStringaNuovo
            Case 5 ' colore
                m_cp.PuntaTri(e.IRig).Colore = e.ValoreColoreNuovo
        End Select
    End Sub

    Private Sub c_pun_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_pun.ISGriTextChanged
        If m_DisattivaEvento Then
            Exit Sub
        End If
        m_DisattivaEvento = True
        ' After an accepted edit, the whole grid is rebuilt from m_cp so that it shows the stored
        ' values.
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_pun_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pun_agg.Click
        ' nuova riga
        m_cp.TriAggiungi(New OmniaIS.CtlPuntaTriangolarePalo)
        ' aggiorno
        m_DisattivaEvento = True
        CtrAggiorna()
        ' The new entry is the last one, so its row is TriNumero-1. For example, 4 entries after
        ' the add activate row 3.
        c_pun.GriAttivaRiga(m_cp.TriNumero - 1)
        ' The description is refreshed explicitly, because the flag is set and the selection
        ' handler would skip it.
        CtrAggiornaDescrizione()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_pun_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pun_dup.Click
        Dim ir1, ir2, nr As Integer
        nr = c_pun.GriSelRighe(ir1, ir2)
        ' The copy receives only the name, notes, the three dimensions and the colour. The usage
        ' count and last-use date are not passed.
        If nr > 0 And ir1 >= 0 AndAlso ir1 < m_cp.TriNumero Then
            ' duplica
            m_cp.TriAggiungi(m_cp.PuntaTri(ir1).Nome,
                             m_cp.PuntaTri(ir1).Note,
                             m_cp.PuntaTri(ir1).Altezza,
                             m_cp.PuntaTri(ir1).Larghezza,
                             m_cp.PuntaTri(ir1).Spessore,
                             m_cp.PuntaTri(ir1).Colore)
            ' aggiorno
            m_DisattivaEvento = True
            CtrAggiorna()
            c_pun.GriAttivaRiga(m_cp.TriNumero - 1)
            CtrAggiornaDescrizione()
            m_DisattivaEvento = False
        Else
            MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub c_pun_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pun_eli.Click
        Dim ir1, ir2, nr As Integer
        nr = c_pun.GriSelRighe(ir1, ir2)
        ' Only the entry at ir1 is removed; ir2 is ignored even when several rows are selected.
        If nr > 0 And ir1 >= 0 AndAlso ir1 < m_cp.TriNumero Then
            ' elimina
            m_cp.TriElimina(ir1)
            ' aggiorno
            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        Else
            MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub c_pun_eliult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pun_eliult.Click
        ' The guard means TriRimuovi is never called on an empty catalogue.
        If m_cp.TriNumero > 0 Then
            ' elimina
            m_cp.TriRimuovi()
            ' aggiorno
            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_pun_elitut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pun_elitut.Click
        If MessageBox.Show("Eliminare tutte le tipologie di puntazza?.",
                           g_dp.TitoloProg,
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub

        ' The description is refreshed afterwards because the previously selected entry no longer
        ' exists.
        m_cp.TriSvuota()
        ' aggiorno
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrAggiornaDescrizione()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_pun_su_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pun_su.Click
        Dim ir1, ir2, nr As Integer
        nr = c_pun.GriSelRighe(ir1, ir2)
        If nr > 0 And ir1 >= 0 AndAlso ir1 < m_cp.TriNumero Then
            ' su
            If m_cp.TriSpostaVersoInizio(ir1) Then
                ' aggiorno
                m_DisattivaEvento = True
                c_pun.GriAttivaRiga(ir1 - 1)
                CtrAggiorna()
                m_DisattivaEvento = False
            End If
        Else
            MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub c_pun_giu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pun_giu.Click
        Dim ir1, ir2, nr As Integer
        nr = c_pun.GriSelRighe(ir1, ir2)
        If nr > 0 And ir1 >= 0 AndAlso ir1 < m_cp.TriNumero Then
            ' giu
            If m_cp.TriSpostaVersoFine(ir1) Then
                ' aggiorno
                m_DisattivaEvento = True
                c_pun.GriAttivaRiga(ir1 + 1)
                CtrAggiorna()
                m_DisattivaEvento = False
            End If
        Else
            MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub c_pun_rei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pun_rei.Click
        If MessageBox.Show("Ridefinire tutte le tipologie di puntazza con i valori predefiniti?.",
                         g_dp.TitoloProg,
                         MessageBoxButtons.YesNo,
                         MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub

        ' Replaces the whole catalogue object in memory. The file keeps its old content until OK
        ' is pressed with c_salcus checked.
        m_cp = OmniaIS.CtlPuntazzePali.CreaPredefinito
        ' aggiorno
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_oc_nome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_oc_nome.Click
        ' ordina
        m_cp.CtlOrdinaPerNomeCres()
        ' aggiorno
        m_DisattivaEvento = True
        ' Sorting reorders m_cp in place. The grid's selected row index is not changed, so after
        ' the rebuild it points to the same position, which may now hold a different entry.
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_od_nome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_nome.Click
        ' ordina
        m_cp.CtlOrdinaPerNomeDecr()
        ' aggiorno
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_oc_al_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_oc_al.Click
        ' ordina
        m_cp.CtlOrdinaPerAltezzaCres()
        ' aggiorno
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_od_al_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_al.Click
        ' ordina
        m_cp.CtlOrdinaPerAltezzaDecr()
        ' aggiorno
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_oc_dataus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_oc_dataus.Click
        ' ordina
        m_cp.CtlOrdinaPerDataUltimaSceltaCres()
        ' aggiorno
        m_DisattivaEvento = True
        ' Sorting by last-use date, like sorting by use count, depends on the values that
        ' c_bt_ok_Click updates.
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_od_dataus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_dataus.Click
        ' ordina
        m_cp.CtlOrdinaPerDataUltimaSceltaDecr()
        ' aggiorno
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_oc_nums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_oc_nums.Click
        ' ordina
        m_cp.CtlOrdinaPerNumeroScelteCres()
        ' aggiorno
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_od_nums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_nums.Click
        ' ordina
        m_cp.CtlOrdinaPerNumeroScelteDecr()
        ' aggiorno
        m_DisattivaEvento = True
        ' Same pattern as the other sort handlers: sort m_cp, then rebuild the grid with events
        ' suppressed.
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sbtb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sbtb.CheckedChanged
        ' Unchecking c_sbtb makes the grid read-only and disables every editing button. The sort
        ' buttons and OK/Cancel stay available.
        c_pun.GriSolaLettura = Not c_sbtb.Checked
        c_pun_agg.Enabled = c_sbtb.Checked
        c_pun_dup.Enabled = c_sbtb.Checked
        c_pun_eli.Enabled = c_sbtb.Checked
        c_pun_eliult.Enabled = c_sbtb.Checked
        c_pun_elitut.Enabled = c_sbtb.Checked
        c_pun_su.Enabled = c_sbtb.Checked
        c_pun_giu.Enabled = c_sbtb.Checked
        c_pun_rei.Enabled = c_sbtb.Checked

        ' Focus moves to the grid only when it has become editable.
        If Not c_pun.GriSolaLettura Then
            c_pun.Focus()
        End If
    End Sub

    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        Dim ir1, ir2, nr As Integer
        ' salvataggio del catalogo
        If c_salcus.Checked Then
            nr = c_pun.GriSelRighe(ir1, ir2)
            If nr > 0 AndAlso ir1 >= 0 AndAlso ir1 < m_cp.TriNumero Then
                ' The selected entry's use count grows by one (for example 3 becomes 4), and its
                ' last-use date is set to the local current time before saving.
                m_cp.PuntaTri(ir1).CtlNumeroScelte += 1
                m_cp.PuntaTri(ir1).CtlDataUltimaScelta = Date.Now
            End If
            CtlSalva()
        End If
        ' DialogResult is set before Close, so a caller using ShowDialog receives OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        ' Cancel saves nothing, so the file keeps its previous content even after edits.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
