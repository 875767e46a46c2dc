' Builds report tables that summarise pile verifications of one type, one table per call. Both
' overloads write a gray title row and a gray column-header row whose R_d and S_d labels carry the
' quantity symbol and unit. Each row then gets its values from DBRisultati through the result
' index j. Resistance and demand are converted to the display unit, fs is clamped to VER_FS_MAX
' and coloured by outcome, and vertical settlement can show demand as a sum of two parts. The
' first overload picks one case and section per point; the second lists every section of a chosen
' case.
Imports OmniaIS
Imports ISGeo = IS_Geotecnica.Geo
Imports ObteRo.Module1
Imports OmniaIs.UMis

Partial Module Relazione

    ''' <summary>
    ''' Builds a table with one row per point in lppm, using the case and section that
    ''' pm3_ver_fs_min returns for that point; umcon is not read here.
    ''' </summary>
    Private Function rel_veri_dati_(ByVal db As DBPalificate, ByVal ri As DBRisultati,
                                    ByVal umcon As UMisConvenzioni,
                                    ByVal lppm() As Integer, ByVal tv As TipoVerificaPalo) As RelETabella

        Dim tel As RelETabella = Nothing, rtab As RelTabCella = Nothing
        Dim rtag As RelTabRiga = Nothing

        rtab = Nothing

        Dim ex As Integer, ud As OpzTestoNumero, umis As UMisGrandezza
        ' The same unit index ex labels the headers through Simbolo and drives ValoreUnita below,
        ' so the unit shown in each header matches the converted numbers.
        ex = db.no3_umisind_valori_(tv)
        umis = db.no3_umis_valori_(tv)
        ud = db.no3_umisopn_valori_(tv)

        tel = New RelETabella()
        ' ____________________________________
        ' || Intestazione
        rtag = New RelTabRiga(tel)
        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("Verifica: " & db.no3_testo_esteso_tipo_(tv),
                            New RelStileTes(False, True))
        ' Spans the title across the six columns Punto, Caso, Ses., R_d, S_d and fs.
        rtab.IntervalloColonne = 6

        rtag = New RelTabRiga(tel)
        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("Punto")
        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("Caso")
        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("Ses.")
        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("R")
        ' The "d" goes in with the Indice text position so that it joins the preceding R to form
        ' the R_d label; the S_d header is built the same way.
        rtab.Inserisci("d", RelStileTes.RelPosTesto.Indice)
        rtab.Inserisci(": ")
        rtab.Inserisci(db.no3_sigla_valori_(tv))
        rtab.Inserisci("[" & umis.Simbolo(ex) & "]")
        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("S")
        rtab.Inserisci("d", RelStileTes.RelPosTesto.Indice)
        rtab.Inserisci(": ")
        rtab.Inserisci(db.no3_sigla_valori_(tv))
        rtab.Inserisci("[" & umis.Simbolo(ex) & "]")
        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("fs[-]")

        ' Cerco le condizioni peggiori
        Dim j As Integer
        Dim cp As Integer, ip As Integer, fs As Double, rd As Double,
             sd As Double,
             r As RisultatoVerificaPalo

        For i = 0 To lppm.Length - 1
            ' Writes the chosen case into cp and the section into ip for this point; a negative
            ' value in either means there is nothing to show.
            ri.pm3_ver_fs_min(db, lppm(i), tv, cp, ip)
            rtag = New RelTabRiga(tel)
            rtab = New RelTabCella(rtag)
            rtab.Inserisci(db.pm3_sigla_punto_(lppm(i)))
            rtab = New RelTabCella(rtag)
            If cp < 0 Then
                rtab.Inserisci("-")
            Else
                rtab.Inserisci(db.cc3_sigla_caso_(cp))
            End If
            rtab = New RelTabCella(rtag)
            If ip < 0 Then
                rtab.Inserisci("-")
            Else
                ' ip is zero-based and is shown one-based, so section index 0 prints as 1.
                rtab.Inserisci(String.Format("{0}", ip + 1))
            End If
            If cp < 0 OrElse ip < 0 Then
                rtab = New RelTabCella(rtag)
                ' Three merged cells cover R_d, S_d and fs, so the row keeps the table's
                ' six-column width after Punto, Caso and Ses.
                rtab.IntervalloColonne = 3
                rtab.Inserisci("Verifica non eseguita", New RelStileTes(Drawing.Color.Red))
                Continue For
            End If

            ' j locates the stored verification result for this case, point and type, and is
            ' passed to every value getter below; a negative j means that result is absent.
            j = ri.pm3_ver_ind_(cp, lppm(i), tv)
            If j < 0 Then
                rtab = New RelTabCella(rtag)
                rtab.IntervalloColonne = 3
                rtab.Inserisci("ERRORE", New RelStileTes(Drawing.Color.Red))
                Continue For
            End If
            ' The outcome r only selects the colour of the fs cell further down.
            r = ri.pm3_ver_ok_(cp, ip, lppm(i), tv, RisultatoVerificaPalo.Nessuno)
            rd = ri.pm3_ver_rd_(cp, ip, lppm(i), j)
            ' Infinite values skip unit conversion and are printed as they are; finite values are
            ' scaled from the stored unit to the display unit with options ud.
            If Not Double.IsInfinity(rd) Then
                rd = umis.ValoreUnita(rd, ex, ud)
            End If
            sd = ri.pm3_ver_sd_(cp, ip, lppm(i), j)
            If Not Double.IsInfinity(sd) Then sd = umis.ValoreUnita(sd, ex, ud)
            fs = ri.pm3_ver_fs_(cp, ip, lppm(i), j)

            ' Clamps the magnitude and keeps the sign, so a value beyond -VER_FS_MAX prints as
            ' -VER_FS_MAX; NaN fails the comparison and passes through unchanged.
            If Math.Abs(fs) > VER_FS_MAX Then fs = VER_FS_MAX * Math.Sign(fs)

            rtab = New RelTabCella(rtag)
            rtab.Inserisci(String.Format("{0}", rd))
            rtab = New RelTabCella(rtag)

            ' For vertical settlement the demand cell can read "dv + dv2 = sd"; the 0.0001
            ' threshold applies to dv2 after conversion, so a negligible second part collapses to
            ' sd alone.
            If tv = TipoVerificaPalo.GeoCedimentoVerticale Then
                Dim dv As Double = ri.pm3_ver_dv1_(cp, ip, lppm(i), j)
                If Not Double.IsInfinity(dv) Then dv = umis.ValoreUnita(dv, ex, ud)
                Dim dv2 As Double = ri.pm3_ver_dv2_(cp, ip, lppm(i), j)
                If Not Double.IsInfinity(dv2) Then dv2 = umis.ValoreUnita(dv2, ex, ud)
                If Math.Abs(dv2) > 0.0001 Then
                    rtab.Inserisci(String.Format("{0} + {1} = {2}", dv, dv2, sd))
                Else
                    rtab.Inserisci(String.Format("{0}", sd))
                End If
            Else
                rtab.Inserisci(String.Format("{0}", sd))
            End If

            rtab = New RelTabCella(rtag)
            ' A passed check shows fs in green and a failed one in red; any other outcome is
            ' printed without colour.
            Select Case r
                Case RisultatoVerificaPalo.Superata
                    rtab.Inserisci(String.Format("{0:N2}", fs), New RelStileTes(Drawing.Color.Green))
                Case RisultatoVerificaPalo.NonSuperata
                    rtab.Inserisci(String.Format("{0:N2}", fs), New RelStileTes(Drawing.Color.Red))
                Case Else
                    rtab.Inserisci(String.Format("{0:N2}", fs))
            End Select
        Next

        Return tel
    End Function

    ''' <summary>
    ''' Builds a table for the single case pcas: one block per point with one row per section of
    ''' that case, so there is no Caso column.
    ''' </summary>
    Private Function rel_veri_dati_(ByVal db As DBPalificate, ByVal ri As DBRisultati,
                                    ByVal umcon As UMisConvenzioni,
                                    ByVal lppm() As Integer, ByVal pcas As Integer,
                                    ByVal tv As TipoVerificaPalo) As RelETabella


        Dim tel As RelETabella = Nothing, rtab As RelTabCella = Nothing
        Dim rtag As RelTabRiga = Nothing

        rtab = Nothing

        Dim ex As Integer, ud As OpzTestoNumero, umis As UMisGrandezza
        ex = db.no3_umisind_valori_(tv)
        umis = db.no3_umis_valori_(tv)
        ud = db.no3_umisopn_valori_(tv)

        tel = New RelETabella()
        ' ____________________________________
        ' || Intestazione
        rtag = New RelTabRiga(tel)
        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray

        rtab.Inserisci("Verifica: " & db.no3_testo_esteso_tipo_(tv),
                       New RelStileTes(False, True))
        ' The case name goes into the title, because every row of this table belongs to that case.
        rtab.Inserisci(" - Caso: " & db.cc3_nome_caso_(pcas, True, True))
        ' Five columns: Punto, Ses., R_d, S_d and fs.
        rtab.IntervalloColonne = 5

        rtag = New RelTabRiga(tel)
        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("Punto")

        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("Ses.")

        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("R")
        rtab.Inserisci("d", RelStileTes.RelPosTesto.Indice)
        rtab.Inserisci(": ")
        rtab.Inserisci(db.no3_sigla_valori_(tv))
        rtab.Inserisci("[" & umis.Simbolo(ex) & "]")

        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("S")
        rtab.Inserisci("d", RelStileTes.RelPosTesto.Indice)
        rtab.Inserisci(": ")
        rtab.Inserisci(db.no3_sigla_valori_(tv))
        rtab.Inserisci("[" & umis.Simbolo(ex) & "]")

        rtab = New RelTabCella(rtag)
        rtab.StileCrea()
        rtab.Stile.SfoColore = Drawing.Color.LightGray
        rtab.Inserisci("fs[-]")

        Dim j As Integer
        Dim fs As Double, rd As Double, sd As Double,
             r As RisultatoVerificaPalo

        For i = 0 To lppm.Length - 1
            rtag = New RelTabRiga(tel)
            rtab = New RelTabCella(rtag)
            rtab.Inserisci(db.pm3_sigla_punto_(lppm(i)))
            ' j depends on case, point and type but not on section, so it is looked up once per
            ' point and reused for every section.
            j = ri.pm3_ver_ind_(pcas, lppm(i), tv)
            If j < 0 Then
                rtab = New RelTabCella(rtag)
                ' Four merged cells cover Ses., R_d, S_d and fs, keeping the five-column width.
                rtab.IntervalloColonne = 4
                rtab.Inserisci("Verifica non eseguita per questo Caso")
                Continue For
            End If

            ' If the case has zero sections, the point's row holds only its Punto cell.
            For s = 0 To db.cc2_nses(pcas) - 1
                ' The first section reuses the row that already carries the point label; each
                ' later section starts a new row with an empty cell under Punto, so the values
                ' stay aligned.
                If s > 0 Then
                    rtag = New RelTabRiga(tel)
                    rtab = New RelTabCella(rtag)
                End If
                rtab = New RelTabCella(rtag)
                ' Sections are numbered from 1, matching the first overload.
                rtab.Inserisci(String.Format("{0}", s + 1))
                r = ri.pm3_ver_ok_(pcas, s, lppm(i), tv, RisultatoVerificaPalo.Nessuno)
                rd = ri.pm3_ver_rd_(pcas, s, lppm(i), j)
                If Not Double.IsInfinity(rd) Then
                    rd = umis.ValoreUnita(rd, ex, ud)
                End If
                sd = ri.pm3_ver_sd_(pcas, s, lppm(i), j)
                If Not Double.IsInfinity(sd) Then sd = umis.ValoreUnita(sd, ex, ud)
                fs = ri.pm3_ver_fs_(pcas, s, lppm(i), j)

                ' Same sign-preserving clamp as in the first overload.
                If Math.Abs(fs) > VER_FS_MAX Then fs = VER_FS_MAX * Math.Sign(fs)

                rtab = New RelTabCella(rtag)
                rtab.Inserisci(String.Format("{0}", rd))
                rtab = New RelTabCella(rtag)


                ' Same settlement breakdown as in the first overload, evaluated here for section s
                ' of case pcas.
                If tv = TipoVerificaPalo.GeoCedimentoVerticale Then
                    Dim dv As Double = ri.pm3_ver_dv1_(pcas, s, lppm(i), j)
                    If Not Double.IsInfinity(dv) Then dv = umis.ValoreUnita(dv, ex, ud)
                    Dim dv2 As Double = ri.pm3_ver_dv2_(pcas, s, lppm(i), j)
                    If Not Double.IsInfinity(dv2) Then dv2 = umis.ValoreUnita(dv2, ex, ud)
                    If Math.Abs(dv2) > 0.0001 Then
                        rtab.Inserisci(String.Format("{0} + {1} = {2}", dv, dv2, sd))
                    Else
                        rtab.Inserisci(String.Format("{0}", sd))
                    End If
                Else
                    rtab.Inserisci(String.Format("{0}", sd))
                End If

                rtab = New RelTabCella(rtag)
                ' Colours fs by outcome, as in the first overload.
                Select Case r
                    Case RisultatoVerificaPalo.Superata
                        rtab.Inserisci(String.Format("{0:N2}", fs), New RelStileTes(Drawing.Color.Green))
                    Case RisultatoVerificaPalo.NonSuperata
                        rtab.Inserisci(String.Format("{0:N2}", fs), New RelStileTes(Drawing.Color.Red))
                    Case Else
                        rtab.Inserisci(String.Format("{0:N2}", fs))
                End Select
            Next
        Next

        ' Returns the finished table with its two header rows and at least one row for each point
        ' in lppm.
        Return tel
    End Function

End Module
