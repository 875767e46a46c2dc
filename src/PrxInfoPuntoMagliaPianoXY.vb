' Builds and draws a CAD annotation for one pile/grid point: up to four text panels (element info,
' design actions, geotechnical check results, structural check results) and a segment linking the
' panel anchor to the pile point. The constructor stores the drawing flags and the case/section
' selection, then calls PreparaInfo, PreparaRisultatiGeo and PreparaRisultatiStr once to build the
' texts and their row and column counts from DBPalificate and DBRisultati. The PuntoRif* functions
' use those counts to place the columns side by side around the anchor m_p, and the Contorno*
' functions use them to size each box; DisegnaTutto and Limiti both rely on this same layout. The
' texts are never rebuilt afterwards, so moving the control point only shifts the anchor, while
' Clone reruns the preparation from the databases.
Imports OmniaIS

''' <summary>
''' Grafico per punto maglia
''' Disegno info, azioni e risultati palo/punto maglia
''' </summary>
Friend Class PrxInfoPuntoMagliaPianoXY
  Inherits OmniaIS.CadElemento

  ' --------------------------------------------------------------------------------
  ' Riferimenti
  ' --------------------------------------------------------------------------------
  Private m_db As DBPalificate
  ''' <summary>
  ''' Results database read for actions, check indices, values and verdicts; its pm2_itp and
  ''' pm2_snro also decide what PreparaInfo writes.
  ''' </summary>
  Private m_ri As DBRisultati
  ''' <summary>
  ''' Campo: riferimento al DataBase dei dati di input
  ''' </summary>
  Friend ReadOnly Property DataBase() As DBPalificate
    Get
      Return m_db
    End Get
  End Property
  ''' <summary>
  ''' Campo: riferimento al DataBase dei risultati
  ''' </summary>
  Friend ReadOnly Property Risultati() As DBRisultati
    Get
      Return m_ri
    End Get
  End Property
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Caratteristiche globali del grafico ottenute nel costruttore
  ' --------------------------------------------------------------------------------
  Private m_ppm As Integer                 ' Palo/punto maglia da rappresentare
  Private m_die As Boolean                 ' Disegna info elemento
  Private m_dis As Boolean                 ' Disegna azioni sollecitanti
  Private m_drg As Boolean                 ' Disegna risultati verifiche geotecniche
  Private m_drs As Boolean                 ' Disegna risultati verifiche strutturali
  Private m_pcas As Integer                ' Caso per azioni di progetto
  Private m_pses As Integer                ' Sezione per azioni di progetto
  Private m_cst As Double                  ' Coefficiente di scala testo
  ''' <summary>
  ''' Anchor for the panels: every reference point is a horizontal shift of it, every column's top
  ''' is at its y, and the segment in DisegnaTutto starts here; after construction only PcImposta
  ''' moves it.
  ''' </summary>
  Private m_p As G2dPunto                  ' Punto di inserimento informazioni
  ''' <summary>
  ''' Campo: puntatore al palo da rappresentare
  ''' </summary>
  Friend ReadOnly Property Puntatore() As Integer
    Get
      ' Index of the grid point in both databases; every per-point query in this class uses it.
      Return m_ppm
    End Get
  End Property

  ' --------------------------------------------------------------------------------
  ' Caratteristiche singolo palo calcolate in PreparaInfo
  ' --------------------------------------------------------------------------------
  Private m_info_txt As String        ' Testo da scrivere
  Private m_info_nrig As Integer      ' N° di righe nel testo
  Private m_soll_txt As String        ' Testo da scrivere
  Private m_soll_nrig As Integer      ' N° di righe nel testo
  ''' <summary>
  ''' Width in characters shared by the information and actions panels: PreparaInfo maxes both texts
  ''' into it, so the two boxes get the same width, and EsistonoSoll tests it as well.
  ''' </summary>
  Private m_info_ncol As Integer      ' N° colonne massimo testo

  ' --------------------------------------------------------------------------------
  ' Caratteristiche risultati verifiche geotecniche calcolate in PreparaRisultatiGeo
  ' --------------------------------------------------------------------------------
  Private m_risg_tv() As TipoVerificaPalo = {}               ' Lista verifiche risultato da rappresentare
  Private m_risg_txt() As String = {}                         ' Testi da scrivere
  ''' <summary>
  ''' Row counts include the title row even though the title is not stored in m_risg_txt; the
  ''' drawing reserves one character height for it above the body.
  ''' </summary>
  Private m_risg_nrig() As Integer = {}                       ' N° di righe dei testi
  Private m_risg_ncol As Integer                              ' N° di colonne massimo testo
  ''' <summary>
  ''' Verdict per check, parallel to m_risg_tv; NonSuperata turns the body text and border red when
  ''' drawn.
  ''' </summary>
  Private m_risg_vok() As RisultatoVerificaPalo = {}         ' Risultato delle verifiche

  ' --------------------------------------------------------------------------------
  ' Caratteristiche risultati verifiche strutturali calcolate in PreparaRisultatiStr
  ' --------------------------------------------------------------------------------
  Private m_riss_tv() As TipoVerificaPalo = {}               ' Lista verifiche risultato da rappresentare
  Private m_riss_txt() As String = {}                         ' Testi da scrivere
  Private m_riss_nrig() As Integer = {}                       ' N° di righe dei testi
  Private m_riss_ncol As Integer                              ' N° di colonne massimo testo
  ''' <summary>
  ''' Same role as m_risg_vok for the structural checks, indexed like m_riss_tv.
  ''' </summary>
  Private m_riss_vok() As RisultatoVerificaPalo = {}         ' Risultato delle verifiche

  ' --------------------------------------------------------------------------------
  ' Costruttore
  ' --------------------------------------------------------------------------------
  Friend Sub New( _
    ByVal db As DBPalificate, _
    ByVal ri As DBRisultati, _
    ByVal ppm As Integer, _
    ByVal die As Boolean, _
    ByVal dis As Boolean, _
    ByVal drg As Boolean, _
    ByVal drs As Boolean, _
    ByVal pcas As Integer, _
    ByVal pses As Integer, _
    ByVal cst As Double _
    )
    MyBase.New()

    ' --------------------------------------------------------------------------------
    ' Assegnazioni iniziali
    ' --------------------------------------------------------------------------------
    ' Riferimenti
    m_db = db
    m_ri = ri
    m_ppm = ppm
    m_die = die
    m_dis = dis
    m_drg = drg
    m_drs = drs
    ' m_db must already be assigned here; the anchor starts at the database's placement point for
    ' this grid point, which differs from the pile point used as the segment's far end.
    m_p = m_db.pm3_punto2d_ig_(ppm)
    m_pcas = pcas
    m_pses = pses
    m_cst = cst

    ' --------------------------------------------------------------------------------
    ' Inizializzazioni delle caratteristiche locali
    ' --------------------------------------------------------------------------------
    m_info_txt = String.Empty
    ' Counts start at zero so that a section whose preparation adds nothing reports as absent
    ' through the Esistono* tests.
    m_info_nrig = 0
    m_soll_txt = String.Empty
    m_soll_nrig = 0
    m_info_ncol = 0
    m_risg_ncol = 0
    m_riss_ncol = 0

    ' Prepara grafico
    Me.PreparaInfo()
    Me.PreparaRisultatiGeo()
    Me.PreparaRisultatiStr()
  End Sub
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Info da assegnare a questo elemento
  ' --------------------------------------------------------------------------------
  Private Sub PreparaInfo()

    ' A single set of text options is reused for every value in both the info and actions panels,
    ' so changing it here changes how both are formatted.
    Dim oot As OmniaIS.UMis.OpzTesto = OmniaIS.UMis.OpzTesto.Predefinito
    oot.OpzioniNumero.Arrotondamento = OmniaIS.UMis.OpzTestoNumero.MetodoArrotondamento.Automatico
    oot.OpzioniNumero.OrdinePredefinito = 2

    ' Inizializzo
    m_info_txt = String.Empty
    m_info_nrig = 0
    m_info_ncol = 0

    Dim txt As String = String.Empty
    Dim sb As New System.Text.StringBuilder
    ' The title is only measured and counted, not appended to sb; DisegnaInfo draws the same
    ' string in its own title box, so m_info_nrig is one more than the number of lines in
    ' m_info_txt. Example: five data lines give m_info_nrig = 6.
    txt = "** INFORMAZIONI **"
    m_info_nrig += 1
    m_info_ncol = Math.Max(m_info_ncol, txt.Length)

    ' Tipo palo
    txt = String.Format("Tipo palo: {0}", m_db.tp3_sigla_palo_(m_db.pm2_tpa(m_ppm), m_db.pm2_ipa(m_ppm)))
    sb.AppendLine(txt)
    m_info_nrig += 1
    m_info_ncol = Math.Max(m_info_ncol, txt.Length)

    ' Lunghezza palo
    txt = "L: " & g_dp.UnitaMisura.TestoMisura(m_db.tp3_lunghezza_tot_(m_db.pm2_tpa(m_ppm), m_db.pm2_ipa(m_ppm)), OmniaIS.UMisConvenzioni.Tipologia.Lunghezza, oot)
    sb.AppendLine(txt)
    m_info_nrig += 1
    m_info_ncol = Math.Max(m_info_ncol, txt.Length)

    ' Peso palo
    txt = "W: " & g_dp.UnitaMisura.TestoMisura(m_db.tp3_peso_(m_db.pm2_tpa(m_ppm), m_db.pm2_ipa(m_ppm), False), OmniaIS.UMisConvenzioni.Tipologia.Forza, oot)
    sb.AppendLine(txt)
    m_info_nrig += 1
    m_info_ncol = Math.Max(m_info_ncol, txt.Length)

    ' Sigla stratigrafia
    txt = String.Format("Stratigrafia: {0}", m_db.st3_sigla_stratigrafia_(m_db.pm2_ist(m_ppm)))
    sb.AppendLine(txt)
    m_info_nrig += 1
    m_info_ncol = Math.Max(m_info_ncol, txt.Length)

    ' Indice tipologia
    If m_ri.pm2_itp(m_ppm) < 0 Then
      txt = "Tipologia: ---"
    Else
      txt = String.Format("Tipologia: {0}", m_ri.pm2_itp(m_ppm) + 1)
    End If
    sb.AppendLine(txt)
    m_info_nrig += 1
    m_info_ncol = Math.Max(m_info_ncol, txt.Length)

    ' Creo, taglio ed assegno il blocco
    m_info_txt = sb.ToString

    ' Case and section indices of the minimum and maximum returned by the minmax queries; they are
    ' printed 1-based.
    Dim cas0, imes0, cas1, imes1 As Integer
    Dim v0, v1 As Double
    ' The actions panel is built only when pm2_snro is positive; otherwise m_soll_txt stays empty
    ' and m_soll_nrig zero, so EsistonoSoll is false and the panel is neither sized nor drawn.
    If m_ri.pm2_snro > 0 Then
      m_soll_txt = String.Empty
      m_soll_nrig = 0
      txt = String.Empty
      sb = New System.Text.StringBuilder

      ' As with the info title, this line is counted but not written; its width still goes into
      ' m_info_ncol and can widen the shared column.
      txt = "** AZIONI (loc) **"
      m_soll_nrig += 1
      m_info_ncol = Math.Max(m_info_ncol, txt.Length)

      ' Envelope mode is used whenever the case or the section is unset; with both set, the Else
      ' branch prints single values. A section given without a case still lands here and is
      ' ignored, since the queries below receive -1 for the section.
      If m_pcas < 0 OrElse m_pses < 0 Then
        ' Header line carrying the force and moment unit symbols, because the envelope values
        ' below are printed as bare numbers without units.
        txt = "For.: "
        txt &= g_dp.UnitaMisura.TestoSimbolo(OmniaIS.UMisConvenzioni.Tipologia.Forza, oot.OpzioniSimbolo)
        txt &= " Mom.: "
        txt &= g_dp.UnitaMisura.TestoSimbolo(OmniaIS.UMisConvenzioni.Tipologia.Momento, oot.OpzioniSimbolo)
        sb.AppendLine(txt)
        m_soll_nrig += 1
        m_info_ncol = Math.Max(m_info_ncol, txt.Length)

        ' With a fixed case, that case is passed to the query and cas0/cas1 are set to it
        ' directly, the case outputs receiving literal zeros; otherwise -1 is passed and the query
        ' reports the case of each extreme.
        If m_pcas >= 0 Then
          cas0 = m_pcas : cas1 = m_pcas
          m_ri.pm3_soll_Nz_minmax(m_db, m_pcas, -1, m_ppm, v0, 0, 0, imes0, v1, 0, 0, imes1)
        Else
          m_ri.pm3_soll_Nz_minmax(m_db, -1, -1, m_ppm, v0, 0, cas0, imes0, v1, 0, cas1, imes1)
        End If
        ' Line format is 'N: min(case-section)÷max(case-section)' with 1-based indices; e.g. a
        ' minimum at case 2 section 0 and a maximum at case 4 section 3 give the suffixes '(3-1)'
        ' and '(5-4)'.
        txt = "N: "
        txt &= g_dp.UnitaMisura.TestoNumero(v0, OmniaIS.UMisConvenzioni.Tipologia.Forza, oot.OpzioniNumero)
        txt &= String.Format("({0}-{1})", cas0 + 1, imes0 + 1)
        txt &= "÷"
        txt &= g_dp.UnitaMisura.TestoNumero(v1, OmniaIS.UMisConvenzioni.Tipologia.Forza, oot.OpzioniNumero)
        txt &= String.Format("({0}-{1})", cas1 + 1, imes1 + 1)
        sb.AppendLine(txt)
        m_soll_nrig += 1
        m_info_ncol = Math.Max(m_info_ncol, txt.Length)

        ' Same pattern for Mx, then My, Tx and Ty; Tx and Ty come from the Nx/Ny queries and use
        ' force units, while the moments use moment units.
        If m_pcas >= 0 Then
          cas0 = m_pcas : cas1 = m_pcas
          m_ri.pm3_soll_Mx_minmax(m_db, m_pcas, -1, m_ppm, v0, 0, 0, imes0, v1, 0, 0, imes1)
        Else
          m_ri.pm3_soll_Mx_minmax(m_db, -1, -1, m_ppm, v0, 0, cas0, imes0, v1, 0, cas1, imes1)
        End If
        txt = "Mx: "
        txt &= g_dp.UnitaMisura.TestoNumero(v0, OmniaIS.UMisConvenzioni.Tipologia.Momento, oot.OpzioniNumero)
        txt &= String.Format("({0}-{1})", cas0 + 1, imes0 + 1)
        txt &= "÷"
        txt &= g_dp.UnitaMisura.TestoNumero(v1, OmniaIS.UMisConvenzioni.Tipologia.Momento, oot.OpzioniNumero)
        txt &= String.Format("({0}-{1})", cas1 + 1, imes1 + 1)
        sb.AppendLine(txt)
        m_soll_nrig += 1
        m_info_ncol = Math.Max(m_info_ncol, txt.Length)

        If m_pcas >= 0 Then
          cas0 = m_pcas : cas1 = m_pcas
          m_ri.pm3_soll_My_minmax(m_db, m_pcas, -1, m_ppm, v0, 0, 0, imes0, v1, 0, 0, imes1)
        Else
          m_ri.pm3_soll_My_minmax(m_db, -1, -1, m_ppm, v0, 0, cas0, imes0, v1, 0, cas1, imes1)
        End If
        txt = "My: "
        txt &= g_dp.UnitaMisura.TestoNumero(v0, OmniaIS.UMisConvenzioni.Tipologia.Momento, oot.OpzioniNumero)
        txt &= String.Format("({0}-{1})", cas0 + 1, imes0 + 1)
        txt &= "÷"
        txt &= g_dp.UnitaMisura.TestoNumero(v1, OmniaIS.UMisConvenzioni.Tipologia.Momento, oot.OpzioniNumero)
        txt &= String.Format("({0}-{1})", cas1 + 1, imes1 + 1)
        sb.AppendLine(txt)
        m_soll_nrig += 1
        m_info_ncol = Math.Max(m_info_ncol, txt.Length)

        If m_pcas >= 0 Then
          cas0 = m_pcas : cas1 = m_pcas
          m_ri.pm3_soll_Nx_minmax(m_db, m_pcas, -1, m_ppm, v0, 0, 0, imes0, v1, 0, 0, imes1)
        Else
          m_ri.pm3_soll_Nx_minmax(m_db, -1, -1, m_ppm, v0, 0, cas0, imes0, v1, 0, cas1, imes1)
        End If
        txt = "Tx: "
        txt &= g_dp.UnitaMisura.TestoNumero(v0, OmniaIS.UMisConvenzioni.Tipologia.Forza, oot.OpzioniNumero)
        txt &= String.Format("({0}-{1})", cas0 + 1, imes0 + 1)
        txt &= "÷"
        txt &= g_dp.UnitaMisura.TestoNumero(v1, OmniaIS.UMisConvenzioni.Tipologia.Forza, oot.OpzioniNumero)
        txt &= String.Format("({0}-{1})", cas1 + 1, imes1 + 1)
        sb.AppendLine(txt)
        m_soll_nrig += 1
        m_info_ncol = Math.Max(m_info_ncol, txt.Length)

        If m_pcas >= 0 Then
          cas0 = m_pcas : cas1 = m_pcas
          m_ri.pm3_soll_Ny_minmax(m_db, m_pcas, -1, m_ppm, v0, 0, 0, imes0, v1, 0, 0, imes1)
        Else
          m_ri.pm3_soll_Ny_minmax(m_db, -1, -1, m_ppm, v0, 0, cas0, imes0, v1, 0, cas1, imes1)
        End If
        txt = "Ty: "
        txt &= g_dp.UnitaMisura.TestoNumero(v0, OmniaIS.UMisConvenzioni.Tipologia.Forza, oot.OpzioniNumero)
        txt &= String.Format("({0}-{1})", cas0 + 1, imes0 + 1)
        txt &= "÷"
        txt &= g_dp.UnitaMisura.TestoNumero(v1, OmniaIS.UMisConvenzioni.Tipologia.Forza, oot.OpzioniNumero)
        txt &= String.Format("({0}-{1})", cas1 + 1, imes1 + 1)
        sb.AppendLine(txt)
        m_soll_nrig += 1
        m_info_ncol = Math.Max(m_info_ncol, txt.Length)

      Else
        '
        ' Caso e sezione per azioni di progetto specificati ( m_pcas >= 0 AndAlso m_pses >= 0 )
        '
        txt = "N: " & g_dp.UnitaMisura.TestoMisura(m_ri.pm3_soll_Nz_(m_pcas, m_pses, m_ppm), OmniaIS.UMisConvenzioni.Tipologia.Forza, oot)
        sb.AppendLine(txt)
        m_soll_nrig += 1
        m_info_ncol = Math.Max(m_info_ncol, txt.Length)

        txt = "Mx: " & g_dp.UnitaMisura.TestoMisura(m_ri.pm3_soll_Mx_(m_pcas, m_pses, m_ppm), OmniaIS.UMisConvenzioni.Tipologia.Momento, oot)
        sb.AppendLine(txt)
        m_soll_nrig += 1
        m_info_ncol = Math.Max(m_info_ncol, txt.Length)

        txt = "My: " & g_dp.UnitaMisura.TestoMisura(m_ri.pm3_soll_My_(m_pcas, m_pses, m_ppm), OmniaIS.UMisConvenzioni.Tipologia.Momento, oot)
        sb.AppendLine(txt)
        m_soll_nrig += 1
        m_info_ncol = Math.Max(m_info_ncol, txt.Length)

        txt = "Tx: " & g_dp.UnitaMisura.TestoMisura(m_ri.pm3_soll_Nx_(m_pcas, m_pses, m_ppm), OmniaIS.UMisConvenzioni.Tipologia.Forza, oot)
        sb.AppendLine(txt)
        m_soll_nrig += 1
        m_info_ncol = Math.Max(m_info_ncol, txt.Length)

        txt = "Ty: " & g_dp.UnitaMisura.TestoMisura(m_ri.pm3_soll_Ny_(m_pcas, m_pses, m_ppm), OmniaIS.UMisConvenzioni.Tipologia.Forza, oot)
        sb.AppendLine(txt)
        m_soll_nrig += 1
        m_info_ncol = Math.Max(m_info_ncol, txt.Length)

      End If

      ' Creo, taglio ed assegno il blocco
      m_soll_txt = sb.ToString

    End If

  End Sub
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Prepara risultati geotecnici
  ' --------------------------------------------------------------------------------
  Private Sub PreparaRisultatiGeo()
    ' Imposto su quali verifiche fare le rappresentazioni
    m_risg_tv = m_db.tp3_lista_ver_geo_pl_(m_db.pm2_tpa(m_ppm), m_db.pm2_ipa(m_ppm))
    ReDim m_risg_txt(m_risg_tv.Length - 1)
    ReDim m_risg_nrig(m_risg_tv.Length - 1)
    m_risg_ncol = 0

    ReDim m_risg_vok(m_risg_tv.Length - 1)
    Dim iver As Integer
    ' Reset every slot so that a check skipped below keeps an empty text, zero rows and a Nessuno
    ' verdict, which is what the existence tests and the drawing use to skip it.
    For iver = 0 To m_risg_tv.Length - 1
      m_risg_txt(iver) = String.Empty
      m_risg_nrig(iver) = 0
      m_risg_vok(iver) = RisultatoVerificaPalo.Nessuno
    Next

    ' Inizializzo
    Dim pcas(m_risg_tv.Length - 1) As Integer ' Puntatore caso con fs minimo
    Dim pses(m_risg_tv.Length - 1) As Integer ' Puntatore sezione con fs minimo
    Dim icmin, ispmin As Integer
    ' Chooses the case/section pair for each check: if both are fixed they are used as is; if only
    ' the case is fixed, the section comes from pm3_ver_fs_min_ for that case; otherwise both come
    ' from pm3_ver_fs_min, even when only a section was given.
    For iver = 0 To m_risg_tv.Length - 1
      pcas(iver) = -1 : pses(iver) = -1

      If m_pcas >= 0 AndAlso m_pses >= 0 Then
        pcas(iver) = m_pcas
        pses(iver) = m_pses
      ElseIf m_pcas >= 0 Then
        '
        ' pcas assegnato; pses deve essere deciso (il valore minimo tra pcas e tutte le sezioni in pses)
        '
        pcas(iver) = m_pcas
        pses(iver) = m_ri.pm3_ver_fs_min_(m_db, m_ppm, m_pcas, m_risg_tv(iver))
      Else
        m_ri.pm3_ver_fs_min(m_db, m_ppm, m_risg_tv(iver), icmin, ispmin)
        pcas(iver) = icmin
        pses(iver) = ispmin
      End If
    Next

    Dim txt As String = String.Empty
    Dim sb As System.Text.StringBuilder
    Dim iind As Integer      ' Indice verifica da fare
    Dim fs, fslim As Double
    ' A check gets a panel only when both of its indices are non-negative; otherwise its text
    ' stays empty and its row count zero, so the layout leaves no space for it.
    For iver = 0 To m_risg_tv.Length - 1
      ' Controllo che la coppia caso-sezione ci sia...
      If pcas(iver) >= 0 AndAlso pses(iver) >= 0 Then
        ' Inizializzo
        sb = New System.Text.StringBuilder

        ' Titolo del tipo di verifica
        txt = String.Format("** {0} **", m_db.no3_testo_ristretto_tipo_(m_risg_tv(iver)))
        ' The title is counted but not appended, as in PreparaInfo; DisegnaRisultatiGeo rebuilds
        ' the same string for its title box.
        m_risg_nrig(iver) += 1
        m_risg_ncol = System.Math.Max(m_risg_ncol, txt.Length)

        ' Caso con fs minimo
        txt = String.Format("Caso: {0}-{1}", pcas(iver) + 1, pses(iver) + 1)
        ' Indices are shown 1-based, e.g. pcas = 0 and pses = 2 print 'Caso: 1-3'.
        sb.AppendLine(txt)
        m_risg_nrig(iver) += 1
        m_risg_ncol = System.Math.Max(m_risg_ncol, txt.Length)

        ' Trovo l'indice della verifica
        txt = String.Empty
        ' txt is cleared first so that, when the check index is not found (negative), no value
        ' line is added and the block holds only title, case and verdict.
        iind = m_ri.pm3_ver_ind_(pcas(iver), m_ppm, m_risg_tv(iver))
        If iind >= 0 Then
          ' Trovo fs e fs lim
          Dim rd1, rd2 As Double
          Dim ungrand As OmniaIS.UMisGrandezza
          Dim unindsp As Integer
          Dim unopn As OmniaIS.UMis.OpzTestoNumero

          ' pm3_ver_sd_ goes to fslim and pm3_ver_rd_ to fs; rd1 and rd2 are read for every check
          ' but only the settlement layout prints them.
          fslim = m_ri.pm3_ver_sd_(pcas(iver), pses(iver), m_ppm, iind)
          fs = m_ri.pm3_ver_rd_(pcas(iver), pses(iver), m_ppm, iind)
          rd1 = m_ri.pm3_ver_dv1_(pcas(iver), pses(iver), m_ppm, iind)
          rd2 = m_ri.pm3_ver_dv2_(pcas(iver), pses(iver), m_ppm, iind)

          ' The unit quantity, display index and numeric options depend on the check type;
          ' infinite values are left as they are, and only finite ones are converted to display
          ' units.
          unindsp = m_db.no3_umisind_valori_(m_risg_tv(iver))
          ungrand = m_db.no3_umis_valori_(m_risg_tv(iver))
          unopn = m_db.no3_umisopn_valori_(m_risg_tv(iver))
          If Not Double.IsInfinity(fs) Then fs = ungrand.ValoreUnita(fs, unindsp, unopn)
          If Not Double.IsInfinity(fslim) Then fslim = ungrand.ValoreUnita(fslim, unindsp, unopn)
          If Not Double.IsInfinity(rd1) Then rd1 = ungrand.ValoreUnita(rd1, unindsp, unopn)
          If Not Double.IsInfinity(rd2) Then rd2 = ungrand.ValoreUnita(rd2, unindsp, unopn)

          ' Vertical settlement uses a value layout instead of a ratio: an extra '(rd1 + rd2)'
          ' line appears only when |rd2| exceeds 0.0001 (e.g. rd2 = 0.00005 counts as absent),
          ' followed by 's [unit]: sd (max rd)'.
          If m_risg_tv(iver) = TipoVerificaPalo.GeoCedimentoVerticale Then
            ' Nel caso dello spostometro stampo con valore 1 + valore 2 e verifica con solo valore 1
            If Math.Abs(rd2) > 0.0001 Then
              txt = String.Format("({0} + {1})", rd1, rd2)
              sb.AppendLine(txt)
              m_risg_nrig(iver) += 1
              m_risg_ncol = System.Math.Max(m_risg_ncol, txt.Length)
            End If

            ' Stampo il risultato del cedimento
            txt = String.Format("s [{2}]: {0} (max {1})", fslim, fs, ungrand.Simbolo(unindsp))
          Else
            ' Ratio layout 'fs: rd/sd = factor'; the factor is read from pm3_ver_fs_ rather than
            ' computed from the two shown values, and is printed with two decimals, e.g. 'fs:
            ' 300/200 = 1.50'.
            txt = String.Format("fs: {1}/{0} = {2:N2}", fslim, fs, m_ri.pm3_ver_fs_(pcas(iver), pses(iver), m_ppm, iind))
          End If

        End If
        ' The value line is added only if one was built, so a block has between 3 and 5 counted
        ' rows: title, case, optional sum line, optional value line, verdict.
        If Not String.IsNullOrEmpty(txt) Then
          sb.AppendLine(txt)
          m_risg_nrig(iver) += 1
          m_risg_ncol = System.Math.Max(m_risg_ncol, txt.Length)
        End If

        ' The verdict line is always added: Superata prints SI, NonSuperata prints NO, and any
        ' other value prints 'nessuna'. The stored verdict also selects the text colour at drawing
        ' time.
        m_risg_vok(iver) = m_ri.pm3_ver_ok_(pcas(iver), pses(iver), m_ppm, m_risg_tv(iver), RisultatoVerificaPalo.Nessuno)
        If m_risg_vok(iver) = RisultatoVerificaPalo.Superata Then
          txt = "verifica: SI"
        ElseIf m_risg_vok(iver) = RisultatoVerificaPalo.NonSuperata Then
          txt = "verifica: NO"
        Else
          txt = "verifica: nessuna"
        End If
        sb.AppendLine(txt)
        m_risg_nrig(iver) += 1
        m_risg_ncol = System.Math.Max(m_risg_ncol, txt.Length)

        ' Creo e assegno il testo
        m_risg_txt(iver) = sb.ToString
      End If
    Next

  End Sub
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Prepara risultati strutturali
  ' --------------------------------------------------------------------------------
  Private Sub PreparaRisultatiStr()
    ' Imposto su quali verifiche fare le rappresentazioni
    Dim rsp() As TipoVerificaPalo = m_db.tp3_lista_ver_str_pl_(m_db.pm2_tpa(m_ppm), m_db.pm2_ipa(m_ppm))
    Dim rsf() As TipoVerificaPalo = m_db.tp3_lista_ver_str_fus_(m_db.pm2_tpa(m_ppm), m_db.pm2_ipa(m_ppm))
    ReDim m_riss_tv(rsp.Length + rsf.Length - 1)
    Dim itv As Integer
    For itv = 0 To rsp.Length - 1
      m_riss_tv(itv) = rsp(itv)
    Next
    For itv = 0 To rsf.Length - 1
      m_riss_tv(rsp.Length + itv) = rsf(itv)
    Next
    ' From here on, the preparation mirrors PreparaRisultatiGeo, working on the m_riss_* arrays.
    ReDim m_riss_txt(m_riss_tv.Length - 1)
    ReDim m_riss_nrig(m_riss_tv.Length - 1)
    m_riss_ncol = 0

    ReDim m_riss_vok(m_riss_tv.Length - 1)
    Dim iver As Integer
    For iver = 0 To m_riss_tv.Length - 1
      m_riss_txt(iver) = String.Empty
      m_riss_nrig(iver) = 0
      m_riss_vok(iver) = RisultatoVerificaPalo.Nessuno
    Next

    ' Inizializzo
    Dim pcas(m_riss_tv.Length - 1) As Integer ' Puntatore caso con fs minimo
    Dim pses(m_riss_tv.Length - 1) As Integer ' Puntatore sezione con fs minimo
    Dim icmin, ispmin As Integer
    ' Same case/section choice as for the geotechnical checks: fixed pair, fixed case with the
    ' section from pm3_ver_fs_min_, or both from pm3_ver_fs_min.
    For iver = 0 To m_riss_tv.Length - 1
      pcas(iver) = -1 : pses(iver) = -1

      If m_pcas >= 0 AndAlso m_pses >= 0 Then
        pcas(iver) = m_pcas
        pses(iver) = m_pses
      ElseIf m_pcas >= 0 Then
        '
        ' pcas assegnato; pses deve essere deciso (il valore minimo tra pcas e tutte le sezioni in pses)
        '
        pcas(iver) = m_pcas
        pses(iver) = m_ri.pm3_ver_fs_min_(m_db, m_ppm, m_pcas, m_riss_tv(iver))
      Else
        m_ri.pm3_ver_fs_min(m_db, m_ppm, m_riss_tv(iver), icmin, ispmin)
        pcas(iver) = icmin
        pses(iver) = ispmin
      End If
    Next
    Dim txt As String = String.Empty
    Dim sb As System.Text.StringBuilder
    Dim iind As Integer      ' Indice verifica da fare
    Dim fs, fslim As Double
    For iver = 0 To m_riss_tv.Length - 1
      ' Controllo che la coppia caso-sezione ci sia...
      If pcas(iver) >= 0 AndAlso pses(iver) >= 0 Then
        ' Inizializzo
        sb = New System.Text.StringBuilder

        ' Titolo del tipo di verifica
        txt = String.Format("** {0} **", m_db.no3_testo_ristretto_tipo_(m_riss_tv(iver)))
        m_riss_nrig(iver) += 1
        m_riss_ncol = System.Math.Max(m_riss_ncol, txt.Length)

        ' Caso con fs minimo
        txt = String.Format("Caso: {0}-{1}", pcas(iver) + 1, pses(iver) + 1)
        sb.AppendLine(txt)
        m_riss_nrig(iver) += 1
        m_riss_ncol = System.Math.Max(m_riss_ncol, txt.Length)

        ' Trovo l'indice della verifica
        txt = String.Empty
        iind = m_ri.pm3_ver_ind_(pcas(iver), m_ppm, m_riss_tv(iver))
        If iind >= 0 Then
          ' Trovo fs e fs lim
          Dim rd1, rd2 As Double
          Dim ungrand As OmniaIS.UMisGrandezza
          Dim unindsp As Integer
          Dim unopn As OmniaIS.UMis.OpzTestoNumero

          fslim = m_ri.pm3_ver_sd_(pcas(iver), pses(iver), m_ppm, iind)
          fs = m_ri.pm3_ver_rd_(pcas(iver), pses(iver), m_ppm, iind)
          rd1 = m_ri.pm3_ver_dv1_(pcas(iver), pses(iver), m_ppm, iind)
          rd2 = m_ri.pm3_ver_dv2_(pcas(iver), pses(iver), m_ppm, iind)

          unindsp = m_db.no3_umisind_valori_(m_riss_tv(iver))
          ungrand = m_db.no3_umis_valori_(m_riss_tv(iver))
          unopn = m_db.no3_umisopn_valori_(m_riss_tv(iver))
          If Not Double.IsInfinity(fs) Then fs = ungrand.ValoreUnita(fs, unindsp, unopn)
          If Not Double.IsInfinity(fslim) Then fslim = ungrand.ValoreUnita(fslim, unindsp, unopn)
          If Not Double.IsInfinity(rd1) Then rd1 = ungrand.ValoreUnita(rd1, unindsp, unopn)
          If Not Double.IsInfinity(rd2) Then rd2 = ungrand.ValoreUnita(rd2, unindsp, unopn)

          ' Horizontal displacement uses the value layout 's [unit]: sd (max rd)' with no '(rd1 +
          ' rd2)' line; every other structural check prints the ratio.
          If m_riss_tv(iver) = TipoVerificaPalo.StrSpostamentoOrizzontale Then
            ' Stampo il risultato dello spostamento
            txt = String.Format("s [{2}]: {0} (max {1})", fslim, fs, ungrand.Simbolo(unindsp))
          Else
            txt = String.Format("fs: {1}/{0} = {2:N2}", fslim, fs, m_ri.pm3_ver_fs_(pcas(iver), pses(iver), m_ppm, iind))
          End If

        End If
        If Not String.IsNullOrEmpty(txt) Then
          sb.AppendLine(txt)
          m_riss_nrig(iver) += 1
          m_riss_ncol = System.Math.Max(m_riss_ncol, txt.Length)
        End If

        m_riss_vok(iver) = m_ri.pm3_ver_ok_(pcas(iver), pses(iver), m_ppm, m_riss_tv(iver), RisultatoVerificaPalo.Nessuno)
        If m_riss_vok(iver) = RisultatoVerificaPalo.Superata Then
          txt = "verifica: SI"
        ElseIf m_riss_vok(iver) = RisultatoVerificaPalo.NonSuperata Then
          txt = "verifica: NO"
        Else
          txt = "verifica: nessuna"
        End If
        sb.AppendLine(txt)
        m_riss_nrig(iver) += 1
        m_riss_ncol = System.Math.Max(m_riss_ncol, txt.Length)

        ' Creo e assegno il testo
        m_riss_txt(iver) = sb.ToString
      End If
    Next

  End Sub
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Esistenza  rappresentazioni
  ' --------------------------------------------------------------------------------
  Private Function EsistonoInfo() As Boolean
    ' The existence tests look only at the counts left by the preparations; they are the single
    ' criterion for sizing, placing and drawing, so a panel with no rows takes no space.
    Return Not (m_info_nrig <= 0 OrElse m_info_ncol <= 0)
  End Function
  Private Function EsistonoSoll() As Boolean
    ' Uses m_info_ncol because the actions panel shares the info column's width; only its row
    ' count is its own.
    Return Not (m_soll_nrig <= 0 OrElse m_info_ncol <= 0)
  End Function
  Private Function EsistonoRisultatiGeo() As Boolean
    ' True when the check list is non-empty and at least one block was built, since m_risg_ncol
    ' stays 0 when every block was skipped.
    Return Not (m_risg_tv.Length <= 0 OrElse m_risg_ncol <= 0)
  End Function
  Private Function EsistonoRisultatiGeo(ByVal iver As Integer) As Boolean
    ' Per-block test; iver must be a valid index into m_risg_nrig.
    Return Not (m_risg_nrig(iver) <= 0 OrElse m_risg_ncol <= 0)
  End Function
  Private Function EsistonoRisultatiStr() As Boolean
    Return Not (m_riss_tv.Length <= 0 OrElse m_riss_ncol <= 0)
  End Function
  Private Function EsistonoRisultatiStr(ByVal iver As Integer) As Boolean
    ' Per-block test for structural checks; iver must be a valid index into m_riss_nrig.
    Return Not (m_riss_nrig(iver) <= 0 OrElse m_riss_ncol <= 0)
  End Function
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Imposta stili
  ' --------------------------------------------------------------------------------
  Private Sub CadImpostaStileTratto(ByVal sttr As OmniaIS.CadStileTratto)
    ' Global parameter 20 sets the line width in centimetres; the text styles use it for their
    ' border width too, so the two change together.
    Dim spessore_linea As Single = g_dp.ParGlo(0).ParDouble(20)
    sttr.DimensioniStile = OmniaIS.Cad.DimensioniStile.InCm
    sttr.Tratto.Spessore = spessore_linea
    sttr.UsaRiempimento = True
    sttr.Riempimento.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Nessuno
    sttr.Riempimento.Colore = Drawing.Color.Gray
  End Sub
  Private Sub CadImpostaStileTesto(ByVal stte As OmniaIS.CadStileTesto)
    ' Text height is global parameter 19 scaled by m_cst; the layout recomputes the same product
    ' as the row height wherever it measures, so the drawn text and the computed boxes agree.
    Dim altezza_caratteri As Single = g_dp.ParGlo(0).ParDouble(19) * m_cst
    Dim spessore_bordi As Single = g_dp.ParGlo(0).ParDouble(20)
    stte.DimensioniStile = OmniaIS.Cad.DimensioniStile.InCm
    stte.Testo.Altezza = altezza_caratteri

    stte.UsaRiempimentoTesto = True
    stte.RiempimentoTesto.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Nessuno
    stte.RiempimentoTesto.Colore = Drawing.Color.Black

    stte.UsaBordo = True
    stte.TrattoBordo.Spessore = spessore_bordi
    stte.RiempimentoBordo.Colore = Drawing.Color.Black

    ' Body background uses global colour 21 with no hatch; the drawers recolour text and border
    ' per panel after calling this.
    stte.UsaSfondo = True
    stte.RiempimentoSfondo.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Nessuno
    stte.RiempimentoSfondo.Colore = g_dp.ParGlo(0).ParColor(21)

  End Sub
  Private Sub CadImpostaStileTestoTitoli(ByVal stte As OmniaIS.CadStileTesto)
    Dim altezza_caratteri As Single = g_dp.ParGlo(0).ParDouble(19) * m_cst
    Dim spessore_bordi As Single = g_dp.ParGlo(0).ParDouble(20)
    stte.DimensioniStile = OmniaIS.Cad.DimensioniStile.InCm
    stte.Testo.Altezza = altezza_caratteri

    stte.UsaBordo = True
    stte.TrattoBordo.Spessore = spessore_bordi

    stte.UsaSfondo = True
    ' Title style is a two-colour vertical gradient from global colour 20 to white; the results
    ' drawers overwrite the first colour to alternate block shades.
    stte.RiempimentoSfondo.Tipo = OmniaIS.CadDatiTinta.TipoRetino.Sfumatura2Colori
    stte.RiempimentoSfondo.GradLinColore0 = g_dp.ParGlo(0).ParColor(20)
    stte.RiempimentoSfondo.GradLinColore1 = Drawing.Color.White
    stte.RiempimentoSfondo.GradLinAngolo = 90.0

  End Sub
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Restituisce il punto di riferimento per INFORMAZIONI
  ' --------------------------------------------------------------------------------
  Private Function PuntoRifInfo() As G2dPunto
    ' The info/actions column, the geotechnical column and the structural column sit side by side
    ' with no gap around m_p. With all three shown, the geotechnical column is centred on m_p and
    ' info moves left by half of each width; with only one results column shown, info's right edge
    ' sits on m_p.
    If m_drg AndAlso EsistonoRisultatiGeo() Then
      Dim altezza_caratteri As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
      If m_drs AndAlso EsistonoRisultatiStr() Then
        ' Column width is (characters + 1) × parameter 26 × row height; e.g. with 19 characters, a
        ' factor of 0.6 and a height of 0.3 this gives 20 × 0.6 × 0.3 = 3.6, so info moves 1.8
        ' plus half the geotechnical width.
        Dim ampiezza_colonna_geo As Double = (m_risg_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * altezza_caratteri
        Dim ampiezza_colonna_info As Double = (m_info_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * altezza_caratteri
        Return m_p.Traslato(-0.5 * ampiezza_colonna_geo - 0.5 * ampiezza_colonna_info, 0.0)
      Else
        Dim ampiezza_colonna_info As Double = (m_info_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * altezza_caratteri
        Return m_p.Traslato(-0.5 * ampiezza_colonna_info, 0.0)
      End If
    ElseIf m_drs AndAlso EsistonoRisultatiStr() Then
      Dim altezza_caratteri As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
      Dim ampiezza_colonna_info As Double = (m_info_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * altezza_caratteri
      Return m_p.Traslato(-0.5 * ampiezza_colonna_info, 0.0)
    End If
    ' With no results column shown, the info column is centred on m_p.
    Return m_p
  End Function
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Restituisce il punto di riferimento per AZIONI
  ' --------------------------------------------------------------------------------
  Private Function PuntoRifSoll() As G2dPunto
    ' Actions go in the same column directly under the info panel: shifted down by the info rows
    ' (title included) when info is drawn, otherwise placed at the info reference point itself.
    Dim prif As G2dPunto = Me.PuntoRifInfo
    If m_die AndAlso EsistonoInfo() Then
      Dim altezza_caratteri As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
      prif.Somma(0.0, -m_info_nrig * altezza_caratteri)
    End If
    Return prif
  End Function
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Restituisce il punto di riferimento per RISULTATI GEOTECNICI
  ' --------------------------------------------------------------------------------
  Private Function PuntoRifRisGeo() As G2dPunto
    ' Calcolo il punto di inserimento per i risultati geotecnici
    If (m_die AndAlso EsistonoInfo()) OrElse (m_dis AndAlso EsistonoSoll()) Then
      ' Geotechnical column placement: with only the left column present it starts at m_p and
      ' extends right; with only the structural column present it ends at m_p; with both
      ' neighbours, or neither, it stays centred on m_p.
      If Not (m_drs AndAlso EsistonoRisultatiStr()) Then
        Dim altezza_caratteri As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
        Dim ampiezza_colonna_risgeo As Double = (m_risg_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * altezza_caratteri
        Return m_p.Traslato(0.5 * ampiezza_colonna_risgeo, 0.0)
      End If
    End If
    If m_drs AndAlso EsistonoRisultatiStr() Then
      If Not (m_die AndAlso EsistonoInfo()) Then
        If Not (m_dis AndAlso EsistonoSoll()) Then
          Dim altezza_caratteri As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
          Dim ampiezza_colonna_risgeo As Double = (m_risg_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * altezza_caratteri
          Return m_p.Traslato(-0.5 * ampiezza_colonna_risgeo, 0.0)
        End If
      End If
    End If
    Return m_p
  End Function
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Restituisce il punto di riferimento per RISULTATI STRUTTURALI
  ' --------------------------------------------------------------------------------
  Private Function PuntoRifRisStr() As G2dPunto
    ' Calcolo il punto di inserimento per i risultati strutturali
    If m_drg AndAlso EsistonoRisultatiGeo() Then
      ' The structural column is always on the right: past the geotechnical column when the info
      ' column also exists, otherwise with its left edge on m_p. Without the geotechnical column,
      ' it starts at m_p when info/actions exist and is otherwise centred on m_p.
      Dim altezza_caratteri As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
      If (m_die AndAlso EsistonoInfo()) OrElse (m_dis AndAlso EsistonoSoll()) Then
        Dim ampiezza_colonna_risgeo As Double = (m_risg_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * altezza_caratteri
        Dim ampiezza_colonna_risstr As Double = (m_riss_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * altezza_caratteri
        Return m_p.Traslato(0.5 * ampiezza_colonna_risgeo + 0.5 * ampiezza_colonna_risstr, 0.0)
      Else
        Dim ampiezza_colonna_risstr As Double = (m_riss_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * altezza_caratteri
        Return m_p.Traslato(0.5 * ampiezza_colonna_risstr, 0.0)
      End If
    End If
    If (m_die AndAlso EsistonoInfo()) OrElse (m_dis AndAlso EsistonoSoll()) Then
      Dim altezza_caratteri As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
      Dim ampiezza_colonna_risstr As Double = (m_riss_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * altezza_caratteri
      Return m_p.Traslato(0.5 * ampiezza_colonna_risstr, 0.0)
    End If
    Return m_p
  End Function
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Restituisce il contorno del grafico
  ' --------------------------------------------------------------------------------
  Private Function Contorno() As OmniaIS.G2dRett
    ' With every flag off, the outline collapses to the anchor point; otherwise it is the union of
    ' the outlines of the enabled panels, each measured at the same reference point used for
    ' drawing.
    If Not m_die AndAlso Not m_dis AndAlso Not m_drg AndAlso Not m_drs Then
      Return New OmniaIS.G2dRett(m_p.x, m_p.y, m_p.x, m_p.y)
    End If
    ' Starts empty so that the first enabled panel's outline is taken as is and later ones only
    ' enlarge it; an enabled panel without content contributes a degenerate rectangle at its
    ' reference point, which can still extend the union.
    Dim conbl As OmniaIS.G2dRett = OmniaIS.G2dRett.Nullo
    If m_die Then
      If conbl.Vuoto Then
        conbl = ContornoInfo(PuntoRifInfo)
      Else
        Dim cb1 As G2dRett = ContornoInfo(PuntoRifInfo)
        conbl.Includi(cb1.PMin)
        conbl.Includi(cb1.PMax)
      End If
    End If
    If m_dis Then
      If conbl.Vuoto Then
        conbl = ContornoSoll(PuntoRifSoll)
      Else
        Dim cb1 As G2dRett = ContornoSoll(PuntoRifSoll)
        conbl.Includi(cb1.PMin)
        conbl.Includi(cb1.PMax)
      End If
    End If
    If m_drg Then
      If conbl.Vuoto Then
        conbl = ContornoRisGeo(PuntoRifRisGeo)
      Else
        Dim cb1 As G2dRett = ContornoRisGeo(PuntoRifRisGeo)
        conbl.Includi(cb1.PMin)
        conbl.Includi(cb1.PMax)
      End If
    End If
    If m_drs Then
      If conbl.Vuoto Then
        conbl = ContornoRisStr(PuntoRifRisStr)
      Else
        Dim cb1 As G2dRett = ContornoRisStr(PuntoRifRisStr)
        conbl.Includi(cb1.PMin)
        conbl.Includi(cb1.PMax)
      End If
    End If
    Return conbl
  End Function
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Restituisce il contorno delle rappresentazioni delle informazioni
  ' --------------------------------------------------------------------------------
  Private Function ContornoInfo(ByVal prif As G2dPunto) As G2dRett
    ' The box is centred horizontally on prif and hangs below it; its height is m_info_nrig rows,
    ' title included. Example: 6 rows of height 0.3 give 1.8.
    If Not EsistonoInfo() Then Return New OmniaIS.G2dRett(prif.x, prif.y, prif.x, prif.y)
    ' Dimensioni caratteri testo
    Dim ah As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
    Dim aw As Double = (m_info_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * ah
    Dim h As Double = m_info_nrig * ah
    Return New OmniaIS.G2dRett(prif.x - 0.5 * aw, prif.y - h, prif.x + 0.5 * aw, prif.y)
  End Function
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Restituisce il contorno delle rappresentazioni delle azioni
  ' --------------------------------------------------------------------------------
  Private Function ContornoSoll(ByVal prif As G2dPunto) As G2dRett
    If Not EsistonoSoll() Then Return New OmniaIS.G2dRett(prif.x, prif.y, prif.x, prif.y)
    ' Dimensioni caratteri testo
    Dim ah As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
    ' Same width as the info box, through the shared m_info_ncol, so the two stack into one even
    ' column.
    Dim aw As Double = (m_info_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * ah
    Dim h As Double = m_soll_nrig * ah
    Return New OmniaIS.G2dRett(prif.x - 0.5 * aw, prif.y - h, prif.x + 0.5 * aw, prif.y)
  End Function
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Restituisce il contorno delle rappresentazioni dei risultati geotecnici
  ' --------------------------------------------------------------------------------
  Private Function ContornoRisGeo(ByVal prif As G2dPunto) As G2dRett
    If Not EsistonoRisultatiGeo() Then Return New OmniaIS.G2dRett(prif.x, prif.y, prif.x, prif.y)
    ' Dimensioni caratteri testo
    Dim ah As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
    ' Total height adds only the blocks that exist, matching the stacking in ContornoRisGeoPrf and
    ' the skipping in DisegnaRisultatiGeo.
    Dim aw As Double = (m_risg_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * ah
    Dim h As Double = 0.0
    Dim iver As Integer
    For iver = 0 To m_risg_nrig.Length - 1
      If Me.EsistonoRisultatiGeo(iver) Then h += m_risg_nrig(iver) * ah
    Next
    Return New OmniaIS.G2dRett(prif.x - 0.5 * aw, prif.y - h, prif.x + 0.5 * aw, prif.y)
  End Function
  Private Function ContornoRisGeoPrf(ByVal prif As G2dPunto, ByVal iver As Integer) As G2dRett
    If Not EsistonoRisultatiGeo(iver) Then Return New OmniaIS.G2dRett(prif.x, prif.y, prif.x, prif.y)
    ' Dimensioni caratteri testo
    Dim ah As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
    Dim aw As Double = (m_risg_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * ah
    ' Block iver sits below all earlier existing blocks. Example with rows {4, 0, 3} and a row
    ' height of 0.5: for block 2, hint = 2.0 (block 1 is skipped) and hprf = 1.5, so it spans from
    ' 3.5 to 2.0 below prif.
    Dim hint As Double = 0.0
    Dim jver As Integer
    For jver = 0 To iver - 1
      If Me.EsistonoRisultatiGeo(jver) Then hint += m_risg_nrig(jver) * ah
    Next
    Dim hprf As Double = m_risg_nrig(iver) * ah
    Return New OmniaIS.G2dRett(prif.x - 0.5 * aw, prif.y - hint - hprf, prif.x + 0.5 * aw, prif.y - hint)
  End Function
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Restituisce il contorno delle rappresentazioni dei risultati strutturali
  ' --------------------------------------------------------------------------------
  Private Function ContornoRisStr(ByVal prif As G2dPunto) As G2dRett
    If Not EsistonoRisultatiStr() Then Return New OmniaIS.G2dRett(prif.x, prif.y, prif.x, prif.y)
    ' Dimensioni caratteri testo
    Dim ah As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
    ' Same width and stacking rules as the geotechnical column, using the structural counts.
    Dim aw As Double = (m_riss_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * ah
    Dim h As Double = 0.0
    Dim iver As Integer
    For iver = 0 To m_riss_nrig.Length - 1
      If EsistonoRisultatiStr(iver) Then h += m_riss_nrig(iver) * ah
    Next
    Return New OmniaIS.G2dRett(prif.x - 0.5 * aw, prif.y - h, prif.x + 0.5 * aw, prif.y)
  End Function
  Private Function ContornoRisStrPrf(ByVal prif As G2dPunto, ByVal iver As Integer) As G2dRett
    If Not EsistonoRisultatiStr(iver) Then Return New OmniaIS.G2dRett(prif.x, prif.y, prif.x, prif.y)
    ' Dimensioni caratteri testo
    Dim ah As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst
    Dim aw As Double = (m_riss_ncol + 1) * g_dp.ParGlo(0).ParDouble(26) * ah
    ' Offset of block iver from the top of the structural column, summing only the existing blocks
    ' before it, as in ContornoRisGeoPrf.
    Dim hint As Double = 0.0
    Dim jver As Integer
    For jver = 0 To iver - 1
      If EsistonoRisultatiStr(jver) Then hint += m_riss_nrig(jver) * ah
    Next
    Dim hprf As Double = m_riss_nrig(iver) * ah
    Return New OmniaIS.G2dRett(prif.x - 0.5 * aw, prif.y - hint - hprf, prif.x + 0.5 * aw, prif.y - hint)
  End Function
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Disegna
  ' --------------------------------------------------------------------------------
  Private Sub DisegnaTutto( _
    ByVal dis As OmniaIS.WGdiDisegnatore, _
    ByVal tr_rf As G2dTrasf, _
    ByVal tr_fd As G2dTrasf, _
    ByVal ist As OmniaIS.CadInsStili, _
    ByVal opzd As OmniaIS.Cad.OpzDisegno _
    )
    ' This early exit uses the same test as PcNum: nothing is drawn, not even the segment, unless
    ' at least one enabled panel has content.
    If Not m_die OrElse Not EsistonoInfo() Then
      If Not m_dis OrElse Not EsistonoSoll() Then
        If Not m_drg OrElse Not EsistonoRisultatiGeo() Then
          If Not m_drs OrElse Not EsistonoRisultatiStr() Then
            Exit Sub
          End If
        End If
      End If
    End If

    Dim stratt As New OmniaIS.CadStileTratto
    CadImpostaStileTratto(stratt)

    ' Disegno la freccia dalla testa palo al punto di inserimento informazioni
    Dim seg As G2dSegmento
    ' Leader line from the panel anchor to the pile point, so the panels can be moved away from
    ' the pile and still point to it.
    seg = New G2dSegmento(m_p, m_db.pm3_punto2d_(m_ppm))
    OmniaIS.Cad.DisegnaSegmento(dis, seg, tr_rf, tr_fd, Drawing.Color.Black, stratt, opzd)

    ' Each panel takes its reference point from the same PuntoRif* function that Contorno uses, so
    ' drawing and limits match; a flag set for an empty panel only triggers that drawer's own
    ' early exit.
    If m_die Then
      DisegnaInfo(PuntoRifInfo, dis, tr_rf, tr_fd, ist, opzd)
    End If
    If m_dis Then
      DisegnaSoll(PuntoRifSoll, dis, tr_rf, tr_fd, ist, opzd)
    End If
    If m_drg Then
      DisegnaRisultatiGeo(PuntoRifRisGeo, dis, tr_rf, tr_fd, ist, opzd)
    End If
    If m_drs Then
      DisegnaRisultatiStr(PuntoRifRisStr, dis, tr_rf, tr_fd, ist, opzd)
    End If
  End Sub
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Disegna info
  ' --------------------------------------------------------------------------------
  Private Sub DisegnaInfo( _
    ByVal prif As G2dPunto, _
    ByVal dis As OmniaIS.WGdiDisegnatore, _
    ByVal tr_rf As G2dTrasf, _
    ByVal tr_fd As G2dTrasf, _
    ByVal ist As OmniaIS.CadInsStili, _
    ByVal opzd As OmniaIS.Cad.OpzDisegno _
    )
    If Not EsistonoInfo() Then Exit Sub
    Dim conbl As G2dRett, ah As Double
    conbl = Me.ContornoInfo(prif)
    ' The title box spans the full width, is one row high and sits at the top; the body box fills
    ' the remaining height (Altezza - ah) from the bottom edge, with half a row of horizontal
    ' margin.
    ah = g_dp.ParGlo(0).ParDouble(19) * m_cst

    ' Scrive la casella di testo con titolo informazioni
    Dim stte As New OmniaIS.CadStileTesto
    CadImpostaStileTestoTitoli(stte)
    Dim sttebase As New OmniaIS.CadStileTesto
    CadImpostaStileTesto(sttebase)
    OmniaIS.Cad.DisegnaCasellaTesto(dis, New G2dPunto(conbl.MinX, conbl.MaxY - ah), conbl.Base, ah, "** INFORMAZIONI **", 0.0, G2d.Allineamento.Centrato, OmniaIS.Cad.MCAdattamento.Completo, G2d.MarginiRett.Zero, tr_rf, tr_fd, Drawing.Color.Black, stte, opzd)

    ' Info body colours are always black; only the results panels switch to red for failed checks.
    sttebase.RiempimentoTesto.Colore = Drawing.Color.Black
    sttebase.RiempimentoBordo.Colore = Drawing.Color.Black
    OmniaIS.Cad.DisegnaCasellaTesto(dis, conbl.PMin, conbl.Base, conbl.Altezza - ah, m_info_txt, 0.0, G2d.Allineamento.Centrato, OmniaIS.Cad.MCAdattamento.Completo, G2d.MarginiRett.ACoppie(0.5 * ah, 0.0), tr_rf, tr_fd, Drawing.Color.Black, sttebase, opzd)

  End Sub
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Disegna azioni sollecitanti
  ' --------------------------------------------------------------------------------
  Private Sub DisegnaSoll( _
    ByVal prif As G2dPunto, _
    ByVal dis As OmniaIS.WGdiDisegnatore, _
    ByVal tr_rf As G2dTrasf, _
    ByVal tr_fd As G2dTrasf, _
    ByVal ist As OmniaIS.CadInsStili, _
    ByVal opzd As OmniaIS.Cad.OpzDisegno _
    )

    If Not EsistonoSoll() Then Exit Sub
    Dim conbl As G2dRett, ah As Double
    conbl = Me.ContornoSoll(prif)
    ah = g_dp.ParGlo(0).ParDouble(19) * m_cst

    ' Scrive la casella di testo con titolo azioni
    Dim stte As New OmniaIS.CadStileTesto
    CadImpostaStileTestoTitoli(stte)
    Dim sttebase As New OmniaIS.CadStileTesto
    CadImpostaStileTesto(sttebase)
    ' Same two-box layout as the info panel, with the actions title and m_soll_txt as the body.
    OmniaIS.Cad.DisegnaCasellaTesto(dis, New G2dPunto(conbl.MinX, conbl.MaxY - ah), conbl.Base, ah, "** AZIONI (loc) **", 0.0, G2d.Allineamento.Centrato, OmniaIS.Cad.MCAdattamento.Completo, G2d.MarginiRett.Zero, tr_rf, tr_fd, Drawing.Color.Black, stte, opzd)

    sttebase.RiempimentoTesto.Colore = Drawing.Color.Black
    sttebase.RiempimentoBordo.Colore = Drawing.Color.Black
    OmniaIS.Cad.DisegnaCasellaTesto(dis, conbl.PMin, conbl.Base, conbl.Altezza - ah, m_soll_txt, 0.0, G2d.Allineamento.Centrato, OmniaIS.Cad.MCAdattamento.Completo, G2d.MarginiRett.ACoppie(0.5 * ah, 0.0), tr_rf, tr_fd, Drawing.Color.Black, sttebase, opzd)

  End Sub
  ' --------------------------------------------------------------------------------

  ' --------------------------------------------------------------------------------
  ' Disegna risultati geotecnici
  ' --------------------------------------------------------------------------------
  Private Sub DisegnaRisultatiGeo( _
    ByVal prif As G2dPunto, _
    ByVal dis As OmniaIS.WGdiDisegnatore, _
    ByVal tr_rf As G2dTrasf, _
    ByVal tr_fd As G2dTrasf, _
    ByVal ist As OmniaIS.CadInsStili, _
    ByVal opzd As OmniaIS.Cad.OpzDisegno _
    )

    If Not EsistonoRisultatiGeo() Then Exit Sub

    ' Contorno delle varie parti
    Dim conbl(m_risg_tv.Length - 1) As G2dRett
    Dim iver As Integer
    ' Outlines are computed for every check, including empty ones, which get degenerate rectangles
    ' that are never drawn.
    For iver = 0 To m_risg_tv.Length - 1
      conbl(iver) = Me.ContornoRisGeoPrf(prif, iver)
    Next

    Dim ah As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst

    ' Scrive la casella di testo con titolo risultati geotecnici
    Dim stte As New OmniaIS.CadStileTesto
    CadImpostaStileTestoTitoli(stte)
    Dim sttebase As New OmniaIS.CadStileTesto
    CadImpostaStileTesto(sttebase)

    ' Testi delle verifiche
    Dim i2 As Integer = 0
    Dim txt As String
    For iver = 0 To m_risg_tv.Length - 1
      If EsistonoRisultatiGeo(iver) Then

        ' i2 counts only drawn blocks, so title shades alternate between consecutive visible
        ' blocks even when some checks were skipped.
        If i2 Mod 2 = 0 Then
          stte.RiempimentoSfondo.GradLinColore0 = Drawing.Color.LightGreen
        Else
          stte.RiempimentoSfondo.GradLinColore0 = Drawing.Color.YellowGreen
        End If
        ' The title is rebuilt here with the same format used when its row was counted in
        ' PreparaRisultatiGeo.
        txt = String.Format("** {0} **", m_db.no3_testo_ristretto_tipo_(m_risg_tv(iver)))
        OmniaIS.Cad.DisegnaCasellaTesto(dis, New G2dPunto(conbl(iver).MinX, conbl(iver).MaxY - ah), _
                                        conbl(iver).Base, ah, txt, 0.0, G2d.Allineamento.Centrato, _
                                        OmniaIS.Cad.MCAdattamento.Completo, G2d.MarginiRett.Zero, tr_rf, tr_fd, _
                                        Drawing.Color.Black, stte, opzd)

        ' Testo con risultato verifica
        If m_risg_vok(iver) <> RisultatoVerificaPalo.NonSuperata Then
          ' Only NonSuperata turns text and border red; Superata and Nessuno stay black.
          sttebase.RiempimentoTesto.Colore = Drawing.Color.Black
          sttebase.RiempimentoBordo.Colore = Drawing.Color.Black
        Else
          sttebase.RiempimentoTesto.Colore = Drawing.Color.Red
          sttebase.RiempimentoBordo.Colore = Drawing.Color.Red
        End If
        ' Body box goes below the one-row title, with the same margins as the info panel.
        OmniaIS.Cad.DisegnaCasellaTesto(dis, conbl(iver).PMin, conbl(iver).Base, conbl(iver).Altezza - ah, _
                                        m_risg_txt(iver), 0.0, G2d.Allineamento.Centrato, _
                                        OmniaIS.Cad.MCAdattamento.Completo, G2d.MarginiRett.ACoppie(0.5 * ah, 0.0), _
                                        tr_rf, tr_fd, Drawing.Color.Black, sttebase, opzd)

        i2 += 1
      End If
    Next

  End Sub

  ' --------------------------------------------------------------------------------
  ' Disegna risultati strutturali
  ' --------------------------------------------------------------------------------
  Private Sub DisegnaRisultatiStr( _
    ByVal prif As G2dPunto, _
    ByVal dis As OmniaIS.WGdiDisegnatore, _
    ByVal tr_rf As G2dTrasf, _
    ByVal tr_fd As G2dTrasf, _
    ByVal ist As OmniaIS.CadInsStili, _
    ByVal opzd As OmniaIS.Cad.OpzDisegno _
    )

    If Not EsistonoRisultatiStr() Then Exit Sub

    ' Contorno delle varie parti
    Dim conbl(m_riss_tv.Length - 1) As G2dRett
    Dim iver As Integer
    For iver = 0 To m_riss_tv.Length - 1
      conbl(iver) = Me.ContornoRisStrPrf(prif, iver)
    Next

    Dim ah As Double = g_dp.ParGlo(0).ParDouble(19) * m_cst

    ' Scrive la casella di testo con titolo risultati strutturali
    Dim stte As New OmniaIS.CadStileTesto
    CadImpostaStileTestoTitoli(stte)
    Dim sttebase As New OmniaIS.CadStileTesto
    CadImpostaStileTesto(sttebase)

    ' Testi delle verifiche
    Dim i2 As Integer = 0
    Dim txt As String
    For iver = 0 To m_riss_tv.Length - 1
      If EsistonoRisultatiStr(iver) Then

        If i2 Mod 2 = 0 Then
          ' Structural titles alternate between two grey shades instead of the greens used for
          ' geotechnical blocks, so the two results columns can be told apart.
          stte.RiempimentoSfondo.GradLinColore0 = Drawing.Color.LightGray
        Else
          stte.RiempimentoSfondo.GradLinColore0 = Drawing.Color.LightSlateGray
        End If
        txt = String.Format("** {0} **", m_db.no3_testo_ristretto_tipo_(m_riss_tv(iver)))
        OmniaIS.Cad.DisegnaCasellaTesto(dis, New G2dPunto(conbl(iver).MinX, conbl(iver).MaxY - ah), _
                                        conbl(iver).Base, ah, txt, 0.0, G2d.Allineamento.Centrato, _
                                        OmniaIS.Cad.MCAdattamento.Completo, G2d.MarginiRett.Zero, tr_rf, tr_fd, _
                                        Drawing.Color.Black, stte, opzd)

        ' Testo con risultato verifica
        If m_riss_vok(iver) <> RisultatoVerificaPalo.NonSuperata Then
          sttebase.RiempimentoTesto.Colore = Drawing.Color.Black
          sttebase.RiempimentoBordo.Colore = Drawing.Color.Black
        Else
          sttebase.RiempimentoTesto.Colore = Drawing.Color.Red
          sttebase.RiempimentoBordo.Colore = Drawing.Color.Red
        End If
        OmniaIS.Cad.DisegnaCasellaTesto(dis, conbl(iver).PMin, conbl(iver).Base, conbl(iver).Altezza - ah, _
                                        m_riss_txt(iver), 0.0, G2d.Allineamento.Centrato, _
                                        OmniaIS.Cad.MCAdattamento.Completo, G2d.MarginiRett.ACoppie(0.5 * ah, 0.0), _
                                        tr_rf, tr_fd, Drawing.Color.Black, sttebase, opzd)

        i2 += 1
      End If
    Next

  End Sub

#Region "Proprietà per stile"

  ''' <summary>
  ''' Colour and alignment are fixed; the setters discard the value because every colour and
  ''' alignment is set inside the drawing routines.
  ''' </summary>
  Public Overrides Property Colore() As System.Drawing.Color
    Get
      Return Color.Black
    End Get
    Set(value As System.Drawing.Color)
    End Set
  End Property

  Public Overrides Property Allineamento() As OmniaIS.G2d.Allineamento
    Get
      Return G2d.Allineamento.Centrato
    End Get
    Set(value As OmniaIS.G2d.Allineamento)
    End Set
  End Property

  Public Overrides ReadOnly Property Nome() As String
    Get
      Return "Risultati punto maglia"
    End Get
  End Property

  ''' <summary>
  ''' Returns True for either argument value, so this element always reports limits through Limiti.
  ''' </summary>
  Default Public Overrides ReadOnly Property HaLimiti(ByVal fog As Boolean) As Boolean
    Get
      Return True
    End Get
  End Property

  ''' <summary>
  ''' No shared style is used: styles are built fresh on each drawing call, so style replacement and
  ''' assignment have nothing to update.
  ''' </summary>
  Public Overrides Function StileUsa(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer) As Boolean
    Return False
  End Function

  Public Overrides Sub StileSostituisci(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer, ByVal ind_nuovo As Integer)
  End Sub

  Public Overrides Sub StileAssegna(ByVal ts As OmniaIS.CadStile.TipologiaStile, ByVal ind As Integer)
  End Sub

