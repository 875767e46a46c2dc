' Lets the user assign a calculation sheet of one type to chosen layers of a point's stratigraphy
' in g_db. The caller sets the point, the sheet type and the sheet index through the three
' properties. Each setter rebuilds the controls through CtrAggiorna with events suppressed. The
' grid lists every layer with its current sheet of that type and a checkbox column. OK copies the
' sheet index into g_db for each ticked layer through AssegnaScheda, while Cancel closes without
' writing anything.
Imports OmniaIS

Public Class DlgAssegnaSchedaPunto
    ''' <summary>
    ''' It starts True so that control events raised while the constructor fills the controls are
    ''' ignored. The constructor clears it as its last step.
    ''' </summary>
    Dim m_DisattivaEvento As Boolean = True ' Disattiva levento di chiamata presentazione
    Dim m_ppm As Integer
    Dim m_tsc As TipoSchedaCalcolo
    ''' <summary>
    ''' A sheet index of -1 means the default sheet, and any value below -1 is treated as invalid by
    ''' both CtrAggiorna and AssegnaScheda.
    ''' </summary>
    Dim m_isc As Integer
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' These defaults are all invalid on purpose, so the CtrAggiorna call below takes the
        ' early-exit branch and shows empty, disabled controls.
        m_ppm = -1
        m_tsc = TipoSchedaCalcolo.Nessuna
        m_isc = -1
        CtrAggiorna(False)
        m_DisattivaEvento = False
    End Sub
    Friend Property DlgPuntoMaglia() As Integer
        Get
            Return m_ppm
        End Get
        Set(ByVal value As Integer)
            m_ppm = value
            ' The flag keeps the SelectedIndexChanged handlers from re-running CtrAggiorna when it
            ' assigns SelectedIndex. Any setter rebuilds the grid with ack True, which re-ticks
            ' every row and discards the user's earlier ticks.
            m_DisattivaEvento = True
            CtrAggiorna(True)
            m_DisattivaEvento = False
        End Set
    End Property
    Friend Property DlgTipoScheda() As TipoSchedaCalcolo
        Get
            Return m_tsc
        End Get
        Set(ByVal value As TipoSchedaCalcolo)
            m_tsc = value
            m_DisattivaEvento = True
            CtrAggiorna(True)
            m_DisattivaEvento = False
        End Set
    End Property
    Friend Property DlgIndiceScheda() As Integer
        Get
            Return m_isc
        End Get
        Set(ByVal value As Integer)
            m_isc = value
            m_DisattivaEvento = True
            CtrAggiorna(True)
            m_DisattivaEvento = False
        End Set
    End Property
    ''' <summary>
    ''' The ack argument decides whether every row's checkbox in column 2 is set to True. The
    ''' constructor passes False, while the setters and handlers pass True.
    ''' </summary>
    Private Sub CtrAggiorna(ByVal ack As Boolean)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer
        Dim o As Integer
        ' The state is invalid when there is no point, the point has no stratigraphy (pm2_ist
        ' below 0), no sheet type is set, or the sheet index is below -1. In that case the lists
        ' are emptied and the grid gets zero rows.
        If m_ppm < 0 OrElse g_db.pm2_ist(m_ppm) < 0 OrElse m_tsc = TipoSchedaCalcolo.Nessuna OrElse m_isc < -1 Then
            c_ppm.BeginUpdate()
            c_ppm.Items.Clear()
            c_ppm.EndUpdate()
            c_ppm.Enabled = False
            c_psc.BeginUpdate()
            c_psc.Items.Clear()
            c_psc.EndUpdate()
            c_psc.Enabled = False
            c_sch.GriNumRig = 0
            c_ppm.Enabled = False
            Exit Sub
        End If
        c_ppm.BeginUpdate()
        c_ppm.Items.Clear()
        For i = 0 To g_db.pm2_nro - 1
            c_ppm.Items.Add(g_db.pm3_nome_punto_(i, True, True))
        Next i
        ' The list holds one item per point in index order, so m_ppm must be below g_db.pm2_nro.
        ' Otherwise the ComboBox rejects the index with an ArgumentOutOfRangeException.
        c_ppm.SelectedIndex = m_ppm
        c_ppm.EndUpdate()
        c_ppm.Enabled = False
        c_psc.BeginUpdate()
        c_psc.Items.Clear()
        ' Item 0 is the default sheet, so sheet j sits at position j+1. For example, m_isc = 2
        ' selects item 3, and m_isc = -1 selects item 0.
        c_psc.Items.Add("Scheda predefinita")
        Select Case m_tsc
            Case TipoSchedaCalcolo.Qb
                For j = 0 To g_db.qb2_nro - 1
                    c_psc.Items.Add(g_db.qb3_nome_scheda_(j, True, True))
                Next j
            Case TipoSchedaCalcolo.Qs
                For k = 0 To g_db.qs2_nro - 1
                    c_psc.Items.Add(g_db.qs3_nome_scheda_(k, True, True))
                Next k
            Case TipoSchedaCalcolo.Ra
                For l = 0 To g_db.ra2_nro - 1
                    c_psc.Items.Add(g_db.ra3_nome_scheda_(l, True, True))
                Next l
            Case TipoSchedaCalcolo.Tr
                For m = 0 To g_db.tr2_nro - 1
                    c_psc.Items.Add(g_db.tr3_nome_scheda_(m, True, True))
                Next m
            Case TipoSchedaCalcolo.Ks
                For n = 0 To g_db.ks2_nro - 1
                    c_psc.Items.Add(g_db.ks3_nome_scheda_(n, True, True))
                Next n
        End Select
        c_psc.SelectedIndex = m_isc + 1
        c_psc.EndUpdate()
        c_psc.Enabled = False
        ' The grid has one row per layer of the point's stratigraphy and three columns. The column
        ' headers are set again on every rebuild.
        c_sch.GriImposta(g_db.st2_strnro(g_db.pm2_ist(m_ppm)), 3, False)
        c_sch.GriTitoloColonne(0).Titolo = "Strato"
        c_sch.GriTitoloColonne(0).Descrizione = "Strato della stratigrafia"
        c_sch.GriTitoloColonne(0).Larghezza = 150
        c_sch.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Stringa
        c_sch.GriTitoloColonne(0).SolaLettura = True
        c_sch.GriTitoloColonne(1).Titolo = "Scheda attuale"
        c_sch.GriTitoloColonne(1).Descrizione = "Scheda attualmente utilizzata"
        c_sch.GriTitoloColonne(1).Larghezza = 150
        c_sch.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Stringa
        c_sch.GriTitoloColonne(1).SolaLettura = True
        c_sch.GriTitoloColonne(2).Titolo = "Assegna nuova"
        c_sch.GriTitoloColonne(2).Descrizione = "Assegna la nuova scheda?"
        c_sch.GriTitoloColonne(2).Larghezza = 120
        c_sch.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Booleano
        For o = 0 To g_db.st2_strnro(g_db.pm2_ist(m_ppm)) - 1
            ' Column 0 shows the terrain name of layer o, looked up through st2_strtt.
            c_sch.GriValoreStringa(o, 0) = g_db.tt3_nome_terreno_(g_db.st2_strtt(g_db.pm2_ist(m_ppm), o), True, True)
            Select Case m_tsc
                Case TipoSchedaCalcolo.Qb
                    ' A negative per-layer index means the layer uses the default sheet. Its name
                    ' is then resolved through pm3_schedaqb_ and wrapped in the "Scheda
                    ' Predefinita" text. The other four cases follow the same pattern with their
                    ' own arrays.
                    If g_db.pm2_isqb(m_ppm, o) < 0 Then
                        c_sch.GriValoreStringa(o, 1) = String.Format("Scheda Predefinita ({0})", g_db.qb3_nome_scheda_(g_db.pm3_schedaqb_(m_ppm, o), True, False))
                    Else
                        c_sch.GriValoreStringa(o, 1) = g_db.qb3_nome_scheda_(g_db.pm2_isqb(m_ppm, o), True, True)
                    End If
                Case TipoSchedaCalcolo.Qs
                    If g_db.pm2_isqs(m_ppm, o) < 0 Then
                        c_sch.GriValoreStringa(o, 1) = String.Format("Scheda Predefinita ({0})", g_db.qs3_nome_scheda_(g_db.pm3_schedaqs_(m_ppm, o), True, False))
                    Else
                        c_sch.GriValoreStringa(o, 1) = g_db.qs3_nome_scheda_(g_db.pm2_isqs(m_ppm, o), True, True)
                    End If
                Case TipoSchedaCalcolo.Ra
                    If g_db.pm2_isra(m_ppm, o) < 0 Then
                        c_sch.GriValoreStringa(o, 1) = String.Format("Scheda Predefinita ({0})", g_db.ra3_nome_scheda_(g_db.pm3_schedara_(m_ppm, o), True, False))
                    Else
                        c_sch.GriValoreStringa(o, 1) = g_db.ra3_nome_scheda_(g_db.pm2_isra(m_ppm, o), True, True)
                    End If
                Case TipoSchedaCalcolo.Tr
                    If g_db.pm2_istr(m_ppm, o) < 0 Then
                        c_sch.GriValoreStringa(o, 1) = String.Format("Scheda Predefinita ({0})", g_db.tr3_nome_scheda_(g_db.pm3_schedatr_(m_ppm, o), True, False))
                    Else
                        c_sch.GriValoreStringa(o, 1) = g_db.tr3_nome_scheda_(g_db.pm2_istr(m_ppm, o), True, True)
                    End If
                Case TipoSchedaCalcolo.Ks
                    If g_db.pm2_isks(m_ppm, o) < 0 Then
                        c_sch.GriValoreStringa(o, 1) = String.Format("Scheda Predefinita ({0})", g_db.ks3_nome_scheda_(g_db.pm3_schedaks_(m_ppm, o), True, False))
                    Else
                        c_sch.GriValoreStringa(o, 1) = g_db.ks3_nome_scheda_(g_db.pm2_isks(m_ppm, o), True, True)
                    End If
            End Select
            ' Rows are only ever ticked here, never unticked.
            If ack Then c_sch.GriValoreBooleano(o, 2) = True
        Next o

    End Sub
    ''' <summary>
    ''' This method uses the same validity checks as CtrAggiorna, then reads the ticks from the
    ''' grid. It writes m_isc into the chosen type's slot for each ticked layer. Writing -1 puts a
    ''' layer back on the default sheet, and unticked layers keep their value. It must run before
    ''' any rebuild, because a rebuild re-ticks every row.
    ''' </summary>
    Private Sub AssegnaScheda()
        Dim i As Integer
        If m_ppm < 0 Then Exit Sub
        If g_db.pm2_ist(m_ppm) < 0 Then Exit Sub
        If m_tsc = TipoSchedaCalcolo.Nessuna Then Exit Sub
        If m_isc < -1 Then Exit Sub
        For i = 0 To g_db.st2_strnro(g_db.pm2_ist(m_ppm)) - 1
            If c_sch.GriValoreBooleano(i, 2) Then
                Select Case m_tsc
                    Case TipoSchedaCalcolo.Qb
                        g_db.pm2_isqb(m_ppm, i) = m_isc
                    Case TipoSchedaCalcolo.Qs
                        g_db.pm2_isqs(m_ppm, i) = m_isc
                    Case TipoSchedaCalcolo.Ra
                        g_db.pm2_isra(m_ppm, i) = m_isc
                    Case TipoSchedaCalcolo.Tr
                        g_db.pm2_istr(m_ppm, i) = m_isc
                    Case TipoSchedaCalcolo.Ks
                        g_db.pm2_isks(m_ppm, i) = m_isc
                End Select
            End If
        Next i
    End Sub
    Private Sub c_ppm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ppm.SelectedIndexChanged
        ' The guard drops the event raised when CtrAggiorna itself assigns SelectedIndex, which
        ' would otherwise recurse. A rebuild done here re-ticks every row.
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        CtrAggiorna(True)
        m_DisattivaEvento = False
    End Sub
    Private Sub c_psc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_psc.SelectedIndexChanged
        If m_DisattivaEvento Then Exit Sub
        m_DisattivaEvento = True
        CtrAggiorna(True)
        m_DisattivaEvento = False
    End Sub
    Private Sub c_sch_ISGriTextChanging(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_sch.ISGriTextChanging
        ' Only the checkbox column can be edited. Columns 0 and 1 are also marked read-only in
        ' CtrAggiorna. While the flag is set, ConsentiModifica is left unchanged.
        If m_DisattivaEvento Then Exit Sub
        If e.ICol = 2 Then
            e.ConsentiModifica = True
        End If
    End Sub
    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        ' The assignment is written into g_db before the dialog closes with OK.
        AssegnaScheda()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        ' Closing with Cancel skips AssegnaScheda, so g_db is not changed.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
