' Base for the pile drawing elements: it stores the database, the pile index and two flags that
' switch dimension lines and the data label on or off. Each subclass supplies Tipo, Limiti and the
' drawing. It prepares dimension, line, fill and label styles from the global parameters in g_dp,
' sizing text from the element's own Limiti. It builds and places the data label below the pile,
' for both drawing and bounds. Its CadElemento members give fixed answers: black colour, centred
' alignment, no rotation or translation handle, no intersections, and a transform that changes
' nothing.
Option Strict On
Option Explicit On
Option Infer Off

Partial Friend MustInherit Class PrxTipoPalo
    Inherits OmniaIS.CadElemento

#Region "Variabili membro"
    ''' <summary>
    ''' Shared with subclasses, which read and write the pile's values through it at index m_ppal.
    ''' </summary>
    Protected m_db As DBPalificate
    Protected m_ppal As Integer
    ''' <summary>
    ''' m_dquo gates the dimension lines and m_ddat the data label in subclass drawing and bounds.
    ''' </summary>
    Protected m_dquo As Boolean
    Protected m_ddat As Boolean
#End Region

#Region "Costruttore"
    Friend Sub New(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dquo As Boolean, ByVal ddat As Boolean)
        MyBase.New()
        m_db = db
        m_ppal = ppal
        m_dquo = dquo
        m_ddat = ddat
    End Sub
#End Region

#Region "Proprietà - Tipo - DataBase - Puntatore - DisegnaQuote - DisegnaDati"
    ''' <summary>
    ''' Each subclass reports its kind, which Nome prints and TestoDati passes to the database
    ''' queries.
    ''' </summary>
    Friend MustOverride ReadOnly Property Tipo() As Module1.TipoPalo
    Friend ReadOnly Property DataBase() As DBPalificate
        Get
            Return m_db
        End Get
    End Property
    Friend ReadOnly Property Puntatore() As Integer
        Get
            Return m_ppal
        End Get
    End Property
    Friend ReadOnly Property DisegnaQuote() As Boolean
        Get
            Return m_dquo
        End Get
    End Property
    Friend ReadOnly Property DisegnaDati() As Boolean
        Get
            Return m_ddat
        End Get
    End Property
#End Region

