' Stand-in for the maker's library (OmniaIS): type declarations written from the program's callers.
Namespace OmniaIS
    Public Partial Class Fs3Modello
    End Class
    Public Partial Class ProGeo
        Public Partial Class ModCedoGran
        End Class
        Public Partial Class ModIperFond
        End Class
    End Class
End Namespace
