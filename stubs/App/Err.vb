' Stand-in for the maker's library (OmniaIS): error levels, error listeners and the "waste bin"
' listener that keeps errors without showing them.
Namespace OmniaIS

    ''' <summary>Receives the errors found by a procedure.</summary>
    Public Interface IErrAscoltatore
        Sub Errore(ByVal testo As String, ByVal livello As Err.LivelloErrore)
    End Interface

    ''' <summary>Error listener handed to the calculation modules.</summary>
    Public Interface IErrAscoltatoreEsteso
        Inherits IErrAscoltatore
    End Interface

    Public NotInheritable Class Err
        Private Sub New()
        End Sub

        ''' <summary>Seriousness of an error, from a plain message to a fatal one.</summary>
        Public Enum LivelloErrore
            Messaggio = 0
            Modello = 1
            Errore = 2
            bloccante_palificate = 3
            Fatale = 4
        End Enum

        ''' <summary>
        ''' A listener that shows nothing: the errors are only counted and the last one kept, for
        ''' calculations whose errors the caller does not want to see.
        ''' </summary>
        Public Shared ReadOnly Property PattumieraErroriEsteso As IErrAscoltatoreEsteso
            Get
                Return New ErrPattumiera()
            End Get
        End Property
    End Class

    ''' <summary>Listener that collects errors silently.</summary>
    Public Class ErrPattumiera
        Implements IErrAscoltatoreEsteso

        Public Property NumeroErrori As Integer
        Public Property UltimoErrore As String = String.Empty
        Public Property LivelloMassimo As Err.LivelloErrore = Err.LivelloErrore.Messaggio

        Public Sub Errore(ByVal testo As String, ByVal livello As Err.LivelloErrore) Implements IErrAscoltatore.Errore
            NumeroErrori += 1
            UltimoErrore = testo
            If livello > LivelloMassimo Then LivelloMassimo = livello
        End Sub
    End Class

    Public NotInheritable Class Msg
        Private Sub New()
        End Sub

        ''' <summary>Kind of a progress message (how it is shown in the execution window).</summary>
        Public Enum TipoMessaggio
            Info = 0
            Info1 = 1
            Informazione = 2
            Azione = 3
            Avviso = 4
            ContinuaSenzaRisposta = 5
            Errore = 6
            AnomaliaGrave = 7
        End Enum
    End Class

    ''' <summary>Receives the progress messages of a long procedure.</summary>
    Public Interface IMsgAscoltatore
        Sub Messaggio(ByVal testo As String, Optional ByVal tipo As Msg.TipoMessaggio = Msg.TipoMessaggio.Info)
    End Interface

    ''' <summary>What a long procedure gets to report progress and errors.</summary>
    Public Interface IMsgEsecuzione
        ReadOnly Property MsgAscoltatore As IMsgAscoltatore
        ReadOnly Property ErrAscoltatore As IErrAscoltatore
        ReadOnly Property ErrAscoltatoreEsteso As IErrAscoltatoreEsteso
    End Interface

    ''' <summary>
    ''' Error listener that shows each error in a message box (icon by level). Also a component, so
    ''' that a form may hold one.
    ''' </summary>
    Public Class AppMsgMessageBox
        Inherits System.ComponentModel.Component
        Implements IErrAscoltatoreEsteso

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub Errore(ByVal testo As String, ByVal livello As Err.LivelloErrore) Implements IErrAscoltatore.Errore
            Dim ico As MessageBoxIcon
            Select Case livello
                Case Err.LivelloErrore.Messaggio : ico = MessageBoxIcon.Information
                Case Err.LivelloErrore.Modello : ico = MessageBoxIcon.Warning
                Case Else : ico = MessageBoxIcon.Error
            End Select
            MessageBox.Show(testo, OmniaIS03.Direttori.titoloprog, MessageBoxButtons.OK, ico)
        End Sub
    End Class

End Namespace
