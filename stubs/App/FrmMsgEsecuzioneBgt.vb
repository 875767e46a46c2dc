' Stand-in for the maker's library (OmniaIS): execution window: runs a long procedure on a background
' worker, shows its progress messages and errors in a list, and closes or stays open at the end.
Imports System.ComponentModel

Namespace OmniaIS

    Public Class FrmMsgEsecuzioneBgt
        Inherits Form
        Implements IMsgEsecuzione, IMsgAscoltatore, IErrAscoltatoreEsteso

        ''' <summary>The procedure run by the window; it reports through ies.</summary>
        Public Delegate Sub FunzioneAvvio(ByVal ies As IMsgEsecuzione)

        ''' <summary>What the window does when the procedure ends.</summary>
        Public Enum OpzioniChiusura
            ''' <summary>Closes by itself when no error was reported.</summary>
            ChiudiSeNessunErrore = 0
            ''' <summary>Stays open until the user closes it.</summary>
            SempreVisibile = 1
        End Enum

        Public Property MsgOpzioniChiusura As OpzioniChiusura = OpzioniChiusura.ChiudiSeNessunErrore
        Public Property MsgFunzioneAvvio As FunzioneAvvio
        ''' <summary>True: every message is listed; False: only warnings and errors.</summary>
        Public Property MsgMostraMessaggi As Boolean = True

        ''' <summary>Number of errors reported by the last run.</summary>
        Public ReadOnly Property NumeroErrori As Integer
            Get
                Return m_errori
            End Get
        End Property

        Private ReadOnly m_lista As New ListBox()
        Private ReadOnly m_stato As New Label()
        Private ReadOnly m_chiudi As New Button()
        Private WithEvents m_bgw As New BackgroundWorker()
        Private m_errori As Integer
        Private m_inCorso As Boolean

        Public Sub New()
            Text = OmniaIS03.Direttori.titoloprog
            ClientSize = New Size(560, 360)
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False : ShowInTaskbar = False
            m_lista.Dock = DockStyle.Fill
            m_lista.IntegralHeight = False
            m_lista.HorizontalScrollbar = True
            Dim basso As New Panel() With {.Dock = DockStyle.Bottom, .Size = New Size(ClientSize.Width, 36)}
            m_stato.AutoSize = False
            m_stato.Location = New Point(8, 10) : m_stato.Size = New Size(420, 20)
            m_stato.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            m_chiudi.Text = "Chiudi"
            m_chiudi.Location = New Point(476, 6)
            m_chiudi.Anchor = AnchorStyles.Right Or AnchorStyles.Top
            m_chiudi.Enabled = False
            AddHandler m_chiudi.Click, Sub(s, e) Close()
            basso.Controls.Add(m_stato)
            basso.Controls.Add(m_chiudi)
            Controls.Add(m_lista)
            Controls.Add(basso)
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            m_errori = 0
            If MsgFunzioneAvvio Is Nothing Then
                m_chiudi.Enabled = True
                Return
            End If
            m_inCorso = True
            m_stato.Text = "Elaborazione in corso..."
            UseWaitCursor = True
            m_bgw.RunWorkerAsync()
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            ' The window cannot be closed while the procedure runs.
            If m_inCorso Then e.Cancel = True
            MyBase.OnFormClosing(e)
        End Sub

        Private Sub m_bgw_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles m_bgw.DoWork
            MsgFunzioneAvvio.Invoke(Me)
        End Sub

        Private Sub m_bgw_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles m_bgw.RunWorkerCompleted
            m_inCorso = False
            UseWaitCursor = False
            If e.Error IsNot Nothing Then
                Errore(e.Error.Message, Err.LivelloErrore.Fatale)
            End If
            m_stato.Text = If(m_errori = 0, "Elaborazione terminata.", String.Format("Elaborazione terminata con {0} errori.", m_errori))
            m_chiudi.Enabled = True
            If MsgOpzioniChiusura = OpzioniChiusura.ChiudiSeNessunErrore AndAlso m_errori = 0 Then Close()
        End Sub

        Private Sub Aggiungi(ByVal testo As String)
            If IsDisposed Then Return
            If InvokeRequired Then
                BeginInvoke(New Action(Of String)(AddressOf Aggiungi), testo)
                Return
            End If
            m_lista.Items.Add(testo)
            m_lista.TopIndex = Math.Max(0, m_lista.Items.Count - 1)
        End Sub

        Public Sub Messaggio(ByVal testo As String, Optional ByVal tipo As Msg.TipoMessaggio = Msg.TipoMessaggio.Info) Implements IMsgAscoltatore.Messaggio
            Select Case tipo
                Case Msg.TipoMessaggio.Avviso, Msg.TipoMessaggio.ContinuaSenzaRisposta
                    Aggiungi("Avviso: " & testo)
                Case Msg.TipoMessaggio.Errore, Msg.TipoMessaggio.AnomaliaGrave
                    Threading.Interlocked.Increment(m_errori)
                    Aggiungi("Errore: " & testo)
                Case Else
                    If MsgMostraMessaggi Then Aggiungi(testo)
            End Select
        End Sub

        Public Sub Errore(ByVal testo As String, ByVal livello As Err.LivelloErrore) Implements IErrAscoltatore.Errore
            If livello = Err.LivelloErrore.Messaggio Then
                Aggiungi(testo)
            Else
                Threading.Interlocked.Increment(m_errori)
                Aggiungi(String.Format("Errore ({0}): {1}", livello, testo))
            End If
        End Sub

        Public ReadOnly Property MsgAscoltatore As IMsgAscoltatore Implements IMsgEsecuzione.MsgAscoltatore
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ErrAscoltatore As IErrAscoltatore Implements IMsgEsecuzione.ErrAscoltatore
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ErrAscoltatoreEsteso As IErrAscoltatoreEsteso Implements IMsgEsecuzione.ErrAscoltatoreEsteso
            Get
                Return Me
            End Get
        End Property
    End Class

End Namespace
