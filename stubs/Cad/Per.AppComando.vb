' Stand-in for the maker's library (OmniaIS.AppComando): the minimal base of a command that the command
' queue (AppCodaComandi, App part) runs. Written here until the App part supplies it. The queue starts a
' command, feeds it mouse clicks/moves and typed text, runs Esegui when Pronto, then either ends it or,
' when Ripetuto, calls Ricomincia and keeps it waiting for new input; Termina is called when it ends.
Namespace OmniaIS
    Partial Public Class AppComando
        Private m_nes As Integer

        Public Overridable ReadOnly Property Nome As String
            Get
                Return Me.GetType().Name
            End Get
        End Property

        ' Does the job; returns a message for the user (empty when all went well).
        Protected Overridable Function OnEsegui() As String
            Return String.Empty
        End Function

        Public Overridable Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
            Return True
        End Function

        Public Overridable Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
            Return True
        End Function

        ' How many times the command has run so far.
        Protected ReadOnly Property NumeroEsecuzioni As Integer
            Get
                Return m_nes
            End Get
        End Property

        Public Function Esegui() As String
            Dim r As String = OnEsegui()
            m_nes += 1
            Return r
        End Function

        ' True when the command has all it needs to run (a command that needs nothing runs at once).
        Public Overridable ReadOnly Property Pronto As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overridable ReadOnly Property Ripetuto As Boolean
            Get
                Return False
            End Get
        End Property

        ' What the command asks the user for next.
        Public Overridable ReadOnly Property Richiesta As String
            Get
                Return String.Empty
            End Get
        End Property

        Public Overridable Sub DatiCadMouseClick(ByVal sender As Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs)
        End Sub

        Public Overridable Sub DatiCadMouseMove(ByVal sender As Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs)
        End Sub

        ' Typed text; False when the command does not accept it.
        Public Overridable Function DatiTesto(ByVal txt As String, ByVal info As IAppInfoComandi) As Boolean
            Return False
        End Function

        Public Overridable Sub Ricomincia()
        End Sub

        Public Overridable Sub Termina()
        End Sub
    End Class
End Namespace
