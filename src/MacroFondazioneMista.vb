' Compares pile layouts under a rectangular raft in a mixed raft-and-pile foundation. For each
' pile type in a pair of parallel lists, it works out self-weights, the capacity and settlement of
' the raft alone, and the capacity and load–settlement curve of a single pile. It then derives
' safety factors and settlements for every ConfigurazionePali grid. Calcola is the single entry
' point: it runs ControllaDati first, then, for each pile type, the weight loop,
' CalcolaPlateaIsolata, CalcolaPaloIsolato and CalcolaConfigurazioni in that order, because each
' step reads fields the previous one wrote. Raft and single-pile results live in fields of this
' class, while per-layout results are written into the ConfigurazionePali objects held in m_lc,
' indexed by pile-type position. Data come from the DBPalificate passed to the constructor, with
' record counts taken from the global g_db.
Imports OmniaIS

Friend Class MacroFondazioneMista
  '
#Region "Classi"
  ''' <summary>
  ''' Configurazione dei pali
  ''' </summary>
  Friend Class ConfigurazionePali
    '
#Region "Membri privati"
    ''' <summary>
    ''' Name of the layout, stored as given; it may be Nothing.
    ''' </summary>
    Private m_n As String = Nothing 'Nome della configurazione
    ''' <summary>
    ''' Number of grid rows; PosizionePalo steps rows along Y, with row 0 at the top, and NumeroPali
    ''' multiplies this by m_nc.
    ''' </summary>
    Private m_nr As Integer 'Numero pali in direzione X
    ''' <summary>
    ''' Number of grid columns, stepped along X; IndiciPalo uses it as the row length, so it must be
    ''' non-zero there.
    ''' </summary>
    Private m_nc As Integer 'Numero pali in directione Y
    '--- Risultati
    Private m_r_pllu(5) As Double 'Lunghezza totale di ciascun tipo di palo
    Private m_r_plvo(5) As Double 'Volume di ciascun tipo di palo
    '--- Capacita' portante
    Private m_ru_plpp As Double 'SLU posidifesa carichi: peso platea
    Private m_ru_papp(5) As Double ' " peso pali
    ''' <summary>
    ''' Total factored SLU load for this layout with pile type itpa: the SLU action plus the raft
    ''' and pile self-weights.
    ''' </summary>
    Private m_ru_nd(5) As Double ' " carico della sovrastruttura
    Private m_re_plpp As Double 'SLE q.p.: peso platea
    Private m_re_papp(5) As Double ' " peso pali
    Private m_re_nd(5) As Double ' " carico della sovrastruttura
    '--- Cedimenti
    Private m_ru_plcpfs As Double 'SLU c.p.: c.p./F.s. della platea isolata
    Private m_re_plced As Double 'SLE q.p.; cedimento della platea isolata
    ''' <summary>
    ''' Capacity of one pile (shaft plus base) divided by the per-pile share of the full SLU load;
    ''' stays 0 for a layout with no piles.
    ''' </summary>
    Private m_ru_pacpfs(5) As Double ' " c.p./F.s. del palo piu' caricato
    ''' <summary>
    ''' Settlement read off the SLE load–settlement curve at the per-pile load; +Infinity where the
    ''' curve lookup returns NaN.
    ''' </summary>
    Private m_re_pacedp(5) As Double ' " cedimento del palo isolato piu' caricato
    ''' <summary>
    ''' Mean extra settlement per pile caused by the other piles of the grid; stays 0 unless the
    ''' isolated settlement is positive and finite.
    ''' </summary>
    Private m_re_pacedi(5) As Double ' " cedimento aggiuntivo per interazione senza saturazione della portata laterale
#End Region
    '
#Region "Metodi pubblici"
    ''' <summary>
    ''' Every result starts at zero; the six-slot arrays come from the field declarations, and only
    ''' their contents are reset here.
    ''' </summary>
    Friend Sub New(ByVal no As String, ByVal nr As Integer, ByVal nc As Integer)
      Me.m_n = no
      Me.m_nr = nr
      Me.m_nc = nc
      For i As Integer = 0 To 5
        Me.m_r_pllu(i) = 0
        Me.m_r_plvo(i) = 0
      Next
      Me.m_ru_plpp = 0
      For i As Integer = 0 To 5
        Me.m_ru_papp(i) = 0
        Me.m_ru_nd(i) = 0
      Next
      Me.m_re_plpp = 0
      For i As Integer = 0 To 5
        Me.m_re_papp(i) = 0
        Me.m_re_nd(i) = 0
      Next
      Me.m_ru_plcpfs = 0
      Me.m_re_plced = 0
      For i As Integer = 0 To 5
        Me.m_ru_pacpfs(i) = 0
        Me.m_re_pacedp(i) = 0
        Me.m_re_pacedi(i) = 0
      Next
    End Sub
    '
    '--- Dati (configurazione palificata)
    Friend Property Nome() As String
      Get
        Return Me.m_n
      End Get
      Set(ByVal value As String)
        Me.m_n = value
      End Set
    End Property
    Friend Property NumRig() As Integer
      Get
        Return Me.m_nr
      End Get
      Set(ByVal value As Integer)
        Me.m_nr = value
      End Set
    End Property
    Friend Property NumCol() As Integer
      Get
        Return Me.m_nc
      End Get
      Set(ByVal value As Integer)
        Me.m_nc = value
      End Set
    End Property
    '
    Friend ReadOnly Property NumeroPali() As Integer
      Get
        ' Total piles in the grid, rows times columns: 3 rows by 4 columns gives 12. It is zero if
        ' either count is zero, which the layout code treats as having no piles.
        Return Me.m_nr * Me.m_nc
      End Get
    End Property
    '
    '--- Risultati
    Default Friend Property RisPaliLunghezza(ByVal itpa As Integer) As Double
      Get
        ' Default indexer: cfg(itpa) reads the total pile length for pile type itpa.
        Return Me.m_r_pllu(itpa)
      End Get
      Set(ByVal value As Double)
        Me.m_r_pllu(itpa) = value
      End Set
    End Property
    '
    Friend Property RisPaliVolume(ByVal itpa As Integer) As Double
      Get
        Return Me.m_r_plvo(itpa)
      End Get
      Set(ByVal value As Double)
        Me.m_r_plvo(itpa) = value
      End Set
    End Property
    '
    Friend Property RisSluPlateaPp() As Double
      Get
        Return Me.m_ru_plpp
      End Get
      Set(ByVal value As Double)
        Me.m_ru_plpp = value
      End Set
    End Property
    '
    Friend Property RisSluPaliPp(ByVal itpa As Integer) As Double
      Get
        Return Me.m_ru_papp(itpa)
      End Get
      Set(ByVal value As Double)
        Me.m_ru_papp(itpa) = value
      End Set
    End Property
    '
    Friend Property RisSluNd(ByVal itpa As Integer) As Double
      Get
        Return Me.m_ru_nd(itpa)
      End Get
      Set(ByVal value As Double)
        Me.m_ru_nd(itpa) = value
      End Set
    End Property
    '
    Friend Property RisSlePlateaPp() As Double
      Get
        Return Me.m_re_plpp
      End Get
      Set(ByVal value As Double)
        Me.m_re_plpp = value
      End Set
    End Property
    '
    Friend Property RisSlePaliPp(ByVal itpa As Integer) As Double
      Get
        Return Me.m_re_papp(itpa)
      End Get
      Set(ByVal value As Double)
        Me.m_re_papp(itpa) = value
      End Set
    End Property
    '
    Friend Property RisSleNd(ByVal itpa As Integer) As Double
      Get
        Return Me.m_re_nd(itpa)
      End Get
      Set(ByVal value As Double)
        Me.m_re_nd(itpa) = value
      End Set
    End Property
    '
    Friend Property RisSluFsCapPortPlatea() As Double
      Get
        Return Me.m_ru_plcpfs
      End Get
      Set(ByVal value As Double)
        Me.m_ru_plcpfs = value
      End Set
    End Property
    '
    Friend Property RisSleCedPlatea() As Double
      Get
        Return Me.m_re_plced
      End Get
      Set(ByVal value As Double)
        Me.m_re_plced = value
      End Set
    End Property
    '
    Friend Property RisSluFsCapPortPali(ByVal itpa As Integer) As Double
      Get
        Return Me.m_ru_pacpfs(itpa)
      End Get
      Set(ByVal value As Double)
        Me.m_ru_pacpfs(itpa) = value
      End Set
    End Property
    '
    Friend Property RisSleCedPaliIsolato(ByVal itpa As Integer) As Double
      Get
        Return Me.m_re_pacedp(itpa)
      End Get
      Set(ByVal value As Double)
        Me.m_re_pacedp(itpa) = value
      End Set
    End Property
    '
    Friend Property RisSleCedPaliInterazione(ByVal itpa As Integer) As Double
      Get
        Return Me.m_re_pacedi(itpa)
      End Get
      Set(ByVal value As Double)
        Me.m_re_pacedi(itpa) = value
      End Set
    End Property
    '
    Friend ReadOnly Property RisSleCedPaliTot(ByVal itpa As Integer) As Double
      Get
        ' Total SLE pile settlement is the isolated-pile value plus the interaction increment; an
        ' infinite isolated value makes the total infinite.
        Return Me.m_re_pacedp(itpa) + Me.m_re_pacedi(itpa)
      End Get
    End Property
    '
    '--- Utilita varie
    Friend Sub IndiciPalo(ByVal ipal As Integer, ByRef ir As Integer, ByRef ic As Integer)
      ' Converts a linear pile index, filled row by row, into row and column: with 4 columns,
      ' index 5 gives row 1, column 1. An m_nc of zero raises DivideByZeroException.
      ir = ipal \ Me.m_nc
      ic = ipal Mod Me.m_nc
    End Sub
