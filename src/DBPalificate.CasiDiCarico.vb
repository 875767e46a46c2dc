' Keeps a table of load cases in parallel arrays indexed by case position, with cc2_nro cases in
' use packed from zero. Each case owns cc2_nses sestetti, and each sestetto holds one slot per
' pm2_nro entry in cc2_pspm and one per eo2_npas entry in cc2_pseo. A slot stores a position in
' the shared ss2_Nx to ss2_Mz force arrays, or -1 when empty. Editing routines shift whole cases
' or sestetti to keep that packing, and a flat index numbers all sestetti in order. The rest read,
' write or scale forces through slots, or use the NTC08 settings to choose which checks each case
' enters.
Partial Friend Class DBPalificate

    ''' <summary>
    ''' Appends a case at position cc2_nro with empty name and description, type SLU, not seismic,
    ''' and nses sestetti whose slots are all set to -1, then grows the count. The arrays must
    ''' already have room for index cc2_nro and for nses sestetti, because nothing here resizes
    ''' them. Slots of sestetti past nses keep whatever they held before.
    ''' </summary>
    Friend Sub cc3_aggiungi_caso(ByVal nses As Integer)
        cc2_nome(cc2_nro) = String.Empty
        cc2_desc(cc2_nro) = String.Empty
        cc2_tipo(cc2_nro) = TipoCaso.SLU
        cc2_sism(cc2_nro) = False
        cc2_nses(cc2_nro) = nses
        For ss = 0 To nses - 1
            For pm = 0 To pm2_nro - 1
                ' Each pm and eo slot of a new sestetto starts at -1, so no force entry is
                ' attached until a caller stores a position.
                cc2_pspm(cc2_nro, ss, pm) = -1
            Next
            For pn = 0 To eo2_npas - 1
                cc2_pseo(cc2_nro, ss, pn) = -1
            Next
        Next
        cc2_nro += 1
    End Sub

    ''' <summary>
    ''' Opens position ind by moving cases ind to cc2_nro-1 up one place, then fills ind with the
    ''' same defaults cc3_aggiungi_caso uses. The loop runs from the last case downward so each case
    ''' is copied before its own position is overwritten; going upward would spread case ind over
    ''' all later positions. With ind = cc2_nro the loop does nothing and this acts as an append.
    ''' Room for one more case is assumed.
    ''' </summary>
    Friend Sub cc3_inserisci_caso(ByVal ind As Integer, ByVal nses As Integer)
        For i = cc2_nro - 1 To ind Step -1
            cc3_copia_caso(i, i + 1)
        Next
        cc2_nome(ind) = String.Empty
        cc2_desc(ind) = String.Empty
        cc2_tipo(ind) = TipoCaso.SLU
        cc2_sism(ind) = False
        cc2_nses(ind) = nses
        For ss = 0 To nses - 1
            For pm = 0 To pm2_nro - 1
                cc2_pspm(ind, ss, pm) = -1
            Next
            For pn = 0 To eo2_npas - 1
                cc2_pseo(ind, ss, pn) = -1
            Next
        Next
        cc2_nro += 1
    End Sub

    ''' <summary>
    ''' Removes case pcas by moving every later case down one place in ascending order, so each
    ''' source is read before it is overwritten. It then hands the last position, now a duplicate,
    ''' to cc3_azzera_caso before the count drops. Example: with 4 cases and pcas = 1, cases 2 and 3
    ''' move to 1 and 2, and position 3 is cleared. Deleting the last case skips the loop.
    ''' </summary>
    Friend Sub cc3_elimina_caso(ByVal pcas As Integer)
        For n = pcas To cc2_nro - 2
            cc3_copia_caso(n + 1, n)
        Next
        cc3_azzera_caso(cc2_nro - 1)
        cc2_nro -= 1
    End Sub

    ''' <summary>
    ''' Passes every used position to cc3_azzera_caso and only then resets the count, since the loop
    ''' bound reads it.
    ''' </summary>
    Friend Sub cc3_svuota_casi()
        For i = 0 To cc2_nro - 1
            cc3_azzera_caso(i)
        Next
        cc2_nro = 0
    End Sub

    ''' <summary>
    ''' Copies one case field by field from punori to pundest, slot values included, so both
    ''' positions then point at the same ss2 force entries. The sestetto count is copied first, and
    ''' only that many sestetti are transferred.
    ''' </summary>
    Friend Sub cc3_copia_caso(ByVal punori As Integer, ByVal pundest As Integer)
        cc2_nome(pundest) = cc2_nome(punori)
        cc2_desc(pundest) = cc2_desc(punori)
        cc2_tipo(pundest) = cc2_tipo(punori)
        cc2_sism(pundest) = cc2_sism(punori)
        cc2_nses(pundest) = cc2_nses(punori)
        For s = 0 To cc2_nses(pundest) - 1
            For pm = 0 To pm2_nro - 1
                cc2_pspm(pundest, s, pm) = cc2_pspm(punori, s, pm)
            Next
            For pn = 0 To eo2_npas - 1
                cc2_pseo(pundest, s, pn) = cc2_pseo(punori, s, pn)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Appends nses empty sestetti to case pcas. New slots are written at positions counted from
    ''' the current cc2_nses(pcas), so the count may rise only after the loop; raising it first
    ''' would write past the new sestetti. Example: a case with 2 sestetti and nses = 3 gets
    ''' sestetti 2, 3 and 4 cleared and ends with 5.
    ''' </summary>
    Friend Sub cc3_aggiungi_sestetti(ByVal pcas As Integer, ByVal nses As Integer)
        For ps = 0 To nses - 1
            For pm = 0 To pm2_nro - 1
                cc2_pspm(pcas, cc2_nses(pcas) + ps, pm) = -1
            Next
            For pn = 0 To eo2_npas - 1
                cc2_pseo(pcas, cc2_nses(pcas) + ps, pn) = -1
            Next
        Next
        cc2_nses(pcas) += nses
    End Sub

    ''' <summary>
    ''' Removes sestetto pses of case pcas by shifting later sestetti down in ascending order,
    ''' passing the last position to cc3_azzera_sestetto, then lowering the count. Example: with 4
    ''' sestetti and pses = 0, sestetti 1 to 3 move to 0 to 2, and position 3 is cleared.
    ''' </summary>
    Friend Sub cc3_elimina_sestetto(ByVal pcas As Integer, ByVal pses As Integer)
        For s = pses To cc2_nses(pcas) - 2
            cc3_copia_sestetto(pcas, s + 1, s)
        Next
        cc3_azzera_sestetto(pcas, cc2_nses(pcas) - 1)
        cc2_nses(pcas) -= 1
    End Sub

    ''' <summary>
    ''' Copies both slot rows of one sestetto to another within the same case. Slots hold positions,
    ''' so both sestetti then refer to the same force entries.
    ''' </summary>
    Friend Sub cc3_copia_sestetto(ByVal pcas As Integer, ByVal punori As Integer, ByVal pundest As Integer)
        For pm = 0 To pm2_nro - 1
            cc2_pspm(pcas, pundest, pm) = cc2_pspm(pcas, punori, pm)
        Next
        For pn = 0 To eo2_npas - 1
            cc2_pseo(pcas, pundest, pn) = cc2_pseo(pcas, punori, pn)
        Next
    End Sub

    ''' <summary>
    ''' Total sestetti across all cases, which is one past the largest flat index
    ''' cc3_indice_sestetto_ can return; 0 when there are no cases.
    ''' </summary>
    Friend Function cc3_numero_sestetti_() As Integer
        Dim tns As Integer = 0
        For c = 0 To cc2_nro - 1
            tns += cc2_nses(c)
        Next
        Return tns
    End Function
    ''' <summary>
    ''' Counts cases whose type equals tc; 0 with no cases.
    ''' </summary>
    Friend Function cc3_numero_casi_tipo_(ByVal tc As TipoCaso) As Integer
        Dim nc As Integer = 0
        For c = 0 To cc2_nro - 1
            If cc2_tipo(c) = tc Then
                nc += 1
            End If
        Next
        Return nc
    End Function
    ''' <summary>
    ''' Counts cases whose seismic flag equals sism, so the counts for True and False add up to
    ''' cc2_nro.
    ''' </summary>
    Friend Function cc3_numero_casi_sism_(ByVal sism As Boolean) As Integer
        Dim nc As Integer = 0
        For c = 0 To cc2_nro - 1
            If cc2_sism(c) = sism Then
                nc += 1
            End If
        Next
        Return nc
    End Function
    ''' <summary>
    ''' Turns a case and sestetto position into one flat index by summing the sestetto counts of all
    ''' earlier cases and adding pses. Example: with counts 2, 3, 1, case 1 sestetto 2 gives 2 + 2 =
    ''' 4. pses is expected to be below cc2_nses(pcas) and is not checked.
    ''' </summary>
    Friend Function cc3_indice_sestetto_(ByVal pcas As Integer, ByVal pses As Integer) As Integer
        Dim ri As Integer = 0
        For c = 0 To pcas - 1
            ri += cc2_nses(c)
        Next
        ri += pses
        Return ri
    End Function
    ''' <summary>
    ''' Inverse of cc3_indice_sestetto_. It walks the cases keeping in ac the number of sestetti
    ''' before case c, and stops at the first case whose range ac to ac + cc2_nses(c) - 1 contains
    ''' ises. Example with counts 2, 3, 1 and ises = 4: case 0 covers 0-1, so ac becomes 2, and case
    ''' 1 covers 2-4, giving pcas = 1 and pses = 2. A negative ises, or one at or beyond the total
    ''' (6 here), leaves both outputs at -1. A case with no sestetti has an empty range and is
    ''' passed over.
    ''' </summary>
    Friend Sub cc3_sestetto_da_indice(ByVal ises As Integer, ByRef pcas As Integer, ByRef pses As Integer)
        pcas = -1
        pses = -1
        If ises < 0 Then Return
        Dim ac As Integer = 0
        For c = 0 To cc2_nro - 1
            If ac + cc2_nses(c) > ises Then
                pcas = c
                pses = ises - ac
                Return
            End If
            ac += cc2_nses(c)
        Next
    End Sub

#Region "Liste indici"
    ''' <summary>
    ''' Positions of all cases in order. With no cases the bounds become 0 To -1, which yields an
    ''' empty array rather than an error.
    ''' </summary>
    Friend Function cc3_lista_casi_() As Integer()
        Dim lc(0 To cc2_nro - 1) As Integer
        For c = 0 To cc2_nro - 1
            lc(c) = c
        Next
        Return lc
    End Function
    ''' <summary>
    ''' Positions, in ascending order, of cases whose type matches any of those passed; with no
    ''' types passed the result is empty. The list is sized for every case so adding never regrows
    ''' it.
    ''' </summary>
    Friend Function cc3_lista_casi_(ByVal ParamArray tc As TipoCaso()) As Integer()
        Dim lc As New List(Of Integer)(cc2_nro)
        For c = 0 To cc2_nro - 1
            If Array.IndexOf(tc, cc2_tipo(c)) >= 0 Then
                lc.Add(c)
            End If
        Next
        Return lc.ToArray
    End Function

