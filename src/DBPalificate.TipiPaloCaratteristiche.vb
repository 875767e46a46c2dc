' Answers questions about a pile, given its TipoPalo value and an index ppal, by switching on the
' type and then either reading the tc2_, tm2_, tv2_ or tg2_ arrays or calling the matching tc3_,
' tm3_, tv3_ or tg3_ routine. The results are execution category and method, friction material,
' lengths, weight, volume, weight per unit length, diameters, plan extents, segment levels,
' elastic section data and lists of checks. When a type or an inner code matches no Case, the
' functions fall back to 0, False, an empty array or the Infisso value, and callers cannot tell
' that from a real result. The check lists also read the shared settings no2_norma, no2_n08_meta
' and vv2_ccr_mcal, while the shared drawing helpers and the level conversions turn an axis
' distance into coordinates from its angles.
Option Strict Off
Option Explicit On

Partial Friend Class DBPalificate

#Region "Campi"
    'orientamento della struttura

    'caratteristiche generali dei pali: circolari in cemento armato

    'caratteristiche generali dei pali: micropali

    'caratteristiche generali dei pali: di vite

    'caratteristiche generali dei pali: generici

#End Region

#Region "Funzioni"

#Region "Generiche"

#Region "Caratteristiche generiche"
    ''' <summary>
    ''' Maps the pile type to a CategoriaPalo; for circular and generic piles the stored execution
    ''' code decides. A circular pile whose tc2_tip code is outside 0..2 leaves the inner Select
    ''' without returning and ends at the final Return as Infisso; a generic pile code outside 0..4
    ''' ends the same way.
    ''' </summary>
    Friend Function tp3_categoria_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Module1.CategoriaPalo
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                Select Case tc2_tip(ppal)
                    Case 0 : Return CategoriaPalo.Infisso
                    Case 1 : Return CategoriaPalo.Trivellato
                    Case 2 : Return CategoriaPalo.ElicaContinua
                End Select
            Case TipoPalo.Micropalo : Return CategoriaPalo.MicroPalo
            Case TipoPalo.PaloViteAcciaio : Return CategoriaPalo.Avvitato
            Case TipoPalo.PaloGenerico
                ' Generic piles read their execution code from their own array tg2_tip.
                ' Codes 3 and 4 are valid only in this branch.
                Select Case tg2_tip(ppal)
                    Case 0 : Return CategoriaPalo.Infisso
                    Case 1 : Return CategoriaPalo.Trivellato
                    Case 2 : Return CategoriaPalo.ElicaContinua
                    Case 3 : Return CategoriaPalo.MicroPalo
                    Case 4 : Return CategoriaPalo.Avvitato
                End Select
        End Select

        ' Reached for an unmatched type or an unmatched code, which makes it indistinguishable
        ' from a genuine code 0.
        Return CategoriaPalo.Infisso
    End Function
    ''' <summary>
    ''' Follows tp3_categoria_ case by case but returns OmniaIS.Geo.ModEsecPalo. A code added to one
    ''' function and not the other would give a category and an execution method that disagree.
    ''' </summary>
    Friend Function tp3_modes_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As OmniaIS.Geo.ModEsecPalo
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                Select Case tc2_tip(ppal)
                    Case 0 : Return OmniaIS.Geo.ModEsecPalo.Infisso
                    Case 1 : Return OmniaIS.Geo.ModEsecPalo.Trivellato
                    Case 2 : Return OmniaIS.Geo.ModEsecPalo.ElicaContinua
                End Select
            Case TipoPalo.Micropalo : Return OmniaIS.Geo.ModEsecPalo.Micropalo
            Case TipoPalo.PaloViteAcciaio : Return OmniaIS.Geo.ModEsecPalo.Avvitato
            Case TipoPalo.PaloGenerico
                ' The same codes as tp3_categoria_, 4 being the screwed pile.
                Select Case tg2_tip(ppal)
                    Case 0 : Return OmniaIS.Geo.ModEsecPalo.Infisso
                    Case 1 : Return OmniaIS.Geo.ModEsecPalo.Trivellato
                    Case 2 : Return OmniaIS.Geo.ModEsecPalo.ElicaContinua
                    Case 3 : Return OmniaIS.Geo.ModEsecPalo.Micropalo
                    Case 4 : Return OmniaIS.Geo.ModEsecPalo.Avvitato
                End Select
        End Select

        Return OmniaIS.Geo.ModEsecPalo.Infisso
    End Function
    ''' <summary>
    ''' Picks the friction material. For circular piles only code 0 gives ClsPrefabbricato, so codes
    ''' 1, 2 and any unexpected code all give ClsGettatoInOpera. The other types pass ppal and the
    ''' position s on to their own routine.
    ''' </summary>
    Friend Function tp3_matattr_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal s As OmniaIS.MatCoordLim) As OmniaIS.Geo.TipoMatAttrito
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                If tc2_tip(ppal) = 0 Then Return OmniaIS.Geo.TipoMatAttrito.ClsPrefabbricato
                Return OmniaIS.Geo.TipoMatAttrito.ClsGettatoInOpera
            Case TipoPalo.Micropalo : Return tm3_matattr_(ppal, s)
            Case TipoPalo.PaloViteAcciaio : Return tv3_matattr_(ppal, s)
            Case TipoPalo.PaloGenerico : Return tg3_matattr_(ppal, s)
        End Select

        ' Reached only when the type matches no branch.
        Return OmniaIS.Geo.TipoMatAttrito.ClsPrefabbricato
    End Function
#End Region

#Region "Geometria generica"


#Region "Lunghezza"
    ''' <summary>
    ''' Total length. Circular piles and micropiles read their stored length directly, while the
    ''' screw pile asks tv3_lunghezza_ with both flags True.
    ''' </summary>
    Friend Function tp3_lunghezza_tot_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc2_lun(ppal)
            Case TipoPalo.Micropalo : Return tm2_lun(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv3_lunghezza_(ppal, True, True)
            Case TipoPalo.PaloGenerico : Return tg3_lunghezza_(ppal)
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' Structural length, which the diameter and section functions below use as the upper limit of
    ''' s. It differs from the total length only for micropiles (tm3_lunghezza_interra_ instead of
    ''' tm2_lun) and for screw piles (both flags False).
    ''' </summary>
    Friend Function tp3_lunghezza_str_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc2_lun(ppal)
            Case TipoPalo.Micropalo : Return tm3_lunghezza_interra_(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv3_lunghezza_(ppal, False, False)
            Case TipoPalo.PaloGenerico : Return tg3_lunghezza_(ppal)
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' Only micropiles and screw piles have an upper length (tm2_lta, tv2_lta); circular and
    ''' generic piles give 0.
    ''' </summary>
    Friend Function tp3_lunghezza_sup_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Double
        Select Case tpa
            Case TipoPalo.Micropalo : Return tm2_lta(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv2_lta(ppal)
            Case Else : Return 0
        End Select
    End Function
    ''' <summary>
    ''' Same as tp3_lunghezza_str_ except for the screw pile, which passes False, True. For the
    ''' other three types both functions return the same value.
    ''' </summary>
    Friend Function tp3_lunghezza_inf_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc2_lun(ppal)
            Case TipoPalo.Micropalo : Return tm3_lunghezza_interra_(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv3_lunghezza_(ppal, False, True)
            Case TipoPalo.PaloGenerico : Return tg3_lunghezza_(ppal)
        End Select

        Return 0
    End Function
#End Region

#Region "Peso"
    ''' <summary>
    ''' ltot is passed on only to the micropile and screw pile routines; circular and generic piles
    ''' give the same weight either way.
    ''' </summary>
    Friend Function tp3_peso_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal ltot As Boolean) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc3_peso_(ppal)
            Case TipoPalo.Micropalo : Return tm3_peso_(ppal, ltot)
            Case TipoPalo.PaloViteAcciaio : Return tv3_peso_(ppal, ltot)
            Case TipoPalo.PaloGenerico : Return tg3_peso_(ppal)
        End Select

        Return 0
    End Function
#End Region

#Region "Volume"
    Friend Function tp3_volume_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc3_volume_(ppal)
            Case TipoPalo.Micropalo : Return tm3_volume_(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv3_volume_(ppal)
            Case TipoPalo.PaloGenerico : Return tg3_volume_(ppal)
        End Select

        Return 0
    End Function
#End Region

#Region "Peso lineare"
    ''' <summary>
    ''' Weight per unit length at s: each branch builds areas from stored diameters or section data
    ''' and multiplies each area by its material's unit weight.
    ''' </summary>
    Friend Function tp3_peso_lin_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal s As OmniaIS.MatCoordLim) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                'sezione piena in cls
                Dim dsez As Double = tc3_diametro_(ppal, CType(s.Coordinata, OmniaIS.MatCoordLim))
                ' Full circle of the diameter at s; for dsez = 0.6 the area is pi/4 * 0.36 ≈
                ' 0.2827, which is then multiplied by no3_cls_tc_pesovol_.
                Dim acls As Double = Math.PI / 4 * dsez * dsez
                Dim plin As Double = acls * no3_cls_tc_pesovol_(ppal)
                Return plin

            Case TipoPalo.Micropalo
                'aree: nucleo, armatura, trattamento
                Dim anuc As Double = Math.PI / 4 * tm2_din(ppal) * tm2_din(ppal)
                Dim aarm As Double = Math.PI / 4 * tm2_des(ppal) * tm2_des(ppal)
                Dim atra As Double = Math.PI / 4 * tm2_dpr(ppal) * tm2_dpr(ppal)
                ' Turns the full circles into rings. Order matters: atra must subtract aarm while
                ' aarm is still the full tm2_des circle. With din 0.05, des 0.1 and dpr 0.2 the
                ' full areas are 0.00196, 0.00785 and 0.0314; afterwards atra ≈ 0.0236 and aarm ≈
                ' 0.00589.
                atra -= aarm
                aarm -= anuc
                ' The core and the outer ring take the no3_cls_tm_pesovol_ weight and only the
                ' middle ring takes no3_acc_tm_pesovol_. With the example areas this is 0.02553
                ' times the first plus 0.00589 times the second.
                Dim plin As Double = (anuc + atra) * no3_cls_tm_pesovol_(ppal) + aarm * no3_acc_tm_pesovol_(ppal)
                Return plin

            Case TipoPalo.PaloViteAcciaio
                Dim sv0 As Double
                Dim sv1 As Double
                ' Finds the segment icon that contains s. A negative index means s lies in no
                ' segment, and the weight per length is then 0.
                Dim icon As Integer = tv3_campo_da_s_(ppal, s, sv0, sv1)
                If icon < 0 Then Return 0

                'aree: interno gambo, gambo, spira
                Dim aint As Double = Math.PI / 4 * tv2_condi(ppal, icon) * tv2_condi(ppal, icon)
                Dim agam As Double = Math.PI / 4 * tv2_conde(ppal, icon) * tv2_conde(ppal, icon)
                Dim aspi As Double = 0
                ' The helix area is the ring between tv2_conds and the full shaft circle, scaled
                ' by the mean of tv2_conssi and tv2_consse divided by tv2_conps. Example: conds
                ' 0.4 and conde 0.1 give a ring of 0.1178; conssi = consse = 0.01 with conps 0.2
                ' give a factor of 0.05, so aspi ≈ 0.00589.
                If tv3_concio_ha_spira_(ppal, icon) Then
                    aspi = Math.PI / 4 * tv2_conds(ppal, icon) * tv2_conds(ppal, icon)
                    aspi -= agam
                    aspi *= 0.5 * (tv2_conssi(ppal, icon) + tv2_consse(ppal, icon)) / tv2_conps(ppal, icon)
                End If
                ' The shaft becomes a ring only after the helix step has used the full shaft
                ' circle. aint stays the inner circle, which adds weight only when tv2_rcs is set,
                ' using no3_cls_tv_pesovol_.
                agam -= aint
                Dim plin As Double = (agam + aspi) * no3_acc_tv_pesovol_(ppal, icon)
                If tv2_rcs(ppal) Then
                    plin += aint * no3_cls_tv_pesovol_(ppal)
                End If
                Return plin

            Case TipoPalo.PaloGenerico
                Dim sg0 As Double
                Dim sg1 As Double
                ' Generic piles get the segment index plus its start and end positions sg0 and
                ' sg1, which drive the area interpolation below.
                Dim icon As Integer = tg3_campo_da_s_(ppal, s, sg0, sg1)
                If icon < 0 Then Return 0

                'area interpolata tra le sezioni estreme del concio
                Dim a0 As Double = se2_AclG(tg2_cons0(ppal, icon))
                Dim a1 As Double = se2_AclG(tg2_cons1(ppal, icon))
                ' The mean of the two end areas is kept only when the segment length is zero or
                ' negative; otherwise the area is interpolated linearly. Example: a0 0.2, a1 0.4,
                ' sg0 2, sg1 6 and s at 3 give 0.2 + 1 * 0.2 / 4 = 0.25.
                Dim asez As Double = 0.5 * (a0 + a1)
                If sg1 - sg0 > 0 Then
                    asez = a0 + (s.Coordinata - sg0) * (a1 - a0) / (sg1 - sg0)
                End If
                Dim plin As Double = 0
                ' Only the CA and Acciaio materials add weight; any other tg2_conms value leaves
                ' plin at 0.
                Select Case tg2_conms(ppal, icon)
                    Case MaterialeStrutturale.CA : plin = asez * no3_cls_tg_pesovol_(ppal, icon)
                    Case MaterialeStrutturale.Acciaio : plin = asez * no3_acc_tg_pesovol_(ppal, icon)
                End Select
                Return plin
        End Select

        Return 0
    End Function
#End Region

#End Region

#Region "Diametri"
    ''' <summary>
    ''' Mean diameter: the average of tc2_db0 and tc2_db1 for circular piles, and tm2_des for
    ''' micropiles.
    ''' </summary>
    Friend Function tp3_diametro_med_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal ltot As Boolean) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return 0.5 * (tc2_db0(ppal) + tc2_db1(ppal))
            Case TipoPalo.Micropalo : Return tm2_des(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv3_diametro_med_(ppal)
            Case TipoPalo.PaloGenerico : Return tg3_diametro_med_(ppal)
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' Base diameter: tc2_db1 for circular piles and tm2_dpr for micropiles; the other types use
    ''' their own routines.
    ''' </summary>
    Friend Function tp3_diametro_qb_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc2_db1(ppal)
            Case TipoPalo.Micropalo : Return tm2_dpr(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv3_diametro_qb_(ppal)
            Case TipoPalo.PaloGenerico : Return tg3_diametro_qb_(ppal)
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' Returns 0 when s compares below 0 or above the structural length, so callers cannot tell an
    ''' out-of-range s from a zero diameter. Inside the range a micropile gives tm2_dpr whatever s
    ''' is.
    ''' </summary>
    Friend Function tp3_diametro_qsc_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal s As OmniaIS.MatCoordLim) As Double
        If s < 0 Then Return 0
        If s > tp3_lunghezza_str_(tpa, ppal) Then Return 0

        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc3_diametro_(ppal, s)
            Case TipoPalo.Micropalo : Return tm2_dpr(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv3_diametro_qsc_(ppal, s)
            Case TipoPalo.PaloGenerico : Return tg3_diametro_qs_(ppal, s)
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' Same range check and branches as tp3_diametro_qsc_, except that the screw pile asks
    ''' tv3_diametro_qst_.
    ''' </summary>
    Friend Function tp3_diametro_qst_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal s As OmniaIS.MatCoordLim) As Double
        If s < 0 Then Return 0
        If s > tp3_lunghezza_str_(tpa, ppal) Then Return 0

        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc3_diametro_(ppal, s)
            Case TipoPalo.Micropalo : Return tm2_dpr(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv3_diametro_qst_(ppal, s)
            Case TipoPalo.PaloGenerico : Return tg3_diametro_qs_(ppal, s)
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' Same range check again; here both the screw pile and the generic pile use their own _pl_
    ''' routines.
    ''' </summary>
    Friend Function tp3_diametro_pl_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal s As OmniaIS.MatCoordLim) As Double
        If s < 0 Then Return 0
        If s > tp3_lunghezza_str_(tpa, ppal) Then Return 0

        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc3_diametro_(ppal, s)
            Case TipoPalo.Micropalo : Return tm2_dpr(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv3_diametro_pl_(ppal, s)
            Case TipoPalo.PaloGenerico : Return tg3_diametro_pl_(ppal, s)
        End Select

        Return 0
    End Function
#End Region

#Region "Geometria speciale"
    ''' <summary>
    ''' Plan width in x from the first stored diameter: tc2_db0, tm2_dpr, segment 0 of tv2_conds, or
    ''' segment 0 through tg3_ingombro_x_.
    ''' </summary>
    Friend Function tp3_ingombro_x(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc2_db0(ppal)
            Case TipoPalo.Micropalo : Return tm2_dpr(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv2_conds(ppal, 0)
            Case TipoPalo.PaloGenerico : Return tg3_ingombro_x_(ppal, 0)
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' Overload that returns both x limits. Round sections get ±half of the same diameter the
    ''' function form uses, so tc2_db0 0.8 gives -0.4 and 0.4; generic piles take both limits from
    ''' tg3_estremi_x.
    ''' </summary>
    Friend Sub tp3_ingombro_x(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByRef x0 As Double, ByRef x1 As Double)
        ' Cleared first so that an unmatched type returns 0 and 0.
        x0 = 0
        x1 = 0

        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                x0 = -0.5 * tc2_db0(ppal)
                x1 = 0.5 * tc2_db0(ppal)
            Case TipoPalo.Micropalo
                x0 = -0.5 * tm2_dpr(ppal)
                x1 = 0.5 * tm2_dpr(ppal)
            Case TipoPalo.PaloViteAcciaio
                x0 = -0.5 * tv2_conds(ppal, 0)
                x1 = 0.5 * tv2_conds(ppal, 0)
            Case TipoPalo.PaloGenerico
                tg3_estremi_x(ppal, 0, 0, x0, x1)
        End Select
    End Sub
    ''' <summary>
    ''' Round sections use the same diameter as in x; only the generic pile has its own y routine.
    ''' </summary>
    Friend Function tp3_ingombro_y(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc2_db0(ppal)
            Case TipoPalo.Micropalo : Return tm2_dpr(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv2_conds(ppal, 0)
            Case TipoPalo.PaloGenerico : Return tg3_ingombro_y_(ppal, 0)
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' y form of the limits overload, built the same way as the x one; generic piles use
    ''' tg3_estremi_y.
    ''' </summary>
    Friend Sub tp3_ingombro_y(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByRef y0 As Double, ByRef y1 As Double)
        y0 = 0
        y1 = 0

        Select Case tpa
            Case TipoPalo.PaloCircolareCA
                y0 = -0.5 * tc2_db0(ppal)
                y1 = 0.5 * tc2_db0(ppal)
            Case TipoPalo.Micropalo
                y0 = -0.5 * tm2_dpr(ppal)
                y1 = 0.5 * tm2_dpr(ppal)
            Case TipoPalo.PaloViteAcciaio
                y0 = -0.5 * tv2_conds(ppal, 0)
                y1 = 0.5 * tv2_conds(ppal, 0)
            Case TipoPalo.PaloGenerico
                tg3_estremi_y(ppal, 0, 0, y0, y1)
        End Select
    End Sub
#End Region

#End Region

#Region "Calcolo"


#Region "Asiciella"
    ''' <summary>
    ''' Only screw piles have aac items. Every other type reports a count of 0, so a loop from 0 to
    ''' count - 1 does nothing for them.
    ''' </summary>
    Friend Function tp3_aac_num_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Integer
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return 0
            Case TipoPalo.Micropalo : Return 0
            Case TipoPalo.PaloViteAcciaio : Return tv3_aac_num_(ppal)
            Case TipoPalo.PaloGenerico : Return 0
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' Level of aac item iaac; it is 0 for every type except the screw pile.
    ''' </summary>
    Friend Function tp3_aac_z_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal iaac As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return 0
            Case TipoPalo.Micropalo : Return 0
            Case TipoPalo.PaloViteAcciaio : Return tv3_aac_z_(ppal, iaac)
            Case TipoPalo.PaloGenerico : Return 0
        End Select

        Return 0
    End Function
    Friend Function tp3_aac_di_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal iaac As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return 0
            Case TipoPalo.Micropalo : Return 0
            Case TipoPalo.PaloViteAcciaio : Return tv3_aac_di_(ppal, iaac)
            Case TipoPalo.PaloGenerico : Return 0
        End Select

        Return 0
    End Function
    Friend Function tp3_aac_de_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal iaac As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return 0
            Case TipoPalo.Micropalo : Return 0
            Case TipoPalo.PaloViteAcciaio : Return tv3_aac_de_(ppal, iaac)
            Case TipoPalo.PaloGenerico : Return 0
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' The aat functions repeat the aac pattern: screw piles delegate to their tv3_ routines and
    ''' every other type answers 0.
    ''' </summary>
    Friend Function tp3_aat_num_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Integer
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return 0
            Case TipoPalo.Micropalo : Return 0
            Case TipoPalo.PaloViteAcciaio : Return tv3_aat_num_(ppal)
            Case TipoPalo.PaloGenerico : Return 0
        End Select

        Return 0
    End Function
    Friend Function tp3_aat_z_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal iaat As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return 0
            Case TipoPalo.Micropalo : Return 0
            Case TipoPalo.PaloViteAcciaio : Return tv3_aat_z_(ppal, iaat)
            Case TipoPalo.PaloGenerico : Return 0
        End Select

        Return 0
    End Function
    Friend Function tp3_aat_di_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal iaat As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return 0
            Case TipoPalo.Micropalo : Return 0
            Case TipoPalo.PaloViteAcciaio : Return tv3_aat_di_(ppal, iaat)
            Case TipoPalo.PaloGenerico : Return 0
        End Select

        Return 0
    End Function
    Friend Function tp3_aat_de_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal iaat As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return 0
            Case TipoPalo.Micropalo : Return 0
            Case TipoPalo.PaloViteAcciaio : Return tv3_aat_de_(ppal, iaat)
            Case TipoPalo.PaloGenerico : Return 0
        End Select

        Return 0
    End Function
#End Region

#Region "Conci"
    ''' <summary>
    ''' Number of intermediate levels. For screw and generic piles it is the segment count minus
    ''' one, so 3 segments give 2 levels and a single segment gives 0; circular piles have none.
    ''' </summary>
    Friend Function tp3_qn_num_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As Integer
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return 0
            Case TipoPalo.Micropalo : Return tm3_numero_quote_tratti_(ppal)
            Case TipoPalo.PaloViteAcciaio : Return tv2_connro(ppal) - 1
            Case TipoPalo.PaloGenerico : Return tg2_connro(ppal) - 1
        End Select

        Return 0
    End Function
    ''' <summary>
    ''' Level i is the sum of the heights of segments 0 through i; with heights 1.5, 2 and 3, i = 1
    ''' gives 3.5. For i from 0 to tp3_qn_num_ - 1 the last segment's height is never added, so
    ''' every level lies between two segments.
    ''' </summary>
    Friend Function tp3_qn_val_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal i As Integer) As Double
        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return 0
            Case TipoPalo.Micropalo : Return tm3_quota_tratto_(ppal, i)
            Case TipoPalo.PaloViteAcciaio
                'somma delle altezze dei conci fino all'i-esimo
                Dim zv As Double = 0
                For icon As Integer = 0 To i
                    zv += tv2_conh(ppal, icon)
                Next
                Return zv
            Case TipoPalo.PaloGenerico
                Dim zg As Double = 0
                For icon As Integer = 0 To i
                    zg += tg2_conh(ppal, icon)
                Next
                Return zg
        End Select

        Return 0
    End Function
#End Region

#Region "Sezioni"
    ''' <summary>
    ''' Every output is reset before any check, so a False return leaves them all at 0.
    ''' </summary>
    Friend Function tp3_sez_dati_elastici_(ByVal tpa As TipoPalo, ByVal ppal As Integer, ByVal s As OmniaIS.MatCoordLim, _
                                           ByRef model As Double, ByRef modg As Double, ByRef area As Double, _
                                           ByRef jx As Double, ByRef jy As Double, ByRef jz As Double) As Boolean
        model = 0
        modg = 0
        area = 0
        jx = 0
        jy = 0
        jz = 0

        'estremi del tratto strutturale
        Dim smax As Double
        Dim smin As Double = 0
        ' The upper limit is the structural length, not the total length, so on micropiles and
        ' screw piles the part beyond it has no section data.
        smax = tp3_lunghezza_str_(tpa, ppal)
        If s.Coordinata < smin Then Return False
        If s.Coordinata > smax Then Return False
        ' A point exactly at the start with position Sinistra, or exactly at the end with Destra,
        ' faces outward and is rejected. The same coordinates with the inward position are passed
        ' on to the per-type routine.
        If s.Coordinata = smin AndAlso s.Posizione = OmniaIS.MatCoordLim.TipoPosizione.Sinistra Then Return False
        If s.Coordinata = smax AndAlso s.Posizione = OmniaIS.MatCoordLim.TipoPosizione.Destra Then Return False

        Select Case tpa
            Case TipoPalo.PaloCircolareCA : Return tc3_sez_dati_elastici_(ppal, s, model, modg, area, jx, jy, jz)
            Case TipoPalo.Micropalo : Return tm3_sez_dati_elastici_(ppal, s, model, modg, area, jx, jy, jz)
            Case TipoPalo.PaloViteAcciaio : Return tv3_sez_dati_elastici_(ppal, s, model, modg, area, jx, jy, jz)
            Case TipoPalo.PaloGenerico : Return tg3_sez_dati_elastici_(ppal, s, model, modg, area, jx, jy, jz)
        End Select

        Return False
    End Function
#End Region

#Region "Verifiche"
    ''' <summary>
    ''' Geotechnical checks depend only on the standard and the analysis type, not on tpa or ppal.
    ''' SLUeSLEaiSoliPali gives three checks, SoloSLEaiSoliPali gives only GeoCedimentoVerticale,
    ''' and anything else gives an empty array.
    ''' </summary>
    Friend Function tp3_lista_ver_geo_pl_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As TipoVerificaPalo()
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                Select Case no2_n08_meta
                    Case TipoAnalisiNTC08.SLUeSLEaiSoliPali
                        Return New TipoVerificaPalo() {TipoVerificaPalo.GeoCapacitaPortante, _
                                                       TipoVerificaPalo.GeoCedimentoVerticale, _
                                                       TipoVerificaPalo.GeoResistenzaTrasversale}
                    Case TipoAnalisiNTC08.SoloSLEaiSoliPali
                        Return New TipoVerificaPalo() {TipoVerificaPalo.GeoCedimentoVerticale}
                End Select
        End Select

        Return New TipoVerificaPalo() {}
    End Function
    ''' <summary>
    ''' Both analysis types share one list; StrCaricoCritico is added only when vv2_ccr_mcal is not
    ''' Nessuno.
    ''' </summary>
    Friend Function tp3_lista_ver_str_pl_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As TipoVerificaPalo()
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                Select Case no2_n08_meta
                    Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, TipoAnalisiNTC08.SoloSLEaiSoliPali
                        If vv2_ccr_mcal <> MCalCaricoCritico.Nessuno Then
                            Return New TipoVerificaPalo() {TipoVerificaPalo.StrSpostamentoOrizzontale, _
                                                           TipoVerificaPalo.StrCaricoCritico}
                        End If
                        Return New TipoVerificaPalo() {TipoVerificaPalo.StrSpostamentoOrizzontale}
                End Select
        End Select

        Return New TipoVerificaPalo() {}
    End Function
    ''' <summary>
    ''' Checks by type. Circular piles get the six Ca checks, micropiles and screw piles only
    ''' AccSluElasTens, and generic piles whatever tg3_materiale_utilizzato_ reports. A generic pile
    ''' with both materials gets seven entries, and one with neither gets an empty array.
    ''' </summary>
    Friend Function tp3_lista_ver_str_fus_(ByVal tpa As TipoPalo, ByVal ppal As Integer) As TipoVerificaPalo()
        Select Case no2_norma
            Case NormativaUtilizzata.NTC08
                Select Case no2_n08_meta
                    Case TipoAnalisiNTC08.SLUeSLEaiSoliPali, TipoAnalisiNTC08.SoloSLEaiSoliPali
                        Select Case tpa
                            Case TipoPalo.PaloCircolareCA
                                Return New TipoVerificaPalo() {TipoVerificaPalo.CaSluMom, _
                                                               TipoVerificaPalo.CaSluTag, _
                                                               TipoVerificaPalo.CaSleTensioneLimCls, _
                                                               TipoVerificaPalo.CaSleTensioneLimAcciaio, _
                                                               TipoVerificaPalo.CaSleFessure, _
                                                               TipoVerificaPalo.CaArmLongMin}
                            Case TipoPalo.Micropalo
                                Return New TipoVerificaPalo() {TipoVerificaPalo.AccSluElasTens}
                            Case TipoPalo.PaloViteAcciaio
                                Return New TipoVerificaPalo() {TipoVerificaPalo.AccSluElasTens}
                            Case TipoPalo.PaloGenerico
                                Dim lista As New List(Of TipoVerificaPalo)
                                If tg3_materiale_utilizzato_(ppal, MaterialeStrutturale.CA) Then
                                    lista.Add(TipoVerificaPalo.CaSluMom)
                                    lista.Add(TipoVerificaPalo.CaSluTag)
                                    lista.Add(TipoVerificaPalo.CaSleTensioneLimCls)
                                    lista.Add(TipoVerificaPalo.CaSleTensioneLimAcciaio)
                                    lista.Add(TipoVerificaPalo.CaSleFessure)
                                    lista.Add(TipoVerificaPalo.CaArmLongMin)
                                End If
                                If tg3_materiale_utilizzato_(ppal, MaterialeStrutturale.Acciaio) Then
                                    lista.Add(TipoVerificaPalo.AccSluElasTens)
                                End If
                                Return lista.ToArray()
                        End Select
                End Select
        End Select

        Return New TipoVerificaPalo() {}
    End Function
#End Region

#End Region

#Region "Disegno"
    ''' <summary>
    ''' Shared, so it reads no instance state. It converts both angles from degrees. z is d times
    ''' cos teta, and the horizontal part d times sin teta is split by beta into x and y, both
    ''' negated. Example: d 10, teta 90 and beta 0 give z ≈ 0, x = -10 and y = 0.
    ''' </summary>
    Friend Shared Sub tp3_punto_asse_3d(ByVal d As Double, ByVal beta As Double, ByVal teta As Double, _
                                        ByRef x As Double, ByRef y As Double, ByRef z As Double)
        'angoli
        beta = beta * (Math.PI / 180)
        teta = teta * (Math.PI / 180)

        'direzione della normale all'asse
        Dim sint As Double = Math.Sin(teta)
        Dim cost As Double = Math.Cos(teta)
        Dim sinb As Double = Math.Sin(beta)
        Dim cosb As Double = Math.Cos(beta)

        'punto
        z = d * cost
        x = -(d * sint * cosb)
        y = -(d * sint * sinb)
    End Sub
    ''' <summary>
    ''' Planar form of the same projection, with xy carrying the negated horizontal part; d 2 and
    ''' teta 30 give z ≈ 1.732 and xy = -1.
    ''' </summary>
    Friend Shared Sub tp3_punto_asse_2d(ByVal d As Double, ByVal teta As Double, ByRef xy As Double, ByRef z As Double)
        'angolo
        teta = teta * (Math.PI / 180)

        'direzione della normale all'asse
        Dim cost As Double = Math.Cos(teta)
        Dim sint As Double = Math.Sin(teta)

        'punto
        z = d * cost
        xy = -(d * sint)
    End Sub
#End Region

#Region "Altri metodi"
    ''' <summary>
    ''' Adds to eo2_zppo the vertical part of a local distance along the axis, which is tilted
    ''' pm2_teta(ipm) degrees; at 60 degrees a local 4 gives eo2_zppo + 2.
    ''' </summary>
    Friend Function tp3_zglo_da_zloc_(ByVal ipm As Integer, ByVal zloc As Double) As Double
        tp3_zglo_da_zloc_ = eo2_zppo + (Math.Cos(pm2_teta(ipm) * Math.PI / 180) * zloc)
    End Function
    ''' <summary>
    ''' Inverse of tp3_zglo_da_zloc_: at 60 degrees, zglo = eo2_zppo + 2 gives back a local 4.
    ''' </summary>
    Friend Function tp3_zloc_da_zglo_(ByVal ipm As Integer, ByVal zglo As Double) As Double
        tp3_zloc_da_zglo_ = (zglo - eo2_zppo) / Math.Cos(pm2_teta(ipm) * Math.PI / 180)
    End Function
#End Region

#End Region

End Class
