' Dialog that edits a MacroFondazioneMista held in m_mc and previews it as a drawing and a report.
' The constructor loads the model from m_mc.Dati (LeggiDati), sets up units and grid columns
' (CtrImposta), then copies the model into the controls (CtrAggiorna). Each change handler writes
' one control value back into m_mc, clears m_cok and refreshes the drawing and report. The
' calculate button sets m_cok only when Calcola succeeds. OK writes the model back into Dati
' (ScriviDati). m_DisattivaEvento suppresses the change handlers while code itself sets control
' values.
Imports OmniaIS

Public Class DlgMacro01
    ''' <summary>
    ''' Starts True so that control events raised while the constructor fills the controls are
    ''' ignored. Every change handler returns at once while it is True, and code that repopulates
    ''' controls sets it True around the update, so programmatic changes never write back into m_mc.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    Private m_mc As MacroFondazioneMista
    ''' <summary>
    ''' True only after a successful Calcola, and reset to False by every edit. When False,
    ''' CtrAggiornaRelazione shows the label instead of the report. It is also passed to the drawing
    ''' routine.
    ''' </summary>
    Private m_cok As Boolean

    ''' <summary>
    ''' The order matters: the model must be loaded before CtrImposta, because CtrImposta ends by
    ''' calling CtrAggiorna, which copies m_mc into the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Dati iniziali
        m_mc = New MacroFondazioneMista(g_db, TipoPalo.PaloCircolareCA, 0, 0, 0, 0)
        ' No calculation has run yet, so the report area starts with the label showing.
        m_cok = False
        LeggiDati()

        ' Imposta i controlli.
        CtrImposta()

        ' Calcola e aggiorna
        m_DisattivaEvento = False
        ' Change events are enabled only after the controls hold the model values. The drawing is
        ' fitted to the view (True) only here; later redraws keep the user's zoom.
        CtrDisegnaCad(True)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Gives the two Nd fields a force unit and the five foundation fields a length unit, from the
    ''' current unit system. The two coefficient fields get only a rounding method and no unit
    ''' index.
    ''' </summary>
    Private Sub CtrImposta()
        ' Unita di misura.
        c_azslu_nd.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
        c_azslu_nd.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera
        c_azslu_cpp.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera

        c_azsle_nd.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
        c_azsle_nd.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera
        c_azsle_cpp.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera

        c_fond_zp.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_fond_zp.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera

        c_fond_hz.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_fond_hz.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera

        c_fond_lx.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_fond_lx.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera

        c_fond_ly.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_fond_ly.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera

        c_fond_fp.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        c_fond_fp.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera

        ' Griglia
        c_conf.GriImposta(0, 3, False)
        ' The grid's three columns are set up as name (string), number of rows and number of
        ' columns (integers). The row count is set later by CtrAggiorna from the model.
        c_conf.GriTitoloColonne(0).Titolo = "Nome"
        c_conf.GriTitoloColonne(0).Descrizione = "Nome della configurazione"
        c_conf.GriTitoloColonne(0).Larghezza = 80
        c_conf.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Stringa

        c_conf.GriTitoloColonne(1).Titolo = "n.rig."
        c_conf.GriTitoloColonne(1).Descrizione = "Numero di righe"
        c_conf.GriTitoloColonne(1).Larghezza = 60
        c_conf.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Intero
        ' Row and column counts are plain integers with no physical quantity, so the grid applies
        ' no unit conversion to them.
        c_conf.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        c_conf.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera

        c_conf.GriTitoloColonne(2).Titolo = "n.col."
        c_conf.GriTitoloColonne(2).Descrizione = "Numero di colonne"
        c_conf.GriTitoloColonne(2).Larghezza = 60
        c_conf.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Intero
        c_conf.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Nessuna
        c_conf.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.menoLibera

        ' Inizializza i dati
        CtrAggiorna()
    End Sub

    ''' <summary>
    ''' Copies the model into the controls. Callers set m_DisattivaEvento True first, so these
    ''' assignments do not trigger the handlers. Each combo list is rebuilt only when its item count
    ''' differs from its source, so repeated calls keep the existing items and selections.
    ''' </summary>
    Private Sub CtrAggiorna()
        c_azslu_nd.NumValore = m_mc.AzioniSluNd
        c_azslu_cpp.NumValore = m_mc.AzioniSluCoeffPesoProprio

        c_azsle_nd.NumValore = m_mc.AzioniSleNd
        c_azsle_cpp.NumValore = m_mc.AzioniSleCoeffPesoProprio

        c_fond_zp.NumValore = m_mc.FondazioneQuotaZ
        c_fond_hz.NumValore = m_mc.FondazioneAltezzaZ
        c_fond_lx.NumValore = m_mc.FondazioneLatoX
        c_fond_ly.NumValore = m_mc.FondazioneLatoY
        c_fond_fp.NumValore = m_mc.FondazioneFuoriuscita

        ' Holds the pile selection from before the rebuild. It decides whether the pile-type combo
        ' and its buttons are filled and enabled.
        Dim ind_sel As Integer

        ' Pali dei pali
        ind_sel = c_cmbpa.SelectedIndex
        ' Example: with 3 piles and index 2 selected, deleting one gives NumeroPali 2 ≠ 3. The
        ' list is rebuilt, index 2 is now out of range, and the last item (1) is selected. With no
        ' piles, Items.Count - 1 is -1, which leaves no selection.
        If c_cmbpa.Items.Count <> m_mc.NumeroPali Then
            c_cmbpa.BeginUpdate()
            c_cmbpa.Items.Clear()
            For ic = 0 To m_mc.NumeroPali - 1
                c_cmbpa.Items.Add(String.Format("Tipologia di Palo {0}", ic + 1))
            Next ic

            ' The previous selection is kept when it still fits the rebuilt list.
            If ind_sel >= 0 AndAlso ind_sel <= c_cmbpa.Items.Count - 1 Then
                c_cmbpa.SelectedIndex = ind_sel
            Else
                c_cmbpa.SelectedIndex = c_cmbpa.Items.Count - 1
                ind_sel = c_cmbpa.SelectedIndex
            End If
            c_cmbpa.EndUpdate()
        End If

        ' With a pile selected, the type combo is filled and set to that pile's type, and the
        ' insert, delete and clear buttons are enabled. Without one, the combo is emptied and they
        ' are disabled. The add button is never touched here.
        If ind_sel >= 0 Then
            Dim ic_tpa, nc_tpa As Integer
            Dim tp As TipoPalo
            Dim tp_opis As Integer

            ' Tipo di palo: inizializza l'elenco (se necessario), imposta l'indice
            nc_tpa = g_db.tp3_nro_

            ' BeginUpdate/EndUpdate wrap the repopulation so the owner-drawn combo repaints once.
            c_cmbtpa.BeginUpdate()

            ' Item i is built from the (type, index) pair that tp3_indice_parziale returns for
            ' position i. c_cmbtpa_SelectedIndexChanged relies on this order when it maps a combo
            ' position back to a pair.
            If Not c_cmbtpa.Items.Count = nc_tpa Then
                c_cmbtpa.Items.Clear()
                For ic_tpa = 0 To nc_tpa - 1
                    g_db.tp3_indice_parziale(ic_tpa, tp, tp_opis)
                    c_cmbtpa.Items.Add(New PrxLstPalo(g_db, tp, tp_opis))
                Next ic_tpa
            End If

            ' The selected pile's type and index are turned into a position in c_cmbtpa. A result
            ' outside the list leaves the current selection unchanged.
            ic_tpa = g_db.tp3_indice_globale_(m_mc(ind_sel), m_mc.PaloIndice(ind_sel))
            If Not c_cmbtpa.SelectedIndex = ic_tpa AndAlso ic_tpa >= 0 AndAlso ic_tpa < c_cmbtpa.Items.Count Then
                c_cmbtpa.SelectedIndex = ic_tpa
            End If
            c_cmbtpa.EndUpdate()

            c_cmbtpa.Enabled = True
            c_tpa_ins.Enabled = True
            c_tpa_eli.Enabled = True
            c_tpa_svu.Enabled = True
        Else
            c_cmbtpa.BeginUpdate()
            c_cmbtpa.Items.Clear()
            c_cmbtpa.EndUpdate()
            c_cmbtpa.Enabled = False
            c_tpa_ins.Enabled = False
            c_tpa_eli.Enabled = False
            c_tpa_svu.Enabled = False
        End If

        ' Stratigrafia
        c_cmbstr.BeginUpdate()
        ' The stratigraphy list is rebuilt when its count changes. The model index is applied only
        ' when it falls inside the list; otherwise the combo keeps its current selection.
        If Not c_cmbstr.Items.Count = g_db.st2_nro Then
            c_cmbstr.Items.Clear()
            For ii = 0 To g_db.st2_nro - 1
                c_cmbstr.Items.Add(New PrxLstStratigrafia(g_db, ii))
            Next ii
        End If

        If Not c_cmbstr.SelectedIndex = m_mc.StratigrafiaIndice AndAlso m_mc.StratigrafiaIndice >= 0 AndAlso m_mc.StratigrafiaIndice < c_cmbstr.Items.Count Then
            c_cmbstr.SelectedIndex = m_mc.StratigrafiaIndice
        End If
        c_cmbstr.EndUpdate()

        ' Prove spt
        c_cmbspt.BeginUpdate()
        ' The same rebuild-and-select pattern as the stratigraphy combo, driven by g_db.ps2_nro
        ' and ProvaSptIndice.
        If Not c_cmbspt.Items.Count = g_db.ps2_nro Then
            c_cmbspt.Items.Clear()
            For ii = 0 To g_db.ps2_nro - 1
                c_cmbspt.Items.Add(New PrxLstProvaSpt(g_db, ii))
            Next ii
        End If

        If Not c_cmbspt.SelectedIndex = m_mc.ProvaSptIndice AndAlso m_mc.ProvaSptIndice >= 0 AndAlso m_mc.ProvaSptIndice < c_cmbspt.Items.Count Then
            c_cmbspt.SelectedIndex = m_mc.ProvaSptIndice
        End If
        c_cmbspt.EndUpdate()

        ' Prove cpt
        c_cmbcpt.BeginUpdate()
        ' The same pattern again, driven by g_db.pc2_nro and ProvaCptIndice.
        If Not c_cmbcpt.Items.Count = g_db.pc2_nro Then
            c_cmbcpt.Items.Clear()
            For ii = 0 To g_db.pc2_nro - 1
                c_cmbcpt.Items.Add(New PrxLstProvaCpt(g_db, ii))
            Next ii
        End If

        If Not c_cmbcpt.SelectedIndex = m_mc.ProvaCptIndice AndAlso m_mc.ProvaCptIndice >= 0 AndAlso m_mc.ProvaCptIndice < c_cmbcpt.Items.Count Then
            c_cmbcpt.SelectedIndex = m_mc.ProvaCptIndice
        End If
        c_cmbcpt.EndUpdate()

        ' Configurazioni dei pali
        c_conf.GriNumRig = m_mc.NumeroConfigurazioni

        ' Row titles are numbered from 1, while the grid rows and configuration indices start at
        ' 0.
        For ic = 0 To m_mc.NumeroConfigurazioni - 1
            c_conf.GriTitoloRighe(ic).Titolo = String.Format("{0}", ic + 1)
            c_conf.GriValoreStringa(ic, 0) = m_mc.Configurazione(ic).Nome
            c_conf.GriValoreNumero(ic, 1) = m_mc.Configurazione(ic).NumRig
            c_conf.GriValoreNumero(ic, 2) = m_mc.Configurazione(ic).NumCol
        Next ic

        ' Insert, delete and clear need at least one configuration. The add button stays enabled
        ' so the list can be started from empty.
        If m_mc.NumeroConfigurazioni > 0 Then
            c_conf_ins.Enabled = True
            c_conf_eli.Enabled = True
            c_conf_svu.Enabled = True
        Else
            c_conf_ins.Enabled = False
            c_conf_eli.Enabled = False
            c_conf_svu.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Suspends drawing, clears all layers and styles, and redraws the model. The selected
    ''' configuration row, the selected pile and m_cok are passed along, so selection changes alone
    ''' alter the picture. Drawing resumes at the end even when ott is False.
    ''' </summary>
    Private Sub CtrDisegnaCad(ByVal ott As Boolean)
        c_cad.CadSospendiDisegno = True

        c_cad.CadSvuotaLivelliEStili()

        ' Sfondo ed estremi per la geometria (in LUT)
        Disegni.dis_prop_wz1(m_mc, c_conf.GriSelRig, c_cmbpa.SelectedIndex, c_cad, m_cok, 2)

        ' The view is fitted only when asked; only the constructor passes True.
        If ott Then
            c_cad.CadVistaOttimizza()
        End If

        c_cad.CadSospendiDisegno = False
    End Sub

    ''' <summary>
    ''' Without a successful calculation the browser is hidden and the label shown. Otherwise a
    ''' report is built from the model and loaded into the browser.
    ''' </summary>
    Private Sub CtrAggiornaRelazione()
        If Not m_cok Then
            ' Niente risultati: non visualizza niente.
            c_lab_rel.Visible = True
            c_web_rel.Visible = False
            Return
        End If

        c_web_rel.Visible = True
        c_lab_rel.Visible = False

        ' stampato nel browser
        Dim r As RelRelazione
        ' The report is built from m_mc using the current unit system, so the printed values
        ' follow the units chosen in g_dp.
        r = Relazione.rel_temp_macro01_(m_mc, g_dp.UnitaMisura)

        Try
            ' Navigation is opened so that RelApriWebCtr can load the report;
            ' c_web_rel_DocumentCompleted closes it again. Exceptions from setting these
            ' properties are swallowed.
            c_web_rel.AllowNavigation = True
            c_web_rel.AllowWebBrowserDrop = True

        Catch ex As Exception
        End Try

        App.RelApriWebCtr(r, c_web_rel)
    End Sub


    ''' <summary>
    ''' Loads the model from m_mc.Dati. The counts stored in Dati drive the loops. The pile and
    ''' configuration lists are emptied first, so calling it again does not duplicate entries.
    ''' </summary>
    Private Sub LeggiDati()
        ' Tipologie di pali
        m_mc.SvuotaPali()
        For ii = 0 To m_mc.Dati.wz2_t02_npa - 1
            ' Each stored pile contributes its type and its index as one entry.
            m_mc.AggiungiPalo(m_mc.Dati.wz2_t02_tpa(ii), m_mc.Dati.wz2_t02_ipa(ii))
        Next ii

        ' Prove SPT, CPT, Stratigrafia
        m_mc.StratigrafiaIndice = m_mc.Dati.wz2_t02_ist
        m_mc.ProvaSptIndice = m_mc.Dati.wz2_t02_isp
        m_mc.ProvaCptIndice = m_mc.Dati.wz2_t02_icp

        ' Configurazioni
        m_mc.SvuotaConfigurazioni()
        ' Each stored configuration contributes its name, row count and column count.
        For ii = 0 To m_mc.Dati.wz2_t02_lc_n - 1
            m_mc.AggiungiConfigurazione(m_mc.Dati.wz2_t02_lc_no(ii), m_mc.Dati.wz2_t02_lc_nr(ii), m_mc.Dati.wz2_t02_lc_nc(ii))
        Next ii

        ' Azioni e dati della fondazione
        m_mc.FondazioneQuotaZ = m_mc.Dati.wz2_t02_fz
        m_mc.FondazioneAltezzaZ = m_mc.Dati.wz2_t02_flz
        m_mc.FondazioneLatoX = m_mc.Dati.wz2_t02_flx
        m_mc.FondazioneLatoY = m_mc.Dati.wz2_t02_fly
        m_mc.FondazioneFuoriuscita = m_mc.Dati.wz2_t02_fp
        m_mc.AzioniSluNd = m_mc.Dati.wz2_t02_slu_nd
        m_mc.AzioniSluCoeffPesoProprio = m_mc.Dati.wz2_t02_slu_cpp
        m_mc.AzioniSleNd = m_mc.Dati.wz2_t02_sle_nd
        m_mc.AzioniSleCoeffPesoProprio = m_mc.Dati.wz2_t02_sle_cpp
    End Sub

    ''' <summary>
    ''' The inverse of LeggiDati, run only on OK. At most 5 pile types and 100 configurations are
    ''' written, the same limits the add and insert buttons enforce. The Math.Min calls keep the
    ''' loops within those counts.
    ''' </summary>
    Private Sub ScriviDati()
        ' Tipologie di pali.
        m_mc.Dati.wz2_t02_npa = Math.Min(m_mc.NumeroPali, 5)
        For ii = 0 To m_mc.Dati.wz2_t02_npa - 1
            m_mc.Dati.wz2_t02_tpa(ii) = m_mc(ii)
            m_mc.Dati.wz2_t02_ipa(ii) = m_mc.PaloIndice(ii)
        Next ii

        ' Indici delle prove
        m_mc.Dati.wz2_t02_ist = m_mc.StratigrafiaIndice
        m_mc.Dati.wz2_t02_isp = m_mc.ProvaSptIndice
        m_mc.Dati.wz2_t02_icp = m_mc.ProvaCptIndice

        ' Configurazioni
        m_mc.Dati.wz2_t02_lc_n = Math.Min(m_mc.NumeroConfigurazioni, 100)
        For ii = 0 To m_mc.Dati.wz2_t02_lc_n - 1
            m_mc.Dati.wz2_t02_lc_no(ii) = m_mc.Configurazione(ii).Nome
            m_mc.Dati.wz2_t02_lc_nr(ii) = m_mc.Configurazione(ii).NumRig
            m_mc.Dati.wz2_t02_lc_nc(ii) = m_mc.Configurazione(ii).NumCol
        Next ii

        ' Fondazione
        m_mc.Dati.wz2_t02_fz = m_mc.FondazioneQuotaZ
        m_mc.Dati.wz2_t02_flz = m_mc.FondazioneAltezzaZ
        m_mc.Dati.wz2_t02_flx = m_mc.FondazioneLatoX
        m_mc.Dati.wz2_t02_fly = m_mc.FondazioneLatoY
        m_mc.Dati.wz2_t02_fp = m_mc.FondazioneFuoriuscita

        ' Azioni
        m_mc.Dati.wz2_t02_slu_nd = m_mc.AzioniSluNd
        m_mc.Dati.wz2_t02_slu_cpp = m_mc.AzioniSluCoeffPesoProprio
        m_mc.Dati.wz2_t02_sle_nd = m_mc.AzioniSleNd
        m_mc.Dati.wz2_t02_sle_cpp = m_mc.AzioniSleCoeffPesoProprio
    End Sub

    ''' <summary>
    ''' Changing the selected pile alters neither the model nor m_cok. CtrAggiorna updates the type
    ''' combo to that pile's type, then the drawing and report are refreshed.
    ''' </summary>
    Private Sub c_cmbpa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmbpa.SelectedIndexChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        ' The guard stays on while CtrAggiorna sets SelectedIndex on the other combos, so their
        ' handlers do not write back into m_mc.
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Appends a pile of type PaloCircolareCA with index 0. The model holds at most 5 pile types.
    ''' </summary>
    Private Sub c_tpa_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tpa_agg.Click
        If m_mc.NumeroPali >= 5 Then
            MessageBox.Show("Raggiunto il numero massimo di tipologie di palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Inserimento del nuovo elemento.
        m_mc.AggiungiPalo(TipoPalo.PaloCircolareCA, 0)
        m_cok = False

        m_DisattivaEvento = True
        CtrAggiorna()
        ' Imposta l'elemento appena inserito come elemento selezionato.
        c_cmbpa.SelectedIndex = m_mc.NumeroPali - 1
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Adds a pile at the selected position and then selects that same position. A selection is
    ''' required, and the 5-pile limit still applies.
    ''' </summary>
    Private Sub c_tpa_ins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tpa_ins.Click
        If m_mc.NumeroPali >= 5 Then
            MessageBox.Show("Raggiunto il numero massimo di tipologie di palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Linguetta corrente 
        Dim ic As Integer = c_cmbpa.SelectedIndex
        If ic < 0 Then
            MessageBox.Show("Selezionare una tipologia di palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Inserimento del nuovo elemento
        m_mc.InserisciPalo(ic, TipoPalo.PaloCircolareCA, 0)
        m_cok = False

        m_DisattivaEvento = True
        CtrAggiorna()
        ' Imposta l'elemento appena inserito come elemento selezionato.
        c_cmbpa.SelectedIndex = ic
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Deletes the selected pile, or the last one when nothing valid is selected. The selection
    ''' then moves to the same position, clamped to the new last index.
    ''' </summary>
    Private Sub c_tpa_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tpa_eli.Click
        If m_mc.NumeroPali <= 0 Then
            MessageBox.Show("Raggiunto il numero minimo di tipologie di palo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Linguetta corrente 
        Dim ic As Integer = c_cmbpa.SelectedIndex
        If ic < 0 OrElse ic >= m_mc.NumeroPali Then
            ic = m_mc.NumeroPali - 1
        End If

        ' Eliminazione dell'elemento dall'elenco.
        If ic >= 0 Then
            m_mc.EliminaPalo(ic)
            ' Example: with 3 piles, deleting index 2 leaves 2 piles and the selection becomes
            ' Min(2, 1) = 1. Deleting the only pile gives -1, so no selection is set and
            ' CtrAggiorna disables the type controls.
            ic = Math.Min(ic, m_mc.NumeroPali - 1)

            m_DisattivaEvento = True
            CtrAggiorna()
            If ic >= 0 Then
                ' Imposta l'elemento corrente come elemento selezionato.
                c_cmbpa.SelectedIndex = ic
            End If
            m_DisattivaEvento = False
        End If
        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Only a No answer cancels; after emptying, CtrAggiorna clears the type combo and disables its
    ''' buttons.
    ''' </summary>
    Private Sub c_tpa_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tpa_svu.Click
        ' Verifica coerenza e chiede esplicita conferma all'utente.
        If MessageBox.Show("Eliminare tutte le tipologie di palo?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
            Return
        End If

        ' Svuota tutto l'elenco.
        m_mc.SvuotaPali()
        m_cok = False

        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub


    ''' <summary>
    ''' Writes the chosen type into the selected pile. Nothing happens when no pile is selected.
    ''' </summary>
    Private Sub c_cmbtpa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmbtpa.SelectedIndexChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        ' Modifica e aggiorna.
        Dim tp As TipoPalo
        Dim tp_opis As Integer
        Dim ic As Integer

        ic = c_cmbpa.SelectedIndex
        If ic < 0 Then
            Return
        End If

        ' The combo position is mapped back to a (type, index) pair with the same call that built
        ' the list in CtrAggiorna. The pair is then stored for the selected pile through m_mc's
        ' default indexed property and PaloIndice.
        g_db.tp3_indice_parziale(c_cmbtpa.SelectedIndex, tp, tp_opis)
        m_mc(ic) = tp
        m_mc.PaloIndice(ic) = tp_opis

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Items are owner-drawn from g_db data; the same applies to the other three combos below.
    ''' </summary>
    Private Sub c_cmbtpa_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_cmbtpa.DrawItem
        WinCtr.tpa_drawitem(g_db, sender, e)
    End Sub

    Private Sub c_cmbtpa_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmbtpa.Resize
        ' Rilancia il disegno dell'elemento.
        c_cmbtpa.Invalidate()
    End Sub


    ''' <summary>
    ''' The combo position is stored as is, so it matches the model index only while the list stays
    ''' in g_db.st2 order, as CtrAggiorna fills it.
    ''' </summary>
    Private Sub c_cmbstr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmbstr.SelectedIndexChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.StratigrafiaIndice = c_cmbstr.SelectedIndex

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    Private Sub c_cmbstr_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_cmbstr.DrawItem
        WinCtr.str_drawitem(g_db, sender, e)
    End Sub

    Private Sub c_cmbstr_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmbstr.Resize
        ' Rilancia il disegno dell'elemento.
        c_cmbstr.Invalidate()
    End Sub


    ''' <summary>
    ''' The same direct mapping from combo position to model index, for ProvaSptIndice.
    ''' </summary>
    Private Sub c_cmbspt_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmbspt.SelectedIndexChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.ProvaSptIndice = c_cmbspt.SelectedIndex

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    Private Sub c_cmbspt_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_cmbspt.DrawItem
        WinCtr.pse_drawitem(g_db, sender, e)
    End Sub

    Private Sub c_cmbspt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmbspt.Resize
        ' Rilancia il disegno dell'elemento.
        c_cmbspt.Invalidate()
    End Sub


    ''' <summary>
    ''' The same direct mapping from combo position to model index, for ProvaCptIndice.
    ''' </summary>
    Private Sub c_cmbcpt_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmbcpt.SelectedIndexChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.ProvaCptIndice = c_cmbcpt.SelectedIndex

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    Private Sub c_cmbcpt_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_cmbcpt.DrawItem
        WinCtr.pce_drawitem(g_db, sender, e)
    End Sub

    Private Sub c_cmbcpt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_cmbcpt.Resize
        ' Rilancia il disegno dell'elemento.
        c_cmbcpt.Invalidate()
    End Sub


    ''' <summary>
    ''' Once the report has loaded, further navigation and drag-and-drop are blocked, so the browser
    ''' keeps showing the report. Exceptions are swallowed as in CtrAggiornaRelazione.
    ''' </summary>
    Private Sub c_web_rel_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles c_web_rel.DocumentCompleted
        Try
            c_web_rel.AllowNavigation = False
            c_web_rel.AllowWebBrowserDrop = False

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Negative values are refused; zero is accepted.
    ''' </summary>
    Private Sub c_azslu_nd_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_azslu_nd.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    ''' <summary>
    ''' Like every numeric field handler below: store the value, drop the previous result, redraw
    ''' without refitting the view, and refresh the report, which now shows the label.
    ''' </summary>
    Private Sub c_azslu_nd_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_azslu_nd.ISNumTextChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.AzioniSluNd = c_azslu_nd.NumValore

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Negative coefficients are refused; zero is accepted.
    ''' </summary>
    Private Sub c_azslu_cpp_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_azslu_cpp.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    Private Sub c_azslu_cpp_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_azslu_cpp.ISNumTextChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.AzioniSluCoeffPesoProprio = c_azslu_cpp.NumValore

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Negative values are refused; zero is accepted.
    ''' </summary>
    Private Sub c_azsle_nd_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_azsle_nd.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    Private Sub c_azsle_nd_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_azsle_nd.ISNumTextChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.AzioniSleNd = c_azsle_nd.NumValore

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Negative coefficients are refused; zero is accepted.
    ''' </summary>
    Private Sub c_azsle_cpp_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_azsle_cpp.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    Private Sub c_azsle_cpp_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_azsle_cpp.ISNumTextChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.AzioniSleCoeffPesoProprio = c_azsle_cpp.NumValore

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub


    ''' <summary>
    ''' The level is the only foundation value accepted without limits, including negative numbers.
    ''' </summary>
    Private Sub c_fond_zp_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_fond_zp.ISNumTextChanging
        e.ConsentiModifica = True
    End Sub

    Private Sub c_fond_zp_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_fond_zp.ISNumTextChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.FondazioneQuotaZ = c_fond_zp.NumValore

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' The height must be strictly positive, so zero is refused as well, unlike the action fields.
    ''' </summary>
    Private Sub c_fond_hz_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_fond_hz.ISNumTextChanging
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    Private Sub c_fond_hz_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_fond_hz.ISNumTextChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.FondazioneAltezzaZ = c_fond_hz.NumValore

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' The side length must be strictly positive.
    ''' </summary>
    Private Sub c_fond_lx_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_fond_lx.ISNumTextChanging
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    Private Sub c_fond_lx_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_fond_lx.ISNumTextChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.FondazioneLatoX = c_fond_lx.NumValore

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' The side length must be strictly positive.
    ''' </summary>
    Private Sub c_fond_ly_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_fond_ly.ISNumTextChanging
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    Private Sub c_fond_ly_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_fond_ly.ISNumTextChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.FondazioneLatoY = c_fond_ly.NumValore

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Zero is accepted here, unlike the height and side fields; only negative values are refused.
    ''' </summary>
    Private Sub c_fond_fp_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_fond_fp.ISNumTextChanging
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    Private Sub c_fond_fp_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_fond_fp.ISNumTextChanged
        ' Per evitare chiamate ricorsive.
        If m_DisattivaEvento Then
            Return
        End If

        m_mc.FondazioneFuoriuscita = c_fond_fp.NumValore

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub


    ''' <summary>
    ''' Selecting a grid row changes only which configuration is drawn. The model and m_cok are
    ''' untouched.
    ''' </summary>
    Private Sub c_conf_ISGriSelectedIndexChanged(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles c_conf.ISGriSelectedIndexChanged
        If m_DisattivaEvento Then
            Return
        End If

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' The name column accepts any text. The row and column counts must be greater than zero. While
    ''' the guard is on, the handler returns before setting ConsentiModifica.
    ''' </summary>
    Private Sub c_conf_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_conf.ISGriTextChanging
        If m_DisattivaEvento Then
            Return
        End If

        e.ConsentiModifica = True

        Select Case e.ICol
            Case 1
                If e.ValoreNumeroNuovo <= 0 Then
                    e.ConsentiModifica = False
                End If

            Case 2
                If e.ValoreNumeroNuovo <= 0 Then
                    e.ConsentiModifica = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Copies the edited cell into the configuration of that row.
    ''' </summary>
    Private Sub c_conf_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_conf.ISGriTextChanged
        If m_DisattivaEvento Then
            Return
        End If

        Select Case e.ICol
            Case 0
                m_mc.Configurazione(e.IRig).Nome = c_conf.GriValoreStringa(e.IRig, 0)
            Case 1
                ' Math.Floor and CInt drop the fractional part of the entered value, so 2.7 is
                ' stored as 2.
                m_mc.Configurazione(e.IRig).NumRig = CInt(Math.Floor(c_conf.GriValoreNumero(e.IRig, 1)))
            Case 2
                m_mc.Configurazione(e.IRig).NumCol = CInt(Math.Floor(c_conf.GriValoreNumero(e.IRig, 2)))
        End Select

        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub


    ''' <summary>
    ''' Appends a configuration named "2x2, 4pali" with 2 rows and 2 columns, up to a maximum of 100
    ''' configurations.
    ''' </summary>
    Private Sub c_conf_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_conf_agg.Click
        If m_mc.NumeroConfigurazioni >= 100 Then
            MessageBox.Show("Raggiunto il numero massimo di configurazioni.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Inserimento del nuovo elemento.
        m_mc.AggiungiConfigurazione("2x2, 4pali", 2, 2)
        m_cok = False

        m_DisattivaEvento = True
        CtrAggiorna()
        ' Imposta l'elemento appena inserito come elemento selezionato.
        c_conf.GriAttivaRiga(m_mc.NumeroConfigurazioni - 1)
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Adds a configuration at the selected row and activates that row. A selected row is required,
    ''' and the 100 limit still applies.
    ''' </summary>
    Private Sub c_conf_ins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_conf_ins.Click
        If m_mc.NumeroConfigurazioni >= 100 Then
            MessageBox.Show("Raggiunto il numero massimo di configurazioni.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Linguetta corrente 
        Dim ic As Integer = c_conf.GriSelRig
        If ic < 0 Then
            MessageBox.Show("Selezionare una riga.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Inserimento del nuovo elemento
        m_mc.InserisciConfigurazione(ic, "2x2, 4pali", 2, 2)
        m_cok = False

        m_DisattivaEvento = True
        CtrAggiorna()
        ' Imposta l'elemento appena inserito come elemento selezionato.
        c_conf.GriAttivaRiga(ic)
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Deletes the selected row, or the last row when none is valid.
    ''' </summary>
    Private Sub c_conf_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_conf_eli.Click
        If m_mc.NumeroConfigurazioni <= 0 Then
            MessageBox.Show("Raggiunto il numero minimo di configurazioni.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Linguetta corrente 
        Dim ic As Integer = c_conf.GriSelRig
        If ic < 0 OrElse ic >= m_mc.NumeroConfigurazioni Then
            ic = m_mc.NumeroConfigurazioni - 1
        End If

        ' Eliminazione dell'elemento dall'elenco.
        If ic >= 0 Then
            m_mc.EliminaConfigurazione(ic)
            ' Example: with 4 configurations, deleting row 3 gives Min(3, 2) = 2. Deleting the
            ' only row gives -1, and no row is activated.
            ic = Math.Min(ic, m_mc.NumeroConfigurazioni - 1)

            m_DisattivaEvento = True
            CtrAggiorna()
            If ic >= 0 Then
                ' Imposta l'elemento corrente come elemento selezionato.
                c_conf.GriAttivaRiga(ic)
            End If
            m_DisattivaEvento = False
        End If
        m_cok = False

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Only a No answer cancels. After emptying, CtrAggiorna sets the grid to zero rows and
    ''' disables insert, delete and clear.
    ''' </summary>
    Private Sub c_conf_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_conf_svu.Click
        ' Verifica coerenza e chiede esplicita conferma all'utente.
        If MessageBox.Show("Eliminare tutte le configurazioni?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
            Return
        End If

        ' Svuota tutto l'elenco.
        m_mc.SvuotaConfigurazioni()
        m_cok = False

        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub


    ''' <summary>
    ''' Errors from Calcola are reported through a message-box listener. m_cok becomes True only
    ''' when Calcola returns True; a failed calculation leaves it unchanged.
    ''' </summary>
    Private Sub c_bt_calc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_calc.Click
        ' Gestore degli errori.
        Dim errl As IErrAscoltatoreEsteso
        errl = New AppMsgMessageBox

        If m_mc.Calcola(errl) Then
            m_cok = True
        End If

        m_DisattivaEvento = True
        m_DisattivaEvento = False

        ' The redraw and report refresh show the new result when the calculation succeeded.
        CtrDisegnaCad(False)
        CtrAggiornaRelazione()
    End Sub

    ''' <summary>
    ''' Only OK copies the model back into m_mc.Dati. Cancel closes without ScriviDati, so Dati
    ''' keeps the values that LeggiDati read.
    ''' </summary>
    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        ScriviDati()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

End Class
