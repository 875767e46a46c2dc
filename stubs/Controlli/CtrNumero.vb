' Stand-in for the maker's library (OmniaIS): CtrNumero, the numeric field with a unit label.
' A TextBox holds the text; each change is parsed, offered to ISNumTextChanging (the form may refuse
' it) and, when accepted, stored in NumValore and announced by ISNumTextChanged. NumValore is in the
' program's internal unit of NumGrandezza; the text shows it, and is typed, in unit NumIndiceUnita. Text that is no
' number, or that the form refuses, leaves NumValore unchanged and is put back when the field is left.
Imports System.Globalization

Namespace OmniaIS

    Public Class CtrNumero
        Inherits UserControl

        ''' <summary>How a refused value is signalled.</summary>
        Public Enum NumTipoSegnalazione
            Normale = 0
            Segnala = 1
            Errore = 2
            ErroreNumero = 3
            ErrContinuo = 4
            AvvisoTastiera = 5
            NodeErrore = 6
        End Enum

        ''' <summary>Arguments of ISNumTextChanging: the proposed value; set ConsentiModifica False to refuse it.</summary>
        Public Class ISNumTextChangingEventArgs
            Inherits EventArgs
            Private ReadOnly m_nuovo As Double
            Public Property ConsentiModifica As Boolean = True
            Public Sub New(ByVal valoreNuovo As Double)
                m_nuovo = valoreNuovo
            End Sub
            Public ReadOnly Property ValoreNuovo As Double
                Get
                    Return m_nuovo
                End Get
            End Property
        End Class

        Public Event ISNumTextChanging(ByVal sender As Object, ByVal e As ISNumTextChangingEventArgs)
        Public Event ISNumTextChanged(ByVal sender As Object, ByVal e As EventArgs)

        Protected ReadOnly m_txt As New TextBox()
        Protected ReadOnly m_lblUnita As New Label()
        Private ReadOnly m_tip As New ToolTip()
        Private m_valore As Double
        Private m_grandezza As UMisGrandezza
        Private m_indUnita As Integer
        Private m_opzioni As UMis.OpzTestoNumero
        Private m_segnala As NumTipoSegnalazione = NumTipoSegnalazione.Errore
        Private m_interno As Boolean
        Private m_errore As Boolean
        Private m_sfondo As Color = SystemColors.Window

        Public Sub New()
            m_lblUnita.Dock = DockStyle.Right
            m_lblUnita.AutoSize = True
            m_lblUnita.TextAlign = ContentAlignment.MiddleLeft
            m_txt.Dock = DockStyle.Fill
            m_txt.TextAlign = HorizontalAlignment.Right
            Controls.Add(m_txt)
            Controls.Add(m_lblUnita)
            Size = New Size(97, 20)
            m_interno = True
            m_txt.Text = TestoValore(0)
            m_interno = False
            AddHandler m_txt.TextChanged, AddressOf Txt_TextChanged
            AddHandler m_txt.KeyPress, AddressOf Txt_KeyPress
            AddHandler m_txt.KeyDown, AddressOf Txt_KeyDown
            AddHandler m_txt.Leave, AddressOf Txt_Leave
        End Sub

        ''' <summary>The value, in the internal unit of NumGrandezza (shown in unit NumIndiceUnita).</summary>
        Public Property NumValore As Double
            Get
                Return m_valore
            End Get
            Set(ByVal value As Double)
                m_valore = value
                ' While the user types, text that already reads as this value is left as typed ("2." stays "2.").
                Dim u As Double
                If m_txt.Focused AndAlso Not m_errore AndAlso LeggiNumero(m_txt.Text, u) AndAlso DaUnita(u) = value Then Return
                MostraValore()
            End Set
        End Property

        ''' <summary>Physical quantity of the value (its unit symbol is shown beside the field).</summary>
        Public Property NumGrandezza As UMisGrandezza
            Get
                Return m_grandezza
            End Get
            Set(ByVal value As UMisGrandezza)
                m_grandezza = value
                AggiornaUnita()
                MostraValore()
            End Set
        End Property

        ''' <summary>Index of the unit of NumGrandezza in which NumValore is given.</summary>
        Public Property NumIndiceUnita As Integer
            Get
                Return m_indUnita
            End Get
            Set(ByVal value As Integer)
                m_indUnita = value
                AggiornaUnita()
                MostraValore()
            End Set
        End Property

        ''' <summary>Options of the number's text (rounding).</summary>
        Public Property NumOpzioni As UMis.OpzTestoNumero
            Get
                If m_opzioni Is Nothing Then m_opzioni = UMis.OpzTestoNumero.Predefinito
                Return m_opzioni
            End Get
            Set(ByVal value As UMis.OpzTestoNumero)
                m_opzioni = value
                MostraValore()
            End Set
        End Property

        Public Property NumSegnala As NumTipoSegnalazione
            Get
                Return m_segnala
            End Get
            Set(ByVal value As NumTipoSegnalazione)
                m_segnala = value
            End Set
        End Property

        Public Property NumToolTip As String
            Get
                Return m_tip.GetToolTip(m_txt)
            End Get
            Set(ByVal value As String)
                m_tip.SetToolTip(m_txt, value)
                m_tip.SetToolTip(m_lblUnita, value)
            End Set
        End Property

        Public Property NumReadOnly As Boolean
            Get
                Return m_txt.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                m_txt.ReadOnly = value
            End Set
        End Property

        ''' <summary>The typed text; setting it goes through the same checks as typing.</summary>
        Public Overrides Property Text As String
            Get
                Return m_txt.Text
            End Get
            Set(ByVal value As String)
                m_txt.Text = value
            End Set
        End Property

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            m_txt.Focus()
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            MyBase.OnEnabledChanged(e)
            m_txt.Enabled = Enabled
        End Sub

        ' ---- text of a value ----

        ''' <summary>Text of a value: up to six decimals, no trailing zeros; exponent form when very large or small.</summary>
        Protected Overridable Function TestoValore(ByVal v As Double) As String
            If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Return v.ToString(CultureInfo.CurrentCulture)
            Dim a As Double = Math.Abs(v)
            If a <> 0 AndAlso (a >= 1.0E+15 OrElse a < 0.000001) Then Return v.ToString("0.#####E+0", CultureInfo.CurrentCulture)
            Return Math.Round(v, 6).ToString("0.######", CultureInfo.CurrentCulture)
        End Function

        ''' <summary>Reads a number, accepting both '.' and ',' as the decimal separator.</summary>
        Friend Shared Function LeggiNumero(ByVal testo As String, ByRef v As Double) As Boolean
            If testo Is Nothing Then Return False
            Dim t As String = testo.Trim().Replace(" ", "")
            If t.Length = 0 Then Return False
            t = t.Replace(",", ".")
            If t.IndexOf("."c) <> t.LastIndexOf("."c) Then Return False
            Return Double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, v) AndAlso Not Double.IsNaN(v) AndAlso Not Double.IsInfinity(v)
        End Function

        ''' <summary>An internal value in the unit shown (unchanged without a quantity).</summary>
        Private Function InUnita(ByVal v As Double) As Double
            If m_grandezza Is Nothing Then Return v
            Return m_grandezza.ValoreInUnita(v, m_indUnita)
        End Function

        ''' <summary>A value typed in the unit shown, back in the internal unit.</summary>
        Private Function DaUnita(ByVal u As Double) As Double
            If m_grandezza Is Nothing Then Return u
            Return m_grandezza.ValoreBase(u, m_indUnita)
        End Function

        Private Sub MostraValore()
            m_interno = True
            m_txt.Text = TestoValore(InUnita(m_valore))
            m_interno = False
            SegnaErrore(False)
        End Sub

        Protected Sub AggiornaUnita()
            m_lblUnita.Text = SimboloUnita()
            m_lblUnita.Visible = m_lblUnita.Text.Length > 0
        End Sub

        ''' <summary>Unit symbol of NumGrandezza at NumIndiceUnita (empty when the quantity has none).</summary>
        Protected Overridable Function SimboloUnita() As String
            If m_grandezza Is Nothing Then Return String.Empty
            Try
                Dim g As Object = m_grandezza
                Dim s As Object = g.Simbolo(m_indUnita)
                If s Is Nothing Then Return String.Empty
                Return CStr(s)
            Catch
                Return String.Empty
            End Try
        End Function

        ' ---- typing ----

        Private Sub Txt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) Then Return
            If "+-.,eE".IndexOf(e.KeyChar) >= 0 Then Return
            e.Handled = True
            If m_segnala = NumTipoSegnalazione.AvvisoTastiera OrElse m_segnala = NumTipoSegnalazione.Segnala Then
                Microsoft.VisualBasic.Interaction.Beep()
            End If
        End Sub

        Private Sub Txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                Conferma()
            ElseIf e.KeyCode = Keys.Escape Then
                MostraValore()
            End If
        End Sub

        Private Sub Txt_Leave(ByVal sender As Object, ByVal e As EventArgs)
            Conferma()
        End Sub

        ''' <summary>Ends an edit: refused or unreadable text is replaced by the stored value.</summary>
        Private Sub Conferma()
            If m_errore Then
                If m_segnala = NumTipoSegnalazione.Segnala OrElse m_segnala = NumTipoSegnalazione.AvvisoTastiera Then
                    Microsoft.VisualBasic.Interaction.Beep()
                End If
                MostraValore()
            End If
        End Sub

        Private Sub Txt_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If m_interno Then Return
            Dim v As Double
            If Not LeggiNumero(m_txt.Text, v) Then
                SegnaErrore(True)
                Return
            End If
            v = DaUnita(v)
            Dim a As New ISNumTextChangingEventArgs(v)
            RaiseEvent ISNumTextChanging(Me, a)
            If Not a.ConsentiModifica Then
                SegnaErrore(True)
                Return
            End If
            SegnaErrore(False)
            m_valore = v
            RaiseEvent ISNumTextChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub SegnaErrore(ByVal errore As Boolean)
            m_errore = errore
            Select Case m_segnala
                Case NumTipoSegnalazione.Errore, NumTipoSegnalazione.ErroreNumero, NumTipoSegnalazione.ErrContinuo
                    m_txt.BackColor = If(errore, Color.MistyRose, m_sfondo)
                    m_txt.ForeColor = If(errore, Color.DarkRed, SystemColors.WindowText)
            End Select
        End Sub

    End Class

End Namespace
