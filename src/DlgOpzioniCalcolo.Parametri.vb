' Lets the user edit the calculation options held in global parameter set 2 of g_dp through the
' form's controls. The constructor clones the set into m_p1 and fills the controls with ParLeggi.
' OK runs ParScrivi, which writes each control back to the same Double or Boolean slot, saves the
' set and closes the form with DialogResult OK. The reset button calls Reimposta on the live set
' and reloads the controls. Five ISNumTextChanging handlers hold the bounded numeric fields to
' fixed inclusive ranges. ParLeggi and ParScrivi must map each control to the same index, or a
' value drifts into another slot after OK.
Partial Public Class DlgOpzioniCalcolo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True, so it is already True for the whole first ParLeggi call, and it is cleared only
    ''' once the constructor has filled the controls.
    ''' </summary>
    Private m_DisattivaEvento As Boolean = True
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' The clone is taken before ParLeggi runs, so m_p1 is built from set 2 as it stood when
        ' the dialog opened, before any reset or OK write.
        m_p1 = g_dp.ParGlo(2).Clone
        ParLeggi()
        m_DisattivaEvento = False
    End Sub
    ''' <summary>
    ''' Copies each slot of set 2 into its control: NumValore for the bounded number fields, Value
    ''' for the others and Checked for ParBoolean flags. Slots are not in form order. In each
    ''' sdb/sds group of five, controls 0..3 use consecutive slots and control 4 uses a slot from
    ''' 29..34. For example, c_sdbin0..3 read slots 4..7 and c_sdbin4 reads slot 29.
    ''' </summary>
    Private Sub ParLeggi()
        c_dzmax_por.NumValore = g_dp.ParGlo(2).ParDouble(0)
        c_dzmax_solnot.NumValore = g_dp.ParGlo(2).ParDouble(28)
        c_dzmax_solreg.NumValore = g_dp.ParGlo(2).ParDouble(41)
        c_ndiam_tranot.NumValore = g_dp.ParGlo(2).ParDouble(42)

        c_qscit.Value = g_dp.ParGlo(2).ParDouble(1)
        c_qdnds.Value = g_dp.ParGlo(2).ParDouble(2)
        c_qdndi.Value = g_dp.ParGlo(2).ParDouble(3)
        c_ndisiaac.Value = g_dp.ParGlo(2).ParDouble(36)
        c_ndisiaat.Value = g_dp.ParGlo(2).ParDouble(40)
        c_qaacnds.Value = g_dp.ParGlo(2).ParDouble(38)
        c_qaacndi.Value = g_dp.ParGlo(2).ParDouble(39)
        c_nddppipb.Value = g_dp.ParGlo(2).ParDouble(37)

        c_app.Checked = g_dp.ParGlo(2).ParBoolean(0)
        c_apf.Checked = g_dp.ParGlo(2).ParBoolean(1)
        c_lidiin.Checked = g_dp.ParGlo(2).ParBoolean(3)
        c_lidiin_nd.Value = g_dp.ParGlo(2).ParDouble(43)
        c_ufcsle.Checked = g_dp.ParGlo(2).ParBoolean(4)
        c_ver_cadt.NumValore = g_dp.ParGlo(2).ParDouble(35)
        c_ver_cedslu.Checked = g_dp.ParGlo(2).ParBoolean(2)
        c_ver_cedsler.Checked = g_dp.ParGlo(2).ParBoolean(5)

        c_sdbin0.Value = g_dp.ParGlo(2).ParDouble(4)
        c_sdbin1.Value = g_dp.ParGlo(2).ParDouble(5)
        c_sdbin2.Value = g_dp.ParGlo(2).ParDouble(6)
        c_sdbin3.Value = g_dp.ParGlo(2).ParDouble(7)
        c_sdbin4.Value = g_dp.ParGlo(2).ParDouble(29)
        c_sdbic0.Value = g_dp.ParGlo(2).ParDouble(8)
        c_sdbic1.Value = g_dp.ParGlo(2).ParDouble(9)
        c_sdbic2.Value = g_dp.ParGlo(2).ParDouble(10)
        c_sdbic3.Value = g_dp.ParGlo(2).ParDouble(11)
        c_sdbic4.Value = g_dp.ParGlo(2).ParDouble(30)
        c_sdbir0.Value = g_dp.ParGlo(2).ParDouble(12)
        c_sdbir1.Value = g_dp.ParGlo(2).ParDouble(13)
        c_sdbir2.Value = g_dp.ParGlo(2).ParDouble(14)
        c_sdbir3.Value = g_dp.ParGlo(2).ParDouble(15)
        c_sdbir4.Value = g_dp.ParGlo(2).ParDouble(31)

        c_sdsin0.Value = g_dp.ParGlo(2).ParDouble(16)
        c_sdsin1.Value = g_dp.ParGlo(2).ParDouble(17)
        c_sdsin2.Value = g_dp.ParGlo(2).ParDouble(18)
        c_sdsin3.Value = g_dp.ParGlo(2).ParDouble(19)
        c_sdsin4.Value = g_dp.ParGlo(2).ParDouble(32)
        c_sdsic0.Value = g_dp.ParGlo(2).ParDouble(20)
        c_sdsic1.Value = g_dp.ParGlo(2).ParDouble(21)
        c_sdsic2.Value = g_dp.ParGlo(2).ParDouble(22)
        c_sdsic3.Value = g_dp.ParGlo(2).ParDouble(23)
        c_sdsic4.Value = g_dp.ParGlo(2).ParDouble(33)
        c_sdsir0.Value = g_dp.ParGlo(2).ParDouble(24)
        c_sdsir1.Value = g_dp.ParGlo(2).ParDouble(25)
        c_sdsir2.Value = g_dp.ParGlo(2).ParDouble(26)
        c_sdsir3.Value = g_dp.ParGlo(2).ParDouble(27)
        c_sdsir4.Value = g_dp.ParGlo(2).ParDouble(34)
    End Sub
    ''' <summary>
    ''' Mirror of ParLeggi. Every index here must match the one ParLeggi reads for the same control;
    ''' otherwise a value would land in another slot on every OK and come back in the wrong field on
    ''' the next open.
    ''' </summary>
    Private Sub ParScrivi()
        g_dp.ParGlo(2).ParDouble(0) = c_dzmax_por.NumValore
        g_dp.ParGlo(2).ParDouble(28) = c_dzmax_solnot.NumValore
        g_dp.ParGlo(2).ParDouble(41) = c_dzmax_solreg.NumValore
        g_dp.ParGlo(2).ParDouble(42) = c_ndiam_tranot.NumValore
        g_dp.ParGlo(2).ParDouble(1) = c_qscit.Value
        g_dp.ParGlo(2).ParDouble(2) = c_qdnds.Value
        g_dp.ParGlo(2).ParDouble(3) = c_qdndi.Value
        g_dp.ParGlo(2).ParDouble(36) = c_ndisiaac.Value
        g_dp.ParGlo(2).ParDouble(40) = c_ndisiaat.Value

        g_dp.ParGlo(2).ParDouble(38) = c_qaacnds.Value
        g_dp.ParGlo(2).ParDouble(39) = c_qaacndi.Value
        g_dp.ParGlo(2).ParDouble(37) = c_nddppipb.Value

        g_dp.ParGlo(2).ParBoolean(0) = c_app.Checked
        g_dp.ParGlo(2).ParBoolean(1) = c_apf.Checked
        g_dp.ParGlo(2).ParBoolean(3) = c_lidiin.Checked
        g_dp.ParGlo(2).ParDouble(43) = c_lidiin_nd.Value
        g_dp.ParGlo(2).ParBoolean(4) = c_ufcsle.Checked
        g_dp.ParGlo(2).ParDouble(35) = c_ver_cadt.NumValore
        g_dp.ParGlo(2).ParBoolean(2) = c_ver_cedslu.Checked
        g_dp.ParGlo(2).ParBoolean(5) = c_ver_cedsler.Checked

        g_dp.ParGlo(2).ParDouble(4) = c_sdbin0.Value
        g_dp.ParGlo(2).ParDouble(5) = c_sdbin1.Value
        g_dp.ParGlo(2).ParDouble(6) = c_sdbin2.Value
        g_dp.ParGlo(2).ParDouble(7) = c_sdbin3.Value
        g_dp.ParGlo(2).ParDouble(29) = c_sdbin4.Value

        g_dp.ParGlo(2).ParDouble(8) = c_sdbic0.Value
        g_dp.ParGlo(2).ParDouble(9) = c_sdbic1.Value
        g_dp.ParGlo(2).ParDouble(10) = c_sdbic2.Value
        g_dp.ParGlo(2).ParDouble(11) = c_sdbic3.Value
        g_dp.ParGlo(2).ParDouble(30) = c_sdbic4.Value

        g_dp.ParGlo(2).ParDouble(12) = c_sdbir0.Value
        g_dp.ParGlo(2).ParDouble(13) = c_sdbir1.Value
        g_dp.ParGlo(2).ParDouble(14) = c_sdbir2.Value
        g_dp.ParGlo(2).ParDouble(15) = c_sdbir3.Value
        g_dp.ParGlo(2).ParDouble(31) = c_sdbir4.Value


        g_dp.ParGlo(2).ParDouble(16) = c_sdsin0.Value
        g_dp.ParGlo(2).ParDouble(17) = c_sdsin1.Value
        g_dp.ParGlo(2).ParDouble(18) = c_sdsin2.Value
        g_dp.ParGlo(2).ParDouble(19) = c_sdsin3.Value
        g_dp.ParGlo(2).ParDouble(32) = c_sdsin4.Value

        g_dp.ParGlo(2).ParDouble(20) = c_sdsic0.Value
        g_dp.ParGlo(2).ParDouble(21) = c_sdsic1.Value
        g_dp.ParGlo(2).ParDouble(22) = c_sdsic2.Value
        g_dp.ParGlo(2).ParDouble(23) = c_sdsic3.Value
        g_dp.ParGlo(2).ParDouble(33) = c_sdsic4.Value

        g_dp.ParGlo(2).ParDouble(24) = c_sdsir0.Value
        g_dp.ParGlo(2).ParDouble(25) = c_sdsir1.Value
        g_dp.ParGlo(2).ParDouble(26) = c_sdsir2.Value
        g_dp.ParGlo(2).ParDouble(27) = c_sdsir3.Value
        g_dp.ParGlo(2).ParDouble(34) = c_sdsir4.Value

        ' Runs only after all slots are assigned, so the in-memory set 2 already holds the new
        ' values. A save error is shown and swallowed, so ParScrivi returns normally and the
        ' caller still closes with OK even when nothing was written.
        Try
            g_dp.SalvaParametriGlobali(2, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, OmniaIS03.Direttori.titoloprog, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    ''' <summary>
    ''' Inclusive range 1 to 50 for c_dzmax_por: 1 and 50 pass, while 0.5 or 51 leave
    ''' ConsentiModifica False.
    ''' </summary>
    Private Sub c_dzmax_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_dzmax_por.ISNumTextChanging
        If e.ValoreNuovo < 1 OrElse e.ValoreNuovo > 50 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    ''' <summary>
    ''' Inclusive range 5 to 50, so a value of 4 is refused here although c_dzmax_por accepts it.
    ''' </summary>
    Private Sub c_dzmax_solnot_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_dzmax_solnot.ISNumTextChanging
        If e.ValoreNuovo < 5 OrElse e.ValoreNuovo > 50 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub
    ''' <summary>
    ''' Inclusive range 25 to 100: 25 passes and 24.9 is refused.
    ''' </summary>
    Private Sub c_dzmax_solreg_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_dzmax_solreg.ISNumTextChanging
        If e.ValoreNuovo < 25 OrElse e.ValoreNuovo > 100 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    ''' <summary>
    ''' Inclusive range 1 to 10, so 0 and 11 are refused.
    ''' </summary>
    Private Sub c_ndiam_tranot_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_ndiam_tranot.ISNumTextChanging
        If e.ValoreNuovo < 1 OrElse e.ValoreNuovo > 10 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    ''' <summary>
    ''' Inclusive range 0 to 25. Unlike the other bounded fields, zero is accepted here.
    ''' </summary>
    Private Sub c_ver_cadt_ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs) Handles c_ver_cadt.ISNumTextChanging
        If e.ValoreNuovo < 0 OrElse e.ValoreNuovo > 25 Then
            e.ConsentiModifica = False
        Else
            e.ConsentiModifica = True
        End If
    End Sub

    ''' <summary>
    ''' Reimposta acts on g_dp.ParGlo(2) itself, not on a copy. Nothing is saved until OK, and any
    ''' close other than OK puts the saved parameters back. ParLeggi then runs
    ''' with m_DisattivaEvento already False, unlike the load in the constructor.
    ''' </summary>
    Private Sub c_bt_re_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_bt_re.Click
        g_dp.ParGlo(2).Reimposta()
        ParLeggi()
    End Sub
    ''' <summary>
    ''' ParScrivi runs before DialogResult is set, so the controls are read while the form is still
    ''' open. Because ParScrivi catches save failures, the dialog reports OK even when saving
    ''' failed.
    ''' </summary>
    Private Sub c_bt_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_bt_ok.Click
        ParScrivi()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
