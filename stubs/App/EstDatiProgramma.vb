' Stand-in for the maker's library (OmniaIS): the program's data (g_dp): title, release, folders of
' this machine, command line, global options by category (built by the program's generators, saved
' and read back), licence state (no key can be had: always demo), current project file name.
Imports System.IO

Namespace OmniaIS

    Public Class EstDatiProgramma

        ''' <summary>Function that writes or reads the project to or from a file.</summary>
        Public Delegate Sub FunzioneFile(ByVal nomefile As String)

        Private ReadOnly m_titolo As String
        Private ReadOnly m_release As String
        Private ReadOnly m_estensione As String
        Private ReadOnly m_sigla As String
        Private ReadOnly m_moduli() As OmniaIS03.Chiave.IndiceModulo
        Private ReadOnly m_livello As Est.LivelloProtezione
        Private ReadOnly m_categorie As New List(Of String)
        Private ReadOnly m_generatori As New List(Of App.GeneraParametriDefault)
        Private ReadOnly m_parglo As New List(Of PrmParametri)
        Private m_datiCmd As String

        ''' <param name="datiCmd">Command line; empty: the arguments this process was started with.</param>
        ''' <param name="livello">Protection level.</param>
        ''' <param name="titolo">Program title ("IS Palificate").</param>
        ''' <param name="estensione">Extension of the project files, without dot.</param>
        ''' <param name="sigla">Short name, used for the options files.</param>
        ''' <param name="release">Release shown in the title and written in the project files.</param>
        ''' <param name="moduli">Modules of the key the program needs.</param>
        ''' <param name="nomeChiave">Name of the key (none can be had).</param>
        ''' <param name="generaParametri">Generator of the default options, called with each category.</param>
        ''' <param name="categorie">Categories of options: ParGlo(i) is categorie(i).</param>
        Public Sub New(ByVal datiCmd As String, ByVal livello As Est.LivelloProtezione, ByVal titolo As String,
                       ByVal estensione As String, ByVal sigla As String, ByVal release As String,
                       ByVal moduli() As OmniaIS03.Chiave.IndiceModulo, ByVal nomeChiave As String,
                       ByVal generaParametri As App.GeneraParametriDefault, ByVal categorie() As String,
                       ByVal generaParametriUtente As App.GeneraParametriDefault, ByVal categorieUtente() As String)
            m_titolo = If(titolo, String.Empty)
            m_release = If(release, String.Empty)
            m_estensione = If(estensione, String.Empty).TrimStart("."c)
            m_sigla = If(sigla, String.Empty)
            m_moduli = moduli
            m_livello = livello
            OmniaIS03.Direttori.titoloprog = m_titolo

            If String.IsNullOrEmpty(datiCmd) Then
                Dim a() As String = Environment.GetCommandLineArgs()
                m_datiCmd = String.Join(" ", a, 1, Math.Max(0, a.Length - 1))
            Else
                m_datiCmd = datiCmd
            End If

            AggiungiCategorie(generaParametri, categorie)
            AggiungiCategorie(generaParametriUtente, categorieUtente)
            UnitaMisura = New UMisConvenzioni()
        End Sub

        Private Sub AggiungiCategorie(ByVal gen As App.GeneraParametriDefault, ByVal cat() As String)
            If gen Is Nothing OrElse cat Is Nothing Then Return
            For Each c As String In cat
                m_categorie.Add(c)
                m_generatori.Add(gen)
                m_parglo.Add(gen(c))
            Next
        End Sub

#Region "Programma"
        Public ReadOnly Property TitoloProg As String
            Get
                Return m_titolo
            End Get
        End Property

        Public ReadOnly Property Release As String
            Get
                Return m_release
            End Get
        End Property

        ''' <summary>Extension of the project files (without dot).</summary>
        Public ReadOnly Property EstensioneFile As String
            Get
                Return m_estensione
            End Get
        End Property

        ''' <summary>Command line the program was started with ("fileinp=..." and the like).</summary>
        Public ReadOnly Property DatiCmd As String
            Get
                Return m_datiCmd
            End Get
        End Property

        ''' <summary>
        ''' Always True: the key check cannot pass without the maker's key, so the program always
        ''' runs as a demo. Nothing sets it off.
        ''' </summary>
        Public ReadOnly Property DemoAttiva As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Start of the program as without a key: the folders are made ready and the saved options
        ''' read back; the program goes on in demo mode. False only when the options cannot be
        ''' built (a category without defaults).
        ''' </summary>
        Public Function AvvioProgramma() As Boolean
            For i As Integer = 0 To m_parglo.Count - 1
                If m_parglo(i) Is Nothing Then
                    MessageBox.Show(String.Format("Opzioni ""{0}"" non definite.", m_categorie(i)), m_titolo, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Next
            Try
                Directory.CreateDirectory(DirDati)
                Directory.CreateDirectory(DirLavoro)
            Catch ex As Exception
            End Try
            For i As Integer = 0 To m_parglo.Count - 1
                Dim nf As String = NomeFileParametri(i)
                Try
                    If File.Exists(nf) Then m_parglo(i).Leggi(nf)
                Catch ex As Exception
                    ' An unreadable options file leaves the defaults.
                End Try
            Next
            Return True
        End Function

        ''' <summary>Title of the main window: program, release, project file, demo mark.</summary>
        Public ReadOnly Property IntestazioneProgramma As String
            Get
                Dim nf As String = If(String.IsNullOrEmpty(NomeFile), "Senza nome", Path.GetFileName(NomeFile))
                Return String.Format("{0} {1} - {2}{3}", m_titolo, m_release, nf, If(DemoAttiva, " [DEMO]", ""))
            End Get
        End Property

        ''' <summary>Unit conventions by which values are shown and read.</summary>
        Public Property UnitaMisura As UMisConvenzioni
#End Region

#Region "Cartelle"
        ''' <summary>Folder of the program (where the executable is).</summary>
        Public ReadOnly Property DirProgra As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
            End Get
        End Property

        ''' <summary>Folder of the user's data (options, catalogues): in the user's application data.</summary>
        Public ReadOnly Property DirDati As String
            Get
                Dim b As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                If String.IsNullOrEmpty(b) Then b = Path.GetTempPath()
                Return Path.Combine(b, "ObteRo")
            End Get
        End Property

        ''' <summary>Working folder for the files exchanged with other programs.</summary>
        Public ReadOnly Property DirLavoro As String
            Get
                Return Path.Combine(DirDati, "Lavoro")
            End Get
        End Property

        ''' <summary>Folder of the manuals (beside the program).</summary>
        Public ReadOnly Property DirManuali As String
            Get
                Return Path.Combine(DirProgra, "Manuali")
            End Get
        End Property

        ''' <summary>Folder of the local catalogues.</summary>
        Public ReadOnly Property DirCataloghi As String
            Get
                Return Path.Combine(DirDati, "Cataloghi")
            End Get
        End Property
#End Region

#Region "Parametri globali"
        ''' <summary>Global options of category i (the order given to the constructor).</summary>
        Public ReadOnly Property ParGlo(ByVal i As Integer) As PrmParametri
            Get
                Return m_parglo(i)
            End Get
        End Property

        Private Function IndiceCategoria(ByVal categoria As String) As Integer
            Dim i As Integer = m_categorie.IndexOf(categoria)
            If i < 0 Then Throw New ArgumentException(String.Format("Categoria di opzioni ""{0}"" sconosciuta.", categoria))
            Return i
        End Function

        Private Function NomeFileParametri(ByVal i As Integer) As String
            Return Path.Combine(DirDati, String.Format("{0}_{1}.prm", m_sigla, m_categorie(i)))
        End Function

        ''' <summary>Saves the options of category i, so that the next start reads them back.</summary>
        Public Sub SalvaParametriGlobali(ByVal i As Integer, ByVal eer As IErrAscoltatore)
            Try
                m_parglo(i).Salva(NomeFileParametri(i))
            Catch ex As Exception When eer IsNot Nothing
                eer.Errore(ex.Message, Err.LivelloErrore.Errore)
            End Try
        End Sub

        ''' <summary>
        ''' Opens the options window of a category (tree of branches and folders, values in a
        ''' grid). On OK the values are taken and saved; errors go to eer.
        ''' </summary>
        Public Function ApriGestioneParametriGlobali(ByVal categoria As String, ByVal owner As IWin32Window, ByVal eer As IErrAscoltatore) As Boolean
            Dim i As Integer = IndiceCategoria(categoria)
            Using f As New FrmParametri(m_parglo(i).Clone(), m_generatori(i))
                If f.ShowDialog(owner) <> DialogResult.OK Then Return False
                m_parglo(i).Copia(f.Parametri)
            End Using
            SalvaParametriGlobali(i, eer)
            Return True
        End Function
#End Region

    End Class

End Namespace
