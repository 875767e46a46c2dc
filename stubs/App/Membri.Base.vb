' Stand-in for the maker's library: members that the program's classes override, implement or handle.
Namespace OmniaIS
Public Partial Class AppComandoFinestraMinicad
Public Overridable ReadOnly Property Nome As String
    Get
        Return Nothing
    End Get
End Property
Protected Overridable Function OnEsegui() As String
    Return Nothing
End Function
Public Overridable Function PuoSospendere(ByVal info As OmniaIS.IAppCmdInformazioni) As Boolean
    Return Nothing
End Function
Public Overridable Function PuoEssereSospeso(ByVal info As OmniaIS.IAppCmdInformazioni) As Boolean
    Return Nothing
End Function
End Class
End Namespace
Namespace OmniaIS
Public Partial Class AppComandoTestoPuntoMinicad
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
Public Overridable Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return Nothing
End Function
Public Overridable Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
    Return Nothing
End Function
Protected Overridable Function TrasformaPuntoDaMouse(ByVal p As G2dPunto) As G2dPunto
    Return Nothing
End Function
End Class
End Namespace
Namespace OmniaIS
Public Partial Class AppComandoTestoSegmentoMinicad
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
Public Overridable Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
    Return Nothing
End Function
Public Overridable Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
    Return Nothing
End Function
Protected Overridable Function TrasformaPuntoDaMouse(ByVal p As G2dPunto) As G2dPunto
    Return Nothing
End Function
End Class
End Namespace
Namespace OmniaIS
Public Partial Class AppComandoFinestraSegmentoMinicad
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
Public Overridable Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
    Return Nothing
End Function
Protected Overridable Function TrasformaPuntoDaMouse(ByVal p As G2dPunto) As G2dPunto
    Return Nothing
End Function
End Class
End Namespace
Namespace OmniaIS
Public Partial Class AppComandoPuntoMinicad
Public Overridable ReadOnly Property Nome() As String
    Get
        Return Nothing
    End Get
End Property
Protected Overridable Function OnEsegui() As String
    Return Nothing
End Function
End Class
End Namespace
Namespace OmniaIS
Public Partial Class AppComandoSegmentoMinicad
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
Public Overridable Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
    Return Nothing
End Function
Protected Overridable Function TrasformaPuntoDaMouse(ByVal p As G2dPunto) As G2dPunto
    Return Nothing
End Function
End Class
End Namespace
