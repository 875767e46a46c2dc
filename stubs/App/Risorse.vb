' Stand-in for the maker's library (OmniaIS): standard images (soil hatches, drawn here) and standard
' colours of the program.
Imports System.Drawing.Drawing2D

Namespace OmniaIS

    Public NotInheritable Class Risorse
        Private Sub New()
        End Sub

        ''' <summary>Names of the standard images.</summary>
        Public Enum NomeImmagine
            Nessuna = 0
            RetinoTerrenoNonCoesivo
            RetinoTerrenoCoesivo
            RetinoTerrenoOrganico
            RetinoRoccia
        End Enum

        ''' <summary>
        ''' A new 64x64 image of the standard hatch asked: dots for non-cohesive soil, dashes for
        ''' cohesive soil, tufts for organic soil, brick pattern for rock. Nothing for Nessuna.
        ''' </summary>
        Public Shared Function CaricaImmagine(ByVal ni As NomeImmagine) As Image
            If ni = NomeImmagine.Nessuna Then Return Nothing
            Const L As Integer = 64
            Dim bm As New Bitmap(L, L)
            Using g As Graphics = Graphics.FromImage(bm)
                g.SmoothingMode = SmoothingMode.AntiAlias
                Select Case ni
                    Case NomeImmagine.RetinoTerrenoNonCoesivo
                        g.Clear(AppColoriStandard.ColoreTerrenoNonCoesivo)
                        For y As Integer = 0 To L - 1 Step 8
                            For x As Integer = If((y \ 8) Mod 2 = 0, 2, 6) To L - 1 Step 8
                                g.FillEllipse(Brushes.SaddleBrown, x - 1.5F, y + 2.5F, 3.0F, 3.0F)
                            Next
                        Next
                    Case NomeImmagine.RetinoTerrenoCoesivo
                        g.Clear(AppColoriStandard.ColoreTerrenoCoesivo)
                        Using p As New Pen(Color.DimGray, 1.5F)
                            For y As Integer = 4 To L - 1 Step 8
                                Dim x0 As Integer = If((y \ 8) Mod 2 = 0, 0, 8)
                                For x As Integer = x0 - 16 To L Step 16
                                    g.DrawLine(p, x, y, x + 10, y)
                                Next
                            Next
                        End Using
                    Case NomeImmagine.RetinoTerrenoOrganico
                        g.Clear(AppColoriStandard.ColoreTerrenoOrganico)
                        Using p As New Pen(Color.DarkOliveGreen, 1.2F)
                            For y As Integer = 10 To L - 1 Step 16
                                For x As Integer = If((y \ 16) Mod 2 = 0, 6, 14) To L - 1 Step 16
                                    g.DrawLine(p, x, y, x - 4, y - 6)
                                    g.DrawLine(p, x, y, x, y - 7)
                                    g.DrawLine(p, x, y, x + 4, y - 6)
                                    g.DrawLine(p, x - 5, y, x + 5, y)
                                Next
                            Next
                        End Using
                    Case NomeImmagine.RetinoRoccia
                        g.Clear(AppColoriStandard.ColoreRoccia)
                        Using p As New Pen(Color.FromArgb(90, 90, 90), 1.0F)
                            For y As Integer = 0 To L - 1 Step 16
                                g.DrawLine(p, 0, y, L, y)
                                Dim x0 As Integer = If((y \ 16) Mod 2 = 0, 0, 16)
                                For x As Integer = x0 To L Step 32
                                    g.DrawLine(p, x, y, x, y + 16)
                                Next
                            Next
                        End Using
                End Select
            End Using
            Return bm
        End Function
    End Class

    ''' <summary>Standard colours of the soils.</summary>
    Public NotInheritable Class AppColoriStandard
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property ColoreTerrenoNonCoesivo As Color
            Get
                Return Color.FromArgb(238, 214, 160)
            End Get
        End Property

        Public Shared ReadOnly Property ColoreTerrenoCoesivo As Color
            Get
                Return Color.FromArgb(190, 170, 140)
            End Get
        End Property

        Public Shared ReadOnly Property ColoreTerrenoOrganico As Color
            Get
                Return Color.FromArgb(150, 160, 110)
            End Get
        End Property

        Public Shared ReadOnly Property ColoreRoccia As Color
            Get
                Return Color.FromArgb(175, 175, 180)
            End Get
        End Property
    End Class

    ''' <summary>Standard images of the soils (names of Risorse).</summary>
    Public NotInheritable Class AppImmaginiStandard
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property RetinoTerrenoNonCoesivo As Risorse.NomeImmagine
            Get
                Return Risorse.NomeImmagine.RetinoTerrenoNonCoesivo
            End Get
        End Property

        Public Shared ReadOnly Property RetinoTerrenoCoesivo As Risorse.NomeImmagine
            Get
                Return Risorse.NomeImmagine.RetinoTerrenoCoesivo
            End Get
        End Property

        Public Shared ReadOnly Property RetinoTerrenoOrganico As Risorse.NomeImmagine
            Get
                Return Risorse.NomeImmagine.RetinoTerrenoOrganico
            End Get
        End Property

        Public Shared ReadOnly Property RetinoRoccia As Risorse.NomeImmagine
            Get
                Return Risorse.NomeImmagine.RetinoRoccia
            End Get
        End Property
    End Class

End Namespace