#End Region

#Region "Elementi grafici"

  Public Overrides ReadOnly Property PcNum() As Integer
    Get
      ' One control point when any enabled panel has content, zero otherwise, using the same test
      ' as the early exit in DisegnaTutto.
      If Not m_die OrElse Not EsistonoInfo() Then
        If Not m_dis OrElse Not EsistonoSoll() Then
          If Not m_drg OrElse Not EsistonoRisultatiGeo() Then
            If Not m_drs OrElse Not EsistonoRisultatiStr() Then
              Return 0
            End If
          End If
        End If
      End If
      Return 1
    End Get
  End Property

  Public Overrides ReadOnly Property PcVal(ByVal i As Integer) As G2dPunto
    Get
      ' Reads the point from the database rather than from m_p; PcImposta writes the database only
      ' when pdef is True.
      Return m_db.pm3_punto2d_ig_(m_ppm)
    End Get
  End Property

  Public Overrides Function PcImposta(ByVal i As Integer, ByVal pc As G2dPunto, ByVal pdef As Boolean) As Boolean
    Select Case i
      Case 0
        ' Index 0 is the only control point: it moves the anchor, rounded via Arrotondato(2), and
        ' with pdef the new position is stored in the database as offsets from pm2_xpm/pm2_ypm.
        ' The prepared texts are unchanged; only placement moves.
        m_p = pc.Arrotondato(2)
        If pdef Then
          m_db.pm2_ig_dx(m_ppm) = m_p.x - m_db.pm2_xpm(m_ppm)
          m_db.pm2_ig_dy(m_ppm) = m_p.y - m_db.pm2_ypm(m_ppm)
        End If
        Return True
      Case Else
        Return False
    End Select
  End Function

  ''' <summary>
  ''' No midpoints, rotation point or translation point are exposed, so the element can be
  ''' repositioned only through its single control point.
  ''' </summary>
  Public Overrides ReadOnly Property PmNum() As Integer
    Get
      Return 0
    End Get
  End Property

  Public Overrides ReadOnly Property PmVal(ByVal i As Integer) As G2dPunto
    Get
      Return G2dPunto.Zero
    End Get
  End Property

  Public Overrides ReadOnly Property PtRot() As G2dPunto
    Get
      Return G2dPunto.Zero
    End Get
  End Property

  Public Overrides ReadOnly Property PtRotAttivo() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides Function PtRotImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
    Return False
  End Function

  Public Overrides ReadOnly Property PtTra() As G2dPunto
    Get
      Return G2dPunto.Zero
    End Get
  End Property

  Public Overrides ReadOnly Property PtTraAttivo() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides Function PtTraImposta(ByVal p As G2dPunto, ByVal pdef As Boolean) As Boolean
    Return False
  End Function

  ' restituisce il rettangolo che contiene questo elemento (gli estremi del rettangolo sono espressi in coordinate mondo)
  Public Overrides Function Limiti() As G2dRett
    ' Adds the pile point to the panel outline so the far end of the leader segment lies inside
    ' the limits, even when no panel is shown.
    Dim lim As OmniaIS.G2dRett = Contorno()
    lim.Includi(m_db.pm3_punto2d_(m_ppm))
    Return lim
  End Function

  Public Overrides Function Limiti(ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As G2dRett
    ' Same limits, mapped by tr_rf into the reference space of the drawing.
    Dim lim As OmniaIS.G2dRett = Limiti()
    lim.Trasforma(tr_rf)
    Return lim
  End Function

#End Region

#Region "Funzione InfoStringa su file di output"

  ''' <summary>
  ''' Restituisce informazioni nel formato INI
  ''' </summary>
  Public Overrides ReadOnly Property InfoStringa() As String
    Get
      Dim sb As New System.Text.StringBuilder
      ' Identifies the element kind and grid point index as pipe-separated key=value pairs, e.g.
      ' '|elemento=risultatipuntomaglia|ipma=7|'.
      sb.AppendFormat("|elemento=risultatipuntomaglia|ipma={0}|", m_ppm)
      Return sb.ToString
    End Get
  End Property

  ''' <summary>
  ''' Restituisce informazioni in formato INI relative allo specifico punto
  ''' </summary>
  Public Overrides Function InfoStringaPunto(ByRef pf As G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, _
                                             ByVal tr_rf As G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As String

    ' Trasformo il punto da rif a 3D
    Dim tr_fd As New G2dTrasf
    ' tr_fd is filled as the inverse of tr_rf to bring the picked point back to model coordinates
    ' before measuring; the distance is to the grid point, not to the panels.
    tr_rf.Inversa(tr_fd)
    Dim pd As G2dPunto = tr_fd.Trasforma(pf)

    Dim dist As Double = m_db.pm3_distanza_puntomaglia_(m_ppm, pd.x, pd.y)
    Dim sb As New System.Text.StringBuilder
    ' Example output: '|elemento=risultatipuntomaglia|ipma=7|dist=0.25|'.
    sb.AppendFormat("|elemento=risultatipuntomaglia|ipma={0}", m_ppm)
    sb.AppendFormat("|dist={0}|", dist)

    Return sb.ToString
  End Function

  Public Overrides Function Distanza(ByVal p0 As G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Double
    Dim tr_fd As New G2dTrasf
    tr_rf.Inversa(tr_fd)

    ' Trasformo il punto da rif a 3D
    Dim pd As G2dPunto = tr_fd.Trasforma(p0)

    ' Distanza dal punto maglia
    Dim dist As Double = m_db.pm3_distanza_puntomaglia_(m_ppm, pd.x, pd.y)

    ' The distance is measured in model space and then mapped back through tr_rf, so picking is
    ' based on the grid point position; the text panels themselves are not hit-tested here.
    Return tr_rf.Trasforma(dist)
  End Function

#End Region

#Region "Funzione Disegna"

  ' disegna il grafico dell'elemento
  Protected Overrides Sub DisegnaElemento(ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr_rf As OmniaIS.G2dTrasf, ByVal tr_fd As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili, ByVal opzd As OmniaIS.Cad.OpzDisegno)
    ' Delegates to DisegnaTutto, which performs the emptiness check and draws all enabled panels.
    DisegnaTutto(dis, tr_rf, tr_fd, ist, opzd)
  End Sub

#End Region

#Region "Funzioni intersezione e proiezione elemento "

  ''' <summary>
  ''' Every intersection query returns False or zero, and projection fails, so the element exposes
  ''' no geometry to such operations.
  ''' </summary>
  Public Overrides Function Interseca(ByVal lin As OmniaIS.IG2dLinea) As Boolean
    Return False
  End Function

  Public Overrides Function Interseca(ByVal lin As OmniaIS.IG2dLinea, ByVal ip As OmniaIS.G2dInsPunti) As Integer
    Return 0
  End Function

  Public Overrides Function Interseca(ByVal ele As OmniaIS.CadElemento) As Boolean
    Return False
  End Function

  Public Overrides Function Interseca(ByVal ele As OmniaIS.CadElemento, ByVal ip As OmniaIS.G2dInsPunti) As Integer
    Return 0
  End Function

  Public Overrides Function Interseca(ByVal p0 As OmniaIS.G2dPunto, ByVal p1 As OmniaIS.G2dPunto, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Boolean
    Return False
  End Function

  Public Overrides Function Interseca(ByVal p0 As OmniaIS.G2dPunto, ByVal p1 As OmniaIS.G2dPunto, ByVal ip As OmniaIS.G2dInsPunti, ByVal dis As OmniaIS.WGdiDisegnatore, ByVal tr As OmniaIS.G2dTrasf, ByVal ist As OmniaIS.CadInsStili) As Integer
    Return 0
  End Function

  Public Overrides Function Proietta(ByVal p As OmniaIS.G2dPunto, ByRef ppr As OmniaIS.G2dPunto) As Boolean
    Return False
  End Function

#End Region

#Region "Funzioni di trasformazione elemento "

  ' Esegue la trasformazione di questo elemento
  Public Overrides Sub Trasforma(ByVal tr As OmniaIS.G2dTrasf)
  End Sub

#End Region

#Region "Funzione Clone e Assegna"

  ''' <summary>
  ''' Crea un clone di questo oggetto.
  ''' </summary>
  Public Overrides Function Clone() As OmniaIS.CadElemento
    ' The new instance reruns all three preparations from the current databases, and its anchor is
    ' reread through pm3_punto2d_ig_ rather than copied from m_p.
    Dim gr As New PrxInfoPuntoMagliaPianoXY(m_db, m_ri, m_ppm, m_die, m_dis, _
                                  m_drg, m_drs, m_pcas, m_pses, m_cst)
    Return gr
  End Function

#End Region

End Class
