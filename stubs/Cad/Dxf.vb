' Stand-in for the maker's library (OmniaIS.Dxf and DXFLettore*): the DXF entities a reader hands over
' (layers, blocks, lines, circles, inserts), the AutoCAD colour index, and an ASCII DXF reader.
Imports System.Globalization

Namespace OmniaIS
    Partial Public Class Dxf
        ' A DXF point (codes 10/20/30 and the like).
        Public Class DXFPunto
            Public X As Double
            Public Y As Double
            Public Z As Double
        End Class

        Public Class DXFLayer
            Public Name As String = "0"
            Public Color As Integer = 7
        End Class

        Public Class DXFEntity
            Public LayerName As String = "0"
            ' ACI colour: 0 ByBlock, 256 ByLayer.
            Public Color As Integer = 256
        End Class

        Public Class DXFEntLine
            Inherits DXFEntity
            Public Point0 As New DXFPunto
            Public Point1 As New DXFPunto
        End Class

        Public Class DXFEntCircle
            Inherits DXFEntity
            Public Point0 As New DXFPunto
            Public Radius As Double
        End Class

        Public Class DXFEntInsert
            Inherits DXFEntity
            Public BlockHeaderName As String = String.Empty
            Public Point0 As New DXFPunto
            Public XScale As Double = 1
            Public YScale As Double = 1
            Public Rotation As Double
        End Class

        ' A polyline (LWPOLYLINE or POLYLINE with its vertices) and a point.
        Public Class DXFEntPolyline
            Inherits DXFEntity
            Public ReadOnly Vertici As New List(Of DXFPunto)
            Public Closed As Boolean
        End Class

        Public Class DXFEntPoint
            Inherits DXFEntity
            Public Point0 As New DXFPunto
        End Class

        ' The entities of a block, by kind.
        Public Class DXFEntities
            Friend ReadOnly Lines As New List(Of DXFEntLine)
            Friend ReadOnly Circles As New List(Of DXFEntCircle)
            Public ReadOnly Property NumeroEntLine As Integer
                Get
                    Return Lines.Count
                End Get
            End Property
            Public ReadOnly Property EntLine(ByVal i As Integer) As DXFEntLine
                Get
                    Return Lines(i)
                End Get
            End Property
            Public ReadOnly Property NumeroEntCircle As Integer
                Get
                    Return Circles.Count
                End Get
            End Property
            Public ReadOnly Property EntCircle(ByVal i As Integer) As DXFEntCircle
                Get
                    Return Circles(i)
                End Get
            End Property
        End Class

        Public Class DXFBlock
            Public Name As String = String.Empty
            Public BasePoint As New DXFPunto
            Public ReadOnly Entities As New DXFEntities
        End Class

        ' RGB of an AutoCAD colour index (1-255; 7 is shown black on a white sheet).
        Public Shared Function ColoreACI(ByVal aci As Integer) As Color
            Select Case aci
                Case 1 : Return Color.FromArgb(255, 0, 0)
                Case 2 : Return Color.FromArgb(255, 255, 0)
                Case 3 : Return Color.FromArgb(0, 255, 0)
                Case 4 : Return Color.FromArgb(0, 255, 255)
                Case 5 : Return Color.FromArgb(0, 0, 255)
                Case 6 : Return Color.FromArgb(255, 0, 255)
                Case 7 : Return Color.FromArgb(0, 0, 0)
                Case 8 : Return Color.FromArgb(128, 128, 128)
                Case 9 : Return Color.FromArgb(192, 192, 192)
                Case 10 To 249
                    ' 24 hues of 15 degrees; within a hue, even steps are full colours and odd steps pale ones,
                    ' at five decreasing brightnesses.
                    Dim hue As Double = ((aci - 10) \ 10) * 15.0
                    Dim k As Integer = aci Mod 10
                    Dim v As Double = New Double() {1.0, 0.8, 0.6, 0.5, 0.3}(k \ 2)
                    Dim s As Double = If(k Mod 2 = 0, 1.0, 0.5)
                    Return DaHsv(hue, s, v)
                Case 250 To 255
                    Dim g As Integer = New Integer() {51, 91, 132, 173, 214, 255}(aci - 250)
                    Return Color.FromArgb(g, g, g)
                Case Else
                    Return Color.FromArgb(0, 0, 0)
            End Select
        End Function

        Private Shared Function DaHsv(ByVal h As Double, ByVal s As Double, ByVal v As Double) As Color
            Dim c As Double = v * s
            Dim x As Double = c * (1 - Math.Abs((h / 60) Mod 2 - 1))
            Dim m As Double = v - c
            Dim r, g, b As Double
            Select Case CInt(Math.Floor(h / 60)) Mod 6
                Case 0 : r = c : g = x : b = 0
                Case 1 : r = x : g = c : b = 0
                Case 2 : r = 0 : g = c : b = x
                Case 3 : r = 0 : g = x : b = c
                Case 4 : r = x : g = 0 : b = c
                Case Else : r = c : g = 0 : b = x
            End Select
            Return Color.FromArgb(CInt((r + m) * 255), CInt((g + m) * 255), CInt((b + m) * 255))
        End Function

        ' Nearest AutoCAD colour index of an RGB colour (black and white give 7).
        Public Shared Function IndiceACI(ByVal col As Color) As Integer
            If col.IsEmpty Then Return 7
            If (col.R < 40 AndAlso col.G < 40 AndAlso col.B < 40) OrElse (col.R > 245 AndAlso col.G > 245 AndAlso col.B > 245) Then Return 7
            Dim best As Integer = 7, dmin As Double = Double.MaxValue
            For i As Integer = 1 To 255
                If i = 7 Then Continue For
                Dim c As Color = ColoreACI(i)
                Dim d As Double = (CInt(c.R) - col.R) ^ 2 + (CInt(c.G) - col.G) ^ 2 + (CInt(c.B) - col.B) ^ 2
                If d < dmin Then dmin = d : best = i
            Next
            Return best
        End Function
    End Class

    ' Reads an ASCII DXF and calls LettoLayer, LettoBlock and LettoEnt* for what it finds (entities inside a
    ' block go to the block, not to LettoEnt*).
    Partial Public Class DXFLettore
        Private Shared ReadOnly IC As CultureInfo = CultureInfo.InvariantCulture

        Private Class Coppia
            Public Codice As Integer
            Public Valore As String
        End Class

        Public Sub Leggi(ByVal s As IO.TextReader)
            Dim cp As New List(Of Coppia)
            Do
                Dim a As String = s.ReadLine()
                If a Is Nothing Then Exit Do
                Dim b As String = s.ReadLine()
                If b Is Nothing Then Exit Do
                Dim code As Integer
                If Not Integer.TryParse(a.Trim(), NumberStyles.Integer, IC, code) Then Throw New IO.InvalidDataException("DXF: codice di gruppo non valido: " & a)
                cp.Add(New Coppia With {.Codice = code, .Valore = b.Trim()})
            Loop
            Dim sezione As String = String.Empty
            Dim blocco As Dxf.DXFBlock = Nothing
            Dim i As Integer = 0
            While i < cp.Count
                Dim c As Coppia = cp(i)
                If c.Codice <> 0 Then i += 1 : Continue While
                Dim tipo As String = c.Valore.ToUpperInvariant()
                Dim j As Integer = i + 1
                While j < cp.Count AndAlso cp(j).Codice <> 0
                    j += 1
                End While
                Dim dati As List(Of Coppia) = cp.GetRange(i + 1, j - i - 1)
                Select Case tipo
                    Case "SECTION"
                        sezione = Valore(dati, 2, "").ToUpperInvariant()
                    Case "ENDSEC"
                        sezione = String.Empty
                    Case "LAYER"
                        If sezione = "TABLES" Then
                            LettoLayer(New Dxf.DXFLayer With {.Name = Valore(dati, 2, "0"), .Color = Math.Abs(CInt(Numero(dati, 62, 7)))})
                        End If
                    Case "BLOCK"
                        blocco = New Dxf.DXFBlock With {.Name = Valore(dati, 2, "")}
                        blocco.BasePoint = Punto(dati, 10)
                    Case "ENDBLK"
                        If blocco IsNot Nothing Then LettoBlock(blocco)
                        blocco = Nothing
                    Case "POLYLINE"
                        Dim pl As New Dxf.DXFEntPolyline With {.Closed = (CInt(Numero(dati, 70, 0)) And 1) = 1}
                        Comuni(pl, dati)
                        ' Vertices follow until SEQEND.
                        Dim k As Integer = j
                        While k < cp.Count
                            If cp(k).Codice = 0 Then
                                Dim t As String = cp(k).Valore.ToUpperInvariant()
                                If t = "SEQEND" Then Exit While
                                If t <> "VERTEX" Then Exit While
                                Dim m As Integer = k + 1
                                While m < cp.Count AndAlso cp(m).Codice <> 0 : m += 1 : End While
                                pl.Vertici.Add(Punto(cp.GetRange(k + 1, m - k - 1), 10))
                                k = m
                            Else
                                k += 1
                            End If
                        End While
                        j = k
                        If blocco Is Nothing AndAlso sezione = "ENTITIES" Then LettoEntPolyline(pl)
                    Case "LWPOLYLINE"
                        Dim pl As New Dxf.DXFEntPolyline With {.Closed = (CInt(Numero(dati, 70, 0)) And 1) = 1}
                        Comuni(pl, dati)
                        Dim v As Dxf.DXFPunto = Nothing
                        For Each d As Coppia In dati
                            If d.Codice = 10 Then v = New Dxf.DXFPunto With {.X = Num(d.Valore)} : pl.Vertici.Add(v)
                            If d.Codice = 20 AndAlso v IsNot Nothing Then v.Y = Num(d.Valore)
                        Next
                        If blocco Is Nothing AndAlso sezione = "ENTITIES" Then LettoEntPolyline(pl)
                    Case "LINE"
                        Dim e As New Dxf.DXFEntLine With {.Point0 = Punto(dati, 10), .Point1 = Punto(dati, 11)}
                        Comuni(e, dati)
                        If blocco IsNot Nothing Then
                            blocco.Entities.Lines.Add(e)
                        ElseIf sezione = "ENTITIES" Then
                            LettoEntLine(e)
                        End If
                    Case "CIRCLE"
                        Dim e As New Dxf.DXFEntCircle With {.Point0 = Punto(dati, 10), .Radius = Numero(dati, 40, 0)}
                        Comuni(e, dati)
                        If blocco IsNot Nothing Then
                            blocco.Entities.Circles.Add(e)
                        ElseIf sezione = "ENTITIES" Then
                            LettoEntCircle(e)
                        End If
                    Case "INSERT"
                        Dim e As New Dxf.DXFEntInsert With {.BlockHeaderName = Valore(dati, 2, ""), .Point0 = Punto(dati, 10),
                                                            .XScale = Numero(dati, 41, 1), .YScale = Numero(dati, 42, 1), .Rotation = Numero(dati, 50, 0)}
                        Comuni(e, dati)
                        If blocco Is Nothing AndAlso sezione = "ENTITIES" Then LettoEntInsert(e)
                    Case "POINT"
                        Dim e As New Dxf.DXFEntPoint With {.Point0 = Punto(dati, 10)}
                        Comuni(e, dati)
                        If blocco Is Nothing AndAlso sezione = "ENTITIES" Then LettoEntPoint(e)
                End Select
                i = j
            End While
        End Sub

        Private Shared Function Num(ByVal s As String) As Double
            Dim v As Double
            Double.TryParse(s, NumberStyles.Float, IC, v)
            Return v
        End Function

        Private Shared Function Valore(ByVal d As List(Of Coppia), ByVal code As Integer, ByVal def As String) As String
            For Each c As Coppia In d
                If c.Codice = code Then Return c.Valore
            Next
            Return def
        End Function

        Private Shared Function Numero(ByVal d As List(Of Coppia), ByVal code As Integer, ByVal def As Double) As Double
            For Each c As Coppia In d
                If c.Codice = code Then Return Num(c.Valore)
            Next
            Return def
        End Function

        Private Shared Function Punto(ByVal d As List(Of Coppia), ByVal code As Integer) As Dxf.DXFPunto
            Return New Dxf.DXFPunto With {.X = Numero(d, code, 0), .Y = Numero(d, code + 10, 0), .Z = Numero(d, code + 20, 0)}
        End Function

        Private Shared Sub Comuni(ByVal e As Dxf.DXFEntity, ByVal d As List(Of Coppia))
            e.LayerName = Valore(d, 8, "0")
            e.Color = CInt(Numero(d, 62, 256))
        End Sub

        Protected Overridable Sub LettoLayer(ByVal la As Dxf.DXFLayer)
        End Sub
        Protected Overridable Sub LettoBlock(ByVal bl As Dxf.DXFBlock)
        End Sub
        Protected Overridable Sub LettoEntInsert(ByVal e As Dxf.DXFEntInsert)
        End Sub
        Protected Overridable Sub LettoEntLine(ByVal e As Dxf.DXFEntLine)
        End Sub
        Protected Overridable Sub LettoEntCircle(ByVal e As Dxf.DXFEntCircle)
        End Sub
        Protected Overridable Sub LettoEntPolyline(ByVal e As Dxf.DXFEntPolyline)
        End Sub
        Protected Overridable Sub LettoEntPoint(ByVal e As Dxf.DXFEntPoint)
        End Sub
    End Class

    ' The layer names of a DXF file.
    Partial Public Class DXFLettoreLivelli
        Inherits DXFLettore
        Private m_nomi As New List(Of String)
        Public ReadOnly Property Numero As Integer
            Get
                Return m_nomi.Count
            End Get
        End Property
        Public ReadOnly Property Nome(ByVal i As Integer) As String
            Get
                Return m_nomi(i)
            End Get
        End Property
        Protected Overrides Sub LettoLayer(ByVal la As Dxf.DXFLayer)
            If Not m_nomi.Contains(la.Name) Then m_nomi.Add(la.Name)
        End Sub
    End Class

    ' The plane geometry of a DXF file (z ignored): segments, circles, points, open polylines and closed polygons.
    Partial Public Class DXFLettoreGeometria
        Inherits DXFLettore
        Public ReadOnly Segmenti2D As New List(Of G2dSegmento)
        Public ReadOnly Cerchi2D As New List(Of G2dCerchio)
        Public ReadOnly Punti2D As New List(Of G2dPunto)
        Public ReadOnly Polilinee2D As New List(Of G2dPolilinea)
        Public ReadOnly Poligoni2D As New List(Of G2dPoligono)
        Private m_blocchi As New Dictionary(Of String, Dxf.DXFBlock)(StringComparer.OrdinalIgnoreCase)

        Protected Overrides Sub LettoBlock(ByVal bl As Dxf.DXFBlock)
            m_blocchi(bl.Name) = bl
        End Sub
        Protected Overrides Sub LettoEntLine(ByVal e As Dxf.DXFEntLine)
            Segmenti2D.Add(New G2dSegmento(New G2dPunto(e.Point0.X, e.Point0.Y), New G2dPunto(e.Point1.X, e.Point1.Y)))
        End Sub
        Protected Overrides Sub LettoEntCircle(ByVal e As Dxf.DXFEntCircle)
            Cerchi2D.Add(New G2dCerchio(New G2dPunto(e.Point0.X, e.Point0.Y), 2 * e.Radius))
        End Sub
        Protected Overrides Sub LettoEntPoint(ByVal e As Dxf.DXFEntPoint)
            Punti2D.Add(New G2dPunto(e.Point0.X, e.Point0.Y))
        End Sub
        Protected Overrides Sub LettoEntPolyline(ByVal e As Dxf.DXFEntPolyline)
            If e.Closed Then
                Dim pg As New G2dPoligono
                For Each v As Dxf.DXFPunto In e.Vertici : pg.Aggiungi(New G2dPunto(v.X, v.Y)) : Next
                Poligoni2D.Add(pg)
            Else
                Dim pl As New G2dPolilinea
                For Each v As Dxf.DXFPunto In e.Vertici : pl.Aggiungi(New G2dPunto(v.X, v.Y)) : Next
                Polilinee2D.Add(pl)
            End If
        End Sub
        ' An insert adds its block's lines and circles, scaled, rotated and moved to the insertion point.
        Protected Overrides Sub LettoEntInsert(ByVal e As Dxf.DXFEntInsert)
            Dim bl As Dxf.DXFBlock = Nothing
            If Not m_blocchi.TryGetValue(e.BlockHeaderName, bl) Then Return
            Dim f As Func(Of Dxf.DXFPunto, G2dPunto) =
                Function(p)
                    Dim x As Double = (p.X - bl.BasePoint.X) * e.XScale, y As Double = (p.Y - bl.BasePoint.Y) * e.YScale
                    Dim a As Double = e.Rotation * Math.PI / 180
                    Return New G2dPunto(e.Point0.X + x * Math.Cos(a) - y * Math.Sin(a), e.Point0.Y + x * Math.Sin(a) + y * Math.Cos(a))
                End Function
            For i As Integer = 0 To bl.Entities.NumeroEntLine - 1
                Dim l As Dxf.DXFEntLine = bl.Entities.EntLine(i)
                Segmenti2D.Add(New G2dSegmento(f(l.Point0), f(l.Point1)))
            Next
            For i As Integer = 0 To bl.Entities.NumeroEntCircle - 1
                Dim c As Dxf.DXFEntCircle = bl.Entities.EntCircle(i)
                Dim q As G2dPunto = f(c.Point0)
                Cerchi2D.Add(New G2dCerchio(New G2dPunto(q.x, q.y), c.Radius * (Math.Abs(e.XScale) + Math.Abs(e.YScale))))
            Next
        End Sub
    End Class
End Namespace
