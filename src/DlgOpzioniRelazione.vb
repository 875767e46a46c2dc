' Dialog that edits the report options held in global parameter set 1, whose integer slot 0
' selects mode 0, 1 or 2. ParLeggi fills the controls from the Relazione members and enables
' editing only in mode 0. ParScrivi writes the mode, and in mode 0 the control values, back into
' set 1 and saves it. The mode radios and the copy and reset buttons change set 1 immediately, so
' a clone taken in the constructor is copied back on cancel or on any close without OK. The
' m_DisattivaEvento flag stops the CheckedChanged handlers from reacting while ParLeggi sets the
' radios itself.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports OmniaIS
Imports OmniaIS03.Strumenti

Public Class DlgOpzioniRelazione
    ''' <summary>
    ''' Starts True so radio changes made by InitializeComponent and the first ParLeggi are ignored;
    ''' the constructor clears it once the form is filled.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    ''' <summary>
    ''' Snapshot of set 1 taken before any edit, restored with Copia when the dialog ends without
    ''' OK.
    ''' </summary>
    Dim m_p1 As OmniaIS.PrmParametri

    Public Sub New()

        ' La chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' The clone must be taken before any handler can change the mode, otherwise cancel would
        ' restore an already modified set.
        m_p1 = g_dp.ParGlo(1).Clone
        ParLeggi()

        m_DisattivaEvento = False
    End Sub
    Private Sub ParLeggi()
        ' Any value other than 1 or 2 selects the first radio.
        Select Case g_dp.ParGlo(1).ParInteger(0)
            Case 1
                c_i0_1.Checked = True
            Case 2
                c_i0_2.Checked = True
            Case Else
                c_i0_0.Checked = True
        End Select
        ' Controls are filled from the Relazione members, not straight from the ParGlo(1) slots.
        ' ParScrivi and ParCopia use the same pairing: i1 to i4 go to ParInteger(1) to
        ' ParInteger(4), d0 to d3 go to ParDouble(0) to ParDouble(3), and b3 to b24 go to
        ' ParBoolean(0) to ParBoolean(21).
        c_i4.Value = Relazione.rel_par_i4_
        c_d0.Value = Relazione.rel_par_d0_
        c_d1.Value = Relazione.rel_par_d1_
        c_i1.Value = Relazione.rel_par_i1_
        c_i2.Value = Relazione.rel_par_i2_
        c_i3.Value = Relazione.rel_par_i3_
        c_s0.BeginUpdate()
        ' The font list is rebuilt on every call, so reset, copy and mode changes also clear the
        ' selection before it is restored.
        c_s0.Items.Clear()
        Dim InstalledFontCollection1 As System.Drawing.Text.InstalledFontCollection = New System.Drawing.Text.InstalledFontCollection()
        Dim intListaFont As Integer
        Dim f As FontFamily
        For Each f In InstalledFontCollection1.Families
            c_s0.Items.Add(f.Name)
        Next
        InstalledFontCollection1.Dispose()
        ' If the stored font name is not installed, IndexOf gives -1 and nothing is selected;
        ' ParScrivi then leaves ParString(0) unchanged.
        intListaFont = c_s0.Items.IndexOf(Relazione.rel_par_s0_)
        If intListaFont >= 0 Then
            c_s0.SelectedIndex = intListaFont
        End If
        c_s0.EndUpdate()

        c_b3.Checked = Relazione.rel_par_b3_
        c_b4.Checked = Relazione.rel_par_b4_
        c_b5.Checked = Relazione.rel_par_b5_
        c_b6.Checked = Relazione.rel_par_b6_
        c_b7.Checked = Relazione.rel_par_b7_
        c_b8.Checked = Relazione.rel_par_b8_

        c_b9.Checked = Relazione.rel_par_b9_
        c_b10.Checked = Relazione.rel_par_b10_
        c_b11.Checked = Relazione.rel_par_b11_

        c_b12.Checked = Relazione.rel_par_b12_
        c_b13.Checked = Relazione.rel_par_b13_

        c_b14.Checked = Relazione.rel_par_b14_
        c_b15.Checked = Relazione.rel_par_b15_
        c_b16.Checked = Relazione.rel_par_b16_
        c_b17.Checked = Relazione.rel_par_b17_
        c_d2.Value = Relazione.rel_par_d2_
        c_d3.Value = Relazione.rel_par_d3_

        c_b18.Checked = Relazione.rel_par_b18_
        c_b19.Checked = Relazione.rel_par_b19_
        c_b20.Checked = Relazione.rel_par_b20_
        c_b21.Checked = Relazione.rel_par_b21_
        c_b22.Checked = Relazione.rel_par_b22_
        c_b23.Checked = Relazione.rel_par_b23_
        c_b24.Checked = Relazione.rel_par_b24_

        ' Editing, reset and copy are available only in mode 0; in modes 1 and 2 the values are
        ' shown but cannot be changed.
        c_i0_0_reset.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
        c_i0_1_copia.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
        c_i0_2_copia.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
        GroupBox1.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
        GroupBox2.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
        GroupBox3.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
        GroupBox4.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
        GroupBox5.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
        GroupBox6.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
        GroupBox7.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
        GroupBox8.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
        GroupBox10.Enabled = (g_dp.ParGlo(1).ParInteger(0) = 0)
    End Sub
    Private Sub ParScrivi()
        ' The radio state decides the mode; when neither of the last two radios is checked, the
        ' mode falls back to 0.
        If c_i0_1.Checked Then
            g_dp.ParGlo(1).ParInteger(0) = 1
        ElseIf c_i0_2.Checked Then
            g_dp.ParGlo(1).ParInteger(0) = 2
        Else
            g_dp.ParGlo(1).ParInteger(0) = 0
        End If
        ' Control values are stored only in mode 0; in modes 1 and 2 only the mode number changes
        ' and the slots keep their contents.
        If g_dp.ParGlo(1).ParInteger(0) = 0 Then
            g_dp.ParGlo(1).ParInteger(4) = c_i4.Value
            g_dp.ParGlo(1).ParDouble(0) = c_d0.Value
            g_dp.ParGlo(1).ParDouble(1) = c_d1.Value
            g_dp.ParGlo(1).ParInteger(1) = c_i1.Value
            g_dp.ParGlo(1).ParInteger(2) = c_i2.Value
            g_dp.ParGlo(1).ParInteger(3) = c_i3.Value
            If Not c_s0.SelectedItem Is Nothing Then
                g_dp.ParGlo(1).ParString(0) = c_s0.SelectedItem.ToString
            End If

            g_dp.ParGlo(1).ParBoolean(0) = c_b3.Checked
            g_dp.ParGlo(1).ParBoolean(1) = c_b4.Checked
            g_dp.ParGlo(1).ParBoolean(2) = c_b5.Checked
            g_dp.ParGlo(1).ParBoolean(3) = c_b6.Checked
            g_dp.ParGlo(1).ParBoolean(4) = c_b7.Checked
            g_dp.ParGlo(1).ParBoolean(5) = c_b8.Checked

            g_dp.ParGlo(1).ParBoolean(6) = c_b9.Checked
            g_dp.ParGlo(1).ParBoolean(7) = c_b10.Checked
            g_dp.ParGlo(1).ParBoolean(8) = c_b11.Checked

            g_dp.ParGlo(1).ParBoolean(9) = c_b12.Checked
            g_dp.ParGlo(1).ParBoolean(10) = c_b13.Checked

            g_dp.ParGlo(1).ParBoolean(11) = c_b14.Checked
            g_dp.ParGlo(1).ParBoolean(12) = c_b15.Checked
            g_dp.ParGlo(1).ParBoolean(13) = c_b16.Checked
            g_dp.ParGlo(1).ParBoolean(14) = c_b17.Checked
            g_dp.ParGlo(1).ParDouble(2) = c_d2.Value
            g_dp.ParGlo(1).ParDouble(3) = c_d3.Value

            g_dp.ParGlo(1).ParBoolean(15) = c_b18.Checked
            g_dp.ParGlo(1).ParBoolean(16) = c_b19.Checked
            g_dp.ParGlo(1).ParBoolean(17) = c_b20.Checked
            g_dp.ParGlo(1).ParBoolean(18) = c_b21.Checked
            g_dp.ParGlo(1).ParBoolean(19) = c_b22.Checked
            g_dp.ParGlo(1).ParBoolean(20) = c_b23.Checked
            g_dp.ParGlo(1).ParBoolean(21) = c_b24.Checked
        End If
        ' A save failure is shown to the user but not rethrown, so c_bt_ok_Click still closes with
        ' OK and the in-memory changes stay in set 1.
        Try
            g_dp.SalvaParametriGlobali(1, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, OmniaIS03.Direttori.titoloprog, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the Relazione values for mode ori into the slots of set 1 without changing the stored
    ''' mode. Example: in mode 0, ParCopia(1) keeps dest = 0, sets the mode to 1 while reading the
    ''' Relazione members, writes them to the slots, then restores mode 0, so ParLeggi shows the
    ''' copied values as editable.
    ''' </summary>
    Private Sub ParCopia(ByVal ori As Integer)
        ' Values outside 0 to 2 do nothing.
        If ori < 0 Then Exit Sub
        If ori > 2 Then Exit Sub
        ' Source 0 is read with the mode set to -1; the reset button uses this path.
        If ori = 0 Then ori = -1
        Dim dest As Integer = g_dp.ParGlo(1).ParInteger(0)
        g_dp.ParGlo(1).ParInteger(0) = ori
        g_dp.ParGlo(1).ParInteger(4) = Relazione.rel_par_i4_
        g_dp.ParGlo(1).ParDouble(0) = Relazione.rel_par_d0_
        g_dp.ParGlo(1).ParDouble(1) = Relazione.rel_par_d1_
        g_dp.ParGlo(1).ParInteger(1) = Relazione.rel_par_i1_
        g_dp.ParGlo(1).ParInteger(2) = Relazione.rel_par_i2_
        g_dp.ParGlo(1).ParInteger(3) = Relazione.rel_par_i3_
        g_dp.ParGlo(1).ParBoolean(0) = Relazione.rel_par_b3_
        g_dp.ParGlo(1).ParBoolean(1) = Relazione.rel_par_b4_
        g_dp.ParGlo(1).ParBoolean(2) = Relazione.rel_par_b5_
        g_dp.ParGlo(1).ParBoolean(3) = Relazione.rel_par_b6_
        g_dp.ParGlo(1).ParBoolean(4) = Relazione.rel_par_b7_
        g_dp.ParGlo(1).ParBoolean(5) = Relazione.rel_par_b8_
        g_dp.ParGlo(1).ParBoolean(6) = Relazione.rel_par_b9_
        g_dp.ParGlo(1).ParBoolean(7) = Relazione.rel_par_b10_
        g_dp.ParGlo(1).ParBoolean(8) = Relazione.rel_par_b11_
        g_dp.ParGlo(1).ParBoolean(9) = Relazione.rel_par_b12_
        g_dp.ParGlo(1).ParBoolean(10) = Relazione.rel_par_b13_
        g_dp.ParGlo(1).ParBoolean(11) = Relazione.rel_par_b14_
        g_dp.ParGlo(1).ParBoolean(12) = Relazione.rel_par_b15_
        g_dp.ParGlo(1).ParBoolean(13) = Relazione.rel_par_b16_
        g_dp.ParGlo(1).ParBoolean(14) = Relazione.rel_par_b17_
        g_dp.ParGlo(1).ParDouble(2) = Relazione.rel_par_d2_
        g_dp.ParGlo(1).ParDouble(3) = Relazione.rel_par_d3_
        g_dp.ParGlo(1).ParBoolean(15) = Relazione.rel_par_b18_
        g_dp.ParGlo(1).ParBoolean(16) = Relazione.rel_par_b19_
        g_dp.ParGlo(1).ParBoolean(17) = Relazione.rel_par_b20_
        g_dp.ParGlo(1).ParBoolean(18) = Relazione.rel_par_b21_
        g_dp.ParGlo(1).ParBoolean(19) = Relazione.rel_par_b22_
        g_dp.ParGlo(1).ParBoolean(20) = Relazione.rel_par_b23_
        g_dp.ParGlo(1).ParBoolean(21) = Relazione.rel_par_b24_
        ' Restoring dest keeps the copy from switching the mode; without it, set 1 would stay at
        ' ori.
        g_dp.ParGlo(1).ParInteger(0) = dest
    End Sub

    Private Sub c_i0_0_reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_i0_0_reset.Click
        ' The flag blocks the CheckedChanged handlers while ParLeggi sets the radios again.
        m_DisattivaEvento = True
        ParCopia(0)
        ParLeggi()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_i0_1_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_i0_1_copia.Click
        m_DisattivaEvento = True
        ParCopia(1)
        ParLeggi()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_i0_2_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_i0_2_copia.Click
        m_DisattivaEvento = True
        ParCopia(2)
        ParLeggi()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_i0_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_i0_0.CheckedChanged
        ' Ignored while the flag is set, so radio changes made by ParLeggi do not loop back into
        ' this handler.
        If m_DisattivaEvento Then Exit Sub
        ' The mode is written to set 1 at once, before OK, so ParLeggi can show the values for it;
        ' cancel undoes this through m_p1.
        g_dp.ParGlo(1).ParInteger(0) = 0
        m_DisattivaEvento = True
        ParLeggi()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_i0_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_i0_1.CheckedChanged
        If m_DisattivaEvento Then Exit Sub
        g_dp.ParGlo(1).ParInteger(0) = 1
        m_DisattivaEvento = True
        ParLeggi()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_i0_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_i0_2.CheckedChanged
        If m_DisattivaEvento Then Exit Sub
        g_dp.ParGlo(1).ParInteger(0) = 2
        m_DisattivaEvento = True
        ParLeggi()
        m_DisattivaEvento = False
    End Sub

    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        ' ParScrivi runs before DialogResult is set to OK, so FormClosing skips restoring the
        ' snapshot.
        ParScrivi()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        ' Restores the snapshot; FormClosing would do the same, since the result is not OK.
        g_dp.ParGlo(1).Copia(m_p1)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DlgOpzioniRelazione_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Covers the title bar close and any other close without OK, undoing mode changes and
        ' copies made while the dialog was open.
        If Me.DialogResult <> DialogResult.OK Then
            g_dp.ParGlo(1).Copia(m_p1)
        End If
    End Sub
End Class
