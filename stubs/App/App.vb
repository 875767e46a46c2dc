' Stand-in for the maker's library (OmniaIS): application-level types (protection level, generator of
' the default options of a category).
Namespace OmniaIS

    Public NotInheritable Class App
        Private Sub New()
        End Sub

        ''' <summary>Builds the default options of the category named nomcat (Nothing if unknown).</summary>
        Public Delegate Function GeneraParametriDefault(ByVal nomcat As String) As PrmParametri
    End Class

    Public NotInheritable Class Est
        Private Sub New()
        End Sub

        ''' <summary>How the program is protected. Without a key the program runs as a demo.</summary>
        Public Enum LivelloProtezione
            Nessuna = 0
        End Enum
    End Class

End Namespace