#End Region
  End Class
#End Region
  '
#Region "Membri privati"
  ''' <summary>
  ''' Source of pile, soil, test and safety-factor data for every calculation; also exposed through
  ''' Dati.
  ''' </summary>
  Private m_db As DBPalificate
  '
  Private m_tpa As SDaTVector(Of Module1.TipoPalo)
  ''' <summary>
  ''' Record index of each pile type in m_tpa at the same position; every add, insert and delete
  ''' edits both lists together, so positions stay aligned.
  ''' </summary>
  Private m_ipa As SdaVetInteri
  ''' <summary>
  ''' Stratigraphy index; ControllaDati requires it to be within the g_db stratigraphy count.
  ''' </summary>
  Private m_ist As Integer
  ''' <summary>
  ''' SPT and CPT test indices; a value outside its table means no test, and at least one must be
  ''' valid. The raft settlement model uses SPT when available, while the single-pile analysis adds
  ''' every valid test.
  ''' </summary>
  Private m_isp As Integer
  Private m_icp As Integer
  '--- Dati platea
  Private m_lc As SDaTVector(Of ConfigurazionePali)
  ''' <summary>
  ''' Raft reference level, passed unchanged to the raft models and to the pile proxy; ControllaDati
  ''' does not check it.
  ''' </summary>
  Private m_fz As Double
  ''' <summary>
  ''' Raft thickness; together with the two sides it gives the volume used by PesoFondazione, and it
  ''' must be positive.
  ''' </summary>
  Private m_flz As Double
  Private m_flx As Double
  Private m_fly As Double
  ''' <summary>
  ''' Edge margin kept clear on each side; InterassePaliX and InterassePaliY subtract twice this
  ''' value from the raft side before spacing the piles.
  ''' </summary>
  Private m_fp As Double
  '--- SLU
  Private m_slu_nd As Double
  ''' <summary>
  ''' Coefficient multiplying the raft and pile self-weights in the SLU combination; m_sle_cpp plays
  ''' the same role for SLE.
  ''' </summary>
  Private m_slu_cpp As Double
  Private m_sle_nd As Double
  Private m_sle_cpp As Double
  '--- Risultati platea isolata
  Private m_ru_plp As Double 'SLU capacita' portante della platea
  Private m_ru_plc As Double 'SLU cedimento platea isolata
  Private m_re_plp As Double 'SLE capacita' portante della platea
  Private m_re_plc As Double 'SLE cedimento platea isolata
  '--- Risultati palo isolato
  '--- SLU; per ogni tipo di palo
  Private m_ru_papl(5) As Double 'SLU: CP palo isolato
  Private m_ru_papb(5) As Double 'SLU: CP base palo isolato
  ''' <summary>
  ''' Load–settlement curves filled by CalcolaPaloIsolato; they stay Nothing until Calcola reaches
  ''' that pile type, and CalcolaConfigurazioni reads the SLE one.
  ''' </summary>
  Private m_ru_pacm(5) As MatFunLineaSpezzata 'SLU: curva di mobilitazione palo isolato
  '--- SLE; per ogni tipo di palo
  Private m_re_modE1msm(5) As Double 'SLE: mod. Edom laterale palo
  Private m_re_modE1mb(5) As Double ' " base palo
  Private m_re_pacm(5) As MatFunLineaSpezzata 'SLE: curva di mobilitazione palo isolato
#End Region
  '
