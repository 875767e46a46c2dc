' Stand-in for the maker's library (OmniaIS): type declarations written from the program's callers.
Namespace OmniaIS
    Public Partial Interface IRelInsElementi
    End Interface
    Public Partial Class RelETabella
    End Class
    Public Partial Class RelRelazione
    End Class
    Public Partial Class RelTabRiga
    End Class
End Namespace
