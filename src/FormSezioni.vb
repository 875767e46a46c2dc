Imports OmniaIS
Imports OmniaIS.Cad
Imports OmniaIS.G2d
Imports OmniaIS.Pro2d
Partial Public Class FormSezioni
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while the form itself fills controls or redraws. Handlers that see it return at once,
    ''' which prevents writes back to g_db and re-entrant refreshes.
    ''' </summary>
    Private m_DisattivaEvento As Boolean
    Private m_wsold As FormWindowState
    ''' <summary>
    ''' Index into g_db of the section being edited. Every read and write in this form uses it.
    ''' </summary>
    Private m_psez As Integer
    Private m_prc As Principale

    Friend WithEvents c_lstsez As System.Windows.Forms.ListBox
    Friend WithEvents c_tab As System.Windows.Forms.TabControl
    Friend WithEvents c_cad As OmniaIS.CtrMiniCad
    Friend WithEvents c_cmd_coda As OmniaIS.AppCodaComandi
    Friend WithEvents c_rett_b As OmniaIS.CtrNumero
    Friend WithEvents c_rett_a As OmniaIS.CtrNumero
    Friend WithEvents c_cb_tipo As System.Windows.Forms.ComboBox
    Friend WithEvents c_tsi_e As OmniaIS.CtrNumero
    Friend WithEvents c_tsi_d As OmniaIS.CtrNumero
    Friend WithEvents c_tsi_c As OmniaIS.CtrNumero
    Friend WithEvents c_tsi_b As OmniaIS.CtrNumero
    Friend WithEvents c_tsi_a As OmniaIS.CtrNumero
    Friend WithEvents c_isi_f As OmniaIS.CtrNumero
    Friend WithEvents c_isi_e As OmniaIS.CtrNumero
    Friend WithEvents c_isi_d As OmniaIS.CtrNumero
    Friend WithEvents c_isi_c As OmniaIS.CtrNumero
    Friend WithEvents c_isi_b As OmniaIS.CtrNumero
    Friend WithEvents c_isi_a As OmniaIS.CtrNumero
    Friend WithEvents c_isi_h As OmniaIS.CtrNumero
    Friend WithEvents c_isi_g As OmniaIS.CtrNumero
    Friend WithEvents c_tab_poli As System.Windows.Forms.TabPage
    Friend WithEvents c_poli_con As System.Windows.Forms.ListBox
    Friend WithEvents c_poli_ver As OmniaIS.CtrGriStringhe
    Friend WithEvents c_cmcad_gri As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents c_cmcad_grix As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents c_cmcad_griy As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents c_cmcad_grix0 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents c_cmcad_griy0 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents c_poli_bwz As OmniaIS.CtrNumero
    Friend WithEvents c_dessez As System.Windows.Forms.TextBox
    Friend WithEvents c_circ_d As OmniaIS.CtrNumero
    Friend WithEvents c_fer As OmniaIS.CtrGriStringhe
    Friend WithEvents c_poli_bwy As OmniaIS.CtrNumero

    ''' <summary>
    ''' The list is rebuilt only when the section count changes, and then it is only repainted
    ''' elsewhere. The selection moves to m_psez only when that index is within the list.
    ''' </summary>
    Private Sub CtrAggiornaLista()
        '
        c_lstsez.BeginUpdate()
        '
        ' gestione c_lstsez
        If c_lstsez.Items.Count <> g_db.se2_nro Then
            '
            ' aggiorno la lista delle sezioni
            c_lstsez.Items.Clear()
            For i As Integer = 0 To g_db.se2_nro - 1
                Dim s As String = g_db.se3_nome_sezione_(i, True, False)
                c_lstsez.Items.Add(s)
            Next
            '
        End If
        '
        If c_lstsez.SelectedIndex <> m_psez AndAlso _
           m_psez >= 0 AndAlso m_psez < c_lstsez.Items.Count Then
            c_lstsez.SelectedIndex = m_psez
        End If
        '
        c_lstsez.EndUpdate()
        '
    End Sub

    Private Sub CtrAggiorna()
        '
        c_dessez.Text = g_db.se2_desc(m_psez)
        '
        Select Case g_db.se2_tipo(m_psez)
            Case FormaSezione.Circolare
                '
                ' sezione circolare
                c_circ_d.NumValore = g_db.se3_qs_circ_d_(m_psez)
                '
            Case FormaSezione.Rettangolare
                '
                ' sezione rettangolare
                c_rett_a.NumValore = g_db.se3_qs_rett_a_(m_psez)
                c_rett_b.NumValore = g_db.se3_qs_rett_b_(m_psez)
                '
            Case FormaSezione.T_Simmetrica
                '
                ' sezione T simmetrica
                c_tsi_a.NumValore = g_db.se3_qs_tsi_a_(m_psez)
                c_tsi_b.NumValore = g_db.se3_qs_tsi_b_(m_psez)
                c_tsi_c.NumValore = g_db.se3_qs_tsi_c_(m_psez)
                c_tsi_d.NumValore = g_db.se3_qs_tsi_d_(m_psez)
                c_tsi_e.NumValore = g_db.se3_qs_tsi_e_(m_psez)
                '
            Case FormaSezione.I_Simmetrica
                '
                ' sezione I simmetrica
                c_isi_a.NumValore = g_db.se3_qs_isi_a_(m_psez)
                c_isi_b.NumValore = g_db.se3_qs_isi_b_(m_psez)
                c_isi_c.NumValore = g_db.se3_qs_isi_c_(m_psez)
                c_isi_d.NumValore = g_db.se3_qs_isi_d_(m_psez)
                c_isi_e.NumValore = g_db.se3_qs_isi_e_(m_psez)
                c_isi_f.NumValore = g_db.se3_qs_isi_f_(m_psez)
                c_isi_g.NumValore = g_db.se3_qs_isi_g_(m_psez)
                c_isi_h.NumValore = g_db.se3_qs_isi_h_(m_psez)
                '
            Case FormaSezione.Poligonale
                '
                ' sezione poligonale generica
                '
                c_poli_con.BeginUpdate()
                ' The contour list is rebuilt, selecting the first contour, only when the contour
                ' count changes. Otherwise the labels are rewritten in place, so the selected
                ' contour survives a redraw.
                If c_poli_con.Items.Count <> g_db.se2_ncon(m_psez) Then
                    c_poli_con.Items.Clear()
                    For i As Integer = 0 To g_db.se2_ncon(m_psez) - 1
                        c_poli_con.Items.Add(String.Format("Contorno {0}", i + 1))
                    Next
                    If c_poli_con.Items.Count > 0 Then c_poli_con.SelectedIndex = 0
                Else
                    For i As Integer = 0 To g_db.se2_ncon(m_psez) - 1
                        c_poli_con.Items(i) = String.Format("Contorno {0}", i + 1)
                    Next
                End If
                c_poli_con.EndUpdate()
                '
                If c_poli_con.SelectedIndex >= 0 Then
                    ' Vertex grid columns: 0 holds z and 1 holds y of each vertex of the selected
                    ' contour. Rows are numbered from 1.
                    c_poli_ver.GriNumRig = g_db.se2_nver(m_psez, c_poli_con.SelectedIndex)
                    For i As Integer = 0 To g_db.se2_nver(m_psez, c_poli_con.SelectedIndex) - 1
                        c_poli_ver.GriTitoloRighe(i).Titolo = i + 1
                        c_poli_ver.GriTitoloRighe(i).Descrizione = "Cond. " & i + 1
                        c_poli_ver.GriValoreNumero(i, 0) = g_db.se2_zver(m_psez, c_poli_con.SelectedIndex, i)
                        c_poli_ver.GriValoreNumero(i, 1) = g_db.se2_yver(m_psez, c_poli_con.SelectedIndex, i)
                    Next
                Else
                    ' When no contour is selected, for example because the section has no
                    ' contours, the vertex grid is emptied.
                    c_poli_ver.GriNumRig = 0
                End If
                '
                c_poli_bwz.NumValore = g_db.se2_bwz(m_psez)
                c_poli_bwy.NumValore = g_db.se2_bwy(m_psez)
                '
        End Select
        '
        CtrAggiornaFerri()
        '
    End Sub

    ''' <summary>
    ''' Bar grid columns: 0 holds Z, 1 holds Y and 2 holds D of each bar. Rows are numbered from 1.
    ''' </summary>
    Private Sub CtrAggiornaFerri()
        '
        c_fer.GriNumRig = g_db.se2_nrofer(m_psez)
        For i As Integer = 0 To g_db.se2_nrofer(m_psez) - 1
            c_fer.GriTitoloRighe(i).Titolo = i + 1
            c_fer.GriValoreNumero(i, 0) = g_db.se2_Zfer(m_psez, i)
            c_fer.GriValoreNumero(i, 1) = g_db.se2_Yfer(m_psez, i)
            c_fer.GriValoreNumero(i, 2) = g_db.se2_Dfer(m_psez, i)
        Next
        '
    End Sub

    ''' <summary>
    ''' Rebuilds the preview from scratch: clears layers and styles, draws the section on the
    ''' "Disegno" layer, then the vertex labels and highlights. Drawing stays suspended throughout,
    ''' so the helpers are called with False and do not toggle suspension themselves. Pass ott =
    ''' True to refit the view to the new drawing.
    ''' </summary>
    Private Sub CtrDisegnaCad(ott As Boolean)
        '
        c_cad.CadSospendiDisegno = True
        '
        ' svuota tutto
        c_cad.CadSvuotaLivelliEStili()
        c_cad.CadLivelli.Attiva("Disegno")
        Disegni.dis_prop_sezione(g_db, m_psez, c_cad, True, True, True)
        '
        c_cad.CadNodiAttivaTutti()
        '
        CtrDisegnaCadAggiungiVertici(False)
        CtrDisegnaCadAggiungiEvidenziaConVer(False)
        '
        If ott Then
            c_cad.CadVistaOttimizza()
        End If
        '
        c_cad.CadSospendiDisegno = False
        '
    End Sub

    ''' <summary>
    ''' Marks the polygon contour selected in c_poli_con and the vertex selected in c_poli_ver on
    ''' the "TemporaneoConVer" layer. With sd = True this method suspends and resumes drawing
    ''' itself, and every exit path resumes it.
    ''' </summary>
    Private Sub CtrDisegnaCadAggiungiEvidenziaConVer(sd As Boolean)
        '
        If sd Then
            c_cad.CadSospendiDisegno = True
        End If
        c_cad.CadLivelli.Attiva("TemporaneoConVer")
        ' The layer is emptied before any early exit, so an old highlight disappears when another
        ' tab is shown or nothing is selected.
        c_cad.CadSvuotaLivelloAttivo()
        '
        If c_tab.SelectedTab IsNot c_tab_poli Then
            If sd Then c_cad.CadSospendiDisegno = False
            Exit Sub
        End If
        '
        Dim maxdim As Single = 0.5 * (g_db.se2_zmaG(m_psez) - g_db.se2_zmiG(m_psez) + _
                                      g_db.se2_ymaG(m_psez) - g_db.se2_ymiG(m_psez))
        '
        ' stile tratto
        If Not c_cad.CadStili.ContieneStileTratto("SelezioneTemporaneaContorno") Then
            ' The style is created only once and takes its line width from the first maxdim it
            ' sees (1%, so 0.5 for maxdim 50). Later calls reuse it unchanged.
            Dim s As CadStileTratto
            s = c_cad.CadStili.AggiungiStileTratto("SelezioneTemporaneaContorno", maxdim * 0.01, True)
            s.DimensioniStile = Cad.DimensioniStile.Unificato
            s.UsaRiempimento = True
            s.Riempimento.Tipo = CadDatiTinta.TipoRetino.Solido
            s.Riempimento.Colore = g_dp.ParGlo(0).ParColor(3)
        Else
            c_cad.CadStili.AttivaStileTratto("SelezioneTemporaneaContorno")
        End If
        '
        ' stile retino
        c_cad.CadStili.AttivaStileRetino(1)
        '
        ' selezionata il contorno?
        Dim cis As Integer = c_poli_con.SelectedIndex
        If cis >= 0 AndAlso cis < g_db.se2_ncon(m_psez) Then
            ' With a single contour, the contour is not filled and only the vertex cross is drawn.
            If g_db.se2_ncon(m_psez) > 1 Then
                Dim p2d As G2dPoligono = g_db.se3_poligono2d_(m_psez, cis)
                c_cad.CadAggiungiPoligono(p2d, String.Empty, Color.Black)
            End If
        Else
            ' No valid contour is selected, so there is no vertex to mark either.
            If sd Then c_cad.CadSospendiDisegno = False
            Exit Sub
        End If
        '
        ' selezionato il vertice?
        Dim bpsv As Integer = c_poli_ver.GriSelRig
        If bpsv >= 0 AndAlso bpsv < g_db.se2_nver(m_psez, cis) Then
            Dim p1, p2 As G2dPunto
            Dim pdraw As G2dPunto
            Const raff As Double = 0.025
            p1 = g_db.se3_punto2_da_vertice_(m_psez, cis, bpsv)
            p2 = g_db.se3_punto2_da_vertice_(m_psez, cis, bpsv)
            ' Each arm of the cross reaches 2.5% of maxdim from the vertex. For maxdim 50 that is
            ' 1.25, so the cross is 2.5 units wide.
            Dim intval As Double = maxdim * raff
            pdraw = p1.Traslato(-intval, -intval)
            c_cad.CadAggiungiSegmento(pdraw, p1.Traslato(intval, intval), String.Empty, Color.Black)
            pdraw = p1.Traslato(-intval, intval)
            c_cad.CadAggiungiSegmento(pdraw, p1.Traslato(intval, -intval), String.Empty, Color.Black)
        End If
        '
        If sd Then c_cad.CadSospendiDisegno = False
        '
    End Sub

    ''' <summary>
    ''' Writes the 1-based index of every polygon vertex on the "TemporaneoIndVertici" layer.
    ''' Nothing is drawn when the global ParBoolean(1) flag is off. The sd parameter works as in
    ''' CtrDisegnaCadAggiungiEvidenziaConVer.
    ''' </summary>
    Private Sub CtrDisegnaCadAggiungiVertici(sd As Boolean)
        '
        If sd Then
            c_cad.CadSospendiDisegno = True
        End If
        c_cad.CadLivelli.Attiva("TemporaneoIndVertici")
        c_cad.CadSvuotaLivelloAttivo()
        '
        ' se non e' attivo il disegno dei punti non puo' funzionare
        If Not g_dp.ParGlo(0).ParBoolean(1) Then
            If sd Then c_cad.CadSospendiDisegno = False
            Exit Sub
        End If
        '
        Dim maxdim As Single = 0.5 * (g_db.se2_zmaG(m_psez) - g_db.se2_zmiG(m_psez) + _
                                      g_db.se2_ymaG(m_psez) - g_db.se2_ymiG(m_psez))
        '
        ' calcola l'altezza del testo
        Dim hsup As Single = Math.Max(g_dp.ParGlo(0).ParDouble(0) * maxdim, 1)
        '
        ' stile testo
        If Not c_cad.CadStili.ContieneStileTesto("IndiciVertici") Then
            Dim s As CadStileTesto
            s = c_cad.CadStili.AggiungiStileTesto("IndiciVertici", hsup, "Arial", True)
            s.DimensioniStile = Cad.DimensioniStile.Unificato
            s.UsaRiempimentoTesto = True
            s.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Solido
            s.RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(3)
        Else
            c_cad.CadStili.AttivaStileTesto("IndiciVertici")
        End If
        '
        ' punti degli alberi
        Dim vpol As G2dPoligono
        Dim ip, iv As Integer
        Dim stesto As String
        For ip = 0 To g_db.se2_ncon(m_psez) - 1
            '
            ' recupera il poligono
            vpol = g_db.se3_poligono2d_(m_psez, ip)
            '
            ' trasporta il poligono
            vpol = vpol.Trasportato(hsup * 0.5, False)
            '
            ' disegna i vertici degli alberi
            For iv = 0 To vpol.NumVertici - 1
                stesto = String.Format("{0}", iv + 1)
                c_cad.CadAggiungiTesto(vpol.Vertice(iv), stesto, 0, G2d.Allineamento.Centrato, String.Empty, Color.Black)
            Next
            '
        Next
        '
        If sd Then
            c_cad.CadSospendiDisegno = False
        End If
        '
    End Sub

    ''' <summary>
    ''' The combo and tab pages share the order circular, rectangular, T, I, polygonal. This order
    ''' must match the mapping in CtrTipoSelezionato. An unlisted shape leaves both controls
    ''' unchanged.
    ''' </summary>
    Private Sub CtrSelezionaTipo()
        '
        ' combo box
        Select Case g_db.se2_tipo(m_psez)
            Case FormaSezione.Circolare
                c_cb_tipo.SelectedIndex = 0
            Case FormaSezione.Rettangolare
                c_cb_tipo.SelectedIndex = 1
            Case FormaSezione.T_Simmetrica
                c_cb_tipo.SelectedIndex = 2
            Case FormaSezione.I_Simmetrica
                c_cb_tipo.SelectedIndex = 3
            Case FormaSezione.Poligonale
                c_cb_tipo.SelectedIndex = 4
        End Select
        '
        ' tabcontrol
        Select Case g_db.se2_tipo(m_psez)
            Case FormaSezione.Circolare
                c_tab.SelectedIndex = 0
            Case FormaSezione.Rettangolare
                c_tab.SelectedIndex = 1
            Case FormaSezione.T_Simmetrica
                c_tab.SelectedIndex = 2
            Case FormaSezione.I_Simmetrica
                c_tab.SelectedIndex = 3
            Case FormaSezione.Poligonale
                c_tab.SelectedIndex = 4
        End Select
        '
    End Sub

    ''' <summary>
    ''' Maps a combo index to a section shape and jumps to the first section of that shape. If none
    ''' exists, it offers to create one. Indices outside 0 to 4 fall back to Poligonale.
    ''' </summary>
    Private Sub CtrTipoSelezionato(isel As Integer)
        '
        Dim tip_sel As FormaSezione = FormaSezione.Poligonale
        Select Case isel
            Case 0
                tip_sel = FormaSezione.Circolare
            Case 1
                tip_sel = FormaSezione.Rettangolare
            Case 2
                tip_sel = FormaSezione.T_Simmetrica
            Case 3
                tip_sel = FormaSezione.I_Simmetrica
            Case 4
                tip_sel = FormaSezione.Poligonale
        End Select
        '
        Dim nsez As Integer = g_db.se3_trova_sezione_(tip_sel)
        ' A negative result means the project has no section of this shape.
        If nsez >= 0 Then
            '
            m_psez = nsez
            ' Every control is repopulated under the guard, so their change handlers do not write
            ' the displayed values back into g_db.
            m_DisattivaEvento = True
            '
            CtrSelezionaTipo()
            CtrAggiorna()
            CtrDisegnaCad(True)
            CtrAggiornaLista()
            '
            m_DisattivaEvento = False
            '
        Else
            ' chiede se creare la sezione
            If MessageBox.Show("Non sono presenti sezioni del tipo indicato. Crearne una nuova?", _
                               g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' A return of 0 means the section was added, and it becomes the last one, at
                ' se2_nro - 1. The list is refreshed first so the new index is in range when it is
                ' selected.
                If g_db.db3_aggiungi_sezione(tip_sel) = 0 Then
                    m_psez = g_db.se2_nro - 1
                    m_DisattivaEvento = True
                    CtrAggiornaLista()
                    CtrSelezionaTipo()
                    CtrAggiorna()
                    CtrDisegnaCad(True)
                    c_lstsez.Invalidate()
                    m_DisattivaEvento = False
                Else
                    MessageBox.Show("Raggiunto il numero massimo di sezioni.", _
                                    g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    m_DisattivaEvento = True
                    ' The combo and tab are reset to the current section's shape, so they never
                    ' show a shape that no section has.
                    CtrSelezionaTipo()
                    m_DisattivaEvento = False
                End If
            Else
                m_DisattivaEvento = True
                CtrSelezionaTipo()
                m_DisattivaEvento = False
            End If
        End If
        '
    End Sub

    ''' <summary>
    ''' Copies the CAD snap-grid state into the context menu. The menu is checked only when snapping
    ''' is on and the grid snap is active. Numbers are shown with two decimals in the current
    ''' culture.
    ''' </summary>
    Friend Sub CtrAggiornaMenuCad()
        c_cmcad_gri.Checked = (c_cad.CadTrappolaAttiva AndAlso c_cad.CadTrappolaTipoAttivo(CadTipoTrappola.Griglia))
        c_cmcad_grix.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaPassoX)
        c_cmcad_griy.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaPassoY)
        c_cmcad_grix0.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaOrigine.x)
        c_cmcad_griy0.Text = String.Format("{0:N2}", c_cad.CadTrappolaGrigliaOrigine.y)
    End Sub

    ''' <summary>
    ''' Reads the grid settings typed in the menu. If any field fails to parse, nothing is applied
    ''' and the previous grid stays in force.
    ''' </summary>
    Private Sub CtrAttivaTrappolaDaMenu()
        Dim att As Boolean
        Dim px, py, ox, oy As Double
        '
        Try
            att = c_cmcad_gri.Checked
            px = Double.Parse(c_cmcad_grix.Text)
            py = Double.Parse(c_cmcad_griy.Text)
            ox = Double.Parse(c_cmcad_grix0.Text)
            oy = Double.Parse(c_cmcad_griy0.Text)
        Catch ex As Exception
            Exit Sub
        End Try
        '
        CtrAttivaTrappola(att, px, py, ox, oy)
        '
    End Sub

    ''' <summary>
    ''' Changes the grid steps while keeping the current grid origin.
    ''' </summary>
    Private Sub CtrAttivaTrappola(att As Boolean, px As Double, py As Double)
        With c_cad.CadTrappolaGrigliaOrigine
            CtrAttivaTrappola(att, px, py, .x, .y)
        End With
    End Sub

    Private Sub CtrAttivaTrappola(att As Boolean, px As Double, py As Double, ox As Double, oy As Double)
        ' A zero or negative step is rejected outright. Even the on/off request is then ignored.
        If px <= 0 OrElse py <= 0 Then Exit Sub
        c_cad.CadTrappolaGrigliaPassoX = px
        c_cad.CadTrappolaGrigliaPassoY = py
        c_cad.CadTrappolaGrigliaOrigine = New G2dPunto(ox, oy)
        ' Turning the grid on leaves only grid and node snapping active. Any other snap mode that
        ' was enabled is switched off.
        If att Then
            '
            ' disattiva tutto
            c_cad.CadTrappolaAttivaTutti(False)
            ' attiva quella selezionata
            c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Griglia, True)
            ' ri attiva alcune trappole di base
            c_cad.CadTrappolaAttivaTipo(CadTipoTrappola.Nodi, True)
            c_cad.CadTrappolaAttiva = True
            ' attiva i nodi
            c_cad.CadNodiAttivaTutti()
            '
        Else
            '
            ' disattiva tutto
            c_cad.CadTrappolaAttiva = False
            ' disattiva i nodi
            c_cad.CadNodiAttivaNessuno()
            '
        End If
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ' Maximizing or restoring does not raise ResizeEnd, so the view is refit here only when
        ' WindowState actually changes.
        If WindowState <> m_wsold Then
            c_cad.CadVistaOttimizza()
            m_wsold = WindowState
        End If
    End Sub

    Protected Overrides Sub OnResizeEnd(e As EventArgs)
        MyBase.OnResizeEnd(e)
        ' Refits once, after an interactive resize finishes, rather than on every intermediate
        ' size.
        c_cad.CadVistaOttimizza()
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If m_DisattivaEvento Then Exit Sub
        If e.KeyCode = Keys.Escape Then
            ' Escape only acts while a CAD command is queued. Otherwise the key is ignored.
            If c_cmd_coda.Numero > 0 Then
                c_cmd_coda.ChiudiOAnnulla(True)
            End If
        End If
    End Sub

    Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        ' imposta il focus sul cad
        c_cad.Focus()
    End Sub

    ''' <summary>
    ''' Enter commits the description, and so does leaving the box. Both paths store the text and
    ''' then refresh the controls and the preview under the guard.
    ''' </summary>
    Private Sub c_dessez_KeyDown(sender As Object, e As KeyEventArgs) Handles c_dessez.KeyDown
        '
        If m_DisattivaEvento Then Exit Sub
        '
        If e.KeyCode <> Keys.Enter Then Exit Sub
        '
        g_db.se2_desc(m_psez) = c_dessez.Text
        '
        m_DisattivaEvento = True
        '
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        '
        m_DisattivaEvento = False
        '
    End Sub

    Private Sub c_dessez_Leave(sender As Object, e As EventArgs) Handles c_dessez.Leave
        '
        If m_DisattivaEvento Then Exit Sub
        '
        g_db.se2_desc(m_psez) = c_dessez.Text
        '
        m_DisattivaEvento = True
        '
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        '
        m_DisattivaEvento = False
        '
    End Sub

    ''' <summary>
    ''' Clicking a labelled dimension in the picture focuses the matching input. The click names
    ''' match the letters of the fields.
    ''' </summary>
    Private Sub c_img_circ_ISPanMouseClick(ByVal sender As System.Object, ByVal e As OmniaIS.CtrPanMappaImmagine.ISPanMouseClickEventArgs) Handles c_img_circ.ISPanMouseClick
        '
        ' segnale: 
        '   ISPanMouseClick
        ' function:
        '   si verifica quando, con la modalita' PAN, l'utente clicca con
        '   il mouse
        '
        If m_DisattivaEvento Then Exit Sub
        '
        Select Case e.Nome
            Case "D"
                '
                c_circ_d.Focus()
                '
        End Select
        '
    End Sub

    Private Sub c_circ_d_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_circ_d.ISNumTextChanging
        ' viene generato quando il valore e' in corso di modifica
        ' manipolando questo valore si puo' controllare il comportamento del programma
        '   e.ValoreNuovo  valore numerico che si vuole attribuire al controllo
        '   e.ConsentiModifica  true se il comportamento e' normale, false se la modifica non deve essere fatta
        If m_DisattivaEvento Then Exit Sub
        ' Zero and negative diameters are refused. The check is skipped while the guard is set,
        ' because CtrAggiorna assigns stored values then.
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_circ_d_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_circ_d.ISNumTextChanged
        '
        ' viene generato quando il utente effettua delle modifiche
        ' associa il valore modificato alla sezione
        If m_DisattivaEvento Then Exit Sub
        '
        g_db.se3_qs_circ_d_imp(c_circ_d.NumValore, m_psez, 0)
        ' Called after the new value is stored and before the refresh, which reads the section's
        ' extents to size the preview marks.
        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        '
        m_DisattivaEvento = True
        '
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        '
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
        '
    End Sub

    Private Sub c_img_rett_ISPanMouseClick(ByVal sender As System.Object, ByVal e As OmniaIS.CtrPanMappaImmagine.ISPanMouseClickEventArgs) Handles c_img_rett.ISPanMouseClick
        '
        ' segnale: 
        '   ISPanMouseClick
        ' function:
        '   si verifica quando, con la modalita' PAN, l'utente clicca con
        '   il mouse
        '
        If m_DisattivaEvento Then Exit Sub
        '
        Select Case e.Nome
            Case "A"
                '
                c_rett_a.Focus()
                '
            Case "B"
                '
                c_rett_b.Focus()
                '
        End Select
        '
    End Sub

    Private Sub c_rett_a_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_rett_a.ISNumTextChanging
        ' viene generato quando il valore e' in corso di modifica
        ' manipolando questo valore si puo' controllare il comportamento del programma
        '   e.ValoreNuovo  valore numerico che si vuole attribuire al controllo
        '   e.ConsentiModifica  true se il comportamento e' normale, false se la modifica non deve essere fatta
        If m_DisattivaEvento Then Exit Sub
        ' Zero and negative sizes are refused, as for every dimension field.
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_rett_a_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_rett_a.ISNumTextChanged
        '
        ' viene generato quando il utente effettua delle modifiche
        ' associa il valore modificato alla sezione
        If m_DisattivaEvento Then Exit Sub
        '
        g_db.se3_qs_rett_a_imp(c_rett_a.NumValore, m_psez, 0)
        ' Same order as for the diameter: store the value, call se3_sezione_limiti, refresh under
        ' the guard, then notify m_prc.
        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        '
        m_DisattivaEvento = True
        '
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        '
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
        '
    End Sub

    Private Sub c_rett_b_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_rett_b.ISNumTextChanging
        ' viene generato quando il valore e' in corso di modifica
        ' manipolando questo valore si puo' controllare il comportamento del programma
        '   e.ValoreNuovo  valore numerico che si vuole attribuire al controllo
        '   e.ConsentiModifica  true se il comportamento e' normale, false se la modifica non deve essere fatta
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_rett_b_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_rett_b.ISNumTextChanged
        '
        ' viene generato quando il utente effettua delle modifiche
        ' associa il valore modificato alla sezione
        If m_DisattivaEvento Then Exit Sub
        '
        g_db.se3_qs_rett_b_imp(c_rett_b.NumValore, m_psez, 0)
        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        '
        m_DisattivaEvento = True
        '
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        '
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
        '
    End Sub

    Private Sub c_img_tsi_ISPanMouseClick(ByVal sender As System.Object, ByVal e As OmniaIS.CtrPanMappaImmagine.ISPanMouseClickEventArgs) Handles c_img_tsi.ISPanMouseClick
        '
        ' segnale: 
        '   ISPanMouseClick
        ' function:
        '   si verifica quando, con la modalita' PAN, l'utente clicca con
        '   il mouse
        '
        If m_DisattivaEvento Then Exit Sub
        '
        Select Case e.Nome
            Case "A"
                '
                c_tsi_a.Focus()
                '
            Case "B"
                '
                c_tsi_b.Focus()
                '
            Case "C"
                '
                c_tsi_c.Focus()
                '
            Case "D"
                '
                c_tsi_d.Focus()
                '
            Case "E"
                '
                c_tsi_e.Focus()
                '
        End Select
        '
    End Sub

    Private Sub c_tsi_a_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_tsi_a.ISNumTextChanging
        ' viene generato quando il valore e' in corso di modifica
        ' manipolando questo valore si puo' controllare il comportamento del programma
        '   e.ValoreNuovo  valore numerico che si vuole attribuire al controllo
        '   e.ConsentiModifica  true se il comportamento e' normale, false se la modifica non deve essere fatta
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_tsi_a_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tsi_a.ISNumTextChanged
        '
        ' viene generato quando il utente effettua delle modifiche
        ' associa il valore modificato alla sezione
        If m_DisattivaEvento Then Exit Sub
        '
        g_db.se3_qs_tsi_a_imp(c_tsi_a.NumValore, m_psez, 0)
        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        '
        m_DisattivaEvento = True
        '
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        '
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
        '
    End Sub

    Private Sub c_tsi_b_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_tsi_b.ISNumTextChanging
        ' viene generato quando il valore e' in corso di modifica
        ' manipolando questo valore si puo' controllare il comportamento del programma
        '   e.ValoreNuovo  valore numerico che si vuole attribuire al controllo
        '   e.ConsentiModifica  true se il comportamento e' normale, false se la modifica non deve essere fatta
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_tsi_b_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tsi_b.ISNumTextChanged
        '
        ' viene generato quando il utente effettua delle modifiche
        ' associa il valore modificato alla sezione
        If m_DisattivaEvento Then Exit Sub
        '
        g_db.se3_qs_tsi_b_imp(c_tsi_b.NumValore, m_psez, 0)
        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        '
        m_DisattivaEvento = True
        '
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        '
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
        '
    End Sub

    Private Sub c_tsi_c_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_tsi_c.ISNumTextChanging
        ' viene generato quando il valore e' in corso di modifica
        ' manipolando questo valore si puo' controllare il comportamento del programma
        '   e.ValoreNuovo  valore numerico che si vuole attribuire al controllo
        '   e.ConsentiModifica  true se il comportamento e' normale, false se la modifica non deve essere fatta
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_tsi_c_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tsi_c.ISNumTextChanged
        '
        ' viene generato quando il utente effettua delle modifiche
        ' associa il valore modificato alla sezione
        If m_DisattivaEvento Then Exit Sub
        '
        g_db.se3_qs_tsi_c_imp(c_tsi_c.NumValore, m_psez, 0)
        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        '
        m_DisattivaEvento = True
        '
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        '
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
        '
    End Sub

    Private Sub c_tsi_d_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_tsi_d.ISNumTextChanging
        ' viene generato quando il valore e' in corso di modifica
        ' manipolando questo valore si puo' controllare il comportamento del programma
        '   e.ValoreNuovo  valore numerico che si vuole attribuire al controllo
        '   e.ConsentiModifica  true se il comportamento e' normale, false se la modifica non deve essere fatta
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_tsi_d_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tsi_d.ISNumTextChanged
        '
        ' viene generato quando il utente effettua delle modifiche
        ' associa il valore modificato alla sezione
        If m_DisattivaEvento Then Exit Sub
        '
        g_db.se3_qs_tsi_d_imp(c_tsi_d.NumValore, m_psez, 0)
        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        '
        m_DisattivaEvento = True
        '
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        '
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
        '
    End Sub

    Private Sub c_tsi_e_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_tsi_e.ISNumTextChanging
        ' viene generato quando il valore e' in corso di modifica
        ' manipolando questo valore si puo' controllare il comportamento del programma
        '   e.ValoreNuovo  valore numerico che si vuole attribuire al controllo
        '   e.ConsentiModifica  true se il comportamento e' normale, false se la modifica non deve essere fatta
        If m_DisattivaEvento Then Exit Sub
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
            Exit Sub
        End If
    End Sub

    Private Sub c_tsi_e_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_tsi_e.ISNumTextChanged
        '
        ' viene generato quando il utente effettua delle modifiche
        ' associa il valore modificato alla sezione
        If m_DisattivaEvento Then Exit Sub
        '
        g_db.se3_qs_tsi_e_imp(c_tsi_e.NumValore, m_psez, 0)
        g_db.se3_sezione_limiti(m_psez, String.Empty, "", 0)
        '
        m_DisattivaEvento = True
        '
        CtrAggiorna()
        CtrDisegnaCad(True)
        c_lstsez.Invalidate()
        '
        m_DisattivaEvento = False
        '
        m_prc.OFAggiorna(Me)
        '
    End Sub

End Class
