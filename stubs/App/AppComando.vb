' Stand-in for the maker's library (OmniaIS.AppComando, AppComandoImmediato, AppComandoTesto,
' IAppCmdInformazioni, IAppInfoComandi): the base of every command run by AppCodaComandi.
' A command asks for input (Richiesta), takes typed text or CAD mouse data through the Dati* hooks,
' says when it has all it needs (EsitoDati.Completi), is then executed (OnEsegui, whose non-empty
' result is a message for the user), and may repeat, be suspended by another command, resumed,
' closed or cancelled. Commands that take points or windows on a CtrMiniCad derive from this base
' and override DatiMouseClick / DatiMouseMove.
Namespace OmniaIS

    ''' <summary>What a command is told about the queue it runs in.</summary>
    Public Interface IAppInfoComandi
        ReadOnly Property Coda As AppCodaComandi
    End Interface

    ''' <summary>What a command is told when it must decide about suspending or being suspended.</summary>
    Public Interface IAppCmdInformazioni
        Inherits IAppInfoComandi
        ''' <summary>The other command: the one that would be suspended, or the one that would suspend.</summary>
        ReadOnly Property Comando As AppComando
    End Interface

    Public MustInherit Class AppComando

        Public Enum StatoComando
            Nuovo
            Attivo
            Sospeso
            Concluso
            Annullato
        End Enum

        ''' <summary>What a command did with the data handed to it.</summary>
        Public Enum EsitoDati
            ''' <summary>Not for this command (nothing changes).</summary>
            Ignorati
            ''' <summary>Taken; the command asks for more.</summary>
            Accettati
            ''' <summary>Taken; the command has all it needs and is executed now.</summary>
            Completi
            ''' <summary>Not valid; the request is repeated.</summary>
            Rifiutati
        End Enum

        Private m_stato As StatoComando = StatoComando.Nuovo
        Private m_nese As Integer
        Private ReadOnly m_ripeti As Boolean
        Private m_coda As AppCodaComandi

        ''' <param name="ripeti">True when the command starts over after each execution until it is closed.</param>
        Protected Sub New(Optional ByVal ripeti As Boolean = False)
            m_ripeti = ripeti
        End Sub

        Public MustOverride ReadOnly Property Nome As String

        ''' <summary>Does the work; returns String.Empty, or a message for the user.</summary>
        Protected MustOverride Function OnEsegui() As String

        ''' <summary>Whether this command, when started, may suspend the active one (else the active one is closed first).</summary>
        Public Overridable Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
            Return True
        End Function

        ''' <summary>Whether this command may wait, suspended, while another one runs.</summary>
        Public Overridable Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
            Return False
        End Function

        ''' <summary>What the command asks the user now.</summary>
        Public Overridable ReadOnly Property Richiesta As String
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>True for commands that need no input and run as soon as they are started.</summary>
        Protected Friend Overridable ReadOnly Property EseguiSubito As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property NumeroEsecuzioni As Integer
            Get
                Return m_nese
            End Get
        End Property

        Public ReadOnly Property Ripeti As Boolean
            Get
                Return m_ripeti
            End Get
        End Property

        Public ReadOnly Property Stato As StatoComando
            Get
                Return m_stato
            End Get
        End Property

        ''' <summary>The queue the command runs in (Nothing before it is started).</summary>
        Public ReadOnly Property Coda As AppCodaComandi
            Get
                Return m_coda
            End Get
        End Property

        ' ---- input hooks (called by the queue) ----

        Protected Friend Overridable Function DatiTesto(ByVal testo As String, ByVal info As IAppInfoComandi) As EsitoDati
            Return EsitoDati.Ignorati
        End Function

        Protected Friend Overridable Function DatiMouseClick(ByVal sender As Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs) As EsitoDati
            Return EsitoDati.Ignorati
        End Function

        Protected Friend Overridable Sub DatiMouseMove(ByVal sender As Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs)
        End Sub

        ' ---- life-cycle hooks ----

        ''' <summary>Input starts (again): called at start and after each execution of a repeating command.</summary>
        Protected Overridable Sub OnInizia()
        End Sub

        Protected Overridable Sub OnSospendi()
        End Sub

        Protected Overridable Sub OnRiprendi()
        End Sub

        ''' <summary>The command leaves the queue, closed normally or cancelled.</summary>
        Protected Overridable Sub OnTermina(ByVal annullato As Boolean)
        End Sub

        ''' <summary>Splits typed text at commas (or semicolons), trimming each part.</summary>
        Protected Shared Function SeparaTesto(ByVal testo As String) As String()
            If String.IsNullOrEmpty(testo) Then Return New String() {}
            Return testo.Split({","c, ";"c}).Select(Function(s) s.Trim()).ToArray()
        End Function

        ' ---- used by the queue ----

        Friend Sub Inizia(ByVal coda As AppCodaComandi)
            m_coda = coda
            m_stato = StatoComando.Attivo
            OnInizia()
        End Sub

        Friend Function Esegui() As String
            Dim msg As String = OnEsegui()
            m_nese += 1
            Return If(msg, String.Empty)
        End Function

        Friend Sub Ricomincia()
            OnInizia()
        End Sub

        Friend Sub Sospendi()
            m_stato = StatoComando.Sospeso
            OnSospendi()
        End Sub

        Friend Sub Riprendi()
            m_stato = StatoComando.Attivo
            OnRiprendi()
        End Sub

        Friend Sub Termina(ByVal annullato As Boolean)
            m_stato = If(annullato, StatoComando.Annullato, StatoComando.Concluso)
            OnTermina(annullato)
        End Sub

    End Class

    ''' <summary>A command that needs no input: it runs as soon as it is started, once.</summary>
    Public MustInherit Class AppComandoImmediato
        Inherits AppComando

        Protected Sub New()
            MyBase.New(False)
        End Sub

        Protected Friend Overrides ReadOnly Property EseguiSubito As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    ''' <summary>A command that asks for one line of text (values separated by commas) and then runs.</summary>
    Public MustInherit Class AppComandoTesto
        Inherits AppComando

        Protected Sub New(ByVal ripeti As Boolean)
            MyBase.New(ripeti)
        End Sub

        ''' <summary>The prompt for the text.</summary>
        Protected MustOverride ReadOnly Property RichiestaTesto As String

        ''' <summary>Checks and takes the typed text: whole (trimmed) and split at commas.</summary>
        Protected MustOverride Function VerificaTesto(ByVal txtint As String, ByVal txtsep() As String, ByVal info As IAppInfoComandi) As Boolean

        Public Overrides ReadOnly Property Richiesta As String
            Get
                Return RichiestaTesto
            End Get
        End Property

        Protected Friend Overrides Function DatiTesto(ByVal testo As String, ByVal info As IAppInfoComandi) As EsitoDati
            Dim t As String = If(testo, String.Empty).Trim()
            If VerificaTesto(t, SeparaTesto(t), info) Then Return EsitoDati.Completi
            Return EsitoDati.Rifiutati
        End Function
    End Class

End Namespace
