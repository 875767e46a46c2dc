Partial Friend Class DBPalificate
    ''' <summary>
    ''' Plain data holder for one design job. Every member is a public field with no property code
    ''' behind it, so nothing here checks ranges or keeps a count in step with its arrays. Friend
    ''' limits access to this assembly. On a new instance every array field is Nothing, every count
    ''' is 0, every Boolean is False and every String is Nothing, so an array has to be ReDim'd
    ''' before its first element is read or written.
    ''' </summary>
    Public gr2_desc As String
    Public gr2_orda As OrigineDati
    Public gr2_dwm_idmg As Integer
    Public gr2_dwm_nnvi As String
    Public gr2_dw_imps As Boolean
    Public gr2_dw_impc As Boolean
    Public gr2_dw_imst As Boolean

    ''' <summary>
    ''' Nothing in these declarations ties pm2_nro to the length of the pm2_ arrays. VB arrays do
    ''' not grow by themselves, so whatever changes the count must also re-dimension every pm2_
    ''' array, including the two-dimensional ones. Otherwise a loop up to the new count runs past
    ''' the end of the arrays left at the old size. In VB, ReDim a(n) gives n + 1 slots, 0 to n:
    ''' ReDim pm2_xpm(5) holds six values.
    ''' </summary>
    Public pm2_nro As Integer                    'numero dei pali 
    Public pm2_xpm() As Double                   'coordinata X testa palo
    Public pm2_ypm() As Double                   'coordinata Y testa palo
    ''' <summary>
    ''' A newly dimensioned entry holds the TipoPalo member whose value is 0, not an "unset" marker.
    ''' Code cannot tell a pile left at that type from one never filled in.
    ''' </summary>
    Public pm2_tpa() As TipoPalo                 'tipo palo : battuto, trivellato...
    Public pm2_ipa() As Integer                  'indice palo condiviso 
    ''' <summary>
    ''' If these hold degrees as the note says, they need converting before System.Math.Sin, Cos or
    ''' Tan, which take radians. For example, 30 degrees times pi/180 is about 0.5236 radians.
    ''' </summary>
    Public pm2_beta() As Double                  'beta palo in gradi
    Public pm2_teta() As Double                  'teta palo in gradi
    Public pm2_vtpa() As VincoloTestaPalo        'vincolo testa palo
    ''' <summary>
    ''' Holds an index into the st2_ arrays. Removing or reordering a stratigraphy changes which one
    ''' each pile points to unless these values are renumbered at the same time.
    ''' </summary>
    Public pm2_ist() As Integer                  'indice Stratigrafia 
    ''' <summary>
    ''' With ReDim Preserve only the last dimension of a multi-dimensional array may change.
    ''' Changing the first bound of this or any other (,) array with Preserve raises an error.
    ''' Growing that dimension needs a new array and an element-by-element copy.
    ''' </summary>
    Public pm2_isqb(,) As Integer                'indice prova sismica Qb
    Public pm2_isqs(,) As Integer                'indice prova sismica Qs
    Public pm2_isra(,) As Integer                'indice prova sismica Ra
    Public pm2_istr(,) As Integer                'indice prova sismica Tr
    Public pm2_isks(,) As Integer                'indice prova sismica Ks
    ''' <summary>
    ''' Holds how many entries of the matching row of pm2_ispt are in use. A rectangular array gives
    ''' every row the same width, so the second bound of pm2_ispt must cover the largest of these
    ''' counts. For example, piles with 2, 5 and 3 SPT profiles need five usable slots per row, and
    ''' the other two rows leave some of theirs unused.
    ''' </summary>
    Public pm2_nspt() As Integer                 'numero prove SPT 
    ''' <summary>
    ''' Entries are indices into the ps2_ profiles. Deleting or reordering a profile means
    ''' renumbering these.
    ''' </summary>
    Public pm2_ispt(,) As Integer                'indice per ogni prova spt
    ''' <summary>
    ''' Same rule as pm2_nspt: the second bound of pm2_icpt must cover the largest count held here.
    ''' </summary>
    Public pm2_ncpt() As Integer                 'numero prove penetrometriche
    ''' <summary>
    ''' Entries are indices into the pc2_ profiles and must follow any deletion or reordering there.
    ''' </summary>
    Public pm2_icpt(,) As Integer                'Indice per ogni prova penetrometrica

    ''' <summary>
    ''' Unset names are Nothing, not an empty string, so code that reads them should use
    ''' String.IsNullOrEmpty rather than comparing to "".
    ''' </summary>
    Public pm2_nome() As String                  'nome del palo
    Public pm2_nodo3d() As Integer               'indice nodo relativo ad 3Dpali
    Public pm2_ig_dx() As Double                 'palo ghost in X
    Public pm2_ig_dy() As Double                 'palo ghost in Y

    ''' <summary>
    ''' Count for the tc2_ arrays. As with the piles, changing it means re-dimensioning every tc2_
    ''' array as well.
    ''' </summary>
    Public tc2_nro As Integer                    'numero delle terne caratteristiche palo 
    Public tc2_desc() As String                  'descrizione della terna palo
    Public tc2_lun() As Double                   'lunghezza palo
    Public tc2_db0() As Double                   'diametro palo in testa
    Public tc2_db1() As Double                   'diametro palo in punta
    Public tc2_tip() As Integer                  'tipo : intero oppure vuoto
    Public tc2_cls() As Integer                  'classe calcestruzzo
    Public tc2_bar() As Integer                  'classe bar
    ''' <summary>
    ''' Per-entry count of longitudinal continuities actually used. The second bound of tc2_al_nf,
    ''' tc2_al_fi, tc2_al_z0 and tc2_al_z1 must cover the largest value here.
    ''' </summary>
    Public tc2_al_nc() As Integer                'numero continuita armatura longitudinale
    Public tc2_al_cf() As Double                 'copriferro armatura
    Public tc2_al_frt() As TipoFerriRipresa      'tipo ferri ripresa
    Public tc2_al_frnd() As Double               'lunghezza ripresa al nodo
    Public tc2_al_frcm() As Double               'lunghezza ripresa a campata
    Public tc2_al_nf(,) As Integer               'numero fili armatura elementare singola continuita
    Public tc2_al_fi(,) As Double                'diameteo barra longitudinale
    ''' <summary>
    ''' tc2_al_z0 and tc2_al_z1 at the same pair of indices describe one continuity. Sorting,
    ''' inserting or removing one of them without the other breaks the pairing.
    ''' </summary>
    Public tc2_al_z0(,) As Double                'inizio Z continuita armatura
    Public tc2_al_z1(,) As Double                'fine Z continuita armatura
    ''' <summary>
    ''' Per-entry count of transverse continuities used. It bounds the second dimension of the four
    ''' tc2_at_ (,) arrays below in the same way.
    ''' </summary>
    Public tc2_at_nc() As Integer                'numero continuita armatura trasversale
    Public tc2_at_ts() As TipoStaffe             'tipo staffe caratteristiche
    Public tc2_at_lpnd() As Double               'lunghezza passo staffa al nodo
    Public tc2_at_lpcm() As Double               'lunghezza passo staffa a campata
    Public tc2_at_ps(,) As Double                'passo medio della continuita
    Public tc2_at_fi(,) As Double                'diametro medio della continita
    Public tc2_at_z0(,) As Double                'inizio campo reale continuita
    Public tc2_at_z1(,) As Double                'fine campo reale continuita

    ''' <summary>
    ''' Count for the tm2_ arrays, which need re-dimensioning together with it.
    ''' </summary>
    Public tm2_nro As Integer                    'numero dei micropali o ancoraggi nel knowledge
    Public tm2_desc() As String                  'descrizione della terna 
    Public tm2_lun() As Double                   'lunghezza micropalo da progettare (la reale verra in intervisita, modellazione 3D, questa serve per definire un iniziale tentativo)
    Public tm2_lta() As Double                   'lunghezza ancorata micropalo
    Public tm2_din() As Double                   'diametro interno micropalo (differenza armatura e rivestimento)
    Public tm2_des() As Double                   'diametro esterno micropalo (misura nella realta)
    Public tm2_dpr() As Double                   'diametro di perforazione (diametro reale)
    Public tm2_acc() As Integer                  'acciaio armatura
    Public tm2_cls() As Integer                  'classe calcestruzzo micropalo
    Public tm2_taf() As TipoAncoraggioFondazione 'tipo ancoraggio in fondazione del micropalo
    Public tm2_prmi() As Double                  'peso resistente di malta immessa nel micropalo
    Public tm2_prme() As Double                  'peso resistente netto di malta espulsa nel terreno
    ''' <summary>
    ''' Per-entry number of levels in use. The second bound of tm2_trih and tm2_trit must cover the
    ''' largest value.
    ''' </summary>
    Public tm2_ntri() As Integer                 'numero di ordini di tirantature
    Public tm2_trih(,) As Double                 'lunghezza intervento di iniezione per ogni livello di tirantatura
    ''' <summary>
    ''' Newly dimensioned levels hold the TipoIniezioneMicropalo member with value 0. According to
    ''' the note that is the non-executable type, so a level never filled in reads as that type and
    ''' does not raise an error.
    ''' </summary>
    Public tm2_trit(,) As TipoIniezioneMicropalo 'per ogni ordine di tirantatura il tipo 0 non eseguibile 1 manicotto 2 tappi a perdere
    Public tm2_tinr() As TipoIniezioneMicropalo  'il tipo 0 non eseguibile 1 manicotto 2 tappi a perdere, iniziale di riferimento e fma per materiale costituente la tirantatura

    ''' <summary>
    ''' Count for the tv2_ arrays.
    ''' </summary>
    Public tv2_nro As Integer                    'numero dei tiranti nel knowledge
    Public tv2_desc() As String                  'descrizione della terna
    Public tv2_lta() As Double                   'lunghezza in zona ancorata dell'intero profilo del tirante
    Public tv2_pth() As Double                   'peso resistente testato di ogni tirante
    Public tv2_ptl() As Double                   'peso resistente testato in lunghezza libera del tirante
    Public tv2_pts() As Double                   'peso resistente testato in zona spinata del tirante
    ''' <summary>
    ''' Per-entry number of continuities. It bounds the second dimension of every tv2_con (,) array,
    ''' and all of those share the same pair of indices for one continuity.
    ''' </summary>
    Public tv2_connro() As Integer               'numero continuita
    Public tv2_conh(,) As Double                 'lunghezza continuita del tirante
    Public tv2_condi(,) As Double                'diametro utile nel campo della continuita
    Public tv2_conde(,) As Double                'diametro esterno (reale) nel campo della continuita
    Public tv2_conds(,) As Double                'diametro di perforazione nel campo della continuita
    Public tv2_conps(,) As Double                'peso specifico equivalente nel campo della continuita
    Public tv2_conssi(,) As Double               'inclinazione della sollecitazione su cono di iniezione
    Public tv2_consse(,) As Double               'inclinazione della sollecitazione su singolo elemento
    Public tv2_conacc(,) As Integer              'accaio armatura
    Public tv2_conacs(,) As Integer              'accaio ancoraggio
    Public tv2_rcs() As Boolean                  'rotazione canna spingente 
    Public tv2_cls() As Integer                  'classe resistente metodo di perforazione e posa in opera

    ''' <summary>
    ''' Count for the tg2_ arrays.
    ''' </summary>
    Public tg2_nro As Integer                    'numero dei profili di ringrosso
    Public tg2_desc() As String                  'descrizione del ringrosso
    ''' <summary>
    ''' Per-entry number of pieces. It bounds the second dimension of every tg2_ (,) array below,
    ''' all of which are indexed by entry and piece.
    ''' </summary>
    Public tg2_connro() As Integer               'numero delle frammentazioni
    Public tg2_conh(,) As Double                 'lunghezza dell'elemento per ogni continuita
    ''' <summary>
    ''' tg2_cons0 and tg2_cons1 form an index pair for each piece. Any change to one has to be
    ''' matched in the other.
    ''' </summary>
    Public tg2_cons0(,) As Integer               'indice iniziale nella discretizzazione finale
    Public tg2_cons1(,) As Integer               'indice finale nella discretizzazione finale
    ''' <summary>
    ''' A freshly dimensioned entry holds 0, which is neither of the two codes listed in the note.
    ''' It has to be set before it is used.
    ''' </summary>
    Public tg2_tip() As Integer                  'tipo 1 pieno 2 vuoto
    Public tg2_conms(,) As MaterialeStrutturale  'tipo materiale
    Public tg2_cls(,) As Integer                 'classe del materiale
    Public tg2_bar(,) As Integer                 'classe acciaio
    Public tg2_acc(,) As Integer                 'acciaio ancoraggio
    Public tg2_al_frt(,) As TipoFerriRipresa     'tipo ferri ripresa
    Public tg2_al_frnd(,) As Double              'ripresa al nodo
    Public tg2_al_frcm(,) As Double              'ripresa a campata
    Public tg2_al_fpnd(,) As Double              'fine passo staffatura al nodo
    Public tg2_al_fpcm(,) As Double              'fine passo staffatura a campata
    Public tg2_al_cf(,) As Double                'copriferro armatura longitudinale
    Public tg2_at_ts(,) As TipoStaffe            'tipo staffe caratteristiche
    Public tg2_at_lpnd(,) As Double              'lunghezza passo staffa al nodo
    Public tg2_at_lpcm(,) As Double              'lunghezza passo staffa a campata
    Public tg2_at_ps(,) As Double                'passo medio della continuita
    Public tg2_at_fi(,) As Double                'diametro medio della continuita

    ''' <summary>
    ''' Count for the se2_ arrays, including the derived geometry fields at the end of the class.
    ''' </summary>
    Public se2_nro As Integer                    'numero sezioni caracteristiche palo
    Public se2_tipo() As FormaSezione            'tipo forma della sezione
    Public se2_desc() As String                  'descrizione sezione palo
    ''' <summary>
    ''' Per-section number of contours. It bounds the second dimension of se2_tcon, se2_nver and the
    ''' vertex arrays.
    ''' </summary>
    Public se2_ncon() As Integer                 'numero contorni che delimitati aree pieno / vuoto, definiscono la superficie del palo freso
    Public se2_tcon(,) As FormaContorno          'tipo contorno
    ''' <summary>
    ''' Vertex order matters for any signed-area formula, with z as the first coordinate. The square
    ''' (0,0), (1,0), (1,1), (0,1) gives +1; the same points reversed give -1.
    ''' </summary>
    Public se2_nver(,) As Integer                'numero vertici del contorno in senso CCW
    ''' <summary>
    ''' se2_zver, se2_yver and se2_rver share the index triple (section, contour, vertex) and must
    ''' be resized and edited together. The last bound must cover the largest se2_nver. For example,
    ''' 10 sections with up to 3 contours and up to 40 vertices make (9, 2, 39): 1,200 Doubles
    ''' (9,600 bytes) per array and 28,800 bytes for the three.
    ''' </summary>
    Public se2_zver(,,) As Double                'vertice contorno Z
    Public se2_yver(,,) As Double                'vertice contorno Y
    Public se2_rver(,,) As Double                'raggio di curvatura definito arco visibile
    Public se2_bwz() As Double                   'base sezione trasversale per lungezza z
    Public se2_bwy() As Double                   'base sezione trasversale per lungezza y

    ''' <summary>
    ''' Per-section number of bars. It bounds the second dimension of se2_Zfer, se2_Yfer and
    ''' se2_Dfer, which share the (section, bar) index.
    ''' </summary>
    Public se2_nrofer() As Integer               'numero dei ferri longitudinali
    Public se2_Zfer(,) As Double                 'coordinata Z del ferro
    Public se2_Yfer(,) As Double                 'coordinata Y del ferro
    Public se2_Dfer(,) As Double                 'diametro del singolo ferro

    ''' <summary>
    ''' The eo2_ fields are single values, not arrays, so they describe only one case at a time.
    ''' </summary>
    Public eo2_desc As String                    'Descrizione estrazione sollecitazione palo
    Public eo2_zppo As Double                    'Profondita palo da testa palo
    Public eo2_hstr As Double                    'Altezza strato su piano di posa
    Public eo2_hmag As Double                    'Altezza magazzino sversamento posterio camion
    Public eo2_fmag As Double                    'Foot Print magazzino
    ''' <summary>
    ''' Count for eo2_xver and eo2_yver, which pair up as the coordinates of one vertex.
    ''' </summary>
    Public eo2_nver As Integer                   'Numero di vertici profilo in z e y per geometria vasca magazzino sversamento
    Public eo2_xver() As Double                  'coordinata X fornita per calcolare forme e sollecitazioni profilo geometria vasca
    Public eo2_yver() As Double                  'coordinata Y fornita per calcolare forme e sollecitazioni profilo geometria vasca
    ''' <summary>
    ''' Count for all the eo2_ ..pas arrays, which share one index per position.
    ''' </summary>
    Public eo2_npas As Integer                   'numero di posizioni di condotte palo in asse al palo in processo estrazione
    Public eo2_xpas() As Double                  'coordinata X asse condotta palo in asse
    Public eo2_ypas() As Double                  'coordinata Y asse condotta palo in asse
    Public eo2_zpas() As Double                  'cao profondita
    Public eo2_spas() As Integer                 'stato attuale della condotta con riferimento al momento di calcolo
    Public eo2_rpas() As Double                  'raggio condotta in asse palo
    Public eo2_dpas() As String                  'descrizione fase
    Public eo2_3pas() As Integer                 'indice palo testa e gallegggiamento

    Public cc2_orso As OrigineSollecitazioni
    ''' <summary>
    ''' Count for the cc2_ arrays.
    ''' </summary>
    Public cc2_nro As Integer                    'numero dei casi
    Public cc2_nome() As String                  'nome Istruzioni di calcolo
    Public cc2_desc() As String                  'descrizioni
    Public cc2_tipo() As TipoCaso                'tipo combinazione  CNS SIS SSF
    Public cc2_sism() As Boolean                 'sismic
    ''' <summary>
    ''' Per-case count bounding the load-package index in cc2_pspm and cc2_pseo. Those are
    ''' three-dimensional, so with Preserve only their last bound can change.
    ''' </summary>
    Public cc2_nses() As Integer                 'numero delle sollecitazioni caso palo
    Public cc2_pspm(,,) As Integer               'indici Pacchetto palo progetto
    Public cc2_pseo(,,) As Integer               'indice Pacchetto estrazione oggetto

    ''' <summary>
    ''' Count for the six ss2_ component arrays. One index gives the three forces and three moments
    ''' of a single action, so all six must be resized together.
    ''' </summary>
    Public ss2_nro As Integer                    'numero delle sollecitazioni
    Public ss2_Nx() As Double                    'componente Forza X palo testa
    Public ss2_Ny() As Double                    'componente Forza Y palo testa
    Public ss2_Nz() As Double                    'componente Forza Z palo testa
    Public ss2_Mx() As Double                    'componente Momento X palo testa
    Public ss2_My() As Double                    'componente Momento Y palo testa
    Public ss2_Mz() As Double                    'componente Momento Z palo testa

    ''' <summary>
    ''' Count for the tt2_ arrays.
    ''' </summary>
    Public tt2_nro As Integer                    'numero delle Tipologie
    Public tt2_nome() As String                  'nome della Tipologia
    Public tt2_desc() As String                  'descrizione della tipologia
    Public tt2_ucol() As Boolean                 'utilizza colore e trasparenza
    ''' <summary>
    ''' Color is a structure, so unset entries are Color.Empty, with every channel including alpha
    ''' at 0. That draws as fully transparent. tt2_ucol starts False for the same entries.
    ''' </summary>
    Public tt2_col() As System.Drawing.Color    'colore della tipologia con la trasparenza
    Public tt2_tip() As OmniaIS.Geo.TipoTerreno  'tipo generale terreno
    Public tt2_tecl() As OmniaIS.GeoClasseTerreno.SUSottoGruppo 'tipo del terreno grana grossa
    Public tt2_rore() As OmniaIS.GeoClasseRoccia.CRClasseResistenza 'classe di resistenza roccia
    Public tt2_roco() As OmniaIS.GeoClasseRoccia.CRClasseContinuita 'classe di continuita roccia
    ''' <summary>
    ''' Per-type count bounding the second dimension of tt2_dscfi, tt2_c and tt2_fi. One index there
    ''' gives the description, cohesion and friction angle of the same value set.
    ''' </summary>
    Public tt2_nvcfi() As Integer                'numero di valori coesione e angolo di attrito
    Public tt2_dscfi(,) As String                'descrizione coesione e angolo di attrito
    Public tt2_c(,) As Double                    'costante coesiva
    Public tt2_fi(,) As Double                   'angolo di attrito
    ''' <summary>
    ''' Bounds the second dimension of tt2_dssu and tt2_su.
    ''' </summary>
    Public tt2_nvsu() As Integer                 'numero di valori coesione non drenata
    Public tt2_dssu(,) As String                 'descrizione coesione non drenata
    Public tt2_su(,) As Double                   'coesione non drenata
    ''' <summary>
    ''' Bounds the second dimension of tt2_dsqum and tt2_qum.
    ''' </summary>
    Public tt2_nvqum() As Integer                'numero di valori resistenze medie monoassiali
    Public tt2_dsqum(,) As String                'descrizione resistenze medie
    Public tt2_qum(,) As Double                  'resistenza media
    Public tt2_gd() As Double                    'massa volumica asciutta
    Public tt2_gt() As Double                    'massa volumica bagnata
    Public tt2_mode1() As Double                 'modulo dinamico
    Public tt2_modg1() As Double                 'modulo di taglio
    Public tt2_liqu() As Integer                 'indice di liquefazzione
    Public tt2_vs() As Double                    'velocita di propagazione

    ''' <summary>
    ''' Count for the st2_ arrays.
    ''' </summary>
    Public st2_nro As Integer                    'dimensione delle possibili stratigrafie
    Public st2_nome() As String                  'Nome della stratigrafia da utilizzare nella simulazione
    ''' <summary>
    ''' Per-stratigraphy number of layers. It bounds the second dimension of st2_strtt, st2_strz0
    ''' and st2_strdic.
    ''' </summary>
    Public st2_strnro() As Integer               'Numero di strati in corrispondenza della tipologia stratigrafica
    ''' <summary>
    ''' Values are indices into the tt2_ arrays. Removing or reordering a soil type changes what
    ''' they point to unless they are renumbered.
    ''' </summary>
    Public st2_strtt(,) As Integer               'Puntatore dell'indice tipologia associata alla stratigrafia
    Public st2_strz0(,) As Double                'Quota inizio strato
    ''' <summary>
    ''' One-dimensional, unlike st2_strz0: it holds one end level per stratigraphy, not one per
    ''' layer.
    ''' </summary>
    Public st2_strz1() As Double                 'Quota fine stratigrafia
    Public st2_strdic(,) As Boolean              'definisce in stratigrafia se considerarne la continuita nella progettazione del palo
    ''' <summary>
    ''' Per-stratigraphy number of water tables. It bounds the second dimension of every st2_fal (,)
    ''' array.
    ''' </summary>
    Public st2_falnro() As Integer               'Numero delle falde nella stratigrafia corrente
    Public st2_falz0(,) As Double                'Quota inizio falda
    Public st2_falz1(,) As Double                'Quota fine falda 
    Public st2_falgw(,) As Double                'Peso specifico liquido falda 
    Public st2_falatt(,) As Boolean              'falda attiva   
    ''' <summary>
    ''' st2_faluzp and st2_falzp are separate fields, so clearing the flag leaves the old depth in
    ''' place.
    ''' </summary>
    Public st2_faluzp(,) As Boolean              'uz diversa da profondita inizio 
    Public st2_falzp(,) As Double                'profondita per uz 
    Public st2_cm_slu() As Double                'coefficiente parziale dell'azioni nelle utilizzazioni
    Public st2_cm_slei() As Double               'coefficiente azioni estreme con utilizzazioni 
    Public st2_cm_slel() As Double               'coefficiente parziale azioni limitate con utilizzazioni

    Public st2_pfd() As Double                   'profondita di posa palo da piano di campagna

    ''' <summary>
    ''' Count for the ps2_ arrays. st2_ and pm2_ entries refer to these profiles by index.
    ''' </summary>
    Public ps2_nro As Integer                    'numero dei profili di Prove SPT
    Public ps2_nome() As String                  'Nome Spt
    ''' <summary>
    ''' Per-profile number of readings. It bounds the second dimension of ps2_ptz and ps2_ptn, which
    ''' pair a depth with its value.
    ''' </summary>
    Public ps2_ptnro() As Integer                'Numero di prove SPT
    Public ps2_ptz(,) As Double                  'Quota zeta di prove in corrispondenza della prova
    Public ps2_ptn(,) As Integer                 'Valore SPT

    ''' <summary>
    ''' Count for the pc2_ arrays.
    ''' </summary>
    Public pc2_nro As Integer                    'numero dei profili di Prove CPT
    Public pc2_nome() As String                  'Nome del singolo cpt
    ''' <summary>
    ''' Per-profile number of points. It bounds the second dimension of pc2_ptz, pc2_ptqc and
    ''' pc2_ptfs, which share the (profile, point) index.
    ''' </summary>
    Public pc2_ptnro() As Integer                'in corrispondenza della prova numero di punti
    Public pc2_ptz(,) As Double                  'Quota zeta del punto di lettura cpt
    Public pc2_ptqc(,) As Double                 'resistenza di punta 
    Public pc2_ptfs(,) As Double                 'resistenza a punta

    ''' <summary>
    ''' Count for every qb2_ array. Each method has an _at flag and a _co coefficient at the same
    ''' index. Flags start False, so a newly dimensioned entry has every method switched off and
    ''' every coefficient at 0.
    ''' </summary>
    Public qb2_nro As Integer                    'numero metodi Qb portulanza 
    Public qb2_desc() As String                  'Descrizione Metodo Qb
    Public qb2_asseg_at() As Boolean             'attivo
    Public qb2_asseg_co() As Double              'combinata
    Public qb2_asseg_pll() As Double             'assegnala libero
    Public qb2_asseg_sdi() As Double             'Spostamento di interesse
    Public qb2_asseg_sdt() As Double             'Spostamento totale
    Public qb2_asseg_sde() As Double             'Spostamento errore relativo
    Public qb2_asseg_sdm() As Double             'Spostamento limite default
    Public qb2_vesic_at() As Boolean             'Anali di Vesic attivo
    Public qb2_vesic_co() As Double              'Coefficente di combinazione
    Public qb2_vesic_mdp() As OmniaIS.GeoPaloMetQbVesic.MetodoZcSuD 'Metodo profondita di interesse
    Public qb2_vesic_dp0() As Double             'Profondita di interesse in unita costanti
    Public qb2_vesic_dp1() As Double             'Profondita di interesse in numero di unita multipla Diametro
    Public qb2_vesic_mfp() As OmniaIS.GeoPaloMetQbVesic.MetodoFi 'Metodo angolo di attrito
    Public qb2_vesic_fp0() As Double             'angolo di attrito risultante unito costante
    Public qb2_vesic_fp1() As Double             'angolo di attrito integrato
    Public qb2_prspt_at() As Boolean             'Metodo SPT attivo
    Public qb2_prspt_co() As Double              'Coefficiente di combinazione
    Public qb2_prspt_ts() As OmniaIS.GeoPaloMetQbProvaSPT.TipologiaTerreno 'Tipologia Terreno
    Public qb2_prcpt_at() As Boolean             'Metodo CPT attivo
    Public qb2_prcpt_co() As Double              'Coefficiente di combinazione
    Public qb2_prcpt_ts() As OmniaIS.GeoPaloMetQbProvaCPT.TipologiaTerreno 'Tipologia Terreno
    Public qb2_prcpt_nd() As Double              'Numero dei diametri dalla punta attivita CPT
    Public qb2_jalan_at() As Boolean             'metodo Janbu  attivo
    Public qb2_jalan_co() As Double              'Coefficiente di combinazione
    Public qb2_reone_at() As Boolean             'Metodo Resistenza  Unitaria attivo
    Public qb2_reone_co() As Double              'Coefficiente di combinazione
    Public qb2_berez_at() As Boolean             'metodo Berezantsev  attivo
    Public qb2_berez_co() As Double              'Coefficiente di combinazione
    Public qb2_coesi_at() As Boolean             'metodo coesivo attivo
    Public qb2_coesi_co() As Double              'Coefficiente di combinazione
    Public qb2_coesi_tnc() As OmniaIS.GeoPaloMetQbCoesivo.MetodoNc 'metodo Portata Adesione
    Public qb2_coesi_nc0() As Double             'Adesione Nc in unita costanti
    Public qb2_coesi_urc() As Boolean            'Adesione su Resistenza coesivo sommata residuo
    Public qb2_asgit_at() As Boolean             'metodo Guidicini Iwasaky attivo
    Public qb2_asgit_co() As Double              'Coefficiente di combinazione
    Public qb2_asgit_mqb() As OmniaIS.GeoPaloMetQbAgi.MetodoQb 'Metodo Qb impiegato nell'analsi
    Public qb2_asgit_nqn() As OmniaIS.GeoPaloMetQbAgi.MetodoNqNon 'Metodo Nq su resistensa NON Coesiva semplificata
    Public qb2_asgit_nqcor() As Boolean          'Metodo Nq su resistensa NON Coesiva semplificata
    Public qb2_asgit_nq0() As Double            'Metodo Nq su resistensa NON Coesiva unita costante
    Public qb2_asgit_ncc() As OmniaIS.GeoPaloMetQbAgi.MetodoNcCoe 'Metodo Nc su resistensa Coesiva completo
    Public qb2_asgit_nc0() As Double             'Metodo Nc su resistensa Coesiva unita costante
    Public qb2_asgit_mzc() As OmniaIS.GeoPaloMetQbAgi.MetodoZcSuD   'Metodo profondita di interesse
    Public qb2_asgit_zc0() As Double            'Metodo profondita di interesse Unita Costante
    Public qb2_rocci_at() As Boolean             'metodo Rocce attivo
    Public qb2_rocci_co() As Double              'Coefficiente di combinazione
    Public qb2_rocci_mpq() As OmniaIS.GeoPaloMetQbRoccia.MetodoPlQu 'Metodo Portata
    Public qb2_rocci_mpq0() As Double            'Metodo Portata per metodo Ghahramani prima riga
    Public qb2_rocci_mpq1() As Double            'Metodo Portata per metodo Ghahramani seconda riga
    Public qb2_avvit_at() As Boolean             'metodo avvitato attivo
    Public qb2_avvit_co() As Double              'Coefficiente di combinazione
    Public qb2_avvit_mqb() As OmniaIS.GeoPaloMetQbAvvitato.MetodoQb 'Metodo Qb impiegato nell'analsi
    Public qb2_avvit_ncqcm() As Double           'qc medio fattore Nc 
    Public qb2_avvit_conc0() As Double           'qc valore concio diamtri sotto il palo

    ''' <summary>
    ''' Count for every qs2_ array. It uses the same _at / _co scheme as qb2_, with all methods off
    ''' in a newly dimensioned entry.
    ''' </summary>
    Public qs2_nro As Integer                    'numero metodi Qs portulanza 
    Public qs2_desc() As String                  'Descrizione Metodo Qs
    Public qs2_asseg_at() As Boolean             'attivo
    Public qs2_asseg_co() As Double              'combinata
    Public qs2_asseg_fsc() As Double             'Fs complessiva se coesiva
    Public qs2_asseg_fst() As Double             'Fs complessiva se non coesiva
    Public qs2_asseg_sdc() As Double             'Spostamento di interesse coesiivo
    Public qs2_asseg_sdt() As Double             'Spostamento totale
    Public qs2_gener_at() As Boolean             'configgurazione generale attivo
    Public qs2_gener_co() As Double              'configgurazione generale Coefficiente
    Public qs2_gener_mk() As OmniaIS.GeoPaloMetQsGenerale.TipoK 'tipo K generale
    Public qs2_gener_k() As Double              'coefficient k
    ''' <summary>
    ''' The _pi and _pt fields come in pairs for each variant (k1, k1cp, k1co, k1a, k1l, k1sa), and
    ''' the delta fields below follow the same pattern. Adding a variant means adding both arrays of
    ''' the pair.
    ''' </summary>
    Public qs2_gener_k1_pi() As Double           'Coefficient K concio piccolo
    Public qs2_gener_k1_pt() As Double           'Coefficiente K integrale Partendo dalla qsmax e dal consequente delta2
    Public qs2_gener_k1cp_pi() As Double         'Coefficient K concio piccolo
    Public qs2_gener_k1cp_pt() As Double         'Coefficiente K integrale Partendo dalla qsmax e dal consequente delta2
    Public qs2_gener_k1co_pi() As Double         'Coefficient K concio piccolo
    Public qs2_gener_k1co_pt() As Double         'Coefficiente K integrale Partendo dalla qsmax e dal consequente delta2
    Public qs2_gener_k1a_pi() As Double          'Coefficient K concio piccolo
    Public qs2_gener_k1a_pt() As Double          'Coefficiente K integrale Partendo dalla qsmax e dal consequente delta2
    Public qs2_gener_k1l_pi() As Double          'Coefficient K concio piccolo
    Public qs2_gener_k1l_pt() As Double          'Coefficiente K integrale Partendo dalla qsmax e dal consequente delta2
    Public qs2_gener_k1sa_pi() As Double         'Coefficient K concio piccolo
    Public qs2_gener_k1sa_pt() As Double         'Coefficiente K integrale Partendo dalla qsmax e dal consequente delta2
    Public qs2_gener_md() As OmniaIS.GeoPaloMetQsGenerale.TipoDelta 'tipo delta generale
    Public qs2_gener_d() As Double              'delta
    Public qs2_gener_d1_pi() As Double           'delta Pununtale concio piccolo
    Public qs2_gener_d1_pt() As Double           'delta Integrale concio medio
    Public qs2_gener_d1cp_pi() As Double         'delta Pununtale concio piccolo
    Public qs2_gener_d1cp_pt() As Double         'delta Integrale concio medio
    Public qs2_gener_d1co_pi() As Double         'delta Pununtale concio piccolo
    Public qs2_gener_d1co_pt() As Double         'delta Integrale concio medio
    Public qs2_gener_d1a_pi() As Double          'delta Pununtale concio piccolo
    Public qs2_gener_d1a_pt() As Double          'delta Integrale concio medio
    Public qs2_gener_d1l_pi() As Double          'delta Pununtale concio piccolo
    Public qs2_gener_d1l_pt() As Double          'delta Integrale concio medio
    Public qs2_gener_d1sa_pi() As Double         'delta Pununtale concio piccolo
    Public qs2_gener_d1sa_pt() As Double         'delta Integrale concio medio
    Public qs2_gener_dp() As Double             'profondita per delta alfa
    Public qs2_kulha_at() As Boolean             'metodo kulhavy stratificato attivo
    Public qs2_kulha_co() As Double             'metodo kulhavy stratificato coefficente
    Public qs2_kulha_df() As Double             'rapporto tra angolo attrito terreno
    Public qs2_kulha_pk() As OmniaIS.GeoPaloMetQsKulhavy.TipoCompattazione     'tipo k 
    Public qs2_kulha_kk() As Double             'coefficiente k
    Public qs2_kulha_dp() As Double             'profondita di interesse
    Public qs2_meyer_at() As Boolean             'metodo meyerhoff attivo
    Public qs2_meyer_co() As Double             'metodo meyerhoff coefficente
    Public qs2_debee_at() As Boolean             'metodo de beer attivo
    Public qs2_debee_co() As Double             'metodo de beer coefficente
    Public qs2_reese_at() As Boolean             'metodo reese ed oneill attivo
    Public qs2_reese_co() As Double             'metodo reese ed oneill coefficente
    Public qs2_reone_at() As Boolean             'metodo resistenza unitaria attivo
    Public qs2_reone_co() As Double             'metodo resistenza unitaria coefficente
    Public qs2_meard_at() As Boolean             'metodo meard attivo
    Public qs2_meard_co() As Double             'metodo meard coefficente
    Public qs2_meard_gc() As Double             'profondita rapportata el diametro critica inizio stabilizzazione canto                 
    Public qs2_meard_zm() As Double             'profondita maxima canto
    Public qs2_malfa_at() As Boolean             'metodo alfa mare attivo
    Public qs2_malfa_co() As Double             'metodo alfa mare coefficente
    Public qs2_malfa_mi() As OmniaIS.GeoPaloMetQsAlfa.MetodoInfisso 'metodo calcolo infisso cu
    Public qs2_malfa_mt() As OmniaIS.GeoPaloMetQsAlfa.MetodoTrivellato 'metodo calcolo trivellato qu
    Public qs2_malfa_mi0a() As Double            'metodo calcolo infisso cu argille
    Public qs2_malfa_mt0a() As Double            'metodo calcolo trivellato qu argille
    Public qs2_malfa_mt1a() As Double            'metodo calcolo trivellato qu argille Fang Ellingwood
    Public qs2_malfa_mt2p() As Double            'metodo calcolo trivellato qu argille Power mu 2 pi greco
    Public qs2_malfa_mi2a() As Double            'metodo calcolo infisso cu argille sabbie
    Public qs2_malfa_mt3a() As Double            'metodo calcolo trivellato qu argille sabbie
    Public qs2_malfa_mi2acp() As Double          'metodo calcolo infisso cu argille sabbie profondita
    Public qs2_malfa_mt3acp() As Double          'metodo calcolo trivellato qu argille sabbie profondita
    Public qs2_malfa_mi2aco() As Double          'metodo calcolo infisso cu argille sabbie consistenza
    Public qs2_malfa_mt3aco() As Double          'metodo calcolo trivellato qu argille sabbie consistenza
    Public qs2_malfa_mi2aa() As Double           'metodo calcolo infisso cu argille sabbie Haimel
    Public qs2_malfa_mt3aa() As Double           'metodo calcolo trivellato qu argille sabbie Haimel
    Public qs2_malfa_mi2al() As Double           'metodo calcolo infisso cu argille sabbie min limo
    Public qs2_malfa_mt3al() As Double           'metodo calcolo trivellato qu argille sabbie min limo
    Public qs2_malfa_mi2asa() As Double          'metodo calcolo infisso cu argille min angolo attrito sabbia
    Public qs2_malfa_mt3asa() As Double          'metodo calcolo trivellato qu argille min angolo attrito sabbia
    Public qs2_mbeta_at() As Boolean             'metodo beta  attivo
    Public qs2_mbeta_co() As Double             'metodo beta  coefficente
    Public qs2_mbeta_mb() As OmniaIS.GeoPaloMetQsBeta.MetodoBeta 'metodo beta incoerente calcolo
    Public qs2_mbeta_mb0d() As Double           'metodo beta unita costante diametri
    Public qs2_mbeta_mb0k() As Double            'metodo beta unita costante k
    Public qs2_busdo_at() As Boolean             'metodo bustamante doix attivo
    Public qs2_busdo_co() As Double             'metodo bustamante doix coefficiente
    Public qs2_busdo_cd() As Double             'profondità spostamento coefficiente
    Public qs2_busdo_mqs() As OmniaIS.GeoPaloMetQsBustamanteDoix.MetodoQs 'metodo qs
    Public qs2_busdo_tin() As OmniaIS.GeoPaloMetQsBustamanteDoix.TipoIniezione 'metodo iniezione
    Public qs2_busdo_bp_cn() As Double           'metodo bp coefficiente doix
    Public qs2_busdo_bp_cs() As Double          'metodo bp coefficiente bustamante
    Public qs2_asgit_at() As Boolean             'metodo Guidicini Iwasaky attivo
    Public qs2_asgit_co() As Double              'Coefficiente di combinazione
    Public qs2_asgit_mqs() As OmniaIS.GeoPaloMetQsAgi.MetodoQs 'metodo qs guidicini iwasaky
    Public qs2_asgit_ckn() As Double             'coefficiente ckn 
    Public qs2_asgit_qsc() As OmniaIS.GeoPaloMetQsAgi.MetodoQsCoe 'metodo qs coe guidicini iwasaky
    Public qs2_asgit_mzc() As OmniaIS.GeoPaloMetQsAgi.MetodoZcSuD   'Metodo profondita di interesse
    Public qs2_asgit_zc0() As Double            'Metodo profondita di interesse Unita Costante
    Public qs2_asgit_lqn() As Boolean            'limite a qn
    Public qs2_rocci_at() As Boolean             'metodo rocce attivo
    Public qs2_rocci_co() As Double             'metodo rocce coefficiente
    Public qs2_rocci_rfq() As Double             'rapporto fessure qu
    Public qs2_rocci_mfm() As OmniaIS.GeoPaloMetQsRoccia.MetodoFsMalta 'metodo qs mare forma malta
    Public qs2_rocci_mfm1r() As Double           'coefficiente rroccia
    Public qs2_rocci_mfm1f() As Double           'coefficiente rfessura mml
    Public qs2_rocci_mrf() As OmniaIS.GeoPaloMetQsRoccia.MetodoFsRocFra 'metodo qs roccehersenda fratturata
    Public qs2_rocci_mrf1() As Double            'coefficiente r0
    Public qs2_rocci_mrf2() As Double            'coefficiente delta0
    Public qs2_avvit_at() As Boolean             'metodo avvitato attivo
    Public qs2_avvit_co() As Double             'metodo avvitato coefficiente
    Public qs2_avvit_mqs() As OmniaIS.GeoPaloMetQsAvvitato.MetodoQs 'metodo avvitato qs
    Public qs2_avvit_mknca() As OmniaIS.GeoPaloMetQsAvvitato.MetodoKappaNonCoe 'metodo k non coesivo pali alesati
    Public qs2_avvit_mknca1() As Double          'metodo k non coesivo pali alesati origine = manuale
    Public qs2_avvit_mkncs() As OmniaIS.GeoPaloMetQsAvvitato.MetodoKappaNonCoe 'metodo k non coesivo pali senza sfrido
    Public qs2_avvit_mkncs1() As Double          'metodo k non coesivo pali senza sfrido origine = manuale
    Public qs2_avvit_mdnca() As OmniaIS.GeoPaloMetQsAvvitato.MetodoDeltaNonCoe  'metodo delta non coesivo pali alesati
    Public qs2_avvit_mdnca1() As Double          'metodo delta non coesivo pali alesati
    Public qs2_avvit_mdncs() As OmniaIS.GeoPaloMetQsAvvitato.MetodoDeltaNonCoe  'metodo delta non coesivo pali senza sfrido
    Public qs2_avvit_mdncs1() As Double          'metodo delta non coesivo pali senza sfrido
    Public qs2_avvit_macca() As OmniaIS.GeoPaloMetQsAvvitato.MetodoAlfaCoe  'metodo alfa  pali alesati
    Public qs2_avvit_macca1() As Double          'metodo alfa coesivo pali senza sfrido
    Public qs2_avvit_maccs() As OmniaIS.GeoPaloMetQsAvvitato.MetodoAlfaCoe  'metodo alfa  pali senza sfrido
    Public qs2_avvit_maccs1() As Double          'metodo alfa coesivo pali senza sfrido
    Public qs2_avvit_mzc() As OmniaIS.GeoPaloMetQsAvvitato.MetodoZcSuD   'Metodo profondita
    Public qs2_avvit_zc0() As Double            'Metodo profondita unita costante

    ''' <summary>
    ''' Count for the ra2_ arrays.
    ''' </summary>
    Public ra2_nro As Integer                    'numero Ra portulanza 
    Public ra2_desc() As String                  'Descrizione Metodo Ra
    Public ra2_metodo() As OmniaIS.Geo.MCalPaloRa 'Metodi Diretti Ra
    Public ra2_asseg_rat() As Double             'assegnato palo
    Public ra2_asseg_sdt() As Double             'Spostamento totale
    Public ra2_meyad_dp() As Double              'profondita punta Meyerhoff Adams
    Public ra2_ghaly_tdr() As OmniaIS.GeoPaloMetRaGhaly.MetodoDr 'metodo Ghaly densita relativa
    Public ra2_ghaly_dr0() As OmniaIS.Geo.DrAddensamento  'densità relativa depressione 0
    Public ra2_ghaly_tfi() As OmniaIS.GeoPaloMetRaGhaly.MetodoFi 'metodo Ghaly angolo di attrito
    Public ra2_ghaly_fi0() As Double             'angolo di attrito depressione 0
    Public ra2_ghaly_tgd() As OmniaIS.GeoPaloMetRaGhaly.MetodoGd 'metodo Ghaly peso di volume secco
    Public ra2_ghaly_gd0() As Double             'peso di volume secco depressione 0

    ''' <summary>
    ''' Count for the tr2_ arrays, with the same _at / _co scheme as qb2_.
    ''' </summary>
    Public tr2_nro As Integer                    'numero metodi Tr prova di carico
    Public tr2_desc() As String                  'Descrizione Metodo Tr
    Public tr2_asseg_at() As Boolean             'attivo
    Public tr2_asseg_co() As Double              'combinata
    Public tr2_asseg_plc() As Double            'carico limite di interesse
    Public tr2_coesi_at() As Boolean             'metodo Coesivo attivo
    Public tr2_coesi_co() As Double              'Coefficiente di combinazione
    Public tr2_coesi_dp() As Double              'metodo coesivo profondita inserita nel termine Nc
    Public tr2_coesi_kc() As Double              'metodo coesivo coefficiente amplificativo Nc
    Public tr2_brhan_at() As Boolean             'metodo Brinch Hansen attivo
    Public tr2_brhan_co() As Double              'Coefficiente di combinazione
    Public tr2_broms_at() As Boolean             'metodo Broms attivo
    Public tr2_broms_co() As Double              'Coefficiente di combinazione
    Public tr2_broms_mpl() As OmniaIS.GeoPaloMetTrBroms.MetodoPl 'metodo Broms carico limite

    ''' <summary>
    ''' Count for the ks2_ arrays, with the same _at / _co scheme as qb2_.
    ''' </summary>
    Public ks2_nro As Integer                    'numero metodi Ks Spostamento laterale
    Public ks2_desc() As String                  'Descrizione Metodo Ks
    Public ks2_asseg_at() As Boolean             'assegnazione libera attivo
    Public ks2_asseg_co() As Double              'assegnazione libera coefficente
    Public ks2_asseg_kso() As Double             'assegnazione libera valore
    Public ks2_linea_at() As Boolean             'metodo lineare attivo
    Public ks2_linea_co() As Double              'Coefficiente di combinazione
    Public ks2_linea_mks() As OmniaIS.GeoPaloMetKsLineare.MetodoKs  'distanza dall'asse neutro del palo e sforzo laterale
    Public ks2_linea_ta() As Double             'primo termine costante per funzione sforzo/spost.
    Public ks2_linea_cb() As Double             'secondo termine costante per funzione sforzo/spost.
    Public ks2_linea_ki() As Double             'rapporto costanti terreno palo
    Public ks2_palto_at() As Boolean             'metodo Palmer Thompson attivo
    Public ks2_palto_co() As Double             'Coefficiente di combinazione
    Public ks2_palto_mkl() As OmniaIS.GeoPaloMetKsPalmerThompson.MetodoKl  'metodo kl palmer thompson
    Public ks2_palto_kl() As Double             'K limite
    Public ks2_palto_men() As OmniaIS.GeoPaloMetKsPalmerThompson.MetodoN   'metodo enne palmer thompson
    Public ks2_palto_en() As Double             'metodo enne palmer thompson manuale

    ''' <summary>
    ''' The sd2_ fields form a grid of scalars: 5 quantities (Qb, Qs, Ra, Tr, Ks) times 5 pile kinds
    ''' times 3 soil classes, giving 75 fields. Adding a pile kind means 15 new fields, one per
    ''' quantity and soil class.
    ''' </summary>
    Public sd2_qb_inf_nco As Integer             'Congruita coeff. - Qb - Infisso - Non Coesiva
    Public sd2_qb_inf_coe As Integer             'Congruita coeff. - Qb - Infisso - Coesiva
    Public sd2_qb_inf_roc As Integer             'Congruita coeff. - Qb - Infisso - Roccia
    Public sd2_qb_tri_nco As Integer             'Congruita coeff. - Qb - Trivellato - Non Coesiva
    Public sd2_qb_tri_coe As Integer             'Congruita coeff. - Qb - Trivellato - Coesiva
    Public sd2_qb_tri_roc As Integer             'Congruita coeff. - Qb - Trivellato - Roccia
    Public sd2_qb_eli_nco As Integer             'Congruita coeff. - Qb - Elica - Non Coesiva
    Public sd2_qb_eli_coe As Integer             'Congruita coeff. - Qb - Elica - Coesiva
    Public sd2_qb_eli_roc As Integer             'Congruita coeff. - Qb - Elica - Roccia
    Public sd2_qb_mic_nco As Integer             'Congruita coeff. - Qb - Micropali - Non Coesiva
    Public sd2_qb_mic_coe As Integer             'Congruita coeff. - Qb - Micropali - Coesiva
    Public sd2_qb_mic_roc As Integer             'Congruita coeff. - Qb - Micropali - Roccia
    Public sd2_qb_avv_nco As Integer             'Congruita coeff. - Qb - Avvitato - Non Coesiva
    Public sd2_qb_avv_coe As Integer             'Congruita coeff. - Qb - Avvitato - Coesiva
    Public sd2_qb_avv_roc As Integer             'Congruita coeff. - Qb - Avvitato - Roccia

    Public sd2_qs_inf_nco As Integer             'Congruita coeff. - Qs - Infisso - Non Coesiva
    Public sd2_qs_inf_coe As Integer             'Congruita coeff. - Qs - Infisso - Coesiva
    Public sd2_qs_inf_roc As Integer             'Congruita coeff. - Qs - Infisso - Roccia
    Public sd2_qs_tri_nco As Integer             'Congruita coeff. - Qs - Trivellato - Non Coesiva
    Public sd2_qs_tri_coe As Integer             'Congruita coeff. - Qs - Trivellato - Coesiva
    Public sd2_qs_tri_roc As Integer             'Congruita coeff. - Qs - Trivellato - Roccia
    Public sd2_qs_eli_nco As Integer             'Congruita coeff. - Qs - Elica - Non Coesiva
    Public sd2_qs_eli_coe As Integer             'Congruita coeff. - Qs - Elica - Coesiva
    Public sd2_qs_eli_roc As Integer             'Congruita coeff. - Qs - Elica - Roccia
    Public sd2_qs_mic_nco As Integer             'Congruita coeff. - Qs - Micropali - Non Coesiva
    Public sd2_qs_mic_coe As Integer             'Congruita coeff. - Qs - Micropali - Coesiva
    Public sd2_qs_mic_roc As Integer             'Congruita coeff. - Qs - Micropali - Roccia
    Public sd2_qs_avv_nco As Integer             'Congruita coeff. - Qs - Avvitato - Non Coesiva
    Public sd2_qs_avv_coe As Integer             'Congruita coeff. - Qs - Avvitato - Coesiva
    Public sd2_qs_avv_roc As Integer             'Congruita coeff. - Qs - Avvitato - Roccia

    Public sd2_ra_inf_nco As Integer             'Congruita coeff. - Ra - Infisso - Non Coesiva
    Public sd2_ra_inf_coe As Integer             'Congruita coeff. - Ra - Infisso - Coesiva
    Public sd2_ra_inf_roc As Integer             'Congruita coeff. - Ra - Infisso - Roccia
    Public sd2_ra_tri_nco As Integer             'Congruita coeff. - Ra - Trivellato - Non Coesiva
    Public sd2_ra_tri_coe As Integer             'Congruita coeff. - Ra - Trivellato - Coesiva
    Public sd2_ra_tri_roc As Integer             'Congruita coeff. - Ra - Trivellato - Roccia
    Public sd2_ra_eli_nco As Integer             'Congruita coeff. - Ra - Elica - Non Coesiva
    Public sd2_ra_eli_coe As Integer             'Congruita coeff. - Ra - Elica - Coesiva
    Public sd2_ra_eli_roc As Integer             'Congruita coeff. - Ra - Elica - Roccia
    Public sd2_ra_mic_nco As Integer             'Congruita coeff. - Ra - Micropali - Non Coesiva
    Public sd2_ra_mic_coe As Integer             'Congruita coeff. - Ra - Micropali - Coesiva
    Public sd2_ra_mic_roc As Integer             'Congruita coeff. - Ra - Micropali - Roccia
    Public sd2_ra_avv_nco As Integer             'Congruita coeff. - Ra - Avvitato - Non Coesiva
    Public sd2_ra_avv_coe As Integer             'Congruita coeff. - Ra - Avvitato - Coesiva
    Public sd2_ra_avv_roc As Integer             'Congruita coeff. - Ra - Avvitato - Roccia

    Public sd2_tr_inf_nco As Integer             'Congruita coeff. - Tr - Infisso - Non Coesiva
    Public sd2_tr_inf_coe As Integer             'Congruita coeff. - Tr - Infisso - Coesiva
    Public sd2_tr_inf_roc As Integer             'Congruita coeff. - Tr - Infisso - Roccia
    Public sd2_tr_tri_nco As Integer             'Congruita coeff. - Tr - Trivellato - Non Coesiva
    Public sd2_tr_tri_coe As Integer             'Congruita coeff. - Tr - Trivellato - Coesiva
    Public sd2_tr_tri_roc As Integer             'Congruita coeff. - Tr - Trivellato - Roccia
    Public sd2_tr_eli_nco As Integer             'Congruita coeff. - Tr - Elica - Non Coesiva
    Public sd2_tr_eli_coe As Integer             'Congruita coeff. - Tr - Elica - Coesiva
    Public sd2_tr_eli_roc As Integer             'Congruita coeff. - Tr - Elica - Roccia
    Public sd2_tr_mic_nco As Integer             'Congruita coeff. - Tr - Micropali - Non Coesiva
    Public sd2_tr_mic_coe As Integer             'Congruita coeff. - Tr - Micropali - Coesiva
    Public sd2_tr_mic_roc As Integer             'Congruita coeff. - Tr - Micropali - Roccia
    Public sd2_tr_avv_nco As Integer             'Congruita coeff. - Tr - Avvitato - Non Coesiva
    Public sd2_tr_avv_coe As Integer             'Congruita coeff. - Tr - Avvitato - Coesiva
    Public sd2_tr_avv_roc As Integer             'Congruita coeff. - Tr - Avvitato - Roccia

    Public sd2_ks_inf_nco As Integer             'Congruita coeff. - Ks - Infisso - Non Coesiva
    Public sd2_ks_inf_coe As Integer             'Congruita coeff. - Ks - Infisso - Coesiva
    Public sd2_ks_inf_roc As Integer             'Congruita coeff. - Ks - Infisso - Roccia
    Public sd2_ks_tri_nco As Integer             'Congruita coeff. - Ks - Trivellato - Non Coesiva
    Public sd2_ks_tri_coe As Integer             'Congruita coeff. - Ks - Trivellato - Coesiva
    Public sd2_ks_tri_roc As Integer             'Congruita coeff. - Ks - Trivellato - Roccia
    Public sd2_ks_eli_nco As Integer             'Congruita coeff. - Ks - Elica - Non Coesiva
    Public sd2_ks_eli_coe As Integer             'Congruita coeff. - Ks - Elica - Coesiva
    Public sd2_ks_eli_roc As Integer             'Congruita coeff. - Ks - Elica - Roccia
    Public sd2_ks_mic_nco As Integer             'Congruita coeff. - Ks - Micropali - Non Coesiva
    Public sd2_ks_mic_coe As Integer             'Congruita coeff. - Ks - Micropali - Coesiva
    Public sd2_ks_mic_roc As Integer             'Congruita coeff. - Ks - Micropali - Roccia
    Public sd2_ks_avv_nco As Integer             'Congruita coeff. - Ks - Avvitato - Non Coesiva
    Public sd2_ks_avv_coe As Integer             'Congruita coeff. - Ks - Avvitato - Coesiva
    Public sd2_ks_avv_roc As Integer             'Congruita coeff. - Ks - Avvitato - Roccia

    Public vv2_liq_mcal As OmniaIS.Geo.MCalLiquefazione  'metodo calcolo diretto o verifica a verifica
    Public vv2_liq_zmax As Double
    Public vv2_liq_1_crr_spt As Boolean          'utilizza Seed e al 1985 SPT
    Public vv2_liq_1_crr_cpt As Boolean          'utilizza Robertson al 1998 CPT
    Public vv2_ccr_mcal As MCalCaricoCritico     'metodo diretto o verificato
    Public vv2_ccr_fspk As Double                'coefficente di sicurezza carico critico
    Public vv2_ici_mcal As OmniaIS.Geo.MCalPaloIntCinematica    'metodo interazione critica
    Public vv2_ici_1_fri As Integer              'modalita di calcolo della Fri fattore adesione palo terreno
    Public vv2_ici_1_fri1_delta As Double        'coefficiente di Adesione palo terreno Delta a confronto con la Phi per determinare il Fri
    Public vv2_ici_ndmom As Double               'numero di diametri di momento massimo

    Public no2_norma As NormativaUtilizzata      'Parametro NTC12 o EUC7
    Public no2_n08_meta As TipoAnalisiNTC08      'tipo di analisi normativa
    Public no2_n08_appr As ApproccioNTC08        'approccio di analisi
    Public no2_n08_sism_loc As String            'indice localita sismica
    Public no2_n08_sism_lat As Double            'latitudine
    Public no2_n08_sism_lon As Double            'longitudine
    Public no2_n08_sism_vn As Double             'vita nominale
    Public no2_n08_sism_cu As OmniaIS.NorNTC14gen08.ClasseDUso  'condizzione d'uso
    Public no2_n08_sism_ct As OmniaIS.NorNTC14gen08.CategoriaTopografica  'categoria topografica
    Public no2_n08_sism_cs As OmniaIS.NorNTC14gen08.CategoriaSottosuolo   'categoria sottosuolo
    Public no2_n08_sism_slu_tsl As OmniaIS.NorNTC14gen08.TipoSLUSismico 'Tipo SLU sismico
    Public no2_n08_sism_slu_f0 As Double         'f0 SLU
    Public no2_n08_sism_slu_ag As Double         'ag SLU
    Public no2_n08_sism_sle_tsl As OmniaIS.NorNTC14gen08.TipoSLESismico    'Tipo SLE sismico
    Public no2_n08_sism_sle_f0 As Double         'f0 SLE
    Public no2_n08_sism_sle_ag As Double         'ag SLE
    Public no2_n08_sism_mw As Double             'magnitudo media per analisi pseudo statica
    Public no2_n08_sism_fsl As Double            'fattore di sicurezza ocntro la liquefazzione
    ''' <summary>
    ''' 3 checks (EQU, STR, GEO) times 3 actions (G1, G2, Qi) times favourable and unfavourable give
    ''' the 18 factors in this block.
    ''' </summary>
    Public no2_n08_tab6p2pi_equ_gg1f As Double   'EQU A1 gamma G1 favorevole
    Public no2_n08_tab6p2pi_equ_gg1s As Double   'EQU A1 gamma G1 sfavorevole
    Public no2_n08_tab6p2pi_equ_gg2f As Double   'EQU A1 gamma G2 favorevole
    Public no2_n08_tab6p2pi_equ_gg2s As Double   'EQU A1 gamma G2 sfavorevole
    Public no2_n08_tab6p2pi_equ_gqif As Double   'EQU A1 gamma Qi favorevole
    Public no2_n08_tab6p2pi_equ_gqis As Double   'EQU A1 gamma Qi sfavorevole
    Public no2_n08_tab6p2pi_str_gg1f As Double   'STR A1 gamma G1 favorevole
    Public no2_n08_tab6p2pi_str_gg1s As Double   'STR A1 gamma G1 sfavorevole
    Public no2_n08_tab6p2pi_str_gg2f As Double   'STR A1 gamma G2 favorevole
    Public no2_n08_tab6p2pi_str_gg2s As Double   'STR A1 gamma G2 sfavorevole
    Public no2_n08_tab6p2pi_str_gqif As Double   'STR A1 gamma Qi favorevole
    Public no2_n08_tab6p2pi_str_gqis As Double   'STR A1 gamma Qi sfavorevole
    Public no2_n08_tab6p2pi_geo_gg1f As Double   'GEO A1 gamma G1 favorevole
    Public no2_n08_tab6p2pi_geo_gg1s As Double   'GEO A1 gamma G1 sfavorevole
    Public no2_n08_tab6p2pi_geo_gg2f As Double   'GEO A1 gamma G2 favorevole
    Public no2_n08_tab6p2pi_geo_gg2s As Double   'GEO A1 gamma G2 sfavorevole
    Public no2_n08_tab6p2pi_geo_gqif As Double   'GEO A1 gamma Qi favorevole
    Public no2_n08_tab6p2pi_geo_gqis As Double   'GEO A1 gamma Qi sfavorevole
    ''' <summary>
    ''' Two sets (m1, m2) of five factors each. The two blocks have to keep the same five names in
    ''' the same order.
    ''' </summary>
    Public no2_n08_tab6p2pii_m1_gcoe As Double   'Tabella 6.2.11 m1 coesione
    Public no2_n08_tab6p2pii_m1_gfi As Double    'Tabella 6.2.11 m1 fi
    Public no2_n08_tab6p2pii_m1_gsu As Double    'Tabella 6.2.11 m1 su
    Public no2_n08_tab6p2pii_m1_gqu As Double    'Tabella 6.2.11 m1 qu
    Public no2_n08_tab6p2pii_m1_ggt As Double    'Tabella 6.2.11 m1 gt
    Public no2_n08_tab6p2pii_m2_gcoe As Double   'Tabella 6.2.11 m2 coesione
    Public no2_n08_tab6p2pii_m2_gfi As Double    'Tabella 6.2.11 m2 fi
    Public no2_n08_tab6p2pii_m2_gsu As Double    'Tabella 6.2.11 m2 su
    Public no2_n08_tab6p2pii_m2_gqu As Double    'Tabella 6.2.11 m2 qu
    Public no2_n08_tab6p2pii_m2_ggt As Double    'Tabella 6.2.11 m2 gt

    ''' <summary>
    ''' 3 sets (r1, r2, r3) times 4 element kinds times 3 methods give the 36 factors in this block.
    ''' </summary>
    Public no2_n08_tab6p4pii_r1_gbci As Double   'Tabella 6.4 basi CASI STR r1 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r1_gsci As Double   'Tabella 6.4 spinte CASI STR r1 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r1_gsti As Double   'Tabella 6.4 tirantature CASI STR r1 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r1_gtci As Double   'Tabella 6.4 micropali CASI STR r1 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r1_gbct As Double   'Tabella 6.4 basi CASI STR r1 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r1_gsct As Double   'Tabella 6.4 spinte CASI STR r1 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r1_gstt As Double   'Tabella 6.4 tirantature CASI STR r1 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r1_gtct As Double   'Tabella 6.4 micropali CASI STR r1 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r1_gbce As Double   'Tabella 6.4 basi CASI STR r1 portanza linea metodo Esperienza storica
    Public no2_n08_tab6p4pii_r1_gsce As Double   'Tabella 6.4 spinte CASI STR r1 portanza linea metodo Esperienza storica
    Public no2_n08_tab6p4pii_r1_gste As Double   'Tabella 6.4 tirantature CASI STR r1 portanza linea metodo Esperienza storica
    Public no2_n08_tab6p4pii_r1_gtce As Double   'Tabella 6.4 micropali CASI STR r1 portanza linea metodo Esperienza storica
    Public no2_n08_tab6p4pii_r2_gbci As Double   'Tabella 6.4 basi CASI STR r2 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r2_gsci As Double   'Tabella 6.4 spinte CASI STR r2 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r2_gsti As Double   'Tabella 6.4 tirantature CASI STR r2 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r2_gtci As Double   'Tabella 6.4 micropali CASI STR r2 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r2_gbct As Double   'Tabella 6.4 basi CASI STR r2 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r2_gsct As Double   'Tabella 6.4 spinte CASI STR r2 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r2_gstt As Double   'Tabella 6.4 tirantature CASI STR r2 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r2_gtct As Double   'Tabella 6.4 micropali CASI STR r2 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r2_gbce As Double   'Tabella 6.4 basi CASI STR r2 portanza linea metodo Esperienza storica
    Public no2_n08_tab6p4pii_r2_gsce As Double   'Tabella 6.4 spinte CASI STR r2 portanza linea metodo Esperienza storica
    Public no2_n08_tab6p4pii_r2_gste As Double   'Tabella 6.4 tirantature CASI STR r2 portanza linea metodo Esperienza storica
    Public no2_n08_tab6p4pii_r2_gtce As Double   'Tabella 6.4 micropali CASI STR r2 portanza linea metodo Esperienza storica
    Public no2_n08_tab6p4pii_r3_gbci As Double   'Tabella 6.4 basi CASI STR r3 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r3_gsci As Double   'Tabella 6.4 spinte CASI STR r3 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r3_gsti As Double   'Tabella 6.4 tirantature CASI STR r3 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r3_gtci As Double   'Tabella 6.4 micropali CASI STR r3 portanza linea metodo confronto
    Public no2_n08_tab6p4pii_r3_gbct As Double   'Tabella 6.4 basi CASI STR r3 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r3_gsct As Double   'Tabella 6.4 spinte CASI STR r3 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r3_gstt As Double   'Tabella 6.4 tirantature CASI STR r3 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r3_gtct As Double   'Tabella 6.4 micropali CASI STR r3 portanza linea metodo integrali
    Public no2_n08_tab6p4pii_r3_gbce As Double   'Tabella 6.4 basi CASI STR r3 portanza linea metodo Esperienza storica
    Public no2_n08_tab6p4pii_r3_gsce As Double   'Tabella 6.4 spinte CASI STR r3 portanza linea metodo Esperienza storica
    Public no2_n08_tab6p4pii_r3_gste As Double   'Tabella 6.4 tirantature CASI STR r3 portanza linea metodo Esperienza storica
    Public no2_n08_tab6p4pii_r3_gtce As Double   'Tabella 6.4 micropali CASI STR r3 portanza linea metodo Esperienza storica
    ''' <summary>
    ''' Count for no2_n08_tab6p4piv_n, _csi3 and _csi4, which share one index per row.
    ''' </summary>
    Public no2_n08_tab6p4piv_nro As Integer      'totale numero corrispondenze fra n csi naori ad una fondazione
    Public no2_n08_tab6p4piv_n() As Integer      'tabella 6.4 5 numero di pali associato a differenti Csi
    Public no2_n08_tab6p4piv_csi3() As Double    'tabella 6.4 5 csi numero di pali da 1 a 2
    Public no2_n08_tab6p4piv_csi4() As Double    'tabella 6.4 5 csi numero di pali da 3 ad infinito
    Public no2_n08_tab6p4pvi_r1_gt As Double     'Tabella 6.4 gamma t r1
    Public no2_n08_tab6p4pvi_r2_gt As Double     'Tabella 6.4 gamma t r2
    Public no2_n08_tab6p4pvi_r3_gt As Double     'Tabella 6.4 gamma t r3

    Public no2_n08_tab6p6pi_r3_grat As Double    'Tabella 6.6 I gamma R r3 at
    Public no2_n08_tab6p6pi_r3_grap As Double    'Tabella 6.6 I gamma R r3 ap
    ''' <summary>
    ''' Count for the three no2_n08_tab6p6piii_ arrays, which share one index per row.
    ''' </summary>
    Public no2_n08_tab6p6piii_nro As Integer     'totale numero corrispondenze fra n numero di verticali e Csi
    Public no2_n08_tab6p6piii_n() As Integer     'tabella 6.6 III numero di pali verticali
    Public no2_n08_tab6p6piii_csia3() As Double  'tabella 6.6 III csi numero di pali da 1 a 2
    Public no2_n08_tab6p6piii_csia4() As Double  'tabella 6.6 III csi numero di pali da 3 ad infinito

    ''' <summary>
    ''' Count for the no2_n08_cls_ arrays, which share one index per concrete class.
    ''' </summary>
    Public no2_n08_cls_nro As Integer            'Numero di classi del calcestruzzo definite nella norma
    Public no2_n08_cls_cla() As OmniaIS.NorNTC14gen08.ClasseCLS   'Classe del calcestruzzo
    Public no2_n08_cls_no() As String            'Denominazione del calcestruzzo
    Public no2_n08_cls_fck() As Double           'Resistenza caratteristica a compressione cilindrica modellata
    Public no2_n08_cls_ec2() As Double           'Deformazione a picco
    Public no2_n08_cls_ecu() As Double           'Deformazione ultima
    Public no2_n08_cls_nu() As Double            'Coefficiente d'imbozzamento
    Public no2_n08_cls_gc() As Double            'Coefficiente parziale di sicurezza del materiale
    Public no2_n08_cls_acc() As Double           'Coefficiente riduttivo per carichi di lunga durata
    Public no2_n08_cls_pv() As Double            'Peso specifico volumico

    ''' <summary>
    ''' Count for the no2_n08_bar_ arrays, which share one index per steel class.
    ''' </summary>
    Public no2_n08_bar_nro As Integer             'Numero di classi dell'acciaio definite nella norma
    Public no2_n08_bar_cla() As OmniaIS.NorNTC14gen08.ClasseBar     'Classe dell'acciaio
    Public no2_n08_bar_tlc() As OmniaIS.NorNTC14gen08.TipoLeggeCostitutivaBar
    Public no2_n08_bar_no() As String             'Denominazione dell'acciaio
    Public no2_n08_bar_fyk() As Double            'Tensione caratteristica di snervamento
    Public no2_n08_bar_euk() As Double            'Deformazione caratteristica al carico massimo
    Public no2_n08_bar_ftfyk() As Double          'Valore ftk / fyk
    Public no2_n08_bar_me() As Double             'Modulo di elasticita
    Public no2_n08_bar_gs() As Double             'Coefficiente parziale dell'acciaio
    Public no2_n08_bar_pv() As Double             'Peso specifico volumico

    ''' <summary>
    ''' Count for the no2_n08_acc_ arrays, which share one index per class.
    ''' </summary>
    Public no2_n08_acc_nro As Integer             'Numero di classi degli ancoraggi definiti nella norma
    Public no2_n08_acc_cla() As OmniaIS.NorNTC14gen08.ClasseAcc     'Classe degli ancoraggi
    Public no2_n08_acc_no() As String             'denominazione classe ancoraggio
    Public no2_n08_acc_nn() As String             'nome sintetico classe ancoraggio
    Public no2_n08_acc_fyk0() As Double           'Tensione caratteristica di snervamento
    Public no2_n08_acc_fyk1() As Double           'Tensione caratteristica di snervamento
    Public no2_n08_acc_ftk0() As Double           'Tensione caratteristica di rottura
    Public no2_n08_acc_ftk1() As Double           'Tensione caratteristica di rottura
    Public no2_n08_acc_me() As Double             'Modulo di elasticita
    Public no2_n08_acc_nu() As Double             'Coefficiente di Poisson
    Public no2_n08_acc_tp() As OmniaIS.NorNTC14gen08.TipoProfiloAcc     'Tipo profilo
    Public no2_n08_acc_gm0() As Double            'Coefficiente parziale di sicurezza del materiale
    Public no2_n08_acc_gm1() As Double            'Coefficiente parziale di sicurezza del materiale
    Public no2_n08_acc_gm2() As Double            'Coefficiente parziale di sicurezza del materiale
    Public no2_n08_acc_gm3() As Double            'Coefficiente parziale di sicurezza del materiale
    Public no2_n08_acc_pv() As Double             'Peso specifico volumico

    Public no2_n08_amb_con As OmniaIS.NorNTC14gen08.CondizioniAmbientali    'Condizioni ambienatali, molto aggressive o normali
    ''' <summary>
    ''' A new instance leaves this at 0, which is neither of the two codes listed in the note.
    ''' </summary>
    Public no2_n08_csi_mic As Integer            'congruita coefficenti parziali trivellati 1 iniettati 2
    Public no2_n08_csi_avv As Integer            'congruita coefficenti parziali avvitati
    ''' <summary>
    ''' Each _a flag and its value are separate fields. Clearing a flag leaves the stored number
    ''' unchanged, and with the flag False by default the value starts at 0.
    ''' </summary>
    Public no2_n08_arm_pmals0a As Boolean        'usa valore diverso da default peso volumico micropali intervento palo
    Public no2_n08_arm_pmals0 As Double          'peso volumico micropali intervento palo
    Public no2_n08_arm_pmals1a As Boolean        'usa valore diverso da default peso volumico micropali intervento tirante
    Public no2_n08_arm_pmals1n As Double         'peso volumico micropali intervento tirante con riferimento alla capacita nominale
    Public no2_n08_arm_pmals1 As Double          'peso volumico micropali intervento tirante usato risultante max
    Public no2_n08_mat_lelas As Boolean          'elastitico lineare
    Public no2_n08_anc_ndmin As Double           'numero di diametri minimo di profondita di combinazione ancorata
    Public no2_n08_anc_lamin As Double           'lunghezza minima assoluta final della zona ancorata
    Public no2_n08_anc_cmbd As Double            'distanza minima zona ancorata confini momento massimo

    Public wz2_t01_nf As String                  'indice file per riferimento a trascrizione dei calcoli
    Public wz2_t01_csa As Boolean                'T=usa denominazione fissa ovvero quella corrente F=quella resa in fase di edit
    Public wz2_t01_csv As Double                 'visibilita minima ogni aumento fattore da >0.5
    Public wz2_t01_ndc As Integer                'numero cifre per il calcolo
    Public wz2_t01_iobsv As Integer              'Indice vista obliqua 0 monitore isometrico 1 vista d'obbligo
    Public wz2_t01_teb As Boolean                'indice per abilitare snaps polare ed oggetto
    Public wz2_t01_nmel As Integer               'indice qualita minima ogni aumento fattore da >0.5
    Public wz2_t01_icsc As Integer               'Colore dello sfando 
    Public wz2_t01_icul As Boolean               'Imposta un particolare Layer per il Background Commessa
    Public wz2_t01_icvl As String                'Imposta un particolare Layer per il Background Commessa (Nome)
    Public wz2_t01_icuc As Boolean               'Imposta un particolare Colore per il Background Commessa
    Public wz2_t01_icvc As System.Drawing.Color  'Imposta un particolare Colore per il Background Commessa (Colore)
    Public wz2_t01_ilad As Boolean               'Crea un Layer Aggiuntivo per salvare temporaneamente gli oggetti di trasferimento
    Public wz2_t01_ilad_d As Double              'Delta da applicare agli oggetti trasferiti
    Public wz2_t01_icfl As Boolean               'Congela i layer Tecnici
    Public wz2_t01_icfl_x0 As Double             'Coordinate X0 per congelamento consequenvia
    Public wz2_t01_icfl_x1 As Double             'Coordinate X1 per congelamento consequenvia
    Public wz2_t01_icfl_y0 As Double             'Coordinate Y0 per congelamento consequenvia
    Public wz2_t01_icfl_y1 As Double             'Coordinate Y1 per congelamento consequenvia
    Public wz2_t01_icfd As Boolean               'Congela i layer Tecnici
    Public wz2_t01_icfd_min As Double            'Minimo diametro congelamento Consequenvia
    Public wz2_t01_icfd_max As Double            'Massimo diametro congelamento Consequenvia


    ''' <summary>
    ''' Count for wz2_t02_tpa and wz2_t02_ipa, which share one index per pile.
    ''' </summary>
    Public wz2_t02_npa As Integer                'Numero di pali 
    Public wz2_t02_tpa() As TipoPalo             'Tipo palo immesso
    Public wz2_t02_ipa() As Integer              'Indice palo correlato
    Public wz2_t02_ist As Integer                'Indice stratigrafica principale riferimento simulazione
    Public wz2_t02_isp As Integer                'indice profilo Spt
    Public wz2_t02_icp As Integer                'indice profilo Cpt
    ''' <summary>
    ''' Count for wz2_t02_lc_no, wz2_t02_lc_nr and wz2_t02_lc_nc, which share one index per layer.
    ''' </summary>
    Public wz2_t02_lc_n As Integer               'Numero di layers da importare
    Public wz2_t02_lc_no() As String             'Nome del layers da importare
    Public wz2_t02_lc_nr() As Integer            'numero rigo della Buile List del calcolo da utilizzare
    Public wz2_t02_lc_nc() As Integer            'numero colonna della Build List di calcolo da editare
    Public wz2_t02_fz As Double                  'quota zeta nel modello spaziale di riferimento per le leggende
    Public wz2_t02_flz As Double                 'funzione zeta della leggenda zeta palo punta
    Public wz2_t02_flx As Double                 'funzione Zeta della leggena Sforzi Normali Palo
    Public wz2_t02_fly As Double                 'funzione Zeta della leggena Sforzi Laterali Palo
    Public wz2_t02_fp As Double                  'fattore dimensionale manuale leggende nel modello spaziale 3Dpali
    Public wz2_t02_slu_nd As Double              'numero di diametri scivolamento laterale profilo SLU
    Public wz2_t02_slu_cpp As Double             'numero di diametri cedimento punta palo
    Public wz2_t02_sle_nd As Double              'numero di diametri scivolamento laterale profilo SLE
    Public wz2_t02_sle_cpp As Double             'numero di diametri cedimento punta palo

    'proprieta geometriche sezione trasvarsale
    Public se2_zmin(,) As Double                 'limite minimo delle Z nel sistema locale del contorno
    ''' <summary>
    ''' The per-contour values here are stored, not computed on read. Editing se2_zver, se2_yver or
    ''' se2_rver leaves them stale until they are recomputed. They use the same (section, contour)
    ''' index as se2_tcon.
    ''' </summary>
    Public se2_ymin(,) As Double                 'limite minimo delle Y nel sistema locale del contorno
    Public se2_zmax(,) As Double                 'limite massimo delle Z nel sistema locale del contorno
    Public se2_ymax(,) As Double                 'limite massimo delle Y nel sistema locale del contorno
    Public se2_Acls(,) As Double                 'Area del contorno
    Public se2_pcls(,) As Double                 'perimetro del contorno
    Public se2_jzgcls(,) As Double               'momentoo iniziale nullo rispetto a Z e asse polare pasante per il centro della figura
    Public se2_jygcls(,) As Double               'momentoo iniziale nullo rispetto a Y e asse polare pasante per il centro della figura
    Public se2_zbar(,) As Double                 'coordinata Z baricentro
    Public se2_ybar(,) As Double                 'coordinata Y baricentro
    ''' <summary>
    ''' Holds a contour index within the same section. Removing or reordering contours requires
    ''' renumbering it.
    ''' </summary>
    Public se2_padre(,) As Integer               'numero padre del contorno cavo

    ''' <summary>
    ''' Per-section totals with one index only, against the per-contour values above, which carry a
    ''' second index. Like those, they are stored and go stale when the contour data changes.
    ''' </summary>
    Public se2_zmiG() As Double                  'limite minimo delle Z nel sistema locale dell'intera sezione
    Public se2_ymiG() As Double                  'limite minimo delle Y nel sistema locale dell'intera sezione
    Public se2_zmaG() As Double                  'limite massimo delle Z nel sistema locale dell'intera sezione
    Public se2_ymaG() As Double                  'limite massimo delle Y nel sistema locale dell'intera sezione
    Public se2_AclG() As Double                  'Area della intera sezione
    Public se2_pclG() As Double                  'perimetro esterno della intera sezione
    Public se2_jzgclG() As Double                'momentoo iniziale nullo rispetto a Z e asse polare pasante per il centro della figura
    Public se2_jygclG() As Double                'momentoo iniziale nullo rispetto a Y e asse polare pasante per il centro della figura
    Public se2_zbaG() As Double                  'coordinata Z baricentro della sezione totale
    Public se2_ybaG() As Double                  'coordinata Y baricentro della sezione totale

End Class