#End Region

#Region "moltiplica_casi_per_coefficienti"
    ''' <summary>
    ''' Multiplies in place, by coe, all six force components of each entry reached through the
    ''' cc2_pspm slots of case pcas; entries reached only through cc2_pseo are not touched. The
    ''' change lands in the shared ss2 arrays, so any other case or sestetto whose slot points at
    ''' the same entry sees the scaled values as well.
    ''' </summary>
    Friend Sub cc3_moltiplica_caso(ByVal pcas As Integer, ByVal coe As Double)
        For s = 0 To cc2_nses(pcas) - 1
            For pm = 0 To pm2_nro - 1
                ' Like the accessors below, an empty slot (-1) is skipped, since it reads as zero
                ' force.
                If cc2_pspm(pcas, s, pm) < 0 Then Continue For
                ss2_Nx(cc2_pspm(pcas, s, pm)) *= coe
                ss2_Ny(cc2_pspm(pcas, s, pm)) *= coe
                ss2_Nz(cc2_pspm(pcas, s, pm)) *= coe
                ss2_Mx(cc2_pspm(pcas, s, pm)) *= coe
                ss2_My(cc2_pspm(pcas, s, pm)) *= coe
                ss2_Mz(cc2_pspm(pcas, s, pm)) *= coe
            Next
        Next
    End Sub
