Public Class DlgAssegnaSchede
    '
    ' Dati membro
    '
    Private m_DisattivaEvento As Boolean
    Private m_ppm As Integer
    ''' <summary>
    ''' Bounds are inclusive, so each backup holds 301 grid points by 21 layers. BackupCrea and
    ''' BackupRipristina copy layers 0 to 20 for every grid point, so pm2_nro must stay within 301.
    ''' </summary>
    Private m_isqb(300, 20) As Integer
    Private m_isqs(300, 20) As Integer
    Private m_isra(300, 20) As Integer
    Private m_istr(300, 20) As Integer
    Private m_isks(300, 20) As Integer
    '
    ' Costruttore
    '
    Public Sub New()
        MyBase.New()
        '
        ' Disattiva gli eventi
        m_DisattivaEvento = True
        '
        ' Inizializzazione
        InitializeComponent()
        '
        ' Imposta il punto maglia
        m_ppm = -1
        ' With no grid points m_ppm stays -1. CtrAggiorna then clears the selection and disables
        ' the three grids.
        If g_db.pm2_nro > 0 Then
            m_ppm = 0
        End If
        '
        ' Crea backup
        Call BackupCrea()
        '
        ' Imposta il controllo
        Call CtrImposta()
        '
        ' Ok all'attivazione degli eventi
        m_DisattivaEvento = False
    End Sub
    '
    ' Proprieta: DlgPuntoMaglia
    '
    Friend Property DlgPuntoMaglia() As Integer
        Get
            Return m_ppm
        End Get
        Set(value As Integer)
            ' Events are not suppressed here. If the index changes, setting c_ppm.SelectedIndex
            ' inside CtrAggiorna re-enters through c_ppm_SelectedIndexChanged. That call runs
            ' CtrAggiorna again with events off.
            m_ppm = value
            Me.CtrAggiorna()
        End Set
    End Property

    ''
    '' Imposta il controllo
    ''
    Private Sub CtrImposta()
        '
        ' Imposta il controllo ass_qbqs
        c_ass_qbqs.GriImposta(0, 2, False)
        ' Column 0 of this grid maps to pm2_isqb and column 1 to pm2_isqs. ISGriTextChanged relies
        ' on that order.
        c_ass_qbqs.GriTitoloColonne(0).Titolo = "Scheda Qb"
        c_ass_qbqs.GriTitoloColonne(0).Descrizione = "Capacità portante di punta"
        c_ass_qbqs.GriTitoloColonne(0).Larghezza = 300
        c_ass_qbqs.GriTitoloColonne(0).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.cmbText
        ' Lists are built once, here. Sheets added to g_db later do not appear until the dialog is
        ' recreated.
        c_ass_qbqs.GriTitoloColonne(0).TipoDatoElenco = Me.CtrListaQb()
        c_ass_qbqs.GriTitoloColonne(1).Titolo = "Scheda Qs"
        c_ass_qbqs.GriTitoloColonne(1).Descrizione = "Capacità portante laterale"
        c_ass_qbqs.GriTitoloColonne(1).Larghezza = 300
        c_ass_qbqs.GriTitoloColonne(1).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.cmbText
        c_ass_qbqs.GriTitoloColonne(1).TipoDatoElenco = Me.CtrListaQs()
        '
        ' Imposta il controllo ass_ra
        c_ass_ra.GriImposta(0, 1, False)
        c_ass_ra.GriTitoloColonne(0).Titolo = "Scheda Ra"
        c_ass_ra.GriTitoloColonne(0).Descrizione = "Resistenza ad ancoraggio"
        c_ass_ra.GriTitoloColonne(0).Larghezza = 300
        c_ass_ra.GriTitoloColonne(0).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.cmbText
        c_ass_ra.GriTitoloColonne(0).TipoDatoElenco = Me.CtrListaRa()
        '
        ' Imposta il controllo ass_trks
        c_ass_trks.GriImposta(0, 2, False)
        ' Column 0 of this grid maps to pm2_istr and column 1 to pm2_isks. ISGriTextChanged relies
        ' on that order.
        c_ass_trks.GriTitoloColonne(0).Titolo = "Scheda Tr"
        c_ass_trks.GriTitoloColonne(0).Descrizione = "Resistenza trasversale"
        c_ass_trks.GriTitoloColonne(0).Larghezza = 300
        c_ass_trks.GriTitoloColonne(0).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.cmbText
        c_ass_trks.GriTitoloColonne(0).TipoDatoElenco = Me.CtrListaTr()
        c_ass_trks.GriTitoloColonne(1).Titolo = "Scheda Ks"
        c_ass_trks.GriTitoloColonne(1).Descrizione = "Modulo di reazione orizzontale"
        c_ass_trks.GriTitoloColonne(1).Larghezza = 300
        c_ass_trks.GriTitoloColonne(1).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.cmbText
        c_ass_trks.GriTitoloColonne(1).TipoDatoElenco = Me.CtrListaKs()
        '
        ' Aggiorna
        Call Me.CtrAggiorna()
    End Sub
    '
    ' Aggiorna
    '
    Private Sub CtrAggiorna()
        Dim i As Integer
        Dim s As String
        '
        ' Imposta l'elenco dei punti maglia
        If c_ppm.Items.Count <> g_db.pm2_nro Then
            c_ppm.BeginUpdate()
            c_ppm.Items.Clear()
            For i = 0 To g_db.pm2_nro - 1
                s = String.Format("Punto maglia: {0} - Tipo di palo: {1}", _
                         i + 1, _
                         g_db.tp3_nome_palo_(g_db.pm2_tpa(i), g_db.pm2_ipa(i), True, True))
                ' A stratigraphy index outside 0 to st2_nro - 1 counts as no stratigraphy. The
                ' entry is still listed so the user can see the error.
                If g_db.pm2_ist(i) < 0 OrElse g_db.pm2_ist(i) > g_db.st2_nro - 1 Then
                    s &= " - " & "ERRORE: NESSUNA STRATIGRAFIA ASSOCIATA!"
                Else
                    s &= " - " & "Stratigrafia: " & g_db.st3_nome_stratigrafia_(g_db.pm2_ist(i), True, True)
                End If
                c_ppm.Items.Add(s)
            Next
            c_ppm.EndUpdate()
        End If
        '
        ' Se il punto maglia non è valido
        If m_ppm < 0 OrElse m_ppm > g_db.pm2_nro - 1 Then
            c_ppm.SelectedIndex = -1
            c_ass_qbqs.Enabled = False
            c_ass_ra.Enabled = False
            c_ass_trks.Enabled = False
            Exit Sub
        End If
        '
        ' Imposta il punto maglia corrente
        c_ppm.Enabled = True
        c_ppm.SelectedIndex = m_ppm
        '
        ' Se il punto maglia selezionato non è associato ad alcuna stratigrafia
        If g_db.pm2_ist(m_ppm) < 0 OrElse g_db.pm2_ist(m_ppm) > g_db.st2_nro - 1 Then
            c_ass_qbqs.Enabled = False
            c_ass_ra.Enabled = False
            c_ass_trks.Enabled = False
            Exit Sub
        End If
        '
        ' Imposta il controllo ass_qbqs
        c_ass_qbqs.Enabled = True
        ' One row for each layer of the stratigraphy linked to this grid point. Row i is layer i +
        ' 1 in the titles.
        c_ass_qbqs.GriNumRig = CType(g_db.st2_strnro(g_db.pm2_ist(m_ppm)), System.UInt32)
        For i = 0 To g_db.st2_strnro(g_db.pm2_ist(m_ppm)) - 1
            c_ass_qbqs.GriTitoloRighe(i).Titolo = String.Format("Str. {0}", i + 1)
            c_ass_qbqs.GriTitoloRighe(i).Descrizione = String.Format("Strato {0}", i + 1)

            ' In g_db a negative index means the default sheet. It maps to combo slot 0, and sheet
            ' k maps to slot k + 1, so stored 2 is shown as slot 3.
            If g_db.pm2_isqb(m_ppm, i) < 0 Then
                '
                ' Se la scheda è quella predefinita
                c_ass_qbqs.GriValoreIndice(i, 0) = 0
            Else
                '
                ' Se la scheda è una scelta dalla maglia
                c_ass_qbqs.GriValoreIndice(i, 0) = g_db.pm2_isqb(m_ppm, i) + 1
            End If
            If g_db.pm2_isqs(m_ppm, i) < 0 Then
                '
                ' Se la scheda è quella predefinita
                c_ass_qbqs.GriValoreIndice(i, 1) = 0
            Else
                '
                ' Se la scheda è una scelta dalla maglia
                c_ass_qbqs.GriValoreIndice(i, 1) = g_db.pm2_isqs(m_ppm, i) + 1
            End If
        Next
        '
        ' Imposta il controllo ass_ra
        c_ass_ra.Enabled = True
        c_ass_ra.GriNumRig = CType(g_db.st2_strnro(g_db.pm2_ist(m_ppm)), System.UInt32)
        For i = 0 To g_db.st2_strnro(g_db.pm2_ist(m_ppm)) - 1
            c_ass_ra.GriTitoloRighe(i).Titolo = String.Format("Str. {0}", i + 1)
            c_ass_ra.GriTitoloRighe(i).Descrizione = String.Format("Strato {0}", i + 1)

            If g_db.pm2_isra(m_ppm, i) < 0 Then
                '
                ' Se la scheda è quella predefinita
                c_ass_ra.GriValoreIndice(i, 0) = 0
            Else
                '
                ' Se la scheda è una scelta dalla maglia
                c_ass_ra.GriValoreIndice(i, 0) = g_db.pm2_isra(m_ppm, i) + 1
            End If
        Next
        '
        ' Imposta il controllo ass_trks
        c_ass_trks.Enabled = True
        c_ass_trks.GriNumRig = CType(g_db.st2_strnro(g_db.pm2_ist(m_ppm)), System.UInt32)
        For i = 0 To g_db.st2_strnro(g_db.pm2_ist(m_ppm)) - 1
            c_ass_trks.GriTitoloRighe(i).Titolo = String.Format("Str. {0}", i + 1)
            c_ass_trks.GriTitoloRighe(i).Descrizione = String.Format("Strato {0}", i + 1)

            If g_db.pm2_istr(m_ppm, i) < 0 Then
                '
                ' Se la scheda è quella predefinita
                c_ass_trks.GriValoreIndice(i, 0) = 0
            Else
                '
                ' Se la scheda è una scelta dalla maglia
                c_ass_trks.GriValoreIndice(i, 0) = g_db.pm2_istr(m_ppm, i) + 1
            End If
            If g_db.pm2_isks(m_ppm, i) < 0 Then
                '
                ' Se la scheda è quella predefinita
                c_ass_trks.GriValoreIndice(i, 1) = 0
            Else
                '
                ' Se la scheda è una scelta dalla maglia
                c_ass_trks.GriValoreIndice(i, 1) = g_db.pm2_isks(m_ppm, i) + 1
            End If
        Next
    End Sub

    ''
    '' Crea backup dati
    ''
    Private Sub BackupCrea()
        Dim i, j As Integer
        '
        For i = 0 To g_db.pm2_nro - 1
            For j = 0 To 20
                m_isqb(i, j) = g_db.pm2_isqb(i, j)
                m_isqs(i, j) = g_db.pm2_isqs(i, j)
                m_isra(i, j) = g_db.pm2_isra(i, j)
                m_istr(i, j) = g_db.pm2_istr(i, j)
                m_isks(i, j) = g_db.pm2_isks(i, j)
            Next
        Next
    End Sub

    ''
    '' Ripristina backup dati
    ''
    Private Sub BackupRipristina()
        Dim i, j As Integer
        '
        For i = 0 To g_db.pm2_nro - 1
            For j = 0 To 20
                g_db.pm2_isqb(i, j) = m_isqb(i, j)
                g_db.pm2_isqs(i, j) = m_isqs(i, j)
                g_db.pm2_isra(i, j) = m_isra(i, j)
                g_db.pm2_istr(i, j) = m_istr(i, j)
                g_db.pm2_isks(i, j) = m_isks(i, j)
            Next
        Next
    End Sub

    ''
    '' Crea la lista delle schede Qb
    ''
    Private Function CtrListaQb() As String()
        ' Dim l(n) creates n + 1 slots. Slot 0 is the default sheet and sheet k sits at slot k +
        ' 1. For example, qb2_nro = 4 gives 5 entries.
        Dim l(g_db.qb2_nro) As String
        Dim i As Integer
        '
        l(0) = "Scheda predefinita"
        For i = 0 To g_db.qb2_nro - 1
            l(i + 1) = g_db.qb3_nome_scheda_(i, True, True)
        Next

        CtrListaQb = l
    End Function
    Private Function CtrListaQs() As String()
        Dim l(g_db.qs2_nro) As String
        Dim i As Integer
        '
        l(0) = "Scheda predefinita"
        For i = 0 To g_db.qs2_nro - 1
            l(i + 1) = g_db.qs3_nome_scheda_(i, True, True)
        Next

        CtrListaQs = l
    End Function

    ''
    '' Crea la lista delle schede Ra
    ''
    Private Function CtrListaRa() As String()
        Dim l(g_db.ra2_nro) As String
        Dim i As Integer
        '
        l(0) = "Scheda predefinita"
        For i = 0 To g_db.ra2_nro - 1
            l(i + 1) = g_db.ra3_nome_scheda_(i, True, True)
        Next

        CtrListaRa = l
    End Function

    ''
    '' Crea la lista delle schede Tr
    ''
    Private Function CtrListaTr() As String()
        Dim l(g_db.tr2_nro) As String
        Dim i As Integer
        '
        l(0) = "Scheda predefinita"
        For i = 0 To g_db.tr2_nro - 1
            l(i + 1) = g_db.tr3_nome_scheda_(i, True, True)
        Next

        CtrListaTr = l
    End Function
    Private Function CtrListaKs() As String()
        Dim l(g_db.ks2_nro) As String
        Dim i As Integer
        '
        l(0) = "Scheda predefinita"
        For i = 0 To g_db.ks2_nro - 1
            l(i + 1) = g_db.ks3_nome_scheda_(i, True, True)
        Next

        CtrListaKs = l
    End Function

    ''
    '' Descrive la selezione del punto maglia
    ''
    Private Sub c_ppm_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles c_ppm.SelectedIndexChanged
        '
        ' Attiva evento?
        If m_DisattivaEvento = True Then Exit Sub
        '
        ' Imposta la scelta
        m_ppm = c_ppm.SelectedIndex
        '
        ' Aggiorna la finestra
        m_DisattivaEvento = True
        Call CtrAggiorna()
        m_DisattivaEvento = False
    End Sub

    ''
    '' Descrive la modifica dell'assegnazione delle schede di calcolo
    ''
    Private Sub c_ass_qbqs_ISGriTextChanging(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_ass_qbqs.ISGriTextChanging
        '
        ' Attiva evento?
        If m_DisattivaEvento = True Then Exit Sub
        '
        ' Consenti modifica
        e.ConsentiModifica = True
    End Sub
    Private Sub c_ass_qbqs_ISGriTextChanged(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_ass_qbqs.ISGriTextChanged
        '
        ' Attiva evento?
        If m_DisattivaEvento = True Then Exit Sub
        '
        ' Modifica le assegnazioni delle schede di calcolo a livello di punto maglia
        If m_ppm < 0 Then Exit Sub
        ' Same valid range as in CtrAggiorna. The grids are disabled outside it, but the guard
        ' also keeps the g_db writes below in bounds.
        If m_ppm > g_db.pm2_nro - 1 Then Exit Sub
        ' Column order follows CtrImposta: 0 is Qb and 1 is Qs.
        Select Case e.ICol
            Case 0
                '
                ' Cambio scheda Qb di un certo punto maglia
                If c_ass_qbqs.GriValoreIndice(e.IRig, 0) - 1 < 0 Then
                    '
                    ' Se è selezionata la scheda di default
                    g_db.pm2_isqb(m_ppm, e.IRig) = -1
                Else
                    '
                    ' Se è selezionata una scheda specifica
                    g_db.pm2_isqb(m_ppm, e.IRig) = c_ass_qbqs.GriValoreIndice(e.IRig, 0) - 1
                End If
            Case 1
                '
                ' Cambio scheda Qs di un certo punto maglia
                If c_ass_qbqs.GriValoreIndice(e.IRig, 1) - 1 < 0 Then
                    '
                    ' Se è selezionata la scheda di default
                    g_db.pm2_isqs(m_ppm, e.IRig) = -1
                Else
                    '
                    ' Se è selezionata una scheda specifica
                    g_db.pm2_isqs(m_ppm, e.IRig) = c_ass_qbqs.GriValoreIndice(e.IRig, 1) - 1
                End If
        End Select
    End Sub

    ''
    '' Descrive la modifica dell'assegnazione delle schede di calcolo di ra
    ''
    Private Sub c_ass_ra_ISGriTextChanging(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_ass_ra.ISGriTextChanging
        '
        ' Attiva evento?
        If m_DisattivaEvento = True Then Exit Sub
        '
        ' Consenti modifica
        e.ConsentiModifica = True
    End Sub
    Private Sub c_ass_ra_ISGriTextChanged(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_ass_ra.ISGriTextChanged
        '
        ' Attiva evento?
        If m_DisattivaEvento = True Then Exit Sub
        '
        ' Modifica le assegnazioni delle schede di calcolo a livello di punto maglia
        If m_ppm < 0 Then Exit Sub
        If m_ppm > g_db.pm2_nro - 1 Then Exit Sub
        Select Case e.ICol
            Case 0
                '
                ' Cambio scheda Ra di un certo punto maglia
                If c_ass_ra.GriValoreIndice(e.IRig, 0) - 1 < 0 Then
                    '
                    ' Se è selezionata la scheda di default
                    g_db.pm2_isra(m_ppm, e.IRig) = -1
                Else
                    '
                    ' Se è selezionata una scheda specifica
                    g_db.pm2_isra(m_ppm, e.IRig) = c_ass_ra.GriValoreIndice(e.IRig, 0) - 1
                End If
        End Select
    End Sub

    ''
    '' Descrive la modifica dell'assegnazione delle schede di calcolo di trks
    ''
    Private Sub c_ass_trks_ISGriTextChanging(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_ass_trks.ISGriTextChanging
        '
        ' Attiva evento?
        If m_DisattivaEvento = True Then Exit Sub
        '
        ' Consenti modifica
        e.ConsentiModifica = True
    End Sub
    Private Sub c_ass_trks_ISGriTextChanged(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_ass_trks.ISGriTextChanged
        '
        ' Attiva evento?
        If m_DisattivaEvento = True Then Exit Sub
        '
        ' Modifica le assegnazioni delle schede di calcolo a livello di punto maglia
        If m_ppm < 0 Then Exit Sub
        If m_ppm > g_db.pm2_nro - 1 Then Exit Sub
        ' Column order follows CtrImposta: 0 is Tr and 1 is Ks.
        Select Case e.ICol
            Case 0
                '
                ' Cambio scheda Tr di un certo punto maglia
                If c_ass_trks.GriValoreIndice(e.IRig, 0) - 1 < 0 Then
                    '
                    ' Se è selezionata la scheda di default
                    g_db.pm2_istr(m_ppm, e.IRig) = -1
                Else
                    '
                    ' Se è selezionata una scheda specifica
                    g_db.pm2_istr(m_ppm, e.IRig) = c_ass_trks.GriValoreIndice(e.IRig, 0) - 1
                End If
            Case 1
                '
                ' Cambio scheda Ks di un certo punto maglia
                If c_ass_trks.GriValoreIndice(e.IRig, 1) - 1 < 0 Then
                    '
                    ' Se è selezionata la scheda di default
                    g_db.pm2_isks(m_ppm, e.IRig) = -1
                Else
                    '
                    ' Se è selezionata una scheda specifica
                    g_db.pm2_isks(m_ppm, e.IRig) = c_ass_trks.GriValoreIndice(e.IRig, 1) - 1
                End If
        End Select
    End Sub

    ''
    '' Descrive il click di c_bt_ok
    ''
    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        ' On a modal dialog, Close ends ShowDialog with this result. Edits already written to g_db
        ' are kept.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''
    '' Descrive il click di c_bt_canc
    ''
    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        ' Edits go straight into g_db as each cell changes. This button copies the snapshot back
        ' before Close, and FormClosing does the same for any close that is not OK.
        Call BackupRipristina()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''
    '' Ripristina il backup alla chiusura senza conferma
    ''
    Private Sub DlgAssegnaSchede_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult <> DialogResult.OK Then Call BackupRipristina()
    End Sub
End Class