#Region "Imposta stile quota - tratto - retini"
    ' crea e imposta stile quota
    Protected Sub CadImpostaStileQuota(ByVal stqu As OmniaIS.CadStileQuota)
        ' Dimension text height is global parameter ParDouble(2), never below 1. Arrowheads are a
        ' fifth of it, and extension lines are at most that length. Example: a parameter of 0.4
        ' still gives height 1, so arrows of 0.2.
        Dim hsk As Single
        Dim lim As OmniaIS.G2dRett = Limiti()
        hsk = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(2)), 1)
        stqu.DimensioniStile = OmniaIS.Cad.DimensioniStile.Normali
        stqu.DisegnaSoloTesto = True
        stqu.Testo.Altezza = hsk
        stqu.AdattaTesto = g_dp.ParGlo(0).ParBoolean(6)
        stqu.DimensioniPuntaFreccia = stqu.Testo.Altezza * 0.2F
        stqu.StilePuntaFreccia = OmniaIS.Cad.TipoPuntaFreccia.Barretta
        stqu.LunghezzaMaxEstensione = stqu.Testo.Altezza
    End Sub
    ' crea e imposta stile tratto
    Protected Sub CadImpostaStileTratto(ByVal sttr As OmniaIS.CadStileTratto)
        sttr.DimensioniStile = OmniaIS.Cad.DimensioniStile.Normali
    End Sub
    ' crea e imposta stile retino sezione trasversale
    Protected Sub CadImpostaStileRetinoSezione(ByVal stre As OmniaIS.CadStileRetino)
        stre.DimensioniStile = OmniaIS.Cad.DimensioniStile.Normali
        stre.UsaRiempimento = True
        stre.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Tinta
        ' Section fill is a solid colour taken from global colour parameter 4.
        stre.Riempimento.Colore = g_dp.ParGlo(0).ParColor(4)
    End Sub
    ''' <summary>
    ''' Same setup as the section fill, but a dense red hatch at half alpha instead of a solid
    ''' colour.
    ''' </summary>
    Protected Sub CadImpostaStileRetinoErrore(ByVal stre As OmniaIS.CadStileRetino)
        stre.DimensioniStile = OmniaIS.Cad.DimensioniStile.Normali
        stre.UsaRiempimento = True
        stre.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Motivo
        stre.Riempimento.MotivoColore = OmniaIS.Col.MoltiplicaAlpha(Color.Red, 0.5)
        stre.Riempimento.MotivoStile = OmniaIS.CadDatiTinta.StileMotivo.TratteggioFitto
    End Sub
    ' crea e imposta stile retino diagramma 1
    Protected Sub CadImpostaStileRetinoDiag1(ByVal stre As OmniaIS.CadStileRetino)
        ' Differs from CadImpostaStileRetinoDiag2 only in hatch direction: diagonal here, vertical
        ' there.
        stre.DimensioniStile = OmniaIS.Cad.DimensioniStile.Normali
        stre.UsaRiempimento = True
        stre.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Motivo
        stre.Riempimento.MotivoColore = OmniaIS.Col.MoltiplicaAlpha(Color.Black, 0.5)
        stre.Riempimento.MotivoStile = OmniaIS.CadDatiTinta.StileMotivo.TratteggioDiagonale
    End Sub
    ' crea e imposta stile retino diagramma 2
    Protected Sub CadImpostaStileRetinoDiag2(ByVal stre As OmniaIS.CadStileRetino)
        stre.DimensioniStile = OmniaIS.Cad.DimensioniStile.Normali
        stre.UsaRiempimento = True
        stre.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Motivo
        stre.Riempimento.MotivoColore = OmniaIS.Col.MoltiplicaAlpha(Color.Black, 0.5)
        stre.Riempimento.MotivoStile = OmniaIS.CadDatiTinta.StileMotivo.TratteggioVerticale
    End Sub
#End Region

