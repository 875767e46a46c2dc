' Editing commands for a reinforced section shown in a CtrMiniCad view, plus one that reports pile
' capacity at a picked mesh point. Commands that take text parse it in VerificaTesto into fields,
' returning False on bad input. OnEsegui then combines those fields with the picked points and
' calls DBPalificate for the section index given at construction. Every command that moves a
' section calls se3_sezione_limiti right after se3_trasla_sezione. OnEsegui returns either an
' empty string or a message for the user.
Option Strict Off
Option Explicit On

Imports OmniaIS
Imports System.Math

''' <summary>
''' Comando che aggiunge alla sezione un gruppo di ferri in una configurazione polare (intorno ad un centro).
''' </summary>
''' <remarks>
''' I punti estremi del segmento rappresentano gli estremi del cerchio circoscritto.
''' </remarks>
Friend Class CmdAggiungiFerriSezPol
    Inherits AppComandoTestoSegmentoMinicad

    ''' <summary>
    ''' Database and section index are assigned only in the constructor, so one command instance
    ''' always edits the same section.
    ''' </summary>
    Private m_db As DBPalificate
    Private m_psez As Integer
    Private m_nf As Integer
    ''' <summary>
    ''' Diameter in the database scale, which is the typed millimetres divided by 10; the default
    ''' 1.2 is therefore 12 mm.
    ''' </summary>
    Private m_d As Double

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, ByVal c As CtrMiniCad)
        MyBase.New(c, True, True, True)
        m_db = db
        m_psez = psez
        m_nf = 0
        m_d = 1.2
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Aggiungi ferri polari"
        End Get
    End Property

    Protected Overrides ReadOnly Property RichiestaTesto() As String
        Get
            Return "Inserire il [numero di ferri],[diametro in mm]."
        End Get
    End Property

    Protected Overrides Function VerificaTesto(ByVal txtint As String, ByVal txtsep() As String, ByVal info As IAppInfoComandi) As Boolean
        ' At least a count and a diameter are required. With items 8 and 16, m_nf = 8 and m_d =
        ' 1.6; any further items are ignored.
        If txtsep.Length < 2 Then Return False
        Try
            m_nf = Integer.Parse(txtsep(0))
            m_d = Double.Parse(txtsep(1)) / 10
        Catch ex As Exception
            Return False
        End Try

        ' Zero and negative values are refused together with unparsable ones, so only a positive
        ' count and diameter are accepted.
        If m_nf <= 0 OrElse m_d <= 0 Then
            Return False
        End If
        Return True
    End Function

    Protected Overrides Function OnEsegui() As String
        Dim p1 As G2dPunto = PuntoRealeIni
        Dim p2 As G2dPunto = PuntoRealeFin
        ' The returned count is compared with m_nf. Any difference, for example 5 added out of 8
        ' requested, produces the limit message.
        Dim i As Integer = m_db.db3_aggiungi_ferri_polari(m_psez, m_nf, m_d, p1.x, p1.y, p2.x, p2.y)
        If i <> m_nf Then Return "Raggiunto il numero massimo di ferri."
        Return String.Empty
    End Function

    Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
        Return False
    End Function

    Public Overrides Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
        Return True
    End Function

    Protected Overrides Function TrasformaPuntoDaMouse(ByVal p As G2dPunto) As G2dPunto
        Return p.Arrotondato(2)
    End Function
End Class

