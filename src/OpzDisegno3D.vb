''' <summary>
''' Opzioni associate al disegno 3D
''' </summary>
Friend Class OpzDisegno3D

    '- indice del punto di maglia da considerare (-1 = tutti)
    Private m_ipma As Integer
    '- indice del caso di calcolo attivo
    Private m_icas As Integer
    '- indice del sestetto attivo
    Private m_ises As Integer
    '- coefficiente di scala dei testi
    Private m_cst As Double
    '- punti di maglia
    Private m_dpm As Boolean
    '- punti di maglia > dati palificata
    Private m_dpm_dpal As Boolean
    '- punti di maglia > dati terreno
    Private m_dpm_dter As Boolean
    '- punti di maglia > indice
    Private m_dpm_dind As Boolean
    '- punti di maglia > nome
    Private m_dpm_dnom As Boolean
    '- punti di maglia > dol3d - nodo
    Private m_dpm_dndw As Boolean
    '- punti di maglia > srifloc
    Private m_dpm_dsrl As Boolean
    '- entita oscura
    Private m_deo As Boolean
    '- punti di sollecitazione
    Private m_dpas As Boolean
    '- armature
    Private m_darm As Boolean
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
    '- verifiche
    Private m_dver As Boolean


    '- luci direzionali
    Private m_lucdir As Boolean
    '- animazione luci direzionali
    Private m_aniluc As Boolean

    ''' <summary>
    ''' Returns a fresh instance carrying the defaults from New; each call yields a separate object
    ''' with no shared state.
    ''' </summary>
    Friend Shared Function DisegnoCompleto() As OpzDisegno3D
        Return New OpzDisegno3D()
    End Function

    ''' <summary>
    ''' The 3D options keep a reduced set compared with the 2D options: one scale coefficient for
    ''' texts, no sub-options for shade entities, stress points or armature, a single checks flag,
    ''' plus two lighting flags.
    ''' </summary>
    Friend Sub New()
        ' -1 selects all mesh points; the case and sextet indices start at the same -1.
        m_ipma = -1 ' tutti
        m_icas = -1
        m_ises = -1
        ' Text scale starts at 1.0, the neutral value for a scale coefficient.
        m_cst = 1.0
        ' Mesh points start on with palificata, terrain, index, name and dol3d node data; only the
        ' local reference system starts off.
        m_dpm = True

        m_dpm_dpal = True
        m_dpm_dter = True
        m_dpm_dind = True
        m_dpm_dnom = True
        m_dpm_dndw = True
        m_dpm_dsrl = False
        ' Shade entities and stress points start on while armature starts off.
        m_deo = True

        m_dpas = True
        m_darm = False
        ' Forces and moments on all three axes start off with their parent.
        m_dsol = False
        m_dsol_nx = False
        m_dsol_ny = False
        m_dsol_nz = False
        m_dsol_mx = False
        m_dsol_my = False
        m_dsol_mz = False
        ' Checks start on, as a single flag with no sub-options.
        m_dver = True

        ' Directional lights start on while their animation starts off; the two are set
        ' independently, so the animation flag can be True while the lights are off.
        m_lucdir = True
        m_aniluc = False

    End Sub

    ''' <summary>
    ''' Stored unchanged with no range check; -1 selects all mesh points.
    ''' </summary>
    Friend Property IndicePuntoMaglia() As Integer
        Get
            Return m_ipma
        End Get
        Set(ByVal value As Integer)
            m_ipma = value
        End Set
    End Property

    Friend Property IndiceCaso() As Integer
        Get
            Return m_icas
        End Get
        Set(ByVal value As Integer)
            m_icas = value
        End Set
    End Property

    Friend Property IndiceSestetto() As Integer
        Get
            Return m_ises
        End Get
        Set(ByVal value As Integer)
            m_ises = value
        End Set
    End Property

    ''' <summary>
    ''' The coefficient is stored as given, any Double included, with 1.0 only as the constructor
    ''' default.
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
    ''' Parent flag of the mesh point group; setting it leaves every mesh point sub-option
    ''' unchanged.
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

    Friend Property PuntiMagliaSisRifLoc() As Boolean
        Get
            Return m_dpm_dsrl
        End Get
        Set(ByVal value As Boolean)
            m_dpm_dsrl = value
        End Set
    End Property

    Friend Property EntitaOscura() As Boolean
        Get
            Return m_deo
        End Get
        Set(ByVal value As Boolean)
            m_deo = value
        End Set
    End Property

    Friend Property PuntiSoll() As Boolean
        Get
            Return m_dpas
        End Get
        Set(ByVal value As Boolean)
            m_dpas = value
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
    ''' Parent of six independent component flags; toggling it changes none of them.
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

    Friend Property Verifiche() As Boolean
        Get
            Return m_dver
        End Get
        Set(ByVal value As Boolean)
            m_dver = value
        End Set
    End Property

    ''' <summary>
    ''' No link to AnimazioneLuciDirezionali: each setter writes only its own field.
    ''' </summary>
    Friend Property LuciDirezionali() As Boolean
        Get
            Return m_lucdir
        End Get
        Set(ByVal value As Boolean)
            m_lucdir = value
        End Set
    End Property

    Friend Property AnimazioneLuciDirezionali() As Boolean
        Get
            Return m_aniluc
        End Get
        Set(ByVal value As Boolean)
            m_aniluc = value
        End Set
    End Property

End Class
