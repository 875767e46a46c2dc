' Keeps cross-section geometry in shared arrays indexed by section psez. Contours are vertex lists
' of z, y and an arc radius, counted by se2_nver. Bars are z, y and diameter entries counted by
' se2_nrofer. Bars can be imported from DXF geometry, contours get default shapes, and both can be
' moved. Contours are turned into polygons or polylines by sampling their arcs, and shear widths
' and bar statistics are computed. The slot at index se2_nver can hold a closing copy of vertex 0:
' arc sampling reads vertex i+1 and contour translation loops through that slot, so the two must
' stay consistent.
Option Strict Off
Option Explicit On

Imports OmniaIS
Imports OmniaIS.G2d
Imports OmniaIS.SnapMode

Imports ISOmniaIS
Imports ISOmniaIS.Spessori

Partial Friend Class DBPalificate


#Region "sezione: poligono - dxf"

#End Region

#Region "sezione: ferri"

#End Region

#Region "sezione: poligono - dxf"

    ''' <summary>
    ''' Returns how many bars were added to section psez, as the bar count after the call minus
    ''' npre. Each of the three flags enables one source: crossing segments (iins), circles (icer)
    ''' and points (ipun). Every source is skipped once the section holds 40 bars, and each inner
    ''' loop checks that limit before each addition. Coordinates and diameters are rounded to two
    ''' decimals before use.
    ''' </summary>
    Friend Function se3_aggiungi_ferri_dxf_(ByVal psez As Integer, ByVal dxfl As OmniaIS.DXFLettoreGeometria, _
                                          ByVal iins As Boolean, ByVal icer As Boolean, ByVal ipun As Boolean) As Integer


        ' premesse
        If Not iins AndAlso Not icer AndAlso Not ipun Then Return 0

        ' Baseline count; every return value is measured against it.
        Dim npre As Integer = se2_nrofer(psez)
        Dim i1 As Integer
        Dim i2 As Integer
        Dim p0 As G2dPunto
        Dim p1 As G2dPunto
        Dim ris As Integer
        Dim p2 As G2dPunto
        Dim p3 As G2dPunto
        Dim pint As G2dPunto = Nothing
        Dim pmed As G2dPunto = Nothing
        Dim dist12 As Double
        Dim dist1m As Double
        Dim dist34 As Double
        Dim dist3m As Double
        Dim cen As G2dPunto
        Dim dia As Double
        Dim i4 As Integer
        Dim pti As G2dPunto
        Dim i6 As Integer


        ' ferri - inserimento su vertice 
        If (iins AndAlso (se2_nrofer(psez) < 40) AndAlso (dxfl.Segmenti2D.Count > 0)) Then

            ' Vertex insertion looks for pairs of axis-parallel segments that cross each other at
            ' their midpoints, and puts a bar of diameter 1.2 at the crossing. Only pairs with i2
            ' > i1 are tested, so each unordered pair is checked once.
            For i1 = 0 To dxfl.Segmenti2D.Count - 1

                p0 = New G2dPunto(Math.Round(dxfl.Segmenti2D(i1).p0.x, 2), Math.Round(dxfl.Segmenti2D(i1).p0.y, 2))
                p1 = New G2dPunto(Math.Round(dxfl.Segmenti2D(i1).p1.x, 2), Math.Round(dxfl.Segmenti2D(i1).p1.y, 2))

                ' The first segment is skipped when both its z and y change. A segment that is
                ' horizontal, vertical or a single point goes on to the pair search.
                If Math.Abs(p0.x - p1.x) > 0.000001 AndAlso Math.Abs(p0.y - p1.y) > 0.000001 Then
                    'ok 
                Else
                    For i2 = i1 + 1 To dxfl.Segmenti2D.Count - 1

                        ' The limit is checked here, inside the pair loop, because one first
                        ' segment can cross several others and add several bars.
                        If (se2_nrofer(psez) >= 40) Then Return se2_nrofer(psez) - npre

                        p2 = New G2dPunto(Math.Round(dxfl.Segmenti2D(i2).p0.x, 2), Math.Round(dxfl.Segmenti2D(i2).p0.y, 2))
                        p3 = New G2dPunto(Math.Round(dxfl.Segmenti2D(i2).p1.x, 2), Math.Round(dxfl.Segmenti2D(i2).p1.y, 2))

                        ' The second segment must also be horizontal or vertical, within 1e-6.
                        If Math.Abs(p2.x - p3.x) <= 0.000001 OrElse Math.Abs(p2.y - p3.y) <= 0.000001 Then
                            ris = G2d.IntersecaSegmenti(p0, p1, p2, p3, pint, pmed)

                            ' Only a result of 1 from IntersecaSegmenti is accepted; pint then
                            ' holds the crossing point.
                            If (ris = 1) Then

                                dist12 = Math.Sqrt(G2d.DistanzaPuntoPunto2(p0, p1))
                                dist1m = Math.Sqrt(G2d.DistanzaPuntoPunto2(p0, pint))
                                dist34 = Math.Sqrt(G2d.DistanzaPuntoPunto2(p2, p3))
                                dist3m = Math.Sqrt(G2d.DistanzaPuntoPunto2(p2, pint))

                                ' The crossing must lie within 1% of each segment's length from
                                ' its midpoint. Example: for a segment of length 10 the crossing
                                ' must be between 4.9 and 5.1 from p0. For a zero-length first
                                ' segment dist12 is 0, so the test needs an exact match.
                                If Math.Abs(0.5 * dist12 - dist1m) <= dist12 * 0.01 _
                                    AndAlso Math.Abs(0.5 * dist34 - dist3m) <= dist34 * 0.01 Then

                                    se3_fer_aggiungi(psez, pint.x, pint.y, 1.2)

                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If


        ' ferri - serie di cerchi 
        If icer AndAlso (se2_nrofer(psez) < 40) AndAlso (dxfl.Cerchi2D.Count > 0) Then

            ' Each circle becomes a bar at its rounded centre, using its rounded diameter.
            For i4 = 0 To dxfl.Cerchi2D.Count - 1

                If (se2_nrofer(psez) >= 40) Then Return se2_nrofer(psez) - npre

                cen = New G2dPunto(Math.Round(dxfl.Cerchi2D(i4).Centro.x, 2), Math.Round(dxfl.Cerchi2D(i4).Centro.y, 2))
                dia = Math.Round(dxfl.Cerchi2D(i4).Diametro, 2)

                se3_fer_aggiungi(psez, cen.x, cen.y, dia)


            Next
        End If


        ' ferri - punti 
        If ipun AndAlso (se2_nrofer(psez) < 40) AndAlso (dxfl.Punti2D.Count > 0) Then

            ' Each point becomes a bar of the default diameter 1.2.
            For i6 = 0 To dxfl.Punti2D.Count - 1

                If (se2_nrofer(psez) >= 40) Then Return se2_nrofer(psez) - npre

                pti = New G2dPunto(Math.Round(dxfl.Punti2D(i6).x, 2), Math.Round(dxfl.Punti2D(i6).y, 2))

                se3_fer_aggiungi(psez, pti.x, pti.y, 1.2)

            Next
        End If


        ' finito 
        Return se2_nrofer(psez) - npre

    End Function

#End Region

    ''' <summary>
    ''' Loads polygon polg into contour 0 of section psez. The polygon's start index is first moved
    ''' to the vertex returned by VerticeSupSin, so the contour begins there. All radii are set to
    ''' 0, so the contour has straight edges only. The stored widths are reset, and the bar count is
    ''' set to 0 without clearing the bar arrays.
    ''' </summary>
    Private Sub se3_imposta_sezione_dxf_copia_poligono(ByVal psez As Integer, ByVal polg As G2dPoligono)

        Dim is1 = polg.VerticeSupSin()
        polg.CambiaIndiceIniziale(is1)

        se2_nver(psez, 0) = polg.NumVertici

        For i As Integer = 0 To se2_nver(psez, 0) - 1
            se2_zver(psez, 0, i) = Math.Round(polg.Vertice(i).x, 2)
            se2_yver(psez, 0, i) = Math.Round(polg.Vertice(i).y, 2)
            se2_rver(psez, 0, i) = 0
        Next i
        ' The closing copy at index nver repeats vertex 0. Arc sampling and contour translation
        ' both reach this slot.
        se2_zver(psez, 0, se2_nver(psez, 0)) = se2_zver(psez, 0, 0)
        se2_yver(psez, 0, se2_nver(psez, 0)) = se2_yver(psez, 0, 0)
        se2_rver(psez, 0, se2_nver(psez, 0)) = se2_rver(psez, 0, 0)

        ' These are the widths that se3_taglio_bwz_ and se3_taglio_bwy_ use for a Poligonale
        ' section; they start at 0 here.
        se2_bwz(psez) = 0
        se2_bwy(psez) = 0

        ' ferri
        se2_nrofer(psez) = 0

    End Sub


#Region "sezione: contorni"

    ''' <summary>
    ''' Stores the shape tcon for contour pcon and writes its default vertices. Only the circular
    ''' case writes the closing copy at index nver. That case is the only one with arcs, and arc
    ''' sampling reads vertex i+1. The other cases leave that slot as it was.
    ''' </summary>
    Friend Sub se3_imposta_contorno_predefinito(ByVal psez As Integer, ByVal pcon As Integer, ByVal tcon As FormaContorno)

        se2_tcon(psez, pcon) = tcon

        Select Case tcon

            Case FormaContorno.Circolare

                ' Four vertices on the axes at distance 30, each carrying radius 30, so every edge
                ' is a quarter arc. This gives a circle of diameter 60, which se3_qs_circ_d_ reads
                ' back as z(1) - z(3) = 30 - (-30) = 60.
                se2_nver(psez, pcon) = 4
                se2_zver(psez, pcon, 0) = 0.0#
                se2_zver(psez, pcon, 1) = 30.0#
                se2_zver(psez, pcon, 2) = 0.0#
                se2_zver(psez, pcon, 3) = -30.0#
                se2_yver(psez, pcon, 0) = 30.0#
                se2_yver(psez, pcon, 1) = 0.0#
                se2_yver(psez, pcon, 2) = -30.0#
                se2_yver(psez, pcon, 3) = 0.0#
                se2_rver(psez, pcon, 0) = 30.0#
                se2_rver(psez, pcon, 1) = 30.0#
                se2_rver(psez, pcon, 2) = 30.0#
                se2_rver(psez, pcon, 3) = 30.0#
                se2_zver(psez, pcon, 4) = se2_zver(psez, pcon, 0)
                se2_yver(psez, pcon, 4) = se2_yver(psez, pcon, 0)
                se2_rver(psez, pcon, 4) = se2_rver(psez, pcon, 0)

            Case FormaContorno.Rettangolare

                ' Square 30 by 30 centred on the origin, listed from the top-left corner
                ' clockwise.
                se2_nver(psez, pcon) = 4
                se2_zver(psez, pcon, 0) = -15.0#
                se2_zver(psez, pcon, 1) = 15.0#
                se2_zver(psez, pcon, 2) = 15.0#
                se2_zver(psez, pcon, 3) = -15.0#
                se2_yver(psez, pcon, 0) = 15.0#
                se2_yver(psez, pcon, 1) = 15.0#
                se2_yver(psez, pcon, 2) = -15.0#
                se2_yver(psez, pcon, 3) = -15.0#
                se2_rver(psez, pcon, 0) = 0.0#
                se2_rver(psez, pcon, 1) = 0.0#
                se2_rver(psez, pcon, 2) = 0.0#
                se2_rver(psez, pcon, 3) = 0.0#

            Case FormaContorno.T_Simmetrica

                ' Flange 80 wide between y 8.5 and 33.5, then sloped edges down to a web 20 wide
                ' at y -6.5, ending at y -66.5. The total height is 100.
                se2_nver(psez, pcon) = 8
                se2_zver(psez, pcon, 0) = -40.0#
                se2_zver(psez, pcon, 1) = 40.0#
                se2_zver(psez, pcon, 2) = 40.0#
                se2_zver(psez, pcon, 3) = 10.0#
                se2_zver(psez, pcon, 4) = 10.0#
                se2_zver(psez, pcon, 5) = -10.0#
                se2_zver(psez, pcon, 6) = -10.0#
                se2_zver(psez, pcon, 7) = -40.0#
                se2_yver(psez, pcon, 0) = 33.5#
                se2_yver(psez, pcon, 1) = 33.5#
                se2_yver(psez, pcon, 2) = 8.5#
                se2_yver(psez, pcon, 3) = -6.5#
                se2_yver(psez, pcon, 4) = -66.5#
                se2_yver(psez, pcon, 5) = -66.5#
                se2_yver(psez, pcon, 6) = -6.5#
                se2_yver(psez, pcon, 7) = 8.5#
                se2_rver(psez, pcon, 0) = 0.0#
                se2_rver(psez, pcon, 1) = 0.0#
                se2_rver(psez, pcon, 2) = 0.0#
                se2_rver(psez, pcon, 3) = 0.0#
                se2_rver(psez, pcon, 4) = 0.0#
                se2_rver(psez, pcon, 5) = 0.0#
                se2_rver(psez, pcon, 6) = 0.0#
                se2_rver(psez, pcon, 7) = 0.0#

            Case FormaContorno.I_Simmetrica

                ' Symmetric shape 80 wide and 100 high. The outer flange parts are 25 thick and
                ' taper between y 25 and 15 to a web 30 wide.
                se2_nver(psez, pcon) = 12
                se2_zver(psez, pcon, 0) = -40.0#
                se2_zver(psez, pcon, 1) = 40.0#
                se2_zver(psez, pcon, 2) = 40.0#
                se2_zver(psez, pcon, 3) = 15.0#
                se2_zver(psez, pcon, 4) = 15.0#
                se2_zver(psez, pcon, 5) = 40.0#
                se2_zver(psez, pcon, 6) = 40.0#
                se2_zver(psez, pcon, 7) = -40
                se2_zver(psez, pcon, 8) = -40
                se2_zver(psez, pcon, 9) = -15
                se2_zver(psez, pcon, 10) = -15
                se2_zver(psez, pcon, 11) = -40
                se2_yver(psez, pcon, 0) = 50.0#
                se2_yver(psez, pcon, 1) = 50.0#
                se2_yver(psez, pcon, 2) = 25.0#
                se2_yver(psez, pcon, 3) = 15.0#
                se2_yver(psez, pcon, 4) = -15.0#
                se2_yver(psez, pcon, 5) = -25.0#
                se2_yver(psez, pcon, 6) = -50.0#
                se2_yver(psez, pcon, 7) = -50.0#
                se2_yver(psez, pcon, 8) = -25.0#
                se2_yver(psez, pcon, 9) = -15.0#
                se2_yver(psez, pcon, 10) = 15.0#
                se2_yver(psez, pcon, 11) = 25.0#
                se2_rver(psez, pcon, 0) = 0.0#
                se2_rver(psez, pcon, 1) = 0.0#
                se2_rver(psez, pcon, 2) = 0.0#
                se2_rver(psez, pcon, 3) = 0.0#
                se2_rver(psez, pcon, 4) = 0.0#
                se2_rver(psez, pcon, 5) = 0.0#
                se2_rver(psez, pcon, 6) = 0.0#
                se2_rver(psez, pcon, 7) = 0.0#
                se2_rver(psez, pcon, 8) = 0.0#
                se2_rver(psez, pcon, 9) = 0.0#
                se2_rver(psez, pcon, 10) = 0.0#
                se2_rver(psez, pcon, 11) = 0.0#

            Case FormaContorno.Poligonale

                ' Square 50 by 50 centred on the origin.
                se2_nver(psez, pcon) = 4
                se2_zver(psez, pcon, 0) = -25.0#
                se2_zver(psez, pcon, 1) = 25.0#
                se2_zver(psez, pcon, 2) = 25.0#
                se2_zver(psez, pcon, 3) = -25.0#
                se2_yver(psez, pcon, 0) = 25.0#
                se2_yver(psez, pcon, 1) = 25.0#
                se2_yver(psez, pcon, 2) = -25.0#
                se2_yver(psez, pcon, 3) = -25.0#
                se2_rver(psez, pcon, 0) = 0.0#
                se2_rver(psez, pcon, 1) = 0.0#
                se2_rver(psez, pcon, 2) = 0.0#
                se2_rver(psez, pcon, 3) = 0.0#

        End Select

    End Sub

    ''' <summary>
    ''' Moves one vertex by dz and dy. There is no bounds check on pver.
    ''' </summary>
    Friend Sub se3_trasla_vertice(ByVal psez As Integer, ByVal pcon As Integer, _
                                  ByVal pver As Integer, ByVal dz As Double, ByVal dy As Double)

        se2_zver(psez, pcon, pver) += dz
        se2_yver(psez, pcon, pver) += dy

    End Sub

    ''' <summary>
    ''' The loop includes index nver so the closing copy moves with vertex 0 and stays equal to it.
    ''' </summary>
    Friend Sub se3_trasla_contorno(ByVal psez As Integer, ByVal pcon As Integer, _
                                   ByVal dz As Double, ByVal dy As Double)

        For i As Integer = 0 To se2_nver(psez, pcon)
            se3_trasla_vertice(psez, pcon, i, dz, dy)
        Next

    End Sub

    ''' <summary>
    ''' Moves every contour and every bar of the section by the same offset.
    ''' </summary>
    Friend Sub se3_trasla_sezione(ByVal psez As Integer, ByVal dz As Double, ByVal dy As Double)

        For i As Integer = 0 To se2_ncon(psez) - 1
            se3_trasla_contorno(psez, i, dz, dy)
        Next

        For i As Integer = 0 To se2_nrofer(psez) - 1
            se3_fer_trasla(psez, i, dz, dy)
        Next

    End Sub

    ''' <summary>
    ''' Sums se2_nver over all contours; closing copies are not counted.
    ''' </summary>
    Friend Function se3_numero_vertici_totali_(ByVal psez As Integer) As Integer

        Dim n As Integer = 0
        For i As Integer = 0 To se2_ncon(psez) - 1
            n += se2_nver(psez, i)
        Next
        Return n

    End Function

    ''' <summary>
    ''' Maps a running vertex index i across all contours to a contour and a local index. Example:
    ''' with contours of 4 and 8 vertices, i = 6 gives icon 1 and iver 2. When i is out of range it
    ''' returns False and both outputs stay -1.
    ''' </summary>
    Friend Function se3_contorno_da_vertice_(ByVal psez As Integer, ByVal i As Integer, ByRef icon As Integer, ByRef iver As Integer) As Boolean

        icon = -1
        iver = -1

        Dim n As Integer = 0
        For j As Integer = 0 To se2_ncon(psez) - 1
            If i >= n AndAlso i < (n + se2_nver(psez, j)) Then
                icon = j
                iver = i - n
                Return True
            End If
            n += se2_nver(psez, j)
        Next

        Return False

    End Function

    Friend Function se3_punto2_da_vertice_(ByVal psez As Integer, ByVal pcon As Integer, ByVal pver As Integer) As G2dPunto

        ' Mod wraps the index, so pver = nver gives vertex 0. A negative pver stays negative under
        ' VB Mod.
        Dim pv As Integer = pver Mod se2_nver(psez, pcon)
        Return New G2dPunto(se2_zver(psez, pcon, pv), se2_yver(psez, pcon, pv))

    End Function

    Friend Function se3_punto3_da_vertice_(ByVal psez As Integer, ByVal pcon As Integer, _
                                           ByVal pver As Integer, ByVal xsez As Double) As G3dPunto

        Dim pv As Integer = pver Mod se2_nver(psez, pcon)
        ' The section position xsez is the first coordinate; the contour's z and y follow it.
        Return New G3dPunto(xsez, se2_zver(psez, pcon, pv), se2_yver(psez, pcon, pv))

    End Function

    ''' <summary>
    ''' Returns the smallest of three widths: the widths at levels ycinf and ycsup from
    ''' se3_larghezza_y_, and a width set by the section shape. A circle uses half its diameter, and
    ''' a polygon uses the stored se2_bwz. For a shape not listed, bwmed stays 0, which caps the
    ''' result at 0 whenever the two level widths are non-negative.
    ''' </summary>
    Friend Function se3_taglio_bwz_(ByVal psez As Integer, ByVal ycinf As Double, ByVal ycsup As Double) As Double

        Dim ris As Double
        Dim bwinf As Double = se3_larghezza_y_(psez, ycinf)
        Dim bwsup As Double = se3_larghezza_y_(psez, ycsup)
        Dim bwmed As Double = 0

        Select Case se2_tipo(psez)

            Case FormaSezione.Circolare : bwmed = 0.5 * se3_qs_circ_d_(psez, 0)

            Case FormaSezione.Rettangolare : bwmed = se3_qs_rett_b_(psez, 0)

            Case FormaSezione.T_Simmetrica : bwmed = se3_qs_tsi_d_(psez, 0)

            Case FormaSezione.I_Simmetrica : bwmed = se3_qs_isi_h_(psez, 0)

            Case FormaSezione.Poligonale : bwmed = se2_bwz(psez)

        End Select

        ris = Math.Min(bwinf, bwsup)
        ris = Math.Min(ris, bwmed)
        Return ris

    End Function

    Friend Function se3_taglio_bwy_(ByVal psez As Integer, ByVal zcinf As Double, ByVal zcsup As Double) As Double

        Dim ris As Double
        Dim bwinf As Double = se3_larghezza_z_(psez, zcinf)
        Dim bwsup As Double = se3_larghezza_z_(psez, zcsup)
        Dim bwmed As Double = 0

        Select Case se2_tipo(psez)

            Case FormaSezione.Circolare : bwmed = 0.5 * se3_qs_circ_d_(psez, 0)

            Case FormaSezione.Rettangolare : bwmed = se3_qs_rett_a_(psez, 0)

            Case FormaSezione.T_Simmetrica : bwmed = se3_qs_tsi_a_(psez, 0)

            Case FormaSezione.I_Simmetrica : bwmed = se3_qs_isi_a_(psez, 0) + se3_qs_isi_e_(psez, 0)

            Case FormaSezione.Poligonale : bwmed = se2_bwy(psez)

        End Select

        ris = Math.Min(bwinf, bwsup)
        ris = Math.Min(ris, bwmed)
        Return ris

    End Function

    Friend Function se3_punto2d_(ByVal psez As Integer, ByVal pcon As Integer, ByVal pver As Integer) As G2dPunto

        ' Reads the vertex exactly as indexed, with no wrapping; index nver gives the closing
        ' copy.
        Return New G2dPunto(se2_zver(psez, pcon, pver), se2_yver(psez, pcon, pver))

    End Function

    ''' <summary>
    ''' Builds a polygon without a closing point. A vertex whose radius magnitude is at most
    ''' Single.Epsilon adds just itself. Otherwise the arc from this vertex to vertex i+1 is
    ''' sampled. For the last vertex that means the closing copy at index nver must be valid.
    ''' </summary>
    Friend Function se3_poligono2d_(ByVal psez As Integer, ByVal pcon As Integer) As G2dPoligono

        Dim p As New G2dPoligono()
        For i As Integer = 0 To se2_nver(psez, pcon) - 1
            If Math.Abs(se2_rver(psez, pcon, i)) <= Single.Epsilon Then
                p.Aggiungi(se3_punto2d_(psez, pcon, i))
            Else
                Dim p1 As G2dPunto = se3_punto2d_(psez, pcon, i)
                Dim p2 As G2dPunto = se3_punto2d_(psez, pcon, i + 1)
                Dim cen As G2dPunto
                ' The radius is passed negated. If no centre is found, the plain vertex is added
                ' instead of an arc.
                If G2d.CentroArco2PtR(p1, p2, -se2_rver(psez, pcon, i), cen) Then
                    ' PuntiSuArco is called with p2 before p1, and its points are appended in
                    ' reverse order, so they follow the contour from vertex i towards vertex i+1.
                    Dim pm() As G2dPunto = G2d.PuntiSuArco(cen, p2, p1, 0.995, 1000)
                    If pm.Length > 0 Then
                        For ipm As Integer = pm.Length - 1 To 0 Step -1
                            p.Aggiungi(pm(ipm))
                        Next
                        ' Rimuovi is called once after the arc points are appended. When the
                        ' sampling returns no points, this vertex adds nothing at all.
                        p.Rimuovi()
                    End If
                Else
                    p.Aggiungi(se3_punto2d_(psez, pcon, i))
                End If
            End If
        Next
        Return p

    End Function

    ''' <summary>
    ''' Same arc expansion as se3_poligono2d_. The polyline is then closed by appending its first
    ''' point again, unless it is empty.
    ''' </summary>
    Friend Function se3_polilinea2d_(ByVal psez As Integer, ByVal pcon As Integer) As G2dPolilinea

        Dim p As New G2dPolilinea()
        For i As Integer = 0 To se2_nver(psez, pcon) - 1
            If Math.Abs(se2_rver(psez, pcon, i)) <= Single.Epsilon Then
                p.Aggiungi(se3_punto2d_(psez, pcon, i))
            Else
                Dim p1 As G2dPunto = se3_punto2d_(psez, pcon, i)
                Dim p2 As G2dPunto = se3_punto2d_(psez, pcon, i + 1)
                Dim cen As G2dPunto
                If G2d.CentroArco2PtR(p1, p2, -se2_rver(psez, pcon, i), cen) Then
                    Dim pm() As G2dPunto = G2d.PuntiSuArco(cen, p2, p1, 0.995, 1000)
                    If pm.Length > 0 Then
                        For ipm As Integer = pm.Length - 1 To 0 Step -1
                            p.Aggiungi(pm(ipm))
                        Next
                        p.Rimuovi()
                    End If
                Else
                    p.Aggiungi(se3_punto2d_(psez, pcon, i))
                End If
            End If
        Next
        If p.NumVertici > 0 Then p.Aggiungi(p.Vertice(0))
        Return p

    End Function

    ''' <summary>
    ''' Same expansion in 3D. The contour z and y become the first two coordinates, and the
    ''' parameter z is a constant third coordinate for every point, including the closing one.
    ''' </summary>
    Friend Function se3_polilinea3d_(ByVal psez As Integer, ByVal pcon As Integer, ByVal z As Double) As G3dPolilinea

        Dim p As New G3dPolilinea()
        For i As Integer = 0 To se2_nver(psez, pcon) - 1
            If Math.Abs(se2_rver(psez, pcon, i)) <= Single.Epsilon Then
                p.Aggiungi(se2_zver(psez, pcon, i), se2_yver(psez, pcon, i), z)
            Else
                Dim p1 As New G2dPunto(se2_zver(psez, pcon, i), se2_yver(psez, pcon, i))
                Dim p2 As New G2dPunto(se2_zver(psez, pcon, i + 1), se2_yver(psez, pcon, i + 1))
                Dim cen As G2dPunto
                If G2d.CentroArco2PtR(p1, p2, -se2_rver(psez, pcon, i), cen) Then
                    Dim pm() As G2dPunto = G2d.PuntiSuArco(cen, p2, p1, 0.995, 1000)
                    If pm.Length > 0 Then
                        For ipm As Integer = pm.Length - 1 To 0 Step -1
                            p.Aggiungi(pm(ipm).x, pm(ipm).y, z)
                        Next
                        p.Rimuovi()
                    End If
                Else
                    p.Aggiungi(se2_zver(psez, pcon, i), se2_yver(psez, pcon, i), z)
                End If
            End If
        Next
        If p.NumVertici > 0 Then p.Aggiungi(p.Vertice(0))
        Return p

    End Function