''' <summary>
''' Comando che aggiunge alla sezione un singolo ferro.
''' </summary>
Friend Class CmdAggiungiFerriSezPun
    Inherits AppComandoTestoPuntoMinicad

    Private m_db As DBPalificate
    Private m_psez As Integer
    Private m_d As Double

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, ByVal c As CtrMiniCad)
        MyBase.New(c, False, True)
        m_db = db
        m_psez = psez
        m_d = 1.2
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Aggiungi ferri per punti"
        End Get
    End Property

    Protected Overrides ReadOnly Property RichiestaTesto() As String
        Get
            Return "Inserire il diametro in mm."
        End Get
    End Property

    Protected Overrides Function VerificaTesto(ByVal txtint As String, ByVal txtsep() As String, ByVal info As IAppInfoComandi) As Boolean
        Try
            ' The whole typed text is the diameter, so "16" becomes 1.6. Text that does not parse,
            ' and zero or negative values, are refused.
            m_d = Double.Parse(txtint) / 10
        Catch ex As Exception
            Return False
        End Try

        If m_d <= 0 Then
            Return False
        End If
        Return True
    End Function

    Protected Overrides Function OnEsegui() As String
        Dim p As G2dPunto = PuntoReale
        Dim i As Integer = m_db.db3_aggiungi_ferro(m_psez, p.x, p.y, m_d)
        ' db3_aggiungi_ferro returns 1 when the section is full.
        If i = 1 Then Return "Raggiunto il numero massimo di ferri."
        Return String.Empty
    End Function

    Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
        Return False
    End Function

    Public Overrides Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
        Return True
    End Function

    Protected Overrides Function TrasformaPuntoDaMouse(ByVal p As G2dPunto) As G2dPunto
        Return p.Arrotondato(2)
    End Function
End Class

''' <summary>
''' Comando che aggiunge alla sezione un gruppo di ferri allineati e distanziati in modo uniforme.
''' </summary>
''' <remarks>
''' I punti estremi del segmento rappresentano gli estremi dell'intera serie di ferri.
''' </remarks>
Friend Class CmdAggiungiFerriSezSeg
    Inherits AppComandoTestoSegmentoMinicad

    Private m_db As DBPalificate
    Private m_psez As Integer
    Private m_nf As Integer
    ''' <summary>
    ''' Starts at 0 for the count and 1.2 for the diameter until input is accepted.
    ''' </summary>
    Private m_d As Double

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, ByVal c As CtrMiniCad)
        MyBase.New(c, True, True, True)
        m_db = db
        m_psez = psez
        m_nf = 0
        m_d = 1.2
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Aggiungi ferri segmento"
        End Get
    End Property

    Protected Overrides ReadOnly Property RichiestaTesto() As String
        Get
            Return "Inserire il [numero di ferri],[diametro in mm]."
        End Get
    End Property

    Protected Overrides Function VerificaTesto(ByVal txtint As String, ByVal txtsep() As String, ByVal info As IAppInfoComandi) As Boolean
        If txtsep.Length < 2 Then Return False
        Try
            m_nf = Integer.Parse(txtsep(0))
            m_d = Double.Parse(txtsep(1)) / 10
        Catch ex As Exception
            Return False
        End Try

        If m_nf <= 0 OrElse m_d <= 0 Then
            Return False
        End If
        Return True
    End Function

    Protected Overrides Function OnEsegui() As String
        Dim p1 As G2dPunto = PuntoRealeIni
        Dim p2 As G2dPunto = PuntoRealeFin
        ' Uses the same shortfall check as the polar command: any difference from m_nf yields the
        ' limit message.
        Dim i As Integer = m_db.db3_aggiungi_ferri_segmento(m_psez, m_nf, m_d, p1.x, p1.y, p2.x, p2.y)
        If i <> m_nf Then Return "Raggiunto il numero massimo di ferri."
        Return String.Empty
    End Function

    Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
        Return False
    End Function

    Public Overrides Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
        Return True
    End Function

    Protected Overrides Function TrasformaPuntoDaMouse(ByVal p As G2dPunto) As G2dPunto
        Return p.Arrotondato(2)
    End Function
End Class

