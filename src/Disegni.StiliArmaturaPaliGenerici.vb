' Makes sure each named style needed for pile reinforcement drawings exists in a drawing's style
' table, then sets it from the global parameter set g_dp.ParGlo(0) and returns its index. Each
' function follows the same path: look the name up, add the style if missing or fetch the existing
' one, overwrite thickness, size mode, fill and colours, then return st.Indice. Four style kinds
' are handled: line (CadStileTratto), hatch (CadStileRetino), dimension (CadStileQuota) and text
' (CadStileTesto). Thicknesses and text heights are clamped to at least 0.001, and text heights
' are scaled by the caller's cst factor. Repeating a call with the same name creates nothing new
' and reapplies the current parameter values.
Imports OmniaIS
Imports OmniaIS.Cad

Partial Module Disegni

#Region "Stili tubolare"

    ''' <summary>
    ''' Line style for tubular elements. Thickness comes from ParDouble(36) and the solid fill
    ''' colour from ParColor(29). crea_sttr_armaturapalo_tubolaresezione_tv_ and
    ''' crea_sttr_armaturapalo_barre_tg_ read the same two parameters, so changing either parameter
    ''' changes all three styles.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_tubolare_tv_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        ' The name is checked first because Aggiungi is only called for a new name. An existing
        ' style is fetched and then fully overwritten below, so any edits made to it in the
        ' drawing since the last call are replaced by the global parameters.
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        ' The clamp keeps the thickness positive whatever the parameter holds. A value of 0 or a
        ' negative value becomes 0.001, while 0.35 passes through unchanged. The conversion to
        ' Single comes before the comparison, so the 0.001F floor is compared at Single precision.
        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(36)), 0.001F)
        st.Tratto.Spessore = sp

        ' Thickness and later sizes are given in absolute millimetres, so they do not scale with
        ' the drawing's view.
        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(29)

        ' The function's result is the style's index in the drawing's table, whether the style was
        ' just added or already existed.
        crea_sttr_armaturapalo_tubolare_tv_ = st.Indice

    End Function

    ''' <summary>
    ''' Dashed version of the tubular line style, with the same thickness and colour sources as
    ''' crea_sttr_armaturapalo_tubolare_tv_.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_tubolaretratteggio_tv_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(36)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        ' The dash pattern is proportional to thickness, so it must be built after sp is clamped.
        ' With sp = 0.4 the pattern is {2.0, 1.0}, a repeat of 7.5 × sp = 3.0 mm. With the 0.001
        ' floor the repeat shrinks to 0.0075 mm.
        st.Tratto.Tratteggio = New Single() { _
                                            5.0F * sp, _
                                            2.5F * sp _
                                            }


        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(29)

        crea_sttr_armaturapalo_tubolaretratteggio_tv_ = st.Indice

    End Function

    ''' <summary>
    ''' Hatch style for the tubular area, with a cross-hatch pattern only. No thickness is read for
    ''' hatch styles, and AggiungiStileRetino takes no initial size argument.
    ''' </summary>
    Private Function crea_stre_armaturapalo_tubolare_tv_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileRetino = Nothing
        If Not dis.Stili.ContieneStileRetino(nomest) Then
            st = dis.Stili.AggiungiStileRetino(nomest, False)
        Else
            st = dis.Stili.StileRetino(nomest)
        End If

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        ' MotiviUtente sets the fill to a pattern, so only the pattern style and pattern colour
        ' are assigned. Riempimento.Colore is left as it was created or as it already was.
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.MotiviUtente
        st.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.Tratteggio_Incrociato
        st.Riempimento.MotivoColore = g_dp.ParGlo(0).ParColor(29)

        crea_stre_armaturapalo_tubolare_tv_ = st.Indice

    End Function

    ''' <summary>
    ''' Dimension style for pile dimensions. Text height is ParDouble(35) × cst and line thickness
    ''' is ParDouble(42). Arrowhead size and maximum extension length are derived from the stored
    ''' text height. crea_stqu_armaturapalo_quotepalo_tg_ applies exactly the same parameters.
    ''' </summary>
    Private Function crea_stqu_armaturapalo_quotepalo_tv_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer

        Dim st As CadStileQuota = Nothing
        If Not dis.Stili.ContieneStileQuota(nomest) Then
            st = dis.Stili.AggiungiStileQuota(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileQuota(nomest)
        End If

        ' cst multiplies only the text height, never the line thickness. With ParDouble(35) = 2.5
        ' and cst = 0.8, ah = 2.0. A zero or negative cst clamps ah to 0.001.
        Dim ah As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(35) * cst), 0.001F)
        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(42)), 0.001F)

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.Testo.Altezza = ah
        ' ParBoolean(9) drives text fitting here, and the _tg_ pile dimension style reads the same
        ' flag.
        st.AdattaTesto = g_dp.ParGlo(0).ParBoolean(9)

        st.Linea.Spessore = sp
        st.Estensione.Spessore = sp

        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(24)

        st.RiempimentoLinea.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoLinea.Colore = g_dp.ParGlo(0).ParColor(23)
        st.RiempimentoEstensione.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoEstensione.Colore = g_dp.ParGlo(0).ParColor(23)

        ' This reads back st.Testo.Altezza, so the height must already be assigned above. Moving
        ' this line earlier would size the arrow from the previous or initial height. With a
        ' height of 2.0 the arrow is 0.4.
        st.DimensioniPuntaFreccia = st.Testo.Altezza * 0.2F
        st.StilePuntaFreccia = TipoPuntaFreccia.Barra_Obliqua_45

        ' Extension lines are capped at twice the text height, for example 4.0 for a height of
        ' 2.0.
        st.LunghezzaMaxEstensione = 2.0F * st.Testo.Altezza

        crea_stqu_armaturapalo_quotepalo_tv_ = st.Indice

    End Function

    ''' <summary>
    ''' Text style for the first kind of section label. Height is ParDouble(69) × cst, clamped to
    ''' 0.001, and the colour is ParColor(40). crea_stte_armaturapalo_testisezione1_tg_ is
    ''' identical.
    ''' </summary>
    Private Function crea_stte_armaturapalo_testisezione1_tv_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer

        Dim st As CadStileTesto = Nothing
        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If

        ' Only the height is scaled by cst. The 1.0F passed to AggiungiStileTesto is always
        ' replaced by ah.
        Dim ah As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(69) * cst), 0.001F)
        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.Testo.Altezza = ah

        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(40)

        crea_stte_armaturapalo_testisezione1_tv_ = st.Indice

    End Function

    ''' <summary>
    ''' Text style for the second kind of section label. It uses ParDouble(70) × cst for height and
    ''' ParColor(41) for colour, mirroring the first style with different parameter slots.
    ''' </summary>
    Private Function crea_stte_armaturapalo_testisezione2_tv_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer

        Dim st As CadStileTesto = Nothing
        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If

        Dim ah As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(70) * cst), 0.001F)
        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.Testo.Altezza = ah

        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(41)

        crea_stte_armaturapalo_testisezione2_tv_ = st.Indice

    End Function

    ''' <summary>
    ''' Line style for the pile cross-section outline, using thickness ParDouble(60) and fill
    ''' ParColor(35). The _tg_ pile section line style uses the same slots.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_palosezione_tv_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(60)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(35)

        crea_sttr_armaturapalo_palosezione_tv_ = st.Indice

    End Function

    ''' <summary>
    ''' Hatch style for the pile cross-section, combining a solid fill with a linear gradient
    ''' pattern.
    ''' </summary>
    Private Function crea_stre_armaturapalo_palosezione_tv_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileRetino = Nothing
        If Not dis.Stili.ContieneStileRetino(nomest) Then
            st = dis.Stili.AggiungiStileRetino(nomest, False)
        Else
            st = dis.Stili.StileRetino(nomest)
        End If

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        ' TinteUnite_e_Motivi uses both colours. The pattern colour comes from ParColor(22), while
        ' the base colour is fixed to WhiteSmoke rather than taken from the parameters.
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite_e_Motivi
        st.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.Sfumata_Rettilinea
        st.Riempimento.MotivoColore = g_dp.ParGlo(0).ParColor(22)
        ' This is the only colour in the pile section hatch that is not configurable through g_dp.
        st.Riempimento.Colore = System.Drawing.Color.WhiteSmoke

        crea_stre_armaturapalo_palosezione_tv_ = st.Indice

    End Function

    ''' <summary>
    ''' Line style for the tubular element in section. Its settings match
    ''' crea_sttr_armaturapalo_tubolare_tv_ exactly, but it is stored under its own name, so the two
    ''' styles can be reached separately.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_tubolaresezione_tv_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(36)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(29)

        crea_sttr_armaturapalo_tubolaresezione_tv_ = st.Indice

    End Function

    ''' <summary>
    ''' Hatch style for the tubular element in section. It uses the same solid-plus-pattern mode as
    ''' the pile section hatch, but with a cross-hatch pattern coloured by ParColor(29) over a
    ''' WhiteSmoke base.
    ''' </summary>
    Private Function crea_stre_armaturapalo_tubolaresezione_tv_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileRetino = Nothing
        If Not dis.Stili.ContieneStileRetino(nomest) Then
            st = dis.Stili.AggiungiStileRetino(nomest, False)
        Else
            st = dis.Stili.StileRetino(nomest)
        End If

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite_e_Motivi
        st.Riempimento.MotivoStile = CadDatiTinta.StileMotivo.Tratteggio_Incrociato
        st.Riempimento.MotivoColore = g_dp.ParGlo(0).ParColor(29)
        st.Riempimento.Colore = System.Drawing.Color.WhiteSmoke

        crea_stre_armaturapalo_tubolaresezione_tv_ = st.Indice

    End Function

