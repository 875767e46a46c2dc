' Lets the user pick a DXF file, finds piles in it and chooses which ones to import into the
' global database g_db as mesh points. A pile is found either as a circle or as a "cross", meaning
' two axis-aligned segments that bisect each other. Reading options and the current result come
' from g_db when the dialog opens, are edited here, and are written back only on OK. m_lt holds
' the raw geometry read from the file, m_ppal the piles found from it, and m_spal whether each
' pile is selected. The mini-CAD view shows the piles and is redrawn after every change, while a
' command queue handles selection by rectangle.
Option Strict Off
Option Explicit On

Imports OmniaIS
Imports OmniaIS03

Partial Public Class DlgImportaDxf
    ''' <summary>
    ''' While True, every event handler returns at once, so that values set by code (loading,
    ''' reloading, defaults) do not mark the Leggi button or start redraws.
    ''' </summary>
    Private m_DisattivaEvento As Boolean
    ''' <summary>
    ''' Raw geometry from the last DXF read: the segments and circles that pile detection scans.
    ''' Svuota empties it before each read and after a failed read.
    ''' </summary>
    Private m_lt As DXFLeggiTavola
    ''' <summary>
    ''' Piles found by CalcolaPali, in the order they were found. Index i here matches index i in
    ''' m_spal, so both lists are always cleared and filled together.
    ''' </summary>
    Private m_ppal As List(Of G2dCerchio)
    ''' <summary>
    ''' Selection flag for each pile in m_ppal. True means the pile is imported on OK and drawn in
    ''' blue, False means it is skipped and drawn light grey.
    ''' </summary>
    Private m_spal As List(Of Boolean)

    Public Sub New()
        ' Handlers stay off for the whole setup and are switched on again only at the end of the
        ' constructor.
        Me.m_DisattivaEvento = True ' per ridurre il numero di eventi gestiti

        'Questa chiamata è richiesta da Progettazione Windows Form.
        Me.InitializeComponent()

        ' Sizes the panel to the width of its split container minus a 6-pixel margin, and anchors
        ' it so it then widens and narrows with the container.
        Me.c_pancol0.Width = Me.c_splcon0.Panel2.ClientSize.Width - 6
        Me.c_pancol0.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

        Me.m_lt = New DXFLeggiTavola(Me)
        Me.m_ppal = New List(Of G2dCerchio)
        Me.m_spal = New List(Of Boolean)

        ' Aggiunge le inizializzazioni dpo la chiamata a InitializeComponent().
        Me.CtrImposta()
        ' The order matters. CtrImposta must fill the combo boxes before LeggiDati sets their
        ' SelectedIndex. At that point the layer combo is still empty, so LeggiDati leaves it
        ' unchanged, and CtrImpostaLayer then fills it and selects the stored layer.
        Me.LeggiDati()
        Me.CtrImpostaLayer(g_db.wz2_t01_nf)
        ' Pile detection reads the scan mode and diameter options that LeggiDati has just put into
        ' the controls, so it has to run after LeggiDati.
        Me.CtrImpostaPali(g_db.wz2_t01_nf)
        Me.CtrAttivaPerDipendenze()
        ' True fits the view to the piles just found.
        Me.CtrDisegnaCad(True)

        Me.m_DisattivaEvento = False
    End Sub

    ' Importazione DXF

    Private Sub CtrImposta()
        ' Nasconde la tavola
        Me.c_cad.CadSospendiDisegno = True
        ' Creates the layer on which CtrDisegnaCad draws the pile circles, with its three state
        ' flags set to False. Drawing is suspended around this setup.
        Me.c_cad.CadLivelli.Crea("Pali", False)
        Me.c_cad.CadLivelli.StatoIntrappolabile("Pali") = False
        Me.c_cad.CadLivelli.StatoSelezionabile("Pali") = False
        Me.c_cad.CadLivelli.StatoLeggibile("Pali") = False
        Me.c_cad.CadSospendiDisegno = False

        ' Assegna origine
        Me.c_iobsv.BeginUpdate()
        ' The item order is the value stored in g_db.wz2_t01_iobsv. ImpostaDataBase reads index 1
        ' as "recentre x and move the lowest y to 0".
        Me.c_iobsv.Items.Clear()
        Me.c_iobsv.Items.Add("Non modificare le coordinate")
        Me.c_iobsv.Items.Add("Imposta origine in basso con simmetria verticale")
        Me.c_iobsv.EndUpdate()
        Me.c_iobsv.SelectedIndex = 0

        ' Fills the colour combo with seven entries whose positions CtrColoreLeggi and
        ' CtrColoreAssegna depend on.
        CtrColoriCad(Me.c_icvc)

        ' Assegna limiti allo strumento CtrNumero
        Me.c_icfd_min.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Diametro)
        ' The diameter fields and both pairs of coordinate limits are given the diameter unit type
        ' and rounding to a number of decimal digits.
        Me.c_icfd_min.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec
        Me.c_icfd_max.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Diametro)
        Me.c_icfd_max.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec
        Me.c_icflx0.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Diametro)
        Me.c_icflx0.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec
        Me.c_icflx1.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Diametro)
        Me.c_icflx1.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec
        Me.c_icfly0.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Diametro)
        Me.c_icfly0.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec
        Me.c_icfly1.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Diametro)
        Me.c_icfly1.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ArrNumCifreDec

        ' Attiva
        Me.CtrAttivaPerDipendenze()

        ' Assegna stato pulsante Ok
        Me.c_bt_ok.Enabled = Not g_dp.DemoAttiva
    End Sub

    ''' <summary>
    ''' Checks the file, turns the dialog on or off to match, reads the layer names and fills the
    ''' layer combo. Returns False if the file is not a readable .dxf file.
    ''' </summary>
    Private Function CtrImpostaLayer(ByVal nf As String) As Boolean
        Dim c As DXFLettoreLivelli
        Dim est As String
        Dim letto As Boolean
        Dim s As IO.StreamReader = Nothing

        est = IO.Path.GetExtension(nf)

        ' The extension check ignores case, so ".DXF" passes. A wrong extension or a missing file
        ' leaves only the open and cancel buttons usable, which lets the user pick another file.
        If String.Compare(est, ".dxf", True) <> 0 OrElse Not IO.File.Exists(nf) Then
            Dim c0 As Control
            ' Me.Controls holds only the form's top-level controls, so disabling a container also
            ' disables everything inside it.
            For Each c0 In Me.Controls
                c0.Enabled = False
            Next
            Me.c_bt_apri.Enabled = True
            Me.c_bt_annulla.Enabled = True
            Return False
        Else
            Dim c0 As Control
            For Each c0 In Me.Controls
                c0.Enabled = True
            Next
            ' After a blanket enable, this puts back the states that depend on checkboxes, and the
            ' OK button stays disabled in demo mode.
            Me.CtrAttivaPerDipendenze()
            ' Assegna stato pulsante Ok
            Me.c_bt_ok.Enabled = Not g_dp.DemoAttiva
        End If

        c = New DXFLettoreLivelli()
        letto = True
        ' Any exception while reading counts as an unreadable file. The reader is closed on both
        ' paths so the file is not left open.
        Try
            s = New System.IO.StreamReader(nf)
            c.Leggi(s)
            s.Close()
        Catch ex As Exception
            If Not s Is Nothing Then
                s.Close()
            End If
            letto = False
        End Try

        If Not letto Then
            Dim c0 As Control
            For Each c0 In Me.Controls
                c0.Enabled = False
            Next
            Me.c_bt_apri.Enabled = True
            Me.c_bt_annulla.Enabled = True
            Return False
        End If

        ' Replaces the layer list with the names just read and selects the first one. The next
        ' line then selects the stored layer if it is in the list.
        Me.CtrLayerCad(c, Me.c_icvl)

        Me.CtrLayerAssegna(Me.c_icvl, g_db.wz2_t01_icvl)

        Return True
    End Function

    ''' <summary>
    ''' Reads the file's geometry into m_lt and runs pile detection. Returns False for a wrong
    ''' extension, a missing file or a read error, and in each of these cases m_ppal and m_spal are
    ''' left empty.
    ''' </summary>
    Private Function CtrImpostaPali(ByVal nf As String) As Boolean
        Dim est As String
        Dim letto As Boolean
        Dim s As IO.StreamReader

        ' Clears the green "options changed" mark on the Leggi button, because the piles about to
        ' be computed match the current options.
        Me.c_bt_leggi.BackColor = SystemColors.Control
        Me.c_bt_leggi.UseVisualStyleBackColor = Application.RenderWithVisualStyles

        ' Old results are cleared before any check, so a failure leaves no piles from an earlier
        ' file on screen.
        Me.m_lt.Svuota()
        Me.m_ppal.Clear()
        Me.m_spal.Clear()

        est = IO.Path.GetExtension(nf)
        If String.Compare(est, ".dxf", True) <> 0 OrElse Not IO.File.Exists(nf) Then
            Return False
        End If

        letto = True
        s = Nothing
        Try
            s = New IO.StreamReader(nf)
            m_lt.Leggi(s)
            s.Close()
        Catch ex As Exception
            If Not s Is Nothing Then
                s.Close()
            End If
            letto = False
        End Try

        If Not letto Then
            ' A read that stopped partway may have left some geometry behind, so m_lt is emptied
            ' again.
            m_lt.Svuota()
            Return False
        End If

        Me.CalcolaPali()

        Return True
    End Function

    ''' <summary>
    ''' Sets each dependent control's Enabled state from the checkbox that controls it. The handlers
    ''' below do the same for single controls as their checkboxes change.
    ''' </summary>
    Private Sub CtrAttivaPerDipendenze()
        Me.c_csv.Enabled = Me.c_csa.Checked

        Me.GroupBox1.Enabled = True
        Me.c_icsc0.Enabled = True
        Me.c_icsc1.Enabled = True
        Me.c_icsc2.Enabled = True

        Me.c_icul.Enabled = True
        Me.c_icvl.Enabled = Me.c_icul.Checked
        Me.c_icuc.Enabled = True
        Me.c_icvc.Enabled = Me.c_icuc.Checked
        Me.c_icfd.Enabled = True
        Me.c_icfd_min.Enabled = Me.c_icfd.Checked
        Me.c_icfd_max.Enabled = Me.c_icfd.Checked
        Me.c_icflx.Enabled = Me.c_icfl.Checked
        Me.c_icflx0.Enabled = Me.c_icfl.Checked
        Me.c_icflx1.Enabled = Me.c_icfl.Checked
        Me.c_icfly.Enabled = Me.c_icfl.Checked
        Me.c_icfly0.Enabled = Me.c_icfl.Checked
        Me.c_icfly1.Enabled = Me.c_icfl.Checked
    End Sub

    ''' <summary>
    ''' Redraws all piles in the mini-CAD. Selected piles are blue and excluded ones light grey.
    ''' When ott is True the view is fitted to the drawing, and when False the user's zoom and pan
    ''' are kept, as after toggling a pile.
    ''' </summary>
    Private Sub CtrDisegnaCad(ByVal ott As Boolean)
        Me.c_cad.CadSospendiDisegno = True
        Me.c_cad.CadSvuotaLivelliEStili()

        Dim ip As Integer = 0, ic As Integer
        Dim [dim] As Single
        Dim bp As G2dRett

        ' Builds the box around all pile circles. Its diagonal sets the line thickness below, so a
        ' drawing in large units does not get hairline circles.
        For ip = 0 To m_ppal.Count - 1
            If ip = 0 Then
                bp = m_ppal(ip).Limiti
            Else
                bp.Includi(m_ppal(ip).Limiti.PMin)
                bp.Includi(m_ppal(ip).Limiti.PMax)
            End If
        Next
        [dim] = CSng(bp.Diagonale)

        ' ic stays 0 unless the style is created here, in which case it takes the new style's
        ' index.
        ic = 0
        If Not Me.c_cad.CadStili.ContieneStileTratto("Palo") Then
            ' Aggiunge stile per i pali
            Dim col0 As CadStileTratto = Me.c_cad.CadStili.AggiungiStileTratto("Palo", 0.1F, False)
            col0.DimensioniStile = Cad.DimensioniStile.Modello
            ' Thickness is 0.1% of the diagonal, kept between 0.1 and 1.0. For example, a diagonal
            ' of 500 gives 0.5, a diagonal of 50 gives 0.05 and is raised to 0.1, and a diagonal
            ' of 2000 gives 2 and is cut to 1.0.
            col0.Tratto.Spessore = Math.Max(Math.Min(0.001F * [dim], 1.0F), 0.1F)
            col0.UsaRiempimento = False
            ic = col0.Indice
        End If

        Me.c_cad.CadLivelli.Attiva("Pali")

        For ip = 0 To m_ppal.Count - 1
            Me.c_cad.CadStili.AttivaStileTratto(ic)
            Me.c_cad.CadStili.AttivaStileRetino(1)
            If m_spal(ip) Then
                Me.c_cad.CadAggiungiCerchio(m_ppal(ip).Centro, m_ppal(ip).Diametro, String.Empty, Color.Blue)
            Else
                Me.c_cad.CadAggiungiCerchio(m_ppal(ip).Centro, m_ppal(ip).Diametro, String.Empty, Color.LightGray)
            End If
        Next

        ' Prepara
        If ott Then
            ' The view is fitted while drawing is still suspended, so it is repainted only once.
            Me.c_cad.CadVistaOttimizza()
        End If
        Me.c_cad.CadSospendiDisegno = False

        ' With no piles, the message points the user to the reading options (scale coefficient,
        ' blocks) that most often make detection find nothing.
        If m_ppal.Count <= 0 Then
            Me.c_cad_info.Text = "Non sono stati riconosciuti pali nel file. Controllare il coeff. di scala e l'attivazione dei blocchi."
        Else
            Me.c_cad_info.Text = String.Format("Sono stati trovati {0} pali nel file. Di questi, {1} sono selezionati per l'importazione.", m_ppal.Count, NumeroPaliAttivi())
        End If
    End Sub

    ''' <summary>
    ''' Item positions 0 to 6 follow the AutoCAD Color Index numbers 1 to 7. CtrColoreLeggi and
    ''' CtrColoreAssegna convert between these positions and System.Drawing colours.
    ''' </summary>
    Private Sub CtrColoriCad(ByVal cb As ComboBox)
        cb.BeginUpdate()
        cb.Items.Clear()
        cb.Items.Add("Rosso (ACI 1)")
        cb.Items.Add("Giallo (ACI 2)")
        cb.Items.Add("Verde (ACI 3)")
        cb.Items.Add("Ciano (ACI 4)")
        cb.Items.Add("Blu (ACI 5)")
        cb.Items.Add("Magenta (ACI 6)")
        cb.Items.Add("Bianco (ACI 7)")
        cb.EndUpdate()
    End Sub

    ''' <summary>
    ''' Index 6 and no selection (-1) both give White.
    ''' </summary>
    Friend Function CtrColoreLeggi(ByVal cb As ComboBox) As Color
        Select Case cb.SelectedIndex
            Case 0 : Return Color.Red
            Case 1 : Return Color.Yellow
            Case 2 : Return Color.Green
            Case 3 : Return Color.Cyan
            Case 4 : Return Color.Blue
            Case 5 : Return Color.Magenta
        End Select
        Return Color.White
    End Function

    Private Sub CtrColoreAssegna(ByVal cb As ComboBox, ByVal c As Color)
        ' Compares ARGB values so that named and non-named colours with the same components match.
        ' Any colour not in the list selects White (index 6).
        Dim cia As Integer = c.ToArgb()

        If cia = Color.Red.ToArgb() Then
            cb.SelectedIndex = 0
        ElseIf cia = Color.Yellow.ToArgb() Then
            cb.SelectedIndex = 1
        ElseIf cia = Color.Green.ToArgb() Then
            cb.SelectedIndex = 2
        ElseIf cia = Color.Cyan.ToArgb() Then
            cb.SelectedIndex = 3
        ElseIf cia = Color.Blue.ToArgb() Then
            cb.SelectedIndex = 4
        ElseIf cia = Color.Magenta.ToArgb() Then
            cb.SelectedIndex = 5
        Else
            cb.SelectedIndex = 6
        End If
    End Sub

    ''' <summary>
    ''' Items keep the order in which the layer reader lists them. An empty file gives an empty
    ''' combo with no selection.
    ''' </summary>
    Private Sub CtrLayerCad(ByVal ll As DXFLettoreLivelli, ByVal cb As ComboBox)
        Dim i As Integer

        cb.BeginUpdate()
        cb.Items.Clear()

        For i = 0 To ll.Numero - 1
            cb.Items.Add(ll.Nome(i))
        Next

        If cb.Items.Count > 0 Then
            cb.SelectedIndex = 0
        End If

        cb.EndUpdate()
    End Sub

    ''' <summary>
    ''' Returns an empty string when nothing is selected, for example when the file had no layers.
    ''' </summary>
    Private Function CtrLayerLeggi(ByVal cb As ComboBox) As String
        If cb.SelectedIndex < 0 Then
            Return String.Empty
        End If

        Return cb.Items(cb.SelectedIndex).ToString()
    End Function

    ''' <summary>
    ''' A stored layer name that is not in the current file falls back to the first layer. An empty
    ''' combo is left unchanged.
    ''' </summary>
    Private Sub CtrLayerAssegna(ByVal cb As ComboBox, ByVal nl As String)
        If cb.Items.Count > 0 Then
            Dim ii As Integer
            ii = cb.Items.IndexOf(nl)
            If ii < 0 Then
                cb.SelectedIndex = 0
            Else
                cb.SelectedIndex = ii
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the saved settings from g_db into the controls. ScriviDati does the reverse, field by
    ''' field. If the stored scan mode is not 0, 1 or 2, the radio buttons keep their current state.
    ''' </summary>
    Private Sub LeggiDati()
        c_nf.Text = g_db.wz2_t01_nf
        c_csa.Checked = g_db.wz2_t01_csa
        c_csv.Value = CDec(g_db.wz2_t01_csv)
        c_ndc.Value = g_db.wz2_t01_ndc
        c_iobsv.SelectedIndex = g_db.wz2_t01_iobsv
        c_teb.Checked = g_db.wz2_t01_teb
        c_nmel.Value = g_db.wz2_t01_nmel
        Select Case g_db.wz2_t01_icsc
            Case 0 : c_icsc0.Checked = True
            Case 1 : c_icsc1.Checked = True
            Case 2 : c_icsc2.Checked = True
        End Select
        c_icul.Checked = g_db.wz2_t01_icul
        Me.CtrLayerAssegna(c_icvl, g_db.wz2_t01_icvl)
        c_icuc.Checked = g_db.wz2_t01_icuc
        Me.CtrColoreAssegna(c_icvc, g_db.wz2_t01_icvc)
        c_ilad.Checked = g_db.wz2_t01_ilad
        c_ilad_d.NumValore = g_db.wz2_t01_ilad_d
        c_icfl.Checked = g_db.wz2_t01_icfl
        c_icflx0.NumValore = g_db.wz2_t01_icfl_x0
        c_icflx1.NumValore = g_db.wz2_t01_icfl_x1
        c_icfly0.NumValore = g_db.wz2_t01_icfl_y0
        c_icfly1.NumValore = g_db.wz2_t01_icfl_y1
        c_icfd.Checked = g_db.wz2_t01_icfd
        c_icfd_min.NumValore = g_db.wz2_t01_icfd_min
        c_icfd_max.NumValore = g_db.wz2_t01_icfd_max
    End Sub

    ''' <summary>
    ''' Saves the dialog's settings to g_db. It is called only from OK, so cancelling leaves the
    ''' stored settings unchanged.
    ''' </summary>
    Private Sub ScriviDati()
        g_db.wz2_t01_nf = c_nf.Text
        g_db.wz2_t01_csa = c_csa.Checked
        g_db.wz2_t01_csv = CDbl(c_csv.Value)
        g_db.wz2_t01_ndc = CInt(c_ndc.Value)
        g_db.wz2_t01_iobsv = c_iobsv.SelectedIndex
        g_db.wz2_t01_teb = c_teb.Checked
        g_db.wz2_t01_nmel = CInt(c_nmel.Value)
        ' If no radio button is checked, the stored scan mode keeps its previous value.
        If c_icsc0.Checked Then
            g_db.wz2_t01_icsc = 0
        ElseIf c_icsc1.Checked Then
            g_db.wz2_t01_icsc = 1
        ElseIf c_icsc2.Checked Then
            g_db.wz2_t01_icsc = 2
        End If
        g_db.wz2_t01_icul = c_icul.Checked
        g_db.wz2_t01_icvl = CtrLayerLeggi(c_icvl)
        g_db.wz2_t01_icuc = c_icuc.Checked
        g_db.wz2_t01_icvc = CtrColoreLeggi(c_icvc)
        g_db.wz2_t01_ilad = c_ilad.Checked
        g_db.wz2_t01_ilad_d = c_ilad_d.NumValore
        g_db.wz2_t01_icfl = c_icfl.Checked
        g_db.wz2_t01_icfl_x0 = c_icflx0.NumValore
        g_db.wz2_t01_icfl_x1 = c_icflx1.NumValore
        g_db.wz2_t01_icfl_y0 = c_icfly0.NumValore
        g_db.wz2_t01_icfl_y1 = c_icfly1.NumValore
        g_db.wz2_t01_icfd = c_icfd.Checked
        g_db.wz2_t01_icfd_min = c_icfd_min.NumValore
        g_db.wz2_t01_icfd_max = c_icfd_max.NumValore
    End Sub

    ''' <summary>
    ''' Rebuilds the pile list from m_lt using the scan mode. In the mixed mode crosses are scanned
    ''' first, so a circle whose centre lies inside a cross-pile is dropped, and crosses count first
    ''' toward the limit on how many piles are kept.
    ''' </summary>
    Private Sub CalcolaPali()
        ' Svuota la lista
        Me.m_ppal.Clear()
        Me.m_spal.Clear()

        ' Scansione secondo l'opzione
        If c_icsc0.Checked Then
            ' Solo crocette
            Me.AggiungiPaliDaSeg()

        ElseIf c_icsc1.Checked Then
            ' Solo cerchi
            Me.AggiungiPaliDaCer()

        ElseIf c_icsc2.Checked Then
            ' Crocette
            Me.AggiungiPaliDaSeg()
            ' Cerchi
            Me.AggiungiPaliDaCer()

        End If
    End Sub

    ''' <summary>
    ''' Adds each pile circle from the file unless its centre falls inside a pile already found.
    ''' Stops when the total reaches the stored maximum g_db.wz2_t01_nmel, which ScriviDati updates
    ''' only on OK.
    ''' </summary>
    Private Sub AggiungiPaliDaCer()
        Dim i As Integer
        For i = 0 To Me.m_lt.CerchiPal.Count - 1
            If TrovaPaloDaCoord(Me.m_lt.CerchiPal(i).Centro) >= 0 Then
                Continue For
            End If

            m_ppal.Add(Me.m_lt.CerchiPal(i))
            m_spal.Add(True)

            If m_ppal.Count >= g_db.wz2_t01_nmel Then
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Detects crosses. For each pair of segments, where both are horizontal or vertical, meet at
    ''' one point and meet near each other's midpoint, it adds a pile at the meeting point. Each
    ''' pair is checked once (j &gt; i), so the cost grows with the square of the segment count.
    ''' </summary>
    Private Sub AggiungiPaliDaSeg()
        Dim i, j As Integer
        Dim fint As Integer
        Dim p0_0, p0_1, p1_0, p1_1, pint_0, pint_1 As G2dPunto
        Dim [cint], cloc, dint, dloc As Double

        For i = 0 To Me.m_lt.SegmentiPal.Count - 1
            p0_0 = New G2dPunto(Me.m_lt.SegmentiPal(i).p0.x, Me.m_lt.SegmentiPal(i).p0.y)
            p0_1 = New G2dPunto(Me.m_lt.SegmentiPal(i).p1.x, Me.m_lt.SegmentiPal(i).p1.y)

            ' A segment is kept only if it is horizontal or vertical within 1e-6. A slanted
            ' segment, whose x and y both change, is skipped.
            If Math.Abs(p0_0.x - p0_1.x) > 0.000001 AndAlso Math.Abs(p0_0.y - p0_1.y) > 0.000001 Then
                Continue For
            End If

            For j = i + 1 To Me.m_lt.SegmentiPal.Count - 1
                p1_0 = New G2dPunto(Me.m_lt.SegmentiPal(j).p0.x, Me.m_lt.SegmentiPal(j).p0.y)
                p1_1 = New G2dPunto(Me.m_lt.SegmentiPal(j).p1.x, Me.m_lt.SegmentiPal(j).p1.y)

                If Math.Abs(p1_0.x - p1_1.x) > 0.000001 AndAlso Math.Abs(p1_0.y - p1_1.y) > 0.000001 Then
                    Continue For
                End If

                ' Only the result 1 is used as a single crossing point, which is returned in
                ' pint_0.
                fint = G2d.IntersecaSegmenti(p0_0, p0_1, p1_0, p1_1, pint_0, pint_1)

                ' Controlla crocetta
                If fint = 1 Then
                    dint = Math.Sqrt(G2d.DistanzaPuntoPunto2(p0_0, p0_1))
                    dloc = Math.Sqrt(G2d.DistanzaPuntoPunto2(p0_0, pint_0))
                    [cint] = Math.Sqrt(G2d.DistanzaPuntoPunto2(p1_0, p1_1))
                    cloc = Math.Sqrt(G2d.DistanzaPuntoPunto2(p1_0, pint_0))

                    ' Both segments must be cut within 1% of their length from their midpoint. For
                    ' example, with a length of 10 and the crossing 4.95 from p0, |5 - 4.95| =
                    ' 0.05 <= 0.1, which passes, while a crossing 4.8 from p0 gives 0.2 and is
                    ' rejected.
                    If Math.Abs(0.5 * dint - dloc) <= dint * 0.01 AndAlso Math.Abs(0.5 * [cint] - cloc) <= [cint] * 0.01 Then
                        ' The diameter is the shorter arm of the cross, unless the user sets a
                        ' fixed diameter for every cross.
                        Dim dia As Double = Math.Min(dint, [cint])
                        If Me.c_ilad.Checked Then
                            dia = Me.c_ilad_d.NumValore
                        End If
                        ' Skips the cross if its centre lies inside a pile already found. This
                        ' also removes duplicates when the same cross is drawn twice.
                        If TrovaPaloDaCoord(pint_0) >= 0 Then
                            Continue For
                        End If

                        m_ppal.Add(New G2dCerchio(pint_0, dia))
                        m_spal.Add(True)

                        If m_ppal.Count >= g_db.wz2_t01_nmel Then
                            Return
                        End If
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns the index of the first pile whose circle contains p, boundary included, or -1. For
    ''' example, a pile at (0,0) with diameter 0.6 contains (0.2,0.1), since the distance is about
    ''' 0.224 and the radius is 0.3.
    ''' </summary>
    Private Function TrovaPaloDaCoord(ByVal p As G2dPunto) As Integer
        Dim i As Integer
        Dim dmin As Double
        For i = 0 To m_ppal.Count - 1
            dmin = G2d.DistanzaPuntoPunto(p, m_ppal(i).Centro)
            If dmin <= m_ppal(i).Raggio Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Counts the piles marked for import. This count appears in the info text.
    ''' </summary>
    Private Function NumeroPaliAttivi() As Integer
        Dim [on] As Integer = 0
        Dim i As Integer
        For i = 0 To m_spal.Count - 1
            If m_spal(i) Then [on] = [on] + 1
        Next
        Return [on]
    End Function

    ''' <summary>
    ''' Sets the selection of every pile whose centre lies in the rectangle with corners p0 and p1,
    ''' then redraws while keeping the view. Piles outside the rectangle keep their state.
    ''' </summary>
    Friend Sub AttivaPali(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal att As Boolean)
        Dim r As New G2dRett(p0, p1)

        Dim i As Integer
        For i = 0 To m_ppal.Count - 1
            If r.Contiene(m_ppal(i).Centro) Then
                m_spal(i) = att
            End If
        Next

        CtrDisegnaCad(False)

    End Sub

    ' Applica i dati

    Private Function ControllaValori() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Writes the selected piles to g_db as mesh points named P1, P2 and so on, replacing the
    ''' existing ones. Errors go to eer. With no piles at all, nothing is written and the function
    ''' returns False, the default for Boolean.
    ''' </summary>
    Private Function ImpostaDataBase(ByVal eer As IErrAscoltatore) As Boolean
        Dim i, j As Integer

        If Me.m_ppal.Count > 0 Then
            Dim rim As New G2dRett(0, 0, 0, 0)
            Dim cmin As G2dPunto

            For i = 0 To m_ppal.Count - 1
                If Not Me.m_spal(i) Then
                    Continue For
                End If

                ' Determina i limiti dei pali attivi
                If rim.PMin.x = 0 AndAlso rim.PMin.y = 0 AndAlso rim.PMax.x = 0 AndAlso rim.PMax.y = 0 Then
                    rim.PMin = m_ppal(i).Centro
                    rim.PMax = m_ppal(i).Centro
                Else
                    rim.Includi(m_ppal(i).Centro)
                End If
            Next

            ' Scarica le maglie
            g_db.pm2_nro = 0

            For j = 0 To m_ppal.Count - 1
                If Not Me.m_spal(j) Then
                    Continue For
                End If

                cmin = m_ppal(j).Centro

                Dim r As New G2dPunto(cmin.x, m_ppal(j).Centro.y)

                ' Gestione opzione
                Select Case c_iobsv.SelectedIndex
                    Case 0
                        ' Non fa nulla.
                    Case 1
                        'Modifica ascisse per tavola simmetrica, e ordinate spostandole a quota 0.
                        r.x = r.x - 0.5 * (rim.MinX() + rim.MaxX())
                        ' Option 1 centres the x values on the middle of the selected piles and
                        ' moves y so the lowest pile is at 0. For example, x from 2 to 10 and y
                        ' from 5 to 9 turn a pile at (2,5) into (-4,0).
                        r.y = r.y - rim.MinY()
                End Select

                ' A result of 1 or 2 means a capacity limit was reached. The error is reported and
                ' writing stops, keeping the points already added.
                i = g_db.db3_aggiungi_puntomaglia(r.x, r.y)
                Select Case i
                    Case 1 : eer.Errore("Raggiunto il numero massimo di punti maglia.", OmniaIS.Err.LivelloErrore.Errore) : Return False
                    Case 2 : eer.Errore("Raggiunto il numero massimo di sestetti.", OmniaIS.Err.LivelloErrore.Errore) : Return False
                End Select

                ' The name uses the pile's index among all detected piles, so excluded piles leave
                ' gaps in the numbering (for example P1, P3).
                g_db.pm2_nome(g_db.pm2_nro - 1) = String.Format("P{0}", j + 1)
                g_db.pm2_nodo3d(g_db.pm2_nro - 1) = -1
                g_db.db3_assegna_tipopalo(Module1.TipoPalo.PaloCircolareCA, 0, g_db.pm2_nro - 1)
            Next
            Return True
        End If
    End Function

    ' Gestione degli eventi


    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Escape ends or cancels the running selection command, if there is one.
        MyBase.OnKeyDown(e)
        If Me.m_DisattivaEvento Then
            Return
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Me.c_cmd_coda.Numero > 0 Then
                Me.c_cmd_coda.ChiudiOAnnulla(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With a command running, the click goes to that command. Otherwise it toggles the selection
    ''' of the pile under the cursor, and a click on empty space does nothing.
    ''' </summary>
    Private Sub c_cad_ISCadMouseClick(ByVal sender As Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs) Handles c_cad.ISCadMouseClick
        If Me.m_DisattivaEvento Then
            Return
        End If
        If Me.c_cmd_coda.Numero > 0 Then
            Me.c_cmd_coda.DatiCadMouseClick(sender, e)
        Else
            Dim i As Integer = TrovaPaloDaCoord(e.PuntoReale)
            If i >= 0 Then
                m_spal(i) = Not m_spal(i)
                CtrDisegnaCad(False)
            End If
        End If
    End Sub

    Private Sub c_cad_ISCadMouseMove(ByVal sender As Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs) Handles c_cad.ISCadMouseMove
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_cmd_coda.DatiCadMouseMove(sender, e)
    End Sub

    ''' <summary>
    ''' Lets the user choose a new file, then reloads layers and piles with events off, so the
    ''' controls that CtrImpostaLayer updates do not mark the Leggi button.
    ''' </summary>
    Private Sub c_bt_apri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_apri.Click
        Dim nf As String = Me.c_nf.Text
        ' If this returns False, the current file and results stay unchanged.
        If Not g_dp.ProgApriDXF(Me.c_ofd, nf, False) Then
            Return
        End If
        Me.m_DisattivaEvento = True
        Me.c_nf.Text = nf
        If Not Me.CtrImpostaLayer(Me.c_nf.Text) Then
            MessageBox.Show("Impossibile aprire o leggere il file " & Me.c_nf.Text & ".", Direttori.titoloprog, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Called even after a failure, because it clears the old pile lists first, so the
            ' drawing below does not keep showing the previous file.
            Me.CtrImpostaPali(Me.c_nf.Text)
        Else
            If Not Me.CtrImpostaPali(Me.c_nf.Text) Then
                MessageBox.Show("Impossibile aprire o leggere il file " & Me.c_nf.Text & ".", Direttori.titoloprog, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        Me.CtrDisegnaCad(True)
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Runs detection again on the current file with the options as they are now set. This also
    ''' clears the green mark.
    ''' </summary>
    Private Sub c_bt_leggi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_leggi.Click
        Me.m_DisattivaEvento = True
        If Not Me.CtrImpostaPali(Me.c_nf.Text) Then
            MessageBox.Show("Impossibile aprire o leggere il file " & Me.c_nf.Text & ".", Direttori.titoloprog, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Me.CtrDisegnaCad(True)
        Me.m_DisattivaEvento = False
    End Sub

    ''' <summary>
    ''' Starts a rectangle command that selects piles, ending any command already running so only
    ''' one is active. The select and deselect buttons share this pattern.
    ''' </summary>
    Private Sub c_bt_attpal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_attpal.Click
        If Me.m_DisattivaEvento Then
            Return
        End If

        If Me.c_cmd_coda.Numero > 0 Then
            Me.c_cmd_coda.ChiudiOAnnulla(True)
        End If
        Me.c_cmd_coda.Avvia(New CmdImportaDxfAttivaPali(Me, Me.c_cad))

    End Sub

    Private Sub c_bt_dispal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_dispal.Click
        If Me.m_DisattivaEvento Then
            Return
        End If

        If Me.c_cmd_coda.Numero > 0 Then
            Me.c_cmd_coda.ChiudiOAnnulla(True)
        End If
        Me.c_cmd_coda.Avvia(New CmdImportaDxfDisattivaPali(Me, Me.c_cad))

    End Sub

    ''' <summary>
    ''' Restores default settings in g_db, then reloads layers for the default file and copies the
    ''' defaults into the controls. Events are off, so the Leggi button is not marked and the piles
    ''' on screen stay as they were until the next read.
    ''' </summary>
    Private Sub c_bt_de_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_de.Click
        Me.m_DisattivaEvento = True

        g_db.wz3_predef_0()

        Me.CtrImpostaLayer(g_db.wz2_t01_nf)
        Me.LeggiDati()

        Me.m_DisattivaEvento = False
    End Sub


    ''' <summary>
    ''' Writes the selected piles and then saves the settings. The dialog then closes with OK.
    ''' </summary>
    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        If Not Me.ControllaValori() Then
            Return
        End If

        ' Errors raised while writing are shown in message boxes.
        Dim eer As IErrAscoltatore = New AppMsgMessageBox()

        Me.ImpostaDataBase(eer)
        Me.ScriviDati()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub c_bt_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_annulla.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each option that affects detection turns the Leggi button green. This shows that the piles
    ''' on screen no longer match the options until the file is read again.
    ''' </summary>
    Private Sub c_csa_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_csa.CheckedChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_csv.Enabled = Me.c_csa.Checked
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_csv_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_csv.ValueChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_ndc_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ndc.ValueChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_teb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_teb.CheckedChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icsc0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icsc0.CheckedChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icsc1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icsc1.CheckedChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icsc2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icsc2.CheckedChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    ''' <summary>
    ''' Enabling and disabling here follow the same rules as in CtrAttivaPerDipendenze.
    ''' </summary>
    Private Sub c_icul_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icul.CheckedChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_icvl.Enabled = Me.c_icul.Checked

        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icvl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icvl.SelectedIndexChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icuc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icuc.CheckedChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_icvc.Enabled = Me.c_icuc.Checked

        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icvc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icvc.SelectedIndexChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_ilad_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ilad.CheckedChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_ilad_d.Enabled = Me.c_ilad.Checked
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    ''' <summary>
    ''' Rejects negative values while they are typed. The diameter range fields use the same rule.
    ''' </summary>
    Private Sub c_ilad_d_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_ilad_d.ISNumTextChanging
        If Me.m_DisattivaEvento Then
            Return
        End If
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Return
        End If

        e.ConsentiModifica = True
    End Sub

    Private Sub c_ilad_d_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ilad_d.ISNumTextChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icfd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icfd.CheckedChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_icfd_min.Enabled = Me.c_icfd.Checked
        Me.c_icfd_max.Enabled = Me.c_icfd.Checked

        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icfd_min_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_icfd_min.ISNumTextChanging
        If Me.m_DisattivaEvento Then
            Return
        End If
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Return
        End If

        e.ConsentiModifica = True
    End Sub

    Private Sub c_icfd_min_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icfd_min.ISNumTextChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icfd_max_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_icfd_max.ISNumTextChanging
        If Me.m_DisattivaEvento Then
            Return
        End If
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = False
            Return
        End If

        e.ConsentiModifica = True
    End Sub

    Private Sub c_icfd_max_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icfd_max.ISNumTextChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icfl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icfl.CheckedChanged
        If Me.m_DisattivaEvento Then
            Return
        End If

        Me.c_icflx.Enabled = Me.c_icfl.Checked
        Me.c_icflx0.Enabled = Me.c_icfl.Checked
        Me.c_icflx1.Enabled = Me.c_icfl.Checked
        Me.c_icfly.Enabled = Me.c_icfl.Checked
        Me.c_icfly0.Enabled = Me.c_icfl.Checked
        Me.c_icfly1.Enabled = Me.c_icfl.Checked

        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icflx0_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icflx0.ISNumTextChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icflx1_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icflx1.ISNumTextChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icfly0_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icfly0.ISNumTextChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub

    Private Sub c_icfly1_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_icfly1.ISNumTextChanged
        If Me.m_DisattivaEvento Then
            Return
        End If
        Me.c_bt_leggi.BackColor = Color.LightGreen
    End Sub


    ''' <summary>
    ''' Redraws after a command finishes, keeping the view so any selection changes appear at once.
    ''' Events are off during the redraw.
    ''' </summary>
    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As System.Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        If Me.m_DisattivaEvento Then
            Return
        End If

        Me.m_DisattivaEvento = True
        Me.CtrDisegnaCad(False)
        Me.m_DisattivaEvento = False
    End Sub

    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As System.Object, ByVal e As AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        If Me.m_DisattivaEvento Then
            Return
        End If

        Me.m_DisattivaEvento = True

        Me.m_DisattivaEvento = False
    End Sub

End Class