''' <summary>
''' Moves the section vertically so that its lower extrados sits at a level the user types.
''' </summary>
Friend Class CmdAllineaSezioneInf
    Inherits AppComandoTesto

    Private m_db As DBPalificate
    Private m_psez As Integer

    ''' <summary>
    ''' Absolute target level, not an offset.
    ''' </summary>
    Private m_y As Double

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer)
        MyBase.New(False)
        m_db = db
        m_psez = psez
        m_y = 0
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Allinea sezione inferiormente"
        End Get
    End Property

    Protected Overrides ReadOnly Property RichiestaTesto() As String
        Get
            Return "Inserire la quota di allineamento per l'estradosso inferiore."
        End Get
    End Property

    Protected Overrides Function VerificaTesto(ByVal txtint As String, ByVal txtsep() As String, ByVal info As IAppInfoComandi) As Boolean
        Try
            m_y = Double.Parse(txtint)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Protected Overrides Function OnEsegui() As String
        Dim einf0 As Double = m_db.se3_estradosso_inf_(m_psez)
        ' Only a vertical shift is applied. With the lower extrados at -25 and a target of 0, dy =
        ' 25 moves the whole section up by 25 and leaves x unchanged.
        Dim dy As Double = m_y - einf0
        m_db.se3_trasla_sezione(m_psez, 0.0#, dy)
        ' Kept right after the translation, as in every command here that moves the section.
        m_db.se3_sezione_limiti(m_psez, "", "", 0)
        Return String.Empty
    End Function

End Class

''' <summary>
''' Moves the section vertically so that its upper extrados sits at a typed level.
''' </summary>
Friend Class CmdAllineaSezioneSup
    Inherits AppComandoTesto

    Private m_db As DBPalificate
    Private m_psez As Integer

    Private m_y As Double

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer)
        MyBase.New(False)
        m_db = db
        m_psez = psez
        m_y = 0
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Allinea sezione superiormente"
        End Get
    End Property

    Protected Overrides ReadOnly Property RichiestaTesto() As String
        Get
            Return "Inserire la quota di allineamento per l'estradosso superiore."
        End Get
    End Property

    Protected Overrides Function VerificaTesto(ByVal txtint As String, ByVal txtsep() As String, ByVal info As IAppInfoComandi) As Boolean
        Try
            m_y = Double.Parse(txtint)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Protected Overrides Function OnEsegui() As String
        Dim esup0 As Double = m_db.se3_estradosso_sup_(m_psez)
        ' Measured from the upper extrados: an upper extrados at 30 and a target of 25 give dy =
        ' -5.
        Dim dy As Double = m_y - esup0
        m_db.se3_trasla_sezione(m_psez, 0.0#, dy)
        m_db.se3_sezione_limiti(m_psez, "", "", 0)
        Return String.Empty
    End Function

End Class

''' <summary>
''' Moves the section so that its centroid lies at the origin, without asking for input.
''' </summary>
Friend Class CmdCentraBaricentroSezione
    Inherits AppComandoImmediato

    Private m_db As DBPalificate
    Private m_psez As Integer

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer)
        m_db = db
        m_psez = psez
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Centra Baricentro Sezione"
        End Get
    End Property

    Protected Overrides Function OnEsegui() As String
        ' The centroid's z value is used for the horizontal axis and y for the vertical. Negating
        ' both moves (zbaG, ybaG) to the origin, so a centroid at (3, -2) gives a shift of (-3,
        ' 2).
        Dim dx As Double = -m_db.se2_zbaG(m_psez)
        Dim dy As Double = -m_db.se2_ybaG(m_psez)
        m_db.se3_trasla_sezione(m_psez, dx, dy)
        m_db.se3_sezione_limiti(m_psez, "", "", 0)
        Return String.Empty
    End Function

    Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' Comando che copia ferri per mezzo di una traslazione.
