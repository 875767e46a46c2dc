Imports MideVan

Partial Public Class DlgOpzioniCalcolo
    Inherits System.Windows.Forms.Form

    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        ' Cancel copies the saved parameters back over the global ones before closing.
        g_dp.ParGlo(2).Copia(m_p1)

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DlgOpzioniCalcolo_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The close box too: any close other than OK copies the saved parameters back.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then g_dp.ParGlo(2).Copia(m_p1)
    End Sub
End Class
