' Stand-in for the maker's library (OmniaIS): project file commands of g_dp (new, open, save, save as,
' exit with the question to save), image and DXF file choices, manuals and information windows.
Imports System.IO
Imports System.Drawing.Imaging

Namespace OmniaIS

    Partial Public Class EstDatiProgramma

        ''' <summary>Full name of the current project file; empty for a new project.</summary>
        Public Property NomeFile As String = String.Empty

        ''' <summary>True when the project may hold changes not yet saved.</summary>
        Public Property DatiModificati As Boolean

        Private ReadOnly Property FiltroProgetti As String
            Get
                Return String.Format("{0} (*.{1})|*.{1}|Tutti i file (*.*)|*.*", m_titolo, m_estensione)
            End Get
        End Property

        ''' <summary>
        ''' Asks whether to save the changes of the current project. False when the user cancels or
        ''' the save fails: the caller must then stop.
        ''' </summary>
        Private Function ChiediSalvataggio(ByVal sfd As SaveFileDialog, ByVal salva As FunzioneFile, ByVal mostraErrori As Boolean) As Boolean
            If Not DatiModificati Then Return True
            Dim nf As String = If(String.IsNullOrEmpty(NomeFile), "Senza nome", Path.GetFileName(NomeFile))
            Select Case MessageBox.Show(String.Format("Salvare le modifiche a ""{0}""?", nf), m_titolo, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes : Return ProgSalvaFile(sfd, salva, mostraErrori)
                Case DialogResult.No : Return True
                Case Else : Return False
            End Select
        End Function

        Private Function Esegui(ByVal f As FunzioneFile, ByVal nomefile As String, ByVal mostraErrori As Boolean) As Boolean
            Try
                f(nomefile)
                Return True
            Catch ex As Exception When mostraErrori
                MessageBox.Show(String.Format("Errore sul file ""{0}"":{1}{2}", nomefile, Environment.NewLine, ex.Message), m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End Function

        ''' <summary>New project: after the question to save, the file name is cleared. True when the data must be reset.</summary>
        Public Function ProgNuovoFile(ByVal sfd As SaveFileDialog, ByVal salva As FunzioneFile, ByVal chiedi As Boolean, ByVal mostraErrori As Boolean) As Boolean
            If chiedi AndAlso Not ChiediSalvataggio(sfd, salva, mostraErrori) Then Return False
            NomeFile = String.Empty
            DatiModificati = False
            Return True
        End Function

        ''' <summary>
        ''' Open: after the question to save, the user picks a project file that apri reads. True
        ''' when something was read (also when reading stopped with an error: the data changed).
        ''' </summary>
        Public Function ProgApriFile(ByVal ofd As OpenFileDialog, ByVal sfd As SaveFileDialog, ByVal apri As FunzioneFile, ByVal salva As FunzioneFile,
                                     ByVal chiedi As Boolean, ByVal mostraErrori As Boolean) As Boolean
            If chiedi AndAlso Not ChiediSalvataggio(sfd, salva, mostraErrori) Then Return False
            ofd.Filter = FiltroProgetti
            ofd.DefaultExt = m_estensione
            ofd.FileName = String.Empty
            ofd.CheckFileExists = True
            If ofd.ShowDialog() <> DialogResult.OK Then Return False
            If Esegui(apri, ofd.FileName, mostraErrori) Then
                NomeFile = ofd.FileName
            Else
                NomeFile = String.Empty
            End If
            DatiModificati = False
            Return True
        End Function

        ''' <summary>Save under the current name (asks a name for a new project).</summary>
        Public Function ProgSalvaFile(ByVal sfd As SaveFileDialog, ByVal salva As FunzioneFile, ByVal mostraErrori As Boolean) As Boolean
            If String.IsNullOrEmpty(NomeFile) Then Return ProgSalvaFileConNome(sfd, salva, mostraErrori)
            If Not Esegui(salva, NomeFile, mostraErrori) Then Return False
            DatiModificati = False
            Return True
        End Function

        ''' <summary>Save as: the user picks the name, then salva writes the project.</summary>
        Public Function ProgSalvaFileConNome(ByVal sfd As SaveFileDialog, ByVal salva As FunzioneFile, ByVal mostraErrori As Boolean) As Boolean
            sfd.Title = "Salva con nome"
            sfd.Filter = FiltroProgetti
            sfd.DefaultExt = m_estensione
            sfd.AddExtension = True
            sfd.OverwritePrompt = True
            sfd.FileName = If(String.IsNullOrEmpty(NomeFile), String.Empty, Path.GetFileName(NomeFile))
            If Not String.IsNullOrEmpty(NomeFile) Then sfd.InitialDirectory = Path.GetDirectoryName(NomeFile)
            If sfd.ShowDialog() <> DialogResult.OK Then Return False
            If Not Esegui(salva, sfd.FileName, mostraErrori) Then Return False
            NomeFile = sfd.FileName
            DatiModificati = False
            Return True
        End Function

        ''' <summary>Exit: asks whether to save. True when the exit must be cancelled.</summary>
        Public Function ProgEsciFile(ByVal sfd As SaveFileDialog, ByVal salva As FunzioneFile, ByVal chiedi As Boolean, ByVal mostraErrori As Boolean) As Boolean
            If chiedi AndAlso Not ChiediSalvataggio(sfd, salva, mostraErrori) Then Return True
            DatiModificati = False
            Return False
        End Function

        ''' <summary>
        ''' Saves a picture of a control (a drawing view) as JPEG; the longer side is dimpix pixels.
        ''' </summary>
        Public Function ProgSalvaJpg(ByVal sfd As SaveFileDialog, ByVal ctl As Control, ByVal dimpix As Integer) As Boolean
            If ctl Is Nothing OrElse ctl.Width <= 0 OrElse ctl.Height <= 0 Then Return False
            Return SalvaDisegno(sfd, "Immagine JPEG", "jpg",
                                Sub(nome)
                                    If TypeOf ctl Is CtrMiniCad Then
                                        CType(ctl, CtrMiniCad).CadSalvaImmagine(nome, dimpix)
                                    Else
                                        SalvaImmagineControllo(ctl, dimpix, nome)
                                    End If
                                End Sub)
        End Function

        ''' <summary>Asks where to save and writes the drawing of the CAD control as a DXF file.</summary>
        Public Function ProgSalvaDXF(ByVal sfd As SaveFileDialog, ByVal cad As CtrMiniCad, ByVal opz As Cad.OpzEsportaDxf) As Boolean
            If cad Is Nothing Then Return False
            Return SalvaDisegno(sfd, "Disegno DXF", "dxf", Sub(nome) cad.CadEsportaDxf(nome, opz))
        End Function

        ''' <summary>Asks for a file name.ext (named after the project) and writes it with scrivi; an error is shown.</summary>
        Private Function SalvaDisegno(ByVal sfd As SaveFileDialog, ByVal tipo As String, ByVal ext As String, ByVal scrivi As Action(Of String)) As Boolean
            sfd.Title = "Salva " & ext.ToUpper()
            sfd.Filter = String.Format("{0} (*.{1})|*.{1}|Tutti i file (*.*)|*.*", tipo, ext)
            sfd.DefaultExt = ext
            sfd.AddExtension = True
            sfd.FileName = If(String.IsNullOrEmpty(NomeFile), "disegno", Path.GetFileNameWithoutExtension(NomeFile)) & "." & ext
            If Not String.IsNullOrEmpty(NomeFile) Then sfd.InitialDirectory = Path.GetDirectoryName(NomeFile)
            If sfd.ShowDialog() <> DialogResult.OK Then Return False
            Try
                scrivi(sfd.FileName)
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message, m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End Function

        ''' <summary>Writes the picture of ctl, scaled so that its longer side is dimpix, as JPEG.</summary>
        Public Shared Sub SalvaImmagineControllo(ByVal ctl As Control, ByVal dimpix As Integer, ByVal nomefile As String)
            Using bm As New Bitmap(ctl.Width, ctl.Height)
                ctl.DrawToBitmap(bm, New Rectangle(0, 0, ctl.Width, ctl.Height))
                Dim k As Double = If(dimpix > 0, dimpix / CDbl(Math.Max(ctl.Width, ctl.Height)), 1.0)
                Dim w As Integer = Math.Max(1, CInt(Math.Round(ctl.Width * k)))
                Dim h As Integer = Math.Max(1, CInt(Math.Round(ctl.Height * k)))
                Using out As New Bitmap(w, h)
                    Using g As Graphics = Graphics.FromImage(out)
                        g.Clear(Color.White)
                        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        g.DrawImage(bm, 0, 0, w, h)
                    End Using
                    out.Save(nomefile, ImageFormat.Jpeg)
                End Using
            End Using
        End Sub

        ''' <summary>Lets the user pick a DXF drawing to read; its name goes to nomefile.</summary>
        Public Function ProgApriDXF(ByVal ofd As OpenFileDialog, ByRef nomefile As String, ByVal mostraErrori As Boolean) As Boolean
            ofd.Filter = "Disegno DXF (*.dxf)|*.dxf|Tutti i file (*.*)|*.*"
            ofd.DefaultExt = "dxf"
            ofd.CheckFileExists = True
            If Not String.IsNullOrEmpty(nomefile) Then ofd.FileName = nomefile
            If ofd.ShowDialog() <> DialogResult.OK Then Return False
            nomefile = ofd.FileName
            Return True
        End Function

        ''' <summary>Opens a manual (PDF) of the manuals folder with the system viewer.</summary>
        Public Sub ApriManualePDF(Optional ByVal nome As String = "")
            If String.IsNullOrEmpty(nome) Then nome = "Manuale.pdf"
            Dim nf As String = Path.Combine(DirManuali, nome)
            Try
                If Not File.Exists(nf) Then Throw New FileNotFoundException("File non trovato.", nf)
                Process.Start(nf)
            Catch ex As Exception
                MessageBox.Show(String.Format("Impossibile aprire il manuale ""{0}"":{1}{2}", nf, Environment.NewLine, ex.Message), m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>Information window: program, release, what it does, demo state, folders.</summary>
        Public Sub ApriInformazioni(ByVal descrizione As String, ByVal owner As IWin32Window)
            Dim t As New System.Text.StringBuilder()
            t.AppendLine(m_titolo & " " & m_release)
            t.AppendLine(descrizione)
            t.AppendLine()
            t.AppendLine(If(DemoAttiva, "Versione dimostrativa (nessuna chiave di protezione).", "Versione con chiave."))
            t.AppendLine("Cartella programma: " & DirProgra)
            t.AppendLine("Cartella dati: " & DirDati)
            MessageBox.Show(owner, t.ToString(), m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        ''' <summary>
        ''' Support request: the current project is saved in the working folder and a mail is
        ''' prepared (mailto) with its name, so that the user can attach it.
        ''' </summary>
        Public Sub ApriInvioEMailPerAssistenza(ByVal owner As IWin32Window, ByVal sfd As SaveFileDialog, ByVal salva As FunzioneFile)
            Dim nf As String = Path.Combine(DirLavoro, "assistenza." & m_estensione)
            Try
                Directory.CreateDirectory(DirLavoro)
                salva(nf)
            Catch ex As Exception
                MessageBox.Show(owner, ex.Message, m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
            Dim corpo As String = String.Format("Programma: {0} {1}%0D%0AFile da allegare: {2}", m_titolo, m_release, Uri.EscapeDataString(nf))
            Dim url As String = String.Format("mailto:?subject={0}&body={1}", Uri.EscapeDataString("Assistenza " & m_titolo), corpo)
            Try
                Process.Start(url)
            Catch ex As Exception
                MessageBox.Show(owner, "Progetto salvato in:" & Environment.NewLine & nf & Environment.NewLine & "Allegarlo alla richiesta di assistenza.", m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

    End Class

End Namespace