''' </summary>
Friend Class CmdCopiaFerriSez
    Inherits AppComandoFinestraSegmentoMinicad

    Private m_db As DBPalificate
    Private m_psez As Integer

    ''' <summary>
    ''' Indices of the bars selected by the window. The array starts empty, is filled on the first
    ''' execution and is reused afterwards.
    ''' </summary>
    Private m_ind() As Integer = New Integer() {}

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, ByVal c As CtrMiniCad)
        MyBase.New(c, False, False, True, True)
        m_db = db
        m_psez = psez
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Copia ferri"
        End Get
    End Property

    Protected Overrides Function OnEsegui() As String
        Dim p1 As G2dPunto
        Dim p2 As G2dPunto
        ' Only the first execution reads the window and selects bars. Later executions reuse m_ind
        ' and apply each new segment's displacement to the same bars.
        If NumeroEsecuzioni = 0 Then
            Dim p3 As G2dPunto = PuntoRealeInfSin
            Dim p4 As G2dPunto = PuntoRealeSupDes
            m_ind = m_db.se3_fer_in_rettangolo_(m_psez, p3.x, p3.y, p4.x, p4.y)
        End If
        p1 = PuntoRealeIni
        p2 = PuntoRealeFin
        ' The displacement is end minus start: a segment from (1, 1) to (4, 3) copies the bars 3
        ' right and 2 up.
        m_db.db3_copia_ferri_indici(m_psez, m_ind, p2.x - p1.x, p2.y - p1.y)
        Return String.Empty
    End Function

    Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
        Return False
    End Function

    Public Overrides Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
        Return True
    End Function

    Protected Overrides Function TrasformaPuntoDaMouse(ByVal p As G2dPunto) As G2dPunto
        Return p.Arrotondato(2)
    End Function
End Class

''' <summary>
''' Deletes the bars inside a window drawn by the user.
''' </summary>
Friend Class CmdEliminaFerri
    Inherits AppComandoFinestraMinicad

    Private m_db As DBPalificate
    Private m_psez As Integer

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, ByVal c As CtrMiniCad)
        MyBase.New(c, True, True)
        m_db = db
        m_psez = psez
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Elimina Ferri"
        End Get
    End Property

    Protected Overrides Function OnEsegui() As String
        Dim p1 As G2dPunto = PuntoRealeInfSin
        Dim p2 As G2dPunto = PuntoRealeSupDes
        ' Unlike se3_fer_in_rettangolo_, this call takes both x limits first and then both y
        ' limits. The lower-left corner supplies the first value of each pair.
        m_db.db3_elimina_ferri_rettangolo(m_psez, p1.x, p2.x, p1.y, p2.y)
        Return String.Empty
    End Function

    Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
        Return False
    End Function

    Public Overrides Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
        Return True
    End Function

End Class

