''' <summary>
''' Dialog that lets the user assign a pile type and a stratigraphy to each row of g_db, writing
''' each choice into g_db as soon as a grid cell changes. The constructor snapshots the affected
''' g_db arrays with BackupCrea before building the grid, so any exit other than OK can put them
''' back with BackupRipristina. CtrImposta defines the seven columns and the row titles once, and
''' CtrAggiorna refills every cell from g_db after setup and after each edit. The m_DisattivaEvento
''' flag is True whenever the code itself writes cells, so grid events raised during setup or
''' refresh are ignored.
''' </summary>
Public Class DlgAssegnaPalStr
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True so the cell writes made by the constructor never reach the edit handlers; it is
    ''' cleared only once the grid is fully built.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True

    ''' <summary>
    ''' Backup of the pile type and pile index of each row, filled by BackupCrea; indices run 0 to
    ''' 300, so up to 301 rows fit.
    ''' </summary>
    Private m_tpa(300) As TipoPalo
    Private m_ipa(300) As Integer

    ''' <summary>
    ''' Backup of the stratigraphy index of each row.
    ''' </summary>
    Private m_ist(300) As Integer
    ''' <summary>
    ''' Backups of the five per-layer arrays, with layer indices 0 to 20 to match the loop bounds in
    ''' BackupCrea and BackupRipristina.
    ''' </summary>
    Private m_isqb(300, 20) As Integer
    Private m_isqs(300, 20) As Integer
    Private m_isra(300, 20) As Integer
    Private m_istr(300, 20) As Integer
    Private m_isks(300, 20) As Integer

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' The snapshot is taken before CtrImposta so that it records g_db before any grid
        ' activity.
        BackupCrea()
        CtrImposta()

        ' From here on, user edits in the grid are handled.
        m_DisattivaEvento = False

    End Sub

    Private Sub CtrImposta()

        With c_ass
            ' One row per g_db row and seven columns: two dropdowns followed by five read-only
            ' summaries.
            .GriImposta(g_db.pm2_nro, 7, False)

            .GriTitoloColonne(0).Titolo = "Palo"
            .GriTitoloColonne(0).Descrizione = "Tipo di Palo"
            .GriTitoloColonne(0).Larghezza = 250
            .GriTitoloColonne(0).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.ISGriElenco
            ' Position i in this list is global pile index i, which is the same number CtrAggiorna
            ' writes into the cell and the change handler reads back.
            .GriTitoloColonne(0).TipoDatoElenco = CtrListaPal()

            .GriTitoloColonne(1).Titolo = "Stratigrafia"
            .GriTitoloColonne(1).Descrizione = "Stratigrafia"
            .GriTitoloColonne(1).Larghezza = 250
            .GriTitoloColonne(1).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.ISGriElenco
            .GriTitoloColonne(1).TipoDatoElenco = CtrListaStr()

            .GriTitoloColonne(2).Titolo = "Qb"
            .GriTitoloColonne(2).Descrizione = "Schede di calcolo per Qb"
            .GriTitoloColonne(2).Larghezza = 50
            .GriTitoloColonne(2).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.ISGriTesto
            ' The calculation-sheet columns are read-only because CtrAggiorna only derives them
            ' from the two assignments.
            .GriTitoloColonne(2).SolaLettura = True

            .GriTitoloColonne(3).Titolo = "Qs"
            .GriTitoloColonne(3).Descrizione = "Schede di calcolo per Qs"
            .GriTitoloColonne(3).Larghezza = 50
            .GriTitoloColonne(3).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.ISGriTesto
            .GriTitoloColonne(3).SolaLettura = True

            .GriTitoloColonne(4).Titolo = "Ra"
            .GriTitoloColonne(4).Descrizione = "Schede di calcolo per Ra"
            .GriTitoloColonne(4).Larghezza = 50
            .GriTitoloColonne(4).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.ISGriTesto
            .GriTitoloColonne(4).SolaLettura = True

            .GriTitoloColonne(5).Titolo = "Tr"
            .GriTitoloColonne(5).Descrizione = "Schede di calcolo per Tr"
            .GriTitoloColonne(5).Larghezza = 50
            .GriTitoloColonne(5).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.ISGriTesto
            .GriTitoloColonne(5).SolaLettura = True

            .GriTitoloColonne(6).Titolo = "Ks"
            .GriTitoloColonne(6).Descrizione = "Schede di calcolo per Ks"
            .GriTitoloColonne(6).Larghezza = 50
            .GriTitoloColonne(6).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.ISGriTesto
            .GriTitoloColonne(6).SolaLettura = True

            For i As Integer = 0 To g_db.pm2_nro - 1
                .GriTitoloRighe(i).Titolo = g_db.pm3_sigla_punto_(i)
                .GriTitoloRighe(i).Descrizione = g_db.pm3_nome_punto_(i, True, True)
            Next i

        End With

        ' Values are filled only after the columns exist, while m_DisattivaEvento is still True.
        CtrAggiorna()

    End Sub

    ''' <summary>
    ''' Rewrites every row from g_db, so it can be called after any single edit and still show the
    ''' knock-on changes in the other columns.
    ''' </summary>
    Private Sub CtrAggiorna()

        With c_ass
            Dim sb As New System.Text.StringBuilder, l As Integer
            For i As Integer = 0 To g_db.pm2_nro - 1

                ' Converts the row's pile type and pile index into the global index that selects
                ' the matching item of the column-0 list.
                .GriValoreIndice(i, 0) = g_db.tp3_indice_globale_(g_db.pm2_tpa(i), g_db.pm2_ipa(i))
                .GriValoreIndice(i, 1) = g_db.pm2_ist(i)

                ' A negative stratigraphy index gives no layer count to loop over, so the five
                ' summary cells show ERRORE instead.
                If g_db.pm2_ist(i) >= 0 Then

                    sb = New System.Text.StringBuilder()
                    ' One entry per layer of the assigned stratigraphy, joined with a bar and
                    ' shown one-based; a negative flag marks the entry P, otherwise U. For
                    ' example, three layers with sheet indices 0, 2, 0 and flags -1, 1, 0 give
                    ' 1(P)|3(U)|1(U).
                    For l = 0 To g_db.st2_strnro(g_db.pm2_ist(i)) - 1
                        If l = 0 Then
                            If g_db.pm2_isqb(i, l) < 0 Then
                                sb.AppendFormat("{0}(P)", g_db.pm3_schedaqb_(i, l) + 1)
                            Else
                                sb.AppendFormat("{0}(U)", g_db.pm3_schedaqb_(i, l) + 1)
                            End If
                        Else
                            If g_db.pm2_isqb(i, l) < 0 Then
                                sb.AppendFormat("|{0}(P)", g_db.pm3_schedaqb_(i, l) + 1)
                            Else
                                sb.AppendFormat("|{0}(U)", g_db.pm3_schedaqb_(i, l) + 1)
                            End If
                        End If
                    Next l
                    .GriValoreStringa(i, 2) = sb.ToString()

                    ' Clearing Length reuses the same builder for the next column.
                    sb.Length = 0
                    ' The Qs, Ra, Tr and Ks columns repeat the same pattern, each with its own
                    ' sheet and flag arrays.
                    For l = 0 To g_db.st2_strnro(g_db.pm2_ist(i)) - 1
                        If l = 0 Then
                            If g_db.pm2_isqs(i, l) < 0 Then
                                sb.AppendFormat("{0}(P)", g_db.pm3_schedaqs_(i, l) + 1)
                            Else
                                sb.AppendFormat("{0}(U)", g_db.pm3_schedaqs_(i, l) + 1)
                            End If
                        Else
                            If g_db.pm2_isqs(i, l) < 0 Then
                                sb.AppendFormat("|{0}(P)", g_db.pm3_schedaqs_(i, l) + 1)
                            Else
                                sb.AppendFormat("|{0}(U)", g_db.pm3_schedaqs_(i, l) + 1)
                            End If
                        End If
                    Next l
                    .GriValoreStringa(i, 3) = sb.ToString()

                    sb.Length = 0
                    For l = 0 To g_db.st2_strnro(g_db.pm2_ist(i)) - 1
                        If l = 0 Then
                            If g_db.pm2_isra(i, l) < 0 Then
                                sb.AppendFormat("{0}(P)", g_db.pm3_schedara_(i, l) + 1)
                            Else
                                sb.AppendFormat("{0}(U)", g_db.pm3_schedara_(i, l) + 1)
                            End If
                        Else
                            If g_db.pm2_isra(i, l) < 0 Then
                                sb.AppendFormat("|{0}(P)", g_db.pm3_schedara_(i, l) + 1)
                            Else
                                sb.AppendFormat("|{0}(U)", g_db.pm3_schedara_(i, l) + 1)
                            End If
                        End If
                    Next l
                    .GriValoreStringa(i, 4) = sb.ToString()

                    sb.Length = 0
                    For l = 0 To g_db.st2_strnro(g_db.pm2_ist(i)) - 1
                        If l = 0 Then
                            If g_db.pm2_istr(i, l) < 0 Then
                                sb.AppendFormat("{0}(P)", g_db.pm3_schedatr_(i, l) + 1)
                            Else
                                sb.AppendFormat("{0}(U)", g_db.pm3_schedatr_(i, l) + 1)
                            End If
                        Else
                            If g_db.pm2_istr(i, l) < 0 Then
                                sb.AppendFormat("|{0}(P)", g_db.pm3_schedatr_(i, l) + 1)
                            Else
                                sb.AppendFormat("|{0}(U)", g_db.pm3_schedatr_(i, l) + 1)
                            End If
                        End If
                    Next l
                    .GriValoreStringa(i, 5) = sb.ToString()

                    sb.Length = 0
                    For l = 0 To g_db.st2_strnro(g_db.pm2_ist(i)) - 1
                        If l = 0 Then
                            If g_db.pm2_isks(i, l) < 0 Then
                                sb.AppendFormat("{0}(P)", g_db.pm3_schedaks_(i, l) + 1)
                            Else
                                sb.AppendFormat("{0}(U)", g_db.pm3_schedaks_(i, l) + 1)
                            End If
                        Else
                            If g_db.pm2_isks(i, l) < 0 Then
                                sb.AppendFormat("|{0}(P)", g_db.pm3_schedaks_(i, l) + 1)
                            Else
                                sb.AppendFormat("|{0}(U)", g_db.pm3_schedaks_(i, l) + 1)
                            End If
                        End If
                    Next l
                    .GriValoreStringa(i, 6) = sb.ToString()

                Else
                    .GriValoreStringa(i, 2) = "ERRORE"
                    .GriValoreStringa(i, 3) = "ERRORE"
                    .GriValoreStringa(i, 4) = "ERRORE"
                    .GriValoreStringa(i, 5) = "ERRORE"
                    .GriValoreStringa(i, 6) = "ERRORE"
                End If

            Next i
        End With

    End Sub

    ''' <summary>
    ''' Copies only rows 0 to pm2_nro - 1; the per-layer arrays are copied for all 21 layer slots,
    ''' not just the layers the stratigraphy uses.
    ''' </summary>
    Private Sub BackupCrea()

        For i As Integer = 0 To g_db.pm2_nro - 1
            m_tpa(i) = g_db.pm2_tpa(i)
            m_ipa(i) = g_db.pm2_ipa(i)

            m_ist(i) = g_db.pm2_ist(i)
        Next i

        For i As Integer = 0 To g_db.pm2_nro - 1
            For k As Integer = 0 To 20
                m_isqb(i, k) = g_db.pm2_isqb(i, k)
                m_isqs(i, k) = g_db.pm2_isqs(i, k)
                m_isra(i, k) = g_db.pm2_isra(i, k)
                m_istr(i, k) = g_db.pm2_istr(i, k)
                m_isks(i, k) = g_db.pm2_isks(i, k)
            Next k
        Next i

    End Sub

    ''' <summary>
    ''' Writes the snapshot back over the same ranges; running it more than once gives the same
    ''' result, since it only copies stored values.
    ''' </summary>
    Private Sub BackupRipristina()

        For i As Integer = 0 To g_db.pm2_nro - 1
            g_db.pm2_tpa(i) = m_tpa(i)
            g_db.pm2_ipa(i) = m_ipa(i)

            g_db.pm2_ist(i) = m_ist(i)
        Next i

        For i As Integer = 0 To g_db.pm2_nro - 1
            For k As Integer = 0 To 20
                g_db.pm2_isqb(i, k) = m_isqb(i, k)
                g_db.pm2_isqs(i, k) = m_isqs(i, k)
                g_db.pm2_isra(i, k) = m_isra(i, k)
                g_db.pm2_istr(i, k) = m_istr(i, k)
                g_db.pm2_isks(i, k) = m_isks(i, k)
            Next k
        Next i

    End Sub

    'FUNZIONI DI SUPPORTO AL CONTROLLO DI GRIGLIA

    Private Function CtrListaPal() As String()

        ' Builds the pile list in global index order, converting each index to its type and
        ' partial index to get the name.
        Dim mx As Integer = g_db.tp3_nro_() - 1
        Dim s(mx) As String
        Dim tpa As TipoPalo, ipa As Integer
        For i As Integer = 0 To mx
            g_db.tp3_indice_parziale(i, tpa, ipa)
            s(i) = g_db.tp3_nome_palo_(tpa, ipa, True, True)
        Next i

        CtrListaPal = s

    End Function
    ''' <summary>
    ''' Item i is stratigraphy index i, the value stored directly in pm2_ist.
    ''' </summary>
    Private Function CtrListaStr() As String()

        Dim mx As Integer = g_db.st2_nro - 1
        Dim s(mx) As String
        For i As Integer = 0 To mx
            s(i) = g_db.st3_nome_stratigrafia_(i, True, True)
        Next i
        CtrListaStr = s

    End Function

    Private Sub c_ass_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_ass.ISGriTextChanging

        ' While the code is writing cells, the edit is not approved here.
        If m_DisattivaEvento Then Exit Sub
        e.ConsentiModifica = True

    End Sub

    Private Sub c_ass_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_ass.ISGriTextChanged

        If m_DisattivaEvento Then Exit Sub

        Dim ipa As Integer, tpa As TipoPalo

        ' Only the two dropdown columns change g_db; the other columns are read-only.
        Select Case e.ICol
            Case 0
                ' The selected list position is a global pile index, so it is split back into type
                ' and partial index before the assignment.
                g_db.tp3_indice_parziale(c_ass.GriValoreIndice(e.IRig, 0), tpa, ipa)
                g_db.db3_assegna_tipopalo(tpa, ipa, e.IRig)

            Case 1
                g_db.db3_assegna_stratigrafia(c_ass.GriValoreIndice(e.IRig, 1), e.IRig)

        End Select

        ' CtrAggiorna writes cells, which would fire these handlers again; the flag blocks that
        ' recursion and is cleared afterwards.
        m_DisattivaEvento = True
        CtrAggiorna()
        m_DisattivaEvento = False

    End Sub

    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        ' Setting OK before closing tells FormClosing to keep the edits already written to g_db.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        ' Restores before closing; FormClosing then restores again from the same snapshot, which
        ' leaves the same result.
        BackupRipristina()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DlgAssegnaPalStr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any close other than OK leaves g_db as it was when the dialog opened.
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then BackupRipristina()
    End Sub

End Class