#Region "Imposta testo dati"
    ' crea e imposta stile testo dati
    Protected Sub CadImpostaStileTestoDati(ByVal stte As OmniaIS.CadStileTesto)
        Dim spess As Single
        Dim base As Double
        Dim lim As OmniaIS.G2dRett
        lim = Limiti()
        base = 0.5 * (lim.Base + lim.Altezza)
        ' Label text height is ParDouble(1) times the mean of the element's width and height, at
        ' least 1. TestoDati computes the same h to size the box, so the two formulas must change
        ' together. Example: 0.05 on a 2 by 30 rectangle gives 0.8, raised to 1.
        spess = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(1) * base), 1)
        stte.Testo.Altezza = spess
        stte.Testo.NomeFont = "Arial"
        stte.DimensioniStile = OmniaIS.Cad.DimensioniStile.Normali
        stte.UsaSfondo = True
        stte.RiempimentoSfondo.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Tinta
        stte.RiempimentoSfondo.Colore = g_dp.ParGlo(0).ParColor(5)
        stte.UsaBordo = True
        stte.RiempimentoBordo.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Tinta
        stte.RiempimentoBordo.Colore = Color.Black
    End Sub
    ''' <summary>
    ''' The data label: its text (name, description, length, mean diameter, weight), the lower-left
    ''' corner pt of its box, centred under the pile dz below it, and the box size lb by ha, from
    ''' the text height of CadImpostaStileTestoDati and the character ratio ParDouble(26).
    ''' </summary>
    Protected Sub TestoDati(ByVal dz As Double, ByRef tt As String, ByRef pt As OmniaIS.G2dPunto, ByRef lb As Double, ByRef ha As Double)
        Dim tpa As Module1.TipoPalo = Me.Tipo
        Dim righe As New List(Of String)
        ' The name line is always first. The description is added only when it is non-empty, so
        ' the label has four or five lines.
        righe.Add(m_db.tp3_nome_palo_(tpa, m_ppal, True, False))
        Dim des As String = m_db.tp3_descrizione_(tpa, m_ppal)
        If Not String.IsNullOrEmpty(des) Then righe.Add(des)
        righe.Add("L: " & g_dp.UnitaMisura.TestoMisura(m_db.tp3_lunghezza_tot_(tpa, m_ppal), OmniaIS.UMisConvenzioni.Tipologia.PaloLunghezza))
        righe.Add("D: " & g_dp.UnitaMisura.TestoMisura(m_db.tp3_diametro_med_(tpa, m_ppal, True), OmniaIS.UMisConvenzioni.Tipologia.PaloCalibro))
        righe.Add("W: " & g_dp.UnitaMisura.TestoMisura(m_db.tp3_peso_(tpa, m_ppal, True), OmniaIS.UMisConvenzioni.Tipologia.PaloPeso))
        tt = String.Join(Environment.NewLine, righe)
        Dim ncol As Integer = 0
        For Each r As String In righe
            ncol = Math.Max(ncol, r.Length)
        Next
        Dim lim As OmniaIS.G2dRett = Limiti()
        Dim h As Double = Math.Max(g_dp.ParGlo(0).ParDouble(1) * 0.5 * (lim.Base + lim.Altezza), 1)
        ' Box width follows the longest line: (ncol + 1) characters, each ParDouble(26) times h
        ' wide. Height is 1.5 h per line plus half a line. Example: five lines, longest 14
        ' characters, h 1 and ratio 0.6 give 9 by 8.25.
        lb = (ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * h
        ha = (righe.Count + 0.5) * 1.5 * h
        ' The box is centred on the rectangle's x midpoint and its top sits dz below MinY, in the
        ' element's own coordinates before tr_rf.
        pt = New OmniaIS.G2dPunto(0.5 * (lim.MinX + lim.MaxX) - 0.5 * lb, lim.MinY - dz - ha)
    End Sub
    ' esegue disegno testo dati
    Protected Sub EseguiDisegnoDati(ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal tr_fd As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili, ByVal opzd As OmniaIS.Cad.OpzDisegno, ByVal dz As Double)
        Dim lb, ha As Double
        Dim tt As String
        Dim pt As OmniaIS.G2dPunto
        Dim stte As OmniaIS.CadStileTesto
        ' preparo stile testo
        stte = New OmniaIS.CadStileTesto
        CadImpostaStileTestoDati(stte)
        ' ottengo dati testo
        tt = String.Empty
        TestoDati(dz, tt, pt, lb, ha)
        ' margini casella testo
        Dim mg As OmniaIS.G2d.MarginiRett
        mg = OmniaIS.G2d.MarginiRett.Zero
        ' Margins are 2.5% of the box size on each side, and the text is centred with Riduci as
        ' the fitting mode.
        mg.Sinistro = 0.025 * lb
        mg.Destro = 0.025 * lb
        mg.Superiore = 0.025 * ha
        mg.Inferiore = 0.025 * ha
        ' disegno
        OmniaIS.Cad.DisegnaCasellaTesto(dis, pt, lb, ha, tt, 0, OmniaIS.G2d.Allineamento.Centrato, OmniaIS.Cad.MCAdattamento.Riduci, mg, tr_rf, tr_fd, Color.Black, stte, opzd)
    End Sub
    ''' <summary>
    ''' Extends lim, already in the tr_rf frame, by the label box's lower-left corner and its
    ''' opposite corner. Both corners are mapped through tr_rf and use the same layout as the
    ''' drawing.
    ''' </summary>
    Protected Sub LimitiDati(ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili, ByRef lim As OmniaIS.G2dRett, ByVal dz As Double)
        Dim lb, ha As Double
        Dim pt As OmniaIS.G2dPunto
        ' ottengo dati testo
        Dim tt As String = String.Empty
        TestoDati(dz, tt, pt, lb, ha)
        ' ciclo
        Dim pt1 As OmniaIS.G2dPunto
        pt1 = pt.Traslato(lb, ha)
        lim.Includi(tr_rf.Trasforma(pt))
        lim.Includi(tr_rf.Trasforma(pt1))
    End Sub