#End Region

#Region "solleciaztioni"
    'NOTA freq_rest e freq_seza sono escluse
    Friend Function cc3_soll_pm_Nx_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal ppm As Integer) As Double
        ' Pattern shared by the twelve getters ending in an underscore: the slot picks the entry
        ' of one ss2 array, cc2_pspm for pm versions and cc2_pseo for eo versions. The guard keeps
        ' -1 from being used as an array index.
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return 0
        Return ss2_Nx(cc2_pspm(pcas, pses, ppm))
    End Function

    Friend Sub cc3_soll_pm_Nx(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal ppm As Integer, ByVal v As Double)
        ' Pattern shared by the twelve setters: a value written to an empty slot is dropped
        ' without error because no force entry exists to hold it, so a later read still gives 0.
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return
        ss2_Nx(cc2_pspm(pcas, pses, ppm)) = v
    End Sub

    Friend Function cc3_soll_pm_Ny_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal ppm As Integer) As Double
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return 0
        Return ss2_Ny(cc2_pspm(pcas, pses, ppm))
    End Function

    Friend Sub cc3_soll_pm_Ny(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal ppm As Integer, ByVal v As Double)
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return
        ss2_Ny(cc2_pspm(pcas, pses, ppm)) = v
    End Sub

    Friend Function cc3_soll_pm_Nz_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal ppm As Integer) As Double
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return 0
        Return ss2_Nz(cc2_pspm(pcas, pses, ppm))
    End Function

    Friend Sub cc3_soll_pm_Nz(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal ppm As Integer, ByVal v As Double)
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return
        ss2_Nz(cc2_pspm(pcas, pses, ppm)) = v
    End Sub

    Friend Function cc3_soll_pm_Mx_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal ppm As Integer) As Double
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return 0
        Return ss2_Mx(cc2_pspm(pcas, pses, ppm))
    End Function

    Friend Sub cc3_soll_pm_Mx(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal ppm As Integer, ByVal v As Double)
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return
        ss2_Mx(cc2_pspm(pcas, pses, ppm)) = v
    End Sub

    Friend Function cc3_soll_pm_My_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal ppm As Integer) As Double
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return 0
        Return ss2_My(cc2_pspm(pcas, pses, ppm))
    End Function

    Friend Sub cc3_soll_pm_My(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal ppm As Integer, ByVal v As Double)
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return
        ss2_My(cc2_pspm(pcas, pses, ppm)) = v
    End Sub

    Friend Function cc3_soll_pm_Mz_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal ppm As Integer) As Double
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return 0
        Return ss2_Mz(cc2_pspm(pcas, pses, ppm))
    End Function

    Friend Sub cc3_soll_pm_Mz(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal ppm As Integer, ByVal v As Double)
        If cc2_pspm(pcas, pses, ppm) < 0 Then Return
        ss2_Mz(cc2_pspm(pcas, pses, ppm)) = v
    End Sub

    Friend Function cc3_soll_eo_Nx_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal peo As Integer) As Double
        ' The eo accessors mirror the pm ones, but their last index runs over eo2_npas entries
        ' instead of pm2_nro.
        If cc2_pseo(pcas, pses, peo) < 0 Then Return 0
        Return ss2_Nx(cc2_pseo(pcas, pses, peo))
    End Function

    Friend Sub cc3_soll_eo_Nx(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal peo As Integer, ByVal v As Double)
        If cc2_pseo(pcas, pses, peo) < 0 Then Return
        ss2_Nx(cc2_pseo(pcas, pses, peo)) = v
    End Sub

    Friend Function cc3_soll_eo_Ny_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal peo As Integer) As Double
        If cc2_pseo(pcas, pses, peo) < 0 Then Return 0
        Return ss2_Ny(cc2_pseo(pcas, pses, peo))
    End Function

    Friend Sub cc3_soll_eo_Ny(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal peo As Integer, ByVal v As Double)
        If cc2_pseo(pcas, pses, peo) < 0 Then Return
        ss2_Ny(cc2_pseo(pcas, pses, peo)) = v
    End Sub

    Friend Function cc3_soll_eo_Nz_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal peo As Integer) As Double
        If cc2_pseo(pcas, pses, peo) < 0 Then Return 0
        Return ss2_Nz(cc2_pseo(pcas, pses, peo))
    End Function

    Friend Sub cc3_soll_eo_Nz(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal peo As Integer, ByVal v As Double)
        If cc2_pseo(pcas, pses, peo) < 0 Then Return
        ss2_Nz(cc2_pseo(pcas, pses, peo)) = v
    End Sub

    Friend Function cc3_soll_eo_Mx_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal peo As Integer) As Double
        If cc2_pseo(pcas, pses, peo) < 0 Then Return 0
        Return ss2_Mx(cc2_pseo(pcas, pses, peo))
    End Function

    Friend Sub cc3_soll_eo_Mx(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal peo As Integer, ByVal v As Double)
        If cc2_pseo(pcas, pses, peo) < 0 Then Return
        ss2_Mx(cc2_pseo(pcas, pses, peo)) = v
    End Sub

    Friend Function cc3_soll_eo_My_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal peo As Integer) As Double
        If cc2_pseo(pcas, pses, peo) < 0 Then Return 0
        Return ss2_My(cc2_pseo(pcas, pses, peo))
    End Function

    Friend Sub cc3_soll_eo_My(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal peo As Integer, ByVal v As Double)
        If cc2_pseo(pcas, pses, peo) < 0 Then Return
        ss2_My(cc2_pseo(pcas, pses, peo)) = v
    End Sub

    Friend Function cc3_soll_eo_Mz_(ByVal pcas As Integer, ByVal pses As Integer, _
                                    ByVal peo As Integer) As Double
        If cc2_pseo(pcas, pses, peo) < 0 Then Return 0
        Return ss2_Mz(cc2_pseo(pcas, pses, peo))
    End Function

    Friend Sub cc3_soll_eo_Mz(ByVal pcas As Integer, ByVal pses As Integer, _
                              ByVal peo As Integer, ByVal v As Double)
        If cc2_pseo(pcas, pses, peo) < 0 Then Return
        ss2_Mz(cc2_pseo(pcas, pses, peo)) = v
    End Sub