''' <summary>
''' Translates the section so that a picked point becomes its new origin.
''' </summary>
Friend Class CmdImpostaOrigineSezione
    Inherits AppComandoPuntoMinicad

    Private m_db As DBPalificate
    Private m_psez As Integer

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, ByVal c As CtrMiniCad)
        MyBase.New(c, False, False)
        m_db = db
        m_psez = psez
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Imposta origine sezione"
        End Get
    End Property

    Protected Overrides Function OnEsegui() As String
        Dim dx, dy As Double
        Dim p1 As G2dPunto = PuntoReale
        ' Picking (5, 10) translates the section by (-5, -10).
        dx = -p1.x
        dy = -p1.y
        m_db.se3_trasla_sezione(m_psez, dx, dy)
        m_db.se3_sezione_limiti(m_psez, "", "", 0)
        Return String.Empty
    End Function
End Class

''' <summary>
''' Combines a typed load case index with a picked point to report pile capacity at a mesh point.
''' </summary>
Friend Class CmdPortataPalo
    Inherits AppComandoTestoPuntoMinicad

    Private m_db As DBPalificate
    ''' <summary>
    ''' Zero-based load case index, where -1 means all cases; it stays -1 until a number is
    ''' accepted.
    ''' </summary>
    Private m_icas As Integer

    Friend Sub New(ByVal db As DBPalificate, ByVal c As CtrMiniCad)
        MyBase.New(c, False, True)
        m_db = db
        m_icas = -1
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Portata Palo"
        End Get
    End Property

    Protected Overrides ReadOnly Property RichiestaTesto() As String
        Get
            Return "Inserire l'indice del caso di carico (0 = tutti)."
        End Get
    End Property

    Protected Overrides Function VerificaTesto(ByVal txtint As String, ByVal txtsep() As String, ByVal info As IAppInfoComandi) As Boolean
        Try
            ' The typed index is one-based, so 0 becomes -1 (all cases) and 1 becomes the first
            ' case.
            m_icas = Integer.Parse(txtint) - 1
        Catch ex As Exception
            Return False
        End Try

        ' Out-of-range values fall back to all cases instead of being refused. With three load
        ' cases, typing 5 gives 4, which is beyond the last index 2, so m_icas becomes -1.
        If m_icas < -1 OrElse m_icas > m_db.cc2_nro - 1 Then
            m_icas = -1
        End If
        Return True
    End Function

    Protected Overrides Function OnEsegui() As String
        Dim tip As String = String.Empty
        Dim sog As String = String.Empty
        Dim ogg As String = String.Empty
        Dim sid As String = String.Empty
        Dim px As G2dPunto
        Dim pp As Point
        ' The real point is converted twice: to form pixels for the hit search, and to sheet
        ' coordinates passed along as px.
        pp = Minicad.CadPuntoFormDaReale(PuntoReale.x, PuntoReale.y)
        px = Minicad.CadPuntoFoglioDaReale(PuntoReale.x, PuntoReale.y)
        Minicad.CadRicercaInfo(pp.X, pp.Y, Minicad.CadTrappolaDistanza, tip, sog, ogg, px)
        ' Only a hit of type "Punto maglia" is processed. Any other hit, or no hit, ends the
        ' command with an empty string.
        If tip = "Punto maglia" Then
            Dim ipma As Integer
            ' The hit's object text must contain an "ipma" entry with "=" and an integer value;
            ' otherwise the command ends silently.
            If Not OmniaIS03.FunzioniBanali.EstraiStringaDaTesto(ogg, "ipma", sid, "=") Then Return String.Empty
            If Not Integer.TryParse(sid, ipma) Then Return String.Empty
            Try
                Relazione.rel_temp_portata(m_db, ipma, m_icas)
            Catch ex As Exception
                ' Errors raised by the capacity report become the command's returned message
                ' instead of propagating.
                Return ex.Message
            End Try
        End If
        Return String.Empty
    End Function
End Class

''' <summary>
''' Translates the section by a segment the user picks.
''' </summary>
Friend Class CmdTraslaSezione
    Inherits AppComandoSegmentoMinicad

    Private m_db As DBPalificate
    Private m_psez As Integer

    Friend Sub New(ByVal db As DBPalificate, ByVal psez As Integer, ByVal c As CtrMiniCad)
        MyBase.New(c, False, True, False)
        m_db = db
        m_psez = psez
    End Sub

    Public Overrides ReadOnly Property Nome() As String
        Get
            Return "Trasla sezione"
        End Get
    End Property

    Protected Overrides Function OnEsegui() As String
        Dim dx, dy As Double
        Dim p1, p2 As G2dPunto
        p1 = PuntoRealeIni
        p2 = PuntoRealeFin
        ' The displacement is end minus start: a segment from (2, 2) to (2, 7) moves the section 5
        ' up.
        dx = p2.x - p1.x
        dy = p2.y - p1.y
        m_db.se3_trasla_sezione(m_psez, dx, dy)
        m_db.se3_sezione_limiti(m_psez, "", "", 0)
        Return String.Empty
    End Function

    Public Overrides Function PuoSospendere(ByVal info As IAppCmdInformazioni) As Boolean
        Return False
    End Function

    Public Overrides Function PuoEssereSospeso(ByVal info As IAppCmdInformazioni) As Boolean
        Return True
    End Function

    Protected Overrides Function TrasformaPuntoDaMouse(ByVal p As G2dPunto) As G2dPunto
        Return p.Arrotondato(2)
    End Function
End Class
