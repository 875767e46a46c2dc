' Stand-in for the maker's library (OmniaIS): default material properties of g_dp (concrete, bars,
' structural steel, NTC 2008), read from the user's materials file when there is one,
' and material files (*.mba) the user opens. Units: daN, cm; concrete strains in percent.
Imports System.IO
Imports System.Globalization

Namespace OmniaIS

    ''' <summary>Data exchanged with the structural program.</summary>
    Public NotInheritable Class EstDolmen
        Private Sub New()
        End Sub

        ''' <summary>Concrete, bars and steel for sections (NTC 2008).</summary>
        Public Class PropMaterialiNTC08
            Public CaCls As New NorNTC14gen08.DatiCls
            Public CaAcciaio As New NorNTC14gen08.DatiBar
            Public AcciaioSezCava As New NorNTC14gen08.DatiAcc
        End Class
    End Class

    Partial Public Class EstDatiProgramma

        Private m_mat08 As EstDolmen.PropMaterialiNTC08

        ''' <summary>Default materials, NTC 2008.</summary>
        Public ReadOnly Property PropMateriali As EstDolmen.PropMaterialiNTC08
            Get
                If m_mat08 Is Nothing Then LeggiPropMateriali()
                Return m_mat08
            End Get
        End Property

        ''' <summary>File of the user's default materials (same form as an *.mba file).</summary>
        Public ReadOnly Property NomeFileMateriali As String
            Get
                Return Path.Combine(DirDati, "materiali.mba")
            End Get
        End Property

        ''' <summary>
        ''' (Re)loads the default materials: C25/30, B450C and S275, then what the user's
        ''' materials file changes (when there is one).
        ''' </summary>
        Public Sub LeggiPropMateriali()
            Dim m8 As New EstDolmen.PropMaterialiNTC08
            ImpostaCls(m8.CaCls, NorNTC14gen08.ClasseCLS.C25_30) : ImpostaBar(m8.CaAcciaio, NorNTC14gen08.ClasseBar.B450C) : ImpostaAcc(m8.AcciaioSezCava, NorNTC14gen08.ClasseAcc.S275, NorNTC14gen08.SpessoreProfiloAcc.sp0, NorNTC14gen08.SpessoreProfiloAcc.sp1)
            If File.Exists(NomeFileMateriali) Then
                Try
                    LeggiFileMateriali(NomeFileMateriali, m8.CaCls, m8.CaAcciaio, m8.AcciaioSezCava)
                Catch ex As Exception
                    ' A damaged file leaves the built-in defaults.
                End Try
            End If
            m_mat08 = m8
        End Sub

        Private Shared Sub ImpostaCls(ByVal c As Object, ByVal classe As Object)
            c.Classe = classe
            c.Nome = "C25/30"
            c.Fck = 250.0          ' daN/cm²
            c.Epsc2 = 0.2          ' %
            c.Epscu = 0.35         ' %
            c.Nu = 0.2
            c.Gammac = 1.5
            c.Alfacc = 0.85
            c.PesoVol = 0.0025     ' daN/cm³
        End Sub

        Private Shared Sub ImpostaBar(ByVal b As Object, ByVal classe As Object)
            b.Classe = classe
            b.Nome = "B450C"
            b.Fyk = 4500.0         ' daN/cm²
            b.Epsuk = 0.075
            b.Es = 2000000.0       ' daN/cm²
            b.Gammas = 1.15
            b.PesoVol = 0.00785    ' daN/cm³
        End Sub

        Private Shared Sub ImpostaAcc(ByVal a As Object, ByVal classe As Object, ByVal sp0 As Object, ByVal sp1 As Object)
            a.Classe = classe
            a.Nome = "S275"
            a.NomeNorma = "UNI EN 10025-2"
            ' Thickness up to 40 mm (sp0) and from 40 to 80 mm (sp1).
            a.Fyk(sp0) = 2750.0
            a.Fyk(sp1) = 2550.0
            a.Ftk(sp0) = 4300.0
            a.Ftk(sp1) = 4100.0
            a.E = 2100000.0
            a.Nu = 0.3
            a.GammaM0 = 1.05
            a.GammaM1 = 1.05
            a.GammaM2 = 1.25
            a.PesoVol = 0.00785
        End Sub

        ''' <summary>
        ''' Reads a materials file: sections [CaCls], [CaAcciaio], [AcciaioSezCava], each with lines
        ''' "Proprietà = valore" (numbers with '.' as decimal mark; ';' starts a comment). Each
        ''' property given is set on the material of its section.
        ''' </summary>
        Private Shared Sub LeggiFileMateriali(ByVal nf As String, ByVal cls As Object, ByVal bar As Object, ByVal acc As Object)
            Dim cur As Object = Nothing
            Dim nr As Integer = 0
            For Each r As String In File.ReadAllLines(nf)
                nr += 1
                Dim riga As String = r
                Dim pc As Integer = riga.IndexOf(";"c)
                If pc >= 0 Then riga = riga.Substring(0, pc)
                riga = riga.Trim()
                If riga.Length = 0 Then Continue For
                If riga.StartsWith("[") AndAlso riga.EndsWith("]") Then
                    Select Case riga.Substring(1, riga.Length - 2).Trim().ToLowerInvariant()
                        Case "cacls" : cur = cls
                        Case "caacciaio" : cur = bar
                        Case "acciaiosezcava" : cur = acc
                        Case Else : cur = Nothing
                    End Select
                    Continue For
                End If
                Dim p As Integer = riga.IndexOf("="c)
                If cur Is Nothing OrElse p <= 0 Then Throw New InvalidDataException(String.Format("Riga {0} non valida: {1}", nr, r))
                Dim nome As String = riga.Substring(0, p).Trim()
                Dim s As String = riga.Substring(p + 1).Trim()
                Dim d As Double
                Dim v As Object = If(Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d), CObj(d), CObj(s))
                CallByName(cur, nome, CallType.Let, v)
            Next
        End Sub

    End Class

End Namespace