#End Region
#Region "Stili standard"

    ''' <summary>
    ''' Solid line style for the pile outline. Thickness comes from ParDouble(34), which it shares
    ''' with the dashed and axis styles below, and the colour is ParColor(22).
    ''' </summary>
    Private Function crea_sttr_armaturapalo_palo_tg_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(22)

        crea_sttr_armaturapalo_palo_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Dashed pile outline. It uses the same thickness and colour as
    ''' crea_sttr_armaturapalo_palo_tg_, plus a dash pattern.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_palotratteggio_tg_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        ' The pattern is the same {5, 2.5} × sp ratio used by the tubular dashed style, so both
        ' dash lengths grow with the pile line thickness. With sp = 0.5 the pattern is {2.5,
        ' 1.25}.
        st.Tratto.Tratteggio = New Single() { _
                                            5.0F * sp, _
                                            2.5F * sp _
                                            }


        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(22)

        crea_sttr_armaturapalo_palotratteggio_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Pile axis line. It shares the ParDouble(34) thickness with the pile outline but has its own
    ''' colour, ParColor(31), and a four-entry dash-dot pattern.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_assepalo_tg_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(34)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        ' The four entries alternate dash and gap, for a repeat of 9 × sp. With sp = 0.25 the
        ' pattern is {1.25, 0.25, 0.5, 0.25}, which gives a 2.25 mm cycle.
        st.Tratto.Tratteggio = New Single() { _
                                            5.0F * sp, _
                                            1.0F * sp, _
                                            2.0F * sp, _
                                            1.0F * sp _
                                            }

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(31)

        crea_sttr_armaturapalo_assepalo_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Line style for longitudinal bars. It reads the same ParDouble(36) and ParColor(29) as the
    ''' tubular line styles, so bars and tubular elements always look alike.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_barre_tg_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(36)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(29)

        crea_sttr_armaturapalo_barre_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Line style for stirrups, with thickness ParDouble(39) and colour ParColor(30), independent
    ''' of the bar parameters.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_staffe_tg_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(39)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(30)

        crea_sttr_armaturapalo_staffe_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Pile dimension style for the standard drawing. Every setting and parameter slot is the same
    ''' as in crea_stqu_armaturapalo_quotepalo_tv_, including the arrow at 0.2 × height and the
    ''' extension cap at 2 × height.
    ''' </summary>
    Private Function crea_stqu_armaturapalo_quotepalo_tg_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer

        Dim st As CadStileQuota = Nothing
        If Not dis.Stili.ContieneStileQuota(nomest) Then
            st = dis.Stili.AggiungiStileQuota(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileQuota(nomest)
        End If

        Dim ah As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(35) * cst), 0.001F)
        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(42)), 0.001F)

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.Testo.Altezza = ah
        st.AdattaTesto = g_dp.ParGlo(0).ParBoolean(9)

        st.Linea.Spessore = sp
        st.Estensione.Spessore = sp

        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(24)

        st.RiempimentoLinea.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoLinea.Colore = g_dp.ParGlo(0).ParColor(23)
        st.RiempimentoEstensione.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoEstensione.Colore = g_dp.ParGlo(0).ParColor(23)

        st.DimensioniPuntaFreccia = st.Testo.Altezza * 0.2F
        st.StilePuntaFreccia = TipoPuntaFreccia.Barra_Obliqua_45

        st.LunghezzaMaxEstensione = 2.0F * st.Testo.Altezza

        crea_stqu_armaturapalo_quotepalo_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Dimension style for stirrup spacing zones. It has its own slots: height ParDouble(41) × cst,
    ''' thickness ParDouble(40), fit flag ParBoolean(12), text colour ParColor(28) and line and
    ''' extension colour ParColor(27).
    ''' </summary>
    Private Function crea_stqu_armaturapalo_quotecampistaffe_tg_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer

        Dim st As CadStileQuota = Nothing
        If Not dis.Stili.ContieneStileQuota(nomest) Then
            st = dis.Stili.AggiungiStileQuota(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileQuota(nomest)
        End If

        ' With ParDouble(41) = 1.8 and cst = 1.0, the text height is 1.8, the arrow is 0.36 and
        ' the extension cap is 3.6, all computed from the stored height further down.
        Dim ah As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(41) * cst), 0.001F)
        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(40)), 0.001F)

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.Testo.Altezza = ah
        st.AdattaTesto = g_dp.ParGlo(0).ParBoolean(12)

        st.Linea.Spessore = sp
        st.Estensione.Spessore = sp

        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(28)

        st.RiempimentoLinea.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoLinea.Colore = g_dp.ParGlo(0).ParColor(27)
        st.RiempimentoEstensione.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoEstensione.Colore = g_dp.ParGlo(0).ParColor(27)

        st.DimensioniPuntaFreccia = st.Testo.Altezza * 0.2F
        st.StilePuntaFreccia = TipoPuntaFreccia.Barra_Obliqua_45

        st.LunghezzaMaxEstensione = 2.0F * st.Testo.Altezza

        crea_stqu_armaturapalo_quotecampistaffe_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Line style for the exploded bar drawings, with thickness ParDouble(37) and fill
    ''' ParColor(25).
    ''' </summary>
    Private Function crea_sttr_armaturapalo_esplosibarre_tg_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(37)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(25)

        crea_sttr_armaturapalo_esplosibarre_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Dimension style for the exploded bars. It sets only text-related properties and the
    ''' arrowhead. No line or extension thickness or colour is assigned, and no extension cap is
    ''' set.
    ''' </summary>
    Private Function crea_stqu_armaturapalo_quoteesplosibarre_tg_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer

        Dim st As CadStileQuota = Nothing
        If Not dis.Stili.ContieneStileQuota(nomest) Then
            st = dis.Stili.AggiungiStileQuota(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileQuota(nomest)
        End If

        Dim ah As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(38) * cst), 0.001F)
        st.DimensioniStile = DimensioniStile.Assolute_mm

        ' With DisegnaSoloTesto set, the properties not assigned here stay at their creation
        ' values for a new style, or keep whatever an existing style already had.
        st.DisegnaSoloTesto = True
        st.Testo.Altezza = ah
        st.AdattaTesto = g_dp.ParGlo(0).ParBoolean(10)
        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(26)

        ' The arrowhead is still sized from the stored text height. For a height of ParDouble(38)
        ' × cst = 2.0, it is 0.4.
        st.DimensioniPuntaFreccia = st.Testo.Altezza * 0.2F
        st.StilePuntaFreccia = TipoPuntaFreccia.Barra_Obliqua_45

        crea_stqu_armaturapalo_quoteesplosibarre_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Text style for the first kind of section label in the standard drawing. It uses the same
    ''' slots, ParDouble(69) × cst and ParColor(40), as its _tv_ counterpart.
    ''' </summary>
    Private Function crea_stte_armaturapalo_testisezione1_tg_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer

        Dim st As CadStileTesto = Nothing
        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If

        Dim ah As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(69) * cst), 0.001F)
        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.Testo.Altezza = ah

        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(40)

        crea_stte_armaturapalo_testisezione1_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Text style for the second kind of section label. It uses ParDouble(70) × cst and
    ''' ParColor(41), matching crea_stte_armaturapalo_testisezione2_tv_.
    ''' </summary>
    Private Function crea_stte_armaturapalo_testisezione2_tg_(ByVal dis As ICadDisegno, ByVal nomest As String, ByVal cst As Double) As Integer

        Dim st As CadStileTesto = Nothing
        If Not dis.Stili.ContieneStileTesto(nomest) Then
            st = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            st = dis.Stili.StileTesto(nomest)
        End If

        Dim ah As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(70) * cst), 0.001F)
        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.Testo.Altezza = ah

        st.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.RiempimentoTesto.Colore = g_dp.ParGlo(0).ParColor(41)

        crea_stte_armaturapalo_testisezione2_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Pile section outline for the standard drawing. It uses the same ParDouble(60) and
    ''' ParColor(35) as crea_sttr_armaturapalo_palosezione_tv_.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_palosezione_tg_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(60)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(35)

        crea_sttr_armaturapalo_palosezione_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Line style for the first group of bars in section, with thickness ParDouble(61) and colour
    ''' ParColor(36). The next function uses the following slots, 62 and 37, for the second group.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_barresezione1_tg_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(61)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(36)

        crea_sttr_armaturapalo_barresezione1_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Line style for the second group of bars in section. It is kept separate from the first group
    ''' so the two can differ in thickness and colour.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_barresezione2_tg_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(62)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(37)

        crea_sttr_armaturapalo_barresezione2_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Line style for stirrups in section. It uses ParDouble(63) and ParColor(38), separate from
    ''' the elevation stirrup style's slots 39 and 30.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_staffesezione_tg_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(63)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(38)

        crea_sttr_armaturapalo_staffesezione_tg_ = st.Indice

    End Function

    ''' <summary>
    ''' Line style for exploded stirrups in section, with thickness ParDouble(68) and fill
    ''' ParColor(39). Like every line style here, a zero parameter still yields a 0.001 mm stroke.
    ''' </summary>
    Private Function crea_sttr_armaturapalo_esplosistaffesezione_tg_(ByVal dis As ICadDisegno, ByVal nomest As String) As Integer

        Dim st As CadStileTratto = Nothing
        If Not dis.Stili.ContieneStileTratto(nomest) Then
            st = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            st = dis.Stili.StileTratto(nomest)
        End If

        Dim sp As Single = Math.Max(CSng(g_dp.ParGlo(0).ParDouble(68)), 0.001F)
        st.Tratto.Spessore = sp

        st.DimensioniStile = DimensioniStile.Assolute_mm

        st.UsaRiempimento = True
        st.Riempimento.Tipo = CadDatiTinta.TipoRetino.TinteUnite
        st.Riempimento.Colore = g_dp.ParGlo(0).ParColor(39)

        crea_sttr_armaturapalo_esplosistaffesezione_tg_ = st.Indice

    End Function

#End Region

End Module
