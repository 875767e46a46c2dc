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
    Public Partial Class AppMsgMessageBox
    End Class
    Public Partial Class EstDatiProgramma
    End Class
    Public Partial Interface IErrAscoltatore
    End Interface
    Public Partial Interface IErrAscoltatoreEsteso
    End Interface
    Public Partial Interface IMsgEsecuzione
    End Interface
    Public Partial Class PrmParametri
    End Class
    Public Partial Class Risorse
        Public Enum NomeImmagine
            Nessuna
        End Enum
    End Class
End Namespace
