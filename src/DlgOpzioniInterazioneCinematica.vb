' Edits a group of options stored in the shared g_db object: a calculation method, a 0–3 choice
' with a user-entered delta, and an ndmom value. Each change is written straight into g_db as the
' user makes it. The constructor takes a snapshot of the stored values before the controls are
' filled. CtrAggiorna then redraws every control from g_db after each choice, with
' m_DisattivaEvento raised so that these programmatic changes do not re-enter the handlers.
' Closing with OK keeps the live edits, and any other close writes the snapshot back.
Imports OmniaIS.Geo
Imports OmniaIS.Num

Public Class DlgOpzioniInterazioneCinematica
    ''' <summary>
    ''' Set only while CtrAggiorna runs from a handler. Every handler exits at once while it is
    ''' true, so Checked and NumValore changes made by the code neither write back to g_db nor
    ''' recurse.
    ''' </summary>
    Private m_DisattivaEvento As Boolean

#Region "Vecchi valori"

    ''' <summary>
    ''' Snapshot filled by BackupCrea. Only these four stored values need restoring, because the
    ''' fri2 and fri3 deltas are computed on display and never stored.
    ''' </summary>
    Private m_ici_mcal As MCalPaloIntCinematica
    Private m_ici_1_fri As Integer
    Private m_ici_1_fri1_delta As Double
    Private m_ici_ndmom As Double

#End Region

#Region "Dlg"

    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Taken before any control is filled, so the snapshot holds the values g_db had when the
        ' dialog opened.
        BackupCrea()
        CtrImposta()
    End Sub

    Private Sub CtrImposta()
        c_ici_mcal_1_fri1_delta.NumGrandezza = OmniaIS.UMisGrandezza.Nessuna
        c_ici_mcal_1_fri1_delta.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.MantieniReale
        c_ici_mcal_1_fri2_delta.NumGrandezza = OmniaIS.UMisGrandezza.Nessuna
        c_ici_mcal_1_fri2_delta.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.MantieniReale
        ' The fri2 and fri3 deltas are read-only: CtrAggiorna fills them from Calcoli and no
        ' handler stores them back.
        c_ici_mcal_1_fri2_delta.NumReadOnly = True

        c_ici_mcal_1_fri3_delta.NumGrandezza = OmniaIS.UMisGrandezza.Nessuna
        c_ici_mcal_1_fri3_delta.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.MantieniReale
        c_ici_mcal_1_fri3_delta.NumReadOnly = True

        c_ici_ndmom.NumGrandezza = OmniaIS.UMisGrandezza.Nessuna
        c_ici_ndmom.NumOpzioni.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.MantieniReale

        CtrAggiorna()
    End Sub

    Private Sub CtrAggiorna()
        ' Any stored method other than MetodoV2, including NonUsare, is shown as the first option.
        Select Case g_db.vv2_ici_mcal
            Case OmniaIS.Geo.MCalPaloIntCinematica.MetodoV2
                c_ici_mcal_1.Checked = True
            Case Else
                c_ici_mcal_0.Checked = True
        End Select

        ' The sub-options are editable only under MetodoV2. Their g_db values are kept, not
        ' cleared, when the other method is chosen.
        c_ici_mcal_1_fri0.Enabled = c_ici_mcal_1.Checked
        c_ici_mcal_1_fri1.Enabled = c_ici_mcal_1.Checked
        c_ici_mcal_1_fri1_delta.Enabled = c_ici_mcal_1.Checked
        c_ici_mcal_1_fri2.Enabled = c_ici_mcal_1.Checked
        c_ici_mcal_1_fri2_delta.Enabled = c_ici_mcal_1.Checked
        c_ici_mcal_1_fri3.Enabled = c_ici_mcal_1.Checked
        c_ici_mcal_1_fri3_delta.Enabled = c_ici_mcal_1.Checked

        ' Values outside 1 to 3 display as option 0. For example, a stored 5 shows fri0 checked
        ' while g_db still holds 5 until the user picks an option.
        Select Case g_db.vv2_ici_1_fri
            Case 1
                c_ici_mcal_1_fri1.Checked = True
            Case 2
                c_ici_mcal_1_fri2.Checked = True
            Case 3
                c_ici_mcal_1_fri3.Checked = True
            Case Else
                c_ici_mcal_1_fri0.Checked = True
        End Select

        c_ici_mcal_1_fri1_delta.NumValore = g_db.vv2_ici_1_fri1_delta
        ' Both read-only deltas are recomputed from the current no2_n08_sism_mw on every refresh,
        ' with second argument 0 for fri2 and 1 for fri3.
        c_ici_mcal_1_fri2_delta.NumValore = Calcoli.interazione_delta_(g_db.no2_n08_sism_mw, 0)
        c_ici_mcal_1_fri3_delta.NumValore = Calcoli.interazione_delta_(g_db.no2_n08_sism_mw, 1)
        c_ici_ndmom.NumValore = g_db.vv2_ici_ndmom
    End Sub

    Private Sub BackupCrea()
        m_ici_mcal = g_db.vv2_ici_mcal

        m_ici_1_fri = g_db.vv2_ici_1_fri
        m_ici_1_fri1_delta = g_db.vv2_ici_1_fri1_delta

        m_ici_ndmom = g_db.vv2_ici_ndmom
    End Sub

    Private Sub BackupRipristina()
        g_db.vv2_ici_mcal = m_ici_mcal

        g_db.vv2_ici_1_fri = m_ici_1_fri
        g_db.vv2_ici_1_fri1_delta = m_ici_1_fri1_delta

        g_db.vv2_ici_ndmom = m_ici_ndmom
    End Sub

    Private Sub c_ici_mcal_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ici_mcal_0.CheckedChanged
        If m_DisattivaEvento Then Exit Sub

        ' CheckedChanged also fires on the option being unchecked, so only the newly checked one
        ' writes to g_db.
        If c_ici_mcal_0.Checked Then
            g_db.vv2_ici_mcal = OmniaIS.Geo.MCalPaloIntCinematica.NonUsare

            ' Guard around the refresh, because setting Checked inside CtrAggiorna would raise
            ' these handlers again.
            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_ici_mcal_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ici_mcal_1.CheckedChanged
        If m_DisattivaEvento Then Exit Sub

        If c_ici_mcal_1.Checked Then
            g_db.vv2_ici_mcal = OmniaIS.Geo.MCalPaloIntCinematica.MetodoV2

            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_ici_mcal_1_fri0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ici_mcal_1_fri0.CheckedChanged
        If m_DisattivaEvento Then Exit Sub

        If c_ici_mcal_1_fri0.Checked Then
            g_db.vv2_ici_1_fri = 0

            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_ici_mcal_1_fri1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ici_mcal_1_fri1.CheckedChanged
        If m_DisattivaEvento Then Exit Sub

        If c_ici_mcal_1_fri1.Checked Then
            g_db.vv2_ici_1_fri = 1

            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_ici_mcal_1_fri1_delta_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_ici_mcal_1_fri1_delta.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub

        ' The delta must be strictly positive: typing 0 or -1 is refused, while 0.5 is accepted.
        If e.ValoreNuovo <= 0.0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    Private Sub c_ici_mcal_1_fri1_delta_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ici_mcal_1_fri1_delta.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub

        ' Stored immediately; OK copies nothing, and a non-OK close undoes this through the
        ' snapshot.
        g_db.vv2_ici_1_fri1_delta = c_ici_mcal_1_fri1_delta.NumValore
    End Sub

    Private Sub c_ici_mcal_1_fri2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ici_mcal_1_fri2.CheckedChanged
        If m_DisattivaEvento Then Exit Sub

        If c_ici_mcal_1_fri2.Checked Then
            g_db.vv2_ici_1_fri = 2

            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_ici_mcal_1_fri3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ici_mcal_1_fri3.CheckedChanged
        If m_DisattivaEvento Then Exit Sub

        If c_ici_mcal_1_fri3.Checked Then
            g_db.vv2_ici_1_fri = 3

            m_DisattivaEvento = True
            CtrAggiorna()
            m_DisattivaEvento = False
        End If
    End Sub

    Private Sub c_ici_ndmom_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_ici_ndmom.ISNumTextChanging
        If m_DisattivaEvento Then Exit Sub

        ' Unlike the delta, zero is allowed here: 0 is accepted and -0.1 is refused.
        If e.ValoreNuovo < 0.0 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    Private Sub c_ici_ndmom_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_ici_ndmom.ISNumTextChanged
        If m_DisattivaEvento Then Exit Sub

        g_db.vv2_ici_ndmom = c_ici_ndmom.NumValore
    End Sub

    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        ' No save step is needed because every edit is already in g_db. The OK result is what
        ' stops FormClosing from restoring the snapshot.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the backup; FormClosing does the same for any other close that is not OK.
    ''' </summary>
    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        BackupRipristina()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DlgOpzioniInterazioneCinematica_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Covers the title-bar close and any other close without OK. After Cancel it runs a second
        ' restore with the same snapshot, leaving the same values.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then BackupRipristina()
    End Sub

#End Region

End Class
