' Draws one pile of the DBPalificate store, chosen by index ppal, as segments stacked downward
' from z = 0, with an optional triangular tip, height dimensions and a data label. The constructor
' copies the pile's values into member fields. Drawing and bounds read those copies, while handle
' positions come from the database. PcImposta changes one segment height in the copy and checks
' every height. On a definitive call it either writes the copy back or reloads it, so copy and
' database agree after each committed edit.
Option Strict On
Option Explicit On
Option Infer Off

Friend Class PrxTiPaVite
    Inherits PrxTipoPalo

#Region "Variabili membro"
    ''' <summary>
    ''' m_tv2_pth and m_tv2_ptl give the tip's height and base width. The tip is drawn only when
    ''' both of them and m_tv2_pts are positive. m_tv2_lta is only copied to and from the database.
    ''' </summary>
    Private m_tv2_lta, m_tv2_pth, m_tv2_ptl, m_tv2_pts As Double
    Private m_tv2_connro As Integer
    ''' <summary>
    ''' Each array has 21 slots (indices 0 to 20), filled below m_tv2_connro. m_tv2_conh is each
    ''' segment's height, m_tv2_conde its drawn width, m_tv2_conds the outer width used for spirals
    ''' and dimensions, and m_tv2_conps the spiral pitch.
    ''' </summary>
    Private m_tv2_conh(20), m_tv2_condi(20), m_tv2_conde(20), m_tv2_conds(20), m_tv2_conps(20), m_tv2_conssi(20), m_tv2_consse(20) As Double
#End Region

#Region "Costruttore"
    ''' <summary>
    ''' The database count must not exceed 21, the array size, or the copy loop throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Friend Sub New(ByVal db As DBPalificate, ByVal ppal As Integer, ByVal dquo As Boolean, ByVal ddat As Boolean)
        MyBase.New(db, ppal, dquo, ddat)
        m_tv2_lta = db.tv2_lta(ppal)
        m_tv2_pth = db.tv2_pth(ppal)
        m_tv2_ptl = db.tv2_ptl(ppal)
        m_tv2_pts = db.tv2_pts(ppal)
        m_tv2_connro = db.tv2_connro(ppal)
        For i As Integer = 0 To db.tv2_connro(ppal) - 1
            m_tv2_conh(i) = db.tv2_conh(ppal, i)
            m_tv2_condi(i) = db.tv2_condi(ppal, i)
            m_tv2_conde(i) = db.tv2_conde(ppal, i)
            m_tv2_conds(i) = db.tv2_conds(ppal, i)
            m_tv2_conps(i) = db.tv2_conps(ppal, i)
            m_tv2_conssi(i) = db.tv2_conssi(ppal, i)
            m_tv2_consse(i) = db.tv2_consse(ppal, i)
        Next
    End Sub
#End Region

#Region "Tipo"
    ''' <summary>
    ''' Lets the base class name the element and query the label values for this kind of pile.
    ''' </summary>
    Friend Overrides ReadOnly Property Tipo() As Module1.TipoPalo
        Get
            Return Module1.TipoPalo.PaloViteAcciaio
        End Get
    End Property
#End Region

#Region "Modifica geometria"
    ' sposta punto notevole - nuovo metodo
    Private Function SpostaPuntiNotevoli(ByVal i As Integer, ByVal p As OmniaIS.G2dPunto) As Boolean
        ' An out-of-range index leaves every height unchanged and makes PcImposta return False.
        If (i < 0 OrElse i > m_tv2_connro - 1) Then Return False
        Dim pp As OmniaIS.G2dPunto
        pp = m_db.tv3_baricentro_sup_(m_ppal, i)
        ' Handle i is shown at the segment's bottom point (PcVal), and its new height is the top
        ' point's y minus the dragged y. Example: top y -3 and dragged y -5 give height 2, while a
        ' dragged y of -2 gives -1, which ControllaPuntiNotevoli rejects.
        m_tv2_conh(i) = pp.y - p.y
        Return True
    End Function
    ' controlla punti notevoli
    Private Function ControllaPuntiNotevoli() As Boolean
        ' Heights must be strictly positive; with no segments the check passes.
        For i As Integer = 0 To m_tv2_connro - 1
            If (m_tv2_conh(i) <= 0) Then Return False
        Next
        Return True
    End Function