#Region "Metodi pubblici"
  ''' <summary>
  ''' Starts with one pile type and no layouts; raft size, margin and loads get working defaults
  ''' (1000 by 900 by 50, margin 40) that callers can overwrite through the properties.
  ''' </summary>
  Friend Sub New(ByVal db As DBPalificate, ByVal tpa As Module1.TipoPalo, ByVal ipa As Integer, ByVal ist As Integer, ByVal isp As Integer, ByVal icp As Integer)
    Me.m_db = db
    Me.m_tpa = New SDaTVector(Of Module1.TipoPalo)
    Me.m_tpa.Aggiungi(tpa)
    Me.m_ipa = New SdaVetInteri
    Me.m_ipa.Aggiungi(ipa)
    Me.m_ist = ist
    Me.m_isp = isp
    Me.m_icp = icp
    Me.m_lc = New SDaTVector(Of ConfigurazionePali)
    Me.m_fz = 0
    Me.m_flz = 50
    Me.m_flx = 1000
    Me.m_fly = 900
    Me.m_fp = 40
    Me.m_slu_nd = 60000
    Me.m_slu_cpp = 1.3
    Me.m_sle_nd = 45000
    Me.m_sle_cpp = 1
    '
    Me.m_ru_plp = 0
    Me.m_ru_plc = 0
    Me.m_re_plp = 0
    Me.m_re_plc = 0
    For i As Integer = 0 To 5
      Me.m_ru_papl(i) = 0
      Me.m_ru_papb(i) = 0
      Me.m_ru_pacm(i) = Nothing
      Me.m_re_modE1msm(i) = 0
      Me.m_re_modE1mb(i) = 0
      Me.m_re_pacm(i) = Nothing
    Next
  End Sub
  '
  Friend ReadOnly Property Dati() As DBPalificate
    Get
      Return Me.m_db
    End Get
  End Property
  '
  '--- Pali
  Friend ReadOnly Property NumeroPali() As Integer
    Get
      ' Counts the entries of m_tpa, which is kept the same length as m_ipa.
      Return Me.m_tpa.Numero
    End Get
  End Property
  Default Friend Property PaloTipo(ByVal ind As Integer) As Module1.TipoPalo
    Get
      Return Me.m_tpa.Elemento(ind)
    End Get
    Set(ByVal value As Module1.TipoPalo)
      Me.m_tpa.Elemento(ind) = value
    End Set
  End Property
  Friend Property PaloIndice(ByVal ind As Integer) As Integer
    Get
      Return Me.m_ipa.Elemento(ind)
    End Get
    Set(ByVal value As Integer)
      Me.m_ipa.Elemento(ind) = value
    End Set
  End Property
  '
  Friend Property StratigrafiaIndice() As Integer
    Get
      Return Me.m_ist
    End Get
    Set(ByVal value As Integer)
      Me.m_ist = value
    End Set
  End Property
  Friend Property ProvaSptIndice() As Integer
    Get
      Return Me.m_isp
    End Get
    Set(ByVal value As Integer)
      Me.m_isp = value
    End Set
  End Property
  Friend Property ProvaCptIndice() As Integer
    Get
      Return Me.m_icp
    End Get
    Set(ByVal value As Integer)
      Me.m_icp = value
    End Set
  End Property
  '
  '--- Dati plattea
  Friend Property FondazioneQuotaZ() As Double
    Get
      Return Me.m_fz
    End Get
    Set(ByVal value As Double)
      Me.m_fz = value
    End Set
  End Property
  Friend Property FondazioneAltezzaZ() As Double
    Get
      Return Me.m_flz
    End Get
    Set(ByVal value As Double)
      Me.m_flz = value
    End Set
  End Property
  Friend Property FondazioneLatoX() As Double
    Get
      Return Me.m_flx
    End Get
    Set(ByVal value As Double)
      Me.m_flx = value
    End Set
  End Property
  Friend Property FondazioneLatoY() As Double
    Get
      Return Me.m_fly
    End Get
    Set(ByVal value As Double)
      Me.m_fly = value
    End Set
  End Property
  Friend Property FondazioneFuoriuscita() As Double
    Get
      Return Me.m_fp
    End Get
    Set(ByVal value As Double)
      Me.m_fp = value
    End Set
  End Property
  '
  '--- Configuraziopni
  Friend ReadOnly Property NumeroConfigurazioni() As Integer
    Get
      Return Me.m_lc.Numero
    End Get
  End Property
  Friend ReadOnly Property Configurazione(ByVal ind As Integer) As ConfigurazionePali
    Get
      ' Returns the stored object itself, so writes to its result properties go straight into this
      ' layout list.
      Return Me.m_lc.Elemento(ind)
    End Get
  End Property
  '
  '--- SLU
  Friend Property AzioniSluNd() As Double
    Get
      Return Me.m_slu_nd
    End Get
    Set(ByVal value As Double)
      Me.m_slu_nd = value
    End Set
  End Property
  Friend Property AzioniSluCoeffPesoProprio() As Double
    Get
      Return Me.m_slu_cpp
    End Get
    Set(ByVal value As Double)
      Me.m_slu_cpp = value
    End Set
  End Property
  '
  '--- SLE frequente
  Friend Property AzioniSleNd() As Double
    Get
      Return Me.m_sle_nd
    End Get
    Set(ByVal value As Double)
      Me.m_sle_nd = value
    End Set
  End Property
  Friend Property AzioniSleCoeffPesoProprio() As Double
    Get
      Return Me.m_sle_cpp
    End Get
    Set(ByVal value As Double)
      Me.m_sle_cpp = value
    End Set
  End Property
  '
  '--- Risultati SLU
  Friend ReadOnly Property RisSluCapPortPlatea() As Double
    Get
      Return Me.m_ru_plp
    End Get
  End Property
  '
  Friend ReadOnly Property RisSluCedPlatea() As Double
    Get
      Return Me.m_ru_plc
    End Get
  End Property
  '
  Friend ReadOnly Property RisSluCapPortPaloQs(ByVal itpa As Integer) As Double
    Get
      Return Me.m_ru_papl(itpa)
    End Get
  End Property
  '
  Friend ReadOnly Property RisSluCapPortPaloQb(ByVal itpa As Integer) As Double
    Get
      Return Me.m_ru_papb(itpa)
    End Get
  End Property
  '
  Friend ReadOnly Property RisSluCurMobPalo(ByVal itpa As Integer) As MatFunLineaSpezzata
    Get
      Return Me.m_ru_pacm(itpa)
    End Get
  End Property
  '
  '--- Risultati SLE
  Friend ReadOnly Property RisSleCapPortPlatea() As Double
    Get
      Return Me.m_re_plp
    End Get
  End Property
  '
  Friend ReadOnly Property RisSleCedPlatea() As Double
    Get
      Return Me.m_re_plc
    End Get
  End Property
  '
  Friend ReadOnly Property RisSleModE1TerPaloMsm(ByVal itpa As Integer) As Double
    Get
      Return Me.m_re_modE1msm(itpa)
    End Get
  End Property
  '
  Friend ReadOnly Property RisSleModE1TerPaloMb(ByVal itpa As Integer) As Double
    Get
      Return Me.m_re_modE1mb(itpa)
    End Get
  End Property
  '
  Friend ReadOnly Property RisSleCurMobPalo(ByVal itpa As Integer) As MatFunLineaSpezzata
    Get
      Return Me.m_re_pacm(itpa)
    End Get
  End Property
  '
  '--- Pali
  Friend Sub AggiungiPalo(ByVal tpa As Module1.TipoPalo, ByVal ipa As Integer)
    ' Both lists must grow together so that a pile type and its record index share a position.
    Me.m_tpa.Aggiungi(tpa)
    Me.m_ipa.Aggiungi(ipa)
  End Sub
  Friend Sub InserisciPalo(ByVal ind As Integer, ByVal tpa As Module1.TipoPalo, ByVal ipa As Integer)
    ' Inserting at ind shifts the later pile types, so per-type results already stored here and in
    ' each layout no longer line up with them until Calcola runs again.
    Me.m_tpa.Inserisci(tpa, ind)
    Me.m_ipa.Inserisci(ipa, ind)
  End Sub
  Friend Sub EliminaPalo(ByVal ind As Integer)
    Me.m_tpa.Elimina(ind)
    Me.m_ipa.Elimina(ind)
  End Sub
  Friend Sub SvuotaPali()
    Me.m_tpa.Svuota()
    Me.m_ipa.Svuota()
  End Sub
  '
  '--- Configurazione
  Friend Sub AggiungiConfigurazione(ByVal no As String, ByVal nr As Integer, ByVal nc As Integer)
    ' Each new layout starts with zeroed results, which only Calcola fills.
    Me.m_lc.Aggiungi(New ConfigurazionePali(no, nr, nc))
  End Sub
  Friend Sub InserisciConfigurazione(ByVal ind As Integer, ByVal no As String, ByVal nr As Integer, ByVal nc As Integer)
    Me.m_lc.Inserisci(New ConfigurazionePali(no, nr, nc), ind)
  End Sub
  Friend Sub EliminaConfigurazione(ByVal ind As Integer)
    Me.m_lc.Elimina(ind)
  End Sub
  Friend Sub SvuotaConfigurazioni()
    Me.m_lc.Svuota()
  End Sub
  '
  '--- Fondazione
  Friend Function PesoFondazione() As Double
    ' Raft volume times the 0.0025 factor: with the defaults, 1000 × 900 × 50 × 0.0025 = 112500. A
    ' negative result is clamped to zero.
    Dim pes As Double = Me.m_flx * Me.m_fly * Me.m_flz * 0.0025
    Return Math.Max(pes, 0.0)
  End Function
  '
  '--- Pali
  Friend Function PesoPalo(ByVal itpa As Integer) As Double
    ' Weight of one pile from the database record of this type, floored at zero; Calcola
    ' multiplies it by the pile count and the load coefficient.
    Dim pes As Double = Me.m_db.tp3_peso_(Me.m_tpa.Elemento(itpa), Me.m_ipa.Elemento(itpa), True)
    Return Math.Max(pes, 0.0)
  End Function
  Friend Function VolumePalo(ByVal itpa As Integer) As Double
    ' Volume of one pile, floored at zero; CalcolaConfigurazioni multiplies it by the pile count
    ' of each layout.
    Dim vol As Double = Me.m_db.tp3_volume_(Me.m_tpa.Elemento(itpa), Me.m_ipa.Elemento(itpa))
    Return Math.Max(vol, 0.0)
  End Function
  Friend Function LunghezzaPalo(ByVal itpa As Integer) As Double
    ' Length of one pile, floored at zero; scaled by the pile count in CalcolaConfigurazioni.
    Dim lun As Double = Me.m_db.tp3_lunghezza_tot_(Me.m_tpa.Elemento(itpa), Me.m_ipa.Elemento(itpa))
    Return Math.Max(lun, 0.0)
  End Function
  Friend Function PosizionePalo(ByVal iconf As Integer, ByVal itpa As Integer, ByVal ipal As Integer) As G2dPunto
    Dim ir As Integer, _
        ic As Integer
    ' Decodes the linear index row by row, then defers to the row/column overload.
    Me.m_lc.Elemento(iconf).IndiciPalo(ipal, ir, ic)
    Return Me.PosizionePalo(iconf, itpa, ir, ic)
  End Function
  Friend Function PosizionePalo(ByVal iconf As Integer, ByVal itpa As Integer, ByVal ir As Integer, ByVal ic As Integer) As G2dPunto
    ' The spacings are zero when the layout has a single column or row, which puts that line of
    ' piles on the raft axis.
    Dim ipx As Double = Me.InterassePaliX(iconf, itpa), _
        ipy As Double = Me.InterassePaliY(iconf, itpa)
    Dim px1 As Double, _
        px2 As Double
    ' pxa is the midpoint of the pile's X extents from the database; subtracting it below makes
    ' that midpoint, rather than the pile's reference point, fall on the grid node.
    Me.m_db.tp3_ingombro_x(Me.m_tpa.Elemento(itpa), Me.m_ipa.Elemento(itpa), px1, px2)
    Dim pxa As Double = 0.5 * (px1 + px2)
    Dim py1 As Double, _
        py2 As Double
    Me.m_db.tp3_ingombro_y(Me.m_tpa.Elemento(itpa), Me.m_ipa.Elemento(itpa), py1, py2)
    Dim pya As Double = 0.5 * (py1 + py2)
    ' Traslazione al centro dello schema palificato
    Dim cpx As Double, _
        cpy As Double
    ' Columns run along X from the left: with ipx 430 and 3 columns, the first node is at -430 and
    ' ic = 2 is at +430, so the grid is centred on the raft.
    Dim pxc As Double = -0.5 * (ipx * (Me.m_lc.Elemento(iconf).NumCol - 1))
    cpx = pxc + ic * ipx - pxa
    ' Rows run along Y from the top: row 0 sits at half the grid height above the centre, and each
    ' row steps down by ipy.
    Dim pyc As Double = +0.5 * (ipy * (Me.m_lc.Elemento(iconf).NumRig - 1))
    cpy = pyc - ir * ipy - pya
    Return New G2dPunto(cpx, cpy)
  End Function
  '
  '--- Fondazione
  Friend Function ContornoFondazione() As G2dPoligono
    ' Rectangle centred on the origin, in the same frame as PosizionePalo, with vertices listed
    ' from the (-X,-Y) corner towards +X and then +Y.
    Dim pol As New G2dPoligono(4)
    pol.Vertice(0) = New G2dPunto(-0.5 * Me.m_flx, -0.5 * Me.m_fly)
    pol.Vertice(1) = New G2dPunto(+0.5 * Me.m_flx, -0.5 * Me.m_fly)
    pol.Vertice(2) = New G2dPunto(+0.5 * Me.m_flx, +0.5 * Me.m_fly)
    pol.Vertice(3) = New G2dPunto(-0.5 * Me.m_flx, +0.5 * Me.m_fly)
    Return pol
  End Function
  '
  '--- Calcolo
  Friend Function Calcola(ByVal eer As IErrAscoltatoreEsteso) As Boolean
    '--- Verifica di esistenza dei dati necessari
    If (Not Me.ControllaDati(eer)) Then Return False
    ' Each pile type is analysed in turn. An error in any step returns False, leaving earlier
    ' types' results in place and later ones untouched. The isolated-raft step does not depend on
    ' itpa and gives the same values on each pass.
    For itpa As Integer = 0 To Me.m_tpa.Numero - 1
      '--- Pesi
      ' Fondazione
      Dim ptf As Double = Me.PesoFondazione, _
          ptp As Double = Me.PesoPalo(itpa)
      ' Self-weights for every layout must come first, because CalcolaConfigurazioni reads them.
      ' Example: raft weight 112500 with coefficient 1.3 gives 146250, and 12 piles of weight 500
      ' give 7800, so the SLU total is 60000 + 146250 + 7800 = 214050.
      For icf As Integer = 0 To Me.m_lc.Numero - 1
        ' SLU
        Me.m_lc.Elemento(icf).RisSluPlateaPp = ptf * Me.m_slu_cpp
        Me.m_lc.Elemento(icf).RisSluPaliPp(itpa) = Me.m_lc.Elemento(icf).NumeroPali * ptp * Me.m_slu_cpp
        Me.m_lc.Elemento(icf).RisSluNd(itpa) = Me.m_slu_nd + Me.m_lc.Elemento(icf).RisSluPlateaPp + Me.m_lc.Elemento(icf).RisSluPaliPp(itpa)
        ' SLE
        Me.m_lc.Elemento(icf).RisSlePlateaPp = ptf * Me.m_sle_cpp
        Me.m_lc.Elemento(icf).RisSlePaliPp(itpa) = Me.m_lc.Elemento(icf).NumeroPali * ptp * Me.m_sle_cpp
        Me.m_lc.Elemento(icf).RisSleNd(itpa) = Me.m_sle_nd + Me.m_lc.Elemento(icf).RisSlePlateaPp + Me.m_lc.Elemento(icf).RisSlePaliPp(itpa)
      Next
      '--- Macrofondazione
      ' Platea
      If (Not Me.CalcolaPlateaIsolata(eer)) Then Return False
      ' Palo
      If (Not Me.CalcolaPaloIsolato(itpa, eer)) Then Return False
      ' Configurazione
      If (Not Me.CalcolaConfigurazioni(itpa, eer)) Then Return False
    Next
    Return True
  End Function
