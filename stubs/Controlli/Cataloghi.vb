' Stand-in for the maker's library (OmniaIS): the archive ("Ctl") records the program exchanges with
' its catalogues and local archives: a stratigraphy with its layers and water tables, an SPT and a
' CPT test, the catalogue of triangular pile tips and that of helix tubes (add, remove, move, sort,
' count of choices). Plain classes with public read/write properties, so they can be stored as they are.

Namespace OmniaIS

    ''' <summary>A layer of an archived stratigraphy: thickness and soil parameters.</summary>
    Public Class CtlStrato
        Public Property Nome As String = String.Empty
        Public Property Altezza As Double
        Public Property Classe As Geo.TipoTerreno
        Public Property ClasseTerreno As GeoClasseTerreno
        Public Property ClasseRoccia As GeoClasseRoccia
        Public Property Coe As Double
        Public Property Fi As Double
        Public Property Su As Double
        Public Property Qu As Double
        Public Property Gd As Double
        Public Property Gt As Double
        Public Property ModE1 As Double
        Public Property ModG1 As Double
        Public Property Vs As Double
        Public Property Liquef As Boolean
    End Class

    ''' <summary>A water table of an archived stratigraphy: top z0, bottom z1, unit weight, piezometric level.</summary>
    Public Class CtlFalda
        Public Property z0 As Double
        Public Property z1 As Double
        Public Property Gw As Double
        Public Property UsaZp As Boolean
        Public Property zp As Double
    End Class

    ''' <summary>An archived stratigraphy: top elevation z0, layers from the top down, water tables.</summary>
    Public Class CtlStratigrafia
        Public Property Nome As String = String.Empty
        Public Property z0 As Double
        Public Property Strati As New List(Of CtlStrato)()
        Public Property Falde As New List(Of CtlFalda)()
        Public Property CedimTotSlu As Double
        Public Property CedimTotSleImm As Double
        Public Property CedimTotSleLun As Double
        Public Property PeriodoFondamentale As Double

        Public ReadOnly Property StrNumero As Integer
            Get
                Return Strati.Count
            End Get
        End Property

        Public ReadOnly Property Strato(ByVal i As Integer) As CtlStrato
            Get
                Return Strati(i)
            End Get
        End Property

        Public Sub StrAggiungi()
            Strati.Add(New CtlStrato())
        End Sub

        Public Sub StrSvuota()
            Strati.Clear()
        End Sub

        Public ReadOnly Property FalNumero As Integer
            Get
                Return Falde.Count
            End Get
        End Property

        Public ReadOnly Property Falda(ByVal i As Integer) As CtlFalda
            Get
                Return Falde(i)
            End Get
        End Property

        Public Sub FalAggiungi()
            Falde.Add(New CtlFalda())
        End Sub

        Public Sub FalSvuota()
            Falde.Clear()
        End Sub

        ''' <summary>Moves the whole stratigraphy (top and water tables) by dz.</summary>
        Public Sub Trasla(ByVal dz As Double)
            z0 += dz
            For Each f As CtlFalda In Falde
                f.z0 += dz
                f.z1 += dz
                f.zp += dz
            Next
        End Sub

        ''' <summary>
        ''' Excavation down to elevation z: the soil above z is removed (layers wholly above go, the
        ''' layer across z is shortened) and water tables are cut at z.
        ''' </summary>
        Public Sub Sbanca(ByVal z As Double)
            If z >= z0 Then Return
            Dim top As Double = z0
            Dim resto As New List(Of CtlStrato)()
            For Each s As CtlStrato In Strati
                Dim bot As Double = top - s.Altezza
                If bot < z Then
                    If top > z Then s.Altezza = z - bot
                    resto.Add(s)
                End If
                top = bot
            Next
            Strati = resto
            z0 = z
            Dim fr As New List(Of CtlFalda)()
            For Each f As CtlFalda In Falde
                If f.z1 < z Then
                    If f.z0 > z Then f.z0 = z
                    fr.Add(f)
                End If
            Next
            Falde = fr
        End Sub
    End Class

    ''' <summary>A reading of an SPT test: depth and blow count.</summary>
    Public Class CtlDatoSpt
        Public Property z As Double
        Public Property Nspt As Double
    End Class

    ''' <summary>An archived SPT test.</summary>
    Public Class CtlProvaSpt
        Public Property Nome As String = String.Empty
        Public Property Dati As New List(Of CtlDatoSpt)()

        Public ReadOnly Property SptNumero As Integer
            Get
                Return Dati.Count
            End Get
        End Property

        Public ReadOnly Property Dato(ByVal i As Integer) As CtlDatoSpt
            Get
                Return Dati(i)
            End Get
        End Property

        Public Sub SptAggiungi(ByVal z As Double, ByVal nspt As Double)
            Dati.Add(New CtlDatoSpt() With {.z = z, .Nspt = nspt})
        End Sub

        Public Sub SptSvuota()
            Dati.Clear()
        End Sub

        ''' <summary>Moves every reading by dz.</summary>
        Public Sub Trasla(ByVal dz As Double)
            For Each d As CtlDatoSpt In Dati
                d.z += dz
            Next
        End Sub
    End Class

    ''' <summary>A reading of a CPT test: depth, cone resistance qc, sleeve friction fs.</summary>
    Public Class CtlDatoCpt
        Public Property z As Double
        Public Property Qc As Double
        Public Property Fs As Double
    End Class

    ''' <summary>An archived CPT test.</summary>
    Public Class CtlProvaCpt
        Public Property Nome As String = String.Empty
        Public Property Dati As New List(Of CtlDatoCpt)()

        Public ReadOnly Property CptNumero As Integer
            Get
                Return Dati.Count
            End Get
        End Property

        Public ReadOnly Property Dato(ByVal i As Integer) As CtlDatoCpt
            Get
                Return Dati(i)
            End Get
        End Property

        Public Sub CptAggiungi(ByVal z As Double, ByVal qc As Double, ByVal fs As Double)
            Dati.Add(New CtlDatoCpt() With {.z = z, .Qc = qc, .Fs = fs})
        End Sub

        Public Sub CptSvuota()
            Dati.Clear()
        End Sub
    End Class

    ''' <summary>An item of a catalogue: name, note, colour and how often and when it was last chosen.</summary>
    Public MustInherit Class CtlElementoCatalogo
        Public Property Nome As String = String.Empty
        Public Property Note As String = String.Empty
        Public Property Colore As Color = Color.White
        Public Property CtlNumeroScelte As Integer
        Public Property CtlDataUltimaScelta As Date
    End Class

    ''' <summary>A catalogue: a list of items that can be added, removed, moved and sorted.</summary>
    Public MustInherit Class CtlCatalogo(Of T As CtlElementoCatalogo)
        Public Property Elementi As New List(Of T)()

        Protected Sub Aggiungi(ByVal e As T)
            Elementi.Add(e)
        End Sub

        Protected Sub Elimina(ByVal i As Integer)
            If i >= 0 AndAlso i < Elementi.Count Then Elementi.RemoveAt(i)
        End Sub

        Protected Sub Rimuovi()
            If Elementi.Count > 0 Then Elementi.RemoveAt(Elementi.Count - 1)
        End Sub

        ''' <summary>Swaps item i with the one before (verso -1) or after (+1); False when it cannot move.</summary>
        Protected Function Sposta(ByVal i As Integer, ByVal verso As Integer) As Boolean
            Dim j As Integer = i + verso
            If i < 0 OrElse i >= Elementi.Count OrElse j < 0 OrElse j >= Elementi.Count Then Return False
            Dim t As T = Elementi(i)
            Elementi(i) = Elementi(j)
            Elementi(j) = t
            Return True
        End Function

        Protected Sub Ordina(Of K As IComparable)(ByVal chiave As Func(Of T, K), ByVal crescente As Boolean)
            Dim l As List(Of T) = If(crescente, Elementi.OrderBy(chiave).ToList(), Elementi.OrderByDescending(chiave).ToList())
            Elementi.Clear()
            Elementi.AddRange(l)
        End Sub

        Public Sub CtlOrdinaPerNomeCres()
            Ordina(Function(e) e.Nome, True)
        End Sub
        Public Sub CtlOrdinaPerNomeDecr()
            Ordina(Function(e) e.Nome, False)
        End Sub
        Public Sub CtlOrdinaPerDataUltimaSceltaCres()
            Ordina(Function(e) e.CtlDataUltimaScelta, True)
        End Sub
        Public Sub CtlOrdinaPerDataUltimaSceltaDecr()
            Ordina(Function(e) e.CtlDataUltimaScelta, False)
        End Sub
        Public Sub CtlOrdinaPerNumeroScelteCres()
            Ordina(Function(e) e.CtlNumeroScelte, True)
        End Sub
        Public Sub CtlOrdinaPerNumeroScelteDecr()
            Ordina(Function(e) e.CtlNumeroScelte, False)
        End Sub
    End Class

    ''' <summary>A triangular pile tip: height, width, thickness.</summary>
    Public Class CtlPuntaTriangolarePalo
        Inherits CtlElementoCatalogo
        Public Property Altezza As Double
        Public Property Larghezza As Double
        Public Property Spessore As Double
    End Class

    ''' <summary>Catalogue of triangular pile tips.</summary>
    Public Class CtlPuntazzePali
        Inherits CtlCatalogo(Of CtlPuntaTriangolarePalo)

        ''' <summary>The catalogue shipped with the program (lengths in cm).</summary>
        Public Shared Function CreaPredefinito() As CtlPuntazzePali
            Dim c As New CtlPuntazzePali()
            c.TriAggiungi("PT 20", "Puntazza triangolare piccola", 20, 15, 1, Color.LightSteelBlue)
            c.TriAggiungi("PT 30", "Puntazza triangolare media", 30, 20, 1.5, Color.LightGreen)
            c.TriAggiungi("PT 40", "Puntazza triangolare grande", 40, 30, 2, Color.Khaki)
            Return c
        End Function

        Public ReadOnly Property TriNumero As Integer
            Get
                Return Elementi.Count
            End Get
        End Property

        Public ReadOnly Property PuntaTri(ByVal i As Integer) As CtlPuntaTriangolarePalo
            Get
                Return Elementi(i)
            End Get
        End Property

        Public Sub TriAggiungi(ByVal p As CtlPuntaTriangolarePalo)
            Aggiungi(p)
        End Sub

        Public Sub TriAggiungi(ByVal nome As String, ByVal note As String, ByVal altezza As Double, ByVal larghezza As Double, ByVal spessore As Double, ByVal colore As Color)
            Aggiungi(New CtlPuntaTriangolarePalo() With {.Nome = nome, .Note = note, .Altezza = altezza, .Larghezza = larghezza, .Spessore = spessore, .Colore = colore})
        End Sub

        Public Sub TriElimina(ByVal i As Integer)
            Elimina(i)
        End Sub
        Public Sub TriRimuovi()
            Rimuovi()
        End Sub
        Public Sub TriSvuota()
            Elementi.Clear()
        End Sub
        Public Function TriSpostaVersoInizio(ByVal i As Integer) As Boolean
            Return Sposta(i, -1)
        End Function
        Public Function TriSpostaVersoFine(ByVal i As Integer) As Boolean
            Return Sposta(i, 1)
        End Function
        Public Sub CtlOrdinaPerAltezzaCres()
            Ordina(Function(e) e.Altezza, True)
        End Sub
        Public Sub CtlOrdinaPerAltezzaDecr()
            Ordina(Function(e) e.Altezza, False)
        End Sub
    End Class

    ''' <summary>A tube with a helix (screw pile): shaft length, diameters, thicknesses, helix pitch.</summary>
    Public Class CtlTuboConElicaPalo
        Inherits CtlElementoCatalogo
        Public Property LunghezzaFusto As Double
        Public Property DiametroInternoFusto As Double
        Public Property DiametroEsternoFusto As Double
        Public Property SpessoreFusto As Double
        Public Property DiametroEsternoElica As Double
        Public Property PassoElica As Double
        Public Property SpessoreInternoElica As Double
        Public Property SpessoreEsternoElica As Double

        ''' <summary>Area of the tube's ring section, pi/4 (de^2 - di^2).</summary>
        Public ReadOnly Property AreaFusto As Double
            Get
                Return Math.PI / 4 * (DiametroEsternoFusto ^ 2 - DiametroInternoFusto ^ 2)
            End Get
        End Property

        ''' <summary>Second moment of area of the ring, pi/64 (de^4 - di^4).</summary>
        Public ReadOnly Property MomJFusto As Double
            Get
                Return Math.PI / 64 * (DiametroEsternoFusto ^ 4 - DiametroInternoFusto ^ 4)
            End Get
        End Property

        ''' <summary>Elastic section modulus of the ring, J / (de/2).</summary>
        Public ReadOnly Property ModWelFusto As Double
            Get
                If DiametroEsternoFusto <= 0 Then Return 0
                Return MomJFusto / (DiametroEsternoFusto / 2)
            End Get
        End Property

        ''' <summary>Gross area of the shaft, pi/4 de^2 (the hollow counted as full).</summary>
        Public ReadOnly Property AreaLorda As Double
            Get
                Return Math.PI / 4 * DiametroEsternoFusto ^ 2
            End Get
        End Property
    End Class

    ''' <summary>Catalogue of helix tubes.</summary>
    Public Class CtlTubiElicaPali
        Inherits CtlCatalogo(Of CtlTuboConElicaPalo)

        ''' <summary>The catalogue shipped with the program (lengths in cm).</summary>
        Public Shared Function CreaPredefinito() As CtlTubiElicaPali
            Dim c As New CtlTubiElicaPali()
            c.TceAggiungi("TE 89/250", "Tubo 88,9 mm, elica 250 mm", 150, 8.13, 8.89, 25, 1, 1, 7.5, Color.LightSteelBlue)
            c.TceAggiungi("TE 114/350", "Tubo 114,3 mm, elica 350 mm", 150, 10.43, 11.43, 35, 1.2, 1.2, 10, Color.LightGreen)
            c.TceAggiungi("TE 168/500", "Tubo 168,3 mm, elica 500 mm", 200, 15.63, 16.83, 50, 1.5, 1.5, 15, Color.Khaki)
            Return c
        End Function

        Public ReadOnly Property TceNumero As Integer
            Get
                Return Elementi.Count
            End Get
        End Property

        Public ReadOnly Property TuboConElica(ByVal i As Integer) As CtlTuboConElicaPalo
            Get
                Return Elementi(i)
            End Get
        End Property

        Public Sub TceAggiungi(ByVal t As CtlTuboConElicaPalo)
            Aggiungi(t)
        End Sub

        Public Sub TceAggiungi(ByVal nome As String, ByVal note As String, ByVal lunghezzaFusto As Double, ByVal diametroInternoFusto As Double,
                               ByVal diametroEsternoFusto As Double, ByVal diametroEsternoElica As Double, ByVal spessoreInternoElica As Double,
                               ByVal spessoreEsternoElica As Double, ByVal passoElica As Double, ByVal colore As Color)
            Aggiungi(New CtlTuboConElicaPalo() With {.Nome = nome, .Note = note, .LunghezzaFusto = lunghezzaFusto,
                     .DiametroInternoFusto = diametroInternoFusto, .DiametroEsternoFusto = diametroEsternoFusto,
                     .SpessoreFusto = (diametroEsternoFusto - diametroInternoFusto) / 2,
                     .DiametroEsternoElica = diametroEsternoElica, .SpessoreInternoElica = spessoreInternoElica,
                     .SpessoreEsternoElica = spessoreEsternoElica, .PassoElica = passoElica, .Colore = colore})
        End Sub

        Public Sub TceElimina(ByVal i As Integer)
            Elimina(i)
        End Sub
        Public Sub TceRimuovi()
            Rimuovi()
        End Sub
        Public Sub TceSvuota()
            Elementi.Clear()
        End Sub
        Public Function TceSpostaVersoInizio(ByVal i As Integer) As Boolean
            Return Sposta(i, -1)
        End Function
        Public Function TceSpostaVersoFine(ByVal i As Integer) As Boolean
            Return Sposta(i, 1)
        End Function
        Public Sub CtlOrdinaPerDiametroEsternoFustoCres()
            Ordina(Function(e) e.DiametroEsternoFusto, True)
        End Sub
        Public Sub CtlOrdinaPerDiametroEsternoFustoDecr()
            Ordina(Function(e) e.DiametroEsternoFusto, False)
        End Sub
        Public Sub CtlOrdinaPerDiametroEsternoElicaCres()
            Ordina(Function(e) e.DiametroEsternoElica, True)
        End Sub
        Public Sub CtlOrdinaPerDiametroEsternoElicaDecr()
            Ordina(Function(e) e.DiametroEsternoElica, False)
        End Sub
    End Class

End Namespace
