' Lets the user choose which SPT and CPT tests belong to each point, using two check grids whose
' rows are the points in g_db and whose columns are its SPT or CPT tests. The constructor first
' saves every point's counts and index tables, then fills the grids, and only then turns the
' handlers on. Each tick is checked by a TextChanging handler before the cell flips. The matching
' TextChanged handler then adds the test to g_db, or removes it, and calls the point's sort. OK
' keeps these edits; Cancel or any other close copies the saved tables back.
Option Strict Off
Option Explicit On

Public Class DlgAssegnaProve

    ''' <summary>
    ''' Starts True so that grid events raised while the constructor fills the grids are ignored and
    ''' do not change g_db.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True

    'backup dati
    Private m_nspt(300) As Integer
    ''' <summary>
    ''' The bounds give room for 301 points with 101 slots each, matching the 0 to 100 loops in
    ''' BackupCrea and BackupRipristina.
    ''' </summary>
    Private m_ispt(300, 100) As Integer
    Private m_ncpt(300) As Integer
    Private m_icpt(300, 100) As Integer

    ''' <summary>
    ''' The order matters: the backup is taken before any handler can edit g_db, and events are
    ''' turned on only after every check has been set.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' backup dati
        BackupCrea()

        ' imposta controlli
        CtrImposta()

        m_DisattivaEvento = False
    End Sub

    '====================================================================================================
    Private Sub CtrImposta()

        'SPT
        c_ass_spt.GriImposta(g_db.pm2_nro, g_db.ps2_nro, False)
        ' Each SPT test gets a check-box column, titled with its short name and described by its
        ' full name.
        For i As Integer = 0 To g_db.ps2_nro - 1
            c_ass_spt.GriTitoloColonne(i).Titolo = g_db.ps3_sigla_prova_(i)
            c_ass_spt.GriTitoloColonne(i).Descrizione = g_db.ps3_nome_prova_(i, True, True)
            c_ass_spt.GriTitoloColonne(i).Larghezza = 150
            c_ass_spt.GriTitoloColonne(i).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.ISGriCheck
        Next i
        ' Both grids use the same point rows, so e.IRig means the same point in either grid.
        For i As Integer = 0 To g_db.pm2_nro - 1
            c_ass_spt.GriTitoloRighe(i).Titolo = g_db.pm3_sigla_punto_(i)
            c_ass_spt.GriTitoloRighe(i).Descrizione = g_db.pm3_nome_punto_(i, True, True)
        Next i

        'CPT
        c_ass_cpt.GriImposta(g_db.pm2_nro, g_db.pc2_nro, False)
        For i As Integer = 0 To g_db.pc2_nro - 1
            c_ass_cpt.GriTitoloColonne(i).Titolo = g_db.pc3_sigla_prova_(i)
            c_ass_cpt.GriTitoloColonne(i).Descrizione = g_db.pc3_nome_prova_(i, True, True)
            c_ass_cpt.GriTitoloColonne(i).Larghezza = 150
            c_ass_cpt.GriTitoloColonne(i).TipoDato = OmniaIS.CtrGriStringhe.TabTipoDato.ISGriCheck
        Next i
        For i As Integer = 0 To g_db.pm2_nro - 1
            c_ass_cpt.GriTitoloRighe(i).Titolo = g_db.pm3_sigla_punto_(i)
            c_ass_cpt.GriTitoloRighe(i).Descrizione = g_db.pm3_nome_punto_(i, True, True)
        Next i

        ' m_DisattivaEvento is still True here, so setting these checks does not run the handlers'
        ' logic.
        CtrAggiorna()
    End Sub
    '====================================================================================================
    Private Sub CtrAggiorna()
        ' A cell is ticked when g_db reports that test as already used by that point, so the grids
        ' open showing the current assignment.
        For i As Integer = 0 To g_db.pm2_nro - 1
            ' SPT
            For j As Integer = 0 To g_db.ps2_nro - 1
                c_ass_spt.GriValoreBooleano(i, j) = (g_db.pm3_provaspt_utilizzata_(i, j))
            Next j
            ' CPT
            For j As Integer = 0 To g_db.pc2_nro - 1
                c_ass_cpt.GriValoreBooleano(i, j) = (g_db.pm3_provacpt_utilizzata_(i, j))
            Next j
        Next i
    End Sub
    '====================================================================================================
    Private Sub BackupCrea()
        ' Copies the count and all 101 slots for each point, whatever the count, so the lists can
        ' be put back exactly.
        For i As Integer = 0 To g_db.pm2_nro - 1
            m_nspt(i) = g_db.pm2_nspt(i)
            m_ncpt(i) = g_db.pm2_ncpt(i)
            For j As Integer = 0 To 100
                m_ispt(i, j) = g_db.pm2_ispt(i, j)
                m_icpt(i, j) = g_db.pm2_icpt(i, j)
            Next j
        Next i
    End Sub
    '====================================================================================================
    Private Sub BackupRipristina()
        ' Overwrites g_db with the saved copy, undoing every add, delete and sort made since the
        ' dialog opened.
        For i As Integer = 0 To g_db.pm2_nro - 1
            g_db.pm2_nspt(i) = m_nspt(i)
            g_db.pm2_ncpt(i) = m_ncpt(i)
            For j As Integer = 0 To 100
                g_db.pm2_ispt(i, j) = m_ispt(i, j)
                g_db.pm2_icpt(i, j) = m_icpt(i, j)
            Next j
        Next i
    End Sub

    '====================================================================================================
    Private Sub c_ass_spt_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_ass_spt.ISGriTextChanging
        ' Runs before the cell's check flips, and e.ConsentiModifica decides whether the grid
        ' accepts the new value.
        If (m_DisattivaEvento) Then Exit Sub

        If (e.ValoreBooleanoNuovo) Then
            If (g_db.pm3_provaspt_utilizzata_(e.IRig, e.ICol)) Then
                MessageBox.Show("Prova già utilizzata.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.ConsentiModifica = True 'non cambia niente
            ElseIf (g_db.pm2_nspt(e.IRig) >= 100) Then
                ' A point can hold at most 100 SPT tests. With pm2_nspt = 100 a new tick is
                ' refused; with 99 it is allowed, and the later add brings the count to 100.
                MessageBox.Show("Raggiunto il numero massimo di prove.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.ConsentiModifica = False
            Else
                e.ConsentiModifica = True
            End If
        Else
            e.ConsentiModifica = True
        End If
    End Sub
    '====================================================================================================
    Private Sub c_ass_spt_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_ass_spt.ISGriTextChanged
        If (m_DisattivaEvento) Then Exit Sub
        ' Brings g_db in line with the cell's new value; the used-check stops the same test from
        ' being added to a point twice.
        If c_ass_spt.GriValoreBooleano(e.IRig, e.ICol) Then
            If (Not g_db.pm3_provaspt_utilizzata_(e.IRig, e.ICol)) Then
                g_db.pm3_aggiungi_spt(e.IRig, e.ICol)
                g_db.pm3_ordina_spt(e.IRig)
            End If
        Else
            If (g_db.pm3_provaspt_utilizzata_(e.IRig, e.ICol)) Then
                ' Position of the test in the point's list; a negative value means it was not
                ' found, so nothing is removed.
                Dim i As Integer = g_db.pm3_provaspt_indice_(e.IRig, e.ICol)
                If (i >= 0) Then
                    g_db.pm3_elimina_spt(e.IRig, i)
                    g_db.pm3_ordina_spt(e.IRig)
                End If
            End If

        End If
    End Sub
    '====================================================================================================
    Private Sub c_ass_cpt_ISGriTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs) Handles c_ass_cpt.ISGriTextChanging
        ' Same checks as the SPT handler, but using the CPT count pm2_ncpt and the CPT used-table.
        If (m_DisattivaEvento) Then Exit Sub

        If (e.ValoreBooleanoNuovo) Then
            If (g_db.pm3_provacpt_utilizzata_(e.IRig, e.ICol)) Then
                MessageBox.Show("Prova già utilizzata.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.ConsentiModifica = True 'non cambia niente
            ElseIf (g_db.pm2_ncpt(e.IRig) >= 100) Then
                MessageBox.Show("Raggiunto il numero massimo di prove.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.ConsentiModifica = False
            Else
                e.ConsentiModifica = True
            End If
        Else
            e.ConsentiModifica = True
        End If
    End Sub
    '====================================================================================================
    Private Sub c_ass_cpt_ISGriTextChanged(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs) Handles c_ass_cpt.ISGriTextChanged
        If (m_DisattivaEvento) Then Exit Sub
        If c_ass_cpt.GriValoreBooleano(e.IRig, e.ICol) Then
            If (Not g_db.pm3_provacpt_utilizzata_(e.IRig, e.ICol)) Then
                g_db.pm3_aggiungi_cpt(e.IRig, e.ICol)
                g_db.pm3_ordina_cpt(e.IRig)
            End If
        Else
            If (g_db.pm3_provacpt_utilizzata_(e.IRig, e.ICol)) Then
                Dim i As Integer = g_db.pm3_provacpt_indice_(e.IRig, e.ICol)
                If (i >= 0) Then
                    g_db.pm3_elimina_cpt(e.IRig, i)
                    g_db.pm3_ordina_cpt(e.IRig)
                End If
            End If

        End If
    End Sub
    '====================================================================================================
    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        ' Setting OK before Close makes FormClosing skip the restore, so the edits already written
        ' to g_db stay.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        ' Restores before closing; FormClosing then sees Cancel and restores again, which copies
        ' the same values.
        BackupRipristina()
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub DlgAssegnaProve_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any close other than OK (the window's close box too) puts back the copy as well.
        If DialogResult <> Windows.Forms.DialogResult.OK Then BackupRipristina()
    End Sub
End Class
