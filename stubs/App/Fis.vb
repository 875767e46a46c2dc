' Stand-in for the maker's library (OmniaIS): OmniaIS.Fis, the physical constants the program's
' calculations use (standard gravity).
Namespace OmniaIS
    Public Module Fis
        ''' <summary>Standard gravity, m/s2.</summary>
        Public Const gn As Double = 9.80665
    End Module
End Namespace
