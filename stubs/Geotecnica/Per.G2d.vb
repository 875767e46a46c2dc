' Stand-in for the maker's library: the shape enum of G2d that the foundation model stores.
' Owned by the geometry part; merge there.
Namespace OmniaIS
    Partial Public Class G2d
        Public Enum Forma
            Rettangolo = 0
            Cerchio
        End Enum
    End Class
End Namespace