#End Region

#Region "sezione: ferri"

    Friend Sub se3_fer_aggiungi(ByVal psez As Integer)
        ' Default bar: at the origin with diameter 1.2.
        se3_fer_aggiungi(psez, 0, 0, 1.2)
    End Sub

    ''' <summary>
    ''' Writes into slot se2_nrofer and only then increments the count. No capacity check is made
    ''' here.
    ''' </summary>
    Friend Sub se3_fer_aggiungi(ByVal psez As Integer, ByVal z0 As Double, ByVal y0 As Double, ByVal d As Double)

        se2_Zfer(psez, se2_nrofer(psez)) = z0
        se2_Yfer(psez, se2_nrofer(psez)) = y0
        se2_Dfer(psez, se2_nrofer(psez)) = d
        se2_nrofer(psez) += 1

    End Sub

    ''' <summary>
    ''' Zeroes one slot without changing the bar count.
    ''' </summary>
    Friend Sub se3_fer_azzera(ByVal psez As Integer, ByVal ind As Integer)

        se2_Zfer(psez, ind) = 0
        se2_Yfer(psez, ind) = 0
        se2_Dfer(psez, ind) = 0

    End Sub

    ''' <summary>
    ''' Shifts the bars above pfer down by one, then zeroes the old last slot. Example: with 5 bars,
    ''' removing index 1 moves 2..4 to 1..3, zeroes slot 4 and leaves a count of 4.
    ''' </summary>
    Friend Sub se3_fer_elimina(ByVal psez As Integer, ByVal pfer As Integer)

        For i As Integer = pfer To se2_nrofer(psez) - 1
            se3_fer_copia(psez, i + 1, i)
        Next
        se3_fer_azzera(psez, se2_nrofer(psez) - 1)
        se2_nrofer(psez) -= 1

    End Sub

    ''' <summary>
    ''' Removes nfer consecutive bars starting at pfer. Nothing happens when pfer is negative or
    ''' when the block runs past the last bar. Example: with 6 bars, pfer 1 and nfer 2, bars 3..5
    ''' move to 1..3, slots 4 and 5 are zeroed and the count becomes 4.
    ''' </summary>
    Friend Sub se3_fer_elimina(ByVal psez As Integer, ByVal pfer As Integer, ByVal nfer As Integer)

        If pfer < 0 Then Return
        If pfer + nfer - 1 >= se2_nrofer(psez) Then Return

        For i As Integer = pfer + nfer To se2_nrofer(psez) - 1
            se3_fer_copia(psez, i, i - nfer)
        Next
        For i As Integer = se2_nrofer(psez) - nfer To se2_nrofer(psez) - 1
            se3_fer_azzera(psez, i)
        Next
        se2_nrofer(psez) -= nfer

    End Sub

    ''' <summary>
    ''' Zeroes every used slot and resets the count, so later additions start from index 0.
    ''' </summary>
    Friend Sub se3_fer_svuota(ByVal psez As Integer)

        For i As Integer = 0 To se2_nrofer(psez) - 1
            se3_fer_azzera(psez, i)
        Next
        se2_nrofer(psez) = 0

    End Sub

    Friend Sub se3_fer_copia(ByVal psez As Integer, ByVal indori As Integer, ByVal inddes As Integer)

        se2_Zfer(psez, inddes) = se2_Zfer(psez, indori)
        se2_Yfer(psez, inddes) = se2_Yfer(psez, indori)
        se2_Dfer(psez, inddes) = se2_Dfer(psez, indori)

    End Sub

    ''' <summary>
    ''' Moves one bar; se3_trasla_sezione calls it for every bar.
    ''' </summary>
    Friend Sub se3_fer_trasla(ByVal psez As Integer, ByVal pfer As Integer, ByVal dz As Double, ByVal dy As Double)

        se2_Zfer(psez, pfer) += dz
        se2_Yfer(psez, pfer) += dy

    End Sub

    Friend Function se3_fer_punto2d_(ByVal psez As Integer, ByVal pfer As Integer) As G2dPunto

        Return New G2dPunto(se2_Zfer(psez, pfer), se2_Yfer(psez, pfer))

    End Function

    ''' <summary>
    ''' Returns the indices of bars whose centres lie inside the box, edges included. The box needs
    ''' z0 &lt;= z1 and y0 &lt;= y1, or no bar can match.
    ''' </summary>
    Friend Function se3_fer_in_rettangolo_(ByVal psez As Integer, ByVal z0 As Double, ByVal y0 As Double, _
                                           ByVal z1 As Double, ByVal y1 As Double) As Integer()

        Dim nii As New List(Of Integer)
        Dim p As G2dPunto
        For i As Integer = 0 To se2_nrofer(psez) - 1
            p = se3_fer_punto2d_(psez, i)
            If p.x >= z0 AndAlso p.x <= z1 AndAlso p.y >= y0 AndAlso p.y <= y1 Then
                nii.Add(i)
            End If
        Next

        Return nii.ToArray

    End Function

    ''' <summary>
    ''' Arithmetic mean of the bar diameters; it is 0 when there are no bars.
    ''' </summary>
    Friend Function se3_fer_fi_med_(ByVal psez As Integer) As Double

        If se2_nrofer(psez) <= 0 Then Return 0

        Dim fimed As Double
        For i As Integer = 0 To se2_nrofer(psez) - 1
            fimed += se2_Dfer(psez, i)
        Next
        Return fimed / se2_nrofer(psez)

    End Function

    ''' <summary>
    ''' Smallest bar diameter; it is 0 when there are no bars.
    ''' </summary>
    Friend Function se3_fer_fi_min_(ByVal psez As Integer) As Double

        If se2_nrofer(psez) <= 0 Then Return 0

        Dim fimin As Double = se2_Dfer(psez, 0)
        For i As Integer = 1 To se2_nrofer(psez) - 1
            fimin = Math.Min(se2_Dfer(psez, i), fimin)
        Next

        Return fimin

    End Function

    ''' <summary>
    ''' Largest bar diameter; it is 0 when there are no bars.
    ''' </summary>
    Friend Function se3_fer_fi_max_(ByVal psez As Integer) As Double

        If se2_nrofer(psez) <= 0 Then Return 0

        Dim fimax As Double = se2_Dfer(psez, 0)
        For i As Integer = 1 To se2_nrofer(psez) - 1
            fimax = Math.Max(se2_Dfer(psez, i), fimax)
        Next

        Return fimax

    End Function

    ''' <summary>
    ''' Totals the bars whose centres lie inside the given box, edges included. It gives the total
    ''' area, the area-weighted centroid, and the extents, with each bar's radius added. Example:
    ''' two bars of diameter 2 at z 0 and z 10 give zmedf 5, zminf -1 and zmaxf 11. All outputs stay
    ''' 0 when no bar matches.
    ''' </summary>
    Friend Sub se3_fer_dati(ByVal psez As Integer, ByVal zfmin As Double, ByVal zfmax As Double, _
                                                   ByVal yfmin As Double, ByVal yfmax As Double, _
                                                   ByRef areaf As Double, _
                                                   ByRef zmedf As Double, ByRef ymedf As Double, _
                                                   ByRef zminf As Double, ByRef zmaxf As Double, _
                                                   ByRef yminf As Double, ByRef ymaxf As Double)

        areaf = 0
        zmedf = 0
        ymedf = 0
        zminf = 0
        zmaxf = 0
        yminf = 0
        ymaxf = 0

        Dim inizio As Boolean = False
        For i As Integer = 0 To se2_nrofer(psez) - 1
            If (se2_Yfer(psez, i) >= yfmin AndAlso se2_Yfer(psez, i) <= yfmax _
                AndAlso se2_Zfer(psez, i) >= zfmin AndAlso se2_Zfer(psez, i) <= zfmax) Then
                ' Circle area as pi/4 times the diameter squared.
                Dim af As Double = 0.7853981633974483 * se2_Dfer(psez, i) * se2_Dfer(psez, i)
                areaf += af
                zmedf += af * se2_Zfer(psez, i)
                ymedf += af * se2_Yfer(psez, i)
                ' The first matching bar sets the extents; each later bar can only widen them.
                If Not inizio Then
                    zminf = se2_Zfer(psez, i) - 0.5 * se2_Dfer(psez, i)
                    zmaxf = se2_Zfer(psez, i) + 0.5 * se2_Dfer(psez, i)
                    yminf = se2_Yfer(psez, i) - 0.5 * se2_Dfer(psez, i)
                    ymaxf = se2_Yfer(psez, i) + 0.5 * se2_Dfer(psez, i)
                    inizio = True
                Else
                    If zminf > se2_Zfer(psez, i) - 0.5 * se2_Dfer(psez, i) Then zminf = se2_Zfer(psez, i) - 0.5 * se2_Dfer(psez, i)
                    If zmaxf < se2_Zfer(psez, i) + 0.5 * se2_Dfer(psez, i) Then zmaxf = se2_Zfer(psez, i) + 0.5 * se2_Dfer(psez, i)
                    If yminf > se2_Yfer(psez, i) - 0.5 * se2_Dfer(psez, i) Then yminf = se2_Yfer(psez, i) - 0.5 * se2_Dfer(psez, i)
                    If ymaxf < se2_Yfer(psez, i) + 0.5 * se2_Dfer(psez, i) Then ymaxf = se2_Yfer(psez, i) + 0.5 * se2_Dfer(psez, i)
                End If

            End If
        Next

        ' The guard avoids dividing by zero when no bar matched.
        If areaf > 0 Then
            zmedf = zmedf / areaf
            ymedf = ymedf / areaf
        End If

    End Sub

    Friend Function se3_fer_elenco_fi_(ByVal psez As Integer, ByVal ord As Integer) As Tuple(Of Double, Integer)()

        ' Covers every bar; with no bars ifer1 is -1 and the result is empty.
        Return se3_fer_elenco_fi_(psez, 0, se2_nrofer(psez) - 1, ord)

    End Function

    ''' <summary>
    ''' Lists each distinct diameter in bars ifer0..ifer1 with its count; diameters are compared
    ''' with exact equality. Example: diameters 1.2, 1.6, 1.2 give (1.2, 2) and (1.6, 1). ord 1
    ''' sorts ascending and ord 2 descending; any other value keeps the order of first appearance.
    ''' </summary>
    Friend Function se3_fer_elenco_fi_(ByVal psez As Integer, ByVal ifer0 As Integer, _
                                                             ByVal ifer1 As Integer, _
                                       ByVal ord As Integer) As Tuple(Of Double, Integer)()

        Dim elenco As New List(Of Tuple(Of Double, Integer))(1 + ifer1 - ifer0)
        Dim d As Double
        Dim i0 As Integer
        For i As Integer = ifer0 To ifer1
            d = se2_Dfer(psez, i)
            i0 = -1
            For j As Integer = 0 To elenco.Count - 1
                If elenco(j).Item1 = d Then
                    i0 = j
                    Exit For
                End If
            Next
            If i0 < 0 Then
                elenco.Add(New Tuple(Of Double, Integer)(d, 1))
            Else
                ' A Tuple cannot be changed, so the entry is replaced by a new one with the count
                ' plus one.
                elenco(i0) = New Tuple(Of Double, Integer)(elenco(i0).Item1, elenco(i0).Item2 + 1)
            End If
        Next

        If ord = 1 Then
            elenco.Sort(AddressOf ConfrontaDiametroCrescente)
        ElseIf ord = 2 Then
            elenco.Sort(AddressOf ConfrontaDiametroDecrescente)
        End If

        Return elenco.ToArray()

    End Function

    ' Orders of se3_fer_elenco_fi_: by increasing and by decreasing diameter.
    Private Shared Function ConfrontaDiametroCrescente(ByVal a As Tuple(Of Double, Integer), ByVal b As Tuple(Of Double, Integer)) As Integer
        Return a.Item1.CompareTo(b.Item1)
    End Function
    Private Shared Function ConfrontaDiametroDecrescente(ByVal a As Tuple(Of Double, Integer), ByVal b As Tuple(Of Double, Integer)) As Integer
        Return b.Item1.CompareTo(a.Item1)
    End Function


#End Region

    Friend Function se3_qs_circ_d_(ByVal psez As Integer, Optional ByVal pcon As Integer = 0) As Double

        ' Diameter taken as the z distance between vertices 1 and 3, which lie at opposite ends of
        ' the default circular contour.
        Return se2_zver(psez, pcon, 1) - se2_zver(psez, pcon, 3)

    End Function

End Class