#End Region

#Region "PcNum - PcVal - PcImposta"
    Public Overrides ReadOnly Property PcNum() As Integer
        Get
            Return m_tv2_connro
        End Get
    End Property
    Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As OmniaIS.G2dPunto
        Get
            Return m_db.tv3_baricentro_inf_(m_ppal, i)
        End Get
    End Property
    ''' <summary>
    ''' The result reports whether all heights are valid, whatever pdef is. With pdef False the new
    ''' height stays only in this object's copy, so drawing and bounds show it while the database
    ''' keeps the old value. With pdef True a valid copy is written to the database and an invalid
    ''' one is replaced by a reload.
    ''' </summary>
    Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As OmniaIS.G2dPunto, ByVal pdef As Boolean) As Boolean
        ' provo a spostare i punti nodali
        If (Not SpostaPuntiNotevoli(i, pc.Arrotondato(2))) Then Return False
        ' controllo punti nodali
        Dim pnot_ok As Boolean = ControllaPuntiNotevoli()
        ' imposto
        If (pdef) Then
            If (pnot_ok) Then
                ' aggiorno db
                m_db.tv2_lta(m_ppal) = m_tv2_lta
                m_db.tv2_pth(m_ppal) = m_tv2_pth
                m_db.tv2_ptl(m_ppal) = m_tv2_ptl
                m_db.tv2_pts(m_ppal) = m_tv2_pts
                m_db.tv2_connro(m_ppal) = m_tv2_connro
                For j As Integer = 0 To m_db.tv2_connro(m_ppal) - 1
                    m_db.tv2_conh(m_ppal, j) = m_tv2_conh(j)
                    m_db.tv2_condi(m_ppal, j) = m_tv2_condi(j)
                    m_db.tv2_conde(m_ppal, j) = m_tv2_conde(j)
                    m_db.tv2_conds(m_ppal, j) = m_tv2_conds(j)
                    m_db.tv2_conps(m_ppal, j) = m_tv2_conps(j)
                    m_db.tv2_conssi(m_ppal, j) = m_tv2_conssi(j)
                    m_db.tv2_consse(m_ppal, j) = m_tv2_consse(j)
                Next
            Else
                ' permuto dati
                m_tv2_lta = m_db.tv2_lta(m_ppal)
                m_tv2_pth = m_db.tv2_pth(m_ppal)
                m_tv2_ptl = m_db.tv2_ptl(m_ppal)
                m_tv2_pts = m_db.tv2_pts(m_ppal)
                m_tv2_connro = m_db.tv2_connro(m_ppal)
                For j As Integer = 0 To m_db.tv2_connro(m_ppal) - 1
                    m_tv2_conh(j) = m_db.tv2_conh(m_ppal, j)
                    m_tv2_condi(j) = m_db.tv2_condi(m_ppal, j)
                    m_tv2_conde(j) = m_db.tv2_conde(m_ppal, j)
                    m_tv2_conds(j) = m_db.tv2_conds(m_ppal, j)
                    m_tv2_conps(j) = m_db.tv2_conps(m_ppal, j)
                    m_tv2_conssi(j) = m_db.tv2_conssi(m_ppal, j)
                    m_tv2_consse(j) = m_db.tv2_consse(m_ppal, j)
                Next
            End If
        End If
        Return pnot_ok
    End Function
#End Region

