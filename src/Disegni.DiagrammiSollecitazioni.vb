Imports Ios = OmniaIS
'IS_OmniaISBase

Partial Module Disegni

#Region "Sollecitazioni"

    '''----------------------------------------------------------------------------------------
    ''' <summary> Disegna i diagrammi delle sollecitazioni su di un disegno. </summary>
    ''' 
    ''' <param name="db">     Database delle verifiche e dei calcoli. </param>
    ''' <param name="ri">     Dati relativi ai risultati dei calcoli. </param>
    ''' <param name="ipm">    Indice della tipologia di palo da disegnare. </param>
    ''' <param name="icas">   Indice del caso disegnare:<br/>
    '''                       - &gt;= 0 disegna la caso individuato;<br/>
    '''                       - &lt;  0 disegna l'inviluppo dei casi.</param>
    ''' <param name="ises">   Indice della sezione da disegnare:<br/>
    '''                       - &gt;= 0 disegna la sezione individuata;<br/>
    '''                       - &lt;  0 disegna l'inviluppo delle sezioni sul caso.</param>
    ''' <param name="dis">    Riferimento al disegno su cui disegnare il palo in pianta e sezione così
    '''                       composto:<br/>
    '''                       <list type="bullet">
    '''                       <item>01) Sforzo Normale secondo l'asse X;</item>
    '''                       <item>02) Sforzo Normale secondo l'asse Y;</item>
    '''                       <item>03) Sforzo Normale secondo l'asse Z;</item>
    '''                       <item>04) Taglio secondo l'asse X;</item>
    '''                       <item>05) Taglio secondo l'asse Y;</item>
    '''                       <item>06) Momento Flettente secondo l'asse X;</item>
    '''                       <item>07) Momento Flettente secondo l'asse Y;</item>
    '''                       <item>08) Momento Torcente secondo l'asse X;</item>
    '''                       <item>09) Momento Torcente secondo l'asse Y;</item>
    '''                       </list></param>
    ''' <param name="vtr">    Vettore traslazione del diagramma l'inserimento su disegno. </param>
    ''' <param name="disnx">  Se lo sforzo normale sull'asse X viene aggiunto su disegno. </param>
    ''' <param name="disny">  Se lo sforzo normale sull'asse Y viene aggiunto su disegno. </param>
    ''' <param name="disnz">  Se lo sforzo normale sull'asse Z viene aggiunto su disegno. </param>
    ''' <param name="dismx">  Se il momento flettente sull'asse X viene aggiunto su disegno. </param>
    ''' <param name="dismy">  Se il momento flettente sull'asse Y viene aggiunto su disegno. </param>
    ''' <param name="dismz">  Se il momento torcente sull'asse Z viene aggiunto su disegno. </param>
    ''' <param name="cst">    Coefficiente di riduzione delle dimensioni grafiche da usare per
    '''                       l'inserimento su disegno (1 nominale, 1/20 per l'impaginazione, ...). </param>
    ''' <param name="csld">   Coeff.di scala lineatura diagrammi delle sollecitazioni. </param>
    ''' 
    ''' <returns> Se il simbolo delle verifiche del palo è stato disegnato con successo. </returns>
    '''----------------------------------------------------------------------------------------
    Friend Function dis_prop_diag_soll_pm_(ByVal db As DBPalificate, ByVal ri As DBRisultati,
                                           ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer,
                                           ByVal dis As Ios.ICadDisegno, ByVal vtr As Ios.G2dVettore,
                                           ByVal disnx As Boolean, ByVal disny As Boolean, ByVal disnz As Boolean,
                                           ByVal dismx As Boolean, ByVal dismy As Boolean, ByVal dismz As Boolean,
                                           ByVal cst As Double, ByVal csld As Double) As Boolean
        '
        'Layer per disegnare le componenti delle sollecitazioni presenti nel modello FEM
        Dim ilsoll As Integer = dis.Livelli.IndiceDi("SollecitazioniPalo")
        ' The layer is created only when it is missing. A new layer is set not trappable, not
        ' selectable and not readable.
        If (ilsoll < 0) Then
            dis.Livelli.Crea("SollecitazioniPalo", False)
            dis.Livelli.StatoIntrappolabile("SollecitazioniPalo") = False
            dis.Livelli.StatoSelezionabile("SollecitazioniPalo") = False
            dis.Livelli.StatoLeggibile("SollecitazioniPalo") = False
            ' The index of a newly created layer is read as Numero - 1, so the new layer is
            ' expected at the end of the list.
            ilsoll = dis.Livelli.Numero - 1
        End If
        dis.Livelli.Attiva(ilsoll)
        '
        'Lunghezza palo
        Dim lpal As Double = db.tp3_lunghezza_str_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
        'Lunghezza affonto in testa
        Dim laff As Double = Math.Max(lpal * g_dp.ParGlo(0).ParDouble(73), 1.0#)
        '
        'Lunghezza del diagramma
        Dim latx As Double = 0.5# * (lpal + laff)
        'Estremi del fusto del palo
        Dim htm As Double = Nothing
        Dim htw As Double = Nothing
        ' htm and htw start at zero and are then used as the offsets of the far end of the shaft,
        ' for a length of -lpal along the pile angle db.pm2_teta(ipm).
        DBPalificate.tp3_punto_asse_2d(-lpal, db.pm2_teta(ipm), htm, htw)
        ' The shaft head sits at (0, eo2_zppo) and the shaft end at that point plus (htm, htw).
        ' Both are shifted by vtr, so the whole diagram block moves with the insertion vector.
        Dim str_o As Ios.G2dPunto = New Ios.G2dPunto(0.0#, db.eo2_zppo)
        str_o += vtr
        Dim str_e As Ios.G2dPunto = New Ios.G2dPunto(0.0# + htm, db.eo2_zppo + htw)
        str_e += vtr
        'Versore e ortogonale al fusto
        Dim vsf As Ios.G2dVettore = New Ios.G2dVettore(str_o, str_e)
        ' vsf is the unit vector along the shaft. It needs str_o and str_e to differ, so a zero
        ' pile length gives no direction.
        vsf.Versore()
        ' vor is vsf turned by 90 degrees. The graphs are stacked along this direction.
        Dim vor As Ios.G2dVettore = vsf.Ruotato90a()
        '
        'Stili che verranno usati per disegnare le sollecitazioni
        'Linee del grafico
        Dim isttr_gra As Integer = crea_sttr_soll_grafico_(dis, "Sollecitazioni_Grafico", csld)
        'Punti dei diagrammi
        Dim istte_gra As Integer = crea_stte_soll_grafico_(dis, "Sollecitazioni_Grafico", latx, cst)
        'Linea 0 delle sollecitazioni
        Dim isttr_ln0 As Integer = crea_sttr_soll_linea0_(dis, "Sollecitazioni_Linea0")
        'Linee delle sollecitazioni
        Dim isttr_lni As Integer = crea_sttr_soll_lineai_(dis, "Sollecitazioni_LineaI")
        'Stile del testo del titolo [A)]
        Dim istt2_taa As Integer = crea_stte_soll_titoli1_(dis, "Sollecitazioni_Titoli1", latx, cst)
        'Stile del testo del titolo [1]
        Dim istt2_ta1 As Integer = crea_stte_soll_titoli2_(dis, "Sollecitazioni_Titoli2", latx, cst)
        'Stile del testo del titolo [<<-- x]
        Dim istt2_ta4 As Integer = crea_stte_soll_titoli3_(dis, "Sollecitazioni_Titoli3", latx, cst)
        'Stili dei testi
        Dim istre_sfo_test As Integer = crea_sttr_soll_sfondo_(dis, "Sollecitazioni_Sfondo")
        'Fondino del grafico
        Dim istre_sfo As Integer = crea_stre_soll_sfondo_(dis, "Sollecitazioni_Sfondo")
        '
        'Legge le sollecitazioni inviluppo
        Dim prgz() As Double = ri.tp3_lista_prg_z_(ri.pm2_itp(ipm), True)
        '
        'Legge le sollecitazioni sollecitanti (inviluppo max/min)
        Dim lxx As List(Of Double()) = New List(Of Double())
        ' Each values list runs in step with an index list that holds the section number i2 of
        ' every array kept. The two must always be added together, because the index becomes the
        ' series label "ses.N". Only the section is stored, not the case, so with icas < 0 the
        ' same label can appear once per case.
        Dim ilxx As List(Of Integer) = New List(Of Integer)
        Dim lxy As List(Of Double()) = New List(Of Double())
        Dim ilxy As List(Of Integer) = New List(Of Integer)
        Dim lxz As List(Of Double()) = New List(Of Double())
        Dim ilxz As List(Of Integer) = New List(Of Integer)
        Dim lyy As List(Of Double()) = New List(Of Double())
        Dim ilyy As List(Of Integer) = New List(Of Integer)
        Dim lyz As List(Of Double()) = New List(Of Double())
        Dim ilyz As List(Of Integer) = New List(Of Integer)
        Dim lzz As List(Of Double()) = New List(Of Double())
        Dim ilzz As List(Of Integer) = New List(Of Integer)
        'Intervallo dei casi da considerare
        Dim icas0 As Integer = icas
        Dim icas1 As Integer = icas
        ' A negative icas widens the range to every case, 0 .. cc2_nro - 1. With cc2_nro = 0 the
        ' loop does not run and nothing is drawn.
        If (icas < 0) Then
            icas0 = 0
            icas1 = db.cc2_nro - 1
        End If
        For i1 As Integer = icas0 To icas1
            ' A case is skipped when it has fewer sections than the requested ises. A negative
            ' ises always passes this test.
            If (ises <= db.cc2_nses(i1) - 1) Then
                'Intervallo delle sezioni da considerare
                Dim ises0 As Integer = ises
                Dim ises1 As Integer = ises
                ' A negative ises takes every section of the current case, so the envelope mixes
                ' all sections of all selected cases.
                If (ises < 0) Then
                    ises0 = 0
                    ises1 = db.cc2_nses(i1) - 1
                End If
                For i2 As Integer = ises0 To ises1
                    Dim nxx() As Double = ri.so3_lista_Nx_(i1, i2, ipm, 0.0001)
                    ' Components with no data come back as Nothing and are skipped. The six lists
                    ' can therefore end up with different lengths, and each graph checks its own
                    ' Count.
                    If (nxx IsNot Nothing) Then
                        lxx.Add(nxx) : ilxx.Add(i2)
                    End If
                    Dim nxy() As Double = ri.so3_lista_Ny_(i1, i2, ipm, 0.0001)
                    If (nxy IsNot Nothing) Then
                        lxy.Add(nxy) : ilxy.Add(i2)
                    End If
                    Dim nxz() As Double = ri.so3_lista_Nz_(i1, i2, ipm, 0.0001)
                    If (nxz IsNot Nothing) Then
                        lxz.Add(nxz) : ilxz.Add(i2)
                    End If
                    ' The list names are crossed. Mx goes into lyy, My into lyz and Mz into lzz,
                    ' while Nx, Ny and Nz go into lxx, lxy and lxz. The drawing blocks below pick
                    ' the lists by these names.
                    Dim mxx() As Double = ri.so3_lista_Mx_(i1, i2, ipm, 0.0001)
                    If (mxx IsNot Nothing) Then
                        lyy.Add(mxx) : ilyy.Add(i2)
                    End If
                    Dim mxy() As Double = ri.so3_lista_My_(i1, i2, ipm, 0.0001)
                    If (mxy IsNot Nothing) Then
                        lyz.Add(mxy) : ilyz.Add(i2)
                    End If
                    Dim mxz() As Double = ri.so3_lista_Mz_(i1, i2, ipm, 0.0001)
                    If (mxz IsNot Nothing) Then
                        lzz.Add(mxz) : ilzz.Add(i2)
                    End If
                Next
            End If
        Next
        '
        'Disegna i diagrammi delle sollecitazioni su disegno
        Dim latit As Boolean = False
        ' The X axis of every graph runs the full pile length along the shaft. The Y axis is laff
        ' long and perpendicular to it, so each graph fills a band laff wide beside the pile.
        Dim txasse As Ios.G2dVettore = vsf * lpal
        Dim typal As Ios.G2dVettore = vor * laff
        ' The first graph starts at the shaft head. From then on ftit_i carries the origin of the
        ' next graph.
        Dim ftit_i As Ios.G2dPunto = str_o
        '
        Dim datf As Ios.CadDisegniStandard.DatiGrafico = New Ios.CadDisegniStandard.DatiGrafico()
        ' The order of drawing is Mx, Vy, My, Vx, Nz, Tz. Each graph is drawn only when its flag
        ' is set and its list holds at least one series. datf is reused across graphs, but every
        ' block sets all its fields again.
        If (dismx AndAlso (lyy.Count > 0)) Then
            'Crea la lista dei diagrammi da mettere in grafico
            Dim dats() As Ios.CadDisegniStandard.DatiSerie
            ReDim dats(lyy.Count - 1)
            For i As Integer = 0 To lyy.Count - 1
                ' All series share prgz as abscissa. The label is the 1-based section number.
                dats(i) = New Ios.CadDisegniStandard.DatiSerie(prgz, lyy.Item(i),
                                                               g_dp.ParGlo(0).ParColor(48),
                                                               g_dp.ParGlo(0).ParColor(47),
                                                               String.Format("ses.{0}", ilyy.Item(i) + 1), 1)
            Next
            'Disegna il grafico su disegno
            If (latit) Then
                ' Before every graph after the first, a gap is added along vor. Dividing typal by
                ' its length gives the unit vector, and this is scaled by 2.4 * ParDouble(80) *
                ' latx * cst, which is 2.4 Titoli2 text heights without the 0.001 floor. Example:
                ' ParDouble(80) = 0.01, latx = 630, cst = 1 gives 6.3 per height, a gap of 15.12.
                ftit_i += typal * (2.4# * g_dp.ParGlo(0).ParDouble(80) * latx * cst /
                                   typal.Modulo)
            End If
            datf.Origine = ftit_i
            datf.AsseX = txasse
            datf.AsseY = typal
            datf.NumeroDecimaliX = 1
            datf.ValoriIntermediX = True
            datf.NumeroDecimaliY = 1
            datf.ValoriIntermediY = True
            datf.Titolo = "Momento Flettente (asse X)"
            datf.TitoloX = "z[cm]"
            datf.TitoloY = "Mx[daNcm]"
            ' No markers are passed (empty DatiPallino array). The same style indices serve every
            ' graph.
            Ios.CadDisegniStandard.DisegnaGrafico(datf, dats, New Ios.CadDisegniStandard.DatiPallino() {}, dis,
                                                  isttr_gra, istte_gra, 1, 1,
                                                  istt2_taa, istt2_ta1, istt2_ta4,
                                                  isttr_ln0, isttr_lni, istre_sfo_test, istre_sfo)
            ' latit records that at least one graph has been drawn. It decides both the gap before
            ' the next graph and the return value.
            latit = True
            'Aggiorna l'origine del prossimo disegno
            ftit_i += typal
            ' After a graph, the origin moves past its band (typal, laff long) plus 1.2 Titoli1
            ' text heights, where one height is ParDouble(78) * latx * cst. Example: laff = 60,
            ' ParDouble(78) = 0.02, latx = 630, cst = 1 gives 60 + 1.2 * 12.6 = 75.12.
            ftit_i += typal * (1.2# * g_dp.ParGlo(0).ParDouble(78) * latx * cst /
                               typal.Modulo)
        End If
        If (disny AndAlso (lxy.Count > 0)) Then
            'Crea la lista dei diagrammi da mettere in grafico
            Dim dats() As Ios.CadDisegniStandard.DatiSerie
            ReDim dats(lxy.Count - 1)
            For i As Integer = 0 To lxy.Count - 1
                ' The arrays read by so3_lista_Ny_ are drawn here under the title "Taglio (asse
                ' Y)" with axis Vy.
                dats(i) = New Ios.CadDisegniStandard.DatiSerie(prgz, lxy.Item(i),
                                                               g_dp.ParGlo(0).ParColor(46),
                                                               g_dp.ParGlo(0).ParColor(45),
                                                               String.Format("ses.{0}", ilxy.Item(i) + 1), 1)
            Next
            'Disegna il grafico su disegno
            If (latit) Then
                ftit_i += typal * (2.4# * g_dp.ParGlo(0).ParDouble(80) * latx * cst /
                                   typal.Modulo)
            End If
            datf.Origine = ftit_i
            datf.AsseX = txasse
            datf.AsseY = typal
            datf.NumeroDecimaliX = 1
            datf.ValoriIntermediX = True
            datf.NumeroDecimaliY = 1
            datf.ValoriIntermediY = True
            datf.Titolo = "Taglio (asse Y)"
            datf.TitoloX = "z[cm]"
            datf.TitoloY = "Vy[daN]"
            Ios.CadDisegniStandard.DisegnaGrafico(datf, dats, New Ios.CadDisegniStandard.DatiPallino() {}, dis,
                                                  isttr_gra, istte_gra, 1, 1,
                                                  istt2_taa, istt2_ta1, istt2_ta4,
                                                  isttr_ln0, isttr_lni, istre_sfo_test, istre_sfo)
            latit = True
            'Aggiorna l'origine del prossimo disegno
            ftit_i += typal
            ftit_i += typal * (1.2# * g_dp.ParGlo(0).ParDouble(78) * latx * cst /
                               typal.Modulo)
        End If
        If (dismy AndAlso (lyz.Count > 0)) Then
            'Crea la lista dei diagrammi da mettere in grafico
            Dim dats() As Ios.CadDisegniStandard.DatiSerie
            ReDim dats(lyz.Count - 1)
            For i As Integer = 0 To lyz.Count - 1
                ' This uses the same colour pair as the Mx graph, ParColor(48) and ParColor(47).
                dats(i) = New Ios.CadDisegniStandard.DatiSerie(prgz, lyz.Item(i),
                                                               g_dp.ParGlo(0).ParColor(48),
                                                               g_dp.ParGlo(0).ParColor(47),
                                                               String.Format("ses.{0}", ilyz.Item(i) + 1), 1)
            Next
            'Disegna il grafico su disegno
            If (latit) Then
                ftit_i += typal * (2.4# * g_dp.ParGlo(0).ParDouble(80) * latx * cst /
                                   typal.Modulo)
            End If
            datf.Origine = ftit_i
            datf.AsseX = txasse
            datf.AsseY = typal
            datf.NumeroDecimaliX = 1
            datf.ValoriIntermediX = True
            datf.NumeroDecimaliY = 1
            datf.ValoriIntermediY = True
            datf.Titolo = "Momento Flettente (asse Y)"
            datf.TitoloX = "z[cm]"
            datf.TitoloY = "My[daNcm]"
            Ios.CadDisegniStandard.DisegnaGrafico(datf, dats, New Ios.CadDisegniStandard.DatiPallino() {}, dis,
                                                  isttr_gra, istte_gra, 1, 1,
                                                  istt2_taa, istt2_ta1, istt2_ta4,
                                                  isttr_ln0, isttr_lni, istre_sfo_test, istre_sfo)
            latit = True
            'Aggiorna l'origine del prossimo disegno
            ftit_i += typal
            ftit_i += typal * (1.2# * g_dp.ParGlo(0).ParDouble(78) * latx * cst /
                               typal.Modulo)
        End If
        If (disnx AndAlso (lxx.Count > 0)) Then
            'Crea la lista dei diagrammi da mettere in grafico
            Dim dats() As Ios.CadDisegniStandard.DatiSerie
            ReDim dats(lxx.Count - 1)
            For i As Integer = 0 To lxx.Count - 1
                ' The arrays read by so3_lista_Nx_ are drawn here under the title "Taglio (asse
                ' X)" with axis Vx, with the same colours as the Vy graph.
                dats(i) = New Ios.CadDisegniStandard.DatiSerie(prgz, lxx.Item(i),
                                                               g_dp.ParGlo(0).ParColor(46),
                                                               g_dp.ParGlo(0).ParColor(45),
                                                               String.Format("ses.{0}", ilxx.Item(i) + 1), 1)
            Next
            'Disegna il grafico su disegno
            If (latit) Then
                ftit_i += typal * (2.4# * g_dp.ParGlo(0).ParDouble(80) * latx * cst /
                                   typal.Modulo)
            End If
            datf.Origine = ftit_i
            datf.AsseX = txasse
            datf.AsseY = typal
            datf.NumeroDecimaliX = 1
            datf.ValoriIntermediX = True
            datf.NumeroDecimaliY = 1
            datf.ValoriIntermediY = True
            datf.Titolo = "Taglio (asse X)"
            datf.TitoloX = "z[cm]"
            datf.TitoloY = "Vx[daN]"
            Ios.CadDisegniStandard.DisegnaGrafico(datf, dats, New Ios.CadDisegniStandard.DatiPallino() {}, dis,
                                                  isttr_gra, istte_gra, 1, 1,
                                                  istt2_taa, istt2_ta1, istt2_ta4,
                                                  isttr_ln0, isttr_lni, istre_sfo_test, istre_sfo)
            latit = True
            'Aggiorna l'origine del prossimo disegno
            ftit_i += typal
            ftit_i += typal * (1.2# * g_dp.ParGlo(0).ParDouble(78) * latx * cst /
                               typal.Modulo)
        End If
        If (disnz AndAlso (lxz.Count > 0)) Then
            'Crea la lista dei diagrammi da mettere in grafico
            Dim dats() As Ios.CadDisegniStandard.DatiSerie
            ReDim dats(lxz.Count - 1)
            For i As Integer = 0 To lxz.Count - 1
                ' Only the arrays from so3_lista_Nz_ are drawn under a normal-force title.
                dats(i) = New Ios.CadDisegniStandard.DatiSerie(prgz, lxz.Item(i),
                                                               g_dp.ParGlo(0).ParColor(44),
                                                               g_dp.ParGlo(0).ParColor(43),
                                                               String.Format("ses.{0}", ilxz.Item(i) + 1), 1)
            Next
            'Disegna il grafico su disegno
            If (latit) Then
                ftit_i += typal * (2.4# * g_dp.ParGlo(0).ParDouble(80) * latx * cst /
                                   typal.Modulo)
            End If
            datf.Origine = ftit_i
            datf.AsseX = txasse
            datf.AsseY = typal
            datf.NumeroDecimaliX = 1
            datf.ValoriIntermediX = True
            datf.NumeroDecimaliY = 1
            datf.ValoriIntermediY = True
            datf.Titolo = "Sforzo Normale (asse Z)"
            datf.TitoloX = "z[cm]"
            datf.TitoloY = "Nz[daN]"
            Ios.CadDisegniStandard.DisegnaGrafico(datf, dats, New Ios.CadDisegniStandard.DatiPallino() {}, dis,
                                                  isttr_gra, istte_gra, 1, 1,
                                                  istt2_taa, istt2_ta1, istt2_ta4,
                                                  isttr_ln0, isttr_lni, istre_sfo_test, istre_sfo)
            latit = True
            'Aggiorna l'origine del prossimo disegno
            ftit_i += typal
            ftit_i += typal * (1.2# * g_dp.ParGlo(0).ParDouble(78) * latx * cst /
                               typal.Modulo)
        End If
        If (dismz AndAlso (lzz.Count > 0)) Then
            'Crea la lista dei diagrammi da mettere in grafico
            Dim dats() As Ios.CadDisegniStandard.DatiSerie
            ReDim dats(lzz.Count - 1)
            For i As Integer = 0 To lzz.Count - 1
                dats(i) = New Ios.CadDisegniStandard.DatiSerie(prgz, lzz.Item(i),
                                                               g_dp.ParGlo(0).ParColor(83),
                                                               g_dp.ParGlo(0).ParColor(49),
                                                               String.Format("ses.{0}", ilzz.Item(i) + 1), 1)
            Next
            'Disegna il grafico su disegno
            If (latit) Then
                ftit_i += typal * (2.4# * g_dp.ParGlo(0).ParDouble(80) * latx * cst /
                                   typal.Modulo)
            End If
            datf.Origine = ftit_i
            datf.AsseX = txasse
            datf.AsseY = typal
            datf.NumeroDecimaliX = 1
            datf.ValoriIntermediX = True
            datf.NumeroDecimaliY = 1
            datf.ValoriIntermediY = True
            datf.Titolo = "Momento Torcente (asse Z)"
            datf.TitoloX = "z[cm]"
            datf.TitoloY = "Tz[daNcm]"
            Ios.CadDisegniStandard.DisegnaGrafico(datf, dats, New Ios.CadDisegniStandard.DatiPallino() {}, dis,
                                                  isttr_gra, istte_gra, 1, 1,
                                                  istt2_taa, istt2_ta1, istt2_ta4,
                                                  isttr_ln0, isttr_lni, istre_sfo_test, istre_sfo)
            ' After the last block, latit is the return value. It is False when every flag is off
            ' or every selected list is empty.
            latit = True
            'Aggiorna l'origine del prossimo disegno
            ftit_i += typal
            ftit_i += typal * (1.2# * g_dp.ParGlo(0).ParDouble(78) * latx * cst /
                               typal.Modulo)
        End If
        '
        'Disegno riuscito
        Return latit
        '
    End Function

    '''----------------------------------------------------------------------------------------
    ''' <summary> Restituisce l'immagine dei diagrammi delle sollecitazioni su palo. 
    ''' N.B. non e' possibile recuperare i dati delle serie. </summary>
    ''' 
    ''' <param name="db">     Database delle verifiche e dei calcoli. </param>
    ''' <param name="ri">     Dati relativi ai risultati dei calcoli. </param>
    ''' <param name="ipm">    Indice della tipologia di palo da disegnare. </param>
    ''' <param name="icas">   Indice del caso disegnare:<br/>
    '''                       - &gt;= 0 disegna la caso individuato;<br/>
    '''                       - &lt;  0 disegna l'inviluppo dei casi.</param>
    ''' <param name="ises">   Indice della sezione da disegnare:<br/>
    '''                       - &gt;= 0 disegna la sezione individuata;<br/>
    '''                       - &lt;  0 disegna l'inviluppo delle sezioni sul caso.</param>
    ''' <param name="disnx">  Se lo sforzo normale sull'asse X viene aggiunto su disegno. </param>
    ''' <param name="disny">  Se lo sforzo normale sull'asse Y viene aggiunto su disegno. </param>
    ''' <param name="disnz">  Se lo sforzo normale sull'asse Z viene aggiunto su disegno. </param>
    ''' <param name="dismx">  Se il momento flettente sull'asse X viene aggiunto su disegno. </param>
    ''' <param name="dismy">  Se il momento flettente sull'asse Y viene aggiunto su disegno. </param>
    ''' <param name="dismz">  Se il momento torcente sull'asse Z viene aggiunto su disegno. </param>
    ''' <param name="cst">    Coefficiente di riduzione delle dimensioni grafiche da usare per
    '''                       l'inserimento su disegno (1 nominale, 1/20 per l'impaginazione, ...). </param>
    ''' <param name="csld">   Coeff.di scala lineatura diagrammi delle sollecitazioni. </param>
    ''' <param name="dimpix"> Dimensione immagine in pixel. </param>
    ''' <param name="colsf">  Colore sfondo. </param>
    ''' 
    ''' <returns> Immagine del diagramma delle sollecitazioni. </returns>
    '''----------------------------------------------------------------------------------------
    Friend Function img_prop_diag_soll_pm_(ByVal db As DBPalificate, ByVal ri As DBRisultati,
                                           ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer,
                                           ByVal disnx As Boolean, ByVal disny As Boolean, ByVal disnz As Boolean,
                                           ByVal dismx As Boolean, ByVal dismy As Boolean, ByVal dismz As Boolean,
                                           ByVal cst As Double, ByVal csld As Double,
                                           ByVal dimpix As Integer, ByVal colsf As Drawing.Color) As Drawing.Bitmap
        'Disegno temporaneo
        Dim dis As Ios.CadDisegno = New Ios.CadDisegno()
        'Colore dello sfondo
        dis.ColoreSfondo = colsf
        ' The drawing is new and vtr is zero, so the graphs start from (0, eo2_zppo). The Boolean
        ' result is not checked, so an image is produced even when no graph was drawn.
        dis_prop_diag_soll_pm_(db, ri, ipm, icas, ises, dis, Ios.G2dVettore.Zero,
                               disnx, disny, disnz, dismx, dismy, dismz, cst, csld)
        ' dimpix is the only size given. The returned bitmap belongs to the caller, who must
        ' dispose it.
        Dim bmp As Drawing.Bitmap = Ios.Cad.ImmagineBitmap(dis, dimpix)
        Return bmp
        '
    End Function

    '''----------------------------------------------------------------------------------------
    ''' <summary> Registra un file jpg dei diagrammi delle sollecitazioni su palo.
    ''' N.B. non e' possibile recuperare i dati delle serie. </summary>
    ''' 
    ''' <param name="nf">     Nome del file. </param>
    ''' <param name="db">     Database delle verifiche e dei calcoli. </param>
    ''' <param name="ri">     Dati relativi ai risultati dei calcoli. </param>
    ''' <param name="ipm">    Indice della tipologia di palo da disegnare. </param>
    ''' <param name="icas">   Indice del caso disegnare:<br/>
    '''                       - &gt;= 0 disegna la caso individuato;<br/>
    '''                       - &lt;  0 disegna l'inviluppo dei casi.</param>
    ''' <param name="ises">   Indice della sezione da disegnare:<br/>
    '''                       - &gt;= 0 disegna la sezione individuata;<br/>
    '''                       - &lt;  0 disegna l'inviluppo delle sezioni sul caso.</param>
    ''' <param name="disnx">  Se lo sforzo normale sull'asse X viene aggiunto su disegno. </param>
    ''' <param name="disny">  Se lo sforzo normale sull'asse Y viene aggiunto su disegno. </param>
    ''' <param name="disnz">  Se lo sforzo normale sull'asse Z viene aggiunto su disegno. </param>
    ''' <param name="dismx">  Se il momento flettente sull'asse X viene aggiunto su disegno. </param>
    ''' <param name="dismy">  Se il momento flettente sull'asse Y viene aggiunto su disegno. </param>
    ''' <param name="dismz">  Se il momento torcente sull'asse Z viene aggiunto su disegno. </param>
    ''' <param name="cst">    Coefficiente di riduzione delle dimensioni grafiche da usare per
    '''                       l'inserimento su disegno (1 nominale, 1/20 per l'impaginazione, ...). </param>
    ''' <param name="csld">   Coeff.di scala lineatura diagrammi delle sollecitazioni. </param>
    ''' <param name="dimpix"> Dimensione immagine in pixel. </param>
    ''' <param name="colsf">  Colore sfondo. </param>
    '''----------------------------------------------------------------------------------------
    Friend Sub file_prop_diag_soll_pm_(ByVal nf As String, ByVal db As DBPalificate, ByVal ri As DBRisultati,
                                       ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer,
                                       ByVal disnx As Boolean, ByVal disny As Boolean, ByVal disnz As Boolean,
                                       ByVal dismx As Boolean, ByVal dismy As Boolean, ByVal dismz As Boolean,
                                       ByVal cst As Double, ByVal csld As Double,
                                       ByVal dimpix As Integer, ByVal colsf As Drawing.Color)
        '
        Dim bmp As Drawing.Bitmap = img_prop_diag_soll_pm_(db, ri, ipm, icas, ises, disnx, disny, disnz,
                                                           dismx, dismy, dismz, cst, csld, dimpix, colsf)
        Try
            ' Saving with ImageFormat.Jpeg writes JPEG data whatever extension nf has.
            bmp.Save(nf, Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            ' The bitmap does not leave this method, so it is released here.
            bmp.Dispose()
        End Try
        '
    End Sub

    '''----------------------------------------------------------------------------------------
    ''' <summary> Restituisce l'indice dello stile e eventualmente del tratto, per definire le
    ''' linee del grafico del diagramma delle sollecitazioni. </summary>
    ''' 
    ''' <param name="dis">    Riferimento al disegno. </param>
    ''' <param name="nomest"> Nome propostoper lo stile. </param>
    ''' <param name="csld">   Coeff.di scala lineatura diagrammi delle sollecitazioni. </param>
    ''' 
    ''' <returns> Indice dello stile. </returns>
    '''----------------------------------------------------------------------------------------
    Private Function crea_sttr_soll_grafico_(ByVal dis As Ios.ICadDisegno, ByVal nomest As String,
                                             ByVal csld As Double) As Integer
        '
        'Crea lo stile del grafico
        Dim sttr_gra As Ios.CadStileTratto = Nothing
        ' Styles are found or created by name. An existing style is reused, but its thickness and
        ' units are set again on every call, so the style keeps the values of the last call.
        If (Not dis.Stili.ContieneStileTratto(nomest)) Then
            sttr_gra = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            sttr_gra = dis.Stili.StileTratto(nomest)
        End If
        'Crea lo stile delle linee del grafico
        Dim spes As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(76) * csld), 0.001F)
        ' The thickness is ParDouble(76) scaled by csld, with a floor of 0.001. A zero or negative
        ' parameter or csld still gives a positive width. Example: 0.25 * 2 = 0.5.
        sttr_gra.Tratto.Spessore = spes
        ' In_mm makes the thickness a size in millimetres.
        sttr_gra.DimensioniStile = Ios.Cad.DimensioniStile.In_mm
        'Niente riempimento del grafico
        sttr_gra.UsaRiempimento = False
        'Restituisce l'indice dello stile
        Return sttr_gra.Indice
        '
    End Function

    '''----------------------------------------------------------------------------------------
    ''' <summary> Restituisce l'indice dello stile e eventualmente per definire i punti e 
    ''' interlinee del diagramma delle sollecitazioni. </summary>
    ''' 
    ''' <param name="dis">    Riferimento al disegno. </param>
    ''' <param name="nomest"> Nome propostoper lo stile. </param>
    ''' <param name="lrif">   Lunghezza di riferimento per assegnare la dimensione del testo. </param>
    ''' <param name="cst">    Coefficiente di riduzione delle dimensioni grafiche da usare per
    '''                       l'inserimento su disegno (1 nominale, 1/20 per l'impaginazione, ...). </param>
    ''' 
    ''' <returns> Indice dello stile. </returns>
    '''----------------------------------------------------------------------------------------
    Private Function crea_stte_soll_grafico_(ByVal dis As Ios.ICadDisegno, ByVal nomest As String,
                                             ByVal lrif As Double, ByVal cst As Double) As Integer
        '
        'Crea lo stile del grafico
        Dim stte_gra As Ios.CadStileTesto = Nothing
        If (Not dis.Stili.ContieneStileTesto(nomest)) Then
            ' The name "Sollecitazioni_Grafico" is also used for the line style from
            ' crea_sttr_soll_grafico_. Text styles are looked up separately, through
            ' ContieneStileTesto and StileTesto.
            stte_gra = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            stte_gra = dis.Stili.StileTesto(nomest)
        End If
        'Imposta le dimensioni dello stile
        Dim alte As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(77) * lrif * cst), 0.001F)
        stte_gra.DimensioniStile = Ios.Cad.DimensioniStile.In_mm
        ' The height is ParDouble(77) * lrif * cst, where lrif is latx from the caller, with a
        ' floor of 0.001. Example: 0.02 * 630 * 0.05 = 0.63 mm.
        stte_gra.Testo.Altezza = alte
        stte_gra.RiempimentoTesto.Tipo = Ios.CadDatiTinta.TipoRetino.Solido
        stte_gra.RiempimentoTesto.Colore = Drawing.Color.Black
        'Restituisce l'indice dello stile
        Return stte_gra.Indice
        '
    End Function

    '''----------------------------------------------------------------------------------------
    ''' <summary> Restituisce l'indice dello stile e eventualmente per definire la linea 0 
    ''' del diagramma delle sollecitazioni. </summary>
    ''' 
    ''' <param name="dis">    Riferimento al disegno. </param>
    ''' <param name="nomest"> Nome propostoper lo stile. </param>
    ''' 
    ''' <returns> Indice dello stile. </returns>
    '''----------------------------------------------------------------------------------------
    Private Function crea_sttr_soll_linea0_(ByVal dis As Ios.ICadDisegno, ByVal nomest As String) As Integer
        '
        'Crea lo stile del grafico
        Dim sttr_ln0 As Ios.CadStileTratto = Nothing
        If (Not dis.Stili.ContieneStileTratto(nomest)) Then
            sttr_ln0 = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            sttr_ln0 = dis.Stili.StileTratto(nomest)
        End If
        'Crea lo stile delle linee del grafico
        Dim spes As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(76)), 0.001F)
        ' This uses the same base thickness as the graph lines, ParDouble(76), but without csld,
        ' so the zero line does not follow the diagram line scale.
        sttr_ln0.Tratto.Spessore = spes
        ' The dash and the gap follow the thickness in a 2:1 ratio. Example: spes = 0.2 gives a
        ' dash of 1.0 and a gap of 0.5.
        sttr_ln0.Tratto.Tratteggio = {5.0F * spes, 2.5F * spes}
        sttr_ln0.DimensioniStile = Ios.Cad.DimensioniStile.In_mm
        'Niente riempimento del grafico
        sttr_ln0.UsaRiempimento = False
        'Restituisce l'indice dello stile
        Return sttr_ln0.Indice
        '
    End Function

    '''----------------------------------------------------------------------------------------
    ''' <summary> Restituisce l'indice dello stile e eventualmente per definire la linea I 
    ''' del diagramma delle sollecitazioni. </summary>
    ''' 
    ''' <param name="dis">    Riferimento al disegno. </param>
    ''' <param name="nomest"> Nome propostoper lo stile. </param>
    ''' 
    ''' <returns> Indice dello stile. </returns>
    '''----------------------------------------------------------------------------------------
    Private Function crea_sttr_soll_lineai_(ByVal dis As Ios.ICadDisegno, ByVal nomest As String) As Integer
        '
        'Crea lo stile del grafico
        Dim sttr_lni As Ios.CadStileTratto = Nothing
        If (Not dis.Stili.ContieneStileTratto(nomest)) Then
            sttr_lni = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            sttr_lni = dis.Stili.StileTratto(nomest)
        End If
        'Crea lo stile delle linee del grafico
        Dim spes As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(119)), 0.001F)
        ' The thickness comes from ParDouble(119). The dash pattern keeps the same 2:1 ratio as
        ' the zero line.
        sttr_lni.Tratto.Spessore = spes
        sttr_lni.Tratto.Tratteggio = {5.0F * spes, 2.5F * spes}
        sttr_lni.DimensioniStile = Ios.Cad.DimensioniStile.In_mm
        'Niente riempimento del grafico
        sttr_lni.UsaRiempimento = False
        'Restituisce l'indice dello stile
        Return sttr_lni.Indice
        '
    End Function

    '''----------------------------------------------------------------------------------------
    ''' <summary> Restituisce l'indice dello stile e eventualmente per definire i punti e 
    ''' interlinee del diagramma delle sollecitazioni. </summary>
    ''' 
    ''' <param name="dis">    Riferimento al disegno. </param>
    ''' <param name="nomest"> Nome propostoper lo stile. </param>
    ''' <param name="lrif">   Lunghezza di riferimento per assegnare la dimensione del testo. </param>
    ''' <param name="cst">    Coefficiente di riduzione delle dimensioni grafiche da usare per
    '''                       l'inserimento su disegno (1 nominale, 1/20 per l'impaginazione, ...). </param>
    ''' 
    ''' <returns> Indice dello stile. </returns>
    '''----------------------------------------------------------------------------------------
    Private Function crea_stte_soll_titoli1_(ByVal dis As Ios.ICadDisegno, ByVal nomest As String,
                                             ByVal lrif As Double, ByVal cst As Double) As Integer
        '
        'Crea lo stile del grafico
        Dim stte_tit As Ios.CadStileTesto = Nothing
        If (Not dis.Stili.ContieneStileTesto(nomest)) Then
            stte_tit = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            stte_tit = dis.Stili.StileTesto(nomest)
        End If
        'Imposta le dimensioni dello stile
        Dim alte As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(78) * lrif * cst), 0.001F)
        stte_tit.DimensioniStile = Ios.Cad.DimensioniStile.In_mm
        ' The Titoli1 height uses ParDouble(78). The caller uses the same product, ParDouble(78) *
        ' latx * cst, to size the space after each graph, so changing that parameter moves both.
        stte_tit.Testo.Altezza = alte
        stte_tit.RiempimentoTesto.Tipo = Ios.CadDatiTinta.TipoRetino.Solido
        stte_tit.RiempimentoTesto.Colore = Drawing.Color.Black
        'Restituisce l'indice dello stile
        Return stte_tit.Indice
        '
    End Function

    '''----------------------------------------------------------------------------------------
    ''' <summary> Restituisce l'indice dello stile e eventualmente per definire i punti e 
    ''' interlinee del diagramma delle sollecitazioni. </summary>
    ''' 
    ''' <param name="dis">    Riferimento al disegno. </param>
    ''' <param name="nomest"> Nome propostoper lo stile. </param>
    ''' <param name="lrif">   Lunghezza di riferimento per assegnare la dimensione del testo. </param>
    ''' <param name="cst">    Coefficiente di riduzione delle dimensioni grafiche da usare per
    '''                       l'inserimento su disegno (1 nominale, 1/20 per l'impaginazione, ...). </param>
    ''' 
    ''' <returns> Indice dello stile. </returns>
    '''----------------------------------------------------------------------------------------
    Private Function crea_stte_soll_titoli2_(ByVal dis As Ios.ICadDisegno, ByVal nomest As String,
                                             ByVal lrif As Double, ByVal cst As Double) As Integer
        '
        'Crea lo stile del grafico
        Dim stte_tit As Ios.CadStileTesto = Nothing
        If (Not dis.Stili.ContieneStileTesto(nomest)) Then
            stte_tit = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            stte_tit = dis.Stili.StileTesto(nomest)
        End If
        'Imposta le dimensioni dello stile
        Dim alte As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(80) * lrif * cst), 0.001F)
        stte_tit.DimensioniStile = Ios.Cad.DimensioniStile.In_mm
        ' The Titoli2 height uses ParDouble(80). The caller also reuses this product for the gap
        ' before each graph after the first.
        stte_tit.Testo.Altezza = alte
        stte_tit.RiempimentoTesto.Tipo = Ios.CadDatiTinta.TipoRetino.Solido
        stte_tit.RiempimentoTesto.Colore = Drawing.Color.Black
        'Restituisce l'indice dello stile
        Return stte_tit.Indice
        '
    End Function

    '''----------------------------------------------------------------------------------------
    ''' <summary> Restituisce l'indice dello stile e eventualmente per definire i punti e 
    ''' interlinee del diagramma delle sollecitazioni. </summary>
    ''' 
    ''' <param name="dis">    Riferimento al disegno. </param>
    ''' <param name="nomest"> Nome propostoper lo stile. </param>
    ''' <param name="lrif">   Lunghezza di riferimento per assegnare la dimensione del testo. </param>
    ''' <param name="cst">    Coefficiente di riduzione delle dimensioni grafiche da usare per
    '''                       l'inserimento su disegno (1 nominale, 1/20 per l'impaginazione, ...). </param>
    ''' 
    ''' <returns> Indice dello stile. </returns>
    '''----------------------------------------------------------------------------------------
    Private Function crea_stte_soll_titoli3_(ByVal dis As Ios.ICadDisegno, ByVal nomest As String,
                                             ByVal lrif As Double, ByVal cst As Double) As Integer
        '
        'Crea lo stile del grafico
        Dim stte_tit As Ios.CadStileTesto = Nothing
        If (Not dis.Stili.ContieneStileTesto(nomest)) Then
            stte_tit = dis.Stili.AggiungiStileTesto(nomest, 1.0F, "Arial", False)
        Else
            stte_tit = dis.Stili.StileTesto(nomest)
        End If
        'Imposta le dimensioni dello stile
        Dim alte As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(82) * lrif * cst), 0.001F)
        stte_tit.DimensioniStile = Ios.Cad.DimensioniStile.In_mm
        ' The Titoli3 height uses ParDouble(82). The caller's layout does not reuse this
        ' parameter.
        stte_tit.Testo.Altezza = alte
        stte_tit.RiempimentoTesto.Tipo = Ios.CadDatiTinta.TipoRetino.Solido
        stte_tit.RiempimentoTesto.Colore = Drawing.Color.Black
        'Restituisce l'indice dello stile
        Return stte_tit.Indice
        '
    End Function

    '''----------------------------------------------------------------------------------------
    ''' <summary> Restituisce l'indice dello stile e eventualmente per definire lo sfondo 
    ''' del diagramma delle sollecitazioni. </summary>
    ''' 
    ''' <param name="dis">    Riferimento al disegno. </param>
    ''' <param name="nomest"> Nome propostoper lo stile. </param>
    ''' 
    ''' <returns> Indice dello stile. </returns>
    '''----------------------------------------------------------------------------------------
    Private Function crea_sttr_soll_sfondo_(ByVal dis As Ios.ICadDisegno, ByVal nomest As String) As Integer
        '
        'Crea lo stile del grafico
        Dim sttr_sfo As Ios.CadStileTratto = Nothing
        ' This line style shares the name Sollecitazioni_Sfondo with the hatch style from
        ' crea_stre_soll_sfondo_. The two are looked up with separate methods, ContieneStileTratto
        ' and ContieneStileRetino.
        If (Not dis.Stili.ContieneStileTratto(nomest)) Then
            sttr_sfo = dis.Stili.AggiungiStileTratto(nomest, 1.0F, False)
        Else
            sttr_sfo = dis.Stili.StileTratto(nomest)
        End If
        'Crea lo stile delle linee del grafico
        Dim spes As Single = Math.Max(Convert.ToSingle(g_dp.ParGlo(0).ParDouble(79)), 0.001F)
        sttr_sfo.Tratto.Spessore = spes
        sttr_sfo.DimensioniStile = Ios.Cad.DimensioniStile.In_mm
        'Riempimento del grafico
        sttr_sfo.UsaRiempimento = True
        ' The fill is solid, in ParColor(50).
        sttr_sfo.Riempimento.Tipo = Ios.CadDatiTinta.TipoRetino.Solido
        sttr_sfo.Riempimento.Colore = g_dp.ParGlo(0).ParColor(50)
        'Restituisce l'indice dello stile
        Return sttr_sfo.Indice
        '
    End Function

    '''----------------------------------------------------------------------------------------
    ''' <summary> Restituisce l'indice dello stile e eventualmente per definire lo sfondo 
    ''' del diagramma delle sollecitazioni. </summary>
    ''' 
    ''' <param name="dis">    Riferimento al disegno. </param>
    ''' <param name="nomest"> Nome propostoper lo stile. </param>
    ''' 
    ''' <returns> Indice dello stile. </returns>
    '''----------------------------------------------------------------------------------------
    Private Function crea_stre_soll_sfondo_(ByVal dis As Ios.ICadDisegno, ByVal nomest As String) As Integer
        '
        'Crea lo stile del grafico
        Dim stre_sfo As Ios.CadStileRetino = Nothing
        If (Not dis.Stili.ContieneStileRetino(nomest)) Then
            ' This is the background hatch style. The caller passes its index as the last argument
            ' to DisegnaGrafico.
            stre_sfo = dis.Stili.AggiungiStileRetino(nomest, False)
        Else
            stre_sfo = dis.Stili.StileRetino(nomest)
        End If
        stre_sfo.DimensioniStile = Ios.Cad.DimensioniStile.In_mm
        'Riempimento sfumato del grafico
        stre_sfo.UsaRiempimento = True
        ' The linear gradient runs at 90 degrees, from white to ParColor(51).
        stre_sfo.Riempimento.Tipo = Ios.CadDatiTinta.TipoRetino.SfumaturaLineare
        stre_sfo.Riempimento.GradLinAngolo = 90.0F
        stre_sfo.Riempimento.GradLinColore0 = Drawing.Color.White
        stre_sfo.Riempimento.GradLinColore1 = g_dp.ParGlo(0).ParColor(51)
        'Restituisce l'indice dello stile
        Return stre_sfo.Indice
        '
    End Function

#End Region

#Region "Verifiche"

    '''----------------------------------------------------------------------------------------
    ''' <summary> Disegna i diagrammi delle verifiche su di un disegno.
    ''' (NB. la dipendenza dai filtri non risulta implementata) </summary>
    ''' 
    ''' <param name="db">     Database delle verifiche e dei calcoli. </param>
    ''' <param name="ri">     Dati relativi ai risultati dei calcoli. </param>
    ''' <param name="ipm">    Indice della tipologia di palo da disegnare. </param>
    ''' <param name="icas">   Indice del caso disegnare:<br/>
    '''                       - &gt;= 0 disegna la caso individuato;<br/>
    '''                       - &lt;  0 disegna l'inviluppo dei casi.</param>
    ''' <param name="ises">   Indice della sezione da disegnare:<br/>
    '''                       - &gt;= 0 disegna la sezione individuata;<br/>
    '''                       - &lt;  0 disegna l'inviluppo delle sezioni sul caso.</param>
    ''' <param name="dis">    Riferimento al disegno su cui disegnare il palo in pianta e sezione così
    '''                       composto:<br/>
    '''                       <list type="bullet">
    '''                       <item>01) Utilizzo Sforzo N-M con mappatura N.C. (2D)</item>
    '''                       <item>02) Utilizzo Sollecitazione (3D)</item>
    '''                       <item>03) Utilizzo Sollecitazione Resistente (3D)</item>
    '''                       </list></param>
    ''' <param name="vtr">    Vettore traslazione del diagramma l'inserimento su disegno. </param>
    ''' <param name="disfs">  Se disegnare il diagramma delle sollecitazioni sollecitanti (3D). </param>
    ''' <param name="dissd">  Se disegnare il diagramma delle sollecitazioni sollecitanti modificate (3D). </param>
    ''' <param name="disrd">  Se disegnare il diagramma delle sollecitazioni resistenti di progetto (3D). </param>
    ''' <param name="cst">    Coefficiente di riduzione delle dimensioni grafiche da usare per
    '''                       l'inserimento su disegno (1 nominale, 1/20 per l'impaginazione, ...). </param>
    ''' <param name="csld">   Coeff.di scala lineatura diagrammi delle verifiche. </param>
    ''' 
    ''' <returns> Se la rappresentazione delle verifiche del palo è stata disegnata con successo. </returns>
    '''----------------------------------------------------------------------------------------
    Friend Function dis_prop_diag_veri_pm_(ByVal db As DBPalificate, ByVal ri As DBRisultati,
                                           ByVal ipm As Integer, ByVal icas As Integer, ByVal ises As Integer,
                                           ByVal dis As Ios.ICadDisegno, ByVal vtr As Ios.G2dVettore,
                                           ByVal disfs As Boolean, ByVal dissd As Boolean, ByVal disrd As Boolean,
                                           ByVal cst As Double, ByVal csld As Double) As Boolean
        'Legge i tipi di verifiche
        Dim tipvers() As TipoVerificaPalo = db.tp3_lista_ver_str_fus_(db.pm2_tpa(ipm), db.pm2_ipa(ipm))
        ' The check types are read for this pile's type and index, and everything is forwarded to
        ' the overload that takes tipvers. disfs, dissd and disrd are passed through unchanged.
        Return dis_prop_diag_veri_pm_(db, ri, tipvers, ipm, icas, ises, dis, vtr,
                                      disfs, dissd, disrd, cst, csld)
    End Function

#End Region

End Module