#End Region

#Region "CadElemento - Proprietà"
    ''' <summary>
    ''' Colour is fixed black and the setter discards the value; Allineamento below behaves the same
    ''' way with Centrato.
    ''' </summary>
    Public Overrides Property Colore() As System.Drawing.Color
        Get
            Return Color.Black
        End Get
        Set(ByVal value As System.Drawing.Color)
        End Set
    End Property

    Public Overrides Property Allineamento() As OmniaIS.G2d.Allineamento
        Get
            Return OmniaIS.G2d.Allineamento.Centrato
        End Get
        Set(ByVal value As OmniaIS.G2d.Allineamento)
        End Set
    End Property

    Public Overrides ReadOnly Property Nome() As String
        Get
            ' Example: a pile of kind PaloViteAcciaio at index 3 is named "Palo PaloViteAcciaio -
            ' 3", since String.Format writes an enum by its member name.
            Return String.Format("Palo {0} - {1}", Me.Tipo, Me.Puntatore)
        End Get
    End Property

    ''' <summary>
    ''' Bounds are reported for every value of fog.
    ''' </summary>
    Public Overrides ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' No CadStile is referenced, so substitution and assignment below have nothing to do.
    ''' </summary>
    Public Overrides Function StileUsa(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
        Return False
    End Function

    Public Overrides Sub StileSostituisci(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
    End Sub

    Public Overrides Sub StileAssegna(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer)
    End Sub

    ''' <summary>
    ''' Rotation and translation handles sit at the origin, report inactive, and refuse any new
    ''' position by returning False.
    ''' </summary>
    Public Overrides ReadOnly Property PtRot() As OmniaIS.G2dPunto
        Get
            Return OmniaIS.G2dPunto.Zero
        End Get
    End Property

    Public Overrides ReadOnly Property PtRotAttivo() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function PtRotImposta(ByVal p As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property PtTra() As OmniaIS.G2dPunto
        Get
            Return OmniaIS.G2dPunto.Zero
        End Get
    End Property

    Public Overrides ReadOnly Property PtTraAttivo() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function PtTraImposta(ByVal p As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Hit tests never succeed: the Boolean overloads return False, the counting ones 0 points,
    ''' Distanza 0 and Proietta False.
    ''' </summary>
    Public Overrides Function Interseca(ByVal lin As OmniaIS.IG2dLinea) As Boolean
        Return False
    End Function

    Public Overrides Function Interseca(ByVal lin As OmniaIS.IG2dLinea, ByVal ip As OmniaIS.G2dInsPunti) As Integer
        Return 0
    End Function

    Public Overrides Function Interseca(ByVal ele As OmniaIS.CadElemento) As Boolean
        Return False
    End Function

    Public Overrides Function Interseca(ByVal ele As OmniaIS.CadElemento, ByVal ip As OmniaIS.G2dInsPunti) As Integer
        Return 0
    End Function

    Public Overrides Function Interseca(ByVal p0 As OmniaIS.G2dPunto, ByVal p1 As OmniaIS.G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Boolean
        Return False
    End Function

    Public Overrides Function Interseca(ByVal p0 As OmniaIS.G2dPunto, ByVal p1 As OmniaIS.G2dPunto, ByVal ip As OmniaIS.G2dInsPunti, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Integer
        Return 0
    End Function

    Public Overrides Function Distanza(ByVal p0 As OmniaIS.G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Double
        Return 0
    End Function

    Public Overrides Function Proietta(ByVal p As OmniaIS.G2dPunto, ByRef ppr As OmniaIS.G2dPunto) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Transformations leave the element unchanged.
    ''' </summary>
    Public Overrides Sub Trasforma(ByVal tr As OmniaIS.G2dTrasf)
    End Sub


#End Region

End Class
