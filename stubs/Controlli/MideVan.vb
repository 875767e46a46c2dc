' Stand-in for the maker's library (MideVan): its variant of the numeric field, OmniaIS.CtrNumero with the
' MideVan names of the unit classes (stubs/App/MideVan.UMis.vb).
Namespace MideVan

    ''' <summary>Numeric field of the MideVan library: OmniaIS.CtrNumero, whose quantity and options the MideVan unit classes extend.</summary>
    Public Class CtrNumero
        Inherits OmniaIS.CtrNumero
    End Class

End Namespace
