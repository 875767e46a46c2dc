' Edits the critical-load calculation method and a positive factor held on the shared g_db object,
' writing each change into g_db as soon as the user makes it. The constructor snapshots both
' values before filling the controls. Cancel, or any close other than OK, copies that snapshot
' back, while OK keeps the live edits. Every handler that refreshes controls first sets
' m_DisattivaEvento, so the refresh does not fire the handlers again.
Imports MideVan

Public Class DlgOpzioniCaricoCritico

    ''' <summary>
    ''' While True, every control handler returns at once, so filling controls from g_db never
    ''' writes values back or re-enters CtrAggiorna.
    ''' </summary>
    Private m_DisattivaEvento As Boolean

    Private m_ccr_mcal As MCalCaricoCritico
    Private m_ccr_fspk As Double

    Sub New()
        InitializeComponent()

        ' The snapshot is taken before any handler can change g_db, so restoring returns exactly
        ' the values the dialog opened with.
        Me.BackupCrea()
        Me.CtrImposta()
    End Sub

    Private Sub CtrImposta()
        c_ccr_fs.NumGrandezza = UMisGrandezza.Nessuna
        c_ccr_fs.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.TroncamentoNumero

        Me.CtrAggiorna()
    End Sub

    Private Sub CtrAggiorna()
        ' Any method other than Timoshenko, Nessuno included, selects the first radio button.
        Select Case g_db.vv2_ccr_mcal
            Case MCalCaricoCritico.Timoshenko
                c_ccr_mcal_1.Checked = True

            Case Else
                c_ccr_mcal_0.Checked = True

        End Select
        c_ccr_fs.NumValore = g_db.vv2_ccr_fspk
    End Sub

    Private Sub BackupCrea()
        m_ccr_mcal = g_db.vv2_ccr_mcal
        m_ccr_fspk = g_db.vv2_ccr_fspk
    End Sub

    Private Sub BackupRipristina()
        g_db.vv2_ccr_mcal = m_ccr_mcal
        g_db.vv2_ccr_fspk = m_ccr_fspk
    End Sub

    Private Sub c_ccr_mcal_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ccr_mcal_0.CheckedChanged
        If Me.m_DisattivaEvento = True Then Exit Sub

        If c_ccr_mcal_0.Checked = True Then
            g_db.vv2_ccr_mcal = MCalCaricoCritico.Nessuno
            m_DisattivaEvento = True
            Me.CtrAggiorna()
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_ccr_mcal_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ccr_mcal_1.CheckedChanged
        If Me.m_DisattivaEvento = True Then Exit Sub

        If c_ccr_mcal_1.Checked = True Then
            g_db.vv2_ccr_mcal = MCalCaricoCritico.Timoshenko
            m_DisattivaEvento = True
            Me.CtrAggiorna()
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_ccr_fs_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_ccr_fs.ISNumTextChanging
        If Me.m_DisattivaEvento = True Then Exit Sub

        ' Zero and negative entries are refused: typing 0 or -2 leaves the previous value, so only
        ' positive factors reach g_db.
        If e.ValoreNuovo <= 0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    Private Sub c_ccr_fs_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ccr_fs.ISNumTextChanged
        If Me.m_DisattivaEvento = True Then Exit Sub

        ' The value goes to g_db right away, so OK needs no extra copy step.
        g_db.vv2_ccr_fspk = c_ccr_fs.NumValore
    End Sub

    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        Me.BackupRipristina()

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DlgOpzioniCaricoCritico_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Any close other than OK (title-bar button, Alt+F4) undoes the edits as well.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then Me.BackupRipristina()
    End Sub
End Class
