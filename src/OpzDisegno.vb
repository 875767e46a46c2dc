''' <summary>
''' Opzioni associate al disegno 2D
''' </summary>
Friend Class OpzDisegno

    '- indice del punto di maglia da considerare (-1 = tutti)
    Private m_ipma As Integer
    '- indice del caso di calcolo attivo
    Private m_icas As Integer
    '- indice del sestetto attivo
    Private m_ises As Integer
    '- coefficiente di scala dei testi
    Private m_cst As Double
    '- coefficiente di scala delle linee dg
    Private m_csld As Double
    '- punti di maglia
    Private m_dpm As Boolean
    '- punti di maglia > dati palificata
    Private m_dpm_dpal As Boolean
    '- punti di maglia > dati terreno
    Private m_dpm_dter As Boolean
    '- punti di maglia > prove in sito
    Private m_dpm_dppe As Boolean
    '- punti di maglia > indice
    Private m_dpm_dind As Boolean
    '- punti di maglia > nome
    Private m_dpm_dnom As Boolean
    '- punti di maglia > dol3d - nodo
    Private m_dpm_dndw As Boolean
    '- punti di maglia > info
    Private m_dpm_dies As Boolean
    '- punti di maglia > interazione
    Private m_dpm_diii As Boolean
    '- punti di maglia > srifloc
    Private m_dpm_dsrl As Boolean
    '- entita oscura
    Private m_deo As Boolean
    '- entita oscura > vertici
    Private m_deo_v As Boolean
    '- punti di sollecitazione
    Private m_dpas As Boolean
    '- punti di sollecitazione > indice
    Private m_dpas_dind As Boolean
    '- punti di sollecitazione > nome
    Private m_dpas_dnom As Boolean
    '- punti di sollecitazione > nodo di dol3d
    Private m_dpas_dndw As Boolean
    '- armature
    Private m_darm As Boolean
    '- armature > esplose
    Private m_darm_desp As Boolean
    '- geotecnica
    Private m_dgeo As Boolean
    '- geotecnica > sigvt
    Private m_dgeo_sigvt As Boolean
    '- geotecnica > pn
    Private m_dgeo_pn As Boolean
    '- geotecnica > sigv1
    Private m_dgeo_sigv1 As Boolean
    '- geotecnica > fsc
    Private m_dgeo_fsc As Boolean
    '- geotecnica > fst
    Private m_dgeo_fst As Boolean
    '- geotecnica > plc
    Private m_dgeo_plc As Boolean
    '- geotecnica > kso
    Private m_dgeo_kso As Boolean
    '- geotecnica > liquefazione rapporto
    Private m_dgeo_liqr As Boolean
    '- geotecnica > liquefazione fattore di sicurezza
    Private m_dgeo_liqfs As Boolean
    '- sollecitazioni
    Private m_dsol As Boolean
    '- sollecitazioni > Nx
    Private m_dsol_nx As Boolean
    '- sollecitazioni > Ny
    Private m_dsol_ny As Boolean
    '- sollecitazioni > Nz
    Private m_dsol_nz As Boolean
    '- sollecitazioni > Mx
    Private m_dsol_mx As Boolean
    '- sollecitazioni > My
    Private m_dsol_my As Boolean
    '- sollecitazioni > Mz
    Private m_dsol_mz As Boolean
    '- mobilitazione
    Private m_dmob As Boolean
    '- mobilitazione > punti
    Private m_dmob_pt As Boolean
    '- interazione
    Private m_dint As Boolean
    '- interazione > punti
    Private m_dint_pt As Boolean
    '- verifiche
    Private m_dver As Boolean
    '- verifiche > geotecnica
    Private m_dver_geo As Boolean
    '- verifiche > strutturale
    Private m_dver_str As Boolean
    '- verifiche > strutturale > fs
    Private m_dver_str_fs As Boolean
    '- verifiche > strutturale > sd
    Private m_dver_str_sd As Boolean
    '- verifiche > strutturale > rd
    Private m_dver_str_rd As Boolean
    'Mappa colore attiva
    Private m_maco As MappaColorata
    'Mappa colore legenda
    Private m_maco_leg As Boolean

    ''' <summary>
    ''' Returns a newly constructed instance, so the result carries exactly the defaults set in New
    ''' and shares no state with any other options object; changes made by the caller affect only
    ''' that copy.
    ''' </summary>
    Friend Shared Function DisegnoCompleto() As OpzDisegno
        Return New OpzDisegno()
    End Function

    ''' <summary>
    ''' Sets every option explicitly, so each new instance starts from one fixed state: the three
    ''' indices at -1, both scale coefficients at 1.0, a mix of enabled and disabled display flags,
    ''' and no colour map.
    ''' </summary>
    Friend Sub New()
        ' The -1 value follows the field note that -1 selects all mesh points rather than a single
        ' index; the case and sextet indices below start at the same -1.
        m_ipma = -1 ' tutti
        m_icas = -1
        m_ises = -1
        ' Both scale coefficients start at 1.0, the neutral value for a scale coefficient, and are
        ' kept in separate fields so texts and dg lines can be scaled independently.
        m_cst = 1.0
        m_csld = 1.0
        ' Mesh points start visible together with their palificata, terrain, in-situ test, index,
        ' name and dol3d node data, while info, interaction and local reference system data start
        ' hidden.
        m_dpm = True

        m_dpm_dpal = True
        m_dpm_dter = True
        m_dpm_dppe = True
        m_dpm_dind = True
        m_dpm_dnom = True
        m_dpm_dndw = True
        m_dpm_dies = False
        m_dpm_diii = False
        m_dpm_dsrl = False
        ' Shade entities start on with their vertices, and stress points start on with only their
        ' index label; name and dol3d node labels start off.
        m_deo = True
        m_deo_v = True
        m_dpas = True
        m_dpas_dind = True
        m_dpas_dnom = False
        m_dpas_dndw = False
        ' Armature drawing starts off while its exploded sub-option starts on; the class keeps
        ' parent and child flags independent, so the child value persists while the parent is off
        ' and is already in place when the parent is switched on.
        m_darm = False
        m_darm_desp = True
        ' The geotechnical parent and all nine of its sub-flags, both liquefaction flags included,
        ' start off.
        m_dgeo = False
        m_dgeo_sigvt = False
        m_dgeo_pn = False
        m_dgeo_sigv1 = False
        m_dgeo_fsc = False
        m_dgeo_fst = False
        m_dgeo_plc = False
        m_dgeo_kso = False
        m_dgeo_liqr = False
        m_dgeo_liqfs = False
        ' Forces and moments on all three axes start off together with their parent.
        m_dsol = False
        m_dsol_nx = False
        m_dsol_ny = False
        m_dsol_nz = False
        m_dsol_mx = False
        m_dsol_my = False
        m_dsol_mz = False
        ' Mobilization and interaction start off, each with its points sub-option also off.
        m_dmob = False
        m_dmob_pt = False
        m_dint = False
        m_dint_pt = False
        ' Checks start fully on at every level: the parent, geotechnical and structural checks,
        ' and all three structural values fs, sd and rd.
        m_dver = True
        m_dver_geo = True
        m_dver_str = True
        m_dver_str_fs = True
        m_dver_str_sd = True
        m_dver_str_rd = True
        ' The legend flag does not depend on the map choice, so it stays True even while the
        ' active map is Nessuna.
        m_maco = MappaColorata.Nessuna
        m_maco_leg = True
    End Sub

    ''' <summary>
    ''' Get and Set pass the index through unchanged; -1 selects all mesh points, and the setter
    ''' performs no range check, so callers keep the value consistent with the mesh being drawn.
    ''' </summary>
    Friend Property IndicePuntoMaglia() As Integer
        Get
            Return m_ipma
        End Get
        Set(ByVal value As Integer)
            m_ipma = value
        End Set
    End Property

    ''' <summary>
    ''' Like the point index, the case index is stored exactly as given with no bounds check and
    ''' starts at -1.
    ''' </summary>
    Friend Property IndiceCaso() As Integer
        Get
            Return m_icas
        End Get
        Set(ByVal value As Integer)
            m_icas = value
        End Set
    End Property

    ''' <summary>
    ''' The sextet index follows the same rule as the case index: stored unchanged, starting at -1.
    ''' </summary>
    Friend Property IndiceSestetto() As Integer
        Get
            Return m_ises
        End Get
        Set(ByVal value As Integer)
            m_ises = value
        End Set
    End Property

    ''' <summary>
    ''' The coefficient is stored as given, so any Double, zero or negative included, passes
    ''' through; only the constructor supplies the 1.0 default.
    ''' </summary>
    Friend Property CoefficienteScalaTesti() As Double
        Get
            Return m_cst
        End Get
        Set(ByVal value As Double)
            m_cst = value
        End Set
    End Property

    ''' <summary>
    ''' Same storage rule as the text coefficient, held in its own field so changing one leaves the
    ''' other untouched.
    ''' </summary>
    Friend Property CoefficienteScalaLineeDg() As Double
        Get
            Return m_csld
        End Get
        Set(ByVal value As Double)
            m_csld = value
        End Set
    End Property

    ''' <summary>
    ''' Parent flag of the mesh point group; setting it changes no sub-option, so every PuntiMaglia
    ''' property below keeps its own value across toggles.
    ''' </summary>
    Friend Property PuntiMaglia() As Boolean
        Get
            Return m_dpm
        End Get
        Set(ByVal value As Boolean)
            m_dpm = value
        End Set
    End Property

    Friend Property PuntiMagliaPalo() As Boolean
        Get
            Return m_dpm_dpal
        End Get
        Set(ByVal value As Boolean)
            m_dpm_dpal = value
        End Set
    End Property

    Friend Property PuntiMagliaTerreno() As Boolean
        Get
            Return m_dpm_dter
        End Get
        Set(ByVal value As Boolean)
            m_dpm_dter = value
        End Set
    End Property

    Friend Property PuntiMagliaProve() As Boolean
        Get
            Return m_dpm_dppe
        End Get
        Set(ByVal value As Boolean)
            m_dpm_dppe = value
        End Set
    End Property

    Friend Property PuntiMagliaIndice() As Boolean
        Get
            Return m_dpm_dind
        End Get
        Set(ByVal value As Boolean)
            m_dpm_dind = value
        End Set
    End Property

    Friend Property PuntiMagliaNome() As Boolean
        Get
            Return m_dpm_dnom
        End Get
        Set(ByVal value As Boolean)
            m_dpm_dnom = value
        End Set
    End Property

    Friend Property PuntiMagliaNodoDol3d() As Boolean
        Get
            Return m_dpm_dndw
        End Get
        Set(ByVal value As Boolean)
            m_dpm_dndw = value
        End Set
    End Property

    ''' <summary>
    ''' Info, together with interaction and local reference system below, are the only mesh point
    ''' sub-options that start False.
    ''' </summary>
    Friend Property PuntiMagliaInfo() As Boolean
        Get
            Return m_dpm_dies
        End Get
        Set(ByVal value As Boolean)
            m_dpm_dies = value
        End Set
    End Property

    Friend Property PuntiMagliaInterazione() As Boolean
        Get
            Return m_dpm_diii
        End Get
        Set(ByVal value As Boolean)
            m_dpm_diii = value
        End Set
    End Property

    Friend Property PuntiMagliaSisRifLoc() As Boolean
        Get
            Return m_dpm_dsrl
        End Get
        Set(ByVal value As Boolean)
            m_dpm_dsrl = value
        End Set
    End Property

    ''' <summary>
    ''' Setting EntitaOscura leaves EntitaOscuraVertici untouched; both start True.
    ''' </summary>
    Friend Property EntitaOscura() As Boolean
        Get
            Return m_deo
        End Get
        Set(ByVal value As Boolean)
            m_deo = value
        End Set
    End Property

    Friend Property EntitaOscuraVertici() As Boolean
        Get
            Return m_deo_v
        End Get
        Set(ByVal value As Boolean)
            m_deo_v = value
        End Set
    End Property

    ''' <summary>
    ''' Setting PuntiSoll leaves its index, name and dol3d node flags unchanged; only the index flag
    ''' starts True.
    ''' </summary>
    Friend Property PuntiSoll() As Boolean
        Get
            Return m_dpas
        End Get
        Set(ByVal value As Boolean)
            m_dpas = value
        End Set
    End Property

    Friend Property PuntiSollIndice() As Boolean
        Get
            Return m_dpas_dind
        End Get
        Set(ByVal value As Boolean)
            m_dpas_dind = value
        End Set
    End Property

    Friend Property PuntiSollNome() As Boolean
        Get
            Return m_dpas_dnom
        End Get
        Set(ByVal value As Boolean)
            m_dpas_dnom = value
        End Set
    End Property

    Friend Property PuntiSollNodoDol3d() As Boolean
        Get
            Return m_dpas_dndw
        End Get
        Set(ByVal value As Boolean)
            m_dpas_dndw = value
        End Set
    End Property

    Friend Property Armature() As Boolean
        Get
            Return m_darm
        End Get
        Set(ByVal value As Boolean)
            m_darm = value
        End Set
    End Property

    ''' <summary>
    ''' Starts True even though Armature starts False, since the two are stored separately.
    ''' </summary>
    Friend Property ArmatureEsplosi() As Boolean
        Get
            Return m_darm_desp
        End Get
        Set(ByVal value As Boolean)
            m_darm_desp = value
        End Set
    End Property

    ''' <summary>
    ''' Parent of six independent flags, one per force component Nx, Ny, Nz and moment Mx, My, Mz;
    ''' none of them is switched together with the parent.
    ''' </summary>
    Friend Property Sollecitazioni() As Boolean
        Get
            Return m_dsol
        End Get
        Set(ByVal value As Boolean)
            m_dsol = value
        End Set
    End Property

    Friend Property SollecitazioniNorX() As Boolean
        Get
            Return m_dsol_nx
        End Get
        Set(ByVal value As Boolean)
            m_dsol_nx = value
        End Set
    End Property

    Friend Property SollecitazioniNorY() As Boolean
        Get
            Return m_dsol_ny
        End Get
        Set(ByVal value As Boolean)
            m_dsol_ny = value
        End Set
    End Property

    Friend Property SollecitazioniNorZ() As Boolean
        Get
            Return m_dsol_nz
        End Get
        Set(ByVal value As Boolean)
            m_dsol_nz = value
        End Set
    End Property

    Friend Property SollecitazioniMomX() As Boolean
        Get
            Return m_dsol_mx
        End Get
        Set(ByVal value As Boolean)
            m_dsol_mx = value
        End Set
    End Property

    Friend Property SollecitazioniMomY() As Boolean
        Get
            Return m_dsol_my
        End Get
        Set(ByVal value As Boolean)
            m_dsol_my = value
        End Set
    End Property

    Friend Property SollecitazioniMomZ() As Boolean
        Get
            Return m_dsol_mz
        End Get
        Set(ByVal value As Boolean)
            m_dsol_mz = value
        End Set
    End Property

    ''' <summary>
    ''' Each geotechnical setter changes only its own field, so sub-flags keep their values whether
    ''' the parent is on or off.
    ''' </summary>
    Friend Property Geotecnica() As Boolean
        Get
            Return m_dgeo
        End Get
        Set(ByVal value As Boolean)
            m_dgeo = value
        End Set
    End Property

    Friend Property GeotecnicaSigvt() As Boolean
        Get
            Return m_dgeo_sigvt
        End Get
        Set(ByVal value As Boolean)
            m_dgeo_sigvt = value
        End Set
    End Property

    Friend Property GeotecnicaPn() As Boolean
        Get
            Return m_dgeo_pn
        End Get
        Set(ByVal value As Boolean)
            m_dgeo_pn = value
        End Set
    End Property

    Friend Property GeotecnicaSigv1() As Boolean
        Get
            Return m_dgeo_sigv1
        End Get
        Set(ByVal value As Boolean)
            m_dgeo_sigv1 = value
        End Set
    End Property

    Friend Property GeotecnicaFsc() As Boolean
        Get
            Return m_dgeo_fsc
        End Get
        Set(ByVal value As Boolean)
            m_dgeo_fsc = value
        End Set
    End Property

    Friend Property GeotecnicaFst() As Boolean
        Get
            Return m_dgeo_fst
        End Get
        Set(ByVal value As Boolean)
            m_dgeo_fst = value
        End Set
    End Property

    Friend Property GeotecnicaPlc() As Boolean
        Get
            Return m_dgeo_plc
        End Get
        Set(ByVal value As Boolean)
            m_dgeo_plc = value
        End Set
    End Property

    Friend Property GeotecnicaKso() As Boolean
        Get
            Return m_dgeo_kso
        End Get
        Set(ByVal value As Boolean)
            m_dgeo_kso = value
        End Set
    End Property

    ''' <summary>
    ''' The liquefaction ratio and the safety factor in the next property are separate flags, so
    ''' both can be enabled at once.
    ''' </summary>
    Friend Property GeotecnicaLiqRap() As Boolean
        Get
            Return m_dgeo_liqr
        End Get
        Set(ByVal value As Boolean)
            m_dgeo_liqr = value
        End Set
    End Property

    Friend Property GeotecnicaLiqFs() As Boolean
        Get
            Return m_dgeo_liqfs
        End Get
        Set(ByVal value As Boolean)
            m_dgeo_liqfs = value
        End Set
    End Property

    ''' <summary>
    ''' Mobilitazione and Interazione each pair a parent with one points flag, all four starting
    ''' False and set independently.
    ''' </summary>
    Friend Property Mobilitazione() As Boolean
        Get
            Return m_dmob
        End Get
        Set(ByVal value As Boolean)
            m_dmob = value
        End Set
    End Property

    Friend Property MobilitazionePunti() As Boolean
        Get
            Return m_dmob_pt
        End Get
        Set(ByVal value As Boolean)
            m_dmob_pt = value
        End Set
    End Property

    Friend Property Interazione() As Boolean
        Get
            Return m_dint
        End Get
        Set(ByVal value As Boolean)
            m_dint = value
        End Set
    End Property

    Friend Property InterazionePunti() As Boolean
        Get
            Return m_dint_pt
        End Get
        Set(ByVal value As Boolean)
            m_dint_pt = value
        End Set
    End Property

    ''' <summary>
    ''' Checks form three levels: Verifiche, then geotechnical and structural, then fs, sd and rd
    ''' under structural; each level stores only its own value.
    ''' </summary>
    Friend Property Verifiche() As Boolean
        Get
            Return m_dver
        End Get
        Set(ByVal value As Boolean)
            m_dver = value
        End Set
    End Property

    Friend Property VerificheGeo() As Boolean
        Get
            Return m_dver_geo
        End Get
        Set(ByVal value As Boolean)
            m_dver_geo = value
        End Set
    End Property

    Friend Property VerificheStr() As Boolean
        Get
            Return m_dver_str
        End Get
        Set(ByVal value As Boolean)
            m_dver_str = value
        End Set
    End Property

    Friend Property VerificheStrFs() As Boolean
        Get
            Return m_dver_str_fs
        End Get
        Set(ByVal value As Boolean)
            m_dver_str_fs = value
        End Set
    End Property

    ''' <summary>
    ''' The setter omits ByVal, which Visual Basic applies by default, so it behaves like the other
    ''' setters.
    ''' </summary>
    Friend Property VerificheStrSd() As Boolean
        Get
            Return m_dver_str_sd
        End Get
        Set(value As Boolean)
            m_dver_str_sd = value
        End Set
    End Property

    Friend Property VerificheStrRd() As Boolean
        Get
            Return m_dver_str_rd
        End Get
        Set(ByVal value As Boolean)
            m_dver_str_rd = value
        End Set
    End Property

    ''' <summary>
    ''' Holds one MappaColorata value at a time, starting at Nessuna; the setter accepts any value
    ''' of the enumeration without checks.
    ''' </summary>
    Friend Property MappeColoriAttiva() As MappaColorata
        Get
            Return m_maco
        End Get
        Set(ByVal value As MappaColorata)
            m_maco = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of the active map and starting True, so it keeps its value whenever the map
    ''' changes.
    ''' </summary>
    Friend Property MappeColoriLegenda() As Boolean
        Get
            Return m_maco_leg
        End Get
        Set(ByVal value As Boolean)
            m_maco_leg = value
        End Set
    End Property

End Class
