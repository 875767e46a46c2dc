' Provides a window for editing the soil types held in the global g_db arrays (prefix tt2_), each
' addressed by its index in the list on the left. Selecting an entry sets m_ite, and CtrAggiorna
' copies that record into the classification control, text boxes, three value grids and numeric
' fields. Change handlers on those controls write each edit straight back into g_db at m_ite,
' after validating it in the matching Changing event. Any code that fills controls from g_db
' raises m_DisattivaEvento first, so their change events are ignored and do not write the same
' values back. Add, duplicate, delete and clean-up commands change g_db, move m_ite to a valid
' index and reload the list and editors. The report tab shows an HTML table for the selected type.
Imports OmniaIS

Public Class FormTipoTerreno
#Region "Gestione form"

    ''' <summary>
    ''' Event guard shared by every handler. It starts True so that events raised while
    ''' InitializeComponent and CtrImposta fill the controls are ignored, and the constructor clears
    ''' it only at the end. Each later programmatic refresh sets it True around the update and False
    ''' afterwards, rather than restoring its previous value.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' Last window state seen by OnResize, updated only when the state actually changes.
    ''' </summary>
    Private m_wsold As FormWindowState = Me.WindowState
    ''' <summary>
    ''' Index of the soil type being edited, used as the first subscript of every g_db.tt2_ array in
    ''' this form. It starts at 0, and every command that changes the number of types moves it back
    ''' into 0..tt2_nro-1.
    ''' </summary>
    Private m_ite As Integer
    ''' <summary>
    ''' Main form, used to start the calculation and, through OFAggiorna(Me), to tell it that soil
    ''' types were deleted.
    ''' </summary>
    Private m_prc As Principale
    Friend Property FormPrincipale() As Principale
        Get
            Return m_prc
        End Get
        Set(ByVal value As Principale)
            m_prc = value
        End Set
    End Property

    ''' <summary>
    ''' Reloads the list and the editors from g_db with events suppressed, then repaints the list so
    ''' owner-drawn entries show current data.
    ''' </summary>
    Friend Sub OFAggiorna()
        m_DisattivaEvento = True
        Me.CtrAggiornaLista()
        Me.CtrAggiorna()
        c_lstter.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' The order matters: the controls are configured and loaded by CtrImposta while
    ''' m_DisattivaEvento is still True, and only then are user events enabled.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' A global boolean parameter chooses whether the window opens maximized.
        If g_dp.ParGlo(0).ParBoolean(3) Then
            Me.WindowState = FormWindowState.Maximized
        Else
            'Nop
        End If
        ' Puts the toolbar directly below the menu strip so that BarreInRighe can lay the top
        ' panel out in rows.
        c_tool.Location = New Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)
        m_ite = 0


        Me.CtrImposta()

        m_DisattivaEvento = False


        ' Another global boolean parameter enables font scaling through WGui.ScalaFontDpi.
        If g_dp.ParGlo(0).ParBoolean(4) Then
            WGui.ScalaFontDpi(Me, 96)
        End If

    End Sub

    ''' <summary>
    ''' Configures the three grids and the numeric fields once: column titles, widths, data types
    ''' and unit indices taken from g_dp.UnitaMisura. It then loads the first type. Because the
    ''' column data types are numeric, the grids can hand back numbers through GriValoreNumero.
    ''' </summary>
    Private Sub CtrImposta()

        c_status_cmdtitolo.Text = "Nessun comando attivo."
        c_status_cmdtitolo.Image = WinCtr.RisPallaGrigia()

        'c classifica
        c_tercfi.GriImposta(0, 3, False)
        c_tercfi.GriTitoloColonne(0).Titolo = "c"
        c_tercfi.GriTitoloColonne(0).Descrizione = "Coesione efficace"
        c_tercfi.GriTitoloColonne(0).Larghezza = 80
        c_tercfi.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_tercfi.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Pressione
        c_tercfi.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.GeoCoesione)
        c_tercfi.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Libero

        c_tercfi.GriTitoloColonne(1).Titolo = "fi"
        c_tercfi.GriTitoloColonne(1).Descrizione = "Angolo di resistenza al taglio"
        c_tercfi.GriTitoloColonne(1).Larghezza = 40
        c_tercfi.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_tercfi.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.AngoloPiano
        ' The angle column uses unit index 0 rather than an index looked up from the unit
        ' settings.
        c_tercfi.GriTitoloColonne(1).TipoDatoIndiceUnita = 0
        c_tercfi.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Libero

        c_tercfi.GriTitoloColonne(2).Titolo = "Descrizione"
        c_tercfi.GriTitoloColonne(2).Descrizione = "Descrizione"
        c_tercfi.GriTitoloColonne(2).Larghezza = 160
        c_tercfi.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Stringa

        'su classifica
        c_tersu.GriImposta(0, 2, False)
        c_tersu.GriTitoloColonne(0).Titolo = "su"
        c_tersu.GriTitoloColonne(0).Descrizione = "Resistenza al taglio non drenata"
        c_tersu.GriTitoloColonne(0).Larghezza = 80
        c_tersu.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_tersu.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Pressione
        c_tersu.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.GeoCoesione)
        c_tersu.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Libero

        c_tersu.GriTitoloColonne(1).Titolo = "Descrizione"
        c_tersu.GriTitoloColonne(1).Descrizione = "Descrizione"
        c_tersu.GriTitoloColonne(1).Larghezza = 200
        c_tersu.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Stringa

        'qum classifica
        c_terqum.GriImposta(0, 2, False)
        c_terqum.GriTitoloColonne(0).Titolo = "qum"
        c_terqum.GriTitoloColonne(0).Descrizione = "Resistenza a compressione uniassiale"
        c_terqum.GriTitoloColonne(0).Larghezza = 80
        c_terqum.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_terqum.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Pressione
        c_terqum.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.GeoCoesione)
        c_terqum.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Libero

        c_terqum.GriTitoloColonne(1).Titolo = "Descrizione"
        c_terqum.GriTitoloColonne(1).Descrizione = "Descrizione"
        c_terqum.GriTitoloColonne(1).Larghezza = 200
        c_terqum.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Stringa

        'gd gt
        c_tergd.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.GeoPeso)
        c_tergd.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Libero
        c_tergt.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.GeoPeso)
        c_tergt.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Libero

        'mecc
        c_termode1.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.GeoCoesione)
        c_termode1.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Libero
        c_termodg1.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.GeoCoesione)
        c_termodg1.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Libero
        'sism
        c_tervs.NumIndiceUnita = 2
        c_tervs.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Libero

        CtrAggiornaLista()
        CtrAggiorna()
    End Sub

    ''' <summary>
    ''' Keeps the list entries in step with g_db.tt2_nro. Entries are only 1-based numbers, for
    ''' example "1", "2", "3" for three types, so the list is rebuilt only when the count differs.
    ''' The visible content comes from the owner-draw handler.
    ''' </summary>
    Private Sub CtrAggiornaLista()
        c_lstter.BeginUpdate()

        If c_lstter.Items.Count <> g_db.tt2_nro Then
            c_lstter.Items.Clear()
            For i As Integer = 0 To g_db.tt2_nro - 1
                c_lstter.Items.Add(String.Format("{0}", i + 1))
            Next
        End If

        ' The selection is moved to m_ite only when it differs and is a valid index. Callers hold
        ' m_DisattivaEvento True here, so the resulting SelectedIndexChanged does not reload the
        ' editors a second time.
        If c_lstter.SelectedIndex <> m_ite AndAlso m_ite >= 0 AndAlso m_ite < c_lstter.Items.Count Then
            c_lstter.SelectedIndex = m_ite
        End If

        c_lstter.EndUpdate()
    End Sub

    ''' <summary>
    ''' Copies the record at m_ite from g_db into every editor. Callers must suppress events first,
    ''' or each assignment would trigger the write-back handlers. m_ite must be a valid index into
    ''' the tt2_ arrays.
    ''' </summary>
    Private Sub CtrAggiorna()
        Dim i, j, k As Integer

        c_tercla.TerTipo = g_db.tt2_tip(m_ite)
        c_tercla.TerClasseTerreno = New GeoClasseTerreno(g_db.tt2_tecl(m_ite))
        c_tercla.TerClasseRoccia = New GeoClasseRoccia(g_db.tt2_rore(m_ite), g_db.tt2_roco(m_ite))
        c_ternom.Text = g_db.tt2_nome(m_ite)
        c_terucol.Checked = g_db.tt2_ucol(m_ite)
        c_terdes.Text = g_db.tt2_desc(m_ite)

        ' The row count is set before filling so that rows 0..n-1 exist. Each row is titled
        ' 1-based, for example row 0 as "1" with the description "Valore 1".
        c_tercfi.GriNumRig = g_db.tt2_nvcfi(m_ite)
        For i = 0 To g_db.tt2_nvcfi(m_ite) - 1
            c_tercfi.GriTitoloRighe(i).Titolo = String.Format("{0}", i + 1)
            c_tercfi.GriTitoloRighe(i).Descrizione = String.Format("Valore {0}", i + 1)
            c_tercfi.GriValoreNumero(i, 0) = g_db.tt2_c(m_ite, i)
            c_tercfi.GriValoreNumero(i, 1) = g_db.tt2_fi(m_ite, i)
            c_tercfi.GriValoreStringa(i, 2) = g_db.tt2_dscfi(m_ite, i)
        Next

        c_tersu.GriNumRig = g_db.tt2_nvsu(m_ite)
        For j = 0 To g_db.tt2_nvsu(m_ite) - 1
            c_tersu.GriTitoloRighe(j).Titolo = String.Format("{0}", j + 1)
            c_tersu.GriTitoloRighe(j).Descrizione = String.Format("Valore {0}", j + 1)
            c_tersu.GriValoreNumero(j, 0) = g_db.tt2_su(m_ite, j)
            c_tersu.GriValoreStringa(j, 1) = g_db.tt2_dssu(m_ite, j)
        Next

        c_terqum.GriNumRig = g_db.tt2_nvqum(m_ite)
        For k = 0 To g_db.tt2_nvqum(m_ite) - 1
            c_terqum.GriTitoloRighe(k).Titolo = String.Format("{0}", k + 1)
            c_terqum.GriTitoloRighe(k).Descrizione = String.Format("Valore {0}", k + 1)
            c_terqum.GriValoreNumero(k, 0) = g_db.tt2_qum(m_ite, k)
            c_terqum.GriValoreStringa(k, 1) = g_db.tt2_dsqum(m_ite, k)
        Next

        c_tergd.NumValore = g_db.tt2_gd(m_ite)
        c_tergt.NumValore = g_db.tt2_gt(m_ite)
        c_termode1.NumValore = g_db.tt2_mode1(m_ite)
        c_termodg1.NumValore = g_db.tt2_modg1(m_ite)

        ' The liquefaction flag is kept as an integer: 0 unchecks the box and any other value
        ' checks it.
        If g_db.tt2_liqu(m_ite) = 0 Then
            c_terliqu.Checked = False
        Else
            c_terliqu.Checked = True
        End If

        ' g_db keeps vs in m/s while the control holds it in mm/s and shows it in m/s. For example,
        ' 250 m/s is loaded as 250000 and shown as 250. c_tervs_ISNumTextChanged converts back the other way.
        c_tervs.NumValore = UMis.ConvertiVelocita(g_db.tt2_vs(m_ite), UMis.UnitaVelocita.m_s, UMis.UnitaVelocita.mm_s)
    End Sub

    ''' <summary>
    ''' Rebuilds the report only while the report tab is visible, so the many callers that run after
    ''' each edit cost nothing on other tabs. With no list selection it shows an empty report.
    ''' </summary>
    Private Sub CtrAggiornaRelazione()
        If c_tab.SelectedTab IsNot c_tab_alt Then Exit Sub

        Dim rel As New RelRelazione

        If c_lstter.SelectedIndex >= 0 Then
            Dim tabella As RelETabella = Relazione.rel_dati_tipoterreno_(g_db, g_dp.UnitaMisura, c_lstter.SelectedIndex)
            If tabella IsNot Nothing Then
                rel.EleInserisci(tabella)
            End If
        End If

        ' Navigation is allowed so that RelApriWebCtr can load the generated page.
        ' c_web_rel_DocumentCompleted turns it off again once loading ends. Failures while setting
        ' these properties are ignored.
        Try
            c_web_rel.AllowNavigation = True
            c_web_rel.AllowWebBrowserDrop = True
        Catch ex As Exception
        End Try

        OmniaIS.App.RelApriWebCtr(rel, c_web_rel)
    End Sub

    ''' <summary>
    ''' Only records the new window state; nothing else in this form reads m_wsold.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)

        If Me.WindowState <> m_wsold Then
            m_wsold = Me.WindowState
        Else
            'Nop
        End If

    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)
        MyBase.OnResizeEnd(e)
    End Sub

    ''' <summary>
    ''' Escape closes or cancels the current command in c_cmd_coda, but only when the queue holds at
    ''' least one command and events are enabled.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)

        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        If e.KeyCode = Keys.Escape AndAlso c_cmd_coda.Numero > 0 Then
            c_cmd_coda.ChiudiOAnnulla(True)
        Else
            'nop
        End If
    End Sub

    ''' <summary>
    ''' Moving focus to a button raises Leave on a name or description box still being edited, and
    ''' its handler writes the text into g_db before the form goes away.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        c_bt_agg.Focus()
    End Sub

    ''' <summary>
    ''' Switching tabs recomputes the report; CtrAggiornaRelazione itself ignores every tab except
    ''' the report tab.
    ''' </summary>
    Private Sub c_tab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tab.SelectedIndexChanged
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        'Calcola la relazione.
        CtrAggiornaRelazione()

    End Sub

    ''' <summary>
    ''' Makes the clicked entry the current type, then reloads the editors and the report with
    ''' events suppressed.
    ''' </summary>
    Private Sub c_lstter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_lstter.SelectedIndexChanged

        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        m_ite = c_lstter.SelectedIndex

        m_DisattivaEvento = True
        CtrAggiorna()
        CtrAggiornaRelazione()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' List entries are owner-drawn from g_db by WinCtr.tte_drawitem, which is why edits to name,
    ''' colour, classification and the other list-related fields are followed by Invalidate.
    ''' </summary>
    Private Sub c_lstter_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_lstter.DrawItem
        WinCtr.tte_drawitem(g_db, sender, e)
    End Sub

    ''' <summary>
    ''' Repaints the owner-drawn entries so they follow the new list width.
    ''' </summary>
    Private Sub c_lstter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lstter.Resize
        c_lstter.Invalidate()
    End Sub

    ''' <summary>
    ''' Adds a new soil type using the category of the current one. A nonzero result from
    ''' db3_aggiungi_tipoterreno is treated as reaching the maximum count. The new type is selected
    ''' as the last index; for example, with 5 types, m_ite becomes 5.
    ''' </summary>
    Private Sub c_bt_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_agg.Click

        'Gestione tipi di terreno.
        Dim cat As CategoriaTerreno
        Dim inu As Integer

        cat = g_db.tt3_categoria_(m_ite)

        inu = g_db.db3_aggiungi_tipoterreno(cat)
        If inu <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di tipologie di terreno.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            'Nop
        End If

        m_ite = g_db.tt2_nro - 1

        m_DisattivaEvento = True
        CtrAggiornaLista()
        Me.CtrAggiorna()
        c_lstter.Invalidate()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Duplicates the current type. As with adding, a nonzero result means the limit was reached,
    ''' and the copy is selected at the last index.
    ''' </summary>
    Private Sub c_bt_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_dup.Click

        'Gestione tipi di terreno.
        Dim inu As Integer

        inu = g_db.db3_duplica_tipoterreno(m_ite)
        If inu <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di tipologie di terreno.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            'Nop
        End If

        m_ite = g_db.tt2_nro - 1

        m_DisattivaEvento = True
        CtrAggiornaLista()
        Me.CtrAggiorna()
        c_lstter.Invalidate()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Deletes the current type, keeping at least one. A type that st3_tipoterreno_utilizzato_
    ''' reports as used needs confirmation. Afterwards m_ite is clamped; for example, deleting index
    ''' 3 of 4 leaves 3 types and moves m_ite to 2. The main form is then notified.
    ''' </summary>
    Private Sub c_bt_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_eli.Click

        If g_db.tt2_nro <= 1 Then
            MessageBox.Show("Raggiunto il numero minimo di tipologie di terreno.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If g_db.st3_tipoterreno_utilizzato_(m_ite, False) Then
            Dim scelta As DialogResult
            scelta = MessageBox.Show("Attenzione: il terreno è utilizzato dal progetto. Eliminarlo comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If scelta = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        g_db.db3_elimina_tipoterreno(m_ite)

        If m_ite >= g_db.tt2_nro Then
            m_ite = g_db.tt2_nro - 1
        End If
        ' Guards the case of tt2_nro being 0, where the clamp above would give -1.
        If m_ite < 0 Then
            m_ite = 0
        End If

        m_DisattivaEvento = True
        CtrAggiornaLista()
        Me.CtrAggiorna()
        c_lstter.Invalidate()
        m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)

    End Sub

    ''' <summary>
    ''' Empties all soil types after confirmation and returns to index 0, then refreshes this form
    ''' and the main form.
    ''' </summary>
    Private Sub c_bt_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_svu.Click

        Dim scelta As DialogResult
        scelta = MessageBox.Show("Eliminare tutte le tipologie di terreno?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If scelta = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        g_db.db3_svuota_tipiterreno()
        m_ite = 0

        m_DisattivaEvento = True
        CtrAggiornaLista()
        Me.CtrAggiorna()
        c_lstter.Invalidate()
        m_DisattivaEvento = False

        m_prc.OFAggiorna(Me)

    End Sub

    ''' <summary>
    ''' Writes the four classification parts (type, soil subgroup, rock strength class and rock
    ''' continuity class) back to g_db, then repaints the list because entries are drawn from this
    ''' record.
    ''' </summary>
    Private Sub c_tercla_ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tercla.ISDatoCambiato
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        g_db.tt2_tip(m_ite) = c_tercla.TerTipo
        g_db.tt2_tecl(m_ite) = c_tercla.TerClasseTerreno.Sottogruppo
        g_db.tt2_rore(m_ite) = c_tercla.TerClasseRoccia.ClasseResistenza
        g_db.tt2_roco(m_ite) = c_tercla.TerClasseRoccia.ClasseContinuita

        m_DisattivaEvento = True
        c_lstter.Invalidate()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Enter commits the name immediately; other keys are left to the text box, and the Leave
    ''' handler below commits on focus loss.
    ''' </summary>
    Private Sub c_ternom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_ternom.KeyDown
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        If e.KeyCode <> Keys.Enter Then
            Exit Sub
        Else
            'nop
        End If

        g_db.tt2_nome(m_ite) = c_ternom.Text

        m_DisattivaEvento = True
        c_lstter.Invalidate()
        m_DisattivaEvento = False

    End Sub

    Private Sub c_ternom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ternom.Leave
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        g_db.tt2_nome(m_ite) = c_ternom.Text

        m_DisattivaEvento = True
        c_lstter.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Stores the checkbox state in tt2_ucol and repaints the list.
    ''' </summary>
    Private Sub c_terucol_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_terucol.CheckedChanged
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        g_db.tt2_ucol(m_ite) = c_terucol.Checked

        m_DisattivaEvento = True
        c_lstter.Invalidate()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Edits the colour in a dialog started from the stored colour. Only OK stores the result; the
    ''' list is repainted either way.
    ''' </summary>
    Private Sub c_tercol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tercol.Click
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        Dim frm As New FrmColore

        frm.ColColore = g_db.tt2_col(m_ite)

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            g_db.tt2_col(m_ite) = frm.ColColore
        End If

        m_DisattivaEvento = True
        c_lstter.Invalidate()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' After confirmation, replaces the colour with the one Disegni.ColoreTerreno derives from the
    ''' stored classification fields. The classification must therefore already be written to g_db,
    ''' which c_tercla_ISDatoCambiato does on every change.
    ''' </summary>
    Private Sub c_tercoldef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tercoldef.Click
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        If MessageBox.Show("Impostare il colore a quello di default, secondo la classificazione del terreno?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        g_db.tt2_col(m_ite) = Disegni.ColoreTerreno(g_db.tt2_tip(m_ite), g_db.tt2_tecl(m_ite), g_db.tt2_rore(m_ite), g_db.tt2_roco(m_ite))
        m_DisattivaEvento = True
        c_lstter.Invalidate()
        m_DisattivaEvento = False

    End Sub
    ''' <summary>
    ''' Same Enter and Leave commit pattern as the name box, applied to the description.
    ''' </summary>
    Private Sub c_terdes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_terdes.KeyDown
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        If e.KeyCode <> Keys.Enter Then
            Exit Sub
        Else
            'nop
        End If

        g_db.tt2_desc(m_ite) = c_terdes.Text

        m_DisattivaEvento = True
        c_lstter.Invalidate()
        m_DisattivaEvento = False

    End Sub

    Private Sub c_terdes_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_terdes.Leave
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        g_db.tt2_desc(m_ite) = c_terdes.Text

        m_DisattivaEvento = True
        c_lstter.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Validation before a cell changes: negative c or fi is refused by clearing ConsentiModifica,
    ''' while zero is accepted. The description column is not checked.
    ''' </summary>
    Private Sub c_tercfi_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_tercfi.ISGriTextChanging
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        Select Case e.ICol
            Case 0
                'Il valore deve essere >=0.
                If e.ValoreNumeroNuovo < 0 Then
                    e.ConsentiModifica = False
                End If
            Case 1
                'Il valore deve essere >=0.
                If e.ValoreNumeroNuovo < 0 Then
                    e.ConsentiModifica = False
                End If
        End Select


    End Sub
    ''' <summary>
    ''' Copies the edited cell into g_db at (m_ite, row), choosing the array by column: 0 to tt2_c,
    ''' 1 to tt2_fi and 2 to tt2_dscfi. The report is not refreshed here.
    ''' </summary>
    Private Sub c_tercfi_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_tercfi.ISGriTextChanged
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        Select Case e.ICol
            Case 0
                g_db.tt2_c(m_ite, e.IRig) = c_tercfi.GriValoreNumero(e.IRig, e.ICol)
            Case 1
                g_db.tt2_fi(m_ite, e.IRig) = c_tercfi.GriValoreNumero(e.IRig, e.ICol)
            Case 2
                g_db.tt2_dscfi(m_ite, e.IRig) = c_tercfi.GriValoreStringa(e.IRig, e.ICol)
        End Select

        m_DisattivaEvento = True
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Only the numeric su column is checked: negative values are refused and zero is allowed.
    ''' </summary>
    Private Sub c_tersu_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_tersu.ISGriTextChanging
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        Dim i As Integer = e.ICol
        'Il valore deve essere >=0.
        If i = 0 Then
            If e.ValoreNumeroNuovo < 0 Then
                e.ConsentiModifica = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Column 0 goes to tt2_su and column 1 to tt2_dssu, both at (m_ite, row).
    ''' </summary>
    Private Sub c_tersu_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_tersu.ISGriTextChanged
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        Select Case e.ICol
            Case 0
                g_db.tt2_su(m_ite, e.IRig) = c_tersu.GriValoreNumero(e.IRig, e.ICol)
            Case 1
                g_db.tt2_dssu(m_ite, e.IRig) = c_tersu.GriValoreStringa(e.IRig, e.ICol)
        End Select

        m_DisattivaEvento = True
        m_DisattivaEvento = False

    End Sub


    ''' <summary>
    ''' Same rule as su: negative qum values are refused and zero is allowed.
    ''' </summary>
    Private Sub c_terqum_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_terqum.ISGriTextChanging
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        Dim i As Integer = e.ICol
        'Il valore deve essere >=0.
        If i = 0 Then
            If e.ValoreNumeroNuovo < 0 Then
                e.ConsentiModifica = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Column 0 goes to tt2_qum and column 1 to tt2_dsqum, both at (m_ite, row).
    ''' </summary>
    Private Sub c_terqum_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_terqum.ISGriTextChanged
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        Select Case e.ICol
            Case 0
                g_db.tt2_qum(m_ite, e.IRig) = c_terqum.GriValoreNumero(e.IRig, e.ICol)
            Case 1
                g_db.tt2_dsqum(m_ite, e.IRig) = c_terqum.GriValoreStringa(e.IRig, e.ICol)
        End Select

        m_DisattivaEvento = True
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Unlike the grids, the numeric fields refuse zero as well as negative values, so a unit
    ''' weight must be strictly positive.
    ''' </summary>
    Private Sub c_tergd_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_tergd.ISNumTextChanging
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        'Il valore deve essere positivo.
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
        End If

    End Sub
    ''' <summary>
    ''' Stores the dry unit weight and refreshes the report. Events stay suppressed during the
    ''' refresh.
    ''' </summary>
    Private Sub c_tergd_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tergd.ISNumTextChanged
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        g_db.tt2_gd(m_ite) = c_tergd.NumValore

        m_DisattivaEvento = True
        CtrAggiornaRelazione()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Same strict positivity rule for the second unit weight field.
    ''' </summary>
    Private Sub c_tergt_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_tergt.ISNumTextChanging
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        'Il valore deve essere positivo.
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
        End If

    End Sub
    ''' <summary>
    ''' Stores tt2_gt and refreshes the report under the event guard.
    ''' </summary>
    Private Sub c_tergt_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tergt.ISNumTextChanged
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        g_db.tt2_gt(m_ite) = c_tergt.NumValore

        m_DisattivaEvento = True
        CtrAggiornaRelazione()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' The modulus must be strictly positive; zero is refused.
    ''' </summary>
    Private Sub c_termode1_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_termode1.ISNumTextChanging
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        'Il valore deve essere positivo.
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
        End If

    End Sub
    ''' <summary>
    ''' Stores tt2_mode1 and refreshes the report.
    ''' </summary>
    Private Sub c_termode1_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_termode1.ISNumTextChanged
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        g_db.tt2_mode1(m_ite) = c_termode1.NumValore

        m_DisattivaEvento = True
        CtrAggiornaRelazione()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Same strict positivity rule for the second modulus.
    ''' </summary>
    Private Sub c_termodg1_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_termodg1.ISNumTextChanging
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        'Il valore deve essere positivo.
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
        End If

    End Sub
    ''' <summary>
    ''' Stores tt2_modg1 and refreshes the report.
    ''' </summary>
    Private Sub c_termodg1_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_termodg1.ISNumTextChanged
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        g_db.tt2_modg1(m_ite) = c_termodg1.NumValore

        m_DisattivaEvento = True
        CtrAggiornaRelazione()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' vs must be strictly positive. The check runs on the control value in mm/s, and its sign is
    ''' the same in m/s.
    ''' </summary>
    Private Sub c_tervs_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_tervs.ISNumTextChanging
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        'Il valore deve essere positivo.
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
        End If

    End Sub
    Private Sub c_tervs_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tervs.ISNumTextChanged
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        ' The control holds mm/s and g_db stores m/s. For example, 250 typed (250000 in the control)
        ' is saved as 250.
        g_db.tt2_vs(m_ite) = UMis.ConvertiVelocita(c_tervs.NumValore, UMis.UnitaVelocita.mm_s, UMis.UnitaVelocita.m_s)

        m_DisattivaEvento = True
        CtrAggiornaRelazione()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' The checkbox is stored as the integers 1 and 0, matching the 0 versus nonzero test in
    ''' CtrAggiorna. Both the report and the list are refreshed.
    ''' </summary>
    Private Sub c_terliqu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_terliqu.CheckedChanged
        If m_DisattivaEvento Then
            Exit Sub
        Else
            'Nop
        End If

        If c_terliqu.Checked Then
            g_db.tt2_liqu(m_ite) = 1
        Else
            g_db.tt2_liqu(m_ite) = 0
        End If

        m_DisattivaEvento = True
        CtrAggiornaRelazione()
        c_lstter.Invalidate()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Each type holds at most 20 c/fi rows. With no grid row selected a row is appended; otherwise
    ''' tt3_inserisci_cfi receives the selected row index. After reloading, the same row index is
    ''' activated again.
    ''' </summary>
    Private Sub c_tercfi_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tercfi_agg.Click
        If g_db.tt2_nvcfi(m_ite) >= 20 Then
            MessageBox.Show("Raggiunto il numero massimo di valori.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            'Nop
        End If

        Dim irig As Integer

        irig = c_tercfi.GriSelRig
        If irig < 0 Then
            g_db.tt3_aggiungi_cfi(m_ite)
        Else
            g_db.tt3_inserisci_cfi(m_ite, irig)
        End If

        m_DisattivaEvento = True
        CtrAggiorna()
        If irig >= 0 Then c_tercfi.GriAttivaRiga(irig)
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Deletes the selected row, or the last row when none or an out-of-range row is selected. For
    ''' example, with 4 rows and no selection, row 3 is removed. With no rows it does nothing.
    ''' </summary>
    Private Sub c_tercfi_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tercfi_eli.Click
        Dim irig As Integer

        irig = c_tercfi.GriSelRig
        If irig < 0 OrElse irig >= g_db.tt2_nvcfi(m_ite) Then irig = g_db.tt2_nvcfi(m_ite) - 1
        If irig < 0 Then Exit Sub

        g_db.tt3_elimina_cfi(m_ite, irig)

        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Clears all c/fi rows of the current type after confirmation.
    ''' </summary>
    Private Sub c_tercfi_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tercfi_svu.Click
        Dim scelta As DialogResult
        scelta = MessageBox.Show("Eliminare tutti i valori?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If scelta = Windows.Forms.DialogResult.No Then
            Exit Sub
        Else
            'Nop
        End If

        g_db.tt3_svuota_cfi(m_ite)

        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' db3_dati_intstrati_ is given the current type index and the local variables for it to fill
    ''' with the stratum index, vertical borehole and SPT/CPT test lists. A False result means the
    ''' type is not found in any stratigraphy, and the user is told so. Otherwise the interpretation
    ''' window opens for the cohesive su parameter.
    ''' </summary>
    Private Sub c_tercfi_sugg_Click(sender As Object, e As EventArgs) Handles c_tercfi_sugg.Click
        Dim iso As Integer = -1
        Dim ist As Integer = -1
        Dim sv As IGeoSondaggioVerticale = Nothing
        Dim listaprovespt As System.Collections.Generic.IList(Of IGeoProvaSPT) = Nothing
        Dim listaprovecpt As System.Collections.Generic.IList(Of IGeoProvaCPT) = Nothing

        Dim rl As Boolean

        rl = g_db.db3_dati_intstrati_(m_ite, iso, ist, sv, listaprovespt, listaprovecpt)
        If rl = False Then
            MessageBox.Show("Occorre scegliere un terreno presente in una stratigrafia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        g_dp.ApriIntStrato(Me, Geo.Parametro.gParAbacoCohesivesuv, sv, ist, listaprovespt, listaprovecpt)

    End Sub

    ''' <summary>
    ''' Same 20-row cap and append-or-insert logic as the c/fi grid, applied to su values.
    ''' </summary>
    Private Sub c_tersu_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tersu_agg.Click
        If g_db.tt2_nvsu(m_ite) >= 20 Then
            MessageBox.Show("Raggiunto il numero massimo di valori.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            'Nop
        End If

        Dim irig As Integer

        irig = c_tersu.GriSelRig
        If irig < 0 Then
            g_db.tt3_aggiungi_su(m_ite)
        Else
            g_db.tt3_inserisci_su(m_ite, irig)
        End If

        m_DisattivaEvento = True
        CtrAggiorna()
        If irig >= 0 Then c_tersu.GriAttivaRiga(irig)
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Deletes the selected su row, falling back to the last row, and does nothing when the grid is
    ''' empty.
    ''' </summary>
    Private Sub c_tersu_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tersu_eli.Click
        Dim irig As Integer

        irig = c_tersu.GriSelRig
        If irig < 0 OrElse irig >= g_db.tt2_nvsu(m_ite) Then irig = g_db.tt2_nvsu(m_ite) - 1
        If irig < 0 Then Exit Sub

        g_db.tt3_elimina_su(m_ite, irig)

        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Clears every su value of the current type after confirmation.
    ''' </summary>
    Private Sub c_tersu_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tersu_svu.Click
        Dim scelta As DialogResult
        scelta = MessageBox.Show("Eliminare tutti i valori?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If scelta = Windows.Forms.DialogResult.No Then
            Exit Sub
        Else
            'Nop
        End If

        g_db.tt3_svuota_su(m_ite)

        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Same stratigraphy lookup as the c/fi suggestion, but opens the interpretation with the
    ''' SPT-based su parameter.
    ''' </summary>
    Private Sub c_tersu_sugg_Click(sender As Object, e As EventArgs) Handles c_tersu_sugg.Click
        Dim iso As Integer = -1
        Dim ist As Integer = -1
        Dim sv As IGeoSondaggioVerticale = Nothing
        Dim listaprovespt As System.Collections.Generic.IList(Of IGeoProvaSPT) = Nothing
        Dim listaprovecpt As System.Collections.Generic.IList(Of IGeoProvaCPT) = Nothing

        Dim rl As Boolean

        rl = g_db.db3_dati_intstrati_(m_ite, iso, ist, sv, listaprovespt, listaprovecpt)
        If rl = False Then
            MessageBox.Show("Occorre scegliere un terreno presente in una stratigrafia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        g_dp.ApriIntStrato(Me, Geo.Parametro.gParAbacoUnCoheCoraspSPTsu, sv, ist, listaprovespt, listaprovecpt)

    End Sub

    ''' <summary>
    ''' Same 20-row cap and append-or-insert logic as the other grids, applied to qum values.
    ''' </summary>
    Private Sub c_terqum_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_terqum_agg.Click
        If g_db.tt2_nvqum(m_ite) >= 20 Then
            MessageBox.Show("Raggiunto il numero massimo di valori.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            'Nop
        End If

        Dim irig As Integer

        irig = c_terqum.GriSelRig
        If irig < 0 Then
            g_db.tt3_aggiungi_qum(m_ite)
        Else
            g_db.tt3_inserisci_qum(m_ite, irig)
        End If

        m_DisattivaEvento = True
        CtrAggiorna()
        If irig >= 0 Then c_terqum.GriAttivaRiga(irig)
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Deletes the selected qum row, or the last row when no valid row is selected.
    ''' </summary>
    Private Sub c_terqum_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_terqum_eli.Click
        Dim irig As Integer

        irig = c_terqum.GriSelRig
        If irig < 0 OrElse irig >= g_db.tt2_nvqum(m_ite) Then irig = g_db.tt2_nvqum(m_ite) - 1
        If irig < 0 Then Exit Sub

        g_db.tt3_elimina_qum(m_ite, irig)

        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Clears every qum value of the current type after confirmation.
    ''' </summary>
    Private Sub c_terqum_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_terqum_svu.Click
        Dim scelta As DialogResult
        scelta = MessageBox.Show("Eliminare tutti i valori?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If scelta = Windows.Forms.DialogResult.No Then
            Exit Sub
        Else
            'Nop
        End If

        g_db.tt3_svuota_qum(m_ite)

        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    ''' <summary>
    ''' Locks the report browser once a page has loaded, so the user cannot navigate away or drop
    ''' content onto it. CtrAggiornaRelazione unlocks it before each reload.
    ''' </summary>
    Private Sub c_web_rel_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles c_web_rel.DocumentCompleted
        Try
            c_web_rel.AllowNavigation = False
            c_web_rel.AllowWebBrowserDrop = False
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Menu"

    ''' <summary>
    ''' Opens the soil suggestion manual; any error while opening it is ignored.
    ''' </summary>
    Private Sub c_sugter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_sugter.Click

        Try
            g_dp.ApriManualePDF("sugg.terreno.pdf")
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Enables the two cancel commands only while the command queue holds at least one command.
    ''' </summary>
    Private Sub m_stru_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_stru.DropDownOpening
        'Aggiorna menu

        If c_cmd_coda.Numero > 0 Then

            m_stru_cmdannult.Enabled = True
            m_stru_cmdanntut.Enabled = True

        Else

            m_stru_cmdannult.Enabled = False
            m_stru_cmdanntut.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' The menu entries delegate to the toolbar handlers so that both paths run the same code.
    ''' </summary>
    Private Sub m_stru_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_calcola.Click
        c_tool_calcola_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Starts the project calculation through the main form.
    ''' </summary>
    Private Sub c_tool_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_calcola.Click
        m_prc.ProgEseguiCalcolo(False)
    End Sub

    Private Sub m_stru_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_esci.Click
        c_tool_esci_Click(sender, e)
    End Sub

    Private Sub c_tool_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_esci.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes or cancels only the last queued command, while the next handler cancels them all.
    ''' </summary>
    Private Sub m_stru_cmdannult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdannult.Click
        If c_cmd_coda.Numero > 0 Then c_cmd_coda.ChiudiOAnnulla(True)
    End Sub
    Private Sub m_stru_cmdanntut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdanntut.Click
        If c_cmd_coda.Numero > 0 Then c_cmd_coda.AnnullaTutto(True)
    End Sub
    Private Sub m_ter_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_ter_elidop.Click
        c_tool_elidop_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Removes duplicate soil types, then clamps m_ite into the new range and reloads. The early
    ''' exit on m_DisattivaEvento skips the command while a refresh is running. The list is not
    ''' invalidated here, unlike after a single deletion.
    ''' </summary>
    Private Sub c_tool_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_elidop.Click
        'Gestione tipi di terreno.
        If m_DisattivaEvento Then Exit Sub

        g_db.db3_elimina_tipiterreno_duplicati()

        If m_ite >= g_db.tt2_nro Then
            m_ite = g_db.tt2_nro - 1
        End If
        If m_ite < 0 Then
            m_ite = 0
        End If

        m_DisattivaEvento = True
        CtrAggiornaLista()
        Me.CtrAggiorna()
        m_DisattivaEvento = False

    End Sub
    ''' <summary>
    ''' Menu entry for removing unused types, sharing the toolbar handler.
    ''' </summary>
    Private Sub m_ter_elinut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_ter_elinut.Click
        c_tool_elinut_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Removes every soil type that db3_elimina_tipiterreno_inutilizzati treats as unused, then
    ''' clamps m_ite as after a deletion, with 0 when none remain, and reloads.
    ''' </summary>
    Private Sub c_tool_elinut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_elinut.Click
        'Gestione tipi di terreno.
        If m_DisattivaEvento Then Exit Sub

        g_db.db3_elimina_tipiterreno_inutilizzati()

        If m_ite >= g_db.tt2_nro Then
            m_ite = g_db.tt2_nro - 1
        End If
        If m_ite < 0 Then
            m_ite = 0
        End If

        m_DisattivaEvento = True
        CtrAggiornaLista()
        Me.CtrAggiorna()
        m_DisattivaEvento = False

    End Sub
#End Region

End Class
