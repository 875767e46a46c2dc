' Writes the report sections for pile verifications: geotechnical bearing capacity, vertical
' settlement, transverse resistance, and the structural checks for each pile typology. Each
' section routine follows the same sequence. It gets the mesh points of a typology from
' ri.tp3_lista_pm_ and asks ri.pm3_ver_fs_min for the worst mesh point, load case and sextet. It
' writes a paragraph naming that worst case, then optionally a diagram image and summary tables.
' The rel_par_b20_, rel_par_b21_ and rel_par_b24_ results decide whether the image, the summary
' and the minimum-only table are produced. rel_calc_veri_str loops over typologies and hands each
' structural check to rel_calc_veri_str_tverp or rel_calc_veri_str_tverf. Failures never raise an
' exception; they are written into the report as red "ERRORE: CALCOLO NON ESEGUITO" text.
Imports OmniaIS

Partial Module Relazione

    ''' <summary>
    ''' Writes the bearing-capacity section (TipoVerificaPalo.GeoCapacitaPortante) for the typology
    ''' itip. The steps are: worst-case paragraph, then an optional geotechnical diagram, then
    ''' optional summary tables. The order of these steps is the order in which the elements appear
    ''' in the report.
    ''' </summary>
    Private Sub rel_calc_veri_geo_cpo(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione, ByVal itip As Integer)
        Dim rtab As RelETabella = Nothing

        Dim rpar As RelEParagrafo = Nothing

        'Lista dei punti maglia appartenenti alla tipologia in input
        Dim lissez() As Integer = ri.tp3_lista_pm_(db, itip)
        ' With no mesh points there is nothing to search, so only the red error paragraph is
        ' written and the whole section, image and tables included, is skipped.
        If lissez.Length <= 0 Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
            Exit Sub
        End If

        ' All three indices start at -1, so any index the search does not set stays negative and
        ' is caught by the checks below.
        Dim iFS As Integer = -1
        Dim iCA As Integer = -1
        Dim iSE As Integer = -1
        ' Searches the mesh points in lissez for the smallest safety factor of this check. It
        ' returns the mesh point (iFS), the load case (iCA) and the zero-based sextet (iSE)
        ' through the last three arguments.
        ri.pm3_ver_fs_min(db, lissez, TipoVerificaPalo.GeoCapacitaPortante, iFS, iCA, iSE)

        ' This paragraph is always created, and it holds either the error text or the worst-case
        ' sentence.
        rpar = New RelEParagrafo(rel)
        If iFS < 0 OrElse iCA < 0 OrElse iSE < 0 Then
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
        Else
            rpar.Inserisci("La situazione di verifica più severa, si ottiene nel punto maglia ")
            rpar.Inserisci(db.pm3_sigla_punto_(iFS), New RelStileTes(False, True))
            rpar.Inserisci(", nel caso di carico ")
            rpar.Inserisci(db.cc3_sigla_caso_(iCA), New RelStileTes(False, True))
            rpar.Inserisci(", sestetto ")
            ' The sextet index is zero-based internally but printed one-based; for example, iSE =
            ' 0 appears in the report as "sestetto 1".
            rpar.Inserisci(String.Format("{0}", iSE + 1), New RelStileTes(False, True))
            ' db.cc2_tipo maps the load case to its type, and the extended text of that type
            ' closes the sentence in parentheses.
            rpar.Inserisci(String.Format(" ({0}).", db.cc3_testo_esteso_tipo_(db.cc2_tipo(iCA))))

        End If

        ' The image branch repeats the index check, so a failed search also yields a red paragraph
        ' in place of the diagram, not a drawing with negative indices.
        If rel_par_b20_() Then
            If iFS < 0 OrElse iCA < 0 OrElse iSE < 0 Then
                rpar = New RelEParagrafo(rel)
                rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
            Else
                rpar = New RelEParagrafo(rel)

                ' GetTempFileName creates an empty file with a unique name. The drawing routine
                ' then writes the bitmap into that file, and RelEImmagine reads it from that path.
                Dim sfile As String = System.IO.Path.GetTempFileName()
                ' Draws the geotechnical diagram for the worst mesh point and load case only; the
                ' sextet is not passed. The nine booleans are the only difference from the
                ' transverse-resistance call further down, which sets the fourth, fifth and ninth
                ' to False.
                Disegni.file_prop_diag_geot_pm_(sfile, db, ri, _
                                                iFS, iCA, _
                                                True, True, True, True, True, True, True, True, True, _
                                                rel_par_d2_(), rel_par_d3_(), rel_par_i4_(), _
                                                Color.White)


                'inserimento dell'immagine
                Dim v As New RelEImmagine(sfile, RelImmagine.RelImgFormato.Bitmap, _
                                          RelStileImm.RelDimImmagine.Manuale, _
                                          Convert.ToSingle(rel_par_d0_()), _
                                          Convert.ToSingle(rel_par_d1_()), _
                                            rel)
                ' The caption gives the extended name of the check, a line break, and then the
                ' same worst point, case and one-based sextet as the paragraph above.
                v.DidInserisci(db.no3_testo_esteso_tipo_(TipoVerificaPalo.GeoCapacitaPortante))

                v.DidACapo()
                v.DidInserisci("Situazione peggiore: ")
                v.DidInserisci(String.Format("Punto maglia {0}, ", db.pm3_sigla_punto_(iFS)))
                v.DidInserisci(String.Format("Caso {0}, ", db.cc3_sigla_caso_(iCA)))
                v.DidInserisci(String.Format("Sestetto {0}", iSE + 1))


                'inserisce un paragrafo vuoto per separare l'immagine dai successivi inserimenti
                rpar = New RelEParagrafo(rel)

            End If
        End If

        ' With rel_par_b24_ true, a single table is produced covering the governing case and
        ' sextet of each mesh point. Otherwise one table is inserted per load case for which
        ' cc3_ver_adatto_ accepts this check. If no case qualifies, only the introductory sentence
        ' appears.
        If rel_par_b21_() Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("Segue il riassunto della verifica, per tutti i punti maglia, ")
            If rel_par_b24_() Then
                rpar.Inserisci("per il caso ed il sestetto che danno il fattore di sicurezza minore.")
                rtab = rel_veri_dati_(db, ri, umcon, lissez, TipoVerificaPalo.GeoCapacitaPortante)
                rel.EleInserisci(rtab)
            Else
                rpar.Inserisci("per tutti i casi di carico pertinenti.")
                ' The loop runs over every load case index from 0 to cc2_nro - 1; with cc2_nro = 0
                ' it does nothing.
                For cc As Integer = 0 To db.cc2_nro - 1
                    If db.cc3_ver_adatto_(cc, TipoVerificaPalo.GeoCapacitaPortante) Then
                        rtab = rel_veri_dati_(db, ri, umcon, lissez, cc, TipoVerificaPalo.GeoCapacitaPortante)
                        rel.EleInserisci(rtab)
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the vertical-settlement section (GeoCedimentoVerticale) for typology itip. It follows
    ''' the same sequence as the bearing-capacity section but adds the group-settlement text and
    ''' draws a different diagram.
    ''' </summary>
    Private Sub rel_calc_veri_geo_ced(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione, ByVal itip As Integer)
        Dim rtab As RelETabella = Nothing
        Dim rpar As RelEParagrafo = Nothing

        'Lista dei punti maglia appartenenti alla tipologia in input
        Dim lissez() As Integer = ri.tp3_lista_pm_(db, itip)
        ' An empty mesh-point list ends the section after a red error paragraph.
        If lissez.Length <= 0 Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
            Exit Sub
        End If

        ' Negative starting values let the checks after the search detect a case that was not
        ' found.
        Dim iFS As Integer = -1
        Dim iCA As Integer = -1
        Dim iSE As Integer = -1
        ' The worst case is searched among the settlement results of the listed mesh points only.
        ri.pm3_ver_fs_min(db, lissez, TipoVerificaPalo.GeoCedimentoVerticale, iFS, iCA, iSE)

        rpar = New RelEParagrafo(rel)
        If iFS < 0 OrElse iCA < 0 OrElse iSE < 0 Then
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
        Else
            ' The methodological note on the mobilisation curve and the interaction factors is
            ' written only when db.pm2_nro exceeds 1. It is written before the worst-case
            ' sentence.
            If db.pm2_nro > 1 Then
                rpar.Inserisci("I cedimenti del singolo palo sono calcolati utilizzando la relativa curva di mobilitazione. ")
                rpar.Inserisci("L'interazione tra i pali è valutata con il metodo dei fattori di interazione (Poulos e Davis, 1980). ")
            End If
            rpar.Inserisci("La situazione di verifica più severa, si ottiene nel punto maglia ")
            rpar.Inserisci(db.pm3_sigla_punto_(iFS), New RelStileTes(False, True))
            rpar.Inserisci(", nel caso di carico ")
            rpar.Inserisci(db.cc3_sigla_caso_(iCA), New RelStileTes(False, True))
            rpar.Inserisci(", sestetto ")
            ' The zero-based sextet is shown one-based, so iSE = 2 prints "3".
            rpar.Inserisci(String.Format("{0}", iSE + 1), New RelStileTes(False, True))
            rpar.Inserisci(String.Format(" ({0}).", db.cc3_testo_esteso_tipo_(db.cc2_tipo(iCA))))

            ' Again only when db.pm2_nro exceeds 1, the single-pile, group-induced and total
            ' settlement values of the worst case are appended to the same paragraph.
            If db.pm2_nro > 1 Then
                ' i7 is looked up from the worst case and mesh point, with the arguments in the
                ' order case then point. A negative result skips the numeric values while keeping
                ' the sentence already written.
                Dim i7 As Integer = ri.pm3_ver_ind_(iCA, iFS, TipoVerificaPalo.GeoCedimentoVerticale)
                If i7 >= 0 Then
                    rpar.Inserisci(" Si ottengono i seguenti valori: ")
                    ' The stored values are multiplied by 10 before printing under the [mm] label
                    ' with two decimals. For example, a stored 1.234 is printed as 12.34, with the
                    ' decimal separator taken from the current culture.
                    rpar.Inserisci(String.Format("cedimento del palo singolo = {0:N2} [mm], ", 10 * ri.pm3_ver_dv1_(iCA, iSE, iFS, i7)))
                    rpar.Inserisci(String.Format("cedimento indotto dal gruppo = {0:N2} [mm], ", 10 * ri.pm3_ver_dv2_(iCA, iSE, iFS, i7)))
                    rpar.Inserisci(String.Format("cedimento totale: {0:N2} [mm].", 10 * ri.pm3_ver_sd_(iCA, iSE, iFS, i7)))
                End If
            End If

        End If

        ' The index check is repeated so that a failed search gives a red paragraph where the
        ' diagram would otherwise be.
        If rel_par_b20_() Then
            If iFS < 0 OrElse iCA < 0 OrElse iSE < 0 Then
                rpar = New RelEParagrafo(rel)
                rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
            Else
                rpar = New RelEParagrafo(rel)

                ' An empty temporary file is created here and filled by the drawing routine before
                ' the image element reads it.
                Dim sfile As String = System.IO.Path.GetTempFileName()
                ' Unlike the geotechnical diagram, this one receives the sextet iSE as well as the
                ' mesh point and load case.
                Disegni.file_prop_diag_cumo_pm_(sfile, db, ri, iFS, iCA, iSE, True, rel_par_d2_(), rel_par_d3_(), rel_par_i4_(), Color.White)
                'inserimento dell'immagine
                Dim v As New RelEImmagine(sfile, RelImmagine.RelImgFormato.Bitmap, _
                                          RelStileImm.RelDimImmagine.Manuale, _
                                          Convert.ToSingle(rel_par_d0_()), _
                                          Convert.ToSingle(rel_par_d1_()), _
                                            rel)
                ' The caption names the settlement check and then lists the worst point, case and
                ' one-based sextet.
                v.DidInserisci(db.no3_testo_esteso_tipo_(TipoVerificaPalo.GeoCedimentoVerticale))

                v.DidACapo()
                v.DidInserisci("Situazione peggiore: ")
                v.DidInserisci(String.Format("Punto maglia {0}, ", db.pm3_sigla_punto_(iFS)))
                v.DidInserisci(String.Format("Caso {0}, ", db.cc3_sigla_caso_(iCA)))
                v.DidInserisci(String.Format("Sestetto {0}", iSE + 1))

                'inserisce un paragrafo vuoto per separare l'immagine dai successivi inserimenti
                rpar = New RelEParagrafo(rel)

            End If
        End If

        ' The summary is either the single minimum-safety-factor table (rel_par_b24_ true) or one
        ' table per load case that cc3_ver_adatto_ accepts for settlement.
        If rel_par_b21_() Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("Segue il riassunto della verifica, per tutti i punti maglia, ")
            If rel_par_b24_() Then
                rpar.Inserisci("per il caso ed il sestetto che danno il fattore di sicurezza minore.")
                rtab = rel_veri_dati_(db, ri, umcon, lissez, TipoVerificaPalo.GeoCedimentoVerticale)
                rel.EleInserisci(rtab)
            Else
                rpar.Inserisci("per tutti i casi di carico pertinenti.")
                ' Load cases rejected by cc3_ver_adatto_ produce no table and no placeholder.
                For cc As Integer = 0 To db.cc2_nro - 1
                    If db.cc3_ver_adatto_(cc, TipoVerificaPalo.GeoCedimentoVerticale) Then
                        rtab = rel_veri_dati_(db, ri, umcon, lissez, cc, TipoVerificaPalo.GeoCedimentoVerticale)
                        rel.EleInserisci(rtab)
                    End If
                Next
            End If
        End If


    End Sub

    ''' <summary>
    ''' Writes the transverse-resistance section (GeoResistenzaTrasversale) for typology itip. It
    ''' has the same structure as the bearing-capacity section and uses the same diagram routine
    ''' with a different set of flags.
    ''' </summary>
    Private Sub rel_calc_veri_geo_rtr(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione, ByVal itip As Integer)
        Dim rtab As RelETabella = Nothing
        Dim rpar As RelEParagrafo = Nothing

        'Lista dei punti maglia appartenenti alla tipologia in input
        Dim lissez() As Integer = ri.tp3_lista_pm_(db, itip)
        ' No mesh points for this typology means a red error paragraph and an early exit.
        If lissez.Length <= 0 Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
            Exit Sub
        End If

        ' The -1 starting values make a search that finds nothing show up as an error below.
        Dim iFS As Integer = -1
        Dim iCA As Integer = -1
        Dim iSE As Integer = -1
        ' This call finds the mesh point, load case and zero-based sextet with the lowest
        ' transverse safety factor.
        ri.pm3_ver_fs_min(db, lissez, TipoVerificaPalo.GeoResistenzaTrasversale, iFS, iCA, iSE)

        rpar = New RelEParagrafo(rel)
        ' If any index is still negative, the error replaces the worst-case sentence in this
        ' paragraph.
        If iFS < 0 OrElse iCA < 0 OrElse iSE < 0 Then
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
        Else
            rpar.Inserisci("La situazione di verifica più severa, si ottiene nel punto maglia ")
            rpar.Inserisci(db.pm3_sigla_punto_(iFS), New RelStileTes(False, True))
            rpar.Inserisci(", nel caso di carico ")
            rpar.Inserisci(db.cc3_sigla_caso_(iCA), New RelStileTes(False, True))
            rpar.Inserisci(", sestetto ")
            ' The sextet is printed one-based, as iSE + 1.
            rpar.Inserisci(String.Format("{0}", iSE + 1), New RelStileTes(False, True))

            rpar.Inserisci(String.Format(" ({0}).", db.cc3_testo_esteso_tipo_(db.cc2_tipo(iCA))))

        End If

        ' The image is produced only if rel_par_b20_ returns True, and only with valid indices.
        If rel_par_b20_() Then
            If iFS < 0 OrElse iCA < 0 OrElse iSE < 0 Then
                rpar = New RelEParagrafo(rel)
                rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
            Else

                rpar = New RelEParagrafo(rel)
                ' A fresh temporary file path receives the bitmap before it is embedded.
                Dim sfile As String = System.IO.Path.GetTempFileName()
                ' Compared with the bearing-capacity call, the fourth, fifth and ninth flags are
                ' False here; the other arguments are passed the same way.
                Disegni.file_prop_diag_geot_pm_(sfile, db, ri, _
                                                iFS, iCA, _
                                                True, True, True, False, False, True, True, True, False, _
                                                rel_par_d2_(), rel_par_d3_(), rel_par_i4_(), _
                                                Color.White)

                'inserimento dell'immagine
                Dim v As New RelEImmagine(sfile, RelImmagine.RelImgFormato.Bitmap, _
                                          RelStileImm.RelDimImmagine.Manuale, _
                                          Convert.ToSingle(rel_par_d0_()), _
                                          Convert.ToSingle(rel_par_d1_()), _
                                            rel)
                ' The caption starts with the extended name of the transverse check.
                v.DidInserisci(db.no3_testo_esteso_tipo_(TipoVerificaPalo.GeoResistenzaTrasversale))

                v.DidACapo()
                v.DidInserisci("Situazione peggiore: ")
                v.DidInserisci(String.Format("Punto maglia {0}, ", db.pm3_sigla_punto_(iFS)))
                v.DidInserisci(String.Format("Caso {0}, ", db.cc3_sigla_caso_(iCA)))
                v.DidInserisci(String.Format("Sestetto {0}", iSE + 1))

                'inserisce un paragrafo vuoto per separare l'immagine dai successivi inserimenti
                rpar = New RelEParagrafo(rel)

            End If
        End If

        ' The summary tables follow the same rule as the other sections: a single minimum table,
        ' or one table per qualifying load case.
        If rel_par_b21_() Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("Segue il riassunto della verifica, per tutti i punti maglia, ")
            If rel_par_b24_() Then
                rpar.Inserisci("per il caso ed il sestetto che danno il fattore di sicurezza minore.")
                rtab = rel_veri_dati_(db, ri, umcon, lissez, TipoVerificaPalo.GeoResistenzaTrasversale)
                rel.EleInserisci(rtab)
            Else
                rpar.Inserisci("per tutti i casi di carico pertinenti.")
                ' Each load case is tested with cc3_ver_adatto_ for the transverse check before
                ' its table is built.
                For cc As Integer = 0 To db.cc2_nro - 1
                    If db.cc3_ver_adatto_(cc, TipoVerificaPalo.GeoResistenzaTrasversale) Then
                        rtab = rel_veri_dati_(db, ri, umcon, lissez, cc, TipoVerificaPalo.GeoResistenzaTrasversale)
                        rel.EleInserisci(rtab)
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the structural-verification part for every pile typology in ri. Here livtit is the
    ''' heading level: with several typologies, each typology gets a heading at livtit and its
    ''' checks get headings at livtit + 1. With one typology, the checks sit directly at livtit.
    ''' </summary>
    Private Sub rel_calc_veri_str(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione, ByVal livtit As Integer)
        Dim rtit As RelETitolo
        Dim rpar As RelEParagrafo = Nothing
        Dim vv() As TipoVerificaPalo, vf() As TipoVerificaPalo


        ' With no typologies in the results, only the red error is written and nothing else
        ' follows.
        If ri.tp2_nro = 0 Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
            Exit Sub
        ElseIf rel_par_b20_() OrElse rel_par_b21_() Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("Si riporta di seguito il dettaglio delle verifiche eseguite, per ciascun palo, solo in corrispondenza della progressiva dove si ottiene la situazione più severa")
            If ri.tp2_nro > 1 Then
                rpar.Inserisci(", separatamente per ciascuna tipologia di palo utilizzata.")
            Else
                rpar.Inserisci(".")
            End If
        End If

        ' Typologies are processed in index order, and each one produces its own block of headings
        ' and sections.
        For it2 As Integer = 0 To ri.tp2_nro - 1
            If ri.tp2_nro > 1 Then
                rtit = New RelETitolo("Tipologia: " + ri.tp3_sigla_tipologia_(it2), livtit, rel)
            End If

            ' tp2_ipm gives the mesh point used to read the pile type and pile index of this
            ' typology. A negative value writes an error and moves on to the next typology, not
            ' leaving the loop.
            Dim im2 As Integer = ri.tp2_ipm(it2)
            If im2 < 0 Then
                rpar = New RelEParagrafo(rel)
                rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))

            Else
                ' vv and vf are the two lists of structural checks defined for that pile type and
                ' index. The checks in vv go to rel_calc_veri_str_tverp and those in vf go to
                ' rel_calc_veri_str_tverf.
                vv = db.tp3_lista_ver_str_pl_(db.pm2_tpa(im2), db.pm2_ipa(im2))
                vf = db.tp3_lista_ver_str_fus_(db.pm2_tpa(im2), db.pm2_ipa(im2))

                ' When both lists are empty, a plain note says that no structural checks are
                ' performed.
                If vv.Length <= 0 AndAlso vf.Length <= 0 Then
                    rpar = New RelEParagrafo(rel)
                    rpar.Inserisci("Non sono eseguite verifiche strutturali.")
                Else

                    For iv As Integer = 0 To vv.Length - 1
                        If ri.tp2_nro > 1 Then
                            ' With several typologies, the check heading is nested one level below
                            ' the typology heading. For example, with livtit = 2, the typology
                            ' heading is at level 2 and the check heading is at level 3.
                            rtit = New RelETitolo("Verifica: " + db.no3_testo_esteso_tipo_(vv(iv)), livtit + 1, rel)
                        Else
                            rtit = New RelETitolo("Verifica: " + db.no3_testo_esteso_tipo_(vv(iv)), livtit, rel)
                        End If
                        ' Each vv check is reported by rel_calc_veri_str_tverp, which writes text
                        ' and tables but no image.
                        rel_calc_veri_str_tverp(db, ri, umcon, rel, it2, vv(iv))
                    Next

                    For iv As Integer = 0 To vf.Length - 1
                        If ri.tp2_nro > 1 Then
                            rtit = New RelETitolo("Verifica: " + db.no3_testo_esteso_tipo_(vf(iv)), livtit + 1, rel)
                        Else
                            rtit = New RelETitolo("Verifica: " + db.no3_testo_esteso_tipo_(vf(iv)), livtit, rel)
                        End If
                        ' Each vf check is reported by rel_calc_veri_str_tverf, which may also
                        ' include a diagram.
                        rel_calc_veri_str_tverf(db, ri, umcon, rel, it2, vf(iv))
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes one structural check tv for typology itip. It produces the worst-case paragraph and,
    ''' if enabled, the summary tables, but no diagram, so rel_par_b20_ is not consulted here.
    ''' </summary>
    Private Sub rel_calc_veri_str_tverp(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione, ByVal itip As Integer, ByVal tv As TipoVerificaPalo)
        Dim rtab As RelETabella = Nothing

        Dim rpar As RelEParagrafo = Nothing

        'Lista dei punti maglia appartenenti alla tipologia in input
        Dim lissez() As Integer = ri.tp3_lista_pm_(db, itip)
        ' An empty mesh-point list ends the section with a red error paragraph.
        If lissez.Length <= 0 Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
            Exit Sub
        End If

        Dim iFS As Integer = -1
        Dim iCA As Integer = -1
        Dim iSE As Integer = -1
        ' The worst case is searched for the check tv passed in by rel_calc_veri_str.
        ri.pm3_ver_fs_min(db, lissez, tv, iFS, iCA, iSE)

        rpar = New RelEParagrafo(rel)
        ' Negative indices mean the search failed, so the error text replaces the worst-case
        ' sentence.
        If iFS < 0 OrElse iCA < 0 OrElse iSE < 0 Then
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
        Else
            rpar.Inserisci("La situazione di verifica più severa, si ottiene nel punto maglia ")
            rpar.Inserisci(db.pm3_sigla_punto_(iFS), New RelStileTes(False, True))
            rpar.Inserisci(", nel caso di carico ")
            rpar.Inserisci(db.cc3_sigla_caso_(iCA), New RelStileTes(False, True))
            rpar.Inserisci(", sestetto ")
            ' The sextet is printed one-based.
            rpar.Inserisci(String.Format("{0}", iSE + 1), New RelStileTes(False, True))
            rpar.Inserisci(String.Format(" ({0}).", db.cc3_testo_esteso_tipo_(db.cc2_tipo(iCA))))
        End If

        ' The summary follows the same rule as the geotechnical sections, with the caller's check
        ' type tv passed through to rel_veri_dati_ and cc3_ver_adatto_.
        If rel_par_b21_() Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("Segue il riassunto della verifica, per tutti i punti maglia, ")
            If rel_par_b24_() Then
                rpar.Inserisci("per il caso ed il sestetto che danno il fattore di sicurezza minore.")
                rtab = rel_veri_dati_(db, ri, umcon, lissez, tv)
                rel.EleInserisci(rtab)
            Else
                rpar.Inserisci("per tutti i casi di carico pertinenti.")
                ' One table is produced for each load case that accepts tv; cases that do not
                ' accept it are skipped.
                For cc As Integer = 0 To db.cc2_nro - 1
                    If db.cc3_ver_adatto_(cc, tv) Then
                        rtab = rel_veri_dati_(db, ri, umcon, lissez, cc, tv)
                        rel.EleInserisci(rtab)
                    End If
                Next
            End If
        End If


    End Sub

    ''' <summary>
    ''' Writes one structural check tv for typology itip and can also include a diagram. Before
    ''' anything else it requires ri.tp2_prn(itip) to be positive.
    ''' </summary>
    Private Sub rel_calc_veri_str_tverf(ByVal db As DBPalificate, ByVal ri As DBRisultati, ByVal umcon As UMisConvenzioni, ByVal rel As RelRelazione, ByVal itip As Integer, ByVal tv As TipoVerificaPalo)
        Dim rtab As RelETabella = Nothing
        Dim rpar As RelEParagrafo = Nothing

        ' A zero or negative tp2_prn value ends the section with a red error paragraph, before the
        ' mesh points are even read.
        Dim iprn As Integer = ri.tp2_prn(itip)
        If iprn <= 0 Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
            Exit Sub
        End If

        'Lista dei punti maglia appartenenti alla tipologia in input
        Dim lissez() As Integer = ri.tp3_lista_pm_(db, itip)
        ' An empty mesh-point list also ends the section early.
        If lissez.Length <= 0 Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
            Exit Sub
        End If

        Dim iFS As Integer = -1
        Dim iCA As Integer = -1
        Dim iSE As Integer = -1
        ' This call finds the worst mesh point, load case and sextet for tv among the listed mesh
        ' points.
        ri.pm3_ver_fs_min(db, lissez, tv, iFS, iCA, iSE)

        rpar = New RelEParagrafo(rel)
        If iFS < 0 OrElse iCA < 0 OrElse iSE < 0 Then
            rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
        Else
            rpar.Inserisci("La situazione di verifica più severa, si ottiene nel punto maglia ")
            rpar.Inserisci(db.pm3_sigla_punto_(iFS), New RelStileTes(False, True))
            rpar.Inserisci(", nel caso di carico ")
            rpar.Inserisci(db.cc3_sigla_caso_(iCA), New RelStileTes(False, True))
            rpar.Inserisci(", sestetto ")
            rpar.Inserisci(String.Format("{0}", iSE + 1), New RelStileTes(False, True))
            rpar.Inserisci(String.Format(" ({0}).", db.cc3_testo_esteso_tipo_(db.cc2_tipo(iCA))))
        End If

        ' The diagram is drawn only when rel_par_b20_ returns True and all three indices are
        ' valid; otherwise a red paragraph takes its place.
        If rel_par_b20_() Then
            If iFS < 0 OrElse iCA < 0 OrElse iSE < 0 Then
                rpar = New RelEParagrafo(rel)
                rpar.Inserisci("ERRORE: CALCOLO NON ESEGUITO", New RelStileTes(Color.Red))
            Else
                rpar = New RelEParagrafo(rel)

                Dim sfile As String = System.IO.Path.GetTempFileName()
                ' The check is passed as a one-element array {tv}, together with the worst point,
                ' case and sextet, so the diagram shows just this check at that location.
                Disegni.file_prop_diag_veri_pm_(sfile, db, ri, _
                                                {tv}, _
                                                iFS, iCA, iSE, _
                                                True, True, True, _
                                                rel_par_d2_(), rel_par_d3_(), rel_par_i4_(), _
                                                Color.White)

                'inserimento dell'immagine
                Dim v As New RelEImmagine(sfile, RelImmagine.RelImgFormato.Bitmap, _
                                          RelStileImm.RelDimImmagine.Manuale, _
                                          Convert.ToSingle(rel_par_d0_()), _
                                          Convert.ToSingle(rel_par_d1_()), _
                                            rel)
                ' The caption names check tv and then repeats the worst location with the
                ' one-based sextet.
                v.DidInserisci(db.no3_testo_esteso_tipo_(tv))

                v.DidACapo()
                v.DidInserisci("Situazione peggiore: ")
                v.DidInserisci(String.Format("Punto maglia {0}, ", db.pm3_sigla_punto_(iFS)))
                v.DidInserisci(String.Format("Caso {0}, ", db.cc3_sigla_caso_(iCA)))
                v.DidInserisci(String.Format("Sestetto {0}", iSE + 1))

                'inserisce un paragrafo vuoto per separare l'immagine dai successivi inserimenti
                rpar = New RelEParagrafo(rel)

            End If
        End If

        ' The summary is one minimum table, or one table per load case accepted by cc3_ver_adatto_
        ' for tv.
        If rel_par_b21_() Then
            rpar = New RelEParagrafo(rel)
            rpar.Inserisci("Segue il riassunto della verifica, per tutti i punti maglia, ")
            If rel_par_b24_() Then
                rpar.Inserisci("per il caso ed il sestetto che danno il fattore di sicurezza minore.")
                rtab = rel_veri_dati_(db, ri, umcon, lissez, tv)
                rel.EleInserisci(rtab)
            Else
                rpar.Inserisci("per tutti i casi di carico pertinenti.")
                For cc As Integer = 0 To db.cc2_nro - 1
                    If db.cc3_ver_adatto_(cc, tv) Then
                        rtab = rel_veri_dati_(db, ri, umcon, lissez, cc, tv)
                        rel.EleInserisci(rtab)
                    End If
                Next
            End If
        End If

    End Sub

End Module