#End Region

#Region "normativa"
    ''' <summary>
    ''' Decides whether case pcas enters verification tver. Only the NTC08 setting is handled; any
    ''' other norm, any unlisted verification type, and any branch that ends without its own Return
    ''' fall through to False. Within NTC08 the result depends on the case type, the analysis kind
    ''' no2_n08_meta, the approach no2_n08_appr, and for some branches one of two global pile flags
    ''' that switch SLU or SLE checks.
    ''' </summary>
    Friend Function cc3_ver_adatto_(ByVal pcas As Integer, _
                                    ByVal tver As TipoVerificaPalo) As Boolean
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                '3.6.3.1.1 - combinazioni di carico SLU
                '3.6.3.1.1.0 GEO capacita portante
                If tver = TipoVerificaPalo.GeoCapacitaPortante Then
                    ' SLU cases take part under either approach when the analysis includes SLU,
                    ' SLU_GEO cases only under Approccio1, and with SoloSLEaiSoliPali both are
                    ' excluded. Every other case type gives False.
                    Select Case cc2_tipo(pcas)
                        Case TipoCaso.SLU
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali
                                    Select Case no2_n08_appr
                                        Case ApproccioNTC08.Approccio1, _
                                                ApproccioNTC08.Approccio2
                                            Return True
                                    End Select
                                Case TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Return False
                            End Select
                        Case TipoCaso.SLU_GEO
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali
                                    If no2_n08_appr = ApproccioNTC08.Approccio1 Then
                                        Return True
                                    End If
                                Case TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Return False
                            End Select
                    End Select
                    '3.6.3.1.1.0 GEO cedimenti verticali
                ElseIf tver = TipoVerificaPalo.GeoCedimentoVerticale Then
                    ' Ultimate cases follow the SLU flag from the global pile parameters, Rara
                    ' cases follow the SLE flag, and Quasi_Permamente cases are accepted; here
                    ' both analysis kinds are accepted.
                    Select Case cc2_tipo(pcas)
                        Case TipoCaso.SLU
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Select Case no2_n08_appr
                                        Case ApproccioNTC08.Approccio1, _
                                                ApproccioNTC08.Approccio2
                                            ' Example: an SLU case under Approccio2 with the SLU
                                            ' flag off gives False here, although the capacity
                                            ' check above would give True for the same case.
                                            Return g_dp.ParGlo(NumParGlo.CaratteristichegeneraliPali).ParBoolean(ParGloPali.Palificate_EseguiVerificheArmondineSLU)
                                    End Select
                            End Select
                        Case TipoCaso.SLU_GEO
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    If no2_n08_appr = ApproccioNTC08.Approccio1 Then
                                        Return g_dp.ParGlo(NumParGlo.CaratteristichegeneraliPali).ParBoolean(ParGloPali.Palificate_EseguiVerificheArmondineSLU)
                                    End If
                            End Select
                        Case TipoCaso.Rara
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Return g_dp.ParGlo(NumParGlo.CaratteristichegeneraliPali).ParBoolean(ParGloPali.Palificate_EseguiVerificheArmondineSLE)
                            End Select
                        Case TipoCaso.Quasi_Permamente
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Return True
                            End Select
                    End Select
                    '3.6.3.1.2 - combinazioni di carico SLE
                    '3.6.3.1.2.0 GEO resistenza trasversale
                ElseIf tver = TipoVerificaPalo.GeoResistenzaTrasversale Then
                    ' Same rules as the capacity check: SLU under either approach, SLU_GEO only
                    ' under Approccio1, and nothing when the analysis is SLE only.
                    Select Case cc2_tipo(pcas)
                        Case TipoCaso.SLU
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali
                                    Select Case no2_n08_appr
                                        Case ApproccioNTC08.Approccio1, _
                                                ApproccioNTC08.Approccio2
                                            Return True
                                    End Select
                                Case TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Return False
                            End Select
                        Case TipoCaso.SLU_GEO
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali
                                    If no2_n08_appr = ApproccioNTC08.Approccio1 Then
                                        Return True
                                    End If
                                Case TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Return False
                            End Select
                    End Select
                    '3.6.2 stati limite ultimi raggiungimento della resistenza strutturale
                    '3.6.3.1.1.4.5 resistenza spostamento orizzontale
                ElseIf tver = TipoVerificaPalo.StrSpostamentoOrizzontale Then
                    ' Repeats the vertical settlement rules exactly, flags included.
                    Select Case cc2_tipo(pcas)
                        Case TipoCaso.SLU
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Select Case no2_n08_appr
                                        Case ApproccioNTC08.Approccio1, _
                                                ApproccioNTC08.Approccio2
                                            Return g_dp.ParGlo(NumParGlo.CaratteristichegeneraliPali).ParBoolean(ParGloPali.Palificate_EseguiVerificheArmondineSLU)
                                    End Select
                            End Select
                        Case TipoCaso.SLU_GEO
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    If no2_n08_appr = ApproccioNTC08.Approccio1 Then
                                        Return g_dp.ParGlo(NumParGlo.CaratteristichegeneraliPali).ParBoolean(ParGloPali.Palificate_EseguiVerificheArmondineSLU)
                                    End If
                            End Select
                        Case TipoCaso.Rara
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Return g_dp.ParGlo(NumParGlo.CaratteristichegeneraliPali).ParBoolean(ParGloPali.Palificate_EseguiVerificheArmondineSLE)
                            End Select
                        Case TipoCaso.Quasi_Permamente
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Return True
                            End Select
                    End Select
                    '3.6.3.1.1.1 - carico critico (armatura e carpenteria) e carico critico terzo
                ElseIf tver = TipoVerificaPalo.StrCaricoCritico Then
                    ' Unlike the capacity check, ultimate cases are accepted under both analysis
                    ' kinds: SLU with either approach, SLU_GEO only with Approccio1. No other case
                    ' type gets True in this branch.
                    Select Case cc2_tipo(pcas)
                        Case TipoCaso.SLU
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Select Case no2_n08_appr
                                        Case ApproccioNTC08.Approccio1, _
                                                ApproccioNTC08.Approccio2
                                            Return True
                                    End Select
                            End Select
                        Case TipoCaso.SLU_GEO
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    If no2_n08_appr = ApproccioNTC08.Approccio1 Then
                                        Return True
                                    End If
                            End Select
                    End Select
                    '3.6.3.1.1.4 resistenza elementi strutturali con armatura - SLU
                ElseIf tver = TipoVerificaPalo.CaSluNor OrElse _
                        tver = TipoVerificaPalo.CaSluMom OrElse _
                        tver = TipoVerificaPalo.CaSluTag OrElse _
                        tver = TipoVerificaPalo.AccSluElasTens OrElse _
                        tver = TipoVerificaPalo.AccSluPlasNor OrElse _
                        tver = TipoVerificaPalo.AccSluPlasMom OrElse _
                        tver = TipoVerificaPalo.AccSluPlasTag Then
                    ' These seven verification types share the critical load rules just above.
                    Select Case cc2_tipo(pcas)
                        Case TipoCaso.SLU
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    Select Case no2_n08_appr
                                        Case ApproccioNTC08.Approccio1, _
                                                ApproccioNTC08.Approccio2
                                            Return True
                                    End Select
                            End Select
                        Case TipoCaso.SLU_GEO
                            Select Case no2_n08_meta
                                Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                        TipoAnalisiNTC08.SoloSLEaiSoliPali
                                    If no2_n08_appr = ApproccioNTC08.Approccio1 Then
                                        Return True
                                    End If
                            End Select
                    End Select
                    '3.6.3.1.2.2 verifiche alle tensioni - stato limite di esercizio (cls e acciaio)
                ElseIf tver = TipoVerificaPalo.CaSleTensioneLimCls Then
                    ' From here on the analysis kind is tested before the case type. Concrete
                    ' stress accepts Rara and Quasi_Permamente cases.
                    Select Case no2_n08_meta
                        Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                TipoAnalisiNTC08.SoloSLEaiSoliPali
                            Select Case cc2_tipo(pcas)
                                Case TipoCaso.Rara, _
                                        TipoCaso.Quasi_Permamente
                                    Return True
                            End Select
                    End Select
                ElseIf tver = TipoVerificaPalo.CaSleTensioneLimAcciaio Then
                    ' Steel stress accepts Rara cases only.
                    Select Case no2_n08_meta
                        Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                TipoAnalisiNTC08.SoloSLEaiSoliPali
                            Select Case cc2_tipo(pcas)
                                Case TipoCaso.Rara
                                    Return True
                            End Select
                    End Select
                    '3.6.3.1.2.3 verifiche di fessurazione - stato limite di esercizio
                ElseIf tver = TipoVerificaPalo.CaSleFessure Then
                    ' Crack checks accept Frequente and Quasi_Permamente cases; this is the only
                    ' branch where Frequente returns True.
                    Select Case no2_n08_meta
                        Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                TipoAnalisiNTC08.SoloSLEaiSoliPali
                            Select Case cc2_tipo(pcas)
                                Case TipoCaso.Frequente, _
                                        TipoCaso.Quasi_Permamente
                                    Return True
                            End Select
                    End Select
                    '3.2.5.4 verifiche dettaglio armatura longitudinale
                ElseIf tver = TipoVerificaPalo.CaArmLongMin Then
                    ' Accepts only SLU cases flagged as seismic; SLU_GEO cases are excluded even
                    ' when seismic, and this is the only branch that reads cc2_sism.
                    Select Case no2_n08_meta
                        Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, _
                                TipoAnalisiNTC08.SoloSLEaiSoliPali
                            Select Case cc2_tipo(pcas)
                                Case TipoCaso.SLU
                                    If cc2_sism(pcas) Then
                                        Return True
                                    End If
                            End Select
                    End Select
                End If
        End Select
        ' Common exit for every unmatched path, norms other than NTC08 included.
        Return False
    End Function
    ''' <summary>
    ''' Looks up the type of case pcas and defers to the TipoCaso overload.
    ''' </summary>
    Friend Function cc3_por_usafsazioni_(ByVal pcas As Integer) As Boolean
        Return cc3_por_usafsazioni_(cc2_tipo(pcas))
    End Function
    ''' <summary>
    ''' CType converts between enums by underlying value, so the answer relies on TipoCasoId values
    ''' matching the TipoCaso ones numerically.
    ''' </summary>
    Friend Function cc3_por_usafsazioni_(ByVal jcas As TipoCasoId) As Boolean
        Return cc3_por_usafsazioni_(CType(jcas, TipoCaso))
    End Function
    ''' <summary>
    ''' Under NTC08, SLU cases give True under Approccio1 and Approccio2, while SLU_GEO cases give
    ''' True only under Approccio2. That is the opposite of the Approccio1-only rule cc3_ver_adatto_
    ''' applies to SLU_GEO. Every other type, approach or norm gives False.
    ''' </summary>
    Friend Function cc3_por_usafsazioni_(ByVal tcas As TipoCaso) As Boolean
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                '3.6.3.1.1 - combinazioni di carico SLU
                Select Case tcas
                    Case TipoCaso.SLU
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                Return True
                            Case ApproccioNTC08.Approccio2
                                Return True
                        End Select
                    Case TipoCaso.SLU_GEO
                        Select Case no2_n08_appr
                            Case ApproccioNTC08.Approccio1
                                Return False
                            Case ApproccioNTC08.Approccio2
                                Return True
                        End Select
                End Select
        End Select
        Return False
    End Function
#End Region

End Class
