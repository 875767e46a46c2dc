' Shows a form where the user picks which mesh points (piles) and which strata are selected, with
' every item selected at the start. The point selection is kept in m_isl and can be changed in
' four ways: clicking a pile in the drawing control c_cad, ticking the yes/no column of grid
' c_pma, typing 1-based numbers in c_txt and confirming, or running rectangle commands through
' c_cmd_coda, which call AttivaPali. After each change the grid, the textbox and the drawing are
' rebuilt from the arrays, with m_DisattivaEvento held True so that control events raised during
' the rebuild are ignored. Callers read the result through PuntoMagliaSelezionato,
' ListaPuntiMagliaSelezionati and StratoSelezionato once the dialog closes.
Imports OmniaIS

''' <summary>
''' m_DisattivaEvento starts True, so events the controls raise while the constructor builds them
''' are ignored. It becomes False only at the end of the constructor, and every handler returns at
''' once while it is True.
''' </summary>
Public Class DlgSelezionaPali

    '-------------------------------------------------------------------------------------------------
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' Selection flag per mesh point, indexed 0 to g_db.pm2_nro - 1; the index is also the grid row
    ''' and, plus one, the number shown in c_txt.
    ''' </summary>
    Private m_isl() As Boolean
    ''' <summary>
    ''' Selection flag per stratum, indexed from 0, one entry per grid row of c_str.
    ''' </summary>
    Private m_ssl() As Boolean

    '-------------------------------------------------------------------------------------------------
    Public Sub New()
        InitializeComponent()

        ' pali selezionati, tutti selezionati di default
        ReDim m_isl(0 To g_db.pm2_nro - 1)
        ' With pm2_nro = 0 the ReDim gives an empty array and the loop does nothing, so every
        ' later loop over the points is skipped.
        Dim i As Integer
        For i = 0 To g_db.pm2_nro - 1
            m_isl(i) = True
        Next

        ' strati selezionati, tutti selezionati di default
        Dim istmax As Integer = 0
        Dim ist As Integer
        Dim istmaglia As Integer
        ' The number of strata rows is the largest stratum count over the strata referenced by the
        ' points: if the points reference strata counts 3 and 5, m_ssl gets 5 entries. With no
        ' points istmax stays 0 and m_ssl is empty.
        For ist = 0 To g_db.pm2_nro - 1
            istmaglia = g_db.st2_strnro(g_db.pm2_ist(ist))
            istmax = Math.Max(istmaglia, istmax)
        Next
        ReDim m_ssl(0 To istmax - 1)
        For ist = 0 To m_ssl.Length - 1
            m_ssl(ist) = True
        Next

        ' imposta e disegna c_cad
        CtrImposta()
        ' This is the only call that passes True, so the view is optimised once when the dialog
        ' opens. Later redraws leave the current view unchanged.
        CtrDisegnaCad(True)

        ' Event handling is switched on only after the grids, textbox and drawing hold their first
        ' contents.
        m_DisattivaEvento = False
    End Sub

    '-------------------------------------------------------------------------------------------------
    Friend Property DlgMostraStrati() As Boolean
        Get
            ' Shows or hides panel c_panten1. Callers set this after construction to choose
            ' whether that panel appears.
            Return Me.c_panten1.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.c_panten1.Visible = value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------
    Friend Function PuntoMagliaSelezionato(ByVal ipm As Integer) As Boolean
        ' ipm must lie in 0 to pm2_nro - 1. There is no range check, so any other value makes the
        ' array access throw.
        Return m_isl(ipm)
    End Function

    '-------------------------------------------------------------------------------------------------
    Friend Function ListaPuntiMagliaSelezionati() As Integer()
        ' Returns the 0-based indices of the selected points in ascending order. For example,
        ' m_isl = {True, False, True} gives {0, 2}.
        Dim lis As New List(Of Integer)
        Dim ipm As Integer
        For ipm = 0 To g_db.pm2_nro - 1
            If m_isl(ipm) Then
                lis.Add(ipm)
            End If
        Next
        Return lis.ToArray
    End Function

    '------------------------------------------------------------------------------------------------
    Friend Function StratoSelezionato(ByVal ist As Integer) As Boolean
        ' Out-of-range indices, negative or equal to m_ssl.Length or larger, count as not selected
        ' instead of throwing.
        If ist < 0 OrElse ist > m_ssl.Length - 1 Then
            Return False
        Else
            Return m_ssl(ist)
        End If
    End Function

    '-------------------------------------------------------------------------------------------------
    Private Sub CtrImposta()
        ' Drawing is suspended while the layer is created and its flags are set, then resumed.
        Me.c_cad.CadSospendiDisegno = True

        ' crea i livelli
        Me.c_cad.CadLivelli.Crea("PuntiMaglia", False)
        ' The PuntiMaglia layer is set not trappable, selectable and readable. CtrDisegnaCad
        ' activates it before each redraw.
        Me.c_cad.CadLivelli.StatoIntrappolabile("PuntiMaglia") = False
        Me.c_cad.CadLivelli.StatoSelezionabile("PuntiMaglia") = True
        Me.c_cad.CadLivelli.StatoLeggibile("PuntiMaglia") = True

        Me.c_cad.CadSospendiDisegno = False

        ' parametri generali
        Me.c_txt_ok.Visible = False

        ' popola intestazione tabella punti maglia: Si/No, Nome
        Me.c_pma.GriImposta(0, 2, False)
        ' Each grid gets two columns. Column 0 is an editable yes/no cell that the TextChanged
        ' handlers read back, and column 1 is a read-only name.
        Me.c_pma.GriTitoloColLar = 30
        Me.c_pma.GriTitoloColonne(0).Titolo = "Si/No"
        Me.c_pma.GriTitoloColonne(0).Descrizione = "Il punto maglia è selezionato?"
        Me.c_pma.GriTitoloColonne(0).Larghezza = 60
        Me.c_pma.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TipoSiNo
        Me.c_pma.GriTitoloColonne(1).Titolo = "Nome"
        Me.c_pma.GriTitoloColonne(1).Descrizione = "Nome del punto maglia"
        Me.c_pma.GriTitoloColonne(1).Larghezza = 100
        Me.c_pma.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TipoStringa
        Me.c_pma.GriTitoloColonne(1).SolaLettura = True

        ' popola intestazione tabella strati: Si/No, Nome
        Me.c_str.GriImposta(0, 2, False)
        Me.c_str.GriTitoloColLar = 30
        Me.c_str.GriTitoloColonne(0).Titolo = "Si/No"
        Me.c_str.GriTitoloColonne(0).Descrizione = "Lo strato è selezionato?"
        Me.c_str.GriTitoloColonne(0).Larghezza = 60
        Me.c_str.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TipoSiNo
        Me.c_str.GriTitoloColonne(1).Titolo = "Nome"
        Me.c_str.GriTitoloColonne(1).Descrizione = "Nome dello strato"
        Me.c_str.GriTitoloColonne(1).Larghezza = 100
        Me.c_str.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TipoStringa
        Me.c_str.GriTitoloColonne(1).SolaLettura = True

        ' aggiorna la griglia per popolare le righe
        CtrAggiornaGriglia()

        ' aggiorna elenco dei punti maglia selezionati
        CtrAggiornaTextbox()
    End Sub

    '------------------------------------------------------------------------------------------------
    Private Sub CtrAggiornaTextbox()
        ' shift di 1 perchè ipm parte da 0 ma i punti maglia da 1
        Dim lis As New List(Of Integer)
        ' The textbox uses 1-based numbers. With m_isl = {True, False, True}, the list passed on
        ' is {1, 3}, in ascending order.
        Dim ipm As Integer
        For ipm = 0 To g_db.pm2_nro - 1
            If m_isl(ipm) Then
                lis.Add(ipm + 1)
            End If
        Next
        ' Assigning Text raises TextChanged, so every caller runs this with m_DisattivaEvento True
        ' to keep c_txt_ok hidden.
        Me.c_txt.Text = Util.StringaDaElencoInteriOrdinato(lis.ToArray, ",", "-", False)
    End Sub

    '-------------------------------------------------------------------------------------------------
    Private Sub CtrAggiornaGriglia()
        ' aggiorna le tabelle, la griglia viene pulita e ripopolata
        ' righe punti maglia
        Me.c_pma.GriNumRig = g_db.pm2_nro
        ' Setting the row count rebuilds the rows, and each one is then refilled from m_isl. Row
        ' titles are 1-based to match the textbox numbers.
        Dim ipm As Integer
        For ipm = 0 To g_db.pm2_nro - 1
            Me.c_pma.GriTitoloRighe(ipm).Titolo = String.Format("{0}", ipm + 1)
            Me.c_pma.GriTitoloRighe(ipm).Descrizione = String.Format("Punto maglia {0}, {1}", ipm + 1, g_db.pm3_nome_punto_(ipm, True, True))
            ' Column 0 mirrors the selection flag. Edits in it come back through
            ' c_pma_ISGriTextChanged.
            Me.c_pma.GriValoreBooleano(ipm, 0) = m_isl(ipm)
            Me.c_pma.GriValoreStringa(ipm, 1) = g_db.pm3_nome_punto_(ipm, False, True)
        Next

        ' righe strati
        Me.c_str.GriNumRig = m_ssl.Length
        ' Strata rows have only generated names, "Strato n" with n = ist + 1. Their tick comes
        ' from m_ssl.
        Dim ist As Integer
        For ist = 0 To m_ssl.Length - 1
            Me.c_str.GriTitoloRighe(ist).Titolo = String.Format("{0}", ist + 1)
            Me.c_str.GriTitoloRighe(ist).Descrizione = String.Format("Strato {0}", ist + 1)
            Me.c_str.GriValoreBooleano(ist, 0) = m_ssl(ist)
            Me.c_str.GriValoreStringa(ist, 1) = (String.Format("Strato {0}", ist + 1))
        Next
    End Sub

    '-------------------------------------------------------------------------------------------------
    ' disegna pali, testi e punti maglia ed esegue l'ottimizzazione (facoltativa)
    Private Sub CtrDisegnaCad(ByVal ott As Boolean)
        ' Drawing is suspended for the whole rebuild, so the control does not repaint between
        ' clearing and adding the elements.
        c_cad.CadSospendiDisegno = True

        ' svuota il disegno
        c_cad.CadSvuotaLivelliEStili()

        ' disegno: attiva i livelli
        c_cad.CadLivelli.Attiva("PuntiMaglia")

        ' disegno: disegna i singoli elementi
        DisegnaPali(c_cad)
        ' All three drawers read m_isl, so the drawing always shows the current selection after
        ' one call.
        DisegnaTesti(c_cad)
        DisegnaPuntiMaglia(c_cad)

        ' ottimizza
        If ott Then
            ' Only the constructor passes True. Selection changes keep the user's current zoom and
            ' pan.
            c_cad.CadVistaOttimizza()
        End If

        c_cad.CadSospendiDisegno = False
    End Sub

    '-------------------------------------------------------------------------------------------------
    Private Sub DisegnaPuntiMaglia(ByVal dis As OmniaIS.ICadDisegno)
        ' parametri
        Dim szscala As Single = Convert.ToSingle(g_dp.ParGlo(0).ParDouble(9))

        ' stile standard
        Dim i_stilestandard As Integer = 0
        ' Styles are looked up by name and created only if missing, so repeated redraws reuse the
        ' same style index instead of adding new styles.
        If dis.Stili.ContieneStileTratto("StilePuntoMaglia") Then
            Dim sttm As CadStileTratto
            sttm = dis.Stili.StileTratto("StilePuntoMaglia")
            i_stilestandard = sttm.Indice
        Else
            Dim sttm As CadStileTratto
            ' The outline width is taken from global parameter ParDouble(9), converted to Single.
            sttm = dis.Stili.AggiungiStileTratto("StilePuntoMaglia", szscala, False)
            sttm.DimensioniStile = Cad.DimensioniStile.Inscalato
            sttm.Tratto.Spessore = szscala
            i_stilestandard = sttm.Indice
        End If

        ' stilenormale
        Dim i_stilenormale As Integer = 0
        If dis.Stili.ContieneStileRetino("StilePuntoMaglia") Then
            Dim sttm As CadStileRetino
            sttm = dis.Stili.StileRetino("StilePuntoMaglia")
            i_stilenormale = sttm.Indice
        Else
            Dim sttm As CadStileRetino
            sttm = dis.Stili.AggiungiStileRetino("StilePuntoMaglia", False)
            sttm.DimensioniStile = Cad.DimensioniStile.Inscalato
            sttm.UsaRiempimento = True
            sttm.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
            sttm.Riempimento.Colore = g_dp.ParGlo(0).ParColor(7)
            i_stilenormale = sttm.Indice
        End If

        ' disegna cerchi
        Dim ipm As Integer
        Dim cen As G2dPunto
        Dim dia As Double

        For ipm = 0 To g_db.pm2_nro - 1
            cen = g_db.pm3_punto2d_(ipm)
            ' Every mesh point circle has the same diameter, ParDouble(4) from the global
            ' parameters, whatever the pile size.
            dia = g_dp.ParGlo(0).ParDouble(4)
            ' Selected points use the fill style created above. Unselected ones pass the fixed
            ' fill index 1 instead, so the two states look different.
            If m_isl(ipm) Then
                ' selezionato
                dis.AggiungiCerchio(cen, dia, String.Empty, Color.Black, i_stilestandard, i_stilenormale)
            Else
                ' non selezionato
                dis.AggiungiCerchio(cen, dia, String.Empty, Color.Black, i_stilestandard, 1)
            End If
        Next

    End Sub

    '-------------------------------------------------------------------------------------------------
    ' disegna i pali
    Private Sub DisegnaPali(ByVal dis As OmniaIS.ICadDisegno)
        ' parametri
        Dim szscala As Single = Convert.ToSingle(g_dp.ParGlo(0).ParDouble(9))

        ' stile tratteggiato
        Dim i_stilestandard As Integer = 0
        ' Pile outlines use their own dashed line style, "StilePalo", kept apart from the mesh
        ' point style.
        If dis.Stili.ContieneStileTratto("StilePalo") Then
            Dim sttm As CadStileTratto
            sttm = dis.Stili.StileTratto("StilePalo")
            i_stilestandard = sttm.Indice
        Else
            Dim sttm As CadStileTratto
            sttm = dis.Stili.AggiungiStileTratto("StilePalo", szscala, False)
            sttm.DimensioniStile = Cad.DimensioniStile.Inscalato
            sttm.Tratto.Spessore = szscala
            ' The dash pattern scales with the width parameter. For example, szscala = 0.5 gives
            ' dashes of 2.5 and gaps of 1.25.
            sttm.Tratto.Tratteggio = {5 * szscala, 2.5F * szscala}
            i_stilestandard = sttm.Indice
        End If

        ' stile normale
        Dim i_stilenormale As Integer = 0
        If dis.Stili.ContieneStileRetino("StilePalo") Then
            Dim sttm As CadStileRetino
            sttm = dis.Stili.StileRetino("StilePalo")
            i_stilenormale = sttm.Indice
        Else
            Dim sttm As CadStileRetino
            sttm = dis.Stili.AggiungiStileRetino("StilePalo", False)
            sttm.DimensioniStile = Cad.DimensioniStile.Inscalato
            sttm.UsaRiempimento = True
            sttm.Riempimento.Tipo = CadDatiTinta.TipoRetino.Colore
            sttm.Riempimento.Colore = g_dp.ParGlo(0).ParColor(0)
            i_stilenormale = sttm.Indice
        End If

        ' disegna i pali
        Dim ipm As Integer
        Dim cen As G2dPunto
        Dim dia As Double

        For ipm = 0 To g_db.pm2_nro - 1
            cen = g_db.pm3_punto2d_(ipm)
            ' A pile circle's diameter is the mean diameter of its pile type and index.
            ' TrovaPaloDaCoord uses the same value as the click target.
            dia = g_db.tp3_diametro_med_(g_db.pm2_tpa(ipm), g_db.pm2_ipa(ipm), False)

            ' As for mesh points, selection only changes the fill: the selected-fill style or the
            ' fixed index 1.
            If m_isl(ipm) Then
                ' selezionato
                dis.AggiungiCerchio(cen, dia, String.Empty, Color.Black, i_stilestandard, i_stilenormale)
            Else
                ' non selezionato
                dis.AggiungiCerchio(cen, dia, String.Empty, Color.Black, i_stilestandard, 1)
            End If
        Next

    End Sub

    '-------------------------------------------------------------------------------------------------
    ' disegna i testi
    Private Sub DisegnaTesti(ByVal dis As OmniaIS.ICadDisegno)

        ' paramentri
        Dim i_stilesel As Integer = 0
        Dim i_stilenosel As Integer = 0
        Dim szalt As Single = 1.0F

        ' calcola diametro medio ed altezza del testo
        If g_db.pm2_nro > 0 Then
            ' The text height is 15% of the mean pile diameter, but never less than 1. Diameters
            ' 0.6 and 0.8 give a mean of 0.7 and 0.105, which is raised to 1.0. A mean of 10 gives
            ' 1.5. With no points it stays 1.0.
            Dim dm As Double = 0
            Dim i As Integer
            For i = 0 To g_db.pm2_nro - 1
                dm += g_db.tp3_diametro_med_(g_db.pm2_tpa(i), g_db.pm2_ipa(i), False)
            Next
            dm /= g_db.pm2_nro
            szalt = Math.Max(Convert.ToSingle(0.15 * dm), 1.0F)
        End If

        ' stile selezionato: sfondo scuro, testo chiaro
        If dis.Stili.ContieneStileTesto("StileTestoSel") Then
            Dim sttm As CadStileTesto
            sttm = dis.Stili.StileTesto("StileTestoSel")
            i_stilesel = sttm.Indice
        Else
            Dim sttm As CadStileTesto
            ' szalt sets the height only when the style is first created. An existing style keeps
            ' its earlier height, while the label offset below always uses the current szalt.
            sttm = dis.Stili.AggiungiStileTesto("StileTestoSel", szalt, "Arial", False)
            sttm.Testo.Altezza = szalt
            sttm.Testo.NomeFont = "Arial"
            sttm.DimensioniStile = Cad.DimensioniStile.Inscalato
            sttm.UsaSfondo = True
            sttm.RiempimentoSfondo.Tipo = CadDatiTinta.TipoRetino.Colore
            sttm.RiempimentoSfondo.Colore = g_dp.ParGlo(0).ParColor(5)
            sttm.UsaBordo = True
            sttm.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Colore
            sttm.RiempimentoBordo.Colore = Color.Black
            i_stilesel = sttm.Indice
        End If

        ' stile non selezionato: testo senza sfondo
        If dis.Stili.ContieneStileTesto("StileTestoNse") Then
            Dim sttm As CadStileTesto
            sttm = dis.Stili.StileTesto("StileTestoNse")
            i_stilenosel = sttm.Indice
        Else
            Dim sttm As CadStileTesto
            sttm = dis.Stili.AggiungiStileTesto("StileTestoNse", szalt, "Arial", False)
            sttm.Testo.Altezza = szalt
            sttm.Testo.NomeFont = "Arial"
            sttm.DimensioniStile = Cad.DimensioniStile.Inscalato
            sttm.UsaSfondo = False
            sttm.UsaBordo = True
            sttm.RiempimentoBordo.Tipo = CadDatiTinta.TipoRetino.Colore
            sttm.RiempimentoBordo.Colore = Color.Black
            i_stilenosel = sttm.Indice
        End If

        ' disegna 
        Dim ipm As Integer
        Dim pos As G2dPunto
        Dim nome As String

        For ipm = 0 To g_db.pm2_nro - 1
            nome = Disegni.testo_puntomaglia(g_db, ipm, True, True, False)
            pos = g_db.pm3_punto2d_(ipm)
            ' Each label is moved up by one text height from the point, so it does not sit on the
            ' circle centre.
            pos.y += szalt
            If m_isl(ipm) Then
                dis.AggiungiTesto(pos, nome, 0, G2d.Allineamento.SopraCentro, String.Empty, Color.Black, i_stilesel)
            Else
                dis.AggiungiTesto(pos, nome, 0, G2d.Allineamento.SopraCentro, String.Empty, Color.Black, i_stilenosel)
            End If
        Next

    End Sub

    '------------------------------------------------------------------------------------------------
    ' trova il palo il cui cerchio contiene il punto p
    Private Function TrovaPaloDaCoord(ByVal p As G2dPunto) As Integer
        Dim vmdis As Double
        Dim ipm As Integer
        Dim ra As Double
        ' Returns the first point, in index order, whose pile circle contains p. Where circles
        ' overlap, the lowest index wins. It returns -1 when p is outside every circle.
        For ipm = 0 To g_db.pm2_nro - 1
            vmdis = G2d.DistanzaPuntoPunto(p, g_db.pm3_punto2d_(ipm))
            ra = 0.5 * g_db.tp3_diametro_med_(g_db.pm2_tpa(ipm), g_db.pm2_ipa(ipm), False)
            ' The boundary counts as inside. A diameter of 0.6 gives a radius of 0.3, so a click
            ' 0.25 or exactly 0.3 from the centre hits that pile.
            If vmdis <= ra Then
                Return ipm
            End If
        Next
        Return -1
    End Function

    '------------------------------------------------------------------------------------------------
    ' attiva o disattiva pali
    Friend Sub AttivaPali(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal att As Boolean)
        ' Every point whose centre lies in the rectangle spanned by p0 and p1 is set to att.
        ' Points outside keep their flag.
        Dim bbox As New G2dRett(p0, p1)
        Dim ipm As Integer
        For ipm = 0 To g_db.pm2_nro - 1
            If bbox.Contiene(g_db.pm3_punto2d_(ipm)) Then ' controlla se il punto maglia è interno al rettangolo selezionato
                m_isl(ipm) = att
            End If
        Next
        ' Only the drawing is refreshed here. The grid and textbox are rebuilt in
        ' c_cmd_coda_IsCmdEseguito.
        CtrDisegnaCad(False)
    End Sub

    '-------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If m_DisattivaEvento Then Return
        ' Escape cancels a running command only when the queue holds one. Otherwise the key just
        ' goes through the base handler.
        If e.KeyCode = Keys.Escape AndAlso Me.c_cmd_coda.Numero > 0 Then
            Me.c_cmd_coda.ChiudiOAnnulla(True)
        End If
    End Sub

    '-------------------------------------------------------------------------------------------------
    Private Sub c_cad_ISCadMouseClick(ByVal sender As Object, ByVal e As OmniaIS.CtrMiniCad.ISCadMouseEventArgs) Handles c_cad.ISCadMouseClick
        If m_DisattivaEvento Then Return


        ' While a command is running, clicks belong to it, for example to pick rectangle corners,
        ' and do not toggle piles.
        If Me.c_cmd_coda.Numero > 0 Then
            ' comando in corso, passa l'evento al comando che è in esecuzione su coda
            Me.c_cmd_coda.DatiCadMouseClick(sender, e)
        Else
            ' comando non in corso, attiva o disattiva il palo cliccato
            Dim ipm As Integer = TrovaPaloDaCoord(e.PuntoReale)
            ' Clicks that hit no pile circle change nothing.
            If ipm >= 0 Then
                m_isl(ipm) = Not m_isl(ipm)
                ' The grid, textbox and drawing are all rebuilt because the click changed the
                ' state directly. The flag stops the rebuild from feeding back into the grid and
                ' textbox handlers.
                m_DisattivaEvento = True
                CtrAggiornaGriglia()
                CtrAggiornaTextbox()
                CtrDisegnaCad(False)
                m_DisattivaEvento = False
            End If
        End If

    End Sub

    '-------------------------------------------------------------------------------------------------
    Private Sub c_cad_ISCadMouseMove(ByVal sender As Object, ByVal e As OmniaIS.CtrMiniCad.ISCadMouseEventArgs) Handles c_cad.ISCadMouseMove
        If m_DisattivaEvento Then Return
        ' Mouse moves are always forwarded to the queue, even when no command is running.
        Me.c_cmd_coda.DatiCadMouseMove(sender, e)
    End Sub
 

    '------------------------------------------------------------------------------------------------
    ' attivazione punti maglia: editing ammesso
    Private Sub c_pma_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_pma.ISGriTextChanging
        If m_DisattivaEvento Then Return
        ' Grid cells can be edited only once the dialog is fully set up. Before that the handler
        ' returns without allowing the edit.
        e.ConsentiModifica = True
    End Sub

    '------------------------------------------------------------------------------------------------
    ' attivazione punti maglia: esecuzione immediata
    Private Sub c_pma_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_pma.ISGriTextChanged
        If m_DisattivaEvento Then Return
        Select Case e.ICol
            Case 0
                ' Only column 0 holds a selection flag. Edits in any other column change no state,
                ' but the refresh below still runs.
                m_isl(e.IRig) = c_pma.GriValoreBooleano(e.IRig, 0)
        End Select

        ' The grid already shows the new value, so only the textbox and the drawing are refreshed.
        m_DisattivaEvento = True
        CtrAggiornaTextbox()
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub

    '------------------------------------------------------------------------------------------------
    ' attivazione strati: editing ammesso
    Private Sub c_str_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_str.ISGriTextChanging
        If m_DisattivaEvento Then Return
        e.ConsentiModifica = True
    End Sub

    '------------------------------------------------------------------------------------------------
    ' attivazione strati: esecuzione immediata
    Private Sub c_str_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_str.ISGriTextChanged
        If m_DisattivaEvento Then Return
        Select Case e.ICol
            Case 0
                ' The stratum flag is stored, and the textbox and drawing are then refreshed as
                ' for mesh points.
                m_ssl(e.IRig) = c_str.GriValoreBooleano(e.IRig, 0)
        End Select

        m_DisattivaEvento = True
        CtrAggiornaTextbox()
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub

    '------------------------------------------------------------------------------------------------
    ' attiva i pali (apre la selezione sul cad)
    Private Sub c_bt_attpal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_attpal.Click
        ' Any running command is closed before a new one starts, so at most one selection command
        ' runs at a time.
        If m_DisattivaEvento Then Return

        ' chiude eventualmente la selezione
        If Me.c_cmd_coda.Numero > 0 Then Me.c_cmd_coda.ChiudiOAnnulla(True)

        ' apre nuova selezione
        Me.c_cmd_coda.Avvia(New CmdSelezionaPaliAttivaPali(Me, Me.c_cad))

    End Sub

    '------------------------------------------------------------------------------------------------
    ' dis-attiva i pali (apre la selezione sul cad)
    Private Sub c_bt_dispal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_dispal.Click
        ' Same as activation, but the started command clears the selection instead of setting it.
        If m_DisattivaEvento Then Return

        ' chiude eventualmente la selezione
        If Me.c_cmd_coda.Numero > 0 Then Me.c_cmd_coda.ChiudiOAnnulla(True)

        ' apre nuova selezione
        Me.c_cmd_coda.Avvia(New CmdSelezionaPaliDisattivaPali(Me, Me.c_cad))

    End Sub

    '------------------------------------------------------------------------------------------------
    ' editing del textbox, mostra ok
    Private Sub c_txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_txt.TextChanged
        ' Only typing by the user reaches this point, because programmatic updates run with the
        ' flag set. The OK button then shows that the text has not been applied yet.
        If m_DisattivaEvento Then Return

        ' visualizza btok
        Me.c_txt_ok.Visible = True

    End Sub

    '------------------------------------------------------------------------------------------------
    ' editing textbox, comandi e tasti funzione
    Private Sub c_txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles c_txt.KeyDown

        If m_DisattivaEvento Then Return

        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                e.Handled = True
                ' Enter applies the typed list at once, the same as pressing c_txt_ok. Handled
                ' stops the textbox from also processing the key.
                c_txt_ok_Click(e, EventArgs.Empty)
            Case Else
                ' Other keys go to the form's key handling, so Escape still cancels a running
                ' command while the textbox has focus.
                OnKeyDown(e)
        End Select

    End Sub

    '------------------------------------------------------------------------------------------------
    ' attiva i punti maglia indicati
    Private Sub c_txt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_txt_ok.Click
        If m_DisattivaEvento Then Return

        Dim lis() As Integer
        Try
            ' The text is parsed before any flag is touched. If parsing throws, the selection
            ' stays as it was.
            lis = Util.ParseListaInteri(c_txt.Text, ",", "-")
            Dim ipm As Integer
            For ipm = 0 To g_db.pm2_nro - 1
                ' Each point is selected only if its 1-based number is in the parsed list, so
                ' unlisted points are cleared. For example, parsed values {1, 2, 3, 5} select
                ' indices 0, 1, 2 and 4.
                If Array.IndexOf(lis, ipm + 1) >= 0 Then
                    m_isl(ipm) = True
                Else
                    m_isl(ipm) = False
                End If
            Next
        Catch ex As Exception
            ' The error is shown, but execution continues, so the grid and drawing are still
            ' rebuilt and the OK button is hidden.
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The textbox is not rewritten here. The typed text stays as entered, even when it named
        ' numbers beyond pm2_nro.
        m_DisattivaEvento = True
        CtrAggiornaGriglia()
        CtrDisegnaCad(False)
        m_DisattivaEvento = False

        c_txt_ok.Visible = False
    End Sub

    '------------------------------------------------------------------------------------------------
    ' conferma l'operazione e chiude la finestra
    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        ' Both closing buttons only set DialogResult. The selection arrays remain readable after
        ' the form closes, whichever button was used.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    '------------------------------------------------------------------------------------------------
    ' annulla l'operazione e chiude la finestra
    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '------------------------------------------------------------------------------------------------
    ' esecuzione comandi: aggiorna e disegna
    Private Sub c_cmd_coda_IsCmdEseguito(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs) Handles c_cmd_coda.IsCmdEseguito
        If m_DisattivaEvento Then Return

        ' A finished command may have changed m_isl through AttivaPali, so all three views are
        ' rebuilt from the arrays.
        m_DisattivaEvento = True
        CtrAggiornaGriglia()
        CtrAggiornaTextbox()
        CtrDisegnaCad(False)
        m_DisattivaEvento = False
    End Sub

    '------------------------------------------------------------------------------------------------
    ' esecuzione comandi: richiesta di un comando
    Private Sub c_cmd_coda_IsCmdRichiesta(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppRichiestaEventArgs) Handles c_cmd_coda.IsCmdRichiesta
        ' Ignored until construction ends. Otherwise it toggles the flag and leaves no other state
        ' changed.
        If m_DisattivaEvento Then Return

        m_DisattivaEvento = True
        m_DisattivaEvento = False
    End Sub

End Class
