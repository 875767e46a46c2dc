' Stand-in for the maker's library (OmniaIS): the report model. A report (RelRelazione) is a list of
' elements (titles, paragraphs, tables, images, nested element lists) that is written out as RTF or HTML
' by RelScrittura.vb.
Namespace OmniaIS

    ''' <summary>Something elements can be appended to: the report itself or a nested element list.</summary>
    Public Partial Interface IRelInsElementi
        Sub Aggiungi(ByVal ele As RelElemento)
        Sub EleInserisci(ByVal ele As RelElemento)
    End Interface

    ''' <summary>Runs of styled text, with line breaks. Base of every element and of table cells.</summary>
    Public MustInherit Class RelTesto
        Friend ReadOnly Pezzi As New List(Of RelPezzo)

        Public Sub Inserisci(ByVal testo As String)
            Pezzi.Add(New RelPezzo(testo, Nothing))
        End Sub
        Public Sub Inserisci(ByVal testo As String, ByVal stile As RelStileTes)
            Pezzi.Add(New RelPezzo(testo, stile))
        End Sub
        Public Sub Inserisci(ByVal testo As String, ByVal pos As RelStileTes.RelPosTesto)
            Dim s As New RelStileTes : s.Posizione = pos
            Pezzi.Add(New RelPezzo(testo, s))
        End Sub
        ''' <summary>Text as a subscript (pedice True) or on the base line.</summary>
        Public Sub Inserisci(ByVal testo As String, ByVal pedice As Boolean)
            Inserisci(testo, If(pedice, RelStileTes.RelPosTesto.Pedice, RelStileTes.RelPosTesto.Normale))
        End Sub
        Public Sub Inserisci(ByVal testo As String, ByVal car As RelStileTes.RelCarTipo)
            Dim s As New RelStileTes : s.Carattere = car
            Pezzi.Add(New RelPezzo(testo, s))
        End Sub
        ''' <summary>Unit symbol of a quantity kind under the given conventions.</summary>
        Public Sub Inserisci(ByVal tipologia As Object, ByVal umcon As UMisConvenzioni, ByVal opz As Object)
            Pezzi.Add(New RelPezzo(RelUnita.Simbolo(tipologia, umcon, opz), Nothing))
        End Sub
        ''' <summary>Unit symbol of a physical quantity in a unit system (SI).</summary>
        Public Sub Inserisci(ByVal grandezza As Object, ByVal sistema As Object, ByVal opz As Object)
            Pezzi.Add(New RelPezzo(RelUnita.SimboloSI(grandezza), Nothing))
        End Sub
        ''' <summary>A value converted and written under the given conventions.</summary>
        Public Sub Inserisci(ByVal valore As Double, ByVal tipologia As Object, ByVal umcon As UMisConvenzioni, ByVal opz As Object)
            Pezzi.Add(New RelPezzo(RelUnita.Numero(valore, tipologia, umcon, opz), Nothing))
        End Sub
        Public Sub Inserisci(ByVal valore As Double, ByVal tipologia As Object, ByVal umcon As UMisConvenzioni, ByVal opz As Object, ByVal stile As RelStileTes)
            Pezzi.Add(New RelPezzo(RelUnita.Numero(valore, tipologia, umcon, opz), stile))
        End Sub
        ''' <summary>A value of a physical quantity in SI.</summary>
        Public Sub Inserisci(ByVal valore As Double, ByVal grandezza As Object, ByVal sistema As Object, ByVal opz As Object)
            Pezzi.Add(New RelPezzo(RelUnita.NumeroSI(valore, grandezza, sistema, opz), Nothing))
        End Sub
        Public Sub ACapo()
            Pezzi.Add(RelPezzo.NuovaRiga())
        End Sub
    End Class

    ''' <summary>One run of text with its style, or a line break.</summary>
    Friend Class RelPezzo
        Public Testo As String
        Public Stile As RelStileTes
        Public ACapo As Boolean
        Sub New(ByVal t As String, ByVal s As RelStileTes)
            Testo = If(t, "") : Stile = s
        End Sub
        Shared Function NuovaRiga() As RelPezzo
            Dim p As New RelPezzo("", Nothing) : p.ACapo = True : Return p
        End Function
        ''' <summary>The text as shown: Latin letters become Greek ones for the Greek character types.</summary>
        ReadOnly Property TestoReso As String
            Get
                If Stile IsNot Nothing AndAlso Stile.Greco Then Return RelStileTes.InGreco(Testo)
                Return Testo
            End Get
        End Property
    End Class

    ''' <summary>Base of the report elements.</summary>
    Public MustInherit Class RelElemento
        Inherits RelTesto
        Friend MustOverride Sub Scrivi(ByVal w As RelScrittore, ByVal livBase As Integer)
        Protected Sub New(ByVal cont As IRelInsElementi)
            If cont IsNot Nothing Then cont.Aggiungi(Me)
        End Sub
    End Class

    ''' <summary>The report: its elements in order and its standard styles.</summary>
    Public Partial Class RelRelazione
        Implements IRelInsElementi
        Friend ReadOnly Elementi As New List(Of RelElemento)
        Friend Copertina As RelECopertina
        Friend Font As String = "Times New Roman"
        Friend DimParagrafo As Integer = 11
        Friend DimTabella As Integer = 9
        Friend DimImmagine As Integer = 9
        Friend Avviso As String

        Public Sub Aggiungi(ByVal ele As RelElemento) Implements IRelInsElementi.Aggiungi
            If ele IsNot Nothing AndAlso Not Elementi.Contains(ele) Then Elementi.Add(ele)
        End Sub
        Public Sub EleInserisci(ByVal ele As RelElemento) Implements IRelInsElementi.EleInserisci
            Aggiungi(ele)
        End Sub
    End Class

    ''' <summary>A nested list of elements; its titles are moved down by Livello levels.</summary>
    Public Partial Class RelEInsElementi
        Inherits RelElemento
        Implements IRelInsElementi
        Public Enum OpzioneLivTitoli
            Automatico = 0
            TitoliNumerati = 1
            Aggiungi = 2
        End Enum
        Friend ReadOnly Elementi As New List(Of RelElemento)
        Public Opzione As OpzioneLivTitoli
        Public Livello As Integer

        Public Sub New(ByVal opzione As OpzioneLivTitoli, ByVal livello As Integer)
            MyBase.New(Nothing)
            Me.Opzione = opzione
            Me.Livello = Math.Max(0, livello)
        End Sub
        Public Sub Aggiungi(ByVal ele As RelElemento) Implements IRelInsElementi.Aggiungi
            If ele IsNot Nothing AndAlso ele IsNot Me AndAlso Not Elementi.Contains(ele) Then Elementi.Add(ele)
        End Sub
        Public Sub EleInserisci(ByVal ele As RelElemento) Implements IRelInsElementi.EleInserisci
            Aggiungi(ele)
        End Sub
        Friend Overrides Sub Scrivi(ByVal w As RelScrittore, ByVal livBase As Integer)
            For Each e As RelElemento In Elementi
                e.Scrivi(w, livBase + Livello)
            Next
        End Sub
    End Class

    ''' <summary>A heading of a given level (1 = chapter).</summary>
    Public Partial Class RelETitolo
        Inherits RelElemento
        Public Livello As Integer
        Public Sub New(ByVal testo As String, ByVal livello As Integer, ByVal cont As IRelInsElementi)
            MyBase.New(cont)
            Inserisci(testo)
            Me.Livello = Math.Max(1, livello)
        End Sub
        Friend Overrides Sub Scrivi(ByVal w As RelScrittore, ByVal livBase As Integer)
            w.Titolo(Pezzi, Livello + livBase)
        End Sub
    End Class

    ''' <summary>A paragraph of styled text.</summary>
    Public Partial Class RelEParagrafo
        Inherits RelElemento
        Public Sub New(ByVal cont As IRelInsElementi)
            MyBase.New(cont)
        End Sub
        Friend Overrides Sub Scrivi(ByVal w As RelScrittore, ByVal livBase As Integer)
            w.Paragrafo(Pezzi)
        End Sub
    End Class

    ''' <summary>Text style: bold, italic, colour, position (superscript/subscript) and character set.</summary>
    Public Partial Class RelStileTes
        Public Enum RelPosTesto
            Normale = 0
            Base = 0
            Apice = 1
            Pedice = 2
            Indice = 2
        End Enum
        Public Enum RelCarTipo
            Normale = 0
            Corsivo = 1
            Greca = 2
            SimboloGreco = 3
            Pedice = 4
            SottoScriptMCor = 5
        End Enum
        Public Grassetto As Boolean
        Public Corsivo As Boolean
        Public Colore As Color = Color.Empty
        Public Posizione As RelPosTesto = RelPosTesto.Normale
        Public Carattere As RelCarTipo = RelCarTipo.Normale

        Public Sub New()
        End Sub
        Public Sub New(ByVal corsivo As Boolean, ByVal grassetto As Boolean)
            Me.Corsivo = corsivo : Me.Grassetto = grassetto
        End Sub
        Public Sub New(ByVal colore As Color)
            Me.Colore = colore
        End Sub
        Friend ReadOnly Property Greco As Boolean
            Get
                Return Carattere = RelCarTipo.Greca OrElse Carattere = RelCarTipo.SimboloGreco
            End Get
        End Property
        Friend ReadOnly Property InCorsivo As Boolean
            Get
                Return Corsivo OrElse Carattere = RelCarTipo.Corsivo OrElse Carattere = RelCarTipo.SottoScriptMCor
            End Get
        End Property
        Friend ReadOnly Property InPedice As Boolean
            Get
                Return Posizione = RelPosTesto.Pedice OrElse Carattere = RelCarTipo.Pedice OrElse Carattere = RelCarTipo.SottoScriptMCor
            End Get
        End Property
        ''' <summary>Latin letters to Greek ones, as the Symbol font maps them (g = gamma, s = sigma...).</summary>
        Friend Shared Function InGreco(ByVal t As String) As String
            Const lat As String = "abgdezhqiklmnxoprstufcywjABGDEZHQIKLMNXOPRSTUFCYWJ"
            Const gre As String = "αβγδεζηθικλμνξοπρστυφχψωϕΑΒΓΔΕΖΗΘΙΚΛΜΝΞΟΠΡΣΤΥΦΧΨΩϑ"
            Dim sb As New System.Text.StringBuilder
            For Each ch As Char In t
                Dim k As Integer = lat.IndexOf(ch)
                sb.Append(If(k >= 0, gre(k), ch))
            Next
            Return sb.ToString()
        End Function
    End Class

    ''' <summary>A table: rows of cells, the first row is the header.</summary>
    Public Partial Class RelETabella
        Inherits RelElemento
        Friend ReadOnly Righe As New List(Of RelTabRiga)
        Public Sub New()
            MyBase.New(Nothing)
        End Sub
        Public Sub New(ByVal cont As IRelInsElementi)
            MyBase.New(cont)
        End Sub
        ''' <summary>Number of columns: the widest row, counting spans.</summary>
        Friend Function NumeroColonne() As Integer
            Dim n As Integer = 1
            For Each r As RelTabRiga In Righe
                Dim c As Integer = 0
                For Each ce As RelTabCella In r.Celle
                    c += Math.Max(1, ce.IntervalloColonne)
                Next
                n = Math.Max(n, c)
            Next
            Return n
        End Function
        Friend Overrides Sub Scrivi(ByVal w As RelScrittore, ByVal livBase As Integer)
            If Righe.Count > 0 Then w.Tabella(Me)
        End Sub
    End Class

    Public Partial Class RelTabRiga
        Friend ReadOnly Celle As New List(Of RelTabCella)
        Public ReadOnly Tabella As RelETabella
        Public Sub New(ByVal tab As RelETabella)
            Tabella = tab
            If tab IsNot Nothing Then tab.Righe.Add(Me)
        End Sub
    End Class

    Public Partial Class RelTabCella
        Inherits RelTesto
        ''' <summary>How many columns the cell spans.</summary>
        Public IntervalloColonne As Integer = 1
        Private m_stile As RelStileCella
        Public Sub New(ByVal riga As RelTabRiga)
            If riga IsNot Nothing Then riga.Celle.Add(Me)
        End Sub
        ''' <summary>Gives the cell its own style (background colour...).</summary>
        Public Sub StileCrea()
            If m_stile Is Nothing Then m_stile = New RelStileCella
        End Sub
        Public ReadOnly Property Stile As RelStileCella
            Get
                StileCrea()
                Return m_stile
            End Get
        End Property
        Friend ReadOnly Property StileAssegnato As RelStileCella
            Get
                Return m_stile
            End Get
        End Property
        Friend ReadOnly Property Sfondo As Color
            Get
                If m_stile Is Nothing Then Return Color.Empty
                Return m_stile.SfoColore
            End Get
        End Property
    End Class

    Public Class RelStileCella
        ''' <summary>Background colour.</summary>
        Public SfoColore As Color = Color.Empty
        ''' <summary>Top and bottom borders drawn (a cell may merge visually with the one above or below).</summary>
        Public RigaSup As Boolean = True
        Public RigaInf As Boolean = True
    End Class

    Public Partial Class RelImmagine
        Public Enum RelImgFormato
            Bitmap
            JPG
            MetaFile
            Vettoriale
            Svg
            BinCOM
        End Enum
    End Class

    Public Partial Class RelStileImm
        Public Enum RelDimImmagine
            Manuale
            AltezzaLarghezza
            AdattaLarghezza
            SiAdattaAPagina
            Grande
            RidottoSoloLarghezza
            FisicaMmMax
        End Enum
    End Class

    ''' <summary>An image read from a file (its bytes are kept, so the file may go), with a caption.</summary>
    Public Partial Class RelEImmagine
        Inherits RelElemento
        Public ReadOnly NomeFile As String
        Public ReadOnly Formato As RelImmagine.RelImgFormato
        Public ReadOnly Dimensione As RelStileImm.RelDimImmagine
        ''' <summary>Width and height asked for, in cm.</summary>
        Public ReadOnly LarghezzaCm As Single, AltezzaCm As Single
        Friend Dati As Byte()
        Friend Tipo As String          ' "png" or "jpeg"
        Friend PixelL As Integer, PixelA As Integer

        Public Sub New(ByVal file As String, ByVal formato As RelImmagine.RelImgFormato, ByVal dimensione As RelStileImm.RelDimImmagine,
                       ByVal larghezza As Single, ByVal altezza As Single, ByVal cont As IRelInsElementi)
            MyBase.New(cont)
            NomeFile = file : Me.Formato = formato : Me.Dimensione = dimensione
            LarghezzaCm = If(larghezza > 0, larghezza, 16.5F) : AltezzaCm = If(altezza > 0, altezza, 10.0F)
            Leggi()
        End Sub
        ''' <summary>Caption text.</summary>
        Public Sub DidInserisci(ByVal testo As String)
            Inserisci(testo)
        End Sub
        Public Sub DidACapo()
            ACapo()
        End Sub

        Private Sub Leggi()
            Try
                If String.IsNullOrEmpty(NomeFile) OrElse Not IO.File.Exists(NomeFile) Then Return
                Dim b As Byte() = IO.File.ReadAllBytes(NomeFile)
                If b.Length = 0 Then Return
                Using ms As New IO.MemoryStream(b), img As Image = Image.FromStream(ms)
                    PixelL = img.Width : PixelA = img.Height
                    If b.Length > 3 AndAlso b(0) = &HFF AndAlso b(1) = &HD8 Then
                        Dati = b : Tipo = "jpeg"
                    ElseIf b.Length > 8 AndAlso b(0) = &H89 AndAlso b(1) = &H50 Then
                        Dati = b : Tipo = "png"
                    Else
                        Using bm As New Bitmap(img), o As New IO.MemoryStream
                            bm.Save(o, Imaging.ImageFormat.Png)
                            Dati = o.ToArray() : Tipo = "png"
                        End Using
                    End If
                End Using
            Catch ex As Exception
                Dati = Nothing
            End Try
        End Sub

        ''' <summary>Size on the page in cm, from the sizing rule and the image's proportions.</summary>
        Friend Sub DimensioniCm(ByRef l As Double, ByRef a As Double)
            Const pagina As Double = 16.5
            Dim rap As Double = If(PixelL > 0, PixelA / CDbl(PixelL), AltezzaCm / LarghezzaCm)
            Select Case Dimensione
                Case RelStileImm.RelDimImmagine.Manuale, RelStileImm.RelDimImmagine.AltezzaLarghezza
                    l = LarghezzaCm : a = AltezzaCm
                Case RelStileImm.RelDimImmagine.AdattaLarghezza, RelStileImm.RelDimImmagine.SiAdattaAPagina, RelStileImm.RelDimImmagine.Grande
                    l = Math.Min(LarghezzaCm, pagina) : a = l * rap
                Case Else
                    ' fit inside the box LarghezzaCm x AltezzaCm keeping the proportions
                    l = Math.Min(LarghezzaCm, pagina) : a = l * rap
                    If a > AltezzaCm AndAlso AltezzaCm > 0 Then a = AltezzaCm : l = a / rap
            End Select
        End Sub

        Friend Overrides Sub Scrivi(ByVal w As RelScrittore, ByVal livBase As Integer)
            w.Immagine(Me)
        End Sub
    End Class

    ''' <summary>Cover page built by Rel.CreaCopertinaStandard.</summary>
    Friend Class RelECopertina
        Inherits RelElemento
        Friend Titolo As String(), Preambolo As String(), Dati As String(), Colonna As String(), Logo As String
        Sub New()
            MyBase.New(Nothing)
        End Sub
        Friend Overrides Sub Scrivi(ByVal w As RelScrittore, ByVal livBase As Integer)
            w.Copertina(Me)
        End Sub
    End Class

End Namespace
