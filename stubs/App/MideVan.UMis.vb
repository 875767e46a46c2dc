' Stand-in for the maker's library (MideVan.UMis, MideVan.UMisGrandezza): the MideVan names of the
' OmniaIS units types, used by MideVan numeric fields; they add nothing to them.
Namespace MideVan

    Public Class UMis
        Inherits OmniaIS.UMis
    End Class

    Public Class UMisGrandezza
        Inherits OmniaIS.UMisGrandezza
        Public Sub New(ByVal nome As String, ByVal dimensione As OmniaIS.UMis.Dimensione, Optional ByVal tipo As OmniaIS.UMis.TipoDimensione = OmniaIS.UMis.TipoDimensione.Generico, Optional ByVal fattore As Double = 1.0)
            MyBase.New(nome, dimensione, tipo, fattore)
        End Sub
    End Class

End Namespace
