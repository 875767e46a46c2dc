' Stand-in for the maker's library: members that the program's classes override, implement or handle.
Namespace OmniaIS
Public Partial Class AppComandoTesto
Public Overridable ReadOnly Property Nome() As String
    Get
        Return Nothing
    End Get
End Property
Protected Overridable ReadOnly Property RichiestaTesto() As String
    Get
        Return Nothing
    End Get
End Property
Protected Overridable Function VerificaTesto(ByVal txtint As String, ByVal txtsep() As String, ByVal info As IAppInfoComandi) As Boolean
    Return Nothing
End Function
Protected Overridable Function OnEsegui() As String
    Return Nothing
End Function
End Class
End Namespace
Namespace OmniaIS
Public Partial Class AppComandoImmediato
Public Overridable ReadOnly Property Nome() As String
    Get
        Return Nothing
    End Get
End Property
Protected Overridable Function OnEsegui() As String
    Return Nothing
End Function
Public Overridable Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return Nothing
End Function
End Class
End Namespace
Namespace OmniaIS
Public Partial Class AppCodaComandi
Public Event IsCmdRichiesta(ByVal sender As Object, ByVal e As OmniaIS.AppCodaComandi.AppRichiestaEventArgs)
Public Event IsCmdEseguito(ByVal sender As System.Object, ByVal e As OmniaIS.AppCodaComandi.AppComandoEventArgs)
End Class
End Namespace
