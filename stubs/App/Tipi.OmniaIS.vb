' Stand-in for the maker's library (OmniaIS): type declarations written from the program's callers.
Namespace OmniaIS
    Public Partial Class AppComandoFinestraMinicad
    End Class
    Public Partial Class AppComandoFinestraSegmentoMinicad
    End Class
    Public Partial Class AppComandoPuntoMinicad
    End Class
    Public Partial Class AppComandoSegmentoMinicad
    End Class
    Public Partial Class AppComandoTestoPuntoMinicad
    End Class
    Public Partial Class AppComandoTestoSegmentoMinicad
    End Class
End Namespace