#End Region
  '
#Region "Metodi privati"
  ''' <summary>
  ''' Stops at the first missing item and reports it through eer; the pile loop runs over the length
  ''' of m_ipa and relies on m_tpa having the same length.
  ''' </summary>
  Private Function ControllaDati(ByVal eer As IErrAscoltatoreEsteso) As Boolean
    '--- Pali
    If (Me.m_tpa.Numero <= 0) OrElse (Me.m_ipa.Numero <= 0) Then
      eer.Errore("Non sono sate definite tipologie di palo da calcolare.", Err.LivelloErrore.Errore)
      Return False
    End If
    For i As Integer = 0 To Me.m_ipa.Numero - 1
      ' A TipoPalo of Nessuno or a negative record index both mean no pile was chosen at that
      ' position.
      If (Me.m_tpa.Elemento(i) = Module1.TipoPalo.Nessuno) OrElse (Me.m_ipa.Elemento(i) < 0) Then
        eer.Errore("Non è stato scelto un tipo di palo, necessario per il calcolo.", Err.LivelloErrore.Errore)
        Return False
      End If
    Next
    '--- Strat
    If (Me.m_ist < 0) OrElse (Me.m_ist >= g_db.st2_nro) Then
      eer.Errore("Non è stata scelta una stratigrafia, necessaria per il calcolo.", Err.LivelloErrore.Errore)
      Return False
    End If
    '--- Spt e Cpt
    If (Me.m_isp < 0) OrElse (Me.m_isp >= g_db.ps2_nro) Then
      ' The test check fails only when both the SPT and the CPT index fall outside their tables;
      ' one valid test is enough.
      If (Me.m_icp < 0) OrElse (Me.m_icp >= g_db.pc2_nro) Then
        eer.Errore("Non sono state definite prove penetrometriche (SPT e/o CPT), necessarie per il calcolo.", Err.LivelloErrore.Errore)
        Return False
      End If
    End If
    '--- Configurazione
    If (Me.m_lc.Numero <= 0) Then
      eer.Errore("Non sono sate definite configurazioni da calcolare.", Err.LivelloErrore.Errore)
      Return False
    End If
    '--- Dati platea
    If (Me.m_flx <= 0) Then
      ' Both raft sides and the thickness must be positive, while a margin of zero is accepted.
      eer.Errore("Larghezza X della fondazione nulla.", Err.LivelloErrore.Errore)
      Return False
    End If
    If (Me.m_fly <= 0) Then
      eer.Errore("Larghezza Y della fondazione nulla.", Err.LivelloErrore.Errore)
      Return False
    End If
    If (Me.m_flz <= 0) Then
      eer.Errore("Altezza della fondazione nulla.", Err.LivelloErrore.Errore)
      Return False
    End If
    If (Me.m_fp < 0) Then
      eer.Errore("Fuoriuscita della fondazione negativa.", Err.LivelloErrore.Errore)
      Return False
    End If
    Return True
  End Function
  ''' <summary>
  ''' Builds a capacity model and a settlement model from the stratigraphy and raft size, then runs
  ''' each under an SLU case and an SLE case with all applied actions zero and self-weights
  ''' excluded. The capacity found in each case becomes the load applied to the settlement model.
  ''' </summary>
  Private Function CalcolaPlateaIsolata(ByVal eer As IErrAscoltatoreEsteso) As Boolean
    '--- Modello iperfond
    Dim amx As Double, _
        avo As Double
    Dim mif As New ProGeo.ModIperFond
    Calcoli.imposta_iperfond(Me.m_db, Me.m_ist, Me.m_fz, Me.m_flz, Me.m_flx, Me.m_fly, mif)
    '--- Modello cedogran
    Dim cg_mod As ProGeo.ModCedoGran.ModMetodo = ProGeo.ModCedoGran.ModMetodo.Nessuno, _
        mce As New ProGeo.ModCedoGran
    ' SPT data are preferred, and CPT is used only when the SPT index is invalid; after a
    ' successful ControllaDati one of the two is valid, so cg_mod does not stay at Nessuno.
    If ((Me.m_isp >= 0) AndAlso (Me.m_isp < Module1.g_db.ps2_nro)) Then ' Prove SPT
      Calcoli.imposta_cedogran_spt(Me.m_db, Me.m_ist, Me.m_isp, Me.m_fz, Me.m_flz, Me.m_flx, Me.m_fly, mce)
      cg_mod = ProGeo.ModCedoGran.ModMetodo.Spt
    ElseIf ((Me.m_icp >= 0) AndAlso (Me.m_icp < Module1.g_db.pc2_nro)) Then ' Prove CPT
      cg_mod = ProGeo.ModCedoGran.ModMetodo.Cpt
      Calcoli.imposta_cedogran_cpt(Me.m_db, Me.m_ist, Me.m_icp, Me.m_fz, Me.m_flz, Me.m_flx, Me.m_fly, mce)
    End If

    '--- Platea isolata
    ' SLU
    mif.Dati.CasNumero = 1
    ' A single case, set up by CasImpostaNTC08Approccio2, is enough because only the limit
    ' pressure of case 0 is read afterwards.
    mif.Dati.CasImpostaNTC08Approccio2(0, False, False)
    mif.Dati.CasNome(0) = "SLU STR"
    mif.Dati.CasAggiungiPesoProprioFondazione(0) = False
    mif.Dati.CasAggiungiPesoProprioSottofondo(0) = False
    mif.Dati.CasSolNumero(0) = 1
    mif.Dati.CasSolNorZ(0, 0) = 0.0
    mif.Dati.CasSolNorX(0, 0) = 0.0
    mif.Dati.CasSolNorY(0, 0) = 0.0
    mif.Dati.CasSolMomX(0, 0) = 0.0
    mif.Dati.CasSolMomY(0, 0) = 0.0
    mif.Dati.CasTipoVerificaGeo(0) = Geo.Comportamento.Drenato
    If (Not mif.Calcola(eer)) Then Return False
    'To area ridotta
    mif.Risultati.PresAreaRidotta(0, 0, False, amx, avo)
    ' Limit pressure times the two factors returned by PresAreaRidotta gives the raft's total SLU
    ' capacity.
    Me.m_ru_plp = mif.Risultati.PresQlim(0, 0, False) * amx * avo
    'Cedimento
    mce.Dati.SolNumero = 1
    mce.Dati.SolNome(0) = "SLU STR"
    ' The settlement model is loaded with the full capacity just found, so m_ru_plc is the
    ' immediate settlement at that load.
    mce.Dati.SolN(0) = Me.m_ru_plp
    If (Not mce.Calcola(eer)) Then Return False
    ' The immediate settlement is read for the method matching the test chosen above.
    Me.m_ru_plc = mce.Risultati.CedimentoImm(cg_mod, 0)
    '
    ' SLE q.p.
    mif.Dati.CasNumero = 1
    ' The same two model objects are reused; resetting the case count and every action value
    ' overwrites the SLU case before the SLE run.
    mif.Dati.CasImpostaNTC08Sle(0)
    mif.Dati.CasNome(0) = "SLE q.p."
    mif.Dati.CasAggiungiPesoProprioFondazione(0) = False
    mif.Dati.CasAggiungiPesoProprioSottofondo(0) = False
    mif.Dati.CasSolNumero(0) = 1
    mif.Dati.CasSolNorZ(0, 0) = 0.0
    mif.Dati.CasSolNorX(0, 0) = 0.0
    mif.Dati.CasSolNorY(0, 0) = 0.0
    mif.Dati.CasSolMomX(0, 0) = 0.0
    mif.Dati.CasSolMomY(0, 0) = 0.0
    mif.Dati.CasTipoVerificaGeo(0) = Geo.Comportamento.Drenato
    If (Not mif.Calcola(eer)) Then Return False
    'To area ridotta
    mif.Risultati.PresAreaRidotta(0, 0, False, amx, avo)
    Me.m_re_plp = mif.Risultati.PresQlim(0, 0, False) * amx * avo
    'Cedimento
    mce.Dati.SolNumero = 1
    mce.Dati.SolNome(0) = "SLE q.p."
    mce.Dati.SolN(0) = Me.m_re_plp
    If (Not mce.Calcola(eer)) Then Return False
    ' m_re_plc is the settlement at load m_re_plp; CalcolaConfigurazioni scales this pair linearly
    ' to each layout's load.
    Me.m_re_plc = mce.Risultati.CedimentoImm(cg_mod, 0)
    Return True
  End Function
  ''' <summary>
  ''' Analyses one pile of type itpa at the raft level within the chosen stratigraphy. It then
  ''' computes shaft and base capacity and a load–settlement curve twice on the same dip object:
  ''' once with SLU factors and once with quasi-permanent SLE factors.
  ''' </summary>
  Private Function CalcolaPaloIsolato(ByVal itpa As Integer, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    '--- Calcolo del palo
    Dim opc As New GeoPalo.OpzCalcolo
    Calcoli.calc_portata_imposta_opzioni(opc)
    Dim plo As IGeoPalo = New PrxCalPalo(Me.m_db, Me.m_tpa.Elemento(itpa), Me.m_ipa.Elemento(itpa), Me.m_fz, 0, 0)
    Dim str As IGeoStratigrafia = New PrxCalStratigrafia(Me.m_db, Me.m_ist)
    Dim dip As New GeoDatiPalo(plo, str)
    ' Unlike the raft, the pile model receives every valid test, SPT and CPT together when both
    ' are set.
    If ((Me.m_isp >= 0) AndAlso (Me.m_isp < Module1.g_db.ps2_nro)) Then dip.ProvaSPTAggiungi(Me.m_db.ps3_geoprova_(Me.m_isp))
    If ((Me.m_icp >= 0) AndAlso (Me.m_icp < Module1.g_db.pc2_nro)) Then dip.ProvaCPTAggiungi(Me.m_db.pc3_geoprova_(Me.m_icp))
    If (Not dip.Calcola(opc, eer)) Then Return False
    '--- Calcolo della portata laterale e di base
    ' insiemi di metodi
    Dim glsqb() As GeoPaloInsMetQb = New GeoPaloInsMetQb(Me.m_db.st2_strnro(Me.m_ist) - 1) {}
    Dim glsqs(Me.m_db.st2_strnro(Me.m_ist) - 1) As GeoPaloInsMetQs
    Dim glsra(Me.m_db.st2_strnro(Me.m_ist) - 1) As GeoPaloInsMetRa
    Dim glsks(Me.m_db.st2_strnro(Me.m_ist) - 1) As GeoPaloInsMetKs
    Dim glstr(Me.m_db.st2_strnro(Me.m_ist) - 1) As GeoPaloInsMetTr
    ' One method set per soil layer for each quantity, chosen from tables keyed by the pile
    ' category and the layer's soil category; every array holds exactly one entry per layer.
    For istr As Integer = 0 To Me.m_db.st2_strnro(Me.m_ist) - 1
      ' The pile category does not depend on the layer, so it is the same on every pass.
      Dim tpa As Module1.CategoriaPalo = Me.m_db.tp3_categoria_(Me.m_tpa.Elemento(itpa), Me.m_ipa.Elemento(itpa))
      Dim itt As Integer = Me.m_db.st2_strtt(Me.m_ist, istr)
      Dim tte As Module1.CategoriaTerreno = Me.m_db.tt3_categoria_(itt)
      ' Qb
      glsqb(istr) = New GeoPaloInsMetQb
      Me.m_db.qb3_scrivi_insmetodi(Me.m_db.sd3_scheda_qb_(tpa, tte), glsqb(istr))
      ' Qs
      glsqs(istr) = New GeoPaloInsMetQs
      Me.m_db.qs3_scrivi_insmetodi(Me.m_db.sd3_scheda_qs_(tpa, tte), glsqs(istr))
      ' Ra
      glsra(istr) = New GeoPaloInsMetRa
      Me.m_db.ra3_scrivi_insmetodi(Me.m_db.sd3_scheda_ra_(tpa, tte), glsra(istr))
      ' Ks
      glsks(istr) = New GeoPaloInsMetKs
      Me.m_db.ks3_scrivi_insmetodi(Me.m_db.sd3_scheda_ks_(tpa, tte), glsks(istr))
      ' Tr
      glstr(istr) = New GeoPaloInsMetTr
      Me.m_db.tr3_scrivi_insmetodi(Me.m_db.sd3_scheda_tr_(tpa, tte), glstr(istr))
    Next
    ' SLU (definizione delle grandezze di verifica)
    With opc
      ' SLU safety-factor switches and values come from the database for case SLU, while the
      ' action and seismic options use the Jsu case.
      .UsaFsPalo = Me.m_db.cc3_por_usafspalo_(Module1.TipoCaso.SLU)
      .FsPalo = Me.m_db.cc3_por_fspalo_(Module1.TipoCaso.SLU, False)
      .UsaFsProve = Me.m_db.cc3_por_usafsprove_(Module1.TipoCaso.SLU)
      .FsProve = Me.m_db.cc3_por_fsprove_(Module1.TipoCaso.SLU)
      .UsaFsTerreno = Me.m_db.cc3_por_usafsterreno_(Module1.TipoCaso.SLU)
      .FsTerreno = Me.m_db.cc3_por_fsterreno_(Module1.TipoCaso.SLU)
      .UsaFsAzioni = Me.m_db.cc3_por_usafsazioni_(Module1.TipoCasoId.Jsu)
      .FsAzioni = Me.m_db.cc3_por_fsazioni_(Module1.TipoCasoId.Jsu)
      .UsaFsAncoraggio = Me.m_db.cc3_por_usafsanc_(Module1.TipoCaso.SLU)
      .FsAncoraggio = Me.m_db.cc3_por_fsanc_(Module1.TipoCaso.SLU)
      .UsaFsProveAncoraggio = Me.m_db.cc3_por_usafsproveanc_(Module1.TipoCaso.SLU)
      .FsProveAncoraggio = Me.m_db.cc3_por_fsproveanc_(Module1.TipoCaso.SLU)
      .UsaOpzSisma = Me.m_db.cc3_por_usaopzsisma_(Module1.TipoCasoId.Jsu)
      .OpzSisma = Me.m_db.cc3_por_opzsisma_(Module1.TipoCasoId.Jsu)
    End With
    ' Calcolo della portata laterale e di base
    GeoPalo.CalcolaPortate(dip, glsqb, glsqs, glsra, glsks, glstr, opc, Nothing, eer)
    ' Calcolo della curva di mobilitazione
    GeoPalo.CalcolaCurvaDiMobilitazione(dip, glsqb, glsqs, glsra, opc, Nothing, eer)
    ' Output
    Me.m_ru_papl(itpa) = dip.Portate.Qsc
    ' Shaft (Qsc) and base (Qbc) capacities are kept separately; CalcolaConfigurazioni sums them
    ' per pile.
    Me.m_ru_papb(itpa) = dip.Portate.Qbc
    ' The curve is cloned before the SLE pass reruns CalcolaCurvaDiMobilitazione on the same dip.
    Me.m_ru_pacm(itpa) = dip.CurvaDiMobilitazione.Curva.Clone
    ' SLE (definizione delle grandezze di verifica)
    With opc
      ' The same option set is repeated for the quasi-permanent case, so the SLE capacity and
      ' curve replace the SLU ones inside dip.
      .UsaFsPalo = Me.m_db.cc3_por_usafspalo_(Module1.TipoCaso.Quasi_Permamente)
      .FsPalo = Me.m_db.cc3_por_fspalo_(Module1.TipoCaso.Quasi_Permamente, False)
      .UsaFsProve = Me.m_db.cc3_por_usafsprove_(Module1.TipoCaso.Quasi_Permamente)
      .FsProve = Me.m_db.cc3_por_fsprove_(Module1.TipoCaso.Quasi_Permamente)
      .UsaFsTerreno = Me.m_db.cc3_por_usafsterreno_(Module1.TipoCaso.Quasi_Permamente)
      .FsTerreno = Me.m_db.cc3_por_fsterreno_(Module1.TipoCaso.Quasi_Permamente)
      .UsaFsAzioni = Me.m_db.cc3_por_usafsazioni_(Module1.TipoCasoId.Jsle)
      .FsAzioni = Me.m_db.cc3_por_fsazioni_(Module1.TipoCasoId.Jsle)
      .UsaFsAncoraggio = Me.m_db.cc3_por_usafsanc_(Module1.TipoCaso.Quasi_Permamente)
      .FsAncoraggio = Me.m_db.cc3_por_fsanc_(Module1.TipoCaso.Quasi_Permamente)
      .UsaFsProveAncoraggio = Me.m_db.cc3_por_usafsproveanc_(Module1.TipoCaso.Quasi_Permamente)
      .FsProveAncoraggio = Me.m_db.cc3_por_fsproveanc_(Module1.TipoCaso.Quasi_Permamente)
      .UsaOpzSisma = Me.m_db.cc3_por_usaopzsisma_(Module1.TipoCasoId.Jsle)
      .OpzSisma = Me.m_db.cc3_por_opzsisma_(Module1.TipoCasoId.Jsle)
    End With
    ' Calcolo della portata laterale e di base
    GeoPalo.CalcolaPortate(dip, glsqb, glsqs, glsra, glsks, glstr, opc, Nothing, eer)
    ' Calcolo della curva di mobilitazione
    GeoPalo.CalcolaCurvaDiMobilitazione(dip, glsqb, glsqs, glsra, opc, Nothing, eer)
    ' Output
    Me.m_re_modE1msm(itpa) = 0
    ' Mean soil modulus along the shaft, computed only when both index bounds are non-negative and
    ' otherwise left at 0; the next lines apply the same rule to the band below the base.
    If (dip.PaQcTer0 >= 0) AndAlso (dip.PaQcTer1 >= 0) Then Me.m_re_modE1msm(itpa) = dip.QcMedTerModE1(dip.PaQcTer0, dip.PaQcTer1)
    Me.m_re_modE1mb(itpa) = 0
    If (dip.PaQcZInfQb0 >= 0) AndAlso (dip.PaQcZInfQb1 >= 0) Then Me.m_re_modE1mb(itpa) = dip.QcMedTerModE1(dip.PaQcZInfQb0, dip.PaQcZInfQb1)
    ' This SLE curve is the one CalcolaConfigurazioni inverts to get the pile settlement.
    Me.m_re_pacm(itpa) = dip.CurvaDiMobilitazione.Curva.Clone

    Return True
  End Function
  ''' <summary>
  ''' For pile type itpa, fills each layout's quantities, safety factors and settlements from the
  ''' raft and single-pile results already stored; it has no False path.
  ''' </summary>
  Private Function CalcolaConfigurazioni(ByVal itpa As Integer, ByVal eer As IErrAscoltatoreEsteso) As Boolean
    Dim lnp As Double = Me.LunghezzaPalo(itpa), _
        vlp As Double = Me.VolumePalo(itpa)
    For iconf As Integer = 0 To Me.m_lc.Numero - 1
      Dim q As Double
      Dim r As Double
      ' Dati ingresso
      Me.m_lc.Elemento(iconf).RisPaliLunghezza(itpa) = lnp * Me.m_lc.Elemento(iconf).NumeroPali
      Me.m_lc.Elemento(iconf).RisPaliVolume(itpa) = vlp * Me.m_lc.Elemento(iconf).NumeroPali
      ' Output
      ' SLU
      '-- Capacita' portante e fs della platea isolata
      Me.m_lc.Elemento(iconf).RisSluFsCapPortPlatea = 0
      ' The raft-only check ignores pile weight: capacity 360000 over 60000 + 146250 = 206250
      ' gives a factor of about 1.75.
      q = Me.m_slu_nd + Me.m_lc.Elemento(iconf).RisSluPlateaPp
      If (q <= 0) Then
        Me.m_lc.Elemento(iconf).RisSluFsCapPortPlatea = Double.PositiveInfinity
      Else
        Me.m_lc.Elemento(iconf).RisSluFsCapPortPlatea = Me.m_ru_plp / q
      End If
      '-- Capacita' portante e fs dei pali
      Me.m_lc.Elemento(iconf).RisSluFsCapPortPali(itpa) = 0
      ' The whole load, pile weights included, is shared equally among the piles. With load 214050
      ' and 12 piles, each carries 17837.5, so Qs + Qb of 25000 gives about 1.40. With no piles
      ' and a positive load, the factor keeps its 0.
      q = Me.m_slu_nd + Me.m_lc.Elemento(iconf).RisSluPlateaPp + Me.m_lc.Elemento(iconf).RisSluPaliPp(itpa)
      If (q <= 0) Then
        Me.m_lc.Elemento(iconf).RisSluFsCapPortPali(itpa) = Double.PositiveInfinity
      ElseIf (Me.m_lc.Elemento(iconf).NumeroPali > 0) Then
        Me.m_lc.Elemento(iconf).RisSluFsCapPortPali(itpa) = (Me.m_ru_papl(itpa) + Me.m_ru_papb(itpa)) / (q / Me.m_lc.Elemento(iconf).NumeroPali)
      End If
      ' SLE
      '-- Cedimento della platea fondazione, quando ne e' lasciato il contatto con il terreno e non sollecitata
      Me.m_lc.Elemento(iconf).RisSleCedPlatea = Double.PositiveInfinity
      ' Settlement is scaled linearly from the isolated-raft pair: settlement 30 at capacity
      ' 300000 gives 30 × 150000 / 300000 = 15 for a load of 150000. A non-positive load gives 0,
      ' and a non-positive capacity gives +Infinity.
      q = Me.m_sle_nd + Me.m_lc.Elemento(iconf).RisSlePlateaPp
      If (q > 0.0) Then
        If (Me.m_re_plp > 0.0) Then
          Me.m_lc.Elemento(iconf).RisSleCedPlatea = Me.m_re_plc * q / Me.m_re_plp
        Else
          Me.m_lc.Elemento(iconf).RisSleCedPlatea = Double.PositiveInfinity
        End If
      Else
        Me.m_lc.Elemento(iconf).RisSleCedPlatea = 0.0
      End If
      '-- Cedimento del palo isolato piu' caricato
      q = Me.m_sle_nd + Me.m_lc.Elemento(iconf).RisSlePlateaPp + Me.m_lc.Elemento(iconf).RisSlePaliPp(itpa)
      ' Each pile takes an equal share of the SLE load. The curve is queried at the negated share
      ' and the returned abscissa is negated back, so both signs are flipped relative to the
      ' curve's frame; a NaN result becomes +Infinity.
      If (q > 0) AndAlso (Me.m_lc.Elemento(iconf).NumeroPali > 0) Then
        Me.m_lc.Elemento(iconf).RisSleCedPaliIsolato(itpa) = -Me.m_re_pacm(itpa).CalcolaX(-q / Me.m_lc.Elemento(iconf).NumeroPali)
        If (Double.IsNaN(Me.m_lc.Elemento(iconf).RisSleCedPaliIsolato(itpa))) Then Me.m_lc.Elemento(iconf).RisSleCedPaliIsolato(itpa) = Double.PositiveInfinity
      Else
        Me.m_lc.Elemento(iconf).RisSleCedPaliIsolato(itpa) = 0
      End If
      '-- Cedimento aggiuntivo per l'interazione fra i pali
      Me.m_lc.Elemento(iconf).RisSleCedPaliInterazione(itpa) = 0
      ' Interaction is added only for a finite, positive isolated settlement, so a zero or
      ' infinite result above leaves it at 0.
      If (Me.m_lc.Elemento(iconf).RisSleCedPaliIsolato(itpa) > 0.0) AndAlso (Not Double.IsInfinity(Me.m_lc.Elemento(iconf).RisSleCedPaliIsolato(itpa))) AndAlso (Me.m_lc.Elemento(iconf).NumeroPali > 0) Then
        r = 0
        ' Visits every ordered pair of distinct piles, so each pair contributes twice and
        ' positions are recomputed each time; a 2 × 2 grid gives 12 terms, and the sum divided by
        ' 4 is the mean per pile.
        For i As Integer = 0 To Me.m_lc.Elemento(iconf).NumeroPali - 1
          For j As Integer = 0 To Me.m_lc.Elemento(iconf).NumeroPali - 1
            If (i = j) Then Continue For
            Dim dst As Double = G2d.DistanzaPuntoPunto(Me.PosizionePalo(iconf, itpa, i), Me.PosizionePalo(iconf, itpa, j))
            ' Each term depends on the isolated settlement, the two SLE soil moduli and the centre
            ' distance between the two piles.
            r += Calcoli.cedimento_aggiuntivo_(Me.m_db, Me.m_tpa.Elemento(itpa), Me.m_ipa.Elemento(itpa), Me.m_lc.Elemento(iconf).RisSleCedPaliIsolato(itpa), Me.m_re_modE1msm(itpa), Me.m_re_modE1mb(itpa), dst)
          Next j
        Next i
        Me.m_lc.Elemento(iconf).RisSleCedPaliInterazione(itpa) = r / Me.m_lc.Elemento(iconf).NumeroPali
      End If
    Next
    Return True
  End Function
  ''' <summary>
  ''' The clear span is the raft side minus the pile's X footprint and twice the margin, floored at
  ''' zero, and it is shared among the gaps: 1000 − 60 − 80 = 860 over 3 columns gives 430. One
  ''' column or fewer gives 0.
  ''' </summary>
  Private Function InterassePaliX(ByVal iconf As Integer, ByVal itpa As Integer) As Double
    If (Me.m_lc.Elemento(iconf).NumCol <= 1) Then Return 0.0
    Dim ipl As Double = Me.m_db.tp3_ingombro_x(Me.m_tpa.Elemento(itpa), Me.m_ipa.Elemento(itpa))
    Dim sgp As Double = Math.Max(Me.m_flx - ipl - 2 * Me.m_fp, 0.0)
    Return sgp / (Me.m_lc.Elemento(iconf).NumCol - 1)
  End Function
  ''' <summary>
  ''' Same rule along Y, using the row count, the raft's Y side and the pile's Y footprint.
  ''' </summary>
  Private Function InterassePaliY(ByVal iconf As Integer, ByVal itpa As Integer) As Double
    If (Me.m_lc.Elemento(iconf).NumRig <= 1) Then Return 0.0
    Dim ipl As Double = Me.m_db.tp3_ingombro_y(Me.m_tpa.Elemento(itpa), Me.m_ipa.Elemento(itpa))
    Dim sgp As Double = Math.Max(Me.m_fly - ipl - 2 * Me.m_fp, 0.0)
    Return sgp / (Me.m_lc.Elemento(iconf).NumRig - 1)
  End Function
#End Region

End Class
