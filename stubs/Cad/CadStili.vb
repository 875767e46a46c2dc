' Stand-in for the maker's library (OmniaIS): drawing styles (line, text, hatch, dimension), their fills
' (CadDatiTinta) and the style set of a drawing (CadInsStili). Styles hold sizes; WGdiDisegnatore turns them into pens and brushes.
Imports System.Drawing.Drawing2D

Namespace OmniaIS

    ' A fill: plain colour, hatch pattern, or linear gradient.
    Public Class CadDatiTinta
        Public Enum TipoRetino
            Nessuno
            Trasparente
            Pieno
            TinteUnite
            Continuo
            Solido
            Colore
            colore_unito
            SingoloColore
            Tinta
            UnisceColori
            Motivo
            Motivo_Trasparente
            MotiviUtente
            TinteUnite_e_Motivi
            retino_e_motivo
            retino_tratteggio_per_file
            CampitinoAT1I
            Immagine
            SfumaturaLineare
            Sfumatura2Colori
            Graduato_lineare
            Gradiente_Lineare
            GradLin
        End Enum
        Public Enum StileMotivo
            Diagonale
            TratteggioDiagonale
            Obliquo
            Obliquo1_2_16
            xm2
            Incrociati
            Tratteggio_Incrociato
            Croce
            TratteggioFitto
            TratteggioVerticale
            ZigZag
            FrecceSud
            Sfumata_Rettilinea
        End Enum

        Public Tipo As TipoRetino = TipoRetino.Pieno
        Public Colore As Color = Color.Black
        Public MotivoColore As Color = Color.Black
        Public MotivoStile As StileMotivo = StileMotivo.Diagonale
        Public GradLinColore0 As Color = Color.White
        Public GradLinColore1 As Color = Color.Black
        Public GradLinAngolo As Double
        Public Piastrella As Risorse.NomeImmagine
        Public PiastrellaScala As Double = 1

        Friend Function Copia() As CadDatiTinta
            Return DirectCast(MemberwiseClone(), CadDatiTinta)
        End Function

        Friend ReadOnly Property Vuota As Boolean
            Get
                Return Tipo = TipoRetino.Nessuno OrElse Tipo = TipoRetino.Trasparente
            End Get
        End Property

        Private ReadOnly Property ConMotivo As Boolean
            Get
                Select Case Tipo
                    Case TipoRetino.Motivo, TipoRetino.Motivo_Trasparente, TipoRetino.MotiviUtente, TipoRetino.TinteUnite_e_Motivi,
                         TipoRetino.retino_e_motivo, TipoRetino.retino_tratteggio_per_file, TipoRetino.CampitinoAT1I, TipoRetino.Immagine
                        Return True
                End Select
                Return False
            End Get
        End Property

        Private ReadOnly Property ConGradiente As Boolean
            Get
                Select Case Tipo
                    Case TipoRetino.SfumaturaLineare, TipoRetino.Sfumatura2Colori, TipoRetino.Graduato_lineare, TipoRetino.Gradiente_Lineare, TipoRetino.GradLin, TipoRetino.UnisceColori
                        Return True
                End Select
                Return False
            End Get
        End Property

        ' The colour a DXF export or a plain pen uses for this fill.
        Friend ReadOnly Property ColorePrincipale As Color
            Get
                If ConMotivo AndAlso (Tipo = TipoRetino.Motivo OrElse Tipo = TipoRetino.Motivo_Trasparente) Then Return MotivoColore
                If ConGradiente Then Return GradLinColore0
                Return Colore
            End Get
        End Property

        Private Function Tratteggio() As HatchStyle
            Select Case MotivoStile
                Case StileMotivo.Diagonale, StileMotivo.TratteggioDiagonale, StileMotivo.Obliquo : Return HatchStyle.ForwardDiagonal
                Case StileMotivo.Obliquo1_2_16 : Return HatchStyle.WideUpwardDiagonal
                Case StileMotivo.xm2, StileMotivo.Incrociati, StileMotivo.Tratteggio_Incrociato : Return HatchStyle.DiagonalCross
                Case StileMotivo.Croce : Return HatchStyle.Cross
                Case StileMotivo.TratteggioFitto : Return HatchStyle.DarkUpwardDiagonal
                Case StileMotivo.TratteggioVerticale : Return HatchStyle.Vertical
                Case StileMotivo.ZigZag : Return HatchStyle.ZigZag
                Case StileMotivo.FrecceSud : Return HatchStyle.DashedDownwardDiagonal
                Case Else : Return HatchStyle.Percent50
            End Select
        End Function

        ' Makes the brush for an area whose device bounds are r; Nothing when the fill is empty.
        Friend Function CreaPennello(ByVal r As RectangleF) As Brush
            If Vuota Then Return Nothing
            If ConGradiente Then
                If r.Width <= 0 OrElse r.Height <= 0 Then Return New SolidBrush(GradLinColore0)
                Return New LinearGradientBrush(r, GradLinColore0, GradLinColore1, CSng(-GradLinAngolo))
            End If
            If ConMotivo Then
                Dim sfondo As Color = Color.Transparent
                If Tipo <> TipoRetino.Motivo AndAlso Tipo <> TipoRetino.Motivo_Trasparente Then sfondo = Colore
                Dim primo As Color = MotivoColore
                If Tipo = TipoRetino.retino_tratteggio_per_file OrElse Tipo = TipoRetino.Immagine OrElse Tipo = TipoRetino.CampitinoAT1I Then
                    ' A tile picture stands as a hatch drawn in a darker shade of the fill colour.
                    primo = ControlPaint.Dark(Colore)
                End If
                Return New HatchBrush(Tratteggio(), primo, sfondo)
            End If
            Return New SolidBrush(Colore)
        End Function
    End Class

    ' Thickness and dash pattern of a line (dash lengths in the same units as the thickness).
    Public Class CadDatiTratto
        Public Spessore As Single
        Public Tratteggio As Single()
        Friend Function Copia() As CadDatiTratto
            Dim c As CadDatiTratto = DirectCast(MemberwiseClone(), CadDatiTratto)
            If Tratteggio IsNot Nothing Then c.Tratteggio = DirectCast(Tratteggio.Clone(), Single())
            Return c
        End Function
    End Class

    ' Height and font of a text.
    Public Class CadDatiTesto
        Public Altezza As Single = 1.0F
        Public NomeFont As String = "Arial"
        Friend Function Copia() As CadDatiTesto
            Return DirectCast(MemberwiseClone(), CadDatiTesto)
        End Function
    End Class

    Partial Public Class CadStile
        Public Enum TipologiaStile
            Tratto
            Testo
            Retino
            Quota
        End Enum
        Public Nome As String = String.Empty
        ' Position of the style in its list of the drawing's style set; -1 for a free style.
        Public Indice As Integer = -1
        Public DimensioniStile As Cad.DimensioniStile = Cad.DimensioniStile.Normali
    End Class

    Partial Public Class CadStileTratto
        Inherits CadStile
        Public Tratto As New CadDatiTratto
        Public UsaRiempimento As Boolean = False
        Public Riempimento As New CadDatiTinta
        ' The line colour: the style's own fill when it is used, otherwise the element colour.
        Friend Function ColoreLinea(ByVal col As Color) As Color
            If UsaRiempimento AndAlso Not Riempimento.Vuota Then Return Riempimento.ColorePrincipale
            Return col
        End Function
    End Class

    Partial Public Class CadStileRetino
        Inherits CadStile
        Public Visibile As Boolean = True
        Public UsaRiempimento As Boolean = False
        Public Riempimento As New CadDatiTinta
        Friend ReadOnly Property Riempie As Boolean
            Get
                Return Visibile AndAlso UsaRiempimento AndAlso Not Riempimento.Vuota
            End Get
        End Property
    End Class

    Partial Public Class CadStileTesto
        Inherits CadStile
        Public Testo As New CadDatiTesto
        Public UsaRiempimentoTesto As Boolean = False
        Public RiempimentoTesto As New CadDatiTinta
        Public UsaBordo As Boolean = False
        Public TrattoBordo As New CadDatiTratto
        Public RiempimentoBordo As New CadDatiTinta
        Public UsaSfondo As Boolean = False
        Public RiempimentoSfondo As New CadDatiTinta
    End Class

    Partial Public Class CadStileQuota
        Inherits CadStile
        Public Testo As New CadDatiTesto
        Public AdattaTesto As Boolean = True
        Public Linea As New CadDatiTratto
        Public Estensione As New CadDatiTratto
        Public RiempimentoTesto As New CadDatiTinta
        Public RiempimentoLinea As New CadDatiTinta
        Public RiempimentoEstensione As New CadDatiTinta
        Public DimensioniPuntaFreccia As Single = 0.2F
        Public StilePuntaFreccia As Cad.TipoPuntaFreccia = Cad.TipoPuntaFreccia.punta_freccia_chiusa
        Public LunghezzaMaxEstensione As Single = 2.0F
        Public NumeroDecimali As Integer = 2
        Public DisegnaSoloTesto As Boolean = False
    End Class

    ' The styles of one drawing, one list a kind; element i of each list has Indice i. Each list starts with a
    ' default style at index 0, and one style of each kind is the active one (used when an element names none).
    Partial Public Class CadInsStili
        Private m_tratti As New List(Of CadStileTratto)
        Private m_testi As New List(Of CadStileTesto)
        Private m_retini As New List(Of CadStileRetino)
        Private m_quote As New List(Of CadStileQuota)
        Private m_att(3) As Integer

        Public Sub New()
            Svuota()
        End Sub

        Friend Sub Svuota()
            m_tratti.Clear() : m_testi.Clear() : m_retini.Clear() : m_quote.Clear()
            Dim st As New CadStileTratto With {.Nome = "Predefinito"}
            st.UsaRiempimento = False
            Aggiungi(m_tratti, st)
            Dim ste As New CadStileTesto With {.Nome = "Predefinito"}
            ' The default styles keep a fixed size on screen (3 mm), whatever the drawing's scale.
            ste.Testo.Altezza = 3
            ste.DimensioniStile = Cad.DimensioniStile.NoDim
            Aggiungi(m_testi, ste)
            ' Hatch 0 fills a shape with the element's own colour (a fill without a colour), hatch 1 leaves it
            ' empty: the program asks for either by index (the colour maps, the SPT bars; outlines and highlights).
            Aggiungi(m_retini, New CadStileRetino With {.Nome = "Predefinito", .UsaRiempimento = True, .Riempimento = New CadDatiTinta With {.Colore = Color.Empty}})
            Aggiungi(m_retini, New CadStileRetino With {.Nome = "Vuoto"})
            Dim sq As New CadStileQuota With {.Nome = "Predefinito"}
            sq.Testo.Altezza = 3 : sq.DimensioniPuntaFreccia = 0.6F : sq.LunghezzaMaxEstensione = 6
            sq.DimensioniStile = Cad.DimensioniStile.NoDim
            Aggiungi(m_quote, sq)
            For i As Integer = 0 To 3 : m_att(i) = 0 : Next
        End Sub

        Private Shared Function Aggiungi(Of T As CadStile)(ByVal l As List(Of T), ByVal s As T) As T
            s.Indice = l.Count
            l.Add(s)
            Return s
        End Function

        Private Shared Function Trova(Of T As CadStile)(ByVal l As List(Of T), ByVal nome As String) As T
            For Each s As T In l
                If String.Equals(s.Nome, nome, StringComparison.OrdinalIgnoreCase) Then Return s
            Next
            Return Nothing
        End Function

        Private Shared Function DaIndice(Of T As CadStile)(ByVal l As List(Of T), ByVal i As Integer, ByVal att As Integer) As T
            If i < 0 OrElse i >= l.Count Then i = att
            If i < 0 OrElse i >= l.Count Then i = 0
            Return l(i)
        End Function

        ' --- line styles
        Public Function AggiungiStileTratto(ByVal nome As String, ByVal spessore As Single, ByVal attiva As Boolean) As CadStileTratto
            Dim s As CadStileTratto = Aggiungi(m_tratti, New CadStileTratto With {.Nome = nome})
            s.Tratto.Spessore = spessore
            If attiva Then m_att(0) = s.Indice
            Return s
        End Function
        Public Function AggiungiStileTratto(ByVal spessore As Single, ByVal attiva As Boolean) As CadStileTratto
            Return AggiungiStileTratto(String.Format("Tratto {0}", m_tratti.Count), spessore, attiva)
        End Function
        Public Function ContieneStileTratto(ByVal nome As String) As Boolean
            Return Trova(m_tratti, nome) IsNot Nothing
        End Function
        Public Function StileTratto(ByVal nome As String) As CadStileTratto
            Return Trova(m_tratti, nome)
        End Function
        Public Function StileTratto(ByVal indice As Integer) As CadStileTratto
            Return DaIndice(m_tratti, indice, m_att(0))
        End Function
        Public Sub AttivaStileTratto(ByVal indice As Integer)
            If indice >= 0 AndAlso indice < m_tratti.Count Then m_att(0) = indice
        End Sub
        ' By name (an unknown name leaves the active style as it is).
        Public Sub AttivaStileTratto(ByVal nome As String)
            Dim s As CadStile = Trova(m_tratti, nome)
            If s IsNot Nothing Then m_att(0) = s.Indice
        End Sub

        ' --- text styles
        Public Function AggiungiStileTesto(ByVal nome As String, ByVal altezza As Single, ByVal font As String, ByVal attiva As Boolean) As CadStileTesto
            Dim s As CadStileTesto = Aggiungi(m_testi, New CadStileTesto With {.Nome = nome})
            s.Testo.Altezza = altezza
            s.Testo.NomeFont = font
            If attiva Then m_att(1) = s.Indice
            Return s
        End Function
        Public Function AggiungiStileTesto(ByVal altezza As Single, ByVal font As String, ByVal attiva As Boolean) As CadStileTesto
            Return AggiungiStileTesto(String.Format("Testo {0}", m_testi.Count), altezza, font, attiva)
        End Function
        Public Function ContieneStileTesto(ByVal nome As String) As Boolean
            Return Trova(m_testi, nome) IsNot Nothing
        End Function
        Public Function StileTesto(ByVal nome As String) As CadStileTesto
            Return Trova(m_testi, nome)
        End Function
        Public Function StileTesto(ByVal indice As Integer) As CadStileTesto
            Return DaIndice(m_testi, indice, m_att(1))
        End Function
        Public Sub AttivaStileTesto(ByVal indice As Integer)
            If indice >= 0 AndAlso indice < m_testi.Count Then m_att(1) = indice
        End Sub
        ' By name (an unknown name leaves the active style as it is).
        Public Sub AttivaStileTesto(ByVal nome As String)
            Dim s As CadStile = Trova(m_testi, nome)
            If s IsNot Nothing Then m_att(1) = s.Indice
        End Sub

        ' --- hatch styles
        Public Function AggiungiStileRetino(ByVal nome As String, ByVal attiva As Boolean) As CadStileRetino
            Dim s As CadStileRetino = Aggiungi(m_retini, New CadStileRetino With {.Nome = nome})
            If attiva Then m_att(2) = s.Indice
            Return s
        End Function
        Public Function AggiungiStileRetino(ByVal attiva As Boolean) As CadStileRetino
            Return AggiungiStileRetino(String.Format("Retino {0}", m_retini.Count), attiva)
        End Function
        Public Function ContieneStileRetino(ByVal nome As String) As Boolean
            Return Trova(m_retini, nome) IsNot Nothing
        End Function
        Public Function StileRetino(ByVal nome As String) As CadStileRetino
            Return Trova(m_retini, nome)
        End Function
        Public Function StileRetino(ByVal indice As Integer) As CadStileRetino
            Return DaIndice(m_retini, indice, m_att(2))
        End Function
        Public Sub AttivaStileRetino(ByVal indice As Integer)
            If indice >= 0 AndAlso indice < m_retini.Count Then m_att(2) = indice
        End Sub
        ' By name (an unknown name leaves the active style as it is).
        Public Sub AttivaStileRetino(ByVal nome As String)
            Dim s As CadStile = Trova(m_retini, nome)
            If s IsNot Nothing Then m_att(2) = s.Indice
        End Sub

        ' --- dimension styles
        Public Function AggiungiStileQuota(ByVal nome As String, ByVal altezza As Single, ByVal font As String, ByVal attiva As Boolean) As CadStileQuota
            Dim s As CadStileQuota = Aggiungi(m_quote, New CadStileQuota With {.Nome = nome})
            s.Testo.Altezza = altezza
            s.Testo.NomeFont = font
            If attiva Then m_att(3) = s.Indice
            Return s
        End Function
        Public Function ContieneStileQuota(ByVal nome As String) As Boolean
            Return Trova(m_quote, nome) IsNot Nothing
        End Function
        Public Function StileQuota(ByVal nome As String) As CadStileQuota
            Return Trova(m_quote, nome)
        End Function
        Public Function StileQuota(ByVal indice As Integer) As CadStileQuota
            Return DaIndice(m_quote, indice, m_att(3))
        End Function
    End Class
End Namespace
