' Stand-in for the maker's library (OmniaIS): the panels of the program's side bars and pictures.
' CtrPanTendina is a panel with a coloured title bar that folds and unfolds on a click;
' CtrPanColonna stacks its panels one under the other; CtrPanMappaImmagine is a picture with
' clickable round zones that report their name.
Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D

Namespace OmniaIS

    ''' <summary>Panel with a title bar (gradient, image, text) that folds to the bar when the bar is clicked.</summary>
    Public Class CtrPanTendina
        Inherits Panel

        Private Const AltezzaTitolo As Integer = 22
        Private m_titolo As String = String.Empty
        Private m_immagine As Image
        Private m_sfondo0 As Color = SystemColors.ActiveCaption
        Private m_sfondo1 As Color = SystemColors.Window
        Private m_testo As Color = SystemColors.ActiveCaptionText
        Private m_allinea As ContentAlignment = ContentAlignment.MiddleLeft
        Private m_passo As Boolean
        Private m_chiusa As Boolean
        Private m_altezzaAperta As Integer
        Private ReadOnly m_timer As New Timer() With {.Interval = 15}

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
            Padding = New Padding(0, AltezzaTitolo, 0, 0)
            AddHandler m_timer.Tick, AddressOf Passo
        End Sub

        Public Property PanTitolo As String
            Get
                Return m_titolo
            End Get
            Set(ByVal value As String)
                m_titolo = If(value, String.Empty)
                Invalidate()
            End Set
        End Property

        Public Property PanImmagine As Image
            Get
                Return m_immagine
            End Get
            Set(ByVal value As Image)
                m_immagine = value
                Invalidate()
            End Set
        End Property

        Public Property PanColoreSfondoTitolo0 As Color
            Get
                Return m_sfondo0
            End Get
            Set(ByVal value As Color)
                m_sfondo0 = value
                Invalidate()
            End Set
        End Property

        Public Property PanColoreSfondoTitolo1 As Color
            Get
                Return m_sfondo1
            End Get
            Set(ByVal value As Color)
                m_sfondo1 = value
                Invalidate()
            End Set
        End Property

        Public Property PanColoreTestoTitolo As Color
            Get
                Return m_testo
            End Get
            Set(ByVal value As Color)
                m_testo = value
                Invalidate()
            End Set
        End Property

        Public Property PanAllineamentoTitolo As ContentAlignment
            Get
                Return m_allinea
            End Get
            Set(ByVal value As ContentAlignment)
                m_allinea = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Fold and unfold in steps (an animation) rather than at once.</summary>
        Public Property PanAttivaPassoAltezza As Boolean
            Get
                Return m_passo
            End Get
            Set(ByVal value As Boolean)
                m_passo = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As New Rectangle(0, 0, Math.Max(1, Width), AltezzaTitolo)
            Using b As New LinearGradientBrush(r, m_sfondo0, m_sfondo1, LinearGradientMode.Horizontal)
                e.Graphics.FillRectangle(b, r)
            End Using
            Dim x As Integer = 4
            If m_immagine IsNot Nothing Then
                e.Graphics.DrawImage(m_immagine, New Rectangle(x, 3, AltezzaTitolo - 6, AltezzaTitolo - 6))
                x += AltezzaTitolo
            End If
            Dim fmt As New StringFormat() With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
            Select Case m_allinea
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    fmt.Alignment = StringAlignment.Center
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    fmt.Alignment = StringAlignment.Far
                Case Else
                    fmt.Alignment = StringAlignment.Near
            End Select
            Using f As New Font(Font, FontStyle.Bold), b As New SolidBrush(m_testo)
                e.Graphics.DrawString(m_titolo, f, b, New RectangleF(x, 0, Width - x - 18, AltezzaTitolo), fmt)
                e.Graphics.DrawString(If(m_chiusa, "▼", "▲"), Font, b, New RectangleF(Width - 18, 0, 16, AltezzaTitolo), New StringFormat() With {.LineAlignment = StringAlignment.Center})
            End Using
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Y <= AltezzaTitolo Then Commuta()
        End Sub

        ''' <summary>Folds the panel to its title bar, or unfolds it to its former height.</summary>
        Private Sub Commuta()
            m_chiusa = Not m_chiusa
            If m_chiusa Then m_altezzaAperta = Height
            If m_passo AndAlso IsHandleCreated Then
                m_timer.Start()
            Else
                Height = If(m_chiusa, AltezzaTitolo, m_altezzaAperta)
            End If
            Invalidate()
        End Sub

        Private Sub Passo(ByVal sender As Object, ByVal e As EventArgs)
            Dim meta As Integer = If(m_chiusa, AltezzaTitolo, m_altezzaAperta)
            Dim d As Integer = Math.Max(8, Math.Abs(meta - Height) \ 3)
            If Math.Abs(meta - Height) <= d Then
                Height = meta
                m_timer.Stop()
            Else
                Height += If(meta > Height, d, -d)
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>Column of panels: its controls are laid one under the other, in the order they were added, across its width.</summary>
    Public Class CtrPanColonna
        Inherits Panel

        Public Sub New()
            AutoScroll = True
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim y As Integer = 3 + AutoScrollPosition.Y
            Dim w As Integer = Math.Max(10, ClientSize.Width - 6)
            For i As Integer = 0 To Controls.Count - 1
                Dim c As Control = Controls(i)
                If Not c.Visible AndAlso IsHandleCreated Then Continue For
                c.SetBounds(3, y, w, c.Height, BoundsSpecified.Location Or BoundsSpecified.Width)
                y += c.Height + 3
            Next
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            AddHandler e.Control.SizeChanged, AddressOf Figlio_SizeChanged
            AddHandler e.Control.VisibleChanged, AddressOf Figlio_SizeChanged
        End Sub

        Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            RemoveHandler e.Control.SizeChanged, AddressOf Figlio_SizeChanged
            RemoveHandler e.Control.VisibleChanged, AddressOf Figlio_SizeChanged
        End Sub

        Private Sub Figlio_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
            PerformLayout()
        End Sub
    End Class

    ''' <summary>Picture with round zones: a click inside a zone reports its name through ISPanMouseClick.</summary>
    Public Class CtrPanMappaImmagine
        Inherits Panel

        Public Enum StatoArea
            Libero = 0
        End Enum

        ''' <summary>A round zone: centre, radius, colours (normal and under the mouse), border width, name, state.</summary>
        Public Class ACerchio
            Friend ReadOnly Centro As Point
            Friend ReadOnly Raggio As Integer
            Friend ReadOnly Colore As Color
            Friend ReadOnly ColoreAttivo As Color
            Friend ReadOnly Spessore As Integer
            Friend ReadOnly Nome As String
            Friend ReadOnly Stato As StatoArea

            Public Sub New(ByVal centro As Point, ByVal raggio As Integer, ByVal colore As Color, ByVal coloreAttivo As Color,
                           ByVal spessore As Integer, ByVal nome As String, ByVal stato As StatoArea)
                Me.Centro = centro
                Me.Raggio = raggio
                Me.Colore = colore
                Me.ColoreAttivo = coloreAttivo
                Me.Spessore = spessore
                Me.Nome = nome
                Me.Stato = stato
            End Sub

            Friend Function Contiene(ByVal p As Point) As Boolean
                Dim dx As Integer = p.X - Centro.X, dy As Integer = p.Y - Centro.Y
                Return dx * dx + dy * dy <= Raggio * Raggio
            End Function
        End Class

        Public Class ISPanMouseClickEventArgs
            Inherits EventArgs
            Private ReadOnly m_nome As String
            Public Sub New(ByVal nome As String)
                m_nome = nome
            End Sub
            Public ReadOnly Property Nome As String
                Get
                    Return m_nome
                End Get
            End Property
        End Class

        Public Event ISPanMouseClick(ByVal sender As Object, ByVal e As ISPanMouseClickEventArgs)

        Private ReadOnly m_aree As New Collection(Of ACerchio)()
        Private m_sopra As ACerchio

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public ReadOnly Property PanAreeCircolari As Collection(Of ACerchio)
            Get
                Return m_aree
            End Get
        End Property

        Private Function AreaIn(ByVal p As Point) As ACerchio
            For Each a As ACerchio In m_aree
                If a.Contiene(p) Then Return a
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            For Each a As ACerchio In m_aree
                Dim col As Color = If(a Is m_sopra, a.ColoreAttivo, a.Colore)
                Using p As New Pen(col, Math.Max(1, a.Spessore))
                    e.Graphics.DrawEllipse(p, a.Centro.X - a.Raggio, a.Centro.Y - a.Raggio, 2 * a.Raggio, 2 * a.Raggio)
                End Using
            Next
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim a As ACerchio = AreaIn(e.Location)
            If a IsNot m_sopra Then
                m_sopra = a
                Cursor = If(a Is Nothing, Cursors.Default, Cursors.Hand)
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            If m_sopra IsNot Nothing Then
                m_sopra = Nothing
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim a As ACerchio = AreaIn(e.Location)
            If a IsNot Nothing Then RaiseEvent ISPanMouseClick(Me, New ISPanMouseClickEventArgs(a.Nome))
        End Sub
    End Class

End Namespace