#Region "PmNum - PmVal"
    Public Overrides ReadOnly Property PmNum() As Integer
        Get
            Return m_tv2_connro
        End Get
    End Property
    Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As OmniaIS.G2dPunto
        Get
            Dim psup, pinf As OmniaIS.G2dPunto
            psup = m_db.tv3_baricentro_sup_(m_ppal, i)
            pinf = m_db.tv3_baricentro_inf_(m_ppal, i)
            ' Halfway (parameter 0.5) between segment i's top and bottom points, both read from
            ' the database.
            Return OmniaIS.G2d.PuntoMedio(psup, pinf, 0.5)
        End Get
    End Property
#End Region

#Region "CadElemento - Proprietà"
    ''' <summary>
    ''' Rectangle in the pile's own coordinates, built from the x and z extents the database
    ''' reports.
    ''' </summary>
    Public Overrides Function Limiti() As OmniaIS.G2dRett
        ' calcolo limiti
        Dim xmin, xmax, zmin, zmax As Double
        m_db.tv3_estremi_x(m_ppal, xmin, xmax)
        m_db.tv3_estremi_z(m_ppal, zmin, zmax)
        Dim res As OmniaIS.G2dRett
        res = New OmniaIS.G2dRett(xmin, zmin, xmax, zmax)
        Return res
    End Function

    Public Overrides Function Limiti(ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As OmniaIS.G2dRett
        ' calcolo base paletto
        Dim lb As Double
        Dim rett_pal As OmniaIS.G2dRett = Limiti()
        ' Mean of width and height. When it is not positive the rectangle is degenerate, so
        ' G2dRett.Nullo is returned, just as DisegnaElemento returns without drawing.
        lb = 0.5 * (rett_pal.Base + rett_pal.Altezza)
        If (lb <= 0) Then Return OmniaIS.G2dRett.Nullo
        ' preparo stile quota
        Dim stqu As OmniaIS.CadStileQuota
        stqu = New OmniaIS.CadStileQuota
        ' imposto stile quota
        CadImpostaStileQuota(stqu)
        ' porto rettangolo limiti nel sist. rif. quota
        rett_pal.Trasforma(tr_rf)
        ' inizializzo limiti
        Dim lim As OmniaIS.G2dRett
        lim = rett_pal
        If (m_dquo) Then
            ' inizializzo z corrente
            Dim zc As Double = 0.0
            ' ciclo principale livelli
            For i As Integer = 0 To m_tv2_connro - 1
                ' calcolo punti interfaccia strutturali
                Dim zs, xsi, xse As Double
                Dim xsi_dx, xse_dx As Double
                ' zc is the top of segment i and zs its bottom. Example: heights 3 and 2 give
                ' spans 0 to -3 and -3 to -5.
                zs = zc - m_tv2_conh(i)
                xsi = -0.5 * m_tv2_conds(i)
                xse = 0.5 * m_tv2_conds(i)
                xsi_dx = -0.5 * m_tv2_conds(i)
                xse_dx = 0.5 * m_tv2_conds(i)
                ' preparo quota
                Dim dato As Double
                Dim stringa_quota As String
                dato = m_tv2_conh(i)
                stringa_quota = g_dp.UnitaMisura.TestoNumero(dato, OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, OmniaIS.UMis.OpzTesto.Predefinito.OpzioniNumero)
                ' Points, text and style must match DisegnaQuota in DisegnaElemento, at x = -0.5 *
                ' m_tv2_conds(i), or the bounds no longer cover the drawn dimension.
                rett_pal = OmniaIS.Cad.LimitiQuota(dis, New OmniaIS.G2dPunto(xsi_dx, zs), New OmniaIS.G2dPunto(xsi, zc), New OmniaIS.G2dPunto(xsi_dx, zs), OmniaIS.Cad.TipoQuota.Verticale, OmniaIS.G2d.Allineamento.SopraCentro, stringa_quota, tr_rf, stqu)
                lim.Includi(rett_pal.PMin)
                lim.Includi(rett_pal.PMax)
                ' ciclo
                zc = zs
            Next
        End If
        ' calcolo limiti dati alfanumerici
        If (m_ddat) Then
            ' Half a dimension text height below the pile, the same offset the drawing passes.
            LimitiDati(dis, tr_rf, ist, lim, 0.5 * stqu.Testo.Altezza)
        End If
        Return lim
    End Function
    Protected Overrides Sub DisegnaElemento(ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal tr_fd As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili, ByVal opzd As OmniaIS.Cad.OpzDisegno)
        ' calcolo base paletto
        Dim lb As Double
        Dim rett_pal As OmniaIS.G2dRett = Limiti()
        lb = 0.5 * (rett_pal.Base + rett_pal.Altezza)
        If (lb <= 0) Then Return
        ' preparo stile quota
        Dim stqu As OmniaIS.CadStileQuota
        ' preparo tratto
        Dim sttr As OmniaIS.CadStileTratto
        sttr = New OmniaIS.CadStileTratto
        CadImpostaStileTratto(sttr)
        ' preparo retino
        Dim stre As OmniaIS.CadStileRetino
        stre = New OmniaIS.CadStileRetino
        CadImpostaStileRetinoSezione(stre)
        ' preparo stile quota
        stqu = New OmniaIS.CadStileQuota
        ' imposto stile quota
        CadImpostaStileQuota(stqu)
        ' inizializzo z corrente
        Dim zc As Double = 0.0
        ' ciclo principale livelli
        For i As Integer = 0 To m_tv2_connro - 1
            ' calcolo punti interfaccia strutturali
            Dim zs, xsi, xse As Double
            Dim xsi_dx, xse_dx As Double
            ' Upper and lower corners share one half-width, so each section is a rectangle
            ' m_tv2_conde wide.
            zs = zc - m_tv2_conh(i)
            xsi = -0.5 * m_tv2_conde(i)
            xse = 0.5 * m_tv2_conde(i)
            xsi_dx = -0.5 * m_tv2_conde(i)
            xse_dx = 0.5 * m_tv2_conde(i)
            ' preparo poligono sezione
            Dim pol_sez As OmniaIS.G2dPoligono
            pol_sez = New OmniaIS.G2dPoligono(4)
            pol_sez.Vertice(0) = New OmniaIS.G2dPunto(xsi, zc)
            pol_sez.Vertice(1) = New OmniaIS.G2dPunto(xse, zc)
            pol_sez.Vertice(2) = New OmniaIS.G2dPunto(xse_dx, zs)
            pol_sez.Vertice(3) = New OmniaIS.G2dPunto(xsi_dx, zs)
            ' disegno sezione
            OmniaIS.Cad.DisegnaPoligono(dis, pol_sez, tr_rf, tr_fd, Color.Black, sttr, stre, opzd)
            ' strutture interne
            If (m_tv2_conds(i) > m_tv2_conde(i) AndAlso m_tv2_conps(i) > 0 AndAlso m_tv2_conssi(i) > 0 AndAlso m_tv2_conssi(i) >= m_tv2_consse(i) AndAlso m_tv2_consse(i) >= 0) Then
                ' calcolo numero passi
                Dim n As Double
                Dim n_intero As Integer
                ' The spiral is drawn only for whole pitches. Example: height 3 and pitch 0.8 give
                ' 3.75, floored to 3 turns, which leaves the last 0.6 without spiral.
                n = m_tv2_conh(i) / m_tv2_conps(i)
                n_intero = Convert.ToInt32(Math.Floor(n))
                ' passi
                If (n_intero > 0) Then
                    Dim poli_elica As OmniaIS.G2dPoligono
                    Dim pt_iniz_elica As OmniaIS.G2dPunto
                    Dim vers_z, vers_x As OmniaIS.G2dVettore
                    For ipasso As Integer = 0 To n_intero - 1
                        ' disegno primo senso
                        pt_iniz_elica = New OmniaIS.G2dPunto(0, zc - (ipasso) * m_tv2_conps(i))
                        vers_z = -1 * OmniaIS.G2dVettore.VersoreJy
                        vers_x = OmniaIS.G2dVettore.VersoreIx
                        poli_elica = dis_prop_armatura_tv_polisemispira(pt_iniz_elica, vers_z, vers_x, 0.45 * m_tv2_conps(i), 0.5 * m_tv2_conde(i), 0.5 * m_tv2_conds(i))
                        OmniaIS.Cad.DisegnaPoligono(dis, poli_elica, tr_rf, tr_fd, Color.Black, sttr, stre, opzd)
                        ' disegno secondo senso
                        pt_iniz_elica = New OmniaIS.G2dPunto(0, zc - (ipasso + 0.9) * m_tv2_conps(i))
                        vers_z = OmniaIS.G2dVettore.VersoreJy
                        vers_x = -1 * OmniaIS.G2dVettore.VersoreIx
                        poli_elica = dis_prop_armatura_tv_polisemispira(pt_iniz_elica, vers_z, vers_x, 0.45 * m_tv2_conps(i), 0.5 * m_tv2_conde(i), 0.5 * m_tv2_conds(i))
                        OmniaIS.Cad.DisegnaPoligono(dis, poli_elica, tr_rf, tr_fd, Color.Black, sttr, stre, opzd)
                    Next ' su passi
                End If
            End If
            If (m_dquo) Then
                ' preparo quota
                Dim dato As Double
                Dim stringa_quota As String
                dato = m_tv2_conh(i)
                stringa_quota = g_dp.UnitaMisura.TestoNumero(dato, OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, OmniaIS.UMis.OpzTesto.Predefinito.OpzioniNumero)
                OmniaIS.Cad.DisegnaQuota(dis, New OmniaIS.G2dPunto(-0.5 * m_tv2_conds(i), zs), New OmniaIS.G2dPunto(-0.5 * m_tv2_conds(i), zc), New OmniaIS.G2dPunto(-0.5 * m_tv2_conds(i), zs), stringa_quota, OmniaIS.Cad.TipoQuota.Verticale, OmniaIS.G2d.Allineamento.SopraCentro, tr_rf, tr_fd, Color.Black, stqu, opzd)
            End If
            ' ciclo
            zc = zs
        Next ' su livelli

        ' --- punta
        ' preparazione punta
        If (m_tv2_pth > 0 AndAlso m_tv2_ptl > 0 AndAlso m_tv2_pts > 0) Then
            ' disegno poligono solidi
            Dim poli_pt As OmniaIS.G2dPoligono
            ' zc now holds the bottom of the last segment, or 0 when there are none, so the tip
            ' hangs from there with its apex m_tv2_pth lower.
            poli_pt = New OmniaIS.G2dPoligono(3)
            poli_pt.Vertice(0) = New OmniaIS.G2dPunto(-0.5 * m_tv2_ptl, zc)
            poli_pt.Vertice(1) = New OmniaIS.G2dPunto(0.5 * m_tv2_ptl, zc)
            poli_pt.Vertice(2) = New OmniaIS.G2dPunto(0, zc - m_tv2_pth)
            OmniaIS.Cad.DisegnaPoligono(dis, poli_pt, tr_rf, tr_fd, Color.Black, sttr, stre, opzd)
        End If

        ' disegna dati alfanumerici
        If (m_ddat) Then EseguiDisegnoDati(dis, tr_rf, tr_fd, ist, opzd, 0.5 * stqu.Testo.Altezza)
    End Sub

#End Region

#Region "CadElemento - Clona e Copia"
    ''' <summary>
    ''' Rebuilt from the database through the constructor, so a height changed only by a
    ''' non-definitive PcImposta is not carried into the clone.
    ''' </summary>
    Public Overrides Function Clone() As OmniaIS.CadElemento
        Dim res As New PrxTiPaVite(m_db, m_ppal, m_dquo, m_ddat)
        Return res
    End Function

#End Region


End Class
