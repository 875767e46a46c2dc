' Stand-in for the maker's library (p_calsez): type declarations written from the program's callers.
Namespace p_calsez
    Public Partial Class pfd_classePrincipale
        Public Partial Class PfdEc2
        End Class
    End Class
End Namespace
