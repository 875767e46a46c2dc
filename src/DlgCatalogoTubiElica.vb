' Shows a catalog of tube entries with a shaft and a helix in the grid c_tce, one row per entry
' and one column per field, and lets the user edit, add, duplicate, delete, reorder and sort them.
' The constructor loads the catalog into m_ct, fills the grid, selects the first row and writes
' the description of the selection into c_txt. Cell edits go straight into m_ct through the
' TextChanging handler. Every button that changes the list then rebuilds the whole grid with
' CtrAggiorna while m_DisattivaEvento is raised, so grid events are ignored meanwhile. The catalog
' is written to disk only by OK with c_salcus checked, and CtlTceSel exposes the selected entry to
' the caller.
Imports OmniaIS


Public Class DlgCatalogoTubiElica

    ''' <summary>
    ''' Key passed to g_dp both to build the file name and to read or write the catalog, so load and
    ''' save always refer to the same file.
    ''' </summary>
    Private Const m_nc As String = "capaleli"
    ''' <summary>
    ''' Starts True so grid events raised during InitializeComponent and the first fill are ignored;
    ''' the constructor clears it last. Handlers that rewrite the grid set it to True before and
    ''' back to False after.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' In-memory catalog and the only source the grid is rebuilt from. CtlCarica and c_tce_rei
    ''' replace it with a new object, so references to it must not be kept across those calls.
    ''' </summary>
    Private m_ct As CtlTubiElicaPali


    Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' CtrImposta loads m_ct, so it must run before CtrAggiorna, which reads it.
        CtrImposta()

        CtrAggiorna()
        ' With an empty catalog no row is activated, and the description then depends on what
        ' GriSelRig reports.
        If (c_tce.GriNumRig > 0) Then
            c_tce.GriAttivaRiga(0)
        End If
        CtrAggiornaDescrizione()
        m_DisattivaEvento = False
    End Sub


    ''' <summary>
    ''' Returns the entry of the first selected row, or Nothing when no row is selected or the index
    ''' falls outside the catalog. It is Friend so the code that opened the dialog can read the
    ''' choice.
    ''' </summary>
    Friend ReadOnly Property CtlTceSel() As CtlTuboConElicaPalo
        Get
            Dim indice As Integer
            Dim numrig As Integer
            Dim selrig As Integer = c_tce.GriSelRighe(indice, numrig)
            ' A positive selrig means at least one row is selected; indice is still range-checked,
            ' so with 3 entries an indice of 3 gives Nothing.
            If (selrig <= 0 OrElse indice < 0 OrElse indice >= m_ct.TceNumero) Then
                Return Nothing
            End If
            Return m_ct.TuboConElica(indice)
        End Get
    End Property



#Region " Catalogo "

    Private ReadOnly Property NomeFileCtl() As String
        Get
            ' The path comes from g_dp for the key m_nc and is only used to test whether the file
            ' exists.
            Return g_dp.CtlNomeFile(m_nc)
        End Get
    End Property


    Private Sub CtlCarica()
        Try
            ' On first use, when the file does not exist, the default catalog is written at once
            ' so later openings read it from disk.
            If (Not System.IO.File.Exists(NomeFileCtl)) Then
                m_ct = CtlTubiElicaPali.CreaPredefinito
                g_dp.CtlScrivi(m_nc, m_ct)
                Return
            End If
            m_ct = New CtlTubiElicaPali
            g_dp.CtlLeggi(m_nc, m_ct)
        Catch ex As Exception
            ' Any read error is reported and m_ct becomes a freshly constructed catalog, so the
            ' dialog still opens instead of working on Nothing or a half-read object.
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_ct = New CtlTubiElicaPali
        End Try
    End Sub


    Private Sub CtlSalva()
        Try
            ' Write errors are shown but not rethrown, so the OK button still closes the dialog
            ' with OK.
            g_dp.CtlScrivi(m_nc, m_ct)
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region

#Region " Controllo "


    Private Sub CtrImposta()
        CtlCarica()
        ' Columns 2 to 8 are the shaft diameters and thickness and the helix diameter, pitch and
        ' thicknesses, per the mapping in CtrAggiorna; column 1, the length, is left unchanged.
        c_tce.GriTitoloColonne(2).TipoDatoIndiceUnita = 2
        c_tce.GriTitoloColonne(3).TipoDatoIndiceUnita = 2
        c_tce.GriTitoloColonne(4).TipoDatoIndiceUnita = 2
        c_tce.GriTitoloColonne(5).TipoDatoIndiceUnita = 2
        c_tce.GriTitoloColonne(6).TipoDatoIndiceUnita = 2
        c_tce.GriTitoloColonne(7).TipoDatoIndiceUnita = 2
        c_tce.GriTitoloColonne(8).TipoDatoIndiceUnita = 2
    End Sub

    Private Sub CtrAggiorna()

        ' The row count is set first so that rows 0 to TceNumero-1 exist before their cells are
        ' written; every call rewrites all rows from m_ct.
        c_tce.GriNumRig = m_ct.TceNumero
        For i As Integer = 0 To m_ct.TceNumero - 1
            ' Row titles are 1-based, so entry 0 is shown as row 1.
            c_tce.GriTitoloRighe(i).Titolo = i + 1
            c_tce.GriTitoloRighe(i).Descrizione = String.Format("Tipologia puntazza {0}", i + 1)
            ' The column order set here (0 name, 1 length, 2 to 8 measures, 9 notes, 10 colour)
            ' must match the column numbers handled in c_tce_ISGriTextChanging.
            c_tce.GriValoreStringa(i, 0) = m_ct.TuboConElica(i).Nome
            c_tce.GriValoreNumero(i, 1) = m_ct.TuboConElica(i).LunghezzaFusto
            c_tce.GriValoreNumero(i, 2) = m_ct.TuboConElica(i).DiametroInternoFusto
            c_tce.GriValoreNumero(i, 3) = m_ct.TuboConElica(i).DiametroEsternoFusto
            c_tce.GriValoreNumero(i, 4) = m_ct.TuboConElica(i).SpessoreFusto
            c_tce.GriValoreNumero(i, 5) = m_ct.TuboConElica(i).DiametroEsternoElica
            c_tce.GriValoreNumero(i, 6) = m_ct.TuboConElica(i).PassoElica
            c_tce.GriValoreNumero(i, 7) = m_ct.TuboConElica(i).SpessoreInternoElica
            c_tce.GriValoreNumero(i, 8) = m_ct.TuboConElica(i).SpessoreEsternoElica
            c_tce.GriValoreStringa(i, 9) = m_ct.TuboConElica(i).Note
            c_tce.GriValoreColore(i, 10) = m_ct.TuboConElica(i).Colore
            ' Even indices get shaded cells: entries 0 and 2, shown as rows 1 and 3, are black on
            ' lavender, while entry 1 keeps the grid's own colours.
            If (i Mod 2 = 0) Then
                c_tce.GriTitoloRighe(i).UsaColoriCelle = True
                c_tce.GriTitoloRighe(i).ColTestoCelle = Color.Black
                c_tce.GriTitoloRighe(i).ColSfondoCelle = Color.Lavender
            Else
                c_tce.GriTitoloRighe(i).UsaColoriCelle = False
            End If
        Next

    End Sub

    Private Sub CtrAggiornaDescrizione()
        Dim sb As New Text.StringBuilder
        ' Uses the single active row index; a negative value means no selection.
        Dim selrig As Integer = c_tce.GriSelRig
        If (selrig < 0) Then
            sb.Append("Nessuna tipologia selezionata. Occorre selezionarne una per esportare i valori.")
        Else
            sb.AppendFormat("Selezionato ""{0}"". ", m_ct.TuboConElica(selrig).Nome)
            ' The usage count and last-use date are the values the OK button updates when c_salcus
            ' is checked.
            If (m_ct.TuboConElica(selrig).CtlNumeroScelte > 0) Then
                sb.AppendFormat("Utilizzato {0} volte, ", m_ct.TuboConElica(selrig).CtlNumeroScelte)
                sb.AppendFormat("l'ultima volta il {0}.", m_ct.TuboConElica(selrig).CtlDataUltimaScelta)
            Else
                sb.Append(" Non è mai stato utilizzato.")
            End If
            sb.AppendLine()
            ' N1 gives one decimal, so an area of 12.345 is shown as 12.3 with the current
            ' culture's separator; the units are fixed text in the label.
            sb.AppendFormat("A = {0:N1} [cm2]  |  ", m_ct.TuboConElica(selrig).AreaFusto)
            sb.AppendFormat("J = {0:N1} [cm4]  |  ", m_ct.TuboConElica(selrig).MomJFusto)
            sb.AppendFormat("Wel = {0:N1} [cm3]  |  ", m_ct.TuboConElica(selrig).ModWelFusto)
            sb.AppendFormat("Ab = {0:N1} [cm2]", m_ct.TuboConElica(selrig).AreaLorda)
        End If
        c_txt.Text = sb.ToString
    End Sub

    Private Sub c_tce_ISGriSelectedIndexChanged(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles c_tce.ISGriSelectedIndexChanged
        ' Ignores selection changes caused by this form's own grid rebuilds and stops the handler
        ' from re-entering itself.
        If (m_DisattivaEvento) Then Return
        m_DisattivaEvento = True
        CtrAggiornaDescrizione()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_tce_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_tce.ISGriTextChanging
        If (m_DisattivaEvento) Then Return
        ' e.ICol follows the column mapping in CtrAggiorna and e.IRig is the entry index in m_ct.
        Select Case e.ICol
            Case 0  'nome
                m_ct.TuboConElica(e.IRig).Nome = e.ValoreStringaNuovo
            Case 1  'lunghezza
                ' Columns 1 to 8 accept only positive values. Typing 0 or -5 sets ConsentiModifica
                ' to False and leaves m_ct unchanged.
                If (e.ValoreNumeroNuovo > 0) Then
                    m_ct.TuboConElica(e.IRig).LunghezzaFusto = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If
            Case 2  'diametro_interno_fusto
                If (e.ValoreNumeroNuovo > 0) Then
                    m_ct.TuboConElica(e.IRig).DiametroInternoFusto = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If
            Case 3  'diametro_esterno_fusto
                If (e.ValoreNumeroNuovo > 0) Then
                    m_ct.TuboConElica(e.IRig).DiametroEsternoFusto = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If
            Case 4  'spessore_fusto
                If (e.ValoreNumeroNuovo > 0) Then
                    m_ct.TuboConElica(e.IRig).SpessoreFusto = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If
            Case 5  'diametro_esterno_elica
                If (e.ValoreNumeroNuovo > 0) Then
                    m_ct.TuboConElica(e.IRig).DiametroEsternoElica = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If
            Case 6  'passo_elica
                If (e.ValoreNumeroNuovo > 0) Then
                    m_ct.TuboConElica(e.IRig).PassoElica = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If
            Case 7  'spessore_interno_elica
                If (e.ValoreNumeroNuovo > 0) Then
                    m_ct.TuboConElica(e.IRig).SpessoreInternoElica = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If
            Case 8  'spessore_esterno_elica
                If (e.ValoreNumeroNuovo > 0) Then
                    m_ct.TuboConElica(e.IRig).SpessoreEsternoElica = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If
            Case 9  'note
                ' Notes and colour have no range, so they are always stored and the change is
                ' always allowed.
                m_ct.TuboConElica(e.IRig).Note = e.ValoreStringaNuovo
                e.ConsentiModifica = True
            Case 10 'colore
                m_ct.TuboConElica(e.IRig).Colore = e.ValoreColoreNuovo
                e.ConsentiModifica = True
        End Select
    End Sub

    Private Sub c_tce_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_tce.ISGriTextChanged
        ' After an accepted edit the whole grid is rebuilt from m_ct, so rows show exactly what
        ' the model holds; the description is not refreshed here.
        If (m_DisattivaEvento) Then Return
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_tce_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tce_agg.Click
        ' A new entry is appended at the end; the grid is rebuilt, the new last row is activated
        ' and its description shown, all with events off.
        m_ct.TceAggiungi(New CtlTuboConElicaPalo)
        m_DisattivaEvento = True
        CtrAggiorna()
        c_tce.GriAttivaRiga(m_ct.TceNumero - 1)
        CtrAggiornaDescrizione()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_tce_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tce_dup.Click
        Dim indice As Integer
        Dim numrig As Integer
        Dim selrig As Integer = c_tce.GriSelRighe(indice, numrig)
        ' Copies the selected entry's name, note, measures and colour into a new entry appended at
        ' the end. TceAggiungi takes the values by position, so the argument order must match its
        ' parameters.
        If (selrig > 0 And indice >= 0 AndAlso indice < m_ct.TceNumero) Then
            m_ct.TceAggiungi(m_ct.TuboConElica(indice).Nome, m_ct.TuboConElica(indice).Note, m_ct.TuboConElica(indice).LunghezzaFusto, _
                m_ct.TuboConElica(indice).DiametroInternoFusto, _
                m_ct.TuboConElica(indice).DiametroEsternoFusto, _
                m_ct.TuboConElica(indice).DiametroEsternoElica, _
                m_ct.TuboConElica(indice).SpessoreInternoElica, _
                m_ct.TuboConElica(indice).SpessoreEsternoElica, _
                m_ct.TuboConElica(indice).PassoElica, _
                m_ct.TuboConElica(indice).Colore)
            m_DisattivaEvento = True
            CtrAggiorna()
            c_tce.GriAttivaRiga(m_ct.TceNumero - 1)
            CtrAggiornaDescrizione()
            m_DisattivaEvento = False
        Else
            MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub c_tce_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tce_eli.Click
        Dim indice As Integer
        Dim numrig As Integer
        Dim selrig As Integer = c_tce.GriSelRighe(indice, numrig)
        If (selrig > 0 And indice >= 0 AndAlso indice < m_ct.TceNumero) Then
            ' The selected entry is removed by index and the grid is rebuilt; the selected row and
            ' description are left to the grid.
            m_ct.TceElimina(indice)
            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        Else
            MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub c_tce_eliult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tce_eliult.Click
        ' Removes the last entry whatever is selected; the count check makes the button do nothing
        ' on an empty catalog.
        If (m_ct.TceNumero > 0) Then
            m_ct.TceRimuovi()
            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_tce_elitut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tce_elitut.Click
        ' A YesNo box returns only Yes or No, so anything but No empties the whole catalog.
        If (MessageBox.Show("Eliminare tutte le tipologie di puntazza?.", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No) Then Return
        m_ct.TceSvuota()
        m_DisattivaEvento = True
        CtrAggiorna()
        CtrAggiornaDescrizione()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_tce_su_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tce_su.Click
        Dim indice As Integer
        Dim numrig As Integer
        Dim selrig As Integer = c_tce.GriSelRighe(indice, numrig)
        If (selrig > 0 And indice >= 0 AndAlso indice < m_ct.TceNumero) Then
            ' Moves the entry one place up. When the call returns False nothing changes;
            ' otherwise, with indice 3 the selection moves to row 2 so it follows the moved entry.
            If (m_ct.TceSpostaVersoInizio(indice)) Then
                m_DisattivaEvento = True
                c_tce.GriAttivaRiga(indice - 1)
                CtrAggiorna()
                m_DisattivaEvento = False
            End If
        Else
            MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub c_tce_giu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tce_giu.Click
        Dim indice As Integer
        Dim numrig As Integer
        Dim selrig As Integer = c_tce.GriSelRighe(indice, numrig)
        If (selrig > 0 And indice >= 0 AndAlso indice < m_ct.TceNumero) Then
            ' Same as moving up in the other direction: with indice 3 a successful move activates
            ' row 4.
            If (m_ct.TceSpostaVersoFine(indice)) Then
                m_DisattivaEvento = True
                c_tce.GriAttivaRiga(indice + 1)
                CtrAggiorna()
                m_DisattivaEvento = False
            End If
        Else
            MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub c_tce_rei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tce_rei.Click
        If (MessageBox.Show("Ridefinire tutte le tipologie di puntazza con i valori predefiniti?.", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No) Then Return
        ' Replaces the whole catalog in memory only; the file keeps its old content unless OK is
        ' pressed with c_salcus checked.
        m_ct = CtlTubiElicaPali.CreaPredefinito
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_oc_nome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_oc_nome.Click
        ' The sort reorders m_ct and the grid is rebuilt; the active row index is not adjusted, so
        ' it may now show a different entry. The other sort buttons below follow the same pattern.
        m_ct.CtlOrdinaPerNomeCres()
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_od_nome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_nome.Click
        m_ct.CtlOrdinaPerNomeDecr()
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_oc_de_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_oc_de.Click
        m_ct.CtlOrdinaPerDiametroEsternoFustoCres()
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_od_de_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_de.Click
        m_ct.CtlOrdinaPerDiametroEsternoFustoDecr()
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_oc_ds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_oc_ds.Click
        m_ct.CtlOrdinaPerDiametroEsternoElicaCres()
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_od_ds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_ds.Click
        m_ct.CtlOrdinaPerDiametroEsternoElicaDecr()
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_oc_dataus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_oc_dataus.Click
        m_ct.CtlOrdinaPerDataUltimaSceltaCres()
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_od_dataus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_dataus.Click
        m_ct.CtlOrdinaPerDataUltimaSceltaDecr()
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_oc_nums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_oc_nums.Click
        m_ct.CtlOrdinaPerNumeroScelteCres()
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_od_nums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_od_nums.Click
        m_ct.CtlOrdinaPerNumeroScelteDecr()
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_sbtb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_sbtb.CheckedChanged
        ' Unchecked puts the grid in read-only mode and disables every button that changes the
        ' list; sorting and the OK and Cancel buttons stay available in both modes.
        c_tce.GriSolaLettura = Not c_sbtb.Checked
        c_tce_agg.Enabled = c_sbtb.Checked
        c_tce_dup.Enabled = c_sbtb.Checked
        c_tce_eli.Enabled = c_sbtb.Checked
        c_tce_eliult.Enabled = c_sbtb.Checked
        c_tce_elitut.Enabled = c_sbtb.Checked
        c_tce_su.Enabled = c_sbtb.Checked
        c_tce_giu.Enabled = c_sbtb.Checked
        c_tce_rei.Enabled = c_sbtb.Checked
        ' Focus moves to the grid only when editing is enabled, so the user can type into it at
        ' once.
        If (Not c_tce.GriSolaLettura) Then
            c_tce.Focus()
        End If
    End Sub

    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        ' Nothing is written to disk unless c_salcus is checked; edits made in the grid stay in
        ' memory only and are lost when the dialog closes.
        If (c_salcus.Checked) Then
            Dim indice As Integer
            Dim numrig As Integer
            Dim selrig As Integer = c_tce.GriSelRighe(indice, numrig)
            If (selrig > 0 AndAlso indice >= 0 AndAlso indice < m_ct.TceNumero) Then
                Dim etr As CtlTuboConElicaPalo = m_ct.TuboConElica(indice)
                ' The selected entry's usage count rises by one and its last-use date becomes now,
                ' before saving, so the description shows the new values the next time the dialog
                ' opens.
                etr.CtlNumeroScelte += 1
                m_ct.TuboConElica(indice).CtlDataUltimaScelta = Date.Now
            End If
            ' Saving happens whenever c_salcus is checked, even with no valid selection, in which
            ' case no entry's usage is updated.
            CtlSalva()
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        ' Cancel never saves, so edits made since the dialog opened are not written to the file.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


#End Region

End Class
