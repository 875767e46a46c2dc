' Stand-in for the maker's library p_leggi3D (reader of a 3D structural model: load cases, structure, constraints).
Namespace p_leggi3D
    Public Partial Class LegCas
    End Class
    Public Partial Class LegStr
    End Class
    Public Partial Class LegVin
    End Class
End Namespace
