' Stand-in for the maker's library (MideVan): the numeric field, a variant of OmniaIS.CtrNumero.
Namespace MideVan
    Public Partial Class CtrNumero
        Inherits OmniaIS.CtrNumero
    End Class
End Namespace
