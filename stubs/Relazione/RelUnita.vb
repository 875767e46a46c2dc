' Stand-in for the maker's library (OmniaIS): writes values and unit symbols into report text through the
' program's unit conventions (UMisConvenzioni). The calls are late-bound so that this part does not depend
' on how the units part declares its option classes.
Namespace OmniaIS

    Friend NotInheritable Class RelUnita

        Private Shared Function Semplice(ByVal v As Double) As String
            If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Return "-"
            Return v.ToString("0.###")
        End Function

        ''' <summary>"[symbol]" of a quantity kind; an OpzTesto passes its symbol options.</summary>
        Friend Shared Function Simbolo(ByVal tipologia As Object, ByVal umcon As Object, ByVal opz As Object) As String
            If umcon Is Nothing Then Return ""
            Dim s As String = ""
            Try
                If opz IsNot Nothing AndAlso TypeName(opz) = "OpzTesto" Then opz = opz.OpzioniSimbolo
                If opz Is Nothing Then s = umcon.TestoSimbolo(tipologia) Else s = umcon.TestoSimbolo(tipologia, opz)
            Catch ex As Exception
                Return ""
            End Try
            Return Parentesi(s)
        End Function

        Private Shared Function Parentesi(ByVal s As String) As String
            s = If(s, "").Trim()
            If s.Length = 0 Then Return ""
            If s.StartsWith("[") OrElse s.StartsWith("(") Then Return " " & s
            Return " [" & s & "]"
        End Function

        ''' <summary>A value in the conventions' unit: number only (OpzTestoNumero) or with unit (OpzTesto).</summary>
        Friend Shared Function Numero(ByVal v As Double, ByVal tipologia As Object, ByVal umcon As Object, ByVal opz As Object) As String
            If umcon Is Nothing Then Return Semplice(v)
            Try
                If opz IsNot Nothing AndAlso TypeName(opz) = "OpzTesto" Then Return umcon.TestoMisura(v, tipologia, opz)
                If opz Is Nothing Then Return umcon.TestoNumero(v, tipologia)
                Return umcon.TestoNumero(v, tipologia, opz)
            Catch ex As Exception
                Return Semplice(v)
            End Try
        End Function

        ''' <summary>SI symbol of a physical quantity (UMisGrandezza member).</summary>
        Friend Shared Function SimboloSI(ByVal grandezza As Object) As String
            Dim n As String = If(grandezza Is Nothing, "", grandezza.ToString())
            Select Case n
                Case "AngoloPiano" : Return " [°]"
                Case "Velocita" : Return " [m/s]"
                Case "Lunghezza" : Return " [m]"
                Case "Forza" : Return " [N]"
                Case "Pressione", "Tensione" : Return " [Pa]"
                Case "Tempo" : Return " [s]"
                Case "Massa" : Return " [kg]"
                Case "Area" : Return " [m²]"
                Case "Volume" : Return " [m³]"
                Case "Accelerazione" : Return " [m/s²]"
                Case "Momento" : Return " [N·m]"
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>An internal value of a physical quantity (UMisGrandezza member) in the unit of a system (SI).</summary>
        Friend Shared Function NumeroSI(ByVal v As Double, ByVal grandezza As Object, ByVal sistema As Object, ByVal opz As Object) As String
            Return grandezza.TestoNumero(v, sistema, opz)
        End Function
    End Class

End Namespace
