' Stand-in for the maker's library: members that the program's classes override, implement or handle.
Namespace OmniaIS
Public Partial Class CtrGriStringhe
Public Event ISGriTextChanging(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriTextChangingEventArgs)
Public Event ISGriTextChanged(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriIndexEventArgs)
Public Event ISGriSelectedIndexChanged(ByVal sender As System.Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs)
Public Event ISGriPaste(ByVal sender As Object, ByVal e As OmniaIS.CtrGriStringhe.ISGriClipboardEventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class EstCtrImportaAzioniCsv
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrNumero
Public Event ISNumTextChanging(ByVal sender As Object, ByVal e As OmniaIS.CtrNumero.ISNumTextChangingEventArgs)
Public Event ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrPaloKs
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrPaloQb
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrPaloQs
Public Event ISDatoCambiato(ByVal sender As System.Object, ByVal e As System.EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrPaloRa
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrPaloTr
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrPanMappaImmagine
Public Event ISPanMouseClick(ByVal sender As Object, ByVal e As CtrPanMappaImmagine.ISPanMouseClickEventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrTipoTerreno
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
End Namespace
