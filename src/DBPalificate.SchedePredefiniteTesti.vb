' Holds the default preference values and the input-sheet indices chosen for each pile and soil
' category, and turns a verification type into display texts and measurement data. The preference
' routines write directly to class fields shared with the rest of the partial class: one set of
' routines clears three groups of settings, and the other loads fixed starting values. Each
' sheet-index family (ra, tr, ks) keeps fifteen fields, one for each of five pile categories times
' three soil groupings. The _imp routines write these fields, the tr and ks lookups read them
' back, and the _utilizzata_ scans report whether a given index is still referenced anywhere. The
' text and unit routines are plain switches over TipoVerificaPalo that fall back to an empty or
' neutral value.
Imports OmniaIS.Geo
Imports OmniaIS.UI
Imports OmniaIS
Imports System.Data.OleDb

Partial Friend Class DBPalificate



#Region "Stringhe di risorse per il database"
#End Region

#Region "Proprietà del database comune ai vari oggetti"

#Region "-Proprietà Preferenze"
    ''' <summary>
    ''' Clears the liquefaction group: both numeric fields become 0 and both CRR flags become False.
    ''' Against vv3_predef_liquefazione, only vv2_liq_zmax and vv2_liq_1_crr_spt end up different,
    ''' so whichever routine runs last fully decides the group's state.
    ''' </summary>
    Friend Sub vv3_azzera_liquefazione()
        ' The method field is 0 after both the clear routine and the default routine, so neither
        ' of them selects a non-zero method value.
        vv2_liq_mcal = 0
        vv2_liq_zmax = 0
        vv2_liq_1_crr_spt = False
        vv2_liq_1_crr_cpt = False
    End Sub
    ''' <summary>
    ''' Resets the critical-load group: the method goes to MCalCaricoCritico.Nessuno and
    ''' vv2_ccr_fspk goes to 0. The default routine differs only in writing 10 to vv2_ccr_fspk.
    ''' </summary>
    Friend Sub vv3_azzera_caricocritico()
        vv2_ccr_mcal = MCalCaricoCritico.Nessuno
        vv2_ccr_fspk = 0
    End Sub
    ''' <summary>
    ''' Zeroes all four fields of the group. Code reading vv2_ici_1_fri1_delta or vv2_ici_ndmom
    ''' after this call sees 0, whereas vv3_predef_intcinematica leaves them at 1 and 3.
    ''' </summary>
    Friend Sub vv3_azzera_intcinematica()
        vv2_ici_mcal = 0
        vv2_ici_1_fri = 0
        vv2_ici_1_fri1_delta = 0
        vv2_ici_ndmom = 0
    End Sub
    ''' <summary>
    ''' Loads starting values for the liquefaction group: the method stays 0, vv2_liq_zmax becomes
    ''' 2000, and the SPT-based CRR flag is switched on.
    ''' </summary>
    Friend Sub vv3_predef_liquefazione()
        vv2_liq_mcal = 0
        vv2_liq_zmax = 2000
        ' Exactly one of the two CRR flags is True after this routine, whereas the clear routine
        ' leaves both of them False.
        vv2_liq_1_crr_spt = True
        vv2_liq_1_crr_cpt = False
    End Sub
    ''' <summary>
    ''' Keeps the method at Nessuno, as the clear routine does, and sets vv2_ccr_fspk to 10 instead
    ''' of 0.
    ''' </summary>
    Friend Sub vv3_predef_caricocritico()
        vv2_ccr_mcal = MCalCaricoCritico.Nessuno
        vv2_ccr_fspk = 10
    End Sub
    ''' <summary>
    ''' Defaults for the group: both method-like fields stay 0, vv2_ici_1_fri1_delta becomes 1 and
    ''' vv2_ici_ndmom becomes 3.
    ''' </summary>
    Friend Sub vv3_predef_intcinematica()
        vv2_ici_mcal = 0
        vv2_ici_1_fri = 0
        vv2_ici_1_fri1_delta = 1
        vv2_ici_ndmom = 3
    End Sub

#End Region

#Region "-Schede di input dati"
    ''' <summary>
    ''' Stores the sheet index psch in the ra field that matches the pile/soil pair. psch is not
    ''' validated, and several pairs may hold the same index. A pair that has no slot leaves every
    ''' field unchanged and raises no error.
    ''' </summary>
    Friend Sub sd3_scheda_ra_imp(ByVal cp As CategoriaPalo, ByVal ct As CategoriaTerreno, ByVal psch As Integer)
        ' Outer switch on the pile category, covering five categories. Any other CategoriaPalo
        ' value falls through both Selects, so nothing is written.
        Select Case cp
            Case CategoriaPalo.Infisso
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_ra_inf_nco = psch
                    ' Coesivo and TerrenoOrganico share one slot, so storing one overwrites the
                    ' other. For example, imp(Infisso, Coesivo, 4) followed by imp(Infisso,
                    ' TerrenoOrganico, 7) leaves sd2_ra_inf_coe at 7.
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_ra_inf_coe = psch
                    ' Roccia has its own slot. Any soil category not listed here matches no Case,
                    ' and the call does nothing.
                    Case CategoriaTerreno.Roccia
                        sd2_ra_inf_roc = psch
                End Select
            Case CategoriaPalo.Trivellato
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_ra_tri_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_ra_tri_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_ra_tri_roc = psch
                End Select
            Case CategoriaPalo.ElicaContinua
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_ra_eli_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_ra_eli_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_ra_eli_roc = psch
                End Select
            Case CategoriaPalo.MicroPalo
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_ra_mic_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_ra_mic_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_ra_mic_roc = psch
                End Select
            Case CategoriaPalo.Avvitato
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_ra_avv_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_ra_avv_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_ra_avv_roc = psch
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Reports whether index isch is held by any of the fifteen ra slots. It checks the pile
    ''' categories in the order infisso, trivellato, elica, micro, avvitato and returns on the first
    ''' match. Slots are compared by value, so an isch equal to a value still sitting in unassigned
    ''' slots also counts as used.
    ''' </summary>
    Friend Function sd3_scheda_ra_utilizzata_(ByVal isch As Integer) As Boolean
        If sd2_ra_inf_nco = isch Then Return True
        If sd2_ra_inf_coe = isch Then Return True
        If sd2_ra_inf_roc = isch Then Return True
        If sd2_ra_tri_nco = isch Then Return True
        If sd2_ra_tri_coe = isch Then Return True
        If sd2_ra_tri_roc = isch Then Return True
        If sd2_ra_eli_nco = isch Then Return True
        If sd2_ra_eli_coe = isch Then Return True
        If sd2_ra_eli_roc = isch Then Return True
        If sd2_ra_mic_nco = isch Then Return True
        If sd2_ra_mic_coe = isch Then Return True
        If sd2_ra_mic_roc = isch Then Return True
        If sd2_ra_avv_nco = isch Then Return True
        If sd2_ra_avv_coe = isch Then Return True
        If sd2_ra_avv_roc = isch Then Return True
        ' Reached only when none of the fifteen ra slots equals isch.
        Return False
    End Function
    ''' <summary>
    ''' Returns the tr sheet index for a pile/soil pair, using the same grouping as
    ''' sd3_scheda_tr_imp. Because Coesivo and TerrenoOrganico read the same field, they always
    ''' return the same index.
    ''' </summary>
    Friend Function sd3_scheda_tr_(ByVal cp As CategoriaPalo, ByVal ct As CategoriaTerreno) As Integer
        Select Case cp
            Case CategoriaPalo.Infisso
                ' A soil category with no slot leaves the inner Select and then the outer one, and
                ' ends at the final Return 0 below.
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        Return sd2_tr_inf_nco
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        Return sd2_tr_inf_coe
                    Case CategoriaTerreno.Roccia
                        Return sd2_tr_inf_roc
                End Select
            Case CategoriaPalo.Trivellato
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        Return sd2_tr_tri_nco
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        Return sd2_tr_tri_coe
                    Case CategoriaTerreno.Roccia
                        Return sd2_tr_tri_roc
                End Select
            Case CategoriaPalo.ElicaContinua
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        Return sd2_tr_eli_nco
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        Return sd2_tr_eli_coe
                    Case CategoriaTerreno.Roccia
                        Return sd2_tr_eli_roc
                End Select
            Case CategoriaPalo.MicroPalo
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        Return sd2_tr_mic_nco
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        Return sd2_tr_mic_coe
                    Case CategoriaTerreno.Roccia
                        Return sd2_tr_mic_roc
                End Select
            Case CategoriaPalo.Avvitato
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        Return sd2_tr_avv_nco
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        Return sd2_tr_avv_coe
                    Case CategoriaTerreno.Roccia
                        Return sd2_tr_avv_roc
                End Select
        End Select
        ' Fallback for pile or soil categories that have no slot. A caller cannot tell this 0 from
        ' a slot that actually holds 0.
        Return 0
    End Function
    ''' <summary>
    ''' Setter that mirrors sd3_scheda_tr_, writing psch into the same field the getter reads. For
    ''' example, imp(Trivellato, Roccia, 5) makes sd3_scheda_tr_(Trivellato, Roccia) return 5 until
    ''' that slot is written again.
    ''' </summary>
    Friend Sub sd3_scheda_tr_imp(ByVal cp As CategoriaPalo, ByVal ct As CategoriaTerreno, ByVal psch As Integer)
        Select Case cp
            Case CategoriaPalo.Infisso
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_tr_inf_nco = psch
                    ' Shared slot: a later call with TerrenoOrganico replaces an index stored for
                    ' Coesivo on the same pile category, and the reverse is also true.
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_tr_inf_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_tr_inf_roc = psch
                End Select
            Case CategoriaPalo.Trivellato
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_tr_tri_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_tr_tri_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_tr_tri_roc = psch
                End Select
            Case CategoriaPalo.ElicaContinua
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_tr_eli_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_tr_eli_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_tr_eli_roc = psch
                End Select
            Case CategoriaPalo.MicroPalo
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_tr_mic_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_tr_mic_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_tr_mic_roc = psch
                End Select
            Case CategoriaPalo.Avvitato
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_tr_avv_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_tr_avv_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_tr_avv_roc = psch
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Same first-match scan as the ra version, run over the fifteen tr slots. It returns True as
    ''' soon as any pile/soil pair points at isch.
    ''' </summary>
    Friend Function sd3_scheda_tr_utilizzata_(ByVal isch As Integer) As Boolean
        If sd2_tr_inf_nco = isch Then Return True
        If sd2_tr_inf_coe = isch Then Return True
        If sd2_tr_inf_roc = isch Then Return True
        If sd2_tr_tri_nco = isch Then Return True
        If sd2_tr_tri_coe = isch Then Return True
        If sd2_tr_tri_roc = isch Then Return True
        If sd2_tr_eli_nco = isch Then Return True
        If sd2_tr_eli_coe = isch Then Return True
        If sd2_tr_eli_roc = isch Then Return True
        If sd2_tr_mic_nco = isch Then Return True
        If sd2_tr_mic_coe = isch Then Return True
        If sd2_tr_mic_roc = isch Then Return True
        If sd2_tr_avv_nco = isch Then Return True
        If sd2_tr_avv_coe = isch Then Return True
        If sd2_tr_avv_roc = isch Then Return True
        ' No tr slot holds isch.
        Return False
    End Function
    ''' <summary>
    ''' Returns the ks sheet index for a pile/soil pair, with the same layout and grouping as the tr
    ''' lookup. For example, after imp(MicroPalo, Coesivo, 3), asking for MicroPalo with
    ''' TerrenoOrganico also returns 3.
    ''' </summary>
    Friend Function sd3_scheda_ks_(ByVal cp As CategoriaPalo, ByVal ct As CategoriaTerreno) As Integer
        Select Case cp
            Case CategoriaPalo.Infisso
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        Return sd2_ks_inf_nco
                    ' Both cohesive and organic soils read sd2_ks_*_coe, which is consistent with
                    ' the setter writing to one shared slot.
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        Return sd2_ks_inf_coe
                    Case CategoriaTerreno.Roccia
                        Return sd2_ks_inf_roc
                End Select
            Case CategoriaPalo.Trivellato
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        Return sd2_ks_tri_nco
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        Return sd2_ks_tri_coe
                    Case CategoriaTerreno.Roccia
                        Return sd2_ks_tri_roc
                End Select
            Case CategoriaPalo.ElicaContinua
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        Return sd2_ks_eli_nco
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        Return sd2_ks_eli_coe
                    Case CategoriaTerreno.Roccia
                        Return sd2_ks_eli_roc
                End Select
            Case CategoriaPalo.MicroPalo
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        Return sd2_ks_mic_nco
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        Return sd2_ks_mic_coe
                    Case CategoriaTerreno.Roccia
                        Return sd2_ks_mic_roc
                End Select
            Case CategoriaPalo.Avvitato
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        Return sd2_ks_avv_nco
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        Return sd2_ks_avv_coe
                    Case CategoriaTerreno.Roccia
                        Return sd2_ks_avv_roc
                End Select
        End Select
        ' Fallback for unmatched categories, and it is indistinguishable from a stored 0.
        Return 0
    End Function
    ''' <summary>
    ''' Setter for the ks slots, matching sd3_scheda_ks_ field for field. Unlisted categories are
    ''' ignored silently.
    ''' </summary>
    Friend Sub sd3_scheda_ks_imp(ByVal cp As CategoriaPalo, ByVal ct As CategoriaTerreno, ByVal psch As Integer)
        Select Case cp
            Case CategoriaPalo.Infisso
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_ks_inf_nco = psch
                    ' The organic-soil case writes the same field as the cohesive case, so the
                    ' last call for either of them wins.
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_ks_inf_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_ks_inf_roc = psch
                End Select
            Case CategoriaPalo.Trivellato
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_ks_tri_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_ks_tri_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_ks_tri_roc = psch
                End Select
            Case CategoriaPalo.ElicaContinua
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_ks_eli_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_ks_eli_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_ks_eli_roc = psch
                End Select
            Case CategoriaPalo.MicroPalo
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_ks_mic_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_ks_mic_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_ks_mic_roc = psch
                End Select
            Case CategoriaPalo.Avvitato
                Select Case ct
                    Case CategoriaTerreno.NonCoesivo
                        sd2_ks_avv_nco = psch
                    Case CategoriaTerreno.Coesivo, CategoriaTerreno.TerrenoOrganico
                        sd2_ks_avv_coe = psch
                    Case CategoriaTerreno.Roccia
                        sd2_ks_avv_roc = psch
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Scans the fifteen ks slots for isch and stops at the first match. Duplicate indices across
    ''' pairs are fine here, because a single hit is enough.
    ''' </summary>
    Friend Function sd3_scheda_ks_utilizzata_(ByVal isch As Integer) As Boolean
        If sd2_ks_inf_nco = isch Then Return True
        If sd2_ks_inf_coe = isch Then Return True
        If sd2_ks_inf_roc = isch Then Return True
        If sd2_ks_tri_nco = isch Then Return True
        If sd2_ks_tri_coe = isch Then Return True
        If sd2_ks_tri_roc = isch Then Return True
        If sd2_ks_eli_nco = isch Then Return True
        If sd2_ks_eli_coe = isch Then Return True
        If sd2_ks_eli_roc = isch Then Return True
        If sd2_ks_mic_nco = isch Then Return True
        If sd2_ks_mic_coe = isch Then Return True
        If sd2_ks_mic_roc = isch Then Return True
        If sd2_ks_avv_nco = isch Then Return True
        If sd2_ks_avv_coe = isch Then Return True
        If sd2_ks_avv_roc = isch Then Return True
        ' No ks slot holds isch.
        Return False
    End Function

#End Region

#End Region

#Region "Funzioni preparazione stringhe e misure delle verifiche"

#Region "-Funzioni di preparazione stringhe"
    ''' <summary>
    ''' Restituisce la stringa estesa del tipo di verifica
    ''' </summary>
    Friend Function no3_testo_esteso_tipo_(ByVal tvp As TipoVerificaPalo) As String
        ' Maps seventeen verification types to long labels. Types whose enum names begin with Ca
        ' get the prefix "C.A.:", those beginning with Acc get "Acciaio:", and the geotechnical
        ' and structural ones have no prefix.
        Select Case tvp
            Case TipoVerificaPalo.GeoCapacitaPortante
                Return "Capacità portante"
            Case TipoVerificaPalo.GeoCedimentoVerticale
                Return "Cedimento"
            Case TipoVerificaPalo.GeoResistenzaTrasversale
                Return "Resistenza trasversale"
            Case TipoVerificaPalo.StrSpostamentoOrizzontale
                Return "Spostamento orizzontale"
            Case TipoVerificaPalo.StrCaricoCritico
                Return "Carico critico"
            Case TipoVerificaPalo.CaSluNor
                Return "C.A.: sforzo normale"
            Case TipoVerificaPalo.CaSluTag
                Return "C.A.: taglio"
            Case TipoVerificaPalo.CaSluMom
                Return "C.A.: pressoflessione"
            Case TipoVerificaPalo.CaSleTensioneLimCls
                Return "C.A.: Tens. limite cls"
            Case TipoVerificaPalo.CaSleTensioneLimAcciaio
                Return "C.A.: Tens. limite acciaio"
            Case TipoVerificaPalo.CaSleFessure
                Return "C.A.: apertura fessure"
            Case TipoVerificaPalo.CaArmLongMin
                Return "C.A.: % arm. longitudinale"
            Case TipoVerificaPalo.CaArmTrasMin
                Return "C.A.: area arm. trasversale"
            Case TipoVerificaPalo.AccSluElasTens
                Return "Acciaio: tensione ideale"
            Case TipoVerificaPalo.AccSluPlasNor
                Return "Acciaio: sforzo normale"
            Case TipoVerificaPalo.AccSluPlasTag
                Return "Acciaio: taglio"
            Case TipoVerificaPalo.AccSluPlasMom
                Return "Acciaio: pressoflessione"
        End Select
        ' A TipoVerificaPalo missing from the list yields an empty string, so a caller that
        ' concatenates the result gets no label rather than an error.
        Return String.Empty
    End Function
    ''' <summary>
    ''' Restituisce la stringa ristretta del tipo di verifica
    ''' </summary>
    Friend Function no3_testo_ristretto_tipo_(ByVal tvp As TipoVerificaPalo) As String
        ' Short labels for the same seventeen cases, using the prefixes "C.A.:" and "Acc.:". This
        ' switch and no3_testo_esteso_tipo_ should gain a new type together so that the long and
        ' short texts stay paired.
        Select Case tvp
            Case TipoVerificaPalo.GeoCapacitaPortante
                Return "C.Port."
            Case TipoVerificaPalo.GeoCedimentoVerticale
                Return "Cedim."
            Case TipoVerificaPalo.GeoResistenzaTrasversale
                Return "R.Tras."
            Case TipoVerificaPalo.StrSpostamentoOrizzontale
                Return "Sp.Ori."
            Case TipoVerificaPalo.StrCaricoCritico
                Return "C.Crit."
            Case TipoVerificaPalo.CaSluNor
                Return "C.A.:N"
            Case TipoVerificaPalo.CaSluTag
                Return "C.A.:V"
            Case TipoVerificaPalo.CaSluMom
                Return "C.A.:M"
            Case TipoVerificaPalo.CaSleTensioneLimCls
                Return "C.A.:t.cls."
            Case TipoVerificaPalo.CaSleTensioneLimAcciaio
                Return "C.A.:t.acc."
            Case TipoVerificaPalo.CaSleFessure
                Return "C.A.:fes."
            Case TipoVerificaPalo.CaArmLongMin
                Return "C.A.:% a.lon."
            Case TipoVerificaPalo.CaArmTrasMin
                Return "C.A.:A a.tra."
            Case TipoVerificaPalo.AccSluElasTens
                Return "Acc.:sig.id."
            Case TipoVerificaPalo.AccSluPlasNor
                Return "Acc.:N"
            Case TipoVerificaPalo.AccSluPlasTag
                Return "Acc.:T"
            Case TipoVerificaPalo.AccSluPlasMom
                Return "Acc.:M"
        End Select
        ' Empty fallback, matching the long-label function.
        Return String.Empty
    End Function
    ''' <summary>
    ''' Restituisce la sigla dei valori
    ''' </summary>
    Friend Function no3_sigla_valori_(ByVal tvp As TipoVerificaPalo) As String
        ' Symbol that labels each type's values. It is not unique: three types return "sigma", and
        ' "N" and "M" each appear twice, so the symbol cannot be used to recover the verification
        ' type.
        Select Case tvp
            Case TipoVerificaPalo.GeoCapacitaPortante
                Return "Qt"
            Case TipoVerificaPalo.GeoCedimentoVerticale
                Return "Ced."
            Case TipoVerificaPalo.GeoResistenzaTrasversale
                Return "Rtr"
            Case TipoVerificaPalo.StrSpostamentoOrizzontale
                Return "Sor"
            Case TipoVerificaPalo.StrCaricoCritico
                Return "Ccr"
            Case TipoVerificaPalo.CaSluNor
                Return "N"
            Case TipoVerificaPalo.CaSluTag
                Return "V"
            Case TipoVerificaPalo.CaSluMom
                Return "M"
            Case TipoVerificaPalo.CaSleTensioneLimCls
                Return "sigma"
            Case TipoVerificaPalo.CaSleTensioneLimAcciaio
                Return "sigma"
            Case TipoVerificaPalo.CaSleFessure
                Return "W"
            Case TipoVerificaPalo.CaArmLongMin
                Return "%"
            Case TipoVerificaPalo.CaArmTrasMin
                Return "A"
            Case TipoVerificaPalo.AccSluElasTens
                Return "sigma"
            Case TipoVerificaPalo.AccSluPlasNor
                Return "N"
            Case TipoVerificaPalo.AccSluPlasTag
                Return "T"
            Case TipoVerificaPalo.AccSluPlasMom
                Return "M"
        End Select
        ' Empty fallback for unlisted types.
        Return String.Empty
    End Function
    ''' <summary>
    ''' Restituisce umis
    ''' </summary>
    Friend Function no3_umis_valori_(ByVal tvp As TipoVerificaPalo) As UMisGrandezza
        ' Returns the physical quantity of each type's values. Capacity, transverse resistance,
        ' critical load, normal force and shear are forces; the two bending checks use Coppia; the
        ' three stress checks use Pressione; settlement, horizontal displacement and crack width
        ' use Lunghezza; the transverse reinforcement area uses Superficie.
        Select Case tvp
            Case TipoVerificaPalo.GeoCapacitaPortante
                Return UMisGrandezza.Forza
            Case TipoVerificaPalo.GeoCedimentoVerticale
                Return UMisGrandezza.Lunghezza
            Case TipoVerificaPalo.GeoResistenzaTrasversale
                Return UMisGrandezza.Forza
            Case TipoVerificaPalo.StrSpostamentoOrizzontale
                Return UMisGrandezza.Lunghezza
            Case TipoVerificaPalo.StrCaricoCritico
                Return UMisGrandezza.Forza
            Case TipoVerificaPalo.CaSluNor
                Return UMisGrandezza.Forza
            Case TipoVerificaPalo.CaSluTag
                Return UMisGrandezza.Forza
            Case TipoVerificaPalo.CaSluMom
                Return UMisGrandezza.Coppia
            Case TipoVerificaPalo.CaSleTensioneLimCls
                Return UMisGrandezza.Pressione
            Case TipoVerificaPalo.CaSleTensioneLimAcciaio
                Return UMisGrandezza.Pressione
            Case TipoVerificaPalo.CaSleFessure
                Return UMisGrandezza.Lunghezza
            Case TipoVerificaPalo.CaArmLongMin
                ' The percentage check returns Nessuna, which is the same value as the fallback
                ' below, so Nessuna cannot be used to detect an unknown type.
                Return UMisGrandezza.Nessuna
            Case TipoVerificaPalo.CaArmTrasMin
                Return UMisGrandezza.Superficie
            Case TipoVerificaPalo.AccSluElasTens
                Return UMisGrandezza.Pressione
            Case TipoVerificaPalo.AccSluPlasNor
                Return UMisGrandezza.Forza
            Case TipoVerificaPalo.AccSluPlasTag
                Return UMisGrandezza.Forza
            Case TipoVerificaPalo.AccSluPlasMom
                Return UMisGrandezza.Coppia
        End Select
        ' Neutral fallback for types with no case.
        Return UMisGrandezza.Nessuna
    End Function
    ''' <summary>
    ''' Restituisce umisind
    ''' </summary>
    Friend Function no3_umisind_valori_(ByVal tvp As TipoVerificaPalo) As Integer
        ' Returns 2 for exactly the three types that no3_umis_valori_ maps to Lunghezza
        ' (settlement, horizontal displacement and crack opening) and 0 for every other type. If a
        ' length-valued type is added, both functions need to change together.
        Select Case tvp
            Case TipoVerificaPalo.GeoCapacitaPortante
                Return 0
            Case TipoVerificaPalo.GeoCedimentoVerticale
                Return 2
            Case TipoVerificaPalo.GeoResistenzaTrasversale
                Return 0
            Case TipoVerificaPalo.StrSpostamentoOrizzontale
                Return 2
            Case TipoVerificaPalo.StrCaricoCritico
                Return 0
            Case TipoVerificaPalo.CaSluNor
                Return 0
            Case TipoVerificaPalo.CaSluTag
                Return 0
            Case TipoVerificaPalo.CaSluMom
                Return 0
            Case TipoVerificaPalo.CaSleTensioneLimCls
                Return 0
            Case TipoVerificaPalo.CaSleTensioneLimAcciaio
                Return 0
            Case TipoVerificaPalo.CaSleFessure
                Return 2
            Case TipoVerificaPalo.CaArmLongMin
                Return 0
            Case TipoVerificaPalo.CaArmTrasMin
                Return 0
            Case TipoVerificaPalo.AccSluElasTens
                Return 0
            Case TipoVerificaPalo.AccSluPlasNor
                Return 0
            Case TipoVerificaPalo.AccSluPlasTag
                Return 0
            Case TipoVerificaPalo.AccSluPlasMom
                Return 0
            ' The Case Else branch handles unknown types inside the Select, whereas the sibling
            ' functions fall out of their Select to a separate return.
            Case Else
                Return 0
        End Select
    End Function

#End Region


#End Region

End Class
