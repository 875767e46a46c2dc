' Manages the mesh points of the pile group, stored index by index in the pm2_ arrays: position,
' pile type and pile index, stratigraphy, per-layer sheet choices and lists of linked SPT and CPT
' tests. Per-layer sheet indices are resolved on read, where a negative stored value means a
' default derived from pile and soil categories. Reverse searches find which mesh points use a
' sheet, pile, stratigraphy or test. The test lists are rows whose used length is kept in
' pm2_nspt/pm2_ncpt, and slots freed by deletion or clearing are set to -1. Geometry routines
' derive points, label offsets, bounds, centroid and pile axes, and a last group maps the four
' pile catalogues to one flat index and dispatches per-type operations.
Imports OmniaIS

Partial Friend Class DBPalificate

    'Pali

    'Strati

    'Prove Penetrometriche (SPT e CPT)

    'definizione caratteristiche attrito laterale
    Friend Sub pm3_schedatr_assegna_predef(ipm As Integer, ist As Integer)
        ' Storing -1 marks the layer as using its default sheet rather than an explicit choice.
        pm2_istr(ipm, ist) = -1
    End Sub
    ''' <summary>
    ''' Returns the sheet actually in force for layer ist of mesh point ipm: the stored index if it
    ''' is zero or more, otherwise the default computed on the fly, so a later change of pile or
    ''' soil type changes the default as well.
    ''' </summary>
    Friend Function pm3_schedaks_(ipm As Integer, ist As Integer) As Integer
        If pm2_isks(ipm, ist) < 0 Then
            Return pm3_schedaks_predef_(ipm, ist)
        End If
        Return pm2_isks(ipm, ist)
    End Function
    ''' <summary>
    ''' The default depends on two categories: the pile's, from its type and index, and the soil's,
    ''' from the layer taken from the stratigraphy assigned to this mesh point.
    ''' </summary>
    Friend Function pm3_schedaks_predef_(ipm As Integer, ist As Integer) As Integer
        Dim tpa As CategoriaPalo
        Dim tps As CategoriaTerreno

        tpa = tp3_categoria_(pm2_tpa(ipm), pm2_ipa(ipm))
        ' ist is a layer position inside the mesh point's own stratigraphy, so the same ist can
        ' refer to different soils for different mesh points.
        Dim tst = st2_strtt(pm2_ist(ipm), ist)
        tps = tt3_categoria_(tst)
        pm3_schedaks_predef_ = sd3_scheda_ks_(tpa, tps)
    End Function

    ''' <summary>
    ''' Resets every layer of every mesh point to the default marker; layer counts come from each
    ''' point's own stratigraphy.
    ''' </summary>
    Friend Sub pm3_schedaks_assegna_predef()
        For ipm As Integer = 0 To pm2_nro - 1
            pm3_schedaks_assegna_predef(ipm)
        Next
    End Sub
    Friend Sub pm3_schedaks_assegna_predef(ipm As Integer)
        For ist As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
            pm3_schedaks_assegna_predef(ipm, ist)
        Next
    End Sub
    Friend Sub pm3_schedaks_assegna_predef(ipm As Integer, ist As Integer)
        pm2_isks(ipm, ist) = -1
    End Sub

    ''' <summary>
    ''' Returns each mesh point, in ascending order, that has at least one layer whose effective
    ''' sheet equals sqb; an empty array if none.
    ''' </summary>
    Friend Function pm3_lista_pm_da_schedaqb_(sqb As Integer) As Integer()
        Dim ilista As New Generic.List(Of Integer)

        For ipm As Integer = 0 To pm2_nro - 1
            For ist As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
                If pm3_schedaqb_(ipm, ist) = sqb Then
                    ilista.Add(ipm)
                    ' Leaving the layer loop on the first match keeps each mesh point in the list
                    ' at most once.
                    Exit For
                End If
            Next ist
        Next ipm

        Return ilista.ToArray
    End Function
    Friend Function pm3_lista_pm_da_schedaqs_(sqs As Integer) As Integer()
        Dim ilista As New Generic.List(Of Integer)

        For ipm As Integer = 0 To pm2_nro - 1
            For ist As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
                If pm3_schedaqs_(ipm, ist) = sqs Then
                    ilista.Add(ipm)
                    Exit For
                End If
            Next ist
        Next ipm

        Return ilista.ToArray
    End Function
    Friend Function pm3_lista_pm_da_schedara_(sra As Integer) As Integer()
        Dim ilista As New Generic.List(Of Integer)

        For ipm As Integer = 0 To pm2_nro - 1
            For ist As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
                If pm3_schedara_(ipm, ist) = sra Then
                    ilista.Add(ipm)
                    Exit For
                End If
            Next ist
        Next ipm

        Return ilista.ToArray
    End Function
    Friend Function pm3_lista_pm_da_schedatr_(str As Integer) As Integer()
        Dim ilista As New Generic.List(Of Integer)

        For ipm As Integer = 0 To pm2_nro - 1
            For ist As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
                If pm3_schedatr_(ipm, ist) = str Then
                    ilista.Add(ipm)
                    Exit For
                End If
            Next ist
        Next ipm

        Return ilista.ToArray
    End Function
    ''' <summary>
    ''' Uses pm3_schedaks_, so a layer left at the default marker matches when its computed default
    ''' equals sks.
    ''' </summary>
    Friend Function pm3_lista_pm_da_schedaks_(sks As Integer) As Integer()
        Dim ilista As New Generic.List(Of Integer)

        For ipm As Integer = 0 To pm2_nro - 1
            For ist As Integer = 0 To st2_strnro(pm2_ist(ipm)) - 1
                If pm3_schedaks_(ipm, ist) = sks Then
                    ilista.Add(ipm)
                    Exit For
                End If
            Next ist
        Next ipm

        Return ilista.ToArray
    End Function

    ''' <summary>
    ''' A match needs both the pile type and the pile index within that type's catalogue to agree.
    ''' </summary>
    Friend Function pm3_lista_pm_da_tipopalo_(tpa As TipoPalo, ipa As Integer) As Integer()
        Dim ilista As New Generic.List(Of Integer)

        For ipm As Integer = 0 To pm2_nro - 1
            If pm2_tpa(ipm) = tpa AndAlso pm2_ipa(ipm) = ipa Then ilista.Add(ipm)
        Next ipm

        Return ilista.ToArray
    End Function
    Friend Function pm3_lista_pm_da_stratigrafia_(ist As Integer) As Integer()
        Dim ilista As New Generic.List(Of Integer)

        For ipm As Integer = 0 To pm2_nro - 1
            If pm2_ist(ipm) = ist Then ilista.Add(ipm)
        Next ipm

        Return ilista.ToArray
    End Function

    ''' <summary>
    ''' Scans only the first pm2_nspt(ipm) entries of each row, so values left in unused slots are
    ''' never matched.
    ''' </summary>
    Friend Function pm3_lista_pm_da_provaspt_(ipr As Integer) As Integer()

        Dim ilista As New Generic.List(Of Integer)

        For ipm As Integer = 0 To pm2_nro - 1
            For ind As Integer = 0 To pm2_nspt(ipm) - 1
                If pm2_ispt(ipm, ind) = ipr Then
                    ilista.Add(ipm)
                    Exit For
                End If
            Next ind
        Next ipm

        Return ilista.ToArray
    End Function
    Friend Function pm3_lista_pm_da_provacpt_(ipr As Integer) As Integer()

        Dim ilista As New Generic.List(Of Integer)

        For ipm As Integer = 0 To pm2_nro - 1
            For ind As Integer = 0 To pm2_ncpt(ipm) - 1
                If pm2_icpt(ipm, ind) = ipr Then
                    ilista.Add(ipm)
                    Exit For
                End If
            Next ind
        Next ipm

        Return ilista.ToArray
    End Function

    'prova spt
    Friend Function pm3_provaspt_utilizzata_(ipm As Integer, ipro As Integer) As Boolean
        For ind As Integer = 0 To pm2_nspt(ipm) - 1
            If pm2_ispt(ipm, ind) = ipro Then Return True
        Next ind
        Return False
    End Function
    ''' <summary>
    ''' True when any mesh point lists test ipro; false also when there are no mesh points.
    ''' </summary>
    Friend Function pm3_provaspt_utilizzata_(ipro As Integer) As Boolean
        For ipm As Integer = 0 To pm2_nro - 1
            If pm3_provaspt_utilizzata_(ipm, ipro) Then Return True
        Next ipm
        Return False
    End Function
    ''' <summary>
    ''' Returns the position of ipro in the mesh point's list, or -1 when it is absent.
    ''' </summary>
    Friend Function pm3_provaspt_indice_(ipm As Integer, ipro As Integer) As Integer
        For ind As Integer = 0 To pm2_nspt(ipm) - 1
            If pm2_ispt(ipm, ind) = ipro Then Return ind
        Next ind
        Return -1
    End Function
    ''' <summary>
    ''' Counts distinct tests from 0 to ps2_nro - 1 referenced by at least one mesh point; a test
    ''' linked to several points counts once.
    ''' </summary>
    Friend Function pm3_numero_provespt_utilizzate_() As Integer
        Dim utiliz As Integer = 0
        For ipro As Integer = 0 To ps2_nro - 1
            If pm3_provaspt_utilizzata_(ipro) Then utiliz += 1
        Next ipro
        Return utiliz
    End Function

    'prova cpt 
    Friend Function pm3_provacpt_utilizzata_(ipm As Integer, ipro As Integer) As Boolean
        For ind As Integer = 0 To pm2_ncpt(ipm) - 1
            If pm2_icpt(ipm, ind) = ipro Then Return True
        Next ind
        Return False
    End Function
    Friend Function pm3_provacpt_utilizzata_(ipro As Integer) As Boolean
        For ipm As Integer = 0 To pm2_nro - 1
            If pm3_provacpt_utilizzata_(ipm, ipro) Then Return True
        Next ipm
        Return False
    End Function
    Friend Function pm3_provacpt_indice_(ipm As Integer, ipro As Integer) As Integer
        For ind As Integer = 0 To pm2_ncpt(ipm) - 1
            If pm2_icpt(ipm, ind) = ipro Then Return ind
        Next ind
        Return -1
    End Function
    ''' <summary>
    ''' Same count over the CPT tests, bounded by pc2_nro.
    ''' </summary>
    Friend Function pm3_numero_provecpt_utilizzate_() As Integer
        Dim utiliz As Integer = 0
        For ipro As Integer = 0 To pc2_nro - 1
            If pm3_provacpt_utilizzata_(ipro) Then utiliz += 1
        Next ipro
        Return utiliz
    End Function

    'Per funzionalità di inserimento interattivo su cad
    Friend Function pm3_trova_puntomaglia_(x As Double, y As Double) As Integer

        'Se possibile, restituisce il punto maglia più vicino al punto selezionato

        If pm2_nro <= 0 Then Return -1

        ' Seeding with point 0 lets the loop start at 1; the strict less-than keeps the lower
        ' index on ties, so with points at distance 2, 1 and 1 the result is index 1.
        Dim pm_piu_vicino As Integer = 0
        Dim dist_vicino As Double = pm3_distanza_puntomaglia_(0, x, y)

        For i As Integer = 1 To pm2_nro - 1
            Dim dist As Double = pm3_distanza_puntomaglia_(i, x, y)
            If dist < dist_vicino Then
                pm_piu_vicino = i
                dist_vicino = dist
            End If
        Next
        Return pm_piu_vicino
    End Function

    'Per la costruzione delle schede
    '-------------------------------
    Friend Sub pm3_aggiungi_spt(ipm As Integer, ispt As Integer)
        ' Writes at the slot just past the used part, then grows the count; the row must already
        ' have room for that slot.
        pm2_ispt(ipm, pm2_nspt(ipm)) = ispt
        pm2_nspt(ipm) += 1
    End Sub
    ''' <summary>
    ''' Exchange sort: each slot it is compared with every later slot and swapped when not smaller,
    ''' so after pass it the smallest remaining value sits at it. For [9,5,7]: pass 0 gives [5,9,7],
    ''' pass 1 gives [5,7,9].
    ''' </summary>
    Friend Sub pm3_ordina_spt(ipm As Integer)
        'ordino il vettore per ordine crescente
        For it As Integer = 0 To pm2_nspt(ipm) - 2
            For its As Integer = it + 1 To pm2_nspt(ipm) - 1
                'confronto la prova it con la prova its-ma
                If pm2_ispt(ipm, it) >= pm2_ispt(ipm, its) Then
                    Dim ius As Integer = pm2_ispt(ipm, it)
                    pm2_ispt(ipm, it) = pm2_ispt(ipm, its)
                    pm2_ispt(ipm, its) = ius
                End If
            Next its
        Next it
    End Sub
    ''' <summary>
    ''' An index at or beyond the used length appends; otherwise entries from the end down to ind
    ''' move up one slot before ind is written.
    ''' </summary>
    Friend Sub pm3_inserisci_spt(ipm As Integer, ispt As Integer, ind As Integer)
        If ind >= pm2_nspt(ipm) Then
            pm3_aggiungi_spt(ipm, ispt)
        Else
            ' Walking backwards keeps each value from being overwritten before it is moved.
            ' Inserting 6 at ind 1 into [5,7,9] gives [5,6,7,9].
            For i As Integer = pm2_nspt(ipm) - 1 To ind Step -1
                pm2_ispt(ipm, i + 1) = pm2_ispt(ipm, i)
            Next
            pm2_ispt(ipm, ind) = ispt
            pm2_nspt(ipm) += 1
        End If
    End Sub
    ''' <summary>
    ''' Shifts entries after ind down one slot, so deleting ind 0 from [5,7,9] leaves [7,9] with
    ''' slot 2 set to -1 and a count of 2.
    ''' </summary>
    Friend Sub pm3_elimina_spt(ipm As Integer, ind As Integer)
        For i As Integer = ind To pm2_nspt(ipm) - 2
            pm2_ispt(ipm, i) = pm2_ispt(ipm, i + 1)
        Next

        'annullo l'ultimo elemento
        pm2_ispt(ipm, pm2_nspt(ipm) - 1) = -1

        pm2_nspt(ipm) -= 1
    End Sub
    ''' <summary>
    ''' Blanks only the used slots with -1 before zeroing the count.
    ''' </summary>
    Friend Sub pm3_svuota_spt(ipm As Integer)
        For i As Integer = 0 To pm2_nspt(ipm) - 1
            pm2_ispt(ipm, i) = -1
        Next
        pm2_nspt(ipm) = 0
    End Sub

    ''' <summary>
    ''' The CPT routines that follow mirror the SPT ones on pm2_icpt and pm2_ncpt.
    ''' </summary>
    Friend Sub pm3_aggiungi_cpt(ipm As Integer, icpt As Integer)
        pm2_icpt(ipm, pm2_ncpt(ipm)) = icpt
        pm2_ncpt(ipm) += 1
    End Sub
    Friend Sub pm3_ordina_cpt(ipm As Integer)
        'ordino il vettore per ordine crescente
        For it As Integer = 0 To pm2_ncpt(ipm) - 2
            For its As Integer = it + 1 To pm2_ncpt(ipm) - 1
                'confronto la prova it con la prova its-ma
                If pm2_icpt(ipm, it) >= pm2_icpt(ipm, its) Then
                    Dim ius As Integer = pm2_icpt(ipm, it)
                    pm2_icpt(ipm, it) = pm2_icpt(ipm, its)
                    pm2_icpt(ipm, its) = ius
                End If
            Next its
        Next it
    End Sub
    ''' <summary>
    ''' Same insertion rule as for SPT: append when ind is at or past the count, else shift up and
    ''' write at ind.
    ''' </summary>
    Friend Sub pm3_inserisci_cpt(ipm As Integer, icpt As Integer, ind As Integer)
        If ind >= pm2_ncpt(ipm) Then
            pm3_aggiungi_cpt(ipm, icpt)
        Else
            For i As Integer = pm2_ncpt(ipm) - 1 To ind Step -1
                pm2_icpt(ipm, i + 1) = pm2_icpt(ipm, i)
            Next
            pm2_icpt(ipm, ind) = icpt
            pm2_ncpt(ipm) += 1
        End If
    End Sub
    ''' <summary>
    ''' Same compaction as for SPT, leaving -1 in the slot freed at the end.
    ''' </summary>
    Friend Sub pm3_elimina_cpt(ipm As Integer, ind As Integer)
        For i As Integer = ind To pm2_ncpt(ipm) - 2
            pm2_icpt(ipm, i) = pm2_icpt(ipm, i + 1)
        Next

        'annullo l'ultimo elemento
        pm2_icpt(ipm, pm2_ncpt(ipm) - 1) = -1

        pm2_ncpt(ipm) -= 1
    End Sub
    Friend Sub pm3_svuota_cpt(ipm As Integer)
        For i As Integer = 0 To pm2_ncpt(ipm) - 1
            pm2_icpt(ipm, i) = -1
        Next
        pm2_ncpt(ipm) = 0
    End Sub

    'geometria
    '---------
    Friend Function pm3_distanza_puntomaglia_(ipm As Integer, x As Double, y As Double) As Double

        ' Planar distance between the given point and the mesh point's stored x, y; used by the
        ' nearest-point search.
        Dim pf = New G2dPunto(x, y)
        Dim pi = pm3_punto2d_(ipm)

        pm3_distanza_puntomaglia_ = G2d.DistanzaPuntoPunto(pf, pi)

    End Function


    'Versione 2d
    Friend Function pm3_punto2d_(ipm As Integer) As G2dPunto
        Return New G2dPunto(Me.pm2_xpm(ipm), Me.pm2_ypm(ipm))
    End Function
    ''' <summary>
    ''' Label position: the mesh point plus its stored offset pm2_ig_dx, pm2_ig_dy.
    ''' </summary>
    Friend Function pm3_punto2d_ig_(ipm As Integer) As G2dPunto
        Return New G2dPunto(Me.pm2_xpm(ipm) + Me.pm2_ig_dx(ipm), Me.pm2_ypm(ipm) + Me.pm2_ig_dy(ipm))
    End Function
    ''' <summary>
    ''' Each pile contributes a square centred on its mesh point with side taken from
    ''' tp3_ingombro_x; with no mesh points the all-zero rectangle is returned.
    ''' </summary>
    Friend Function pm3_punti2d_ingombro_() As G2dRett

        'Restituisce il rettangolo orientato come gli assi, che contiene gli ingombri circolari dei pali
        Dim rettang As New G2dRett(0.0, 0.0, 0.0, 0.0)

        For ipm As Integer = 0 To pm2_nro - 1

            Dim semib = 0.5 * tp3_ingombro_x(Me.pm2_tpa(ipm), Me.pm2_ipa(ipm))
            Dim semih = 0.5 * tp3_ingombro_x(Me.pm2_tpa(ipm), Me.pm2_ipa(ipm))

            Dim pmin = New G2dPunto(Me.pm2_xpm(ipm) - semib, Me.pm2_ypm(ipm) - semih)
            Dim pmax = New G2dPunto(Me.pm2_xpm(ipm) + semib, Me.pm2_ypm(ipm) + semih)

            ' The first pile sets both corners so the zero start rectangle does not pull the
            ' bounds towards the origin.
            If ipm = 0 Then
                rettang.PMin = pmin
                rettang.PMax = pmax
            Else
                rettang.Includi(pmin)
                rettang.Includi(pmax)
            End If

        Next ipm

        Return rettang

    End Function
    ''' <summary>
    ''' Plain mean of the mesh point coordinates, ignoring pile size; points (0,0), (2,0), (4,3)
    ''' give (2,1). With no points it returns G2dPunto.Zero, avoiding division by zero.
    ''' </summary>
    Friend Function pm3_baricentro_2d_() As G2dPunto
        'determino il baricentro della palificata
        If Me.pm2_nro <= 0 Then Return G2dPunto.Zero

        Dim bcentro = New G2dPunto(Me.pm2_xpm(0), Me.pm2_ypm(0))
        For ipm As Integer = 1 To Me.pm2_nro - 1
            bcentro.x += Me.pm2_xpm(ipm)
            bcentro.y += Me.pm2_ypm(ipm)
        Next ipm

        bcentro.x = bcentro.x / Me.pm2_nro
        bcentro.y = bcentro.y / Me.pm2_nro

        Return bcentro

    End Function
    ''' <summary>
    ''' Lifts the 2D centroid to elevation eo2_zppo, the same elevation used for the top of every
    ''' pile axis.
    ''' </summary>
    Friend Function pm3_baricentro_() As G3dPunto
        'determino il baricentro della palificata
        If Me.pm2_nro <= 0 Then Return G3dPunto.Zero

        Dim bcentro2d = Me.pm3_baricentro_2d_()
        pm3_baricentro_ = New G3dPunto(bcentro2d.x, bcentro2d.y, Me.eo2_zppo)

    End Function

    'testi dei vari punti della palificata
    Friend Sub pm3_punti2d_ig_scala_distanza(coef As Double)
        'Funzione che dimensiona il vettore dell'ingombro geometrico rispetto al baricentro dell'ingobro della palificata
        'in modo da adeguare la nuvola dell'ingombro alla scala 
        Dim p1, p2 As G2dPunto
        ' Scales each label offset by coef: the vector from the mesh point to its label is
        ' multiplied, so coef 2 turns an offset of (1,-0.5) into (2,-1) while the mesh point stays
        ' put.
        Dim vsd As G2dVettore
        For i As Integer = 0 To Me.pm2_nro - 1
            p1 = Me.pm3_punto2d_(i)
            p2 = Me.pm3_punto2d_ig_(i)
            vsd = New G2dVettore(p1, p2)
            vsd *= coef
            Me.pm2_ig_dx(i) = vsd.u
            Me.pm2_ig_dy(i) = vsd.v
        Next
    End Sub
    ''' <summary>
    ''' Places every label straight below its point by the same amount, read from the global
    ''' parameters in g_dp, with no horizontal offset.
    ''' </summary>
    Friend Sub pm3_punti2d_ig_disponi_supm()
        'Disposizione ammassata sopra il punto maglia
        For i As Integer = 0 To Me.pm2_nro - 1
            Me.pm2_ig_dx(i) = 0.0
            Me.pm2_ig_dy(i) = -g_dp.ParGlo(0).ParDouble(19)
        Next
    End Sub
    ''' <summary>
    ''' Places each label on the ray from the centre of the bounding rectangle through its mesh
    ''' point, at a distance from that centre equal to the rectangle's diagonal, so labels spread
    ''' outwards.
    ''' </summary>
    Friend Sub pm3_punti2d_ig_disponi_polari()

        'Disposizione circolare
        'disporro il nome sulla congiungente baricentro palificata - punto di palificata
        '(anche per evitare sovrapposizione per i vai casi di allineamento su x, us, usx )

        Dim rt As G2dRett = pm3_punti2d_ingombro_()

        ' With a single point or a rectangle of zero width or height the offsets are left as they
        ' were.
        If Me.pm2_nro > 1 AndAlso rt.Base > 0 AndAlso rt.Altezza > 0 Then

            Dim bcentro As G2dPunto = rt.PMed

            For i As Integer = 0 To Me.pm2_nro - 1
                Dim posp = Me.pm3_punto2d_(i)
                ' Setting the vector's length to the diagonal fixes how far from the centre the
                ' label lands, whatever the point's own distance from the centre.
                Dim posn = New G2dVettore(bcentro, posp) : posn.Modulo = rt.Diagonale
                Dim posnome = bcentro + posn
                ' Stored as an offset from the mesh point so pm3_punto2d_ig_ rebuilds the same
                ' label position later.
                Me.pm2_ig_dx(i) = posnome.x - posp.x
                Me.pm2_ig_dy(i) = posnome.y - posp.y
            Next

        End If
    End Sub

    'Versione 3d
    Friend Function pm3_punto3d_assepalosup_(ipm As Integer) As G3dPunto
        Return New G3dPunto(Me.pm2_xpm(ipm), Me.pm2_ypm(ipm), Me.eo2_zppo)
    End Function
    ''' <summary>
    ''' Bottom end of the pile axis: start from the top point and add the offsets that
    ''' tp3_punto_asse_3d gives for a distance of minus the pile length along the inclined axis.
    ''' </summary>
    Friend Function pm3_punto3d_assepaloinf_(ipm As Integer) As G3dPunto

        ' Without a pile type or with a negative pile index there is no length to use, so the
        ' bottom collapses onto the top point.
        If Me.pm2_tpa(ipm) = TipoPalo.Nessuno OrElse Me.pm2_ipa(ipm) < 0 Then Return pm3_punto3d_assepalosup_(ipm)

        Dim dx, dy, dz As Double
        Dim ltot = tp3_lunghezza_inf_(Me.pm2_tpa(ipm), Me.pm2_ipa(ipm))

        'Vertice inferiore dell'asse del palo
        Call tp3_punto_asse_3d(-ltot, Me.pm2_beta(ipm), Me.pm2_teta(ipm), dx, dy, dz)

        Return New G3dPunto(Me.pm2_xpm(ipm) + dx, Me.pm2_ypm(ipm) + dy, Me.eo2_zppo + dz)

    End Function

    ''' <summary>
    ''' Angles are stored in degrees. The vector leans horizontally opposite to direction beta by
    ''' sin(teta) and is then normalised; with teta 0 it is (0,0,1), the vertical.
    ''' </summary>
    Friend Function pm3_versore3d_z_(ipm As Integer) As G3dVettore

        Dim rbeta = Me.pm2_beta(ipm) * Math.PI / 180
        Dim rteta = Me.pm2_teta(ipm) * Math.PI / 180

        Dim st = Math.Sin(rteta)
        Dim cb = Math.Cos(rbeta)
        Dim sb = Math.Sin(rbeta)

        Dim vz = New G3dVettore(-st * cb, -st * sb, 1.0) : vz.Versore()

        Return vz

    End Function
    ''' <summary>
    ''' Horizontal unit vector at beta plus 90 degrees, normal to the pile's lean direction and
    ''' independent of teta; with beta 0 it is about (0,1,0).
    ''' </summary>
    Friend Function pm3_versore3d_y_(ipm As Integer) As G3dVettore

        Dim rbeta = Me.pm2_beta(ipm) * Math.PI / 180
        Dim cb = Math.Cos(rbeta + Math.PI / 2)
        Dim sb = Math.Sin(rbeta + Math.PI / 2)

        Dim vy = New G3dVettore(cb, sb, 0.0)

        Return vy

    End Function
    ''' <summary>
    ''' Completes the local frame from the y and z vectors; swapping the operands of ProdVett would
    ''' reverse the x direction.
    ''' </summary>
    Friend Function pm3_versore3d_x_(ipm As Integer) As G3dVettore

        Dim vz = Me.pm3_versore3d_z_(ipm)
        Dim vy = Me.pm3_versore3d_y_(ipm)
        Dim vx = vy.ProdVett(vz)

        Return vx

    End Function

    'Funzioni che restituiscono classi contenitore dei dati
    Friend Function pm3_calcolo_palo_(ipm As Integer) As PrxCalPalo
        ' Bundles the data one pile needs for calculation: its type and index, the top elevation
        ' and its two angles, with a reference to this object.
        Return New PrxCalPalo(Me, Me.pm2_tpa(ipm), Me.pm2_ipa(ipm), Me.eo2_zppo, Me.pm2_beta(ipm), Me.pm2_teta(ipm))
    End Function
    Friend Function pm3_calcolo_stratigrafia_(ipm As Integer) As PrxCalStratigrafia
        Return New PrxCalStratigrafia(Me, Me.pm2_ist(ipm))
    End Function

    'Funzioni che gestiscono i tipi palo in modo generico
    '----------------------------------------------------
    Friend Function tp3_testo_esteso_tipo_(tp As TipoPalo) As String
        ' Unrecognised types, including Nessuno, give an empty string.
        Select Case tp
            Case TipoPalo.PaloCircolareCA : Return "Palo circolare"
            Case TipoPalo.Micropalo : Return "Micropalo"
            Case TipoPalo.PaloViteAcciaio : Return "Palo a vite"
            Case TipoPalo.PaloGenerico : Return "Palo generico"
            Case Else : Return String.Empty
        End Select
    End Function
    ''' <summary>
    ''' Short type labels, also used to build pile names in tp3_nome_palo_.
    ''' </summary>
    Friend Function tp3_testo_ristretto_tipo_(tp As TipoPalo) As String
        Select Case tp
            Case TipoPalo.PaloCircolareCA : Return "Circ."
            Case TipoPalo.Micropalo : Return "Micr."
            Case TipoPalo.PaloViteAcciaio : Return "AVite"
            Case TipoPalo.PaloGenerico : Return "Gene."
            Case Else : Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Flat numbering puts the four catalogues in a fixed order: circular, micropile, screw,
    ''' generic. With tc2_nro 3 and tm2_nro 2, micropile ipa 1 gets 3 + 1 = 4 and screw ipa 0 gets
    ''' 5. Any other type gives -1.
    ''' </summary>
    Friend Function tp3_indice_globale_(tpa As TipoPalo, ipa As Integer) As Integer
        Dim base As Integer = 0

        If tpa = TipoPalo.PaloCircolareCA Then
            Return (base + ipa)
        End If
        base += tc2_nro
        If tpa = TipoPalo.Micropalo Then
            Return (base + ipa)
        End If
        base += tm2_nro
        If tpa = TipoPalo.PaloViteAcciaio Then
            Return (base + ipa)
        End If
        base += tv2_nro
        If tpa = TipoPalo.PaloGenerico Then
            Return (base + ipa)
        End If
        base += tg2_nro

        Return -1
    End Function
    ''' <summary>
    ''' Inverse of tp3_indice_globale_: each step checks whether ind falls before the end of the
    ''' next catalogue. With tc2_nro 3 and tm2_nro 2, ind 4 fails 4 &lt; 3, then passes 4 &lt; 5,
    ''' giving micropile with ipa 1.
    ''' </summary>
    Friend Sub tp3_indice_parziale(ind As Integer, ByRef tpa As TipoPalo, ByRef ipa As Integer)
        Dim base As Integer = 0

        ' These outputs are kept when ind lies past all four catalogues.
        tpa = TipoPalo.Nessuno
        ipa = -1

        If ind < (base + tc2_nro) Then
            tpa = TipoPalo.PaloCircolareCA
            ipa = (ind - base)
            Exit Sub
        End If
        base += tc2_nro
        If ind < (base + tm2_nro) Then
            tpa = TipoPalo.Micropalo
            ipa = (ind - base)
            Exit Sub
        End If
        base += tm2_nro
        If ind < (base + tv2_nro) Then
            tpa = TipoPalo.PaloViteAcciaio
            ipa = (ind - base)
            Exit Sub
        End If
        base += tv2_nro
        If ind < (base + tg2_nro) Then
            tpa = TipoPalo.PaloGenerico
            ipa = (ind - base)
            Exit Sub
        End If
        base += tg2_nro

    End Sub

    ''' <summary>
    ''' Numbers shown to the user start at 1. With a description, indi and desc give, for example,
    ''' "Pile A (Micr. 3)" for ppal 2; an empty description falls back to "Micr. 3". desc alone
    ''' returns just the description; neither flag returns an empty string.
    ''' </summary>
    Friend Function tp3_nome_palo_(tpa As TipoPalo, ppal As Integer, indi As Boolean, desc As Boolean) As String

        'Se indi è True, compare l'indicazione di tipo e numero del palo 
        'Se desc è True, compare la descrizione del tipo palo

        If indi Then

            If desc Then
                Dim dsc As String = tp3_descrizione_(tpa, ppal)
                If Not String.IsNullOrEmpty(dsc) Then
                    Return String.Format("{0} ({1} {2})", dsc, tp3_testo_ristretto_tipo_(tpa), (ppal + 1))
                End If
            End If

            Return String.Format("{0} {1}", tp3_testo_ristretto_tipo_(tpa), (ppal + 1))

        End If

        If desc Then
            Return tp3_descrizione_(tpa, ppal)
        End If

        Return String.Empty

    End Function
    ''' <summary>
    ''' One letter per type plus the 1-based number, so circular pile 0 is "C1".
    ''' </summary>
    Friend Function tp3_sigla_palo_(tpa As TipoPalo, ppal As Integer) As String
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return String.Format("C{0}", (ppal + 1))
            Case TipoPalo.Micropalo : Return String.Format("M{0}", (ppal + 1))
            Case TipoPalo.PaloViteAcciaio : Return String.Format("V{0}", (ppal + 1))
            Case TipoPalo.PaloGenerico : Return String.Format("G{0}", (ppal + 1))
            ' Any other type still gets a numbered text instead of an empty one.
            Case Else : Return String.Format("Errore{0}", (ppal + 1))
        End Select
    End Function

    ''' <summary>
    ''' Sum of the four catalogue counts, equal to the size of the flat index range used by
    ''' tp3_indice_globale_.
    ''' </summary>
    Friend Function tp3_nro_() As Integer
        '-----DESCRIZIONE------------------------------------------------------
        'calcola il numero totale di pali disponibili 
        '----------------------------------------------------------------------
        Return Me.tc2_nro + Me.tm2_nro + Me.tv2_nro + Me.tg2_nro
    End Function
    ''' <summary>
    ''' Nessuno and any other type count as zero.
    ''' </summary>
    Friend Function tp3_nro_(tpa As TipoPalo) As Integer
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return Me.tc2_nro
            Case TipoPalo.Micropalo : Return Me.tm2_nro
            Case TipoPalo.PaloViteAcciaio : Return Me.tv2_nro
            Case TipoPalo.PaloGenerico : Return Me.tg2_nro
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Dispatches to the per-type routine; other types do nothing.
    ''' </summary>
    Friend Sub tp3_aggiungi_palo(tpa As TipoPalo)
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Call Me.tc3_aggiungi_palo()
            Case TipoPalo.Micropalo : Call Me.tm3_aggiungi_palo()
            Case TipoPalo.PaloViteAcciaio : Call Me.tv3_aggiungi_palo()
            Case TipoPalo.PaloGenerico : Call Me.tg3_aggiungi_palo()
        End Select
    End Sub
    Friend Sub tp3_copia_palo(tpa As TipoPalo, punori As Integer, pundest As Integer)
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Call Me.tc3_copia_palo(punori, pundest)
            Case TipoPalo.Micropalo : Call Me.tm3_copia_palo(punori, pundest)
            Case TipoPalo.PaloViteAcciaio : Call Me.tv3_copia_palo(punori, pundest)
            Case TipoPalo.PaloGenerico : Call Me.tg3_copia_palo(punori, pundest)
        End Select
    End Sub

    ''' <summary>
    ''' toll is passed unchanged to the per-type comparison; other types never compare equal.
    ''' </summary>
    Friend Function tp3_uguale_palo_(tpa As TipoPalo, ipa0 As Integer, ipa1 As Integer, Optional toll As Double = 0.0) As Boolean
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return Me.tc3_uguale_palo_(ipa0, ipa1, toll)
            Case TipoPalo.Micropalo : Return Me.tm3_uguale_palo_(ipa0, ipa1, toll)
            Case TipoPalo.PaloViteAcciaio : Return Me.tv3_uguale_palo_(ipa0, ipa1, toll)
            Case TipoPalo.PaloGenerico : Return Me.tg3_uguale_palo_(ipa0, ipa1, toll)
            Case Else : Return False
        End Select
    End Function
    ''' <summary>
    ''' For each type the new pile is added first and the count is read afterwards, so the copy
    ''' target and the returned index are both the last slot of that catalogue. Other types add
    ''' nothing and return -1.
    ''' </summary>
    Friend Function tp3_duplica_palo_(tpa As TipoPalo, ipa As Integer) As Integer
        'Resituisce l'indice del palo appena duplicato
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                'duplico il palo
                Call Me.tc3_aggiungi_palo()
                Call Me.tc3_copia_palo(ipa, Me.tc2_nro - 1)
                'restituisco l'indice palo aggiunto
                Return Me.tc2_nro - 1

            Case TipoPalo.Micropalo
                'duplico il palo
                Call Me.tm3_aggiungi_palo()
                Call Me.tm3_copia_palo(ipa, Me.tm2_nro - 1)
                'restituisco l'indice palo aggiunto
                Return Me.tm2_nro - 1

            Case TipoPalo.PaloViteAcciaio
                'duplico il palo
                Call Me.tv3_aggiungi_palo()
                Call Me.tv3_copia_palo(ipa, Me.tv2_nro - 1)
                'restituisco l'indice palo aggiunto
                Return Me.tv2_nro - 1

            Case TipoPalo.PaloGenerico
                'duplico il palo
                Call Me.tg3_aggiungi_palo()
                Call Me.tg3_copia_palo(ipa, Me.tg2_nro - 1)
                'restituisco l'indice palo aggiunto
                Return Me.tg2_nro - 1

        End Select

        Return -1

    End Function
    ''' <summary>
    ''' Dispatches deletion by type; mesh points that refer to this pile are not touched here.
    ''' </summary>
    Friend Sub tp3_elimina_palo_(tpa As TipoPalo, ipa As Integer)
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Call Me.tc3_elimina_palo(ipa)
            Case TipoPalo.Micropalo : Call Me.tm3_elimina_palo(ipa)
            Case TipoPalo.PaloViteAcciaio : Call Me.tv3_elimina_palo(ipa)
            Case TipoPalo.PaloGenerico : Call Me.tg3_elimina_palo(ipa)
        End Select
    End Sub

End Class
