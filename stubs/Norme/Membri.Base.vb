' Stand-in for the maker's library: members that the program's classes override, implement or handle.
Namespace OmniaIS
Public Partial Class CtrNorNTC14gen08MatCls
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrNorNTC14gen08MatBar
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrNorNTC14gen08MatAcc
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrNorNTC17gen18MatCls
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrNorNTC17gen18MatBar
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
End Namespace
Namespace OmniaIS
Public Partial Class CtrNorNTC17gen18MatAcc
Public Event ISDatoCambiato(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
End Namespace
