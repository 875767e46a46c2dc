' Edits the stratigraphies stored in the global g_db, one at a time, chosen by the index m_ist
' from an owner-drawn list. On display, data flows out of g_db: CtrAggiornaLista keeps the list
' items in step with the stratigraphy count, and CtrAggiorna copies every value of stratigraphy
' m_ist into the layer grid c_stra, the water-table grid c_fald and the numeric fields. On edit,
' data flows back: each *Changing handler can reject a value by clearing ConsentiModifica, each
' *Changed handler writes the accepted value into g_db, re-reads the controls and then calls
' m_prc.OFAggiorna so the owner form can refresh. The flag m_DisattivaEvento is held True around
' every programmatic refresh, so control events raised by that refresh are not taken as user
' edits. m_prc has to be assigned through FormPrincipale before the user edits anything.
Imports OmniaIS

Public Class FormStratigrafie
    ''' <summary>
    ''' Starts True so that control events raised by InitializeComponent and CtrImposta during
    ''' construction are ignored. Field initializers run before the constructor body, so the guard
    ''' is already set when the designer code fills the controls.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' Last window state seen by OnResize. It is read from WindowState when the field is
    ''' initialized, before the constructor may switch the form to Maximized.
    ''' </summary>
    Private m_wsold As System.Windows.Forms.FormWindowState = Me.WindowState
    ''' <summary>
    ''' Index of the stratigraphy shown in the grids and fields, used as the first index of nearly
    ''' every g_db.st2_* access. Handlers that remove stratigraphies clamp it back into
    ''' 0..st2_nro-1.
    ''' </summary>
    Private m_ist As Integer
    ''' <summary>
    ''' Owner form that receives OFAggiorna notifications after edits. The handlers call it without
    ''' a Nothing check.
    ''' </summary>
    Private m_prc As Principale

    ''' <summary>
    ''' The order of steps matters. Controls are configured and filled by CtrImposta while
    ''' m_DisattivaEvento is still True, and the guard is cleared only afterwards. At this point
    ''' m_prc is still Nothing, so any Changed handler that ran here would fail on m_prc.OFAggiorna.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If (g_dp.ParGlo(0).ParBoolean(3) = True) Then
            Me.WindowState = FormWindowState.Maximized
        End If

        ' Places the toolstrip directly under the menu strip: with the menu at Y = 0 and a height
        ' of 24, the toolbar goes to Y = 24.
        c_tool.Location = New System.Drawing.Point(c_menu.Location.X, c_menu.Location.Y + c_menu.Height)
        BarreInRighe(ToolStripContainer1.TopToolStripPanel)

        m_ist = 0

        CtrImposta()
        ' From here on, control events count as user edits and are written back to g_db.
        m_DisattivaEvento = False

        If g_dp.ParGlo(0).ParBoolean(4) Then
            WGui.ScalaFontDpi(Me, 96)
        End If
    End Sub

    ''' <summary>
    ''' Has to be set by whoever creates the form, because the edit handlers dereference m_prc.
    ''' </summary>
    Friend Property FormPrincipale() As Principale
        Get
            Return Me.m_prc
        End Get
        Set(ByVal value As Principale)
            Me.m_prc = value
        End Set
    End Property

    ''' <summary>
    ''' Entry point for outside callers when g_db has changed elsewhere. It refreshes under the
    ''' guard and does not call m_prc back, so the owner and this form cannot notify each other in a
    ''' loop.
    ''' </summary>
    Friend Sub OFAggiorna()
        m_DisattivaEvento = True

        '--- Aggiorna dati
        CtrAggiornaLista()
        CtrAggiorna()
        ' The list is owner-drawn from g_db, so changed names or contents only appear when the
        ' items are repainted. The items themselves do not change.
        c_lststr.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' One-time column setup for both grids, then the first fill. The layer grid has four columns:
    ''' top elevation, bottom elevation, soil type chosen from a list, and a yes/no flag. The
    ''' water-table grid has six columns. Elevation columns use the Gen length unit with OrdineBase
    ''' rounding.
    ''' </summary>
    Private Sub CtrImposta()
        c_status_cmdtitolo.Text = "Nessun comando attivo."
        c_status_cmdtitolo.Image = RisPallaGrigia()
        c_stra.GriImposta(0, 4, False)
        c_stra.GriTitoloColonne(0).Titolo = "Z. ini."
        c_stra.GriTitoloColonne(0).Descrizione = "Quota iniziale"
        c_stra.GriTitoloColonne(0).Larghezza = 60
        c_stra.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TESTO_NUMERICO
        c_stra.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_stra.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Gen)
        c_stra.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OrdineBase
        c_stra.GriTitoloColonne(0).TipoDatoOpzioniNumero.OrdineBase = -2
        c_stra.GriTitoloColonne(1).Titolo = "Z. fin."
        c_stra.GriTitoloColonne(1).Descrizione = "Quota finale"
        c_stra.GriTitoloColonne(1).Larghezza = 60
        c_stra.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TESTO_NUMERICO
        c_stra.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_stra.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Gen)
        c_stra.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OrdineBase
        c_stra.GriTitoloColonne(1).TipoDatoOpzioniNumero.OrdineBase = -2
        c_stra.GriTitoloColonne(2).Titolo = "Tipo"
        c_stra.GriTitoloColonne(2).Descrizione = "Tipologia di terreno"
        c_stra.GriTitoloColonne(2).Larghezza = 280
        c_stra.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.ELENCO
        ' Builds the soil-type choices in g_db order, so list position i is soil type i. The value
        ' stored in column 2 is that index. With tt2_nro = 0, Dim s(-1) yields an empty array.
        Dim s(g_db.tt2_nro - 1) As String
        For i As Integer = 0 To g_db.tt2_nro - 1
            s(i) = g_db.tt3_nome_terreno_(i, True, True)
        Next
        c_stra.GriTitoloColonne(2).TipoDatoElenco = s
        c_stra.GriTitoloColonne(3).Titolo = "No cin."
        c_stra.GriTitoloColonne(3).Descrizione = "Disattiva l'interazione cinematica tra questo strato e quello successivo (sottostante)?"
        c_stra.GriTitoloColonne(3).Larghezza = 75
        ' Column 3 is a yes/no cell, read and written as a Boolean through GriValoreBooleano.
        c_stra.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.SINO
        c_fald.GriImposta(0, 6, False)
        c_fald.GriTitoloColonne(0).Titolo = "Z. ini."
        c_fald.GriTitoloColonne(0).Descrizione = "Quota iniziale"
        c_fald.GriTitoloColonne(0).Larghezza = 70
        c_fald.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TESTO_NUMERICO
        c_fald.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_fald.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Gen)
        c_fald.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OrdineBase
        c_fald.GriTitoloColonne(0).TipoDatoOpzioniNumero.OrdineBase = -2
        c_fald.GriTitoloColonne(1).Titolo = "Z. fin."
        c_fald.GriTitoloColonne(1).Descrizione = "Quota finale"
        c_fald.GriTitoloColonne(1).Larghezza = 70
        c_fald.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TESTO_NUMERICO
        c_fald.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_fald.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Gen)
        c_fald.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OrdineBase
        c_fald.GriTitoloColonne(1).TipoDatoOpzioniNumero.OrdineBase = -2
        c_fald.GriTitoloColonne(2).Titolo = "gw"
        c_fald.GriTitoloColonne(2).Descrizione = "Peso di volume"
        c_fald.GriTitoloColonne(2).Larghezza = 70
        c_fald.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.TESTO_NUMERICO
        c_fald.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.PesoDiVolume
        ' Unit weight uses a different unit typology (Generica3) and a different rounding order
        ' (-5) from the elevation columns.
        c_fald.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Generica3)
        c_fald.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OrdineBase
        c_fald.GriTitoloColonne(2).TipoDatoOpzioniNumero.OrdineBase = -5
        c_fald.GriTitoloColonne(3).Titolo = "Attiva"
        c_fald.GriTitoloColonne(3).Descrizione = "Falda attiva"
        c_fald.GriTitoloColonne(3).Larghezza = 70
        c_fald.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.ELENCO
        ' List index 0 stands for False and index 1 for True. CtrAggiorna and
        ' c_fald_ISGriTextChanged map the g_db booleans to these indices in both directions.
        c_fald.GriTitoloColonne(3).TipoDatoElenco = New String() {"No", "Si"}
        c_fald.GriTitoloColonne(4).Titolo = "Usa Zp"
        c_fald.GriTitoloColonne(4).Descrizione = "Usa quota piezometrica"
        c_fald.GriTitoloColonne(4).Larghezza = 70
        c_fald.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.ELENCO
        c_fald.GriTitoloColonne(4).TipoDatoElenco = New String() {"No", "Si"}
        c_fald.GriTitoloColonne(5).Titolo = "Z. piez."
        c_fald.GriTitoloColonne(5).Descrizione = "Quota piezometrica"
        c_fald.GriTitoloColonne(5).Larghezza = 70
        c_fald.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.TESTO_NUMERICO
        c_fald.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_fald.GriTitoloColonne(5).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Gen)
        c_fald.GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OrdineBase
        c_fald.GriTitoloColonne(5).TipoDatoOpzioniNumero.OrdineBase = -2
        ' The three coefficient fields share the Gen unit typology with OrdineUnita rounding.
        ' c_pfd is not configured here.
        c_cm_slu.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Gen)
        c_cm_slu.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OrdineUnita
        c_cm_slei.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Gen)
        c_cm_slei.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OrdineUnita
        c_cm_slel.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Gen)
        c_cm_slel.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OrdineUnita
        ' The first fill runs while the constructor still holds the guard, so the values it loads
        ' do not trigger write-back.
        CtrAggiornaLista()
        CtrAggiorna()
    End Sub

    ''' <summary>
    ''' The count of items is the only thing compared. If a stratigraphy is removed and another
    ''' added, the count matches and the existing items are kept, and only the later Invalidate
    ''' repaints them. Callers hold the guard, so setting SelectedIndex does not re-enter
    ''' c_lststr_SelectedIndexChanged.
    ''' </summary>
    Private Sub CtrAggiornaLista()
        c_lststr.BeginUpdate()
        If c_lststr.Items.Count <> g_db.st2_nro Then
            c_lststr.Items.Clear()
            For i As Integer = 0 To g_db.st2_nro - 1
                c_lststr.Items.Add(New PrxLstStratigrafia(g_db, i))
            Next
        End If
        ' The selection is moved to m_ist only when m_ist is a valid item index. An out-of-range
        ' m_ist leaves the current selection untouched.
        If c_lststr.SelectedIndex <> m_ist AndAlso m_ist >= 0 AndAlso m_ist < c_lststr.Items.Count Then
            c_lststr.SelectedIndex = m_ist
        End If
        c_lststr.EndUpdate()
    End Sub

    ''' <summary>
    ''' Copies every value of stratigraphy m_ist into the controls, so m_ist must be a valid index
    ''' before the call. Grid row counts are reset from g_db each time, so rows added or removed by
    ''' other handlers appear after this call.
    ''' </summary>
    Private Sub CtrAggiorna()
        ' The two elidop commands are enabled only while at least one stratigraphy exists.
        m_ter_elidop.Enabled = g_db.st2_nro >= 1
        c_tool_elidop.Enabled = g_db.st2_nro >= 1
        c_dessez.Text = g_db.st2_nome(m_ist)
        c_stra.GriNumRig = g_db.st2_strnro(m_ist)
        ' Only the length is compared, so the soil-type names are re-read only when types have
        ' been added or removed since the last fill.
        If c_stra.GriTitoloColonne(2).TipoDatoElenco.Length <> g_db.tt2_nro Then
            Dim s(g_db.tt2_nro - 1) As String
            For i As Integer = 0 To g_db.tt2_nro - 1
                s(i) = g_db.tt3_nome_terreno_(i, True, True)
            Next
            c_stra.GriTitoloColonne(2).TipoDatoElenco = s
        End If
        ' Rows are numbered from 1 for display: row 0 is titled "1" with the description "Strato
        ' 1". Top and bottom elevations are read through the st3_strato_z0_ and st3_strato_z1_
        ' accessors, not through the raw st2_strz0 and st2_strz1 arrays that the edit handlers
        ' write.
        For i As Integer = 0 To g_db.st2_strnro(m_ist) - 1
            c_stra.GriTitoloRighe(i).Titolo = i + 1
            c_stra.GriTitoloRighe(i).Descrizione = "Strato " & (i + 1)
            c_stra.GriValoreNumero(i, 0) = g_db.st3_strato_z0_(m_ist, i)
            c_stra.GriValoreNumero(i, 1) = g_db.st3_strato_z1_(m_ist, i)
            c_stra.GriValoreIndice(i, 2) = g_db.st2_strtt(m_ist, i)
            c_stra.GriValoreBooleano(i, 3) = g_db.st2_strdic(m_ist, i)
        Next
        c_fald.GriNumRig = g_db.st2_falnro(m_ist)
        For i As Integer = 0 To g_db.st2_falnro(m_ist) - 1
            c_fald.GriTitoloRighe(i).Titolo = i + 1
            c_fald.GriTitoloRighe(i).Descrizione = "Falda " & (i + 1)
            c_fald.GriValoreNumero(i, 0) = g_db.st2_falz0(m_ist, i)
            c_fald.GriValoreNumero(i, 1) = g_db.st2_falz1(m_ist, i)
            c_fald.GriValoreNumero(i, 2) = g_db.st2_falgw(m_ist, i)
            ' The Boolean flag becomes list index 1 ("Si") or 0 ("No") in the two yes/no columns.
            If g_db.st2_falatt(m_ist, i) Then
                c_fald.GriValoreIndice(i, 3) = 1
            Else
                c_fald.GriValoreIndice(i, 3) = 0
            End If
            If g_db.st2_faluzp(m_ist, i) Then
                c_fald.GriValoreIndice(i, 4) = 1
            Else
                c_fald.GriValoreIndice(i, 4) = 0
            End If
            c_fald.GriValoreNumero(i, 5) = g_db.st2_falzp(m_ist, i)
        Next
        c_cm_slu.NumValore = g_db.st2_cm_slu(m_ist)
        c_cm_slei.NumValore = g_db.st2_cm_slei(m_ist)
        c_cm_slel.NumValore = g_db.st2_cm_slel(m_ist)
        ' g_db stores this value in seconds and the field shows days. For example, 86400 s is
        ' shown as 1. c_pfd_ISNumTextChanged applies the reverse conversion.
        c_pfd.NumValore = UMis.ConvertiTempo(g_db.st2_pfd(m_ist), UMis.UnitaTempo.secondi, UMis.UnitaTempo.Giorni)
    End Sub


    ''' <summary>
    ''' Only records a change of window state in m_wsold. No layout work follows in either branch.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        If Me.WindowState = m_wsold Then
            Exit Sub
        End If
        Me.m_wsold = Me.WindowState
    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)
        MyBase.OnResizeEnd(e)
    End Sub

    ''' <summary>
    ''' When the command queue holds entries, Escape closes or cancels the most recent command. Keys
    ''' are ignored while a refresh holds the guard.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If m_DisattivaEvento Then Exit Sub
        '--- Gestione comandi
        If e.KeyCode = Keys.Escape AndAlso c_cmd_coda.Numero > 0 Then
            c_cmd_coda.ChiudiOAnnulla(True)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Moving focus to c_bt_agg makes a focused c_dessez lose focus, so its Leave handler writes a
    ''' pending name into g_db before the form closes.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        c_bt_agg.Focus()
    End Sub

    ''' <summary>
    ''' Enter commits the name, and the Leave handler does the same, so the name is saved whichever
    ''' way the user leaves the box. CtrAggiorna then rewrites the box from g_db, and Invalidate
    ''' repaints the list entry that shows the name.
    ''' </summary>
    Private Sub c_dessez_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_dessez.KeyDown
        If m_DisattivaEvento Then Exit Sub
        If e.KeyCode <> Keys.Enter Then Exit Sub
        g_db.st2_nome(m_ist) = c_dessez.Text
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_dessez_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_dessez.Leave
        If m_DisattivaEvento Then Exit Sub
        g_db.st2_nome(m_ist) = c_dessez.Text
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Takes the new list selection as the current stratigraphy and reloads all controls for it.
    ''' </summary>
    Private Sub c_lststr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lststr.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_ist = c_lststr.SelectedIndex
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Drawing is done entirely by str_drawitem, which receives g_db, the list and the event
    ''' arguments.
    ''' </summary>
    Private Sub c_lststr_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles c_lststr.DrawItem
        str_drawitem(g_db, sender, e)
    End Sub

    Private Sub c_lststr_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_lststr.Resize
        c_lststr.Invalidate()
    End Sub

    ''' <summary>
    ''' A drag starts only with the left button held, an item selected and the pointer outside the
    ''' list's client area, so moving the mouse inside the list never starts a drag. The selected
    ''' PrxLstStratigrafia is offered as Copy data, keyed by its type.
    ''' </summary>
    Private Sub c_lststr_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles c_lststr.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If c_lststr.SelectedIndex < 0 Then Exit Sub
        If c_lststr.ClientRectangle.Contains(e.X, e.Y) Then Exit Sub
        Dim udata As New DataObject
        udata.SetData(GetType(PrxLstStratigrafia), c_lststr.SelectedItem)
        Dim ud_effects As DragDropEffects
        ud_effects = DragDropEffects.Copy
        ud_effects = c_lststr.DoDragDrop(udata, ud_effects)
    End Sub


    ''' <summary>
    ''' A nonzero return from db3_aggiungi_stratigrafia is reported as the count limit and changes
    ''' nothing here. On success the new last entry is selected. Unlike deletion, this does not
    ''' notify m_prc.
    ''' </summary>
    Private Sub c_bt_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_agg.Click
        If g_db.db3_aggiungi_stratigrafia() <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di stratigrafie.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        m_ist = g_db.st2_nro - 1
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Duplicates stratigraphy m_ist, then selects the last entry, where the code expects the copy.
    ''' A nonzero return is reported as the count limit.
    ''' </summary>
    Private Sub c_bt_dup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_dup.Click
        If g_db.db3_duplica_stratigrafia(m_ist) <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di stratigrafie.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        m_ist = g_db.st2_nro - 1
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' At least one stratigraphy must always remain. If the project uses the current one, the user
    ''' is asked to confirm before it is deleted.
    ''' </summary>
    Private Sub c_bt_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_eli.Click
        If g_db.st2_nro <= 1 Then
            MessageBox.Show("Raggiunto il numero minimo di stratigrafie.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If g_db.pm3_stratigrafia_utilizzata_(m_ist) Then
            If MessageBox.Show("Attenzione: la stratigrafia è utilizzata dal progetto. Eliminarla comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        g_db.db3_elimina_stratigrafia(m_ist)
        ' Clamps the selection after the removal. With 3 stratigraphies, deleting index 2 leaves
        ' st2_nro = 2, so m_ist becomes 1. Deleting index 0 keeps m_ist at 0, which now shows the
        ' former second entry.
        If m_ist >= g_db.st2_nro Then
            m_ist = g_db.st2_nro - 1
        End If
        If m_ist < 0 Then
            m_ist = 0
        End If
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        ' The owner is notified because project data may reference the deleted stratigraphy.
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' After clearing, the selection is reset to index 0, which CtrAggiorna then reads.
    ''' </summary>
    Private Sub c_bt_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_svu.Click
        If MessageBox.Show("Eliminare tutte le stratigrafie?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        g_db.db3_svuota_stratigrafie()
        m_ist = 0
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub


    ''' <summary>
    ''' Rejects layer elevations that would break the top-down order. Layer tops must strictly
    ''' decrease from row to row, and the last layer's top must stay above the stratigraphy bottom
    ''' st2_strz1. For example, with tops 10, 5, 0 and bottom -8, the top of row 1 is accepted only
    ''' strictly between 0 and 10, and the top of row 2 only between -8 and 5.
    ''' </summary>
    Private Sub c_stra_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_stra.ISGriTextChanging
        If m_DisattivaEvento Then Exit Sub
        Select Case e.ICol
            Case 0
                If e.IRig = g_db.st2_strnro(m_ist) - 1 Then
                    ' The IRig > 0 test gives row 0 no upper bound on its top.
                    If e.IRig > 0 AndAlso e.ValoreNumeroNuovo >= g_db.st2_strz0(m_ist, e.IRig - 1) Then
                        e.ConsentiModifica = False
                    ElseIf e.ValoreNumeroNuovo <= g_db.st2_strz1(m_ist) Then
                        e.ConsentiModifica = False
                    End If
                Else
                    If e.IRig > 0 AndAlso e.ValoreNumeroNuovo >= g_db.st2_strz0(m_ist, e.IRig - 1) Then
                        e.ConsentiModifica = False
                    ElseIf e.ValoreNumeroNuovo <= g_db.st2_strz0(m_ist, e.IRig + 1) Then
                        e.ConsentiModifica = False
                    End If
                End If
            ' A bottom must stay strictly below its own layer's top and, for rows other than the
            ' last, strictly above the next layer's bottom. With tops 10, 5, 0 and bottom -8, the
            ' bottom of row 0 is accepted only between 0 and 10.
            Case 1
                If e.IRig = g_db.st2_strnro(m_ist) - 1 Then
                    If e.ValoreNumeroNuovo >= g_db.st2_strz0(m_ist, e.IRig) Then
                        e.ConsentiModifica = False
                    End If
                Else
                    If e.ValoreNumeroNuovo >= g_db.st2_strz0(m_ist, e.IRig) OrElse (e.IRig < (g_db.st2_strnro(m_ist) - 1) AndAlso e.ValoreNumeroNuovo <= g_db.st3_strato_z1_(m_ist, e.IRig + 1)) Then
                        e.ConsentiModifica = False
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Writes the edited cell back to g_db. A layer's bottom is not stored on its own row: for rows
    ''' other than the last it becomes the next row's top, so adjacent layers share one boundary,
    ''' and editing row 0's bottom also moves row 1's top. The soil type goes through
    ''' db3_assegna_strato rather than a direct field write. The refresh that follows shows both
    ''' affected rows.
    ''' </summary>
    Private Sub c_stra_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_stra.ISGriTextChanged
        If m_DisattivaEvento Then Exit Sub
        Select Case e.ICol
            Case 0
                g_db.st2_strz0(m_ist, e.IRig) = c_stra.GriValoreNumero(e.IRig, e.ICol)
            Case 1
                If e.IRig = g_db.st2_strnro(m_ist) - 1 Then
                    g_db.st2_strz1(m_ist) = c_stra.GriValoreNumero(e.IRig, e.ICol)
                Else
                    g_db.st2_strz0(m_ist, e.IRig + 1) = c_stra.GriValoreNumero(e.IRig, e.ICol)
                End If
            Case 2
                g_db.db3_assegna_strato(m_ist, e.IRig, c_stra.GriValoreIndice(e.IRig, e.ICol))
            Case 3
                g_db.st2_strdic(m_ist, e.IRig) = c_stra.GriValoreBooleano(e.IRig, 3)
        End Select
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Water tables are kept non-overlapping and ordered top-down. Each row's top must be above its
    ''' own bottom and strictly below the previous row's bottom. For example, with rows (10, 6) and
    ''' (4, 0), the top of row 1 is accepted only between 0 and 6. Unit weight may be zero but not
    ''' negative, and the piezometric elevation must be above the row's top. The two list columns
    ''' are not checked.
    ''' </summary>
    Private Sub c_fald_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_fald.ISGriTextChanging
        If m_DisattivaEvento Then Exit Sub
        Select Case e.ICol
            Case 0
                If e.ValoreNumeroNuovo <= g_db.st2_falz1(m_ist, e.IRig) Then
                    e.ConsentiModifica = False
                End If
                If e.IRig > 0 AndAlso e.ValoreNumeroNuovo >= g_db.st2_falz1(m_ist, e.IRig - 1) Then
                    e.ConsentiModifica = False
                End If
            Case 1
                If e.ValoreNumeroNuovo >= g_db.st2_falz0(m_ist, e.IRig) Then
                    e.ConsentiModifica = False
                End If
                If e.IRig < (g_db.st2_falnro(m_ist) - 1) AndAlso e.ValoreNumeroNuovo <= g_db.st2_falz0(m_ist, e.IRig + 1) Then
                    e.ConsentiModifica = False
                End If
            Case 2
                If e.ValoreNumeroNuovo < 0.0R Then e.ConsentiModifica = False
            Case 5
                If e.ValoreNumeroNuovo <= g_db.st2_falz0(m_ist, e.IRig) Then
                    e.ConsentiModifica = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Writes the edited water-table cell to g_db. For the two list columns, index 1 becomes True
    ''' and any other index becomes False.
    ''' </summary>
    Private Sub c_fald_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_fald.ISGriTextChanged
        If m_DisattivaEvento Then Exit Sub
        Select Case e.ICol
            Case 0
                g_db.st2_falz0(m_ist, e.IRig) = c_fald.GriValoreNumero(e.IRig, e.ICol)
            Case 1
                g_db.st2_falz1(m_ist, e.IRig) = c_fald.GriValoreNumero(e.IRig, e.ICol)
            Case 2
                g_db.st2_falgw(m_ist, e.IRig) = c_fald.GriValoreNumero(e.IRig, e.ICol)
            Case 3
                If c_fald.GriValoreIndice(e.IRig, e.ICol) = 1 Then
                    g_db.st2_falatt(m_ist, e.IRig) = True
                Else
                    g_db.st2_falatt(m_ist, e.IRig) = False
                End If
            Case 4
                If c_fald.GriValoreIndice(e.IRig, e.ICol) = 1 Then
                    g_db.st2_faluzp(m_ist, e.IRig) = True
                Else
                    g_db.st2_faluzp(m_ist, e.IRig) = False
                End If
            Case 5
                g_db.st2_falzp(m_ist, e.IRig) = c_fald.GriValoreNumero(e.IRig, e.ICol)
        End Select
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub


    ''' <summary>
    ''' A nonzero return is reported as the layer limit, but the refresh still runs and the last row
    ''' is activated either way.
    ''' </summary>
    Private Sub c_str_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_str_agg.Click
        Dim isel As Integer = -1
        If g_db.db3_aggiungi_strato(m_ist) <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di strati.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        isel = g_db.st2_strnro(m_ist) - 1
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        If isel >= 0 Then c_stra.GriAttivaRiga(isel)
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' GriSelRig is negative when no row is selected. After the insertion, the same row index is
    ''' activated again.
    ''' </summary>
    Private Sub c_str_ins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_str_ins.Click
        Dim isel As Integer = c_stra.GriSelRig
        If isel < 0 Then
            MessageBox.Show("Selezionare un indice di inserimento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If g_db.db3_inserisci_strato(m_ist, isel) <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di strati.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        If isel >= 0 Then c_stra.GriAttivaRiga(isel)
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Applies db3_taglia_strato to the selected row. A nonzero return is reported with the
    ''' layer-limit message, and the refresh still follows.
    ''' </summary>
    Private Sub c_str_tag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_str_tag.Click
        Dim isel As Integer = c_stra.GriSelRig
        If isel < 0 Then
            MessageBox.Show("Selezionare uno strato da tagliare.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If g_db.db3_taglia_strato(m_ist, isel) <> 0 Then
            MessageBox.Show("Raggiunto il numero massimo di strati.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        If isel >= 0 Then c_stra.GriAttivaRiga(isel)
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Without a valid selected row, the last layer is deleted: with 3 layers and no selection, row
    ''' 2 goes. With no layers, isel becomes -1 and nothing happens.
    ''' </summary>
    Private Sub c_str_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_str_eli.Click
        Dim isel As Integer = c_stra.GriSelRig
        If isel < 0 OrElse isel >= g_db.st2_strnro(m_ist) Then
            isel = g_db.st2_strnro(m_ist) - 1
        End If
        If isel >= 0 Then
            g_db.st3_elimina_strato(m_ist, isel)

            m_DisattivaEvento = True
            CtrAggiorna()
            c_lststr.Invalidate()
            m_DisattivaEvento = False
            m_prc.OFAggiorna(Me)
        End If
    End Sub

    ''' <summary>
    ''' After the layers are emptied, one layer is added straight back, and the return value of that
    ''' call is not checked.
    ''' </summary>
    Private Sub c_str_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_str_svu.Click
        If MessageBox.Show("Eliminare tutti gli strati?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        g_db.st3_svuota_strati(m_ist)
        g_db.db3_aggiungi_strato(m_ist)
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' The limit of 20 water tables is checked here in the form before st3_aggiungi_falda is
    ''' called. For layers, the db3 routine reports the limit instead. The new last row is
    ''' activated.
    ''' </summary>
    Private Sub c_fal_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_fal_agg.Click
        Dim isel As Integer = -1
        If g_db.st2_falnro(m_ist) >= 20 Then
            MessageBox.Show("Raggiunto il numero massimo di falde.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        g_db.st3_aggiungi_falda(m_ist)
        isel = g_db.st2_falnro(m_ist) - 1
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        If isel >= 0 Then c_fald.GriAttivaRiga(isel)
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' The limit is checked before the selection, so at the limit the user is told about the limit
    ''' even if no row is selected.
    ''' </summary>
    Private Sub c_fal_ins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_fal_ins.Click
        If g_db.st2_falnro(m_ist) >= 20 Then
            MessageBox.Show("Raggiunto il numero massimo di falde.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim isel As Integer = c_fald.GriSelRig
        If isel < 0 Then
            MessageBox.Show("Selezionare un indice di inserimento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        g_db.st3_inserisci_falda(m_ist, isel)
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        If isel >= 0 Then c_fald.GriAttivaRiga(isel)
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Uses the same fallback as layer deletion: without a valid selection the last water table is
    ''' removed, and with none nothing happens.
    ''' </summary>
    Private Sub c_fal_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_fal_eli.Click
        Dim isel As Integer = c_fald.GriSelRig
        If isel < 0 OrElse isel >= g_db.st2_falnro(m_ist) Then
            isel = g_db.st2_falnro(m_ist) - 1
        End If
        If isel >= 0 Then
            g_db.st3_elimina_falda(m_ist, isel)
            m_DisattivaEvento = True
            CtrAggiorna()
            c_lststr.Invalidate()
            m_DisattivaEvento = False
            m_prc.OFAggiorna(Me)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the layers, nothing is added back, so a stratigraphy may be left with zero water
    ''' tables.
    ''' </summary>
    Private Sub c_fal_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_fal_svu.Click
        If MessageBox.Show("Eliminare tutte le falde?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        g_db.st3_svuota_falde(m_ist)
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub


    ''' <summary>
    ''' Zero and negative values are rejected, so the coefficient must be strictly positive. The
    ''' slei and slel fields follow the same rule.
    ''' </summary>
    Private Sub c_cm_slu_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_cm_slu.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0.0R Then
            e.ConsentiModifica = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the accepted value for the current stratigraphy, reloads the controls and notifies
    ''' the owner. The slei and slel fields follow the same pattern.
    ''' </summary>
    Private Sub c_cm_slu_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cm_slu.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.st2_cm_slu(m_ist) = c_cm_slu.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_cm_slei_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_cm_slei.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0.0R Then
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_cm_slei_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cm_slei.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.st2_cm_slei(m_ist) = c_cm_slei.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub c_cm_slel_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_cm_slel.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0.0R Then
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_cm_slel_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cm_slel.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.st2_cm_slel(m_ist) = c_cm_slel.NumValore
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Has no Changing check. The value entered in days is stored in seconds: 2 days become 172800
    ''' s.
    ''' </summary>
    Private Sub c_pfd_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_pfd.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub
        g_db.st2_pfd(m_ist) = UMis.ConvertiTempo(c_pfd.NumValore, UMis.UnitaTempo.Giorni, UMis.UnitaTempo.secondi)
        m_DisattivaEvento = True
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub


    ''' <summary>
    ''' The two undo items are enabled each time the menu opens, only while the command queue has
    ''' entries.
    ''' </summary>
    Private Sub m_stru_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_stru.DropDownOpening
        If c_cmd_coda.Numero > 0 Then
            m_stru_cmdannult.Enabled = True
            m_stru_cmdanntut.Enabled = True
        Else
            m_stru_cmdannult.Enabled = False
            m_stru_cmdanntut.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Menu items forward to the toolbar handlers, so each command has a single implementation.
    ''' </summary>
    Private Sub m_stru_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_calcola.Click
        c_tool_calcola_Click(sender, e)
    End Sub

    Private Sub c_tool_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_calcola.Click
        ' The calculation runs on the owner form, with False passed as its argument.
        m_prc.ProgEseguiCalcolo(False)
    End Sub

    Private Sub m_stru_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_esci.Click
        c_tool_esci_Click(sender, e)
    End Sub

    Private Sub c_tool_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_esci.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Undoes only the most recent queued command. AnnullaTutto below undoes the whole queue.
    ''' </summary>
    Private Sub m_stru_cmdannult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdannult.Click
        If c_cmd_coda.Numero <= 0 Then Exit Sub
        c_cmd_coda.ChiudiOAnnulla(True)
    End Sub

    Private Sub m_stru_cmdanntut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_cmdanntut.Click
        If c_cmd_coda.Numero <= 0 Then Exit Sub
        c_cmd_coda.AnnullaTutto(True)
    End Sub


    Private Sub m_ter_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_ter_elidop.Click
        c_tool_elidop_Click(sender, e)
    End Sub

    ''' <summary>
    ''' This handler changes no data itself. It reloads the list and controls from g_db and notifies
    ''' the owner, and it is skipped while a refresh holds the guard.
    ''' </summary>
    Private Sub c_tool_elidop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_elidop.Click
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub m_ter_elinut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_ter_elinut.Click
        c_tool_elinut_Click(sender, e)
    End Sub

    ''' <summary>
    ''' After the stratigraphies that are not in use are removed, m_ist is clamped in the same way
    ''' as after a single deletion.
    ''' </summary>
    Private Sub c_tool_elinut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_elinut.Click
        If MessageBox.Show("Eliminare tutte le stratigrafie non utilizzate?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        g_db.db3_elimina_stratigrafie_inutilizzate()
        If m_ist >= g_db.st2_nro Then
            m_ist = g_db.st2_nro - 1
        End If
        If m_ist < 0 Then
            m_ist = 0
        End If
        m_DisattivaEvento = True
        CtrAggiornaLista()
        CtrAggiorna()
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    Private Sub m_ter_dbimp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_ter_dbimp.Click
        c_tool_dbimp_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The limit of 20 stratigraphies is checked here. The chosen library entry is read into slot
    ''' st2_nro, one past the last, and the count is raised only when db3_leggi_ctlstratigrafia
    ''' returns something other than 1, 2 or 3. A failed read therefore leaves st2_nro unchanged.
    ''' </summary>
    Private Sub c_tool_dbimp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_dbimp.Click
        Dim ritorno As Integer
        If g_db.st2_nro >= 20 Then
            MessageBox.Show("Raggiunto il numero massimo di stratigrafie.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim ctl As CtlStratigrafia = Nothing
        Try
            ' An exception from the chooser is shown to the user and leaves ctl as Nothing, which
            ' ends the import just like an empty choice.
            ctl = g_dp.CtlStratigrafiaScegliLocale
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        If ctl Is Nothing Then Exit Sub
        ritorno = g_db.db3_leggi_ctlstratigrafia(g_db.st2_nro, ctl)
        Select Case ritorno
            Case 1      'raggiunto max strati
                MessageBox.Show("Raggiunto il numero massimo di strati.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case 2      'raggiunto max falde
                MessageBox.Show("Raggiunto il numero massimo di falde.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case 3      'raggiunto max tt
                MessageBox.Show("Raggiunto il numero massimo di tipologie di terreno.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case Else   'OK
                ' The caller, not the read routine, makes the new slot part of the active range
                ' and then selects it.
                g_db.st2_nro += 1
                m_ist = g_db.st2_nro - 1
                m_DisattivaEvento = True
                CtrAggiornaLista()
                CtrAggiorna()
                c_lststr.Invalidate()
                m_DisattivaEvento = False
                m_prc.OFAggiorna(Me)
        End Select
    End Sub

    Private Sub m_ter_dbesp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_ter_dbesp.Click
        c_tool_dbesp_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Copies stratigraphy m_ist into a new CtlStratigrafia and passes it to g_dp's local store.
    ''' Any exception becomes an error message.
    ''' </summary>
    Private Sub c_tool_dbesp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_tool_dbesp.Click
        Try
            Dim ctl As New CtlStratigrafia
            g_db.db3_scrivi_ctlstratigrafia(m_ist, ctl)
            g_dp.CtlStratigrafiaAggiungiLocale(ctl)
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Assigns the current stratigraphy to every point from 0 to pm2_nro - 1. Only the list is
    ''' repainted, because the grids show no per-point data.
    ''' </summary>
    Private Sub m_ter_asstut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_ter_asstut.Click
        If m_ist < 0 Then Exit Sub
        If MessageBox.Show("Assegnare la stratigrafia selezionata a tutti i punti?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        For i As Integer = 0 To g_db.pm2_nro - 1
            g_db.db3_assegna_stratigrafia(m_ist, i)
        Next
        m_DisattivaEvento = True
        c_lststr.Invalidate()
        m_DisattivaEvento = False
        m_prc.OFAggiorna(Me)
    End Sub

    ''' <summary>
    ''' Assigns the current stratigraphy to the points the user picks in DlgSelezionaPali, which is
    ''' opened with its strati display turned off. The Using block disposes the dialog after OK or
    ''' Cancel.
    ''' </summary>
    Private Sub m_ter_asssel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_ter_asssel.Click
        If m_ist < 0 Then Exit Sub
        Using dlg As New DlgSelezionaPali
        dlg.DlgMostraStrati = False
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim l() As Integer = dlg.ListaPuntiMagliaSelezionati()
            For i As Integer = 0 To l.Length - 1
                g_db.db3_assegna_stratigrafia(m_ist, l(i))
            Next
            m_DisattivaEvento = True
            c_lststr.Invalidate()
            m_DisattivaEvento = False
            m_prc.OFAggiorna(Me)
        End If
        End Using
    End Sub

End Class
