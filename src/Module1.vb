' Starts the pile foundation program and holds the constants, global objects and enumerations that
' the rest of the program shares. Main first builds the program-data object g_dp and hands it a
' delegate that produces default parameter trees for three named categories. If the start-up check
' fails, Main stops there; otherwise it creates and resets the g_db and g_ri stores, lets the
' command line load data into g_db, and runs the main form. GeneraParametriGlobaliDefault picks
' one of three builders by category name, and each builder fills a PrmParametri tree of branches,
' folders and indexed, bounded values. The three globals are Nothing until Main assigns them, so
' any code that reads them depends on Main having reached that step.
Imports OmniaIS.UMis

''' <summary>
''' Members of a VB module are shared and can be reached without qualification from anywhere in the
''' project, which is how other code uses g_db, g_ri, the constants and the enumerations declared
''' here.
''' </summary>
Module Module1
    ''' <summary>
    ''' Double tolerances: NULLO is 1e-6 and the five NULLO_* names below it are 1e-4 each. Because
    ''' they are separate names with equal values, any one of them can be changed without moving the
    ''' others.
    ''' </summary>
    Public Const NULLO As Double = 0.000001
    Public Const NULLO_SOLF As Double = 0.0001
    Public Const NULLO_SOLC As Double = 0.0001
    Public Const NULLO_SPOT As Double = 0.0001
    Public Const NULLO_SPOR As Double = 0.0001
    Public Const NULLO_TEN As Double = 0.0001

    ''' <summary>
    ''' Program-data object, created as the first step of Main. It has no initializer, so it is
    ''' Nothing until that assignment, and every reader elsewhere depends on Main having run that
    ''' far.
    ''' </summary>
    Friend g_dp As OmniaIS.EstDatiProgramma

    ''' <summary>
    ''' Input and results stores. Main creates them only after g_dp.AvvioProgramma succeeds, so they
    ''' stay Nothing on the path where start-up ends early.
    ''' </summary>
    Friend g_db As DBPalificate = Nothing
    Friend g_ri As DBRisultati = Nothing

    ''' <summary>
    ''' This is a Public variable, not a Const, so any code in the project can change the value 10
    ''' at run time, and every later reader sees the changed value.
    ''' </summary>
    Public VER_FS_MAX As Double = 10

    Public Const DISTANZAMAXARCHI As Integer = 1
    ''' <summary>
    ''' VB gives leading zeros no octal meaning (octal needs the &amp;O prefix), so 020 is twenty
    ''' and 005 is five. The minimum, 5, therefore stays below the maximum, 20.
    ''' </summary>
    Public Const SUDDMAXARCHI As Integer = 020
    Public Const SUDDMINARCHI As Integer = 005

    ''' <summary>
    ''' As Const values, 48 and 100 can be used wherever VB requires a constant expression, such as
    ''' array bounds in a declaration or Case labels.
    ''' </summary>
    Public Const PFD_MAXPT_CER As Integer = 48
    Public Const PFD_MAXFER As Integer = 100

    '--------------------------------
    Public Const NCS_DA_DOL3D As Integer = 2
    ''' <summary>
    ''' These integer constants all equal 2, and NULLO_DA_DXF has the same value as NULLO (1e-6).
    ''' They are kept as distinct names, so changing one leaves the others untouched.
    ''' </summary>
    Public Const NCS_DA_DXF As Integer = 2
    Public Const NCS_DA_MOUSE As Integer = 2
    Public Const NULLO_DA_DXF As Double = 0.000001
    Public Const NCS_SOLL_F As Integer = 2
    Public Const NCS_SOLL_C As Integer = 2
    Public Const NCS_SPOS_T As Integer = 2
    Public Const NCS_SPOS_R As Integer = 2

    '--------------------------------
    Public Const PM1001 As Integer = 300
    ''' <summary>
    ''' Integer constants named by a two-letter prefix and a four-digit number, with values from 5
    ''' to 25000. Constants that share a prefix can differ, for instance 300 and 100 for the PM pair
    ''' and 30, 5, 100 and 40 for the SE group, so each value belongs to its own name and not to its
    ''' prefix.
    ''' </summary>
    Public Const PM1002 As Integer = 100
    Public Const TC1001 As Integer = 10
    Public Const TC1002 As Integer = 10
    Public Const TC1003 As Integer = 10
    Public Const TM1001 As Integer = 10
    Public Const TM1002 As Integer = 10
    Public Const TV1001 As Integer = 10
    Public Const TV1002 As Integer = 20
    Public Const TG1001 As Integer = 10
    Public Const TG1002 As Integer = 10
    Public Const SE1001 As Integer = 30
    Public Const SE1002 As Integer = 5
    Public Const SE1003 As Integer = 100
    Public Const SE1004 As Integer = 40
    Public Const EO1001 As Integer = 200
    Public Const EO1002 As Integer = 50
    Public Const CC1001 As Integer = 50
    Public Const CC1002 As Integer = 128
    Public Const SS1001 As Integer = 25000
    Public Const DV1001 As Integer = 25000
    Public Const TT1001 As Integer = 20
    Public Const TT1002 As Integer = 20
    Public Const ST1001 As Integer = 20
    Public Const ST1002 As Integer = 20
    Public Const ST1003 As Integer = 20
    Public Const PS1001 As Integer = 20
    Public Const PS1002 As Integer = 2000
    Public Const PC1001 As Integer = 20
    Public Const PC1002 As Integer = 2000
    Public Const QB1001 As Integer = 100
    Public Const QS1001 As Integer = 100
    Public Const RA1001 As Integer = 100
    Public Const TR1001 As Integer = 100
    Public Const KS1001 As Integer = 100
    Public Const NO1001 As Integer = 20
    Public Const NO1002 As Integer = 5
    Public Const NO1003 As Integer = 5
    Public Const NO1004 As Integer = 5
    Public Const WZ1001 As Integer = 100
    Public Const WZ1002 As Integer = 5
    Public Const RI1001 As Integer = 50
    Public Const RI1020 As Integer = 20
    Public Const RI1030 As Integer = 20
    Public Const RI1040 As Integer = 200
    '--------------------------------

    <STAThread()> _
    Public Sub Main()
        ' Main runs on a single-threaded apartment thread, set by the STAThread attribute above
        ' it, which Windows Forms needs for dialogs, the clipboard and drag and drop. The module
        ' list has one entry, ObteRo, the same name as the first parameter category below.
        Dim moduli() As OmniaIS03.Chiave.IndiceModulo = {OmniaIS03.Chiave.IndiceModulo.ObteRo}
        ' The default builders below are Private, so from this file they are reached only through
        ' this delegate. EstDatiProgramma receives it together with the category names, and
        ' GeneraParametriGlobaliDefault answers for exactly those three names.
        Dim generaParametri As New OmniaIS.App.GeneraParametriDefault(AddressOf GeneraParametriGlobaliDefault)
        ' Each name must match a Case label of GeneraParametriGlobaliDefault character for
        ' character. A name added here without a matching Case gets Nothing back from that
        ' function.
        Dim categorieParametri() As String = {"ObteRo", "ObteRo_Relazione", "ObteRo_Calcolo"}
        ' No per-user default parameters are supplied: both the user generator and its category
        ' list are passed as Nothing.
        Dim generaParametriUtente As OmniaIS.App.GeneraParametriDefault = Nothing
        Dim categorieParametriUtente() As String = Nothing

        ' The string literals and the protection level Nessuna are passed as they stand. The
        ' default-parameter delegate and the three category names travel with the object from here
        ' on.
        g_dp = New OmniaIS.EstDatiProgramma("", OmniaIS.Est.LivelloProtezione.Nessuna, "IS Palificate", "pe", "ple", "16", moduli, "CHIAVE_PROGRAMMA", generaParametri, categorieParametri, generaParametriUtente, categorieParametriUtente)
        ' A False result ends Main at once: no store is created, no form runs, and g_db and g_ri
        ' stay Nothing.
        If Not g_dp.AvvioProgramma() Then
            Exit Sub
        End If

        ' The input store is reset straight after construction, so the command-line step below
        ' starts from a freshly reset store.
        g_db = New DBPalificate()
        g_db.db3_db_reset()
        ' ProcessaRigaComando receives g_db and can fill it from the command line. When it returns
        ' False, a second reset clears whatever the call left behind, so the main form opens on a
        ' freshly reset store.
        If Not ImportaEsporta.ProcessaRigaComando(g_db) Then
            g_db.db3_db_reset()
        End If

        ' The results store is created and cleared only after the input store is settled. It is
        ' cleared with db3_db_azzera, not with the db3_db_reset used for g_db.
        g_ri = New DBRisultati()
        g_ri.db3_db_azzera()

        ' EnableVisualStyles only takes effect for controls created after the call, so it must
        ' come before New Principale(). DoEvents then processes any window messages already
        ' queued.
        Application.EnableVisualStyles()
        Application.DoEvents()
        ' Application.Run shows the main form and blocks until that form closes. After that, Main
        ' returns and the process ends.
        Application.Run(New Principale())
    End Sub

    ''' <summary>
    ''' Maps a category name to a newly built PrmParametri tree. Each builder creates the tree with
    ''' New, so two calls for the same name return two separate objects. A name that matches no Case
    ''' falls through to Return Nothing.
    ''' </summary>
    Private Function GeneraParametriGlobaliDefault(ByVal nomcat As String) As OmniaIS.PrmParametri
        Select Case nomcat
            Case "ObteRo"
                Return GeneraParametriGlobaliDefaultGenerali()
            Case "ObteRo_Relazione"
                Return GeneraParametriGlobaliDefaultRelazione()
            Case "ObteRo_Calcolo"
                Return GeneraParametriGlobaliDefaultCalcolo()
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds the first category as a tree. AggiungiRamo adds a branch, AggiungiCartella adds a
    ''' folder inside a branch, and each AggiungiPar* call adds one value with an index number, a
    ''' label, a Dimensione for numbers, a default and the bounds of its Convalida form. In the
    ''' calls shown, each default lies within its bounds, for example 50 within 0 to 100 for
    ''' transparency. The variable cartella is reassigned for each folder, so every AggiungiPar*
    ''' call lands in the folder created most recently above it.
    ''' </summary>
    Private Function GeneraParametriGlobaliDefaultGenerali() As OmniaIS.PrmParametri
        Dim cartella As OmniaIS.PrmParCartella
        Dim parametri As New OmniaIS.PrmParametri("Opzioni IS Palificate")

        ' Index numbers are chosen separately for each kind of value. The Generale folder holds
        ' both integer 3 and boolean 3, and the Sezioni folder uses 0 for a colour, a double and a
        ' boolean, so a number identifies a parameter only together with its kind.
        Dim ramo As OmniaIS.PrmParRamo = parametri.AggiungiRamo("Interfaccia Utente")
        cartella = ramo.AggiungiCartella("Generale")
        cartella.AggiungiParColor(1, "Colore testi nelle liste di elementi.", Color.FromArgb(222, 184, 135))
        cartella.AggiungiParColor(10, "Colore per indicare selezioni.", Color.FromArgb(222, 184, 135))
        cartella.AggiungiParIntegerConvalidaMinMax(0, "Percentuale di trasparenza per elementi non opachi.", Dimensione.Adimensionale, 50, 0, 100)
        cartella.AggiungiParIntegerConvalidaMinMax(3, "Percentuale di trasparenza per elementi non opachi (3D).", Dimensione.Adimensionale, 20, 0, 100)
        cartella.AggiungiParBoolean(2, "Avvia la finestra principale a tutto schermo.", True)
        cartella.AggiungiParBoolean(3, "Avvia le finestre secondarie a tutto schermo.", False)
        cartella.AggiungiParBoolean(4, "Ridimensiona caratteri all'avvio.", True)
        cartella.AggiungiParBoolean(5, "Modifica diretta dei parametri per la relazione di calcolo.", False)
        cartella.AggiungiParBoolean(14, "Permetti calcolo parallelo.", True)

        ' From here ramo refers to the Disegno branch, and the sottoramo assignments below
        ' (Modello, Informazioni e Risultati, Armature) nest under it until ramo is reassigned for
        ' the new-job defaults.
        ramo = parametri.AggiungiRamo("Disegno")
        Dim sottoramo As OmniaIS.PrmParRamo = ramo.AggiungiRamo("Modello")
        cartella = sottoramo.AggiungiCartella("Generale")
        ' Indices do not follow the order of appearance. This folder starts with double 26, and
        ' the doubles of this category run up to 140 (the generic-pile scale coefficient further
        ' down), so the highest number already in use has to be looked up before a new one is
        ' added.
        cartella.AggiungiParDoubleConvalidaMinMax(26, "Rapporto base/altezza carattere per caselle testo.", Dimensione.Lunghezza, 0.4, 0.1, 1.0)

        cartella = sottoramo.AggiungiCartella("Sezioni")
        cartella.AggiungiParColor(0, "Colore sezioni.", Color.AliceBlue)
        ' The Sezioni text sizes are coefficients with small minima (0.001 and 0.002), whereas the
        ' Pali folder below gives its text heights as lengths with a minimum of 1.0.
        cartella.AggiungiParDoubleConvalidaMin(0, "Coefficiente per dimensione testi quote.", Dimensione.Adimensionale, 0.04, 0.001)
        cartella.AggiungiParBoolean(0, "Adatta testi quote.", True)
        cartella.AggiungiParDoubleConvalidaMin(1, "Coefficiente per dimensione testi proprietà.", Dimensione.Adimensionale, 0.06, 0.002)
        cartella.AggiungiParColor(2, "Colore testi proprietà.", Color.FromArgb(222, 184, 135))
        cartella.AggiungiParColor(3, "Colore per indicazioni e informazioni aggiuntive.", Color.Red)
        cartella.AggiungiParColor(82, "Colore ferri.", Color.Violet)
        cartella.AggiungiParBoolean(1, "Disegna la numerazione dei vertici.", False)
        ' The bulb factor has a minimum of 1.0, so it can never fall below the drilling diameter.
        ' The default of 1.2 draws the bulb 20% wider than the drilling diameter.
        cartella.AggiungiParDoubleConvalidaMin(59, "Incremento del bulbo rispetto a diametro di perforazione (indicativo per fini grafici, micropali).", Dimensione.Adimensionale, 1.2, 1.0)

        cartella = sottoramo.AggiungiCartella("Pali")
        cartella.AggiungiParDoubleConvalidaMin(8, "Spessore bordo.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParColor(4, "Colore pali.", Color.AliceBlue)
        cartella.AggiungiParDoubleConvalidaMin(2, "Altezza testi quote principali.", Dimensione.Lunghezza, 25.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(32, "Altezza testi quote principali (pannello dettaglio).", Dimensione.Lunghezza, 25.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(33, "Altezza testi quote secondarie (pannello dettaglio).", Dimensione.Lunghezza, 12.5, 1.0)
        cartella.AggiungiParBoolean(6, "Adatta testi quote.", True)
        cartella.AggiungiParDoubleConvalidaMin(3, "Altezza testi proprietà.", Dimensione.Lunghezza, 25.0, 1.0)
        cartella.AggiungiParColor(5, "Colore testi proprietà.", Color.FromArgb(222, 184, 135))
        cartella.AggiungiParColor(6, "Colore per indicazioni e infomazioni aggiuntive.", Color.Red)

        cartella = sottoramo.AggiungiCartella("Punti maglia")
        cartella.AggiungiParColor(7, "Colore punti maglia.", Color.Red)
        cartella.AggiungiParDoubleConvalidaMin(4, "Diametro punti maglia.", Dimensione.Lunghezza, 10.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(9, "Spessore bordo.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(23, "Altezza testi.", Dimensione.Adimensionale, 10.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(31, "Altezza testi (pannello dettaglio).", Dimensione.Adimensionale, 40.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(25, "Altezza testo sist. di rif. locale.", Dimensione.Adimensionale, 5.0, 0.5)
        cartella.AggiungiParColor(19, "Colore sist. di rif. locale.", Color.Blue)

        cartella = sottoramo.AggiungiCartella("Forma libera")
        cartella.AggiungiParColor(8, "Colore contorno.", Color.Black)
        cartella.AggiungiParColor(9, "Colore interno (struttura).", Color.MintCream)
        cartella.AggiungiParColor(42, "Colore interno (sottofondo).", Color.WhiteSmoke)
        cartella.AggiungiParDoubleConvalidaMin(5, "Spessore bordo.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(6, "Diametro vertici.", Dimensione.Lunghezza, 10.0, 1.0)
        cartella.AggiungiParColor(11, "Colore punti di applicazione delle sollecitazioni.", Color.Blue)
        cartella.AggiungiParDoubleConvalidaMin(7, "Diametro punti di applicazione delle sollecitazioni.", Dimensione.Lunghezza, 10.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(21, "Spessore bordo simbolo punti di applicazione delle sollecitazioni.", Dimensione.Lunghezza, 1.0, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(22, "Spessore bordo contorno punti di applicazione delle sollecitazioni.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(24, "Altezza testi.", Dimensione.Adimensionale, 10.0, 1.0)

        cartella = sottoramo.AggiungiCartella("Stratigrafia")
        cartella.AggiungiParColor(12, "Colore contorno strati.", Color.Black)
        cartella.AggiungiParColor(13, "Colore contorno falde.", Color.Blue)
        cartella.AggiungiParColor(14, "Colore riempimento falde.", Color.Aqua)
        ' Integer indices of this category are 0 to 5, spread over several folders: 0 and 3 in
        ' Generale, 1 here, 5 in the colour maps, 2 in the reinforcement defaults and 4 in import.
        cartella.AggiungiParIntegerConvalidaMinMax(1, "Percentuale di trasparenza riempimento falde.", Dimensione.Adimensionale, 50, 0, 100)
        cartella.AggiungiParDoubleConvalidaMin(10, "Spessore bordo.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(11, "Rapporto larghezza / altezza per rappresentazione (pannello stratigrafia).", Dimensione.Adimensionale, 1.5, 0.5)
        cartella.AggiungiParDoubleConvalidaMin(28, "Larghezza per rappresentazione (pannello dettaglio).", Dimensione.Lunghezza, 50.0, 10.0)
        cartella.AggiungiParDoubleConvalidaMin(27, "Altezza testi quote.", Dimensione.Lunghezza, 25.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(30, "Altezza testi quote (pannello dettaglio).", Dimensione.Lunghezza, 25.0, 1.0)
        cartella.AggiungiParBoolean(7, "Adatta testi quote.", True)

        cartella = sottoramo.AggiungiCartella("Prove SPT")
        cartella.AggiungiParDoubleConvalidaMin(15, "Rapporto larghezza / altezza per rappresentazione.", Dimensione.Adimensionale, 0.5, 0.1)
        cartella.AggiungiParDoubleConvalidaMin(13, "Spessore linea.", Dimensione.Lunghezza, 1.0, 0.001)
        cartella.AggiungiParColor(16, "Colore linea.", Color.Red)
        cartella.AggiungiParColor(18, "Colore barre.", Color.Blue)
        cartella.AggiungiParDoubleConvalidaMin(17, "Altezza testi quote.", Dimensione.Lunghezza, 40.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(122, "Altezza testi titoli.", Dimensione.Lunghezza, 40.0, 1.0)

        cartella = sottoramo.AggiungiCartella("Prove CPT")
        cartella.AggiungiParDoubleConvalidaMin(14, "Rapporto larghezza / altezza per rappresentazione.", Dimensione.Adimensionale, 0.5, 0.1)
        cartella.AggiungiParDoubleConvalidaMin(12, "Spessore linea, qc.", Dimensione.Lunghezza, 1.0, 0.001)
        cartella.AggiungiParColor(15, "Colore linea, qc.", Color.Red)
        cartella.AggiungiParDoubleConvalidaMin(16, "Spessore linea, fs.", Dimensione.Lunghezza, 0.5, 0.001)
        cartella.AggiungiParColor(17, "Colore linea, fs.", Color.Blue)
        cartella.AggiungiParDoubleConvalidaMin(18, "Altezza testi quote.", Dimensione.Lunghezza, 10.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(123, "Altezza testi titoli.", Dimensione.Lunghezza, 40.0, 1.0)

        ' The diagram folders of this branch repeat one pattern of ratios, line widths, text
        ' coefficients and colours, each with its own block of doubles. The blocks are 83–90
        ' (Geotecnica), 73–82 (Sollecitazioni), 110–117 (Verifiche), 91–98 (Mobilitazione) and
        ' 124–133 (Interazione). The secondary-line widths 118 to 121 sit outside their folders'
        ' blocks, while Interazione's 127 sits inside its own.
        sottoramo = ramo.AggiungiRamo("Informazioni e Risultati")
        cartella = sottoramo.AggiungiCartella("Generale")
        cartella.AggiungiParDoubleConvalidaMin(19, "Altezza testi.", Dimensione.Adimensionale, 10.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(29, "Altezza testi (pannello dettaglio).", Dimensione.Adimensionale, 30.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(20, "Spessore linee.", Dimensione.Lunghezza, 0.5, 0.001)
        cartella.AggiungiParColor(20, "Colore sfondo titoli standard.", Color.BurlyWood)
        cartella.AggiungiParColor(21, "Colore sfondo testi standard.", Color.WhiteSmoke)

        cartella = sottoramo.AggiungiCartella("Interazione")
        ' Three distances in pile diameters with defaults 3, 4 and 8, rising from level 1 to level
        ' 3. Each has only a minimum of 1.0, so nothing here keeps the three in increasing order.
        cartella.AggiungiParDoubleConvalidaMin(43, "Livello 1: distanza indicativa oltre cui l'interazione tra i pali è poco significativa [diametri medi del palo].", Dimensione.Adimensionale, 3.0, 1.0)
        cartella.AggiungiParColor(32, "Livello 1: colore linea.", Color.Red)
        cartella.AggiungiParDoubleConvalidaMin(44, "Livello 2: distanza indicativa oltre cui l'interazione tra i pali non è significativa [diametri medi del palo].", Dimensione.Adimensionale, 4.0, 1.0)
        cartella.AggiungiParColor(33, "Livello 2: colore linea.", Color.Orange)
        cartella.AggiungiParDoubleConvalidaMin(45, "Livello 3: distanza indicativa oltre cui l'interazione tra i pali è nulla [diametri medi del palo].", Dimensione.Adimensionale, 8.0, 1.0)
        cartella.AggiungiParColor(34, "Livello 3: colore linea.", Color.Green)

        cartella = sottoramo.AggiungiCartella("Geotecnica")
        cartella.AggiungiParDoubleConvalidaMin(83, "Rapporto altezza / lunghezza per rappresentazione (2D).", Dimensione.Lunghezza, 0.4, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(84, "Rapporto altezza / lunghezza per rappresentazione (3D).", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(85, "Spessore linea diagrammi.", Dimensione.Lunghezza, 4.0, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(118, "Spessore linee secondarie.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(86, "Coefficiente per altezza testi valori diagrammi.", Dimensione.Adimensionale, 0.02, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(87, "Coefficiente per altezza testi nomi diagrammi (ascisse).", Dimensione.Adimensionale, 0.03, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(88, "Coefficiente per altezza testi nomi diagrammi (ordinate).", Dimensione.Adimensionale, 0.02, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(89, "Coefficiente per altezza testo titolo.", Dimensione.Adimensionale, 0.04, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(90, "Spessore linea bordi.", Dimensione.Lunghezza, 2.0, 0.001)
        cartella.AggiungiParColor(52, "Colore bordo.", Color.Black)
        cartella.AggiungiParColor(53, "Colore sfondo.", Color.WhiteSmoke)
        cartella.AggiungiParColor(54, "Pressione verticale totale.", Color.Red)
        cartella.AggiungiParColor(55, "Pressione neutra.", Color.Blue)
        cartella.AggiungiParColor(56, "Pressione verticale efficace.", Color.Green)
        cartella.AggiungiParColor(57, "Attrito laterale max., compressione.", Color.Green)
        cartella.AggiungiParColor(58, "Attrito laterale max., trazione.", Color.Red)
        cartella.AggiungiParColor(59, "Pressione laterale max.", Color.Purple)
        cartella.AggiungiParColor(60, "Modulo di reazione orizzontale.", Color.Gray)
        cartella.AggiungiParColor(71, "Liquefazione: CSR.", Color.Purple)
        cartella.AggiungiParColor(72, "Liquefazione: CRR.", Color.Blue)
        cartella.AggiungiParColor(73, "Liquefazione: Fsl, maggiore di 1.0", Color.BurlyWood)
        cartella.AggiungiParColor(74, "Liquefazione: Fsl, minore di 1.0.", Color.Red)

        cartella = sottoramo.AggiungiCartella("Sollecitazioni")
        ' Colours 43 to 49 plus 83 give each internal force a positive and a negative colour. By
        ' default each pair has the same colour, so the two signs look the same until a user
        ' changes one of them.
        cartella.AggiungiParDoubleConvalidaMin(73, "Rapporto altezza / lunghezza per rappresentazione (2D).", Dimensione.Lunghezza, 0.4, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(81, "Rapporto altezza / lunghezza per rappresentazione (3D).", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(76, "Spessore linea diagrammi.", Dimensione.Lunghezza, 4.0, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(119, "Spessore linee secondarie.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(77, "Coefficiente per altezza testi valori diagrammi.", Dimensione.Adimensionale, 0.02, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(80, "Coefficiente per altezza testi nomi diagrammi (ascisse).", Dimensione.Adimensionale, 0.03, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(82, "Coefficiente per altezza testi nomi diagrammi (ordinate).", Dimensione.Adimensionale, 0.02, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(78, "Coefficiente per altezza testo titolo.", Dimensione.Adimensionale, 0.04, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(79, "Spessore linea bordi.", Dimensione.Lunghezza, 2.0, 0.001)
        cartella.AggiungiParColor(50, "Colore bordo.", Color.Black)
        cartella.AggiungiParColor(51, "Colore sfondo.", Color.WhiteSmoke)
        cartella.AggiungiParColor(43, "Sorzo normale, positivo.", Color.Green)
        cartella.AggiungiParColor(44, "Sorzo normale, negativo.", Color.Green)
        cartella.AggiungiParColor(45, "Taglio, positivo.", Color.Blue)
        cartella.AggiungiParColor(46, "Taglio, negativo.", Color.Blue)
        cartella.AggiungiParColor(47, "Momento flettente, positivo.", Color.Red)
        cartella.AggiungiParColor(48, "Momento flettente, negativo.", Color.Red)
        cartella.AggiungiParColor(49, "Momento torcente, positivo.", Color.Purple)
        cartella.AggiungiParColor(83, "Momento torcente, negativo.", Color.Purple)

        cartella = sottoramo.AggiungiCartella("Verifiche")
        cartella.AggiungiParDoubleConvalidaMin(110, "Rapporto altezza / lunghezza per rappresentazione (2D).", Dimensione.Lunghezza, 0.4, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(111, "Rapporto altezza / lunghezza per rappresentazione (3D).", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(112, "Spessore linea diagrammi.", Dimensione.Lunghezza, 4.0, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(120, "Spessore linee secondarie.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(113, "Coefficiente per altezza testi valori diagrammi.", Dimensione.Adimensionale, 0.02, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(114, "Coefficiente per altezza testi nomi diagrammi (ascisse).", Dimensione.Adimensionale, 0.03, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(115, "Coefficiente per altezza testi nomi diagrammi (ordinate).", Dimensione.Adimensionale, 0.02, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(116, "Coefficiente per altezza testo titolo.", Dimensione.Adimensionale, 0.04, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(117, "Spessore linea bordi.", Dimensione.Lunghezza, 2.0, 0.001)
        cartella.AggiungiParColor(65, "Colore bordo.", Color.Black)
        cartella.AggiungiParColor(66, "Colore sfondo.", Color.WhiteSmoke)
        ' A custom dark green from FromArgb(0, 60, 0) marks safety factors above 1.0, and red
        ' marks those below.
        cartella.AggiungiParColor(67, "Coefficiente di sicurezza, maggiore di 1.0.", Color.FromArgb(0, 60, 0))
        cartella.AggiungiParColor(68, "Coefficiente di sicurezza, minore di 1.0.", Color.Red)
        cartella.AggiungiParColor(69, "Sollecitazione.", Color.Purple)
        cartella.AggiungiParColor(70, "Resistenza.", Color.Blue)

        cartella = sottoramo.AggiungiCartella("Mobilitazione")
        cartella.AggiungiParDoubleConvalidaMin(91, "Rapporto altezza / lunghezza per rappresentazione (2D).", Dimensione.Adimensionale, 0.75, 0.1)
        cartella.AggiungiParDoubleConvalidaMin(92, "Rapporto altezza / lunghezza per rappresentazione (3D).", Dimensione.Adimensionale, 0.75, 0.1)
        cartella.AggiungiParDoubleConvalidaMin(93, "Spessore linea diagrammi.", Dimensione.Lunghezza, 4.0, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(121, "Spessore linee secondarie.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(94, "Coefficiente per altezza testi valori diagrammi.", Dimensione.Adimensionale, 0.02, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(95, "Coefficiente per altezza testi nomi diagrammi (ascisse).", Dimensione.Adimensionale, 0.03, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(96, "Coefficiente per altezza testi nomi diagrammi (ordinate).", Dimensione.Adimensionale, 0.02, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(97, "Coefficiente per altezza testo titolo.", Dimensione.Adimensionale, 0.04, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(98, "Spessore linea bordi.", Dimensione.Lunghezza, 2.0, 0.001)
        cartella.AggiungiParColor(61, "Colore bordo.", Color.Black)
        cartella.AggiungiParColor(62, "Colore sfondo.", Color.WhiteSmoke)
        cartella.AggiungiParColor(63, "Curva di mobilitazione.", Color.Blue)
        cartella.AggiungiParColor(64, "Punti sulla curva.", Color.Blue)

        ' This is the second folder named Interazione in the same branch (the first is above); the
        ' two are told apart only by what they contain.
        cartella = sottoramo.AggiungiCartella("Interazione")
        ' This is the only value in the folder with both bounds: 5 to 20 diameters around a
        ' default of 10. Calculation-category double 43 also holds a distance of 10 diameters, but
        ' with only a minimum of 1, and the two are separate parameters in separate categories.
        cartella.AggiungiParDoubleConvalidaMinMax(133, "Distanza di calcolo, in numero di diametri.", Dimensione.Adimensionale, 10.0, 5.0, 20.0)
        cartella.AggiungiParDoubleConvalidaMin(124, "Rapporto altezza / lunghezza per rappresentazione (2D).", Dimensione.Adimensionale, 0.75, 0.1)
        cartella.AggiungiParDoubleConvalidaMin(125, "Rapporto altezza / lunghezza per rappresentazione (3D).", Dimensione.Adimensionale, 0.75, 0.1)
        cartella.AggiungiParDoubleConvalidaMin(126, "Spessore linea diagrammi.", Dimensione.Lunghezza, 4.0, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(127, "Spessore linee secondarie.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(128, "Coefficiente per altezza testi valori diagrammi.", Dimensione.Adimensionale, 0.02, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(129, "Coefficiente per altezza testi nomi diagrammi (ascisse).", Dimensione.Adimensionale, 0.03, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(130, "Coefficiente per altezza testi nomi diagrammi (ordinate).", Dimensione.Adimensionale, 0.02, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(131, "Coefficiente per altezza testo titolo.", Dimensione.Adimensionale, 0.04, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(132, "Spessore linea bordi.", Dimensione.Lunghezza, 2.0, 0.001)
        cartella.AggiungiParColor(75, "Colore bordo.", Color.Black)
        cartella.AggiungiParColor(76, "Colore sfondo.", Color.WhiteSmoke)
        cartella.AggiungiParColor(77, "Curve dei cedimenti.", Color.Blue)
        cartella.AggiungiParColor(78, "Punti sulle curve.", Color.Blue)

        cartella = sottoramo.AggiungiCartella("Mappe colorate")
        cartella.AggiungiParColor(79, "Colore medio.", Color.WhiteSmoke)
        cartella.AggiungiParColor(80, "Colore superiore.", Color.Blue)
        cartella.AggiungiParColor(81, "Colore inferiore.", Color.Red)
        cartella.AggiungiParDoubleConvalidaMin(134, "Altezza testi legenda.", Dimensione.Adimensionale, 10.0, 1.0)
        ' Integer 5 sets the number of boxes in the colour scale, defaulting to 12 with no upper
        ' bound and at least 8.
        cartella.AggiungiParIntegerConvalidaMin(5, "Numero di riquadri della scala.", Dimensione.Adimensionale, 12, 8)
        cartella.AggiungiParDoubleConvalidaMin(136, "Coefficiente lato riquadro.", Dimensione.Adimensionale, 1.5, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(137, "Coefficiente larghezza legenda.", Dimensione.Adimensionale, 6.0, 4.0)
        cartella.AggiungiParDoubleConvalidaMin(135, "Dimensioni bollino [diametri medi del palo].", Dimensione.Adimensionale, 1.5, 1.0)

        sottoramo = ramo.AggiungiRamo("Armature")
        cartella = sottoramo.AggiungiCartella("Pali")
        cartella.AggiungiParDoubleConvalidaMin(34, "Spessore bordo.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParColor(22, "Colore bordo.", Color.Black)
        cartella.AggiungiParColor(31, "Colore asse palo.", Color.Red)
        cartella.AggiungiParDoubleConvalidaMin(35, "Altezza testi quote.", Dimensione.Lunghezza, 25.0, 1.0)
        cartella.AggiungiParBoolean(9, "Adatta testi quote.", True)
        cartella.AggiungiParColor(24, "Colore testi quote.", Color.Black)
        cartella.AggiungiParDoubleConvalidaMin(42, "Spessore tratto quote.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParColor(23, "Colore tratto quote.", Color.Red)

        cartella = sottoramo.AggiungiCartella("Armatura longitudinale")
        cartella.AggiungiParDoubleConvalidaMin(36, "Spessore tratto barre.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParColor(29, "Colore barre.", Color.Purple)
        cartella.AggiungiParBoolean(13, "Rappresenta solo barre esterne.", True)
        cartella.AggiungiParDoubleConvalidaMin(37, "Spessore barre (esplosi).", Dimensione.Lunghezza, 1.0, 0.001)
        cartella.AggiungiParColor(25, "Colore barre (esplosi).", Color.Green)
        cartella.AggiungiParDoubleConvalidaMin(38, "Altezza testi quote (esplosi).", Dimensione.Lunghezza, 25.0, 1.0)
        cartella.AggiungiParBoolean(10, "Adatta testi quote (esplosi).", True)
        cartella.AggiungiParColor(26, "Colore testi quote (esplosi).", Color.Black)

        cartella = sottoramo.AggiungiCartella("Armatura trasversale")
        cartella.AggiungiParDoubleConvalidaMin(39, "Spessore tratto staffe.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParColor(30, "Colore staffe.", Color.Purple)
        cartella.AggiungiParDoubleConvalidaMin(41, "Altezza testi quote (campi staffe).", Dimensione.Lunghezza, 25.0, 1.0)
        cartella.AggiungiParBoolean(12, "Adatta testi quote (campi staffe).", True)
        cartella.AggiungiParColor(28, "Colore testi quote (campi staffe).", Color.Black)
        cartella.AggiungiParDoubleConvalidaMin(40, "Spessore tratto quote.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParColor(27, "Colore tratto quote.", Color.Red)

        cartella = sottoramo.AggiungiCartella("Sezioni")
        ' One drawing-scale coefficient for each non-Nessuno TipoPalo member: 71 for C.A. piles,
        ' 72 for micropiles, 109 for screw piles and 140 for generic piles. Each has a minimum of
        ' 1.0, and the defaults are 1.0, 2.0, 1.5 and 1.0.
        cartella.AggiungiParDoubleConvalidaMin(71, "Palo C.A.: coefficiente di scala per disegno sezione.", Dimensione.Adimensionale, 1.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(72, "Micropalo: coefficiente di scala per disegno sezione.", Dimensione.Adimensionale, 2.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(109, "Palo a vite: coefficiente di scala per disegno sezione.", Dimensione.Adimensionale, 1.5, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(140, "Palo Generico.: coefficiente di scala per disegno sezione.", Dimensione.Adimensionale, 1.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(69, "Testi: altezza 1 (titoli).", Dimensione.Lunghezza, 20.0, 1.0)
        cartella.AggiungiParColor(40, "Testi: colore 1 (titoli).", Color.Black)
        cartella.AggiungiParDoubleConvalidaMin(70, "Testi: altezza 2 (indicazioni).", Dimensione.Lunghezza, 10.0, 1.0)
        cartella.AggiungiParColor(41, "Testi: colore 2 (indicazioni).", Color.Black)
        cartella.AggiungiParDoubleConvalidaMin(60, "Pali: spessore tratto.", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParColor(35, "Pali: colore tratto.", Color.Black)
        cartella.AggiungiParDoubleConvalidaMin(61, "Barre: spessore 1 (tratto sottile).", Dimensione.Lunghezza, 0.1, 0.001)
        cartella.AggiungiParColor(36, "Barre: colore 1. (tratto sottile)", Color.Red)
        cartella.AggiungiParDoubleConvalidaMin(62, "Barre: spessore 2 (tratto spesso).", Dimensione.Lunghezza, 0.2, 0.001)
        cartella.AggiungiParColor(37, "Barre: colore 2 (tratto spesso).", Color.Green)
        cartella.AggiungiParDoubleConvalidaMin(64, "Barre: coefficiente moltiplicatore diametro per disegno.", Dimensione.Lunghezza, 2.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(65, "Barre: coefficiente croce/cerchio per disegno.", Dimensione.Lunghezza, 3.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(63, "Staffe: spessore tratto.", Dimensione.Lunghezza, 0.2, 0.001)
        cartella.AggiungiParColor(38, "Staffe: colore tratto.", Color.Purple)
        cartella.AggiungiParDoubleConvalidaMin(68, "Staffe: spessore tratto (esplosi).", Dimensione.Lunghezza, 1.0, 0.001)
        cartella.AggiungiParColor(39, "Staffe: colore tratto (esplosi).", Color.Green)

        ' Defaults for a new job. A new C.A. pile is 800 long with top and bottom diameters of 60.
        ' The micropile tube defaults run 12.37 inner, 13.97 outer, 15.0 drilling, but each has
        ' only its own minimum (1, 2, 2), so that ordering is not enforced here.
        ramo = parametri.AggiungiRamo("Valori predefiniti per nuovo lavoro")
        cartella = ramo.AggiungiCartella("Pali")
        cartella.AggiungiParDoubleConvalidaMin(48, "Palo C.A.: lunghezza.", Dimensione.Lunghezza, 800.0, 100.0)
        cartella.AggiungiParDoubleConvalidaMin(49, "Palo C.A.: diametro base superiore.", Dimensione.Lunghezza, 60.0, 10.0)
        cartella.AggiungiParDoubleConvalidaMin(50, "Palo C.A.: diametro base inferiore.", Dimensione.Lunghezza, 60.0, 10.0)
        cartella.AggiungiParDoubleConvalidaMin(51, "Micropalo: lunghezza.", Dimensione.Lunghezza, 600.0, 100.0)
        cartella.AggiungiParDoubleConvalidaMin(52, "Micropalo: diametro interno tubo.", Dimensione.Lunghezza, 12.37, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(53, "Micropalo: diametro esterno tubo.", Dimensione.Lunghezza, 13.97, 2.0)
        cartella.AggiungiParDoubleConvalidaMin(54, "Micropalo: diametro perforazione.", Dimensione.Lunghezza, 15.0, 2.0)
        ' The two stiffness percentages are each bounded 0 to 100 on their own, so their sum can
        ' range from 0 to 200. The defaults are 100 and 0.
        cartella.AggiungiParDoubleConvalidaMinMax(74, "Micropalo: contributo alla rigidezza della malta interna [%].", Dimensione.Adimensionale, 100.0, 0.0, 100.0)
        cartella.AggiungiParDoubleConvalidaMinMax(75, "Micropalo: contributo alla rigidezza della malta esterna [%].", Dimensione.Adimensionale, 0.0, 0.0, 100.0)
        ' By default a screw pile has a smooth part of 600 and a screw part of 200, 800 in all.
        ' The helix defaults are a diameter of 28 and a pitch of 28, and the tip values may go
        ' down to 0.
        cartella.AggiungiParDoubleConvalidaMin(99, "Palo a vite: lunghezza tratto liscio.", Dimensione.Lunghezza, 600.0, 100.0)
        cartella.AggiungiParDoubleConvalidaMin(100, "Palo a vite: lunghezza tratto a vite.", Dimensione.Lunghezza, 200.0, 100.0)
        cartella.AggiungiParDoubleConvalidaMin(101, "Palo a vite: diametro interno tubo.", Dimensione.Lunghezza, 12.37, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(102, "Palo a vite: diametro esterno tubo.", Dimensione.Lunghezza, 13.97, 2.0)
        cartella.AggiungiParDoubleConvalidaMin(103, "Palo a vite: diametro spira elicoidale.", Dimensione.Lunghezza, 28.0, 2.0)
        cartella.AggiungiParDoubleConvalidaMin(104, "Palo a vite: passo spira elicoidale.", Dimensione.Lunghezza, 28.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(105, "Palo a vite: spessore spira elicoidale.", Dimensione.Lunghezza, 1.0, 0.01)
        cartella.AggiungiParDoubleConvalidaMin(106, "Palo a vite: lunghezza punta per penetrazione nel terreno.", Dimensione.Lunghezza, 25.0, 0.0)
        cartella.AggiungiParDoubleConvalidaMin(107, "Palo a vite: larghezza punta per penetrazione nel terreno.", Dimensione.Lunghezza, 16.0, 0.0)
        cartella.AggiungiParDoubleConvalidaMin(108, "Palo a vite: spessore punta per penetrazione nel terreno.", Dimensione.Lunghezza, 2.5, 0.0)

        cartella = ramo.AggiungiCartella("Armature")
        ' Lap and bend lengths come both as absolute values (138 = 80, 46 = 25) and in bar
        ' diameters (139 = 50, 47 = 15). With the default longitudinal diameter of 1.4, the
        ' diameter forms give 50 × 1.4 = 70 and 15 × 1.4 = 21. For stirrups, 10 diameters of the
        ' default 1.0 gives 10, against the absolute 15 of double 66.
        cartella.AggiungiParDoubleConvalidaMin(55, "Arm. longitudinale: copriferro (asse ferro).", Dimensione.Lunghezza, 5.0, 1.0)
        ' Integer 2 sets the number of longitudinal bars, defaulting to 8 with a minimum of 4.
        cartella.AggiungiParIntegerConvalidaMin(2, "Arm. longitudinale: numero ferri.", Dimensione.Lunghezza, 8, 4)
        cartella.AggiungiParDoubleConvalidaMin(56, "Arm. longitudinale: diametro.", Dimensione.Lunghezza, 1.4, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(138, "Arm. longitudinale: lunghezza riprese.", Dimensione.Lunghezza, 80.0, 0.0)
        cartella.AggiungiParDoubleConvalidaMin(139, "Arm. longitudinale: lunghezza riprese [diametri ferro].", Dimensione.Adimensionale, 50.0, 0.0)
        cartella.AggiungiParDoubleConvalidaMin(46, "Arm. longitudinale: lunghezza pieghi ferri di ripresa.", Dimensione.Lunghezza, 25.0, 0.0)
        cartella.AggiungiParDoubleConvalidaMin(47, "Arm. longitudinale: lunghezza pieghi ferri di ripresa [diametri ferro].", Dimensione.Adimensionale, 15.0, 0.0)
        cartella.AggiungiParDoubleConvalidaMin(57, "Arm. trasversale: passo.", Dimensione.Lunghezza, 20.0, 1.0)
        cartella.AggiungiParDoubleConvalidaMin(58, "Arm. trasversale: diametro.", Dimensione.Lunghezza, 1.0, 0.001)
        cartella.AggiungiParDoubleConvalidaMin(66, "Arm. trasversale: lunghezza pieghi staffe.", Dimensione.Lunghezza, 15.0, 0.0)
        cartella.AggiungiParDoubleConvalidaMin(67, "Arm. trasversale: lunghezza pieghi staffe [diametri ferro].", Dimensione.Adimensionale, 10.0, 0.0)

        ' Import settings: integer 4 is the number of piles per row, from 1 to 20 with a default
        ' of 4. Boolean 15 is the highest boolean index of this category, which uses 0 to 7, 9, 10
        ' and 12 to 15; 8 and 11 do not appear in this builder.
        ramo = parametri.AggiungiRamo("Importazione ed Esportazione dati")
        sottoramo = ramo.AggiungiRamo("Importazione")
        cartella = sottoramo.AggiungiCartella("Da IS Muri")
        cartella.AggiungiParIntegerConvalidaMinMax(4, "Numero di pali da importare, per ogni fila.", Dimensione.Adimensionale, 4, 1, 20)
        cartella.AggiungiParBoolean(15, "Sbanca stratigrafia.", True)

        Return parametri
    End Function

    ''' <summary>
    ''' Builds the second category, which sets what the generated report contains and how it is laid
    ''' out. It uses the same branch, folder and indexed-value calls as the first builder, with its
    ''' own index numbers.
    ''' </summary>
    Private Function GeneraParametriGlobaliDefaultRelazione() As OmniaIS.PrmParametri
        Dim cartella As OmniaIS.PrmParCartella
        Dim parametri As New OmniaIS.PrmParametri("Opzioni IS Palificate - Relazione")

        Dim ramo As OmniaIS.PrmParRamo = parametri.AggiungiRamo("Compilazione della Relazione")
        cartella = ramo.AggiungiCartella("Generale")
        ' Integer 0 is the report type, 0 to 2. The image limits follow: 800 pixels within 100 to
        ' 1600, a width of 16.5 cm that equals its own maximum, and a height of 10 cm within 5 to
        ' 24.
        cartella.AggiungiParIntegerConvalidaMinMax(0, "Tipologia di relazione.", Dimensione.Adimensionale, 0, 0, 2)
        cartella.AggiungiParIntegerConvalidaMinMax(4, "Massima dimensione in pixel di un'immagine.", Dimensione.Adimensionale, 800, 100, 1600)
        cartella.AggiungiParDoubleConvalidaMinMax(0, "Massima larghezza in cm di un'immagine.", Dimensione.Adimensionale, 16.5, 5.0, 16.5)
        cartella.AggiungiParDoubleConvalidaMinMax(1, "Massima altezza in cm di un'immagine.", Dimensione.Adimensionale, 10.0, 5.0, 24.0)
        ' Font sizes default to 12 for paragraphs and 8 for tables and captions, each within 4 to
        ' 16.
        cartella.AggiungiParIntegerConvalidaMinMax(1, "Altezza carattere per i paragrafi.", Dimensione.Adimensionale, 12, 4, 16)
        cartella.AggiungiParIntegerConvalidaMinMax(2, "Altezza carattere per le tabelle numeriche.", Dimensione.Adimensionale, 8, 4, 16)
        cartella.AggiungiParIntegerConvalidaMinMax(3, "Altezza carattere per le didascalie.", Dimensione.Adimensionale, 8, 4, 16)
        ' The only string value in the three builders: the report font name, given as a plain
        ' string with no validation.
        cartella.AggiungiParString(0, "Nome del font da utilizzare per la relazione.", "Times New Roman")

        cartella = ramo.AggiungiCartella("Normativa")
        cartella.AggiungiParBoolean(0, "Inserisci elenco dettagliato delle normative utilizzate.", False)
        cartella.AggiungiParBoolean(1, "Inserisci i dati sui materiali.", True)

        cartella = ramo.AggiungiCartella("Tipologie di palo")
        cartella.AggiungiParBoolean(2, "Inserisci il disegno del palo.", True)
        cartella.AggiungiParBoolean(3, "Inserisci le quote del palo nei disegni.", True)
        cartella.AggiungiParBoolean(4, "Inserisci i dati geometrici del palo nei disegni.", False)
        cartella.AggiungiParBoolean(5, "Inserisci la tabella con i dati del palo.", True)

        cartella = ramo.AggiungiCartella("Stratigrafie")
        cartella.AggiungiParBoolean(6, "Inserisci il disegno della stratigrafia.", True)
        cartella.AggiungiParBoolean(7, "Inserisci le quote della stratigrafia nei disegni.", True)
        cartella.AggiungiParBoolean(8, "Inserisci i dati della stratigrafia nei disegni.", True)

        cartella = ramo.AggiungiCartella("Prove penetrometriche")
        cartella.AggiungiParBoolean(9, "Inserisci il disegno della prova.", True)
        cartella.AggiungiParBoolean(10, "Inserisci le quote della prova nei disegni.", True)

        cartella = ramo.AggiungiCartella("Pianta palificata")
        cartella.AggiungiParBoolean(11, "Inserisci il disegno della pianta.", True)
        cartella.AggiungiParBoolean(12, "Inserisci gli indici dei punti nei disegni.", True)
        cartella.AggiungiParBoolean(13, "Inserisci i nomi del punti nei disegni.", True)
        cartella.AggiungiParBoolean(14, "Inserisci il riassunto delle verifiche nei disegni.", True)
        ' Text and diagram-line scale factors for the plan drawing, each from 0.1 to 10 with a
        ' neutral default of 1.0.
        cartella.AggiungiParDoubleConvalidaMinMax(2, "Coefficiente di scala per i testi.", Dimensione.Adimensionale, 1.0, 0.1, 10.0)
        cartella.AggiungiParDoubleConvalidaMinMax(3, "Coefficiente di scala per linee diagrammi.", Dimensione.Adimensionale, 1.0, 0.1, 10.0)

        cartella = ramo.AggiungiCartella("Azioni in testa ai pali")
        ' The booleans of this category are numbered 0 to 21 with no gap, but not in order of
        ' appearance: 19 and 20 here come before 15 to 18 in the next folders, and 21 comes last.
        cartella.AggiungiParBoolean(19, "Inserisci tabella delle azioni esterne.", True)
        cartella.AggiungiParBoolean(20, "Riassumi prima delle sollecitazioni.", True)

        cartella = ramo.AggiungiCartella("Sollecitazioni")
        cartella.AggiungiParBoolean(15, "Inserisci i diagrammi di sollecitazione.", True)
        cartella.AggiungiParBoolean(16, "Inserisci le tabelle delle sollecitazioni.", True)

        cartella = ramo.AggiungiCartella("Verifiche")
        cartella.AggiungiParBoolean(17, "Inserisci i diagrammi di verifica.", True)
        cartella.AggiungiParBoolean(18, "Inserisci le tabelle delle verifiche.", True)
        cartella.AggiungiParBoolean(21, "Ricerca ed inserisci il dettaglio del solo caso peggiore.", True)

        Return parametri
    End Function

    ''' <summary>
    ''' Builds the third category: calculation spacings, settlement ratios, and the switches for
    ''' forces, settlements and checks. Its doubles run from 0 to 43 and its booleans from 0 to 5.
    ''' </summary>
    Private Function GeneraParametriGlobaliDefaultCalcolo() As OmniaIS.PrmParametri
        Dim cartella As OmniaIS.PrmParCartella
        Dim parametri As New OmniaIS.PrmParametri("Opzioni IS Palificate - Calcolo")

        Dim ramo As OmniaIS.PrmParRamo = parametri.AggiungiRamo("Generale")
        cartella = ramo.AggiungiCartella("Parametri")
        ' Spacing of calculation levels. The notable and regular spans have overlapping ranges (up
        ' to 50 and from 25), so nothing here keeps the notable spacing finer than the regular
        ' one. With the defaults it is, 25 against 100.
        cartella.AggiungiParDoubleConvalidaMinMax(0, "Massima distanza fra le quote di calcolo (portate)", Dimensione.Lunghezza, 5.0, 1.0, 50.0)
        cartella.AggiungiParDoubleConvalidaMinMax(28, "Massima distanza fra le quote di calcolo (sollecitazioni - tratti notevoli)", Dimensione.Lunghezza, 25.0, 5.0, 50.0)
        cartella.AggiungiParDoubleConvalidaMinMax(41, "Massima distanza fra le quote di calcolo (sollecitazioni - tratti regolari)", Dimensione.Lunghezza, 100.0, 25.0, 200.0)
        cartella.AggiungiParDoubleConvalidaMinMax(42, "Estensione in diametri dei tratti notevoli (sollecitazioni)", Dimensione.Lunghezza, 5.0, 1.0, 10.0)

        ramo = parametri.AggiungiRamo("Portata")
        cartella = ramo.AggiungiCartella("Generale")
        ' Indicative ratio of tensile to compressive lateral capacity, at most 1.0, with a default
        ' of 0.7.
        cartella.AggiungiParDoubleConvalidaMinMax(1, "Valore indicativo del rapporto tra portata laterale in trazione ed in compressione.", Dimensione.Adimensionale, 0.7, 0.1, 1.0)
        ' Interference distances in diameters: 3 in compression and 6 in tension by default, each
        ' with a minimum of 0 and no maximum.
        cartella.AggiungiParDoubleConvalidaMin(36, "Numero di diametri di interferenza per spire o allargamenti anulari, in compressione.", Dimensione.Adimensionale, 3.0, 0.0)
        cartella.AggiungiParDoubleConvalidaMin(40, "Numero di diametri di interferenza per spire o allargamenti anulari, in trazione.", Dimensione.Adimensionale, 6.0, 0.0)
        cartella.AggiungiParDoubleConvalidaMin(37, "Numero di diametri di distanza tra spira o allargamento anulare e punta per influire su portata di base.", Dimensione.Adimensionale, 1.0, 0.0)
        cartella.AggiungiParDoubleConvalidaMinMax(38, "Numero di diametri del palo per determinare la zona di influenza di spire o allargamenti anulari, per portata in compressione, verso l'alto.", Dimensione.Adimensionale, 2.0, 0.1, 10.0)
        cartella.AggiungiParDoubleConvalidaMinMax(39, "Numero di diametri del palo per determinare la zona di influenza di spire o allargamenti anulari, per portata in compressione, verso il basso.", Dimensione.Adimensionale, 1.0, 0.1, 10.0)
        cartella.AggiungiParDoubleConvalidaMinMax(2, "Numero di diametri del palo per determinare la zona di influenza della portata di base, verso l'alto.", Dimensione.Adimensionale, 2.0, 0.1, 10.0)
        cartella.AggiungiParDoubleConvalidaMinMax(3, "Numero di diametri del palo per determinare la zona di influenza della portata di base, verso il basso.", Dimensione.Adimensionale, 1.0, 0.1, 10.0)

        ' The s/D values are laid out in blocks of four in CategoriaPalo order (driven, bored,
        ' continuous flight auger, micropile), one block for each soil in the order non-cohesive,
        ' cohesive, rock, starting at 4. Screw piles were given the separate indices 29 to 31. For
        ' example, a bored pile in cohesive soil is 4 + 4 × 1 + 1 = 9, whose default is 0.3.
        cartella = ramo.AggiungiCartella("Portata di Base: s/D indicativo")
        cartella.AggiungiParDoubleConvalidaMinMax(4, "Terreno non coesivo - Palo infisso.", Dimensione.Adimensionale, 0.1, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(5, "Terreno non coesivo - Palo trivellato.", Dimensione.Adimensionale, 0.3, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(6, "Terreno non coesivo - Palo a elica continua.", Dimensione.Adimensionale, 0.25, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(7, "Terreno non coesivo - Micropalo.", Dimensione.Adimensionale, 0.1, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(29, "Terreno non coesivo - Palo avvitato.", Dimensione.Adimensionale, 0.2, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(8, "Terreno coesivo - Palo infisso.", Dimensione.Adimensionale, 0.1, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(9, "Terreno coesivo - Palo trivellato.", Dimensione.Adimensionale, 0.3, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(10, "Terreno coesivo - Palo a elica continua.", Dimensione.Adimensionale, 0.25, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(11, "Terreno coesivo - Micropalo.", Dimensione.Adimensionale, 0.1, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(30, "Terreno coesivo - Palo avvitato.", Dimensione.Adimensionale, 0.2, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(12, "Roccia - Palo infisso.", Dimensione.Adimensionale, 0.005, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(13, "Roccia - Palo trivellato.", Dimensione.Adimensionale, 0.005, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(14, "Roccia - Palo a elica continua.", Dimensione.Adimensionale, 0.005, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(15, "Roccia - Micropalo.", Dimensione.Adimensionale, 0.005, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(31, "Roccia - Palo avvitato.", Dimensione.Adimensionale, 0.005, 0.0001, 1.0)

        ' Same layout starting at 16, with screw piles at 32 to 34. For example, a micropile in
        ' rock is 16 + 4 × 2 + 3 = 27, whose default is 0.001.
        cartella = ramo.AggiungiCartella("Portata Laterale: s/D indicativo")
        cartella.AggiungiParDoubleConvalidaMinMax(16, "Terreno non coesivo - Palo infisso.", Dimensione.Adimensionale, 0.005, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(17, "Terreno non coesivo - Palo trivellato.", Dimensione.Adimensionale, 0.01, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(18, "Terreno non coesivo - Palo a elica continua.", Dimensione.Adimensionale, 0.0075, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(19, "Terreno non coesivo - Micropalo.", Dimensione.Adimensionale, 0.005, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(32, "Terreno non coesivo - Palo avvitato.", Dimensione.Adimensionale, 0.005, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(20, "Terreno coesivo - Palo infisso.", Dimensione.Adimensionale, 0.005, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(21, "Terreno coesivo - Palo trivellato.", Dimensione.Adimensionale, 0.01, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(22, "Terreno coesivo - Palo a elica continua.", Dimensione.Adimensionale, 0.0075, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(23, "Terreno coesivo - Micropalo.", Dimensione.Adimensionale, 0.005, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(33, "Terreno coesivo - Palo avvitato.", Dimensione.Adimensionale, 0.005, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(24, "Roccia - Palo infisso.", Dimensione.Adimensionale, 0.001, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(25, "Roccia - Palo trivellato.", Dimensione.Adimensionale, 0.001, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(26, "Roccia - Palo a elica continua.", Dimensione.Adimensionale, 0.001, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(27, "Roccia - Micropalo.", Dimensione.Adimensionale, 0.001, 0.0001, 1.0)
        cartella.AggiungiParDoubleConvalidaMinMax(34, "Roccia - Palo avvitato.", Dimensione.Adimensionale, 0.001, 0.0001, 1.0)

        ramo = parametri.AggiungiRamo("Sollecitazioni")
        cartella = ramo.AggiungiCartella("Parametri")
        ' The booleans of this category do not follow the order of appearance either: 0 and 1
        ' here, 3 and 4 under Cedimenti, then 2 and 5 under Verifiche.
        cartella.AggiungiParBoolean(0, "Aggiungi il peso proprio dei pali (sempre).", True)
        cartella.AggiungiParBoolean(1, "Aggiungi il peso proprio della fondazione (solo per azioni sulla forma libera).", True)

        ramo = parametri.AggiungiRamo("Cedimenti")
        cartella = ramo.AggiungiCartella("Parametri")
        cartella.AggiungiParBoolean(3, "Limita distanza di interazione.", True)
        ' Double 43 caps the interaction distance at 10 diameters by default, minimum 1. It sits
        ' next to boolean 3, which turns that cap on or off.
        cartella.AggiungiParDoubleConvalidaMin(43, "Distanza massima in diametri per interazione.", Dimensione.Adimensionale, 10.0, 1.0)
        cartella.AggiungiParBoolean(4, "Utilizza i fattori di correlazione a SLE.", False)

        ramo = parametri.AggiungiRamo("Verifiche")
        cartella = ramo.AggiungiCartella("Parametri")
        ' The cover tolerance ranges from 0 to 25, default 5. ParGloPali holds the index numbers
        ' of the two booleans below, so renumbering either of them here would leave that enum
        ' pointing at a different boolean or at none.
        cartella.AggiungiParDoubleConvalidaMinMax(35, "C.A.: tolleranza verifiche da estremi per copriferro.", Dimensione.Lunghezza, 5.0, 0.0, 25.0)
        cartella.AggiungiParBoolean(2, "Verifica cedimenti a SLU.", False)
        cartella.AggiungiParBoolean(5, "Verifica cedimenti a SLE Rara.", True)

        Return parametri
    End Function


#Region "Tipologie costanti locali"

#Region "Normative e Regolamenti"
    ''' <summary>
    ''' Explicit values 0 to 4. Nessuno is 0, which is also the value any unassigned variable of
    ''' this type holds.
    ''' </summary>
    Friend Enum OrigineDati            'origine dei dati
        Nessuno = 0
        MacroguscioDolmen = 1
        PaliISMuri = 2
        PaliISPlinti = 3
        VincoliDolmen = 4
    End Enum

    ''' <summary>
    ''' Only one standard besides Nessuna, with NTC08 fixed at 1.
    ''' </summary>
    Friend Enum NormativaUtilizzata        'normative considerate
        Nessuna = 0
        NTC08 = 1
    End Enum

    ''' <summary>
    ''' Timoshenko takes the value 1 implicitly, after Nessuno = 0.
    ''' </summary>
    Friend Enum MCalCaricoCritico
        Nessuno = 0
        Timoshenko
    End Enum

    ''' <summary>
    ''' There is no Nessuno member, so the default value 0 is Approccio1, and an unassigned variable
    ''' reads as that approach.
    ''' </summary>
    Friend Enum ApproccioNTC08
        Approccio1 = 0
        Approccio2
    End Enum

    ''' <summary>
    ''' As with ApproccioNTC08, the default 0 is a real choice, SLUeSLEaiSoliPali, and
    ''' SoloSLEaiSoliPali is 1.
    ''' </summary>
    Friend Enum TipoAnalisiNTC08
        SLUeSLEaiSoliPali = 0
        SoloSLEaiSoliPali
    End Enum

    ''' <summary>
    ''' Categories of g_dp.ParGlo, in the order of categorieParametri in Main: 0 "ObteRo" (interface,
    ''' drawing and colours), 2 "ObteRo_Calcolo" (calculation and checks).
    ''' </summary>
    Friend Enum TipoParGlo
        ''' <summary>
        ''' Disegno and Colori have the same value, so a comparison or a Select Case on this type
        ''' cannot tell them apart; both select the first category.
        ''' </summary>
        Disegno = 0
        Colori = 0
        NormeGenerali = 2
    End Enum

    Friend Enum NumParGlo
        CaratteristichegeneraliPali = 2
    End Enum

    ''' <summary>
    ''' Booleans of category 2: 2 "Verifica cedimenti a SLU", 5 "Verifica cedimenti a SLE Rara".
    ''' </summary>
    Friend Enum ParGloPali
        Palificate_EseguiVerificheArmondineSLU = 2
        Palificate_EseguiVerificheArmondineSLE = 5
    End Enum
#End Region

#Region "Geometria e Materiali dei Pali"
    ''' <summary>
    ''' Values 1 to 3 are followed by a jump to 100. VB does not reject other integers when
    ''' converting to an enum, so a stored 4 would yield a value with no member name.
    ''' </summary>
    Friend Enum TipoPalo        'tipologia del palo
        Nessuno = 0
        PaloCircolareCA = 1
        Micropalo = 2
        PaloViteAcciaio = 3
        PaloGenerico = 100
    End Enum

    ''' <summary>
    ''' Execution of a circular C.A. pile, tc2_tip: the items of c_circ_tp.
    ''' </summary>
    Friend Enum TipologiaPaloC
        Infisso = 0
        TrivellatoACorona = 1
        EliocaContinua = 2
    End Enum

    ''' <summary>
    ''' Execution of a generic pile, tg2_tip: the items of c_gene_tp (3 is the micropile).
    ''' </summary>
    Friend Enum TipologiaPaloG
        Infissione = 0
        Trivellazione = 1
        Elica = 2
        IniezioneInPressione = 3
    End Enum

    Friend Enum OrigineSollecitazioni    'origine delle sollecitazioni
        ''' <summary>
        ''' PuntiMaglia is 0, so it is the source of any unassigned variable of this type.
        ''' </summary>
        PuntiMaglia = 0
        EntitaOscura = 1
    End Enum

    Friend Enum FormaSezione            'forma della sezione trasversale del palo
        ''' <summary>
        ''' FormaSezione and FormaContorno have the same member names with the same values 0 to 4,
        ''' so converting a value through its integer keeps the member name.
        ''' </summary>
        Circolare = 0
        Rettangolare = 1
        T_Simmetrica = 2
        I_Simmetrica = 3
        Poligonale = 4
    End Enum

    Friend Enum FormaContorno           'forma del contorno
        Circolare = 0
        Rettangolare = 1
        T_Simmetrica = 2
        I_Simmetrica = 3
        Poligonale = 4
    End Enum

    Friend Enum TipoIniezioneMicropalo
        ''' <summary>
        ''' Implicit-free values 0 to 3; ColaturaAGravita, as 0, is the default.
        ''' </summary>
        ColaturaAGravita = 0
        DebolePressione = 1
        IniezioneIGU = 2
        IniezioneIRS = 3
    End Enum

    Friend Enum MaterialeStrutturale
        ''' <summary>
        ''' The structural material follows TipoPalo: CA is 1, Acciaio is 2, and Nessuno 0 is the
        ''' unassigned state.
        ''' </summary>
        Nessuno = 0
        CA = 1
        Acciaio = 2
    End Enum

    Friend Enum CategoriaTerreno
        ''' <summary>
        ''' Implicit values 0 to 3. The s/D parameters of the third category cover only NonCoesivo,
        ''' Coesivo and Roccia, so Roccia (3) sits in their third block, not a fourth, and
        ''' TerrenoOrganico has no entry there.
        ''' </summary>
        NonCoesivo = 0
        Coesivo
        TerrenoOrganico
        Roccia
    End Enum

    Friend Enum CategoriaPalo
        ''' <summary>
        ''' Implicit values 0 to 4, in the same order as the five pile kinds in the s/D labels, with
        ''' Avvitato as 4.
        ''' </summary>
        Infisso = 0
        Trivellato
        ElicaContinua
        MicroPalo
        Avvitato
    End Enum

    Friend Enum TipoAncoraggioFondazione
        ''' <summary>
        ''' Implicit values 0 to 4, with Aderenza 0 as the default.
        ''' </summary>
        Aderenza = 0
        Barre
        BarreSaldate
        PiastraCircolare
        PiastraQuadrata
    End Enum

    Friend Enum TipoStaffe
        ''' <summary>
        ''' Staffe is 0 and Spirale is 1.
        ''' </summary>
        Staffe = 0
        Spirale
    End Enum

    Friend Enum VincoloTestaPalo
        ''' <summary>
        ''' Incastro is 0, so a fixed head is what an unassigned variable of this type holds.
        ''' </summary>
        Incastro = 0
        Cerniera
    End Enum

    Friend Enum TipoFerriRipresa
        ''' <summary>
        ''' Nessuno 0, EstendiPrimoCampo 1, EstendiPrimoCampoConPiego 2.
        ''' </summary>
        Nessuno = 0
        EstendiPrimoCampo
        EstendiPrimoCampoConPiego
    End Enum
#End Region

#Region "Calcolo e Verifiche"
    Friend Enum TipoCaso
        ''' <summary>
        ''' Implicit numbering: Nessuno 0, SLU 1, SLU_GEO 2, SLU_EQU 3, SLU_INC 4, SLD 5, Rara 6,
        ''' Frequente 7, Quasi_Permamente 8. Inserting or reordering a member shifts every value
        ''' after it, and with it TipoCasoId.
        ''' </summary>
        Nessuno = 0
        SLU
        SLU_GEO
        SLU_EQU
        SLU_INC
        SLD
        Rara
        Frequente
        Quasi_Permamente
    End Enum

    ''' <summary>
    ''' The non-seismic cases the mixed-foundation macro checks without a case of the list: Jsu the
    ''' SLU, Jsle the quasi-permanent SLE. Values are those of TipoCaso.
    ''' </summary>
    Friend Enum TipoCasoId
        ''' <summary>
        ''' Defined through TipoCaso, so Jsu is 1 and Jsle is 8, and both follow automatically if
        ''' TipoCaso is renumbered.
        ''' </summary>
        Jsu = TipoCaso.SLU
        Jsle = TipoCaso.Quasi_Permamente
    End Enum

    Public Enum RisultatoVerificaPalo
        ''' <summary>
        ''' Nessuno 0 means not yet checked and is the value of any unassigned result; Superata is 1
        ''' and NonSuperata is 2.
        ''' </summary>
        Nessuno = 0
        Superata
        NonSuperata
    End Enum

    Public Enum TipoVerificaPalo
        ''' <summary>
        ''' Bit flags 1 to 65536 (2^0 to 2^16), written as CInt of a Double power. The 17 bits fit
        ''' well inside Integer. Flags combine with Or and are tested with And: GeoCapacitaPortante
        ''' Or CaSluNor gives 1 + 32 = 33, and 33 And 32 is nonzero. Without the Flags attribute,
        ''' ToString of 33 prints the number rather than the names.
        ''' </summary>
        Nessuno = 0
        GeoCapacitaPortante = CInt(2 ^ 0)
        GeoCedimentoVerticale = CInt(2 ^ 1)
        GeoResistenzaTrasversale = CInt(2 ^ 2)
        StrSpostamentoOrizzontale = CInt(2 ^ 3)
        StrCaricoCritico = CInt(2 ^ 4)
        CaSluNor = CInt(2 ^ 5)
        CaSluTag = CInt(2 ^ 6)
        CaSluMom = CInt(2 ^ 7)
        CaSleTensioneLimCls = CInt(2 ^ 8)
        CaSleTensioneLimAcciaio = CInt(2 ^ 9)
        CaSleFessure = CInt(2 ^ 10)
        CaArmLongMin = CInt(2 ^ 11)
        CaArmTrasMin = CInt(2 ^ 12)
        AccSluElasTens = CInt(2 ^ 13)
        AccSluPlasNor = CInt(2 ^ 14)
        AccSluPlasTag = CInt(2 ^ 15)
        AccSluPlasMom = CInt(2 ^ 16)
    End Enum

    Public Enum TipoSollecitazionePalo
        ''' <summary>
        ''' Bit flags 1 to 8192. Each Ass flag from TagXAss to TorZAss is its plain counterpart
        ''' shifted six bits, for example TagX 1 → TagXAss 64 and TorZ 32 → TorZAss 2048. TagXYAss
        ''' and MomXYAss have no plain counterpart, and all 14 flags together make 16383.
        ''' </summary>
        Nessuno = 0
        TagX = CInt(2 ^ 0)
        TagY = CInt(2 ^ 1)
        NorZ = CInt(2 ^ 2)
        MomX = CInt(2 ^ 3)
        MomY = CInt(2 ^ 4)
        TorZ = CInt(2 ^ 5)
        TagXAss = CInt(2 ^ 6)
        TagYAss = CInt(2 ^ 7)
        NorZAss = CInt(2 ^ 8)
        MomXAss = CInt(2 ^ 9)
        MomYAss = CInt(2 ^ 10)
        TorZAss = CInt(2 ^ 11)
        TagXYAss = CInt(2 ^ 12)
        MomXYAss = CInt(2 ^ 13)
    End Enum

    Friend Enum MappaColorata
        ''' <summary>
        ''' Explicit values 0 to 5, with Nessuna 0 meaning no colour map; the map colours and legend
        ''' settings are in the Mappe colorate folder of the first category.
        ''' </summary>
        Nessuna = 0
        SforzoNormale = 1
        CedimentoVerticalePaloIsolato = 2
        CedimentoVerticaleInterazione = 3
        CedimentoVerticaleTotale = 4
        FsCapacitaPortante = 5
    End Enum
#End Region

#Region "Tipologie legate all'interfaccia utente"
    Friend Enum TipoSchedaCalcolo
        ''' <summary>
        ''' Nessuna is 0 and the five sheets take 1 to 5 implicitly, in the order Qb, Qs, Ra, Tr,
        ''' Ks.
        ''' </summary>
        Nessuna = 0
        Qb
        Qs
        Ra
        Tr
        Ks
    End Enum

#End Region
#End Region


End Module
