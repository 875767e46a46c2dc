' Stand-in for the maker's library (OmniaIS): colour choice window (palette of standard colours,
' system colour dialog, opacity), used for the colour of a soil type.
Namespace OmniaIS

    Public Class FrmColore
        Inherits Form

        Private ReadOnly m_anteprima As New Panel()
        Private ReadOnly m_alfa As New TrackBar()
        Private m_colore As Color = Color.White

        ''' <summary>The colour shown and chosen.</summary>
        Public Property ColColore As Color
            Get
                Return m_colore
            End Get
            Set(ByVal value As Color)
                m_colore = value
                m_alfa.Value = value.A
                m_anteprima.BackColor = Color.FromArgb(255, value)
            End Set
        End Property

        Public Sub New()
            Text = "Colore"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(300, 230)

            Dim tavolozza As New FlowLayoutPanel() With {.Location = New Point(8, 8), .Size = New Size(284, 92)}
            For Each c As Color In New Color() {Color.White, Color.WhiteSmoke, Color.LightGray, Color.Gray, Color.Black,
                                                Color.Wheat, Color.BurlyWood, Color.Tan, Color.SandyBrown, Color.SaddleBrown,
                                                Color.Khaki, Color.DarkKhaki, Color.OliveDrab, Color.DarkSeaGreen, Color.ForestGreen,
                                                Color.LightBlue, Color.SteelBlue, Color.Red, Color.Orange, Color.Yellow}
                Dim b As New Button() With {.BackColor = c, .Size = New Size(50, 20), .Margin = New Padding(2), .FlatStyle = FlatStyle.Flat}
                Dim cc As Color = c
                AddHandler b.Click, Sub(s, e) ColColore = Color.FromArgb(m_alfa.Value, cc)
                tavolozza.Controls.Add(b)
            Next
            m_anteprima.Location = New Point(8, 108) : m_anteprima.Size = New Size(80, 40)
            m_anteprima.BorderStyle = BorderStyle.FixedSingle
            Dim altro As New Button() With {.Text = "Altro...", .Location = New Point(100, 115), .Width = 80}
            AddHandler altro.Click, Sub(s, e)
                                        Using cd As New ColorDialog() With {.Color = m_colore, .FullOpen = True}
                                            If cd.ShowDialog(Me) = DialogResult.OK Then ColColore = Color.FromArgb(m_alfa.Value, cd.Color)
                                        End Using
                                    End Sub
            Dim lab As New Label() With {.Text = "Opacità", .Location = New Point(8, 160), .AutoSize = True}
            m_alfa.Minimum = 0 : m_alfa.Maximum = 255 : m_alfa.TickFrequency = 32 : m_alfa.Value = 255
            m_alfa.Location = New Point(70, 155) : m_alfa.Width = 220
            AddHandler m_alfa.ValueChanged, Sub(s, e) m_colore = Color.FromArgb(m_alfa.Value, m_colore)
            Dim ok As New Button() With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(130, 198)}
            Dim annulla As New Button() With {.Text = "Annulla", .DialogResult = DialogResult.Cancel, .Location = New Point(214, 198)}
            AcceptButton = ok : CancelButton = annulla
            Controls.AddRange(New Control() {tavolozza, m_anteprima, altro, lab, m_alfa, ok, annulla})
        End Sub
    End Class

End Namespace
