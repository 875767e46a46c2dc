' Stand-in for the maker's library (OmniaIS.AppCodaComandi): the command queue a form places with the
' Designer. It holds a stack of commands: the top one is active and gets the typed text (Enter in
' the input box), the CAD clicks and moves; the ones below are suspended and resume when it ends.
' It raises IsCmdRichiesta whenever the request shown to the user changes (empty title and text:
' no command) and IsCmdEseguito after each execution. Strumenti > Interrompi ultimo / tutti call
' ChiudiOAnnulla / AnnullaTutto.
Imports System.ComponentModel

Namespace OmniaIS

    Public Class AppCodaComandi
        Inherits Component

        ''' <summary>Data of IsCmdEseguito: the command just executed and its message (empty if none).</summary>
        Public Class AppComandoEventArgs
            Inherits EventArgs
            Public ReadOnly Property Comando As AppComando
            Public ReadOnly Property Messaggio As String
            Public Sub New(ByVal comando As AppComando, ByVal messaggio As String)
                Me.Comando = comando
                Me.Messaggio = If(messaggio, String.Empty)
            End Sub
        End Class

        ''' <summary>Data of IsCmdRichiesta: title (command name) and text (what is asked, or a message).</summary>
        Public Class AppRichiestaEventArgs
            Inherits EventArgs
            Public ReadOnly Property Titolo As String
            Public ReadOnly Property Testo As String
            Public Sub New(ByVal titolo As String, ByVal testo As String)
                Me.Titolo = If(titolo, String.Empty)
                Me.Testo = If(testo, String.Empty)
            End Sub
        End Class

        Private Class Info
            Implements IAppCmdInformazioni
            Private ReadOnly m_coda As AppCodaComandi
            Private ReadOnly m_cmd As AppComando
            Friend Sub New(ByVal coda As AppCodaComandi, ByVal cmd As AppComando)
                m_coda = coda
                m_cmd = cmd
            End Sub
            Public ReadOnly Property Coda As AppCodaComandi Implements IAppInfoComandi.Coda
                Get
                    Return m_coda
                End Get
            End Property
            Public ReadOnly Property Comando As AppComando Implements IAppCmdInformazioni.Comando
                Get
                    Return m_cmd
                End Get
            End Property
        End Class

        Public Event IsCmdRichiesta(ByVal sender As Object, ByVal e As AppRichiestaEventArgs)
        Public Event IsCmdEseguito(ByVal sender As System.Object, ByVal e As AppComandoEventArgs)

        Private ReadOnly m_pila As New List(Of AppComando)
        Private m_nmax As Integer = 5

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>How many commands may be in the queue at once (active plus suspended), at least 1.</summary>
        <DefaultValue(5)>
        Public Property NumeroMax As Integer
            Get
                Return m_nmax
            End Get
            Set(ByVal value As Integer)
                m_nmax = Math.Max(1, value)
            End Set
        End Property

        ''' <summary>How many commands are in the queue (0 = none active).</summary>
        <Browsable(False)>
        Public ReadOnly Property Numero As Integer
            Get
                Return m_pila.Count
            End Get
        End Property

        Private ReadOnly Property Attivo As AppComando
            Get
                If m_pila.Count = 0 Then Return Nothing
                Return m_pila(m_pila.Count - 1)
            End Get
        End Property

        ''' <summary>
        ''' Starts a command. The active one is suspended if the new one may suspend it, it may be
        ''' suspended and there is room (NumeroMax); otherwise it is closed first (and so on down).
        ''' A command that needs no input runs at once.
        ''' </summary>
        Public Function Avvia(ByVal cmd As AppComando) As Boolean
            If cmd Is Nothing Then Throw New ArgumentNullException(NameOf(cmd))
            If m_pila.Contains(cmd) Then Return False
            While m_pila.Count > 0
                Dim att As AppComando = Attivo
                If m_pila.Count < m_nmax AndAlso cmd.PuoSospendere(New Info(Me, att)) AndAlso att.PuoEssereSospeso(New Info(Me, cmd)) Then
                    att.Sospendi()
                    Exit While
                End If
                Togli(att)
            End While
            m_pila.Add(cmd)
            cmd.Inizia(Me)
            If cmd.EseguiSubito Then
                Esegui(cmd)
            Else
                Notifica(String.Empty)
            End If
            Return True
        End Function

        ''' <summary>Ends the active command: closed if it has run at least once, otherwise cancelled. The one below resumes.</summary>
        Public Sub ChiudiOAnnulla(ByVal notifica As Boolean)
            If m_pila.Count = 0 Then Return
            Togli(Attivo)
            If notifica Then Me.Notifica(String.Empty)
        End Sub

        ''' <summary>Ends every command in the queue, from the active one down.</summary>
        Public Sub AnnullaTutto(ByVal notifica As Boolean)
            While m_pila.Count > 0
                Dim c As AppComando = Attivo
                m_pila.RemoveAt(m_pila.Count - 1)
                c.Termina(c.NumeroEsecuzioni = 0)
            End While
            If notifica Then Me.Notifica(String.Empty)
        End Sub

        ''' <summary>Keys of the input box: Enter hands the text to the active command, Esc ends it.</summary>
        Public Sub DatiKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs, ByVal testo As String)
            If m_pila.Count = 0 OrElse e Is Nothing Then Return
            Select Case e.KeyCode
                Case Keys.Enter, Keys.Return
                    e.Handled = True
                    e.SuppressKeyPress = True
                    Dim c As AppComando = Attivo
                    Gestisci(c, c.DatiTesto(testo, New Info(Me, c)))
                Case Keys.Escape
                    e.Handled = True
                    e.SuppressKeyPress = True
                    ChiudiOAnnulla(True)
            End Select
        End Sub

        ''' <summary>A click on the CAD goes to the active command.</summary>
        Public Sub DatiCadMouseClick(ByVal sender As Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs)
            If m_pila.Count = 0 Then Return
            Dim c As AppComando = Attivo
            Gestisci(c, c.DatiMouseClick(sender, e))
        End Sub

        ''' <summary>A mouse move on the CAD goes to the active command (for rubber bands and previews).</summary>
        Public Sub DatiCadMouseMove(ByVal sender As Object, ByVal e As CtrMiniCad.ISCadMouseEventArgs)
            If m_pila.Count = 0 Then Return
            Attivo.DatiMouseMove(sender, e)
        End Sub

        Private Sub Gestisci(ByVal c As AppComando, ByVal esito As AppComando.EsitoDati)
            Select Case esito
                Case AppComando.EsitoDati.Completi
                    Esegui(c)
                Case AppComando.EsitoDati.Accettati
                    Notifica(String.Empty)
                Case AppComando.EsitoDati.Rifiutati
                    Notifica("Dato non valido.")
            End Select
        End Sub

        ''' <summary>Runs a command; it then starts over (repeating) or leaves the queue. An error cancels it.</summary>
        Private Sub Esegui(ByVal c As AppComando)
            Dim msg As String
            Dim errore As Boolean = False
            Try
                msg = c.Esegui()
            Catch ex As Exception
                msg = ex.Message
                errore = True
            End Try
            If c.Ripeti AndAlso Not errore AndAlso m_pila.Contains(c) Then
                c.Ricomincia()
            ElseIf m_pila.Contains(c) Then
                m_pila.Remove(c)
                c.Termina(errore)
                If m_pila.Count > 0 Then Attivo.Riprendi()
            End If
            RaiseEvent IsCmdEseguito(Me, New AppComandoEventArgs(c, msg))
            Notifica(msg)
        End Sub

        Private Sub Togli(ByVal c As AppComando)
            m_pila.Remove(c)
            c.Termina(c.NumeroEsecuzioni = 0)
            If m_pila.Count > 0 Then Attivo.Riprendi()
        End Sub

        ''' <summary>Tells the form what is asked now; a message, if any, comes before the request.</summary>
        Private Sub Notifica(ByVal messaggio As String)
            Dim c As AppComando = Attivo
            If c Is Nothing Then
                RaiseEvent IsCmdRichiesta(Me, New AppRichiestaEventArgs(String.Empty, messaggio))
            Else
                Dim t As String = c.Richiesta
                If Not String.IsNullOrEmpty(messaggio) Then t = (messaggio & " " & t).Trim()
                RaiseEvent IsCmdRichiesta(Me, New AppRichiestaEventArgs(c.Nome, t))
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then AnnullaTutto(False)
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
